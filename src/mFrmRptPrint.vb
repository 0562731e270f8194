' Previews, prints or exports the MT2162 report according to gintPrintType, after taking the
' system date and a document sequence number that each log line records. Preview (1) builds the
' report in the viewer through a background thread that marshals back onto the viewer's thread.
' Direct print (2) picks a printer and closes the form, and file output (3) exports a PDF and
' closes. For preview, the Shown handler rebuilds the viewer toolbar, and the key and tool-click
' handlers route F9 and F1 to subPRINT_Go or Close.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports System
Imports System.Threading

Public Class mFrmRptPrint

    'Ver.3.1.1.0 add start
    Const mstrPGMID = "mFrmRptPrint"    'プログラムＩＤ
    'Ver.3.1.1.0 add end

    Public Delegate Sub CreatereportDelegate()

    Private Sub mFrmRptPrint_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim objthread1 As System.Threading.Thread
        Dim rpt As RptMT2162_Out
        Dim blnFound As Boolean
        Dim strObjPrinterName As String

        ' Both calls come before the branch; each log line formats mintPrintSEQ_999 with
        ' "00000000", so 42 is written as 00000042.
        Call gobjCommDB.pfcGetSysdate()

        Call gobjCommDB.pfcGetRrinrSEQ_999()

        '13 File出力
        Select Case gintPrintType
            Case 1
                ''0029 プレビュー()
                objthread1 = New Thread(AddressOf Thread1)
                objthread1.IsBackground = True
                objthread1.SetApartmentState(ApartmentState.STA)
                objthread1.Start()

                'Ver.3.1.1.0 modify start
                Call gobjCommDB.psbログ出力("mFrmRptPrint," &
                                            Replace(Replace(gHeaderTitle, "　", ""), " ", "") &
                                            "プレビュー ,文書管理連番 :" & Format(gobjCommDB.mintPrintSEQ_999, "00000000") &
                                            ",担当者 : " & Format(gFrmプリント範囲.glngIni担当者, "####0"))
                'Ver.3.1.1.0 modify end

            Case 2
                rpt = New RptMT2162_Out

                blnFound = False

                Viewer1.Document = rpt.Document

                'プリンタが指定されていない場合は、アプリケーションの既定印刷を利用する
                If gstrPrinterNm.Trim = "" Then
                Else
                    gstrIniプリンター = gstrPrinterNm
                End If

                ' An empty value or "NON" takes the same Print(True, True, False) path used when
                ' the named printer is not installed.
                If gstrIniプリンター = "" Or gstrIniプリンター = "NON" Then

                    rpt.Run(False)
                    rpt.Document.Print(True, True, False)

                Else

                    ' The name must match an installed printer exactly; on a match the report goes
                    ' straight to it with every Print flag False, and the loop stops.
                    For Each strObjPrinterName In System.Drawing.Printing.PrinterSettings.InstalledPrinters

                        If strObjPrinterName = gstrIniプリンター Then

                            rpt.Document.Printer.PrinterName = gstrIniプリンター
                            rpt.Run(False)
                            rpt.Document.Print(False, False, False)
                            blnFound = True
                            Exit For
                        End If

                    Next

                    If blnFound = False Then

                        rpt.Run(False)
                        rpt.Document.Print(True, True, False)

                    End If

                End If

                Me.Close()

                'Ver.3.1.1.0 modify start
                Call gobjCommDB.psbログ出力("mFrmRptPrint," &
                                              Replace(Replace(gHeaderTitle, "　", ""), " ", "") &
                                              "即印字 ,文書管理連番 :" & Format(gobjCommDB.mintPrintSEQ_999, "00000000") &
                                              ",担当者 : " & Format(gFrmプリント範囲.glngIni担当者, "####0"))
                'Ver.3.1.1.0 modify end

            Case 3
                'ファイル出力
                Dim repo As New RptMT2162_Out

                ' Run completes the document before PdfExport1 writes it to
                ' mstrCSV_Write_File_Name.
                Viewer1.Document = repo.Document
                repo.Run()

                PdfExport1.Export(repo.Document, gobjCommDB.mstrCSV_Write_File_Name)

                Me.Close()

                'Ver.3.1.1.0 modify start
                Call gobjCommDB.psbログ出力("mFrmRptPrint," &
                                              Replace(Replace(gHeaderTitle, "　", ""), " ", "") &
                                              "ＰＤＦ ,文書管理連番 :" & Format(gobjCommDB.mintPrintSEQ_999, "00000000") &
                                              ",担当者 : " & Format(gFrmプリント範囲.glngIni担当者, "####0"))
                'Ver.3.1.1.0 modify end

        End Select

    End Sub

    Private Sub Thread1()
        '':0029 スレッド
        Me.Viewer1.Invoke(New CreatereportDelegate(AddressOf subCreateRun))
    End Sub

    Private Sub subCreateRun()

        Dim rpt As New RptMT2162_Out

        Viewer1.Document = rpt.Document

        ' Only exactly 1 selects Run(True); any other value, including 0, uses the parameterless
        ' Run.
        If gintIniTotalPage = 1 Then
            rpt.Run(True)

        Else
            rpt.Run()

        End If

        Exit Sub

    End Sub

    Private Sub mFrmRptPrint_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Dim myTool As DataDynamics.ActiveReports.Toolbar.Button

        With Me
            .StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            .MaximizeBox = False
            .MinimizeBox = False
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
            .BringToFront()

            .Viewer1.ReportViewer.Zoom = 0.83
            ' Removing index 4 before index 2 matters, because removing 2 first would shift later
            ' tools down and delete a different button.
            .Viewer1.Toolbar.Tools.RemoveAt(4) '印刷ボタン消去
            .Viewer1.Toolbar.Tools.RemoveAt(2) '上書き保存ボタン消去

        End With

        myTool = New DataDynamics.ActiveReports.Toolbar.Button
        With myTool
            .Caption = "F9 印刷"
            .ToolTip = "印刷"
            .ImageIndex = 1
            .ButtonStyle = DataDynamics.ActiveReports.Toolbar.ButtonStyle.TextAndIcon
            ' Ids 333 and 444 are what Viewer1_ToolClick tests, so they must stay in step with
            ' that handler.
            .Id = 333
        End With
        Viewer1.Toolbar.Tools.Insert(20, myTool)

        myTool = New DataDynamics.ActiveReports.Toolbar.Button
        With myTool
            .Caption = "F1 終了"
            .ToolTip = "終了"
            .ButtonStyle = DataDynamics.ActiveReports.Toolbar.ButtonStyle.Text
            .Id = 444
        End With
        Viewer1.Toolbar.Tools.Insert(2, myTool)

    End Sub

    Private Sub Viewer1_KeyDown(sender As Object, e As KeyEventArgs) Handles Viewer1.KeyDown

        ' F1 and F9 mirror the two toolbar buttons added in the Shown handler.
        If e.KeyCode = Keys.F1 Then

            Me.Close()

        ElseIf e.KeyCode = Keys.F9 Then

            subPRINT_Go()

        End If
    End Sub

    Private Sub Viewer1_ToolClick(ByVal sender As System.Object, ByVal e As DataDynamics.ActiveReports.Toolbar.ToolClickEventArgs) Handles Viewer1.ToolClick

        If e.Tool.Id = 333 Then
            subPRINT_Go()

        ElseIf e.Tool.Id = 444 Then

            Me.Close()

        End If
    End Sub

    Private Sub subPRINT_Go()

        Me.Refresh()

        Dim myDlg As New System.Windows.Forms.PrintDialog

        myDlg.Document = Viewer1.Document.Printer()
        myDlg.AllowPrintToFile = False

        ' For multi-page documents the dialog opens with a range covering every page, so 3 pages
        ' gives 1 to 3; a single page keeps the dialog defaults.
        If 1 < Viewer1.Document.Pages.Count Then
            myDlg.AllowSomePages = True
            myDlg.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.SomePages
            myDlg.PrinterSettings.FromPage = 1
            myDlg.PrinterSettings.ToPage = Viewer1.Document.Pages.Count
        End If

        ' Only OK prints and closes the form; cancelling leaves the preview open.
        If myDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()

            Viewer1.Document.Print(False, False, False)
            Me.Cursor = Cursors.Default
            myDlg = Nothing
            Me.Close()
        End If
        myDlg = Nothing

    End Sub

    ''' <summary>
    ''' Its parameters match a PrintEventHandler, so it can serve as a print-completion handler that
    ''' closes the form.
    ''' </summary>
    Private Sub onEndPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Me.Close()
    End Sub
End Class
