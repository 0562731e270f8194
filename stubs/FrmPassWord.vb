' 代替: 共通ライブラリのパスワード入力画面 (FrmPassWord) の代わり。
' 手元にないメーカー共通ライブラリの、呼出し元が使うメンバーだけを持つ小さな作り直し。
' 入力された数字を mintPassWord で返すだけで、照合は呼出し元が行う。
Namespace FrmPassWord

    ''' <summary>
    ''' 数字 1 つを伏せ字で入力するモーダル画面。Enter または OK で閉じ、
    ''' mintPassWord に入力値 (空・数字でないときは 0) を入れる。Esc は 0 のまま閉じる。
    ''' </summary>
    Public Class FrmPassWord
        Inherits Form

        Public mintPassWord As Integer

        Private ReadOnly mlblMsg As New Label()
        Private ReadOnly mtxtPass As New TextBox()
        Private ReadOnly mbtnOK As New Button()
        Private ReadOnly mbtnCancel As New Button()

        Public Sub New()
            Me.Text = "パスワード"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ClientSize = New Size(300, 110)

            mlblMsg.Text = "パスワードを入力してください。"
            mlblMsg.SetBounds(16, 12, 270, 20)

            mtxtPass.PasswordChar = "*"c
            mtxtPass.MaxLength = 9
            mtxtPass.SetBounds(16, 38, 268, 22)
            AddHandler mtxtPass.KeyPress, AddressOf subPass_KeyPress

            mbtnOK.Text = "OK"
            mbtnOK.SetBounds(120, 72, 76, 26)
            AddHandler mbtnOK.Click, AddressOf subOK_Click

            mbtnCancel.Text = "取消"
            mbtnCancel.SetBounds(208, 72, 76, 26)
            mbtnCancel.DialogResult = DialogResult.Cancel

            Me.Controls.AddRange(New Control() {mlblMsg, mtxtPass, mbtnOK, mbtnCancel})
            Me.AcceptButton = mbtnOK
            Me.CancelButton = mbtnCancel
        End Sub

        '開くたびに前回の入力を消す
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            mintPassWord = 0
            mtxtPass.Text = ""
            Me.ActiveControl = mtxtPass
        End Sub

        '数字と BackSpace 以外は受け付けない
        Private Sub subPass_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            If Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
                e.Handled = True
            End If
        End Sub

        Private Sub subOK_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim intWk As Integer
            If Integer.TryParse(mtxtPass.Text.Trim(), intWk) Then
                mintPassWord = intWk
            Else
                mintPassWord = 0
            End If
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

    End Class

End Namespace
