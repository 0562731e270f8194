' Gathers discount and sales data for a chosen period and handles the function keys of the
' print-range form gFrmプリント範囲. Each period routine sets the search dates, loads discount data with
' subDBﾃﾞｰﾀ取得(2) and folds each row of mudtOutTable_1 into the shared table gdtbNebik, then loads
' with subDBﾃﾞｰﾀ取得(1), runs subdtbData_To_dtbMain_Syori and adds to mdecRec_Cnt, moving the
' progress bar from 2 to 5. gdtbNebik holds a discount amount and a count for each key of store,
' register and discount kind, and sub値引き取得 reads them back into gItemData. Every output key first
' passes fnc実行条件チェック, then runs subプリント実行処理, and continues only when mdecRec_Cnt is above zero.
Option Strict Off
Option Explicit On

Imports System.Data.OracleClient

Partial Public Class mFrmMT2162
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies the amount and count for discount kinds 1 to 4, and for kind 5 into the _S_ fields,
    ''' from gdtbNebik into gItemData for the current intTENPO and intRegno. It runs only while
    ''' mintInitFlag is 0 and sets the flag to 1 at the end, so later calls do nothing until that
    ''' flag is reset.
    ''' </summary>
    Private Sub sub値引き取得()

        If mintInitFlag = 0 Then

            Dim aryKEY(2) As Object
            aryKEY(0) = gItemData.intTENPO
            aryKEY(1) = gItemData.intRegno
            aryKEY(2) = 1
            ' Rows.Find with a three-element array needs gdtbNebik to have a three-column primary
            ' key in this order (store, register, kind); without one it throws.
            Dim rowFind As DataRow = gdtbNebik.Rows.Find(aryKEY)

            ' When the key is absent only the amount is zeroed; the matching _Kai count keeps the
            ' value it already had in gItemData.
            If rowFind Is Nothing Then
                gItemData.decUri_Nebik_1_Kin = 0
            Else
                gItemData.decUri_Nebik_1_Kai = CDec(rowFind("NEBIK_KAI"))
                gItemData.decUri_Nebik_1_Kin = CDec(rowFind("NEBIK"))
            End If

            aryKEY(0) = gItemData.intTENPO
            aryKEY(1) = gItemData.intRegno
            aryKEY(2) = 2
            rowFind = gdtbNebik.Rows.Find(aryKEY)

            If rowFind Is Nothing Then
                gItemData.decUri_Nebik_2_Kin = 0
            Else
                gItemData.decUri_Nebik_2_Kai = CDec(rowFind("NEBIK_KAI"))
                gItemData.decUri_Nebik_2_Kin = CDec(rowFind("NEBIK"))
            End If

            aryKEY(0) = gItemData.intTENPO
            aryKEY(1) = gItemData.intRegno
            aryKEY(2) = 3
            rowFind = gdtbNebik.Rows.Find(aryKEY)

            If rowFind Is Nothing Then
                gItemData.decUri_Nebik_3_Kin = 0
            Else
                gItemData.decUri_Nebik_3_Kai = CDec(rowFind("NEBIK_KAI"))
                gItemData.decUri_Nebik_3_Kin = CDec(rowFind("NEBIK"))
            End If

            aryKEY(0) = gItemData.intTENPO
            aryKEY(1) = gItemData.intRegno
            aryKEY(2) = 4
            rowFind = gdtbNebik.Rows.Find(aryKEY)

            If rowFind Is Nothing Then
                gItemData.decUri_Nebik_4_Kin = 0
            Else
                gItemData.decUri_Nebik_4_Kai = CDec(rowFind("NEBIK_KAI"))
                gItemData.decUri_Nebik_4_Kin = CDec(rowFind("NEBIK"))
            End If

            aryKEY(0) = gItemData.intTENPO
            aryKEY(1) = gItemData.intRegno
            ' Kind 5 goes to the subtotal (_S_) fields rather than to a numbered slot.
            aryKEY(2) = 5
            rowFind = gdtbNebik.Rows.Find(aryKEY)

            If rowFind Is Nothing Then
                gItemData.decUri_Nebik_S_Kin = 0
            Else
                gItemData.decUri_Nebik_S_Kai = CDec(rowFind("NEBIK_KAI"))
                gItemData.decUri_Nebik_S_Kin = CDec(rowFind("NEBIK"))
            End If

            mintInitFlag = 1

        End If
    End Sub

    ''' <summary>
    ''' Passes every row of mudtOutTable_1 to subRowData_Syori_Nebik in order; with zero rows
    ''' gdtbNebik is left as it was.
    ''' </summary>
    Private Sub subdtbData_To_dtbNebik_Syori()

        Dim intCount As Integer
        For intCount = 0 To mudtOutTable_1.Rows.Count - 1
            '-----------------------------------------------------
            '転写・値引ファイルの処理を行う
            '-----------------------------------------------------
            subRowData_Syori_Nebik(mudtOutTable_1.Rows(intCount))
        Next

    End Sub

    ''' <summary>
    ''' Adds one source row to gdtbNebik at up to three levels, each switched on by its own flag:
    ''' the row's own register, the store total under register 9999, and the all-store total under
    ''' store 99999 and register 9999. Each level inserts a new row or adds to the existing one.
    ''' Example: store 12, register 3, kind 2, discount 500 with all flags set adds 500 and one
    ''' count to keys (12,3,2), (12,9999,2) and (99999,9999,2).
    ''' </summary>
    Private Sub subRowData_Syori_Nebik(ByVal dROW As DataRow)

        Dim aryKEY(2) As Object
        ' CInt and CDec throw on DBNull, so GTENPO, GREGNO, GNKUBN and GNEBIK must hold values in
        ' every row.
        gItemData.intTENPO = CInt(dROW.Item("GTENPO"))
        gItemData.intRegno = CInt(dROW.Item("GREGNO"))
        gItemData.intNkubn = CInt(dROW.Item("GNKUBN"))
        gItemData.decNebik = CDec(dROW.Item("GNEBIK"))

        ' gItemData is overwritten step by step, so after this method intTENPO and intRegno hold
        ' the key of the last level that ran.
        If gblnItemRegno = True Then
            aryKEY(0) = gItemData.intTENPO
            aryKEY(1) = gItemData.intRegno
            aryKEY(2) = gItemData.intNkubn
            Dim rowFind As DataRow = gdtbNebik.Rows.Find(aryKEY)

            If rowFind Is Nothing Then
                subNebik_Insert()
            Else
                subNebik_Update(rowFind)
            End If

        End If

        ' This block has to come before the all-store block, because that block replaces intTENPO
        ' with 99999 and a store lookup after it would hit the wrong key.
        If gblnItemTenpo = True Then
            gItemData.intRegno = 9999
            aryKEY(0) = gItemData.intTENPO
            aryKEY(1) = gItemData.intRegno
            aryKEY(2) = gItemData.intNkubn
            Dim rowFind As DataRow = gdtbNebik.Rows.Find(aryKEY)

            If rowFind Is Nothing Then
                subNebik_Insert()
            Else
                subNebik_Update(rowFind)
            End If

        End If

        If gblnAllTenpo = True Then
            '全店用追加
            gItemData.intTENPO = 99999
            gItemData.intRegno = 9999
            aryKEY(0) = gItemData.intTENPO
            aryKEY(1) = gItemData.intRegno
            aryKEY(2) = gItemData.intNkubn
            Dim rowFind As DataRow = gdtbNebik.Rows.Find(aryKEY)

            If rowFind Is Nothing Then
                subNebik_Insert()
            Else
                subNebik_Update(rowFind)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds a zeroed row for the current gItemData key and applies the current discount through
    ''' subNebik_Update, so a new key starts at amount decNebik and count 1. The update runs before
    ''' Rows.Add so the row is complete when it enters the table; Add throws on a duplicate primary
    ''' key, which the caller's Find rules out.
    ''' </summary>
    Private Sub subNebik_Insert()

        Dim dRowInsert As DataRow = gdtbNebik.NewRow()
        dRowInsert.Item("TENPO") = gItemData.intTENPO
        dRowInsert.Item("REGNO") = gItemData.intRegno
        dRowInsert.Item("NKUBN") = gItemData.intNkubn
        dRowInsert.Item("NEBIK") = 0
        dRowInsert.Item("NEBIK_KAI") = 0
        Call subNebik_Update(dRowInsert)
        gdtbNebik.Rows.Add(dRowInsert)

    End Sub

    ''' <summary>
    ''' Adds decNebik to NEBIK and 1 to NEBIK_KAI, for rows either already in gdtbNebik or not yet
    ''' added. Example: a row at amount 1200 and count 3 with decNebik 300 becomes 1500 and 4.
    ''' </summary>
    Private Sub subNebik_Update(ByVal rowFind As DataRow)

        rowFind.Item("NEBIK") = CDec(rowFind.Item("NEBIK")) + gItemData.decNebik
        rowFind.Item("NEBIK_KAI") = CDec(rowFind.Item("NEBIK_KAI")) + 1

    End Sub
    ''' <summary>
    ''' Acts on one function-key code for the print-range form. It clears the progress bar and
    ''' message, maps the checked option rbn2_1 to rbn2_6 to gintRbnFlag2 as 1 to 6 (0 when none is
    ''' checked), then branches on e. gintPrintType tells mFrmRptPrint which mode to use: 1 preview,
    ''' 2 print, 3 PDF. One report form is created per call, so only one branch can show it.
    ''' </summary>
    Private Sub gFrmプリント範囲_Out(ByVal e As Integer)

        Dim frmRptPRINT As New mFrmRptPrint
        Dim intStatus As Integer

        With gFrmプリント範囲
            .CntFP.mcntFPintPbar(1) = 0
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>
            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(5) '<<MSG>>

            '初期処理
            gintRbnFlag2 = 0
            If gFrmプリント範囲.rbn2_1.Checked = True Then
                gintRbnFlag2 = 1
            ElseIf gFrmプリント範囲.rbn2_2.Checked = True Then
                gintRbnFlag2 = 2
            ElseIf gFrmプリント範囲.rbn2_3.Checked = True Then
                gintRbnFlag2 = 3
            ElseIf gFrmプリント範囲.rbn2_4.Checked = True Then
                gintRbnFlag2 = 4
            ElseIf gFrmプリント範囲.rbn2_5.Checked = True Then
                gintRbnFlag2 = 5
            ElseIf gFrmプリント範囲.rbn2_6.Checked = True Then
                gintRbnFlag2 = 6
            End If

            Select Case e

                Case C_F設定 ' Shift+F5-設定
                    Dim frm設定 As New FrmMT2162_設定
                    frm設定.ShowDialog()
                    frm設定 = Nothing

                    .CntFP.cntsubFP_Disp(1) ''----------Ｆ１キーを使用可能にする

                Case C_F終了 ' F1-終了

                    ' The range form's operator value is copied to the global before both forms
                    ' close.
                    glngIni担当者 = .glngIni担当者
                    .Close()
                    Me.Close()

                Case C_F印刷 'F5-プレビュー
                    If fnc実行条件チェック() = True Then
                        Call subプリント実行処理()
                        ' With no records this branch shows nothing and sets no message itself.
                        If mdecRec_Cnt > 0 Then
                            gintPrintType = 1
                            frmRptPRINT.ShowDialog()
                            frmRptPRINT = Nothing
                        End If
                    End If

                Case C_F即印刷 'F6-印刷

                    If fnc実行条件チェック() = True Then
                        Call subプリント実行処理()
                        If mdecRec_Cnt > 0 Then
                            'プリンタセット
                            With gobjCommDB
                                ' Messages 24 and 25 go before and after the modal print dialog;
                                ' Refresh makes each message paint at once instead of waiting
                                ' until the dialog has closed.
                                If .FncGET_MSG(24, 24) = True Then
                                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                                End If
                            End With
                            gFrmプリント範囲.CntFP.cntsubFP_Disp(5) '<<MSG>>
                            gFrmプリント範囲.CntFP.Refresh()
                            gintPrintType = 2
                            frmRptPRINT.ShowDialog()
                            frmRptPRINT = Nothing
                            With gobjCommDB
                                If .FncGET_MSG(25, 25) = True Then
                                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                                End If
                            End With
                            gFrmプリント範囲.CntFP.cntsubFP_Disp(5) '<<MSG>>
                            gFrmプリント範囲.CntFP.Refresh()
                        End If
                    End If

                Case C_FＰＤＦ 'F7-PDF出力

                    If fnc実行条件チェック() = True Then
                        Call subプリント実行処理()
                        If mdecRec_Cnt > 0 Then
                            With gobjCommDB
                                If .FncGET_MSG(28, 28) = True Then
                                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                                End If
                            End With
                            gFrmプリント範囲.CntFP.cntsubFP_Disp(5) '<<MSG>>
                            ' The PDF form is opened only when the save step returns status 0.
                            ' Cancel, a bad path or an error leave only the message that
                            ' fncPDFFile_Out set.
                            intStatus = fncPDFFile_Out()

                            ' Only status 0 from fncPDFFile_Out opens the report form, here in
                            ' mode 3.
                            If intStatus = 0 Then
                                gintPrintType = 3
                                frmRptPRINT.ShowDialog()
                                frmRptPRINT = Nothing
                            End If
                        Else
                            ' With no records the message line is blanked and no file is written.
                            gFrmプリント範囲.CntFP.mcntFPstrMsg = ""
                            .CntFP.cntsubFP_Disp(5) '<<MSG>>
                        End If

                    End If

                Case C_FＣＳＶ 'F8-CSV出力

                    If fnc実行条件チェック() = True Then
                        Call subプリント実行処理()
                        If mdecRec_Cnt > 0 Then
                            'ＣＳＶに書き出し
                            Call subＣＳＶ書出処理()
                        Else
                            ' As in the PDF branch, no records means a blank message and no CSV
                            ' output.
                            .CntFP.mcntFPstrMsg = ""
                            .CntFP.cntsubFP_Disp(5) '<<MSG>>
                        End If
                    End If

            End Select

        End With

        e = 0

    End Sub
    ''' <summary>
    ''' Returns False, after showing message 17, when the range form reports an error or when
    ''' none of chk1_1, chk1_2, chk1_3 is ticked. Otherwise it returns True.
    ''' </summary>
    Private Function fnc実行条件チェック() As Boolean

        ' The result starts as True; each failed check returns False at once, so the checkbox test
        ' runs only when no error is flagged.
        fnc実行条件チェック = True

        With gFrmプリント範囲

            If .mblnERR_On = True Then
                With gobjCommDB
                    If .FncGET_MSG(17, 17) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With

                'MSG
                .CntFP.cntsubFP_Disp(5) '<<MSG>>

                Return False

            End If

            ' Plain And reads all three checkboxes; the result is the same as with AndAlso, since
            ' none of the operands has side effects.
            If .chk1_1.Checked = False And .chk1_2.Checked = False And .chk1_3.Checked = False Then
                With gobjCommDB
                    If .FncGET_MSG(17, 17) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With

                'MSG
                .CntFP.cntsubFP_Disp(5) '<<MSG>>

                Return False

            End If

        End With

    End Function
    ''' <summary>
    ''' Year version: the dates come from the year start and end in gobj日付管理. The order is fixed:
    ''' load kind 2 and accumulate into gdtbNebik, then load kind 1 and run the main conversion.
    ''' </summary>
    Public Sub sub年次ﾃﾞｰﾀ取得()


        With gFrmプリント範囲

            .CntFP.mcntFPintPbar(1) = 2
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

            glngSearchFromS_date = gobj日付管理.mintStart年日付
            glngSearchToS_date = gobj日付管理.mintEnd年日付
            Call subDBﾃﾞｰﾀ取得(2)
            Call subdtbData_To_dtbNebik_Syori()

            .CntFP.mcntFPintPbar(1) = 3
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>
            .CntFP.mcntFPintPbar(1) = 4
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

            Call subDBﾃﾞｰﾀ取得(1)
            Call subdtbData_To_dtbMain_Syori()

            '件数
            mdecRec_Cnt += mudtOutTable_1.Rows.Count


            .CntFP.mcntFPintPbar(1) = 5
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

        End With

    End Sub

    ''' <summary>
    ''' Day version: the search dates come from the date text box with slashes removed, so
    ''' "yyyy/mm/dd" becomes "yyyymmdd". With Option Strict Off the string converts to a number when
    ''' assigned, and text that is not numeric throws InvalidCastException.
    ''' </summary>
    Public Sub sub日次ﾃﾞｰﾀ取得()

        With gFrmプリント範囲

            .CntFP.mcntFPintPbar(1) = 2
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

            glngSearchFromS_date = Replace(gFrmプリント範囲.txt日付From.Text, "/", "")
            ' The To date is also read from txt日付From, so the search covers a single day.
            glngSearchToS_date = Replace(gFrmプリント範囲.txt日付From.Text, "/", "")
            Call subDBﾃﾞｰﾀ取得(2)
            Call subdtbData_To_dtbNebik_Syori()

            .CntFP.mcntFPintPbar(1) = 3
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>
            .CntFP.mcntFPintPbar(1) = 4
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

            Call subDBﾃﾞｰﾀ取得(1)
            Call subdtbData_To_dtbMain_Syori()

            '件数
            mdecRec_Cnt += mudtOutTable_1.Rows.Count

            .CntFP.mcntFPintPbar(1) = 5
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

        End With

    End Sub
    ''' <summary>
    ''' Month version: the same sequence as the year routine, using the month start and end from
    ''' gobj日付管理.
    ''' </summary>
    Public Sub sub月次ﾃﾞｰﾀ取得()


        With gFrmプリント範囲

            .CntFP.mcntFPintPbar(1) = 2
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

            glngSearchFromS_date = gobj日付管理.mintStart月日付
            glngSearchToS_date = gobj日付管理.mintEnd月日付
            Call subDBﾃﾞｰﾀ取得(2)
            Call subdtbData_To_dtbNebik_Syori()

            .CntFP.mcntFPintPbar(1) = 3
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>
            .CntFP.mcntFPintPbar(1) = 4
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

            Call subDBﾃﾞｰﾀ取得(1)
            Call subdtbData_To_dtbMain_Syori()

            '件数
            mdecRec_Cnt += mudtOutTable_1.Rows.Count

            .CntFP.mcntFPintPbar(1) = 5
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

        End With

    End Sub
    ''' <summary>
    ''' Range version: From and To come from the two date text boxes, with the same slash removal
    ''' and numeric conversion as the day routine.
    ''' </summary>
    Public Sub sub期間ﾃﾞｰﾀ取得()

        With gFrmプリント範囲

            .CntFP.mcntFPintPbar(1) = 2
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

            glngSearchFromS_date = Replace(gFrmプリント範囲.txt日付From.Text, "/", "")
            glngSearchToS_date = Replace(gFrmプリント範囲.txt日付To.Text, "/", "")
            Call subDBﾃﾞｰﾀ取得(2)
            Call subdtbData_To_dtbNebik_Syori()

            .CntFP.mcntFPintPbar(1) = 3
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>
            .CntFP.mcntFPintPbar(1) = 4
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

            Call subDBﾃﾞｰﾀ取得(1)
            Call subdtbData_To_dtbMain_Syori()

            '件数
            mdecRec_Cnt += mudtOutTable_1.Rows.Count

            .CntFP.mcntFPintPbar(1) = 5
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

        End With

    End Sub

    ''' <summary>
    ''' Week version: the same sequence, using the week start and end from gobj日付管理.
    ''' </summary>
    Public Sub sub週ﾃﾞｰﾀ取得()

        With gFrmプリント範囲

            .CntFP.mcntFPintPbar(1) = 2
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

            glngSearchFromS_date = gobj日付管理.mintStart週日付
            glngSearchToS_date = gobj日付管理.mintEnd週日付

            Call subDBﾃﾞｰﾀ取得(2)
            Call subdtbData_To_dtbNebik_Syori()

            .CntFP.mcntFPintPbar(1) = 3
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>
            .CntFP.mcntFPintPbar(1) = 4
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

            Call subDBﾃﾞｰﾀ取得(1)
            Call subdtbData_To_dtbMain_Syori()

            '件数
            mdecRec_Cnt += mudtOutTable_1.Rows.Count

            .CntFP.mcntFPintPbar(1) = 5
            .CntFP.cntsubFP_Disp(6) '<<</PROGRESS>>>

        End With

    End Sub
    Private Function fncPDFFile_Out() As Integer

        '(1)初期処理
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"
        gobjCommDB.pfcCSV_Write_Main()

        ' The status is read right after the save routine and becomes the return value, which is
        ' then used to pick the message.
        fncPDFFile_Out = gobjCommDB.mintCSV_Write_Status
        Select Case fncPDFFile_Out
            Case 0 '正常終了
                '画面へのメッセージ　　

                With gobjCommDB
                    If .FncGET_MSG(29, 29) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5) '<<MSG>>
            Case 1 'キャンセル
                With gobjCommDB
                    If .FncGET_MSG(21, 21) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5) '<<MSG>>
            Case 2 '存在しないパス指定
                'メッセージ出力
                With gobjCommDB
                    If .FncGET_MSG(23, 23) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5) '<<MSG>>
            Case Else
                'メッセージ出力 
                With gobjCommDB
                    If .FncGET_MSG(20, 20) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5) '<<MSG>>
        End Select

    End Function
    ''' <summary>
    ''' Adds 26 Decimal columns to gdtbMain, each with a default of 0, so new rows start at zero and
    ''' sums need no DBNull checks. Columns.Add throws DuplicateNameException if a name already
    ''' exists, so this can run only once for a given table.
    ''' </summary>
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙ純売上()

        '合計売上　回数
        gdtbMain.Columns.Add("URI_TOTAL_URI_KAI", GetType(Decimal))
        gdtbMain.Columns("URI_TOTAL_URI_KAI").DefaultValue = 0

        '合計売上　金額
        gdtbMain.Columns.Add("URI_TOTAL_URI_KIN", GetType(Decimal))
        gdtbMain.Columns("URI_TOTAL_URI_KIN").DefaultValue = 0

        '売上返品　返品　回数
        gdtbMain.Columns.Add("URI_HENPIN_KAI", GetType(Decimal))
        gdtbMain.Columns("URI_HENPIN_KAI").DefaultValue = 0

        '売上返品　返品　金額
        gdtbMain.Columns.Add("URI_HENPIN_KIN", GetType(Decimal))
        gdtbMain.Columns("URI_HENPIN_KIN").DefaultValue = 0

        '売上値引　値引１　回数
        gdtbMain.Columns.Add("URI_NEBIK_1_KAI", GetType(Decimal))
        gdtbMain.Columns("URI_NEBIK_1_KAI").DefaultValue = 0

        '売上値引　値引１　金額
        gdtbMain.Columns.Add("URI_NEBIK_1_KIN", GetType(Decimal))
        gdtbMain.Columns("URI_NEBIK_1_KIN").DefaultValue = 0

        '売上値引　値引２　回数
        gdtbMain.Columns.Add("URI_NEBIK_2_KAI", GetType(Decimal))
        gdtbMain.Columns("URI_NEBIK_2_KAI").DefaultValue = 0

        '売上値引　値引２　金額
        gdtbMain.Columns.Add("URI_NEBIK_2_KIN", GetType(Decimal))
        gdtbMain.Columns("URI_NEBIK_2_KIN").DefaultValue = 0

        '売上値引　値引３　回数
        gdtbMain.Columns.Add("URI_NEBIK_3_KAI", GetType(Decimal))
        gdtbMain.Columns("URI_NEBIK_3_KAI").DefaultValue = 0

        '売上値引　値引３　金額
        gdtbMain.Columns.Add("URI_NEBIK_3_KIN", GetType(Decimal))
        gdtbMain.Columns("URI_NEBIK_3_KIN").DefaultValue = 0

        '売上値引　値引４　回数
        gdtbMain.Columns.Add("URI_NEBIK_4_KAI", GetType(Decimal))
        gdtbMain.Columns("URI_NEBIK_4_KAI").DefaultValue = 0

        '売上値引　値引４　金額
        gdtbMain.Columns.Add("URI_NEBIK_4_KIN", GetType(Decimal))
        gdtbMain.Columns("URI_NEBIK_4_KIN").DefaultValue = 0

        '売上値引　小計　回数
        gdtbMain.Columns.Add("URI_NEBIK_S_KAI", GetType(Decimal))
        gdtbMain.Columns("URI_NEBIK_S_KAI").DefaultValue = 0

        '売上値引　小計　金額
        gdtbMain.Columns.Add("URI_NEBIK_S_KIN", GetType(Decimal))
        gdtbMain.Columns("URI_NEBIK_S_KIN").DefaultValue = 0

        '社内売上値引　値引１　回数
        gdtbMain.Columns.Add("URI_SNEBIK_1_KAI", GetType(Decimal))
        ' The SNEBIK columns repeat the NEBIK layout of kinds 1 to 4 plus a subtotal, each as a
        ' count and an amount.
        gdtbMain.Columns("URI_SNEBIK_1_KAI").DefaultValue = 0

        '社内売上値引　値引１　金額
        gdtbMain.Columns.Add("URI_SNEBIK_1_KIN", GetType(Decimal))
        gdtbMain.Columns("URI_SNEBIK_1_KIN").DefaultValue = 0

        '社内売上値引　値引２　回数
        gdtbMain.Columns.Add("URI_SNEBIK_2_KAI", GetType(Decimal))
        gdtbMain.Columns("URI_SNEBIK_2_KAI").DefaultValue = 0

        '社内売上値引　値引２　金額
        gdtbMain.Columns.Add("URI_SNEBIK_2_KIN", GetType(Decimal))
        gdtbMain.Columns("URI_SNEBIK_2_KIN").DefaultValue = 0

        '社内売上値引　値引３　回数
        gdtbMain.Columns.Add("URI_SNEBIK_3_KAI", GetType(Decimal))
        gdtbMain.Columns("URI_SNEBIK_3_KAI").DefaultValue = 0

        '社内売上値引　値引３　金額
        gdtbMain.Columns.Add("URI_SNEBIK_3_KIN", GetType(Decimal))
        gdtbMain.Columns("URI_SNEBIK_3_KIN").DefaultValue = 0

        '社内売上値引　値引４　回数
        gdtbMain.Columns.Add("URI_SNEBIK_4_KAI", GetType(Decimal))
        gdtbMain.Columns("URI_SNEBIK_4_KAI").DefaultValue = 0

        '社内売上値引　値引４　金額
        gdtbMain.Columns.Add("URI_SNEBIK_4_KIN", GetType(Decimal))
        gdtbMain.Columns("URI_SNEBIK_4_KIN").DefaultValue = 0

        '社内売上値引　小計　回数
        gdtbMain.Columns.Add("URI_SNEBIK_S_KAI", GetType(Decimal))
        gdtbMain.Columns("URI_SNEBIK_S_KAI").DefaultValue = 0

        '社内売上値引　小計　金額
        gdtbMain.Columns.Add("URI_SNEBIK_S_KIN", GetType(Decimal))
        gdtbMain.Columns("URI_SNEBIK_S_KIN").DefaultValue = 0

        '純売上　純売上　金額（掛込、現金＋掛込売上）
        gdtbMain.Columns.Add("URI_J_URI_KIN", GetType(Decimal))
        gdtbMain.Columns("URI_J_URI_KIN").DefaultValue = 0

        '純売上　消費税　金額
        gdtbMain.Columns.Add("URI_VAT_KIN", GetType(Decimal))
        gdtbMain.Columns("URI_VAT_KIN").DefaultValue = 0

    End Sub


End Class
