' Sets up the settings screen for the accounting sales detail report. On first show it resets the
' shared header and function-key panels, titles the header, and enables F1, F3 and F12 with their
' labels and colours. It then copies the enabled flags into Fkey and asks for the supervisor
' password before anything else. Physical F-key presses are passed to CntFP, which raises
' cntFkey_Down back into this form's dispatcher, and a wrong password closes the form.
Imports System.Windows.Forms

Public Class FrmMT2162_設定

    'FunctionKEY制御テーブル
    Dim Fkey(24) As Boolean

    'Function宣言

    Const F終了 As Integer = 1
    Const F中止 As Integer = 3
    Const F実行 As Integer = 12

    Private Sub FrmMT2162_設定_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dim P1 As Integer

        Call CntHP.mcntHP_Init()
        Call CntFP.mcntFP_Init()

        'ヘッダー設定
        CntHP.mcntHP_NAME(0) = "会計売上詳細表　設定"
        CntHP.mcntHP_Disp()

        'Function設定
        With CntFP
            .mcntFPintF_FUNC(0) = True
            'F1
            .mcntFPintF_FUNC(F終了) = True
            .mcntFPstrL_NAME(F終了) = "F1"
            .mcntFPstrB_NAME(F終了) = "終了"
            .mcntFPcolBColor(F終了) = Color.LightCoral
            .mcntFPcolFColor(F終了) = Color.Black
            .mcntFPintF_FUNC(F中止) = True
            .mcntFPstrL_NAME(F中止) = "F3"
            .mcntFPstrB_NAME(F中止) = "中止"
            .mcntFPcolBColor(F中止) = Color.LightPink
            .mcntFPcolFColor(F中止) = Color.Red
            .mcntFPintF_FUNC(F実行) = True
            .mcntFPstrL_NAME(F実行) = "F12"
            .mcntFPstrB_NAME(F実行) = "実行"
            .mcntFPcolBColor(F実行) = Color.WhiteSmoke
            .mcntFPcolFColor(F実行) = Color.DarkGreen
        End With

        For P1 = 1 To 24
            Fkey(P1) = CntFP.mcntFPintF_FUNC(P1)
        Next

        Call CntFP.cntsubFP_Disp(1)

        sub処理開始()

    End Sub

    Private Sub FrmMT2162_設定_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Keys.F1 is 112 and Keys.F12 is 123, so subtracting 111 maps F12 to 12, which is F実行, and
        ' F1 to 1, which is F終了.
        If 111 < e.KeyCode And e.KeyCode < 124 Then

            If CntFP.cntFkey_Down_Chk(e.KeyCode - 111) = False Then
            End If

        End If

    End Sub

    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        Select Case e

            Case F終了
                Me.Close()

            Case F中止


            Case F実行

        End Select

    End Sub

    Private Sub sub処理開始()

        ' The dialog is modal, so the password comparison only runs after the user dismisses it.
        gobjPassWord.ShowDialog()

        If gobjPassWord.mintPassWord = gintIniSuperPassWord Then
            '処理を行う
        Else
            MsgBox("パスワードが違います。処理を終了します。")

            Me.Close()

        End If

    End Sub

End Class
