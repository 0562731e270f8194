' ActiveReports 帳票エンジン (DataDynamics 版) の代替 (stand-in for the ActiveReports report engine): PDF 出力。
' PDFsharp 6.2.4 で各ページの文字と線を同じ位置に書く。日本語は Debian の fonts-ipafont-gothic (ipag.ttf) を埋め込む。
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf
Imports Doc = DataDynamics.ActiveReports.Document

Namespace DataDynamics.ActiveReports.Export.Pdf

    <Flags>
    Public Enum PdfPermissions
        None = 0
        AllowPrint = 4
        AllowModify = 8
        AllowCopy = 16
        AllowModifyAnnotations = 32
        AllowFillIn = 256
        AllowAccessibleReaders = 512
        AllowAssembly = 1024
    End Enum

    ''' <summary>権限 (そのまま保持するだけ。パスワードは付けない)</summary>
    Public Class PdfSecurity
        Public Property Permissions As PdfPermissions = PdfPermissions.AllowPrint Or PdfPermissions.AllowModify Or
            PdfPermissions.AllowCopy Or PdfPermissions.AllowModifyAnnotations Or PdfPermissions.AllowFillIn Or
            PdfPermissions.AllowAccessibleReaders Or PdfPermissions.AllowAssembly
    End Class

    Public Class PdfExport
        Inherits Component

        ''' <summary>
        ''' Nothing in Export reads Security, so the saved PDF has no permission flags or
        ''' encryption, unlike ActiveReports, which applies these permissions when it writes the
        ''' file.
        ''' </summary>
        Public ReadOnly Property Security As New PdfSecurity

        ''' <summary>文書の全ページを PDF ファイルに書く</summary>
        Public Sub Export(ByVal document As Doc.Document, ByVal filePath As String)
            IpaFontResolver.Install()
            Using pdf As New PdfDocument
                For Each page As Doc.Page In document.Pages
                    Dim pp As PdfPage = pdf.AddPage()
                    pp.Width = XUnit.FromInch(page.Width)
                    pp.Height = XUnit.FromInch(page.Height)
                    Using gfx As XGraphics = XGraphics.FromPdfPage(pp)
                        DrawPage(gfx, page)
                    End Using
                Next
                If pdf.PageCount = 0 Then pdf.AddPage()
                pdf.Save(filePath)
            End Using
        End Sub

        Private Shared Sub DrawPage(ByVal gfx As XGraphics, ByVal page As Doc.Page)
            Dim fonts As New Dictionary(Of String, XFont)
            For Each it As Doc.PageItem In page.Items
                Dim x As Double = it.X * 72, y As Double = it.Y * 72
                Dim color As XColor = XColor.FromArgb(it.Color.ToArgb())
                If it.IsFill Then
                    gfx.DrawRectangle(New XSolidBrush(color), x, y, it.W * 72, it.H * 72)
                ElseIf it.IsLine Then
                    gfx.DrawLine(New XPen(color, Math.Max(0.5, it.LineWeight * 0.75)), x, y, x + it.W * 72, y + it.H * 72)
                ElseIf it.Text <> "" Then
                    Dim key As String = it.FontSize & "/" & it.Bold
                    Dim f As XFont = Nothing
                    If Not fonts.TryGetValue(key, f) Then
                        f = New XFont(IpaFontResolver.FamilyName, it.FontSize, If(it.Bold, XFontStyleEx.Bold, XFontStyleEx.Regular),
                                      New XPdfFontOptions(PdfFontEncoding.Unicode))
                        fonts(key) = f
                    End If
                    Dim fmt As New XStringFormat With {.LineAlignment = XLineAlignment.Center}
                    Select Case it.Alignment
                        Case StringAlignment.Far : fmt.Alignment = XStringAlignment.Far
                        Case StringAlignment.Center : fmt.Alignment = XStringAlignment.Center
                        Case Else : fmt.Alignment = XStringAlignment.Near
                    End Select
                    gfx.DrawString(it.Text, f, New XSolidBrush(color), New XRect(x, y, it.W * 72, it.H * 72), fmt)
                End If
            Next
        End Sub
    End Class

    ''' <summary>どのフォント名でも IPA ゴシック (ipag.ttf) を返す。太字は擬似太字</summary>
    Friend Class IpaFontResolver
        Implements IFontResolver

        Friend Const FamilyName As String = "IPAGothic"
        Friend Shared FontPath As String = "/usr/share/fonts/opentype/ipafont-gothic/ipag.ttf"
        Private Shared mBytes As Byte()

        Friend Shared Sub Install()
            SyncLock GetType(IpaFontResolver)
                If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New IpaFontResolver
            End SyncLock
        End Sub

        Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As FontResolverInfo _
                Implements IFontResolver.ResolveTypeface
            ' Every family name maps to the one IPA Gothic face, and bold or italic is only
            ' simulated, so a font named in a layout is never used, unlike ActiveReports, which
            ' draws each control with its own font.
            Return New FontResolverInfo("ipag", bold, italic)
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
            If mBytes Is Nothing Then
                Dim path As String = FontPath
                If Not System.IO.File.Exists(path) Then path = "/usr/share/fonts/truetype/fonts-japanese-gothic.ttf"
                mBytes = System.IO.File.ReadAllBytes(path)
            End If
            Return mBytes
        End Function
    End Class

End Namespace
