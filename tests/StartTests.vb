Imports System.IO
Imports MT2162

''' <summary>起動・終了・入力エラー・コマンド行の指定 (ジョブ 1, 7, 8, 9)</summary>
<Collection("program")>
Public Class StartTests

    Private Shared ReadOnly DefFile As String = Path.Combine(AplPath, "INI", "MT2162_会計売上詳細表.xml")

    ''' <summary>
    ''' Opens its own connection with ConnStr, requires FncGET_MSG to succeed for message number no,
    ''' and returns the first message text, so tests compare against the stored wording instead of a
    ''' literal; the Finally closes the connection even when the Assert fails.
    ''' </summary>
    Private Shared Function Msg(ByVal no As Integer) As String
        Dim comm As New cls共通処理.cls共通処理
        comm.mcnnMate.ConnectionString = ConnStr
        comm.mcnnMate.Open()
        Try
            Assert.True(comm.FncGET_MSG(no, no))
            Return comm.mstrMsg_1
        Finally
            comm.mcnnMate.Close()
        End Try
    End Function

    <Fact>
    Public Sub Start_ShowsDialogAndWritesScreenDefinition()
        WriteSettings()
        File.Delete(DefFile)
        Run(Sub(dlg)
                Assert.Equal("MT2162会計売上詳細表", dlg.Text)
                Assert.Equal({"会 計 売 上 詳 細 表", "テスト店", "店舗番号:", "1", "端末番号:", "7", "担当者:", "00042"},
                             {dlg.CntHP.mcntHP_NAME(0), dlg.CntHP.mcntHP_NAME(1), dlg.CntHP.mcntHP_NAME(3), dlg.CntHP.mcntHP_NAME(4),
                              dlg.CntHP.mcntHP_NAME(5), dlg.CntHP.mcntHP_NAME(6), dlg.CntHP.mcntHP_NAME(7), dlg.CntHP.mcntHP_NAME(8)})
                Assert.StartsWith("Ver ", dlg.CntHP.mcntHP_NAME(2))
                Assert.True(dlg.txt店舗From.Visible And dlg.txt年月From.Visible And dlg.txt日付From.Visible And dlg.txtレジFrom.Visible)
                Assert.True(dlg.chk1_1.Checked And dlg.chk1_2.Checked And dlg.chk1_3.Checked)
                Assert.Equal("期間指定", dlg.rbn2_6.Text)
                Assert.True(dlg.rbn2_6.Checked)
                Assert.Equal({"終了", "表示", "即印字", "ＰＤＦ", "ＣＳＶ"},
                             {1, 5, 6, 7, 8}.Select(Function(i) dlg.CntFP.mcntFPstrB_NAME(i)).ToArray())
                ' Function keys 1, 5, 6, 7, 8 and 17 must all be enabled on start.
                Assert.True({1, 5, 6, 7, 8, 17}.All(Function(i) dlg.Fkey(i)))
            End Sub)
        Assert.True(File.Exists(DefFile))

        '書かれた画面定義は次の起動で読まれる
        Dim sjis = Text.Encoding.GetEncoding("Shift_JIS")
        ' The file is rewritten in Shift_JIS so the next start reads the changed title; spaces are
        ' dropped from the caption, e.g. "売 上 詳 細" becomes "MT2162売上詳細".
        File.WriteAllText(DefFile, File.ReadAllText(DefFile, sjis).Replace("会 計 売 上 詳 細 表", "売 上 詳 細"), sjis)
        Try
            Run(Sub(dlg) Assert.Equal("MT2162売上詳細", dlg.Text))
        Finally
            ' Deleting in Finally keeps the edited definition from leaking into later tests, even
            ' when the assertion fails.
            File.Delete(DefFile)
        End Try
    End Sub

    <Fact>
    Public Sub F1_SavesStaffAndCsvFolderToSettings()
        WriteSettings(staff:="42")
        Run(Sub(dlg)
                ' The last CSV folder is set before F1 so that F1 has a value to persist.
                gstrIniCSV_WRITE_PATHLast = "/tmp/last-folder"
                Press(dlg, Keys.F1)
            End Sub)
        Dim ini = ReadSettings()
        ' The staff value "42" is stored zero-padded to five digits, "00042".
        Assert.Equal("00042", ini.Xml担当者)
        Assert.Equal("/tmp/last-folder", ini.XmlCSV_WRITE_PATHLast)
    End Sub

    <Fact>
    Public Sub F8_NoPrintRangeTicked_ShowsMessage17()
        WriteSettings()
        Dim shown As String = Nothing
        Run(Sub(dlg)
                dlg.chk1_1.Checked = False
                dlg.chk1_2.Checked = False
                dlg.chk1_3.Checked = False
                ' With all three print-range boxes cleared, F8 must stop at message 17.
                Press(dlg, Keys.F8)
                shown = dlg.CntFP.mcntFPstrMsg
            End Sub)
        Assert.Equal(Msg(17), shown)
    End Sub

    <Fact>
    Public Sub F8_StoreOutOfRange_SetsErrorAndShowsMessage17()
        WriteSettings()
        Dim errOn As Boolean
        Dim shown As String = Nothing
        Run(Sub(dlg)
                ' A six-digit store number is what this test uses for an out-of-range value; both
                ' the error flag and message 17 are expected.
                dlg.txt店舗From.Text = "123456"
                Press(dlg, Keys.F8)
                errOn = dlg.mblnERR_On
                shown = dlg.CntFP.mcntFPstrMsg
            End Sub)
        Assert.True(errOn)
        Assert.Equal(Msg(17), shown)
    End Sub

    ''' <summary>
    ''' Commands "1" to "5" pick the matching period radio; "0", "9" and non-numeric text fall back
    ''' to the sixth (期間指定).
    ''' </summary>
    <Theory>
    <InlineData("0", 6)>
    <InlineData("1", 1)>
    <InlineData("2", 2)>
    <InlineData("3", 3)>
    <InlineData("4", 4)>
    <InlineData("5", 5)>
    <InlineData("9", 6)>
    <InlineData("abc", 6)>
    Public Sub CommandLine_PresetsPeriodRadio(ByVal command As String, ByVal expected As Integer)
        WriteSettings()
        Dim checkedNo As Integer
        Run(Sub(dlg)
                Dim radios = {dlg.rbn2_1, dlg.rbn2_2, dlg.rbn2_3, dlg.rbn2_4, dlg.rbn2_5, dlg.rbn2_6}
                ' FindIndex gives -1 when no radio is checked, making checkedNo 0, which matches
                ' no expected value.
                checkedNo = Array.FindIndex(radios, Function(r) r.Checked) + 1
            End Sub, command)
        Assert.Equal(expected, checkedNo)
    End Sub

End Class
