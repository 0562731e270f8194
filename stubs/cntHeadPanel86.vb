' 代替: 共通ライブラリ cntHaedPanel86 (ヘッダーパネル) の代わり。
' 手元にないメーカー共通ライブラリの、呼出し元が使うメンバーだけを持つ小さな作り直し。
' 名前空間の綴り (Haed) は呼出し元に合わせている。
Namespace cntHaedPanel86

    ''' <summary>
    ''' 画面上部のヘッダー。mcntHP_NAME の 0 タイトル、1 名称、2 バージョン、
    ''' 3/4 店舗見出し/番号、5/6 端末見出し/番号、7/8 担当者見出し/番号、11 プリンター名を表示する。
    ''' </summary>
    Public Class cntHeadPanel86
        Inherits UserControl

        Public mcntHP_NAME() As String

        Private ReadOnly mlblTitle As New Label()
        Private ReadOnly mlblName As New Label()
        Private ReadOnly mlblVer As New Label()
        Private ReadOnly mlblInfo As New Label()
        Private ReadOnly mlblPrinter As New Label()

        Public Sub New()
            Me.Size = New Size(1016, 80)
            Me.BackColor = Color.LightSteelBlue

            mlblTitle.Font = New Font(Me.Font.FontFamily, 16.0!, FontStyle.Bold)
            mlblTitle.TextAlign = ContentAlignment.MiddleCenter
            mlblName.TextAlign = ContentAlignment.MiddleLeft
            mlblVer.TextAlign = ContentAlignment.MiddleRight
            mlblInfo.TextAlign = ContentAlignment.MiddleRight
            mlblPrinter.TextAlign = ContentAlignment.MiddleLeft
            Me.Controls.AddRange(New Control() {mlblTitle, mlblName, mlblVer, mlblInfo, mlblPrinter})

            mcntHP_Init()
            subレイアウト()
        End Sub

        ''' <summary>表示名の配列 (0～11) を空にする</summary>
        Public Sub mcntHP_Init()
            ReDim mcntHP_NAME(11)
            For i As Integer = 0 To 11
                mcntHP_NAME(i) = ""
            Next
        End Sub

        ''' <summary>mcntHP_NAME の内容を表示する</summary>
        Public Sub mcntHP_Disp()
            mlblTitle.Text = fncName(0)
            mlblName.Text = fncName(1)
            mlblVer.Text = fncName(2)
            mlblInfo.Text = fncName(3) & fncName(4) & "    " & fncName(5) & fncName(6) & "    " & fncName(7) & fncName(8)
            mlblPrinter.Text = If(fncName(11) = "", "", "プリンター: " & fncName(11))
            Me.Refresh()
        End Sub

        Private Function fncName(ByVal i As Integer) As String
            If mcntHP_NAME Is Nothing OrElse i > UBound(mcntHP_NAME) Then Return ""
            Return If(mcntHP_NAME(i), "").Trim()
        End Function

        '親フォームの自動拡大縮小で子の位置が動かされたあとも、最後のレイアウトで並べ直す
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            subレイアウト()
        End Sub

        '1 段目: 名称 (左)・バージョン (右)、中央: タイトル、3 段目: プリンター (左)・店舗/端末/担当者 (右)
        Private Sub subレイアウト()
            Dim intW As Integer = Me.ClientSize.Width
            Dim intH As Integer = Me.ClientSize.Height
            mlblName.SetBounds(8, 2, intW \ 2 - 8, 20)
            mlblVer.SetBounds(intW \ 2, 2, intW \ 2 - 8, 20)
            mlblTitle.SetBounds(8, 22, intW - 16, Math.Max(20, intH - 46))
            mlblPrinter.SetBounds(8, intH - 22, intW \ 2 - 8, 20)
            mlblInfo.SetBounds(intW \ 2 - 100, intH - 22, intW \ 2 + 92, 20)
        End Sub

    End Class

End Namespace
