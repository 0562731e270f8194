' Builds the sales and register data behind a CSV export and writes it out one line per row.
' subDBﾃﾞｰﾀ取得 lets subMake_Sql set the shared store and register search range and build mstrSQL by
' type. fncDATA_Get then runs mstrSQL on mcnnMate and loads the result into mdtb取得ﾃﾞｰﾀ, which is
' re-sorted by GTENPO, GREGNO and published as mudtOutTable_1. subWhere＿共通 appends AND conditions
' to mstrSQL from the shared glngSearch* fields. fncCSV_Write_Item walks gdtbMain, whose columns
' subMainDataTable_Set defines, and hands each comma-joined line to gobjCommDB.pfcCSV_Write_Item,
' stopping at the first write that fails.
Imports System.Data.OracleClient

Partial Public Class mFrmMT2162
    Inherits System.Windows.Forms.Form

    '*********************************************************
    '　クラス内変数領域
    '*********************************************************

    '********************************************************************************
    '　クラス定数領域
    '********************************************************************************

    '*********************************************************************************
    '　　機能　：　各データを "," で繋げた文字列を作成する
    '　　引数　：　
    '　　返値　：　True  = 正常終了、False = エラー
    '
    '*********************************************************************************
    Private Function fncCSV_Write_Item() As Boolean

        Dim intWk As Integer
        Dim intGoods As Integer
        Dim strLine As String

        intGoods = gdtbMain.Columns.Count
        intWk = 0
        ' Slot 0 of the progress array holds the total row count and slot 1 the current row;
        ' cntsubFP_Disp(6) redraws the progress display from them for each row.
        gFrmプリント範囲.CntFP.mcntFPintPbar(0) = gdtbMain.Rows.Count      ' 最大件数
        gFrmプリント範囲.CntFP.mcntFPintPbar(1) = intWk
        ' The default result is True, so an empty gdtbMain writes nothing and still reports
        ' success.
        fncCSV_Write_Item = True

        For Each dtrData As DataRow In gdtbMain.Rows
            intWk = intWk + 1
            gFrmプリント範囲.CntFP.mcntFPintPbar(1) = intWk
            gFrmプリント範囲.CntFP.cntsubFP_Disp(6)      ' 処理中表示

            strLine = ""
            ' A TENPO of 99999 marks the all-store total row: the store code field is left empty
            ' and the name field reads 店舗合計, and further down the register name reads 全店合計.
            If CInt(dtrData("TENPO")) = 99999 Then
                strLine = strLine & ","
                strLine = strLine & "店舗合計,"
            Else
                strLine = strLine & dtrData("TENPO").ToString & ","
                ' An empty name from fncTenpo_Nm_Get means the store is not in the master; the
                ' text of message 87 then takes the name's place. A store that is found is looked
                ' up a second time to write its name.
                If gFrmプリント範囲.fncTenpo_Nm_Get(CInt(dtrData("TENPO"))) = "" Then
                    ' マスタ未登録
                    With gobjCommDB
                        If .FncGET_MSG(87, 87) Then
                            strLine = strLine & .mstrMsg_1 & ","
                        End If
                    End With

                Else
                    strLine = strLine & gFrmプリント範囲.fncTenpo_Nm_Get(CInt(dtrData("TENPO"))) & ","
                End If
            End If

            strLine = strLine & dtrData("REGNO").ToString & ","
            If CInt(dtrData("TENPO")) = 99999 Then
                strLine = strLine & "全店合計,"
            Else
                ' Within one store, a REGNO of 9999 marks that store's subtotal row, so no
                ' register master lookup is made for it.
                If CInt(dtrData("REGNO")) = 9999 Then
                    strLine = strLine & "店舗合計,"
                Else
                    ' The register master lookup takes a single-element mudtREGMF array as its key
                    ' (company, store, register); when fncレジ集配信_get returns True, element 0 holds
                    ' the name in mstrNM.
                    ReDim gobjRegmf.mudtREGMF(0)
                    With gobjRegmf
                        .mudtREGMF(0).mintKAISYA = gintIni会社
                        .mudtREGMF(0).mintTENPO = CInt(dtrData("TENPO"))
                        .mudtREGMF(0).mintCD = CInt(dtrData("REGNO"))
                        '   レジマスタ取得
                        If gobjRegmf.fncレジ集配信_get = True Then
                            strLine = strLine & .mudtREGMF(0).mstrNM & ","
                        Else
                            ' マスタ未登録
                            With gobjCommDB
                                If .FncGET_MSG(87, 87) Then
                                    strLine = strLine & .mstrMsg_1 & ","
                                End If
                            End With
                        End If
                    End With
                End If

            End If

            ' From here the fields follow a fixed order, with the count (_KAI) before the amount
            ' (_KIN) in each pair. ToString on a DBNull value gives an empty field.
            strLine = strLine & dtrData("URI_TOTAL_URI_KAI").ToString & ","
            strLine = strLine & dtrData("URI_TOTAL_URI_KIN").ToString & ","
            strLine = strLine & dtrData("URI_HENPIN_KAI").ToString & ","
            strLine = strLine & dtrData("URI_HENPIN_KIN").ToString & ","
            strLine = strLine & dtrData("URI_NEBIK_1_KAI").ToString & ","
            strLine = strLine & dtrData("URI_NEBIK_1_KIN").ToString & ","
            strLine = strLine & dtrData("URI_NEBIK_2_KAI").ToString & ","
            strLine = strLine & dtrData("URI_NEBIK_2_KIN").ToString & ","
            strLine = strLine & dtrData("URI_NEBIK_3_KAI").ToString & ","
            strLine = strLine & dtrData("URI_NEBIK_3_KIN").ToString & ","
            strLine = strLine & dtrData("URI_NEBIK_4_KAI").ToString & ","
            strLine = strLine & dtrData("URI_NEBIK_4_KIN").ToString & ","
            strLine = strLine & dtrData("URI_NEBIK_S_KAI").ToString & ","
            strLine = strLine & dtrData("URI_NEBIK_S_KIN").ToString & ","
            strLine = strLine & dtrData("URI_SNEBIK_1_KAI").ToString & ","
            strLine = strLine & dtrData("URI_SNEBIK_1_KIN").ToString & ","
            strLine = strLine & dtrData("URI_SNEBIK_2_KAI").ToString & ","
            strLine = strLine & dtrData("URI_SNEBIK_2_KIN").ToString & ","
            strLine = strLine & dtrData("URI_SNEBIK_3_KAI").ToString & ","
            strLine = strLine & dtrData("URI_SNEBIK_3_KIN").ToString & ","
            strLine = strLine & dtrData("URI_SNEBIK_4_KAI").ToString & ","
            strLine = strLine & dtrData("URI_SNEBIK_4_KIN").ToString & ","
            strLine = strLine & dtrData("URI_SNEBIK_S_KAI").ToString & ","
            strLine = strLine & dtrData("URI_SNEBIK_S_KIN").ToString & ","
            ' Derived field: sales total plus returns amount, e.g. 10000 and 200 give 10200. CDec
            ' fails on DBNull, so these columns must hold values in every row.
            strLine = strLine & (CDec(dtrData("URI_TOTAL_URI_KIN")) + CDec(dtrData("URI_HENPIN_KIN"))).ToString & ","
            strLine = strLine & dtrData("URI_VAT_KIN").ToString & ","
            ' Same sum less URI_VAT_KIN: with the numbers above and a VAT of 900, this field is
            ' 10200 - 900 = 9300.
            strLine = strLine & (CDec(dtrData("URI_TOTAL_URI_KIN")) + CDec(dtrData("URI_HENPIN_KIN")) - CDec(dtrData("URI_VAT_KIN"))).ToString & ","

            ' Ten tender slots follow, each as a count/amount pair.
            strLine = strLine & dtrData("TEN_1_KAI").ToString & ","
            strLine = strLine & dtrData("TEN_1_KIN").ToString & ","
            strLine = strLine & dtrData("TEN_2_KAI").ToString & ","
            strLine = strLine & dtrData("TEN_2_KIN").ToString & ","
            strLine = strLine & dtrData("TEN_3_KAI").ToString & ","
            strLine = strLine & dtrData("TEN_3_KIN").ToString & ","
            strLine = strLine & dtrData("TEN_4_KAI").ToString & ","
            strLine = strLine & dtrData("TEN_4_KIN").ToString & ","
            strLine = strLine & dtrData("TEN_5_KAI").ToString & ","
            strLine = strLine & dtrData("TEN_5_KIN").ToString & ","
            strLine = strLine & dtrData("TEN_6_KAI").ToString & ","
            strLine = strLine & dtrData("TEN_6_KIN").ToString & ","
            strLine = strLine & dtrData("TEN_7_KAI").ToString & ","
            strLine = strLine & dtrData("TEN_7_KIN").ToString & ","
            strLine = strLine & dtrData("TEN_8_KAI").ToString & ","
            strLine = strLine & dtrData("TEN_8_KIN").ToString & ","
            strLine = strLine & dtrData("TEN_9_KAI").ToString & ","
            strLine = strLine & dtrData("TEN_9_KIN").ToString & ","
            strLine = strLine & dtrData("TEN_10_KAI").ToString & ","
            strLine = strLine & dtrData("TEN_10_KIN").ToString & ","

            strLine = strLine & dtrData("ZAI_S_KAI").ToString & ","
            strLine = strLine & dtrData("TEN_1_KIN").ToString & ","
            ' ZAI_30_KIN is written only when gintDkubn30 is 1, so the number of fields per line
            ' depends on that setting.
            If gintDkubn30 = 1 Then
                strLine = strLine & dtrData("ZAI_30_KIN").ToString & ","
            End If
            strLine = strLine & dtrData("ZAI_J_KIN").ToString & ","
            strLine = strLine & dtrData("ZAI_K_KIN").ToString & ","
            strLine = strLine & dtrData("ZAI_KF_KIN").ToString & ","

            ' Ten deposit (NYK) and then ten withdrawal (SYK) slots follow, each as a count/amount
            ' pair.
            strLine = strLine & dtrData("NYK_1_KAI").ToString & ","
            strLine = strLine & dtrData("NYK_1_KIN").ToString & ","
            strLine = strLine & dtrData("NYK_2_KAI").ToString & ","
            strLine = strLine & dtrData("NYK_2_KIN").ToString & ","
            strLine = strLine & dtrData("NYK_3_KAI").ToString & ","
            strLine = strLine & dtrData("NYK_3_KIN").ToString & ","
            strLine = strLine & dtrData("NYK_4_KAI").ToString & ","
            strLine = strLine & dtrData("NYK_4_KIN").ToString & ","
            strLine = strLine & dtrData("NYK_5_KAI").ToString & ","
            strLine = strLine & dtrData("NYK_5_KIN").ToString & ","
            strLine = strLine & dtrData("NYK_6_KAI").ToString & ","
            strLine = strLine & dtrData("NYK_6_KIN").ToString & ","
            strLine = strLine & dtrData("NYK_7_KAI").ToString & ","
            strLine = strLine & dtrData("NYK_7_KIN").ToString & ","
            strLine = strLine & dtrData("NYK_8_KAI").ToString & ","
            strLine = strLine & dtrData("NYK_8_KIN").ToString & ","
            strLine = strLine & dtrData("NYK_9_KAI").ToString & ","
            strLine = strLine & dtrData("NYK_9_KIN").ToString & ","
            strLine = strLine & dtrData("NYK_10_KAI").ToString & ","
            strLine = strLine & dtrData("NYK_10_KIN").ToString & ","

            strLine = strLine & dtrData("SYK_1_KAI").ToString & ","
            strLine = strLine & dtrData("SYK_1_KIN").ToString & ","
            strLine = strLine & dtrData("SYK_2_KAI").ToString & ","
            strLine = strLine & dtrData("SYK_2_KIN").ToString & ","
            strLine = strLine & dtrData("SYK_3_KAI").ToString & ","
            strLine = strLine & dtrData("SYK_3_KIN").ToString & ","
            strLine = strLine & dtrData("SYK_4_KAI").ToString & ","
            strLine = strLine & dtrData("SYK_4_KIN").ToString & ","
            strLine = strLine & dtrData("SYK_5_KAI").ToString & ","
            strLine = strLine & dtrData("SYK_5_KIN").ToString & ","
            strLine = strLine & dtrData("SYK_6_KAI").ToString & ","
            strLine = strLine & dtrData("SYK_6_KIN").ToString & ","
            strLine = strLine & dtrData("SYK_7_KAI").ToString & ","
            strLine = strLine & dtrData("SYK_7_KIN").ToString & ","
            strLine = strLine & dtrData("SYK_8_KAI").ToString & ","
            strLine = strLine & dtrData("SYK_8_KIN").ToString & ","
            strLine = strLine & dtrData("SYK_9_KAI").ToString & ","
            strLine = strLine & dtrData("SYK_9_KIN").ToString & ","
            strLine = strLine & dtrData("SYK_10_KAI").ToString & ","
            strLine = strLine & dtrData("SYK_10_KIN").ToString & ","

            strLine = strLine & dtrData("VAT_T_TAXABLE_URI").ToString & ","
            strLine = strLine & dtrData("VAT_T_TAXABLE_TAX").ToString & ","
            strLine = strLine & dtrData("VAT_T_TAXABLE_URIS").ToString & ","
            strLine = strLine & dtrData("VAT_N_TAXABLE_URI").ToString & ","
            strLine = strLine & dtrData("VAT_N_TAXABLE_TAX").ToString & ","
            strLine = strLine & dtrData("VAT_N_TAXABLE_URIS").ToString & ","
            ' decURI sums taxable and non-taxable sales. It is written as its own field and is
            ' also the numerator for the two per-customer and per-item averages below.
            Dim decURI As Decimal = CDec(dtrData("VAT_T_TAXABLE_URI")) + CDec(dtrData("VAT_N_TAXABLE_URI"))
            strLine = strLine & decURI.ToString & ","

            strLine = strLine & dtrData("PDC_KOSU").ToString & ","
            strLine = strLine & dtrData("PDC_KYAKU").ToString & ","

            ' 客数、客数計ゼロの時は0
            If decURI = 0 Or CDec(dtrData("PDC_KYAKU")) = 0 Then
                strLine = strLine & "0,"
            Else
                strLine = strLine & Fix((decURI / CDec(dtrData("PDC_KYAKU")))).ToString & ","
            End If

            ' 点数、点数計ゼロの時は0
            If decURI = 0 Or CDec(dtrData("PDC_KOSU")) = 0 Then
                strLine = strLine & "0,"
            Else
                strLine = strLine & Fix((decURI / CDec(dtrData("PDC_KOSU")))).ToString & ","
            End If

            strLine = strLine & dtrData("PNT_RETURN").ToString & ","
            strLine = strLine & dtrData("PNT_ADD").ToString & ","
            strLine = strLine & dtrData("PNT_ADJUSTMENT").ToString & ","

            ' The eight cancel and void fields are added only when gintIni取消中止 is 1, changing the
            ' field count again. The "#0" format writes them with no decimal part.
            If gintIni取消中止 = 1 Then
                strLine = strLine & Format(dtrData("CANCEL1_KAI"), "#0") & ","
                strLine = strLine & Format(dtrData("CANCEL1_KIN"), "#0") & ","
                strLine = strLine & Format(dtrData("CANCEL2_KAI"), "#0") & ","
                strLine = strLine & Format(dtrData("CANCEL2_KIN"), "#0") & ","
                strLine = strLine & Format(dtrData("VOID1_KAI"), "#0") & ","
                strLine = strLine & Format(dtrData("VOID1_KIN"), "#0") & ","
                strLine = strLine & Format(dtrData("VOID2_KAI"), "#0") & ","
                strLine = strLine & Format(dtrData("VOID2_KIN"), "#0") & ","
            End If

            ' Each finished line goes out under gstrPGMID. On the first failure, message 20 is
            ' shown and the function returns False at once; lines for earlier rows have already
            ' been passed on by then.
            If (gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strLine)) = True Then
            Else
                With gobjCommDB
                    If .FncGET_MSG(20, 20) Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                Return False
            End If
        Next

    End Function

    '*********************************************************************************
    '　機能　：　データを無加工でセットするＳＱＬを作成する
    '　　引数　：　i_intType　1=集計別
    '　　　　　　　　　　　　　2=日報
    '　　返値　：　なし
    '*********************************************************************************
    Public Sub subDBﾃﾞｰﾀ取得(ByVal intType As Integer)

        Dim dtb取得ﾃﾞｰﾀ As DataTable
        Dim strSort As String
        Dim dtrData As DataRowView
        ' The sort string names columns that the query result must contain; DataView.Sort fails if
        ' GTENPO or GREGNO is missing.
        strSort = "GTENPO , GREGNO "

        ' A new table on each call keeps rows from an earlier run from being loaded together with
        ' this one.
        mdtb取得ﾃﾞｰﾀ = New DataTable

        ' Any type other than 1 or 2 builds no new SQL, so fncDATA_Get runs whatever mstrSQL
        ' already holds.
        If intType = 1 Then
            subMake_Sql(1)
        ElseIf intType = 2 Then
            subMake_Sql(2)
        End If

        fncDATA_Get()
        ' mintRowCo takes the count before sorting; the sorted copy holds the same rows, so the
        ' count stays valid.
        mintRowCo = mdtb取得ﾃﾞｰﾀ.Rows.Count

        Dim dv As DataView = mdtb取得ﾃﾞｰﾀ.DefaultView
        ' Clone copies only the schema. Rows are then imported in the view's sort order, so the
        ' new table is physically ordered by store and register.
        dtb取得ﾃﾞｰﾀ = mdtb取得ﾃﾞｰﾀ.Clone
        dv.Sort = strSort

        For Each dtrData In dv
            dtb取得ﾃﾞｰﾀ.ImportRow(dtrData.Row)
        Next

        mdtb取得ﾃﾞｰﾀ.Clear()
        ' From here mdtb取得ﾃﾞｰﾀ and mudtOutTable_1 refer to the same sorted table object.
        mdtb取得ﾃﾞｰﾀ = dtb取得ﾃﾞｰﾀ
        mudtOutTable_1 = dtb取得ﾃﾞｰﾀ
        mdtb取得ﾃﾞｰﾀ.Dispose()
    End Sub

    '*********************************************************************************
    '　機能　：　
    '　　引数　：　なし
    '　　返値　：　なし
    '*********************************************************************************
    Private Sub subMake_Sql(ByVal intType As Integer)

        'SQL文の編集
        If gudt項目Data(C_店舗).mintFlag = 1 Then
            ' A processing store of 99999 means the range comes from the store text boxes; any
            ' other value fixes both ends of the range to that one store. A full range (0 to 99999
            ' or more) leaves the shared fields as they were. CLng needs numeric text in both
            ' boxes.
            If gintIni処理店舗 = 99999 Then
                If CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗To.Text) >= 99999 Then
                Else
                    glngSearchFromTenpo = gFrmプリント範囲.txt店舗From.Text
                    glngSearchToTenpo = gFrmプリント範囲.txt店舗To.Text
                End If
            Else
                glngSearchFromTenpo = gintIni処理店舗
                glngSearchToTenpo = gintIni処理店舗
            End If
        End If

        If gudt項目Data(C_レジ).mintFlag = 1 Then
            ' Registers follow the same rule with 9999 as the upper limit. Entering the full range
            ' 0 to 9999 or more leaves glngSearchFromRegno and glngSearchToRegno unchanged.
            If CLng(gFrmプリント範囲.txtレジFrom.Text) = 0 And CLng(gFrmプリント範囲.txtレジTo.Text) >= 9999 Then
            Else
                glngSearchFromRegno = gFrmプリント範囲.txtレジFrom.Text
                glngSearchToRegno = gFrmプリント範囲.txtレジTo.Text
            End If
        End If

        ' The range fields must be set before this call, because the type-specific SQL builder
        ' runs only after them.
        If intType = 1 Then
            subMake_Main_Sql()
        ElseIf intType = 2 Then
            subMake_Nebik_Sql()
        End If
    End Sub

    '*********************************************************************************
    'プロシージャ名　：　
    '機能　：　
    '返り値　：　取得件数
    '引数　：　なし
    '備考　：　
    '*********************************************************************************
    Private Function fncDATA_Get() As Integer

        Dim drw As OracleDataReader = Nothing

        'SQL文の発行
        Try

            ' The command runs whatever mstrSQL holds at this point on mcnnMate. ExecuteReader
            ' requires that connection to be open already.
            With mcmdMate
                .CommandText = mstrSQL
                .Connection = mcnnMate
            End With

            drw = mcmdMate.ExecuteReader

            'データセット
            mdtb取得ﾃﾞｰﾀ.Load(drw, LoadOption.PreserveChanges)
            ' Load on the fresh, empty table from subDBﾃﾞｰﾀ取得 takes its columns from the reader.
            ' The return value is the number of rows now in the table.
            fncDATA_Get = mdtb取得ﾃﾞｰﾀ.Rows.Count

        Catch exp As Exception
            'DBアクセスエラー
            gobjCommDB.psbログ出力ERR("," & gstrPGMID, mstrSQL, exp)
            ' On a database error the error is logged with the SQL text and the exception, the
            ' reader is closed, the row count is reset to 0 and the error is thrown on, so the run
            ' stops instead of going on with an empty or partial table.
            If drw IsNot Nothing Then drw.Close()
            mintRowCo = 0
            Throw
        End Try
        ' On the success path the reader is closed only after Load has consumed it.
        drw.Close()

    End Function


    '共通の条件句を作成する
    '　引数1 ： なし
    '　返り値： なし
    '　機能　：　条件項目のWHERE分を作成し、WHERE句を返す

    Private Sub subWhere＿共通()

        '店舗が指定された場合、'和暦日付範囲指定がされた場合
        If glngSearchFromTenpo = 0 And glngSearchToTenpo = 0 _
        Or glngSearchFromTenpo = 99999 And glngSearchToTenpo = 99999 Then
            '指定なし
        Else
            ' Stores: both ends 0, or both 99999, add no condition. Equal ends add an equality,
            ' and 0 to 99999 or more also adds none. Any other range adds BETWEEN, e.g. 100 to 250
            ' gives " AND A.TENPO BETWEEN 100 AND 250". mstrSQL must already hold a WHERE clause
            ' over alias A.
            If glngSearchFromTenpo = glngSearchToTenpo Then
                mstrSQL = mstrSQL & "  AND  A.TENPO = " & glngSearchFromTenpo
            Else
                If glngSearchFromTenpo = 0 And glngSearchToTenpo >= 99999 Then
                Else
                    mstrSQL = mstrSQL & "  AND  A.TENPO BETWEEN " & glngSearchFromTenpo & " AND " & glngSearchToTenpo
                End If
            End If
        End If

        'レジが指定された場合
        If glngSearchFromRegno = 0 And glngSearchToRegno = 0 _
        Or glngSearchFromRegno = 9999 And glngSearchToRegno = 9999 Then
            '指定なし
        Else
            ' Registers use the same three cases, with 9999 as the "all" value.
            If glngSearchFromRegno = glngSearchToRegno Then
                mstrSQL = mstrSQL & "  AND  A.REGNO = " & glngSearchFromRegno
            Else
                If glngSearchFromRegno = 0 And glngSearchToRegno >= 9999 Then
                Else
                    mstrSQL = mstrSQL & "  AND  A.REGNO BETWEEN " & glngSearchFromRegno & " AND " & glngSearchToRegno
                End If
            End If
        End If

        '伝票日付
        If glngSearchFromS_date = 0 And glngSearchToS_date = 0 _
        Or glngSearchFromS_date = 99999999 And glngSearchToS_date = 99999999 Then
            '指定なし
        Else
            ' Slip dates use the same cases, with 99999999 as the "all" value; the numbers are
            ' written into the SQL as they stand.
            If glngSearchFromS_date = glngSearchToS_date Then
                mstrSQL = mstrSQL & "  AND  A.S_DATE = " & glngSearchFromS_date
            Else
                If glngSearchFromS_date = 0 And glngSearchToS_date >= 99999999 Then
                Else
                    mstrSQL = mstrSQL & "  AND  A.S_DATE BETWEEN " & glngSearchFromS_date & " AND " & glngSearchToS_date
                End If
            End If
        End If

    End Sub

    '*********************************************************************************
    '　機能　：　
    '　　引数　：　なし
    '　　返値　：　なし
    '
    '*********************************************************************************
    Private Sub subMainDataTable_Set()

        ' Clear removes rows but not columns. Adding TENPO again to a table that already has it
        ' throws, so this setup expects a table without these columns.
        gdtbMain.Clear()
        ' In VB, key1(1) has two elements, so the primary key is the pair TENPO and REGNO. That
        ' allows one row per store and register; Rows.Find can locate a row by the pair, and
        ' adding a duplicate pair throws.
        Dim key1(1) As DataColumn

        key1(0) = gdtbMain.Columns.Add("TENPO", GetType(Integer))
        key1(1) = gdtbMain.Columns.Add("REGNO", GetType(Integer))
        gdtbMain.Columns("TENPO").DefaultValue = 0
        gdtbMain.Columns("REGNO").DefaultValue = 0
        gdtbMain.PrimaryKey = key1

        ' The helper calls run in this order, and that order decides where each group of columns
        ' sits in gdtbMain.
        subﾃﾞｰﾀﾃｰﾌﾞﾙ純売上()

        subﾃﾞｰﾀﾃｰﾌﾞﾙﾃﾝﾀﾞｰ()

        subﾃﾞｰﾀﾃｰﾌﾞﾙ在高()

        subﾃﾞｰﾀﾃｰﾌﾞﾙ入金()

        subﾃﾞｰﾀﾃｰﾌﾞﾙ出金()

        subﾃﾞｰﾀﾃｰﾌﾞﾙ消費税計算()

        subﾃﾞｰﾀﾃｰﾌﾞﾙ生産性分析()

        subﾃﾞｰﾀﾃｰﾌﾞﾙﾎﾟｲﾝﾄ分析()

        ' The cancel and void columns are always created, even though fncCSV_Write_Item writes
        ' them only when gintIni取消中止 is 1. DefaultValue 0 fills them in rows that never set them.
        gdtbMain.Columns.Add("CANCEL1_KAI", GetType(Decimal))
        gdtbMain.Columns("CANCEL1_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("CANCEL1_KIN", GetType(Decimal))
        gdtbMain.Columns("CANCEL1_KIN").DefaultValue = 0
        gdtbMain.Columns.Add("CANCEL2_KAI", GetType(Decimal))
        gdtbMain.Columns("CANCEL2_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("CANCEL2_KIN", GetType(Decimal))
        gdtbMain.Columns("CANCEL2_KIN").DefaultValue = 0
        gdtbMain.Columns.Add("VOID1_KAI", GetType(Decimal))
        gdtbMain.Columns("VOID1_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("VOID1_KIN", GetType(Decimal))
        gdtbMain.Columns("VOID1_KIN").DefaultValue = 0
        gdtbMain.Columns.Add("VOID2_KAI", GetType(Decimal))
        gdtbMain.Columns("VOID2_KAI").DefaultValue = 0
        gdtbMain.Columns.Add("VOID2_KIN", GetType(Decimal))
        gdtbMain.Columns("VOID2_KIN").DefaultValue = 0

    End Sub
    '*********************************************************************************
    '　機能　：　
    '　　引数　：　なし
    '　　返値　：　なし
    '
    '*********************************************************************************
    Private Sub subNebikDataTable_Set()

        gdtbNebik.Clear()
        ' key1(2) has three elements, so gdtbNebik keeps one row per store, register and NKUBN
        ' value.
        Dim key1(2) As DataColumn

        key1(0) = gdtbNebik.Columns.Add("TENPO", GetType(Integer))
        key1(1) = gdtbNebik.Columns.Add("REGNO", GetType(Integer))
        key1(2) = gdtbNebik.Columns.Add("NKUBN", GetType(Integer))
        gdtbNebik.Columns("TENPO").DefaultValue = 0
        gdtbNebik.Columns("REGNO").DefaultValue = 0
        gdtbNebik.Columns("NKUBN").DefaultValue = 0
        gdtbNebik.PrimaryKey = key1
        ' NEBIK and NEBIK_KAI default to 0, so a new key row starts with a zero amount and count.
        gdtbNebik.Columns.Add("NEBIK", GetType(Decimal))
        gdtbNebik.Columns("NEBIK").DefaultValue = 0
        gdtbNebik.Columns.Add("NEBIK_KAI", GetType(Integer))
        gdtbNebik.Columns("NEBIK_KAI").DefaultValue = 0

    End Sub

End Class
