' ActiveReports 帳票エンジン (DataDynamics 版) の代替 (stand-in for the ActiveReports report engine): 出来上がった文書。
' ページは文字と線 (位置はインチ) の並び。画面 (Viewer)・印刷 (Printer)・PDF (PdfExport) は同じページを描く。
Option Strict On
Option Explicit On

Imports System.Collections.ObjectModel
Imports System.Drawing.Printing

Namespace DataDynamics.ActiveReports.Document

    ''' <summary>ページ上の 1 要素: 文字 (Text), 線 (IsLine: (X,Y)-(X+W,Y+H)), 塗りつぶし (IsFill)。インチ単位</summary>
    Public Class PageItem
        Public Property X As Single
        Public Property Y As Single
        Public Property W As Single
        Public Property H As Single
        Public Property Text As String = ""
        Public Property IsLine As Boolean
        Public Property IsFill As Boolean
        Public Property Color As Color = Color.Black
        Public Property LineWeight As Single = 1
        Public Property FontSize As Single = 9
        Public Property Bold As Boolean
        Public Property Alignment As StringAlignment = StringAlignment.Near
    End Class

    Public Class Page
        Public ReadOnly Property Width As Single
        Public ReadOnly Property Height As Single
        Public ReadOnly Property Items As New List(Of PageItem)
        ''' <summary>Detail.AddBookmark の文字列 ("\" で階層を分ける)</summary>
        Public Property Bookmark As String

        Public Sub New(ByVal width As Single, ByVal height As Single)
            Me.Width = width
            Me.Height = height
        End Sub

        ''' <summary>ページの文字を上から順に (確認・コピー用)</summary>
        Public Overrides Function ToString() As String
            Return String.Join(vbLf, Items.Where(Function(i) i.Text <> "").
                               OrderBy(Function(i) Math.Round(i.Y, 2)).ThenBy(Function(i) i.X).Select(Function(i) i.Text))
        End Function
    End Class

    Public Class PagesCollection
        Inherits Collection(Of Page)
    End Class

    Public Class Document
        Public ReadOnly Property Pages As New PagesCollection
        Private mPrinter As Printer

        ''' <summary>ページの内容が変わった (Run が終わった) ときに Viewer へ知らせる</summary>
        Friend Event PagesChanged As EventHandler

        Friend Sub OnPagesChanged()
            RaiseEvent PagesChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>この文書を印刷する PrintDocument (PrintDialog.Document に渡せる)</summary>
        Public ReadOnly Property Printer As Printer
            Get
                If mPrinter Is Nothing Then mPrinter = New Printer(Me)
                Return mPrinter
            End Get
        End Property

        ''' <summary>全ページを印刷する。showPrintDialog のときは印刷ダイアログで OK のときだけ</summary>
        Public Function Print(ByVal showPrintDialog As Boolean, ByVal showPrintProgressDialog As Boolean,
                              ByVal usePrintingThread As Boolean) As Boolean
            If Pages.Count = 0 Then Return False
            If showPrintDialog Then
                Using dlg As New PrintDialog
                    dlg.Document = Printer
                    dlg.AllowSomePages = True
                    dlg.AllowPrintToFile = False
                    If dlg.ShowDialog() <> DialogResult.OK Then Return False
                End Using
            End If
            If showPrintProgressDialog Then
                Printer.PrintController = New PrintControllerWithStatusDialog(New StandardPrintController)
            Else
                Printer.PrintController = New StandardPrintController
            End If
            ' The usePrintingThread argument is never read, so this stub always prints on the
            ' calling thread before returning. ActiveReports can instead run the print job on a
            ' separate thread when that argument is true.
            Printer.Print()
            Return True
        End Function
    End Class

    ''' <summary>文書のページを System.Drawing.Printing で印刷する</summary>
    Public Class Printer
        Inherits PrintDocument

        Private ReadOnly mDoc As Document
        Private mNext As Integer
        Private mLast As Integer

        Friend Sub New(ByVal doc As Document)
            mDoc = doc
            DocumentName = "Report"
        End Sub

        Public Property PrinterName As String
            Get
                Return PrinterSettings.PrinterName
            End Get
            Set(ByVal value As String)
                PrinterSettings.PrinterName = value
            End Set
        End Property

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            mNext = 0
            mLast = mDoc.Pages.Count - 1
            If PrinterSettings.PrintRange = PrintRange.SomePages Then
                mNext = Math.Max(0, PrinterSettings.FromPage - 1)
                mLast = Math.Min(mLast, PrinterSettings.ToPage - 1)
            End If
            If mNext > mLast Then
                e.Cancel = True
            ElseIf mDoc.Pages(mNext).Width > mDoc.Pages(mNext).Height Then
                '横長の帳票は Landscape でなく横長の用紙で渡す (Mono の CUPS 印刷は 2 ページ目から縦向きに回して右を切る)
                Dim p As Page = mDoc.Pages(mNext)
                DefaultPageSettings.PaperSize = New PaperSize("A4", CInt(p.Width * 100), CInt(p.Height * 100))
            End If
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            ' ポイント (1/72 インチ) 単位で描く (Mono の印刷 Graphics は Pixel や Display 単位だと文字の位置がずれる)
            Dim g As Graphics = e.Graphics
            g.PageUnit = GraphicsUnit.Point
            Dim hx As Single = 0, hy As Single = 0
            If Not OriginAtMargins Then
                hx = e.PageSettings.HardMarginX * 0.72F
                hy = e.PageSettings.HardMarginY * 0.72F
            End If
            PageRenderer.Draw(g, mDoc.Pages(mNext), -hx, -hy, 72)
            mNext += 1
            e.HasMorePages = mNext <= mLast
        End Sub
    End Class

    ''' <summary>ページを GDI+ で描く (画面と印刷で共通)。日本語は IPA ゴシック</summary>
    Friend Module PageRenderer
        Private mFamily As FontFamily

        Friend ReadOnly Property Family As FontFamily
            Get
                If mFamily Is Nothing Then
                    For Each name As String In {"IPAGothic", "IPAゴシック", "MS Gothic"}
                        Try
                            mFamily = New FontFamily(name)
                            Exit For
                        Catch ex As ArgumentException
                        End Try
                    Next
                    If mFamily Is Nothing Then mFamily = FontFamily.GenericSansSerif
                End If
                Return mFamily
            End Get
        End Property

        ''' <summary>(ox, oy) はページ左上の位置、upi は 1 インチあたりの g の単位数。文字の大きさも同じ単位 (World)</summary>
        Friend Sub Draw(ByVal g As Graphics, ByVal page As Page, ByVal ox As Single, ByVal oy As Single, ByVal upi As Single)
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            Dim fonts As New Dictionary(Of String, Font)
            Try
                For Each it As PageItem In page.Items
                    Dim x As Single = ox + it.X * upi, y As Single = oy + it.Y * upi
                    If it.IsFill Then
                        Using b As New SolidBrush(it.Color)
                            g.FillRectangle(b, x, y, it.W * upi, it.H * upi)
                        End Using
                    ElseIf it.IsLine Then
                        Using pen As New Pen(it.Color, Math.Max(1.0F, it.LineWeight * upi / 96.0F))
                            g.DrawLine(pen, x, y, x + it.W * upi, y + it.H * upi)
                        End Using
                    ElseIf it.Text <> "" Then
                        Dim key As String = it.FontSize & "/" & it.Bold
                        Dim f As Font = Nothing
                        If Not fonts.TryGetValue(key, f) Then
                            f = New Font(Family, it.FontSize * upi / 72.0F, If(it.Bold, FontStyle.Bold, FontStyle.Regular), GraphicsUnit.World)
                            fonts(key) = f
                        End If
                        Using sf As New StringFormat(StringFormatFlags.NoWrap Or StringFormatFlags.NoClip)
                            sf.Alignment = it.Alignment
                            sf.LineAlignment = StringAlignment.Center
                            Using b As New SolidBrush(it.Color)
                                g.DrawString(it.Text, f, b, New RectangleF(x, y, it.W * upi, it.H * upi), sf)
                            End Using
                        End Using
                    End If
                Next
            Finally
                For Each f As Font In fonts.Values
                    f.Dispose()
                Next
            End Try
        End Sub
    End Module

End Namespace
