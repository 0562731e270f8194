Imports MT2162

''' <summary>Shift+F5 設定画面とスーパーバイザーのパスワード (ジョブ 6, 8)</summary>
<Collection("program")>
Public Class SettingsFormTests

    ''' <summary>パスワード画面に typed を入れて OK を押す。</summary>
    Private Shared Function EnterPassword(ByVal typed As String) As Func(Of Form, Boolean)
        ' This ignores every window but the password form. The first text box gets typed, and the
        ' OK button is clicked.
        Return Function(f)
                   If Not TypeOf f Is FrmPassWord.FrmPassWord Then Return False
                   AllControls(f).OfType(Of TextBox)().First().Text = typed
                   AllControls(f).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub RightPassword_OpensSettings_DisabledKeyIgnored_F1Closes()
        WriteSettings(password:="1357")
        Dim header As String = Nothing
        Dim keys As String = Nothing
        Dim openAfterF2, openAfterF1 As Boolean
        Run(Sub(dlg)
                Answer(EnterPassword("1357"))
                ' Both answers poll side by side. This one waits until no password form is still
                ' visible, so the keys reach the settings form only after the password step is
                ' over.
                Answer(Function(f)
                           If Not TypeOf f Is FrmMT2162_設定 OrElse Application.OpenForms.OfType(Of FrmPassWord.FrmPassWord)().Any(Function(p) p.Visible) Then Return False
                           Dim fp = AllControls(f).OfType(Of cntFkeyPanel86.cntFkeyPanel86)().First()
                           header = AllControls(f).OfType(Of cntHaedPanel86.cntHeadPanel86)().First().mcntHP_NAME(0)
                           ' For keys 1, 3 and 12 the panel's two name strings are joined, giving
                           ' for example F1 and 終了.
                           keys = String.Join(",", {1, 3, 12}.Select(Function(i) fp.mcntFPstrL_NAME(i) & fp.mcntFPstrB_NAME(i)))
                           ' F2 is not among the named keys, so the form must stay open; F1 then
                           ' closes it.
                           Press(f, Windows.Forms.Keys.F2)
                           openAfterF2 = f.Visible
                           Press(f, Windows.Forms.Keys.F1)
                           openAfterF1 = f.Visible
                           Return True
                       End Function)
                Press(dlg, Windows.Forms.Keys.Shift Or Windows.Forms.Keys.F5)
            End Sub)
        Assert.Equal("会計売上詳細表　設定", header)
        Assert.Equal("F1終了,F3中止,F12実行", keys)
        Assert.True(openAfterF2)
        Assert.False(openAfterF1)
    End Sub

    <Theory>
    <InlineData("2468")>
    <InlineData("")>
    Public Sub WrongPassword_ShowsMessageAndCloses(ByVal typed As String)
        WriteSettings(password:="1357")
        Dim messages As New List(Of String)
        Dim settingsOpen As Boolean = True
        Run(Sub(dlg)
                Answer(EnterPassword(typed))
                ' Both answers are armed before Shift+F5: the password form is answered first,
                ' then the message box that follows is closed and its text kept.
                Answer(CloseMessageBox(messages))
                Press(dlg, Keys.Shift Or Keys.F5)
                ' This is checked after Press returns, when the password step and its message are
                ' finished.
                settingsOpen = Application.OpenForms.OfType(Of FrmMT2162_設定)().Any(Function(f) f.Visible)
            End Sub)
        Assert.Equal({"パスワードが違います。処理を終了します。"}, messages)
        Assert.False(settingsOpen)
    End Sub

End Class
