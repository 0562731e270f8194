' 代替: 共通ライブラリ cntFkeyPanel86 (ファンクションキーパネル) の代わり。
' 手元にないメーカー共通ライブラリの、呼出し元が使うメンバーだけを持つ小さな作り直し。
Namespace cntFkeyPanel86

    ''' <summary>
    ''' ファンクションキーパネル。上段にメッセージ行と進捗バー、
    ''' その下に F1～F12 (1～12) と Shift+F1～F12 (13～24) のキーボタンを並べる。
    ''' </summary>
    Public Class cntFkeyPanel86
        Inherits UserControl

        Private Const C_キー数 As Integer = 24
        Private Const C_メッセージ高 As Integer = 22

        '呼出し元が設定する配列 (添字 0～24。0 は使わない)
        Public mcntFPintF_FUNC() As Boolean       'キー使用可否
        Public mcntFPstrL_NAME() As String        'キー名 (F1 など)
        Public mcntFPstrB_NAME() As String        'キーの機能名 (終了 など)
        Public mcntFPcolBColor() As Color         '背景色
        Public mcntFPcolFColor() As Color         '文字色

        'メッセージ行と進捗バー
        Public mcntFPstrMsg As String = ""
        Public mcntFPintPbar() As Integer         '(0) 最大値 (1) 現在値

        ''' <summary>使用可能なキーが押された (クリック or cntFkey_Down_Chk)</summary>
        Public Event cntFkey_Down(ByVal e As Integer)

        Private ReadOnly mlblMsg As New Label()
        Private ReadOnly mpgbBar As New ProgressBar()
        Private ReadOnly mbtnKey(C_キー数) As Button

        Public Sub New()
            Me.Size = New Size(1016, 100)
            Me.BackColor = Color.Gainsboro

            mlblMsg.BorderStyle = BorderStyle.Fixed3D
            mlblMsg.BackColor = Color.White
            mlblMsg.ForeColor = Color.Blue
            mlblMsg.TextAlign = ContentAlignment.MiddleLeft
            Me.Controls.Add(mlblMsg)

            mpgbBar.Minimum = 0
            Me.Controls.Add(mpgbBar)

            For i As Integer = 1 To C_キー数
                Dim btn As New Button()
                btn.Tag = i
                btn.TabStop = False
                btn.FlatStyle = FlatStyle.Standard
                AddHandler btn.Click, AddressOf subKey_Click
                mbtnKey(i) = btn
                Me.Controls.Add(btn)
            Next

            mcntFP_Init()
            subレイアウト()
        End Sub

        ''' <summary>配列を 0～24 で作り直して初期値に戻す</summary>
        Public Sub mcntFP_Init()
            ReDim mcntFPintF_FUNC(C_キー数)
            ReDim mcntFPstrL_NAME(C_キー数)
            ReDim mcntFPstrB_NAME(C_キー数)
            ReDim mcntFPcolBColor(C_キー数)
            ReDim mcntFPcolFColor(C_キー数)
            ReDim mcntFPintPbar(1)
            For i As Integer = 0 To C_キー数
                mcntFPstrL_NAME(i) = ""
                mcntFPstrB_NAME(i) = ""
                mcntFPcolBColor(i) = SystemColors.Control
                mcntFPcolFColor(i) = Color.Black
            Next
            mcntFPstrMsg = ""
        End Sub

        ''' <summary>
        ''' 表示更新。1 = キー再描画、5 = メッセージ行、6 = 進捗バー。
        ''' </summary>
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1
                    subキー表示()
                Case 5
                    mlblMsg.Text = If(mcntFPstrMsg, "")
                    mlblMsg.Refresh()
                Case 6
                    Dim intMax As Integer = Math.Max(1, mcntFPintPbar(0))
                    mpgbBar.Maximum = intMax
                    mpgbBar.Value = Math.Min(intMax, Math.Max(0, mcntFPintPbar(1)))
                    mpgbBar.Refresh()
            End Select
        End Sub

        ''' <summary>
        ''' キー n が使用可能なら cntFkey_Down(n) を起こして True、使用不可なら False。
        ''' </summary>
        Public Function cntFkey_Down_Chk(ByVal intKey As Integer) As Boolean
            If intKey < 1 OrElse intKey > C_キー数 Then Return False
            If Not mcntFPintF_FUNC(intKey) Then Return False
            RaiseEvent cntFkey_Down(intKey)
            Return True
        End Function

        Private Sub subKey_Click(ByVal sender As Object, ByVal e As EventArgs)
            cntFkey_Down_Chk(CInt(CType(sender, Button).Tag))
        End Sub

        '使用可能なキーは指定色で、使用不可のキーは灰色で描く
        Private Sub subキー表示()
            For i As Integer = 1 To C_キー数
                Dim btn As Button = mbtnKey(i)
                Dim strL As String = If(mcntFPstrL_NAME(i), "").Trim()
                Dim strB As String = If(mcntFPstrB_NAME(i), "").Trim()
                btn.Text = If(strL = "" AndAlso strB = "", "", strL & vbCrLf & strB)
                If mcntFPintF_FUNC(i) Then
                    btn.Enabled = True
                    btn.BackColor = mcntFPcolBColor(i)
                    btn.ForeColor = mcntFPcolFColor(i)
                Else
                    btn.Enabled = False
                    btn.BackColor = Color.Silver
                    btn.ForeColor = Color.DimGray
                End If
            Next
            Me.Refresh()
        End Sub

        '親フォームの自動拡大縮小で子の位置が動かされたあとも、最後のレイアウトで並べ直す
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            subレイアウト()
        End Sub

        '上段: メッセージ行 (左 7 割) と進捗バー、下 2 段: 12 キーずつ (4 個ごとに隙間)
        Private Sub subレイアウト()
            If mbtnKey(C_キー数) Is Nothing Then Exit Sub   '作成途中は並べない
            Dim intW As Integer = Me.ClientSize.Width
            Dim intMsgW As Integer = CInt(intW * 0.7)
            mlblMsg.SetBounds(2, 2, intMsgW - 4, C_メッセージ高 - 2)
            mpgbBar.SetBounds(intMsgW + 2, 4, intW - intMsgW - 6, C_メッセージ高 - 6)

            Dim intGap As Integer = 8
            Dim intBtnW As Integer = Math.Max(10, (intW - 4 - intGap * 2 - 11 * 2) \ 12)
            Dim intBtnH As Integer = Math.Max(10, (Me.ClientSize.Height - C_メッセージ高 - 4) \ 2)
            For i As Integer = 1 To C_キー数
                Dim intCol As Integer = (i - 1) Mod 12
                Dim intRow As Integer = (i - 1) \ 12
                Dim intX As Integer = 2 + intCol * (intBtnW + 2) + (intCol \ 4) * intGap
                Dim intY As Integer = C_メッセージ高 + 1 + intRow * (intBtnH + 1)
                mbtnKey(i).SetBounds(intX, intY, intBtnW, intBtnH)
            Next
        End Sub

    End Class

End Namespace
