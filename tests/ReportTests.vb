Imports System.Diagnostics
Imports System.IO
Imports MT2162
Imports DataDynamics.ActiveReports

''' <summary>F5 プレビュー、F6 即印字、F7 ＰＤＦ (ジョブ 3, 4, 5)</summary>
<Collection("program")>
Public Class ReportTests

    ''' <summary>2025/01/20 の売上: 本店 レジ１ 2件 (1,234 円と 4,321 円)、駅前店 レジ１ 1件。取消・中止は cancel で切替。</summary>
    Private Shared Sub LoadSales(Optional ByVal printer As String = "", Optional ByVal cancel As Integer = 0)
        WriteSettings(printer:=printer)
        ' Store 1 register 1 sells 1234 + 4321 = 5555 and store 2 sells 700, so the all-stores
        ' total is 6255. cancel is written to the 999/47 name flag.
        Sql("DELETE FROM URTZT WHERE S_DATE < 20260101; DELETE FROM URTZM WHERE S_DATE < 20260101;" &
            "UPDATE SNAME SET VALUE1 = " & cancel & " WHERE KAISYA = 1 AND MAIN = 999 AND SUB = 47;" &
            "INSERT INTO URTZT (KAISYA, TENPO, REGNO, S_DATE, KUBN, DKUBN, DENP, DATA3) VALUES " &
            "(1, 1, 1, 20250120, 1, 0, 910001, 1234), (1, 1, 1, 20250120, 1, 0, 910002, 4321), (1, 2, 1, 20250120, 1, 0, 910003, 700)")
    End Sub

    Private Shared Sub Daily(ByVal dlg As Frmプリント範囲.Frmプリント範囲)
        dlg.rbn2_1.Checked = True
        dlg.txt日付From.Text = "2025/01/20"
    End Sub

    Private Shared Function PageText(ByVal page As Document.Page) As String
        ' Item texts are joined with |, so a Contains check finds the text of any one item.
        Return String.Join("|", page.Items.Select(Function(i) i.Text))
    End Function

    ''' <summary>poppler の道具 tool を引数 args で動かし、その出力を返す</summary>
    Private Shared Function PdfTool(ByVal tool As String, ByVal args As String) As String
        ' Standard output is read to the end before WaitForExit, so a large output cannot fill the
        ' pipe and stall both processes.
        Dim p = Process.Start(New ProcessStartInfo(tool, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return text
    End Function

    Private Shared Function PdfText(ByVal file As String) As String
        ' -layout keeps the page layout, and the final - sends the text to standard output.
        Return PdfTool("pdftotext", "-layout """ & file & """ -")
    End Function

    Private Shared Function PdfPages(ByVal file As String) As Integer
        ' pdftotext ends every page with a form feed, so the number of form feeds is the number of
        ' pages.
        Return Text.RegularExpressions.Regex.Matches(PdfText(file), vbFormFeed).Count
    End Function

    ''' <summary>各ページが見た目で横長か (pdfinfo の大きさを rot だけ回して 幅 &gt; 高さ)</summary>
    Private Shared Function PdfPagesLandscape(ByVal file As String) As List(Of Boolean)
        ' -f 1 -l 999 makes pdfinfo print a size line and a rot line for each page.
        Dim info As String = PdfTool("pdfinfo", "-f 1 -l 999 """ & file & """")
        Dim rots = Text.RegularExpressions.Regex.Matches(info, "Page +\d+ rot: +(\d+)")
        ' Sizes and rotations are paired by index. A 595 x 842 page with rot 90 gives False Xor
        ' True, so it counts as landscape.
        Return Text.RegularExpressions.Regex.Matches(info, "Page +\d+ size: +([\d.]+) x ([\d.]+)").Cast(Of Text.RegularExpressions.Match)().
            Select(Function(m, i) (Val(m.Groups(1).Value) > Val(m.Groups(2).Value)) Xor (CInt(rots(i).Groups(1).Value) Mod 180 = 90)).ToList()
    End Function

    ''' <summary>F5 でプレビューを開き、各ページの文字を取ってから F1 で閉じる。閉じたかどうかも返す。</summary>
    Private Shared Function Preview(ByRef closed As Boolean) As List(Of String)
        Dim pages As List(Of String) = Nothing
        Dim wasClosed As Boolean
        Run(Sub(dlg)
                Daily(dlg)
                ' This returns False until a viewer holding at least one page appears, so the
                ' timer retries while the report is still being built.
                Answer(Function(f)
                           Dim viewer = AllControls(f).OfType(Of Viewer.Viewer)().FirstOrDefault()
                           If viewer Is Nothing OrElse viewer.Document Is Nothing OrElse viewer.Document.Pages.Count = 0 Then Return False
                           pages = viewer.Document.Pages.Cast(Of Document.Page)().Select(AddressOf PageText).ToList()
                           ' F1 goes to the viewer, and the preview counts as closed once its
                           ' window is no longer visible.
                           Press(viewer, Keys.F1)
                           wasClosed = Not f.Visible
                           Return True
                       End Function)
                Press(dlg, Keys.F5)
            End Sub)
        closed = wasClosed
        Return pages
    End Function

    <Fact>
    Public Sub F5_PreviewShowsOnePagePerRow_F1Closes()
        LoadSales(cancel:=0)
        Dim closed As Boolean
        Dim pages = Preview(closed)
        '本店 レジ１・レジ２・店舗合計、駅前店 レジ１・店舗合計、全店
        Assert.Equal(6, pages.Count)
        Assert.Contains("会 計 売 上 詳 細 表（日次）", pages(0))
        Assert.Contains("本店", pages(0))
        ' 5555 is shown with a thousands separator on the first page, store 1 register 1's; 6255
        ' is on the last page, the all-stores one.
        Assert.Contains("5,555", pages(0))
        Assert.Contains("6,255", pages(5))
        ' With the 999/47 flag at 0, the cancel and void block is left out.
        Assert.DoesNotContain("中止(売上)", pages(0))
        Assert.True(closed)
    End Sub

    <Fact>
    Public Sub F5_CancelVoidBlockShownWhenSwitchedOn()
        LoadSales(cancel:=1)
        ' A literal passed ByRef goes in as a temporary, so the closed result is dropped.
        Assert.Contains("中止(売上)", Preview(False)(0))
    End Sub

    <Fact>
    Public Sub F7_WritesPdfToTheChosenFile()
        LoadSales()
        Dim file As String = Path.Combine(WorkDir, "report.PDF")
        ' The file is deleted first, so one left by an earlier run cannot pass.
        IO.File.Delete(file)
        Run(Sub(dlg)
                Daily(dlg)
                Answer(SaveAs(file))
                Press(dlg, Keys.F7)
            End Sub)
        Dim text As String = PdfText(file)
        Assert.Contains("会 計 売 上 詳 細 表（日次）", text)
        Assert.Contains("5,555", text)
        Assert.Equal(6, PdfPages(file))
    End Sub

    <Fact>
    Public Sub F6_PrintsToTheNamedQueueWithoutDialog()
        LoadSales(printer:="PDF")
        ' The test expects the queue named PDF to write into this folder. Files already there are
        ' listed first, so only a new one counts.
        Dim outDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim before As New HashSet(Of String)(If(Directory.Exists(outDir), Directory.GetFiles(outDir), {}))
        Dim dialogs As New List(Of String)
        Run(Sub(dlg)
                Daily(dlg)
                ' Any new window is recorded and closed; with an installed printer name, F6 should
                ' open none.
                Answer(Function(f)
                           dialogs.Add(f.GetType().Name)
                           f.Close()
                           Return True
                       End Function)
                Press(dlg, Keys.F6)
            End Sub)
        Assert.Empty(dialogs)
        Dim printed As String = Nothing
        ' This polls for up to 30 seconds (60 × 500 ms) for a new file that is no longer empty,
        ' then waits one more second for writing to finish.
        For i As Integer = 1 To 60
            printed = Directory.GetFiles(outDir).FirstOrDefault(Function(f) Not before.Contains(f))
            If printed IsNot Nothing AndAlso New FileInfo(printed).Length > 0 Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Threading.Thread.Sleep(1000)
        Assert.NotNull(printed)
        Assert.Equal(6, PdfPages(printed))
        ' All six pages must come out landscape, judged after each page's rotation.
        Assert.Equal(Enumerable.Repeat(True, 6), PdfPagesLandscape(printed))
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("NON")>
    <InlineData("NO-SUCH-PRINTER")>
    Public Sub F6_WithoutAnInstalledPrinterName_OpensPrintDialog(ByVal printer As String)
        LoadSales(printer:=printer)
        Dim dialogs As New List(Of String)
        Run(Sub(dlg)
                Daily(dlg)
                ' The print dialog is recognized as a new window holding a Cancel button; its
                ' title is recorded and the dialog is cancelled.
                Answer(Function(f)
                           Dim cancel = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Contains("Cancel"))
                           If cancel Is Nothing Then Return False
                           dialogs.Add(f.Text)
                           cancel.PerformClick()
                           Return True
                       End Function)
                Press(dlg, Keys.F6)
            End Sub)
        ' The timer stops after its first answer, so a single entry shows the dialog opened and an
        ' empty list shows it did not.
        Assert.Single(dialogs)
    End Sub

End Class
