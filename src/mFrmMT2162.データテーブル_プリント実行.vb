' Builds the shared gdtbMain table's column sets and runs one print pass. Each column sub appends
' a fixed group of numeric columns that default to 0. The print routine resets the progress
' display, the flags, the shared tables and the search bounds. It then feeds the form's date text
' to gobj日付管理, optionally loads REGMF rows into gdtbMain, reads display names, and dispatches on
' gintRbnFlag2 to one period fetch routine. Finally it rebuilds gdtbMain sorted by TENPO then
' REGNO and, when mdecRec_Cnt is still 0, reports no data and returns focus to the range form.
Option Strict Off
Option Explicit On

Partial Public Class mFrmMT2162
    Inherits System.Windows.Forms.Form

    '*****************************************************************************************
    '*
    '* クラス名       :　MT2162.FRM  (MT2162_Main)
    '*
    '* 機能           : メインプログラム(Print)
    '*
    '* 事前参照       : Microsoft.VisualBasic.dll　VB.Net関数群アセンブリ（標準名前空間）
    '*                : cls共通処理.dll
    '*
    '* 備考           :
    '*
    '*****************************************************************************************


    '----------------------------------------------------------------------------------------------
    '機能  : DataTableの定義と設定
    '
    '引数  :  なし
    '
    '戻り値:  なし
    '
    '機能説明:
    '
    '備考  :
    '----------------------------------------------------------------------------------------------
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙﾃﾝﾀﾞｰ()

        ' Adds ten numbered _KAI/_KIN pairs, 1 through 10, all Decimal; the Integer 0 default is
        ' converted to the column's Decimal type. A row created without these fields therefore
        ' reads 0 instead of DBNull, so sums over them need no null checks. Columns.Add throws
        ' DuplicateNameException if a name already exists, so this sub can run only once per table
        ' instance. gdtbMain.Clear keeps the columns, and the Clone in the print routine carries
        ' them and their defaults into the replacement table.
        With gdtbMain
            .Columns.Add("TEN_1_KAI", GetType(System.Decimal))
            .Columns("TEN_1_KAI").DefaultValue = 0
            .Columns.Add("TEN_1_KIN", GetType(System.Decimal))
            .Columns("TEN_1_KIN").DefaultValue = 0

            .Columns.Add("TEN_2_KAI", GetType(System.Decimal))
            .Columns("TEN_2_KAI").DefaultValue = 0
            .Columns.Add("TEN_2_KIN", GetType(System.Decimal))
            .Columns("TEN_2_KIN").DefaultValue = 0

            .Columns.Add("TEN_3_KAI", GetType(System.Decimal))
            .Columns("TEN_3_KAI").DefaultValue = 0
            .Columns.Add("TEN_3_KIN", GetType(System.Decimal))
            .Columns("TEN_3_KIN").DefaultValue = 0

            .Columns.Add("TEN_4_KAI", GetType(System.Decimal))
            .Columns("TEN_4_KAI").DefaultValue = 0
            .Columns.Add("TEN_4_KIN", GetType(System.Decimal))
            .Columns("TEN_4_KIN").DefaultValue = 0

            .Columns.Add("TEN_5_KAI", GetType(System.Decimal))
            .Columns("TEN_5_KAI").DefaultValue = 0
            .Columns.Add("TEN_5_KIN", GetType(System.Decimal))
            .Columns("TEN_5_KIN").DefaultValue = 0

            .Columns.Add("TEN_6_KAI", GetType(System.Decimal))
            .Columns("TEN_6_KAI").DefaultValue = 0
            .Columns.Add("TEN_6_KIN", GetType(System.Decimal))
            .Columns("TEN_6_KIN").DefaultValue = 0

            .Columns.Add("TEN_7_KAI", GetType(System.Decimal))
            .Columns("TEN_7_KAI").DefaultValue = 0
            .Columns.Add("TEN_7_KIN", GetType(System.Decimal))
            .Columns("TEN_7_KIN").DefaultValue = 0

            .Columns.Add("TEN_8_KAI", GetType(System.Decimal))
            .Columns("TEN_8_KAI").DefaultValue = 0
            .Columns.Add("TEN_8_KIN", GetType(System.Decimal))
            .Columns("TEN_8_KIN").DefaultValue = 0

            .Columns.Add("TEN_9_KAI", GetType(System.Decimal))
            .Columns("TEN_9_KAI").DefaultValue = 0
            .Columns.Add("TEN_9_KIN", GetType(System.Decimal))
            .Columns("TEN_9_KIN").DefaultValue = 0

            .Columns.Add("TEN_10_KAI", GetType(System.Decimal))
            .Columns("TEN_10_KAI").DefaultValue = 0
            .Columns.Add("TEN_10_KIN", GetType(System.Decimal))
            .Columns("TEN_10_KIN").DefaultValue = 0

        End With

    End Sub
    ''' <summary>
    ''' Adds six ZAI_ columns under the same once-per-table rule as the other column subs, since a
    ''' repeated name makes Columns.Add throw.
    ''' </summary>
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙ在高()

        With gdtbMain
            ' ZAI_S_KAI is the only Int32 column in this file; every other column here is Decimal,
            ' so arithmetic mixing it with the others widens to Decimal.
            .Columns.Add("ZAI_S_KAI", GetType(System.Int32))
            .Columns("ZAI_S_KAI").DefaultValue = 0
            .Columns.Add("ZAI_G_KIN", GetType(System.Decimal))
            .Columns("ZAI_G_KIN").DefaultValue = 0
            .Columns.Add("ZAI_J_KIN", GetType(System.Decimal))
            .Columns("ZAI_J_KIN").DefaultValue = 0
            .Columns.Add("ZAI_K_KIN", GetType(System.Decimal))
            .Columns("ZAI_K_KIN").DefaultValue = 0
            .Columns.Add("ZAI_KF_KIN", GetType(System.Decimal))
            .Columns("ZAI_KF_KIN").DefaultValue = 0
            .Columns.Add("ZAI_30_KIN", GetType(System.Decimal))
            .Columns("ZAI_30_KIN").DefaultValue = 0
        End With

    End Sub
    ''' <summary>
    ''' Adds ten NYK_ pairs numbered 1 to 10, the same shape as the TEN_ and SYK_ groups. Index n
    ''' lines up with the name read by fnc名称取得(23, n) in the print routine.
    ''' </summary>
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙ入金()

        With gdtbMain
            ' Each _KAI is added before its _KIN, so column order runs NYK_1_KAI, NYK_1_KIN,
            ' NYK_2_KAI and so on; code reading by ordinal position depends on this order.
            .Columns.Add("NYK_1_KAI", GetType(System.Decimal))
            .Columns("NYK_1_KAI").DefaultValue = 0
            .Columns.Add("NYK_1_KIN", GetType(System.Decimal))
            .Columns("NYK_1_KIN").DefaultValue = 0

            .Columns.Add("NYK_2_KAI", GetType(System.Decimal))
            .Columns("NYK_2_KAI").DefaultValue = 0
            .Columns.Add("NYK_2_KIN", GetType(System.Decimal))
            .Columns("NYK_2_KIN").DefaultValue = 0

            .Columns.Add("NYK_3_KAI", GetType(System.Decimal))
            .Columns("NYK_3_KAI").DefaultValue = 0
            .Columns.Add("NYK_3_KIN", GetType(System.Decimal))
            .Columns("NYK_3_KIN").DefaultValue = 0

            .Columns.Add("NYK_4_KAI", GetType(System.Decimal))
            .Columns("NYK_4_KAI").DefaultValue = 0
            .Columns.Add("NYK_4_KIN", GetType(System.Decimal))
            .Columns("NYK_4_KIN").DefaultValue = 0

            .Columns.Add("NYK_5_KAI", GetType(System.Decimal))
            .Columns("NYK_5_KAI").DefaultValue = 0
            .Columns.Add("NYK_5_KIN", GetType(System.Decimal))
            .Columns("NYK_5_KIN").DefaultValue = 0

            .Columns.Add("NYK_6_KAI", GetType(System.Decimal))
            .Columns("NYK_6_KAI").DefaultValue = 0
            .Columns.Add("NYK_6_KIN", GetType(System.Decimal))
            .Columns("NYK_6_KIN").DefaultValue = 0

            .Columns.Add("NYK_7_KAI", GetType(System.Decimal))
            .Columns("NYK_7_KAI").DefaultValue = 0
            .Columns.Add("NYK_7_KIN", GetType(System.Decimal))
            .Columns("NYK_7_KIN").DefaultValue = 0

            .Columns.Add("NYK_8_KAI", GetType(System.Decimal))
            .Columns("NYK_8_KAI").DefaultValue = 0
            .Columns.Add("NYK_8_KIN", GetType(System.Decimal))
            .Columns("NYK_8_KIN").DefaultValue = 0

            .Columns.Add("NYK_9_KAI", GetType(System.Decimal))
            .Columns("NYK_9_KAI").DefaultValue = 0
            .Columns.Add("NYK_9_KIN", GetType(System.Decimal))
            .Columns("NYK_9_KIN").DefaultValue = 0

            .Columns.Add("NYK_10_KAI", GetType(System.Decimal))
            .Columns("NYK_10_KAI").DefaultValue = 0
            .Columns.Add("NYK_10_KIN", GetType(System.Decimal))
            .Columns("NYK_10_KIN").DefaultValue = 0


        End With

    End Sub
    ''' <summary>
    ''' Adds ten SYK_ pairs numbered 1 to 10. Index n lines up with the name read by fnc名称取得(24, n),
    ''' just as the TEN_ columns line up with group 7.
    ''' </summary>
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙ出金()

        With gdtbMain
            .Columns.Add("SYK_1_KAI", GetType(System.Decimal))
            .Columns("SYK_1_KAI").DefaultValue = 0
            .Columns.Add("SYK_1_KIN", GetType(System.Decimal))
            .Columns("SYK_1_KIN").DefaultValue = 0

            .Columns.Add("SYK_2_KAI", GetType(System.Decimal))
            .Columns("SYK_2_KAI").DefaultValue = 0
            .Columns.Add("SYK_2_KIN", GetType(System.Decimal))
            .Columns("SYK_2_KIN").DefaultValue = 0

            .Columns.Add("SYK_3_KAI", GetType(System.Decimal))
            .Columns("SYK_3_KAI").DefaultValue = 0
            .Columns.Add("SYK_3_KIN", GetType(System.Decimal))
            .Columns("SYK_3_KIN").DefaultValue = 0

            .Columns.Add("SYK_4_KAI", GetType(System.Decimal))
            .Columns("SYK_4_KAI").DefaultValue = 0
            .Columns.Add("SYK_4_KIN", GetType(System.Decimal))
            .Columns("SYK_4_KIN").DefaultValue = 0

            .Columns.Add("SYK_5_KAI", GetType(System.Decimal))
            .Columns("SYK_5_KAI").DefaultValue = 0
            .Columns.Add("SYK_5_KIN", GetType(System.Decimal))
            .Columns("SYK_5_KIN").DefaultValue = 0

            .Columns.Add("SYK_6_KAI", GetType(System.Decimal))
            .Columns("SYK_6_KAI").DefaultValue = 0
            .Columns.Add("SYK_6_KIN", GetType(System.Decimal))
            .Columns("SYK_6_KIN").DefaultValue = 0

            .Columns.Add("SYK_7_KAI", GetType(System.Decimal))
            .Columns("SYK_7_KAI").DefaultValue = 0
            .Columns.Add("SYK_7_KIN", GetType(System.Decimal))
            .Columns("SYK_7_KIN").DefaultValue = 0

            .Columns.Add("SYK_8_KAI", GetType(System.Decimal))
            .Columns("SYK_8_KAI").DefaultValue = 0
            .Columns.Add("SYK_8_KIN", GetType(System.Decimal))
            .Columns("SYK_8_KIN").DefaultValue = 0

            .Columns.Add("SYK_9_KAI", GetType(System.Decimal))
            .Columns("SYK_9_KAI").DefaultValue = 0
            .Columns.Add("SYK_9_KIN", GetType(System.Decimal))
            .Columns("SYK_9_KIN").DefaultValue = 0

            .Columns.Add("SYK_10_KAI", GetType(System.Decimal))
            .Columns("SYK_10_KAI").DefaultValue = 0
            .Columns.Add("SYK_10_KIN", GetType(System.Decimal))
            .Columns("SYK_10_KIN").DefaultValue = 0

        End With

    End Sub
    ''' <summary>
    ''' Adds six Decimal columns: a T group and an N group, each holding _URI, _TAX and _URIS. All
    ''' default to 0.
    ''' </summary>
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙ消費税計算()

        With gdtbMain
            .Columns.Add("VAT_T_TAXABLE_URI", GetType(System.Decimal))
            .Columns("VAT_T_TAXABLE_URI").DefaultValue = 0
            .Columns.Add("VAT_T_TAXABLE_TAX", GetType(System.Decimal))
            .Columns("VAT_T_TAXABLE_TAX").DefaultValue = 0
            .Columns.Add("VAT_T_TAXABLE_URIS", GetType(System.Decimal))
            .Columns("VAT_T_TAXABLE_URIS").DefaultValue = 0
            .Columns.Add("VAT_N_TAXABLE_URI", GetType(System.Decimal))
            .Columns("VAT_N_TAXABLE_URI").DefaultValue = 0
            .Columns.Add("VAT_N_TAXABLE_TAX", GetType(System.Decimal))
            .Columns("VAT_N_TAXABLE_TAX").DefaultValue = 0
            .Columns.Add("VAT_N_TAXABLE_URIS", GetType(System.Decimal))
            .Columns("VAT_N_TAXABLE_URIS").DefaultValue = 0
        End With

    End Sub
    ''' <summary>
    ''' Adds fifteen Decimal columns in three groups of five, with no suffix, suffix 0 and suffix 1.
    ''' Each group holds the same URI, KOSU, KYAKU, K_TANKA and A_TANKA names, so code handling one
    ''' group can build the others' names by appending the suffix.
    ''' </summary>
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙ生産性分析()

        With gdtbMain
            .Columns.Add("PDC_URI", GetType(System.Decimal))
            .Columns("PDC_URI").DefaultValue = 0
            .Columns.Add("PDC_KOSU", GetType(System.Decimal))
            .Columns("PDC_KOSU").DefaultValue = 0
            .Columns.Add("PDC_KYAKU", GetType(System.Decimal))
            .Columns("PDC_KYAKU").DefaultValue = 0
            .Columns.Add("PDC_K_TANKA", GetType(System.Decimal))
            .Columns("PDC_K_TANKA").DefaultValue = 0
            .Columns.Add("PDC_A_TANKA", GetType(System.Decimal))
            .Columns("PDC_A_TANKA").DefaultValue = 0

            .Columns.Add("PDC_URI0", GetType(System.Decimal))
            .Columns("PDC_URI0").DefaultValue = 0
            .Columns.Add("PDC_KOSU0", GetType(System.Decimal))
            .Columns("PDC_KOSU0").DefaultValue = 0
            .Columns.Add("PDC_KYAKU0", GetType(System.Decimal))
            .Columns("PDC_KYAKU0").DefaultValue = 0
            .Columns.Add("PDC_K_TANKA0", GetType(System.Decimal))
            .Columns("PDC_K_TANKA0").DefaultValue = 0
            .Columns.Add("PDC_A_TANKA0", GetType(System.Decimal))
            .Columns("PDC_A_TANKA0").DefaultValue = 0

            .Columns.Add("PDC_URI1", GetType(System.Decimal))
            .Columns("PDC_URI1").DefaultValue = 0
            .Columns.Add("PDC_KOSU1", GetType(System.Decimal))
            .Columns("PDC_KOSU1").DefaultValue = 0
            .Columns.Add("PDC_KYAKU1", GetType(System.Decimal))
            .Columns("PDC_KYAKU1").DefaultValue = 0
            .Columns.Add("PDC_K_TANKA1", GetType(System.Decimal))
            .Columns("PDC_K_TANKA1").DefaultValue = 0
            .Columns.Add("PDC_A_TANKA1", GetType(System.Decimal))
            .Columns("PDC_A_TANKA1").DefaultValue = 0
        End With

    End Sub
    ''' <summary>
    ''' Adds four Decimal PNT_ columns that default to 0, under the same rule that each name may be
    ''' added only once per table.
    ''' </summary>
    Public Sub subﾃﾞｰﾀﾃｰﾌﾞﾙﾎﾟｲﾝﾄ分析()

        With gdtbMain
            .Columns.Add("PNT_ISSUE", GetType(System.Decimal))
            .Columns("PNT_ISSUE").DefaultValue = 0
            .Columns.Add("PNT_RETURN", GetType(System.Decimal))
            .Columns("PNT_RETURN").DefaultValue = 0
            .Columns.Add("PNT_ADD", GetType(System.Decimal))
            .Columns("PNT_ADD").DefaultValue = 0
            .Columns.Add("PNT_ADJUSTMENT", GetType(System.Decimal))
            .Columns("PNT_ADJUSTMENT").DefaultValue = 0

        End With

    End Sub
    '----------------------------------------------------------------------------------------------
    '機能  :　プリント実行処理
    '
    '引数  :　なし
    '
    '戻り値:　なし
    '
    '機能説明:
    '
    '備考  :
    '----------------------------------------------------------------------------------------------
    Private Sub subプリント実行処理()

        ' Sort expression for the final DataView. Setting Sort throws if TENPO or REGNO is not a
        ' column of gdtbMain, so those columns must exist by the time sorting runs.
        Dim strSearch As String = "TENPO , REGNO "

        Dim dtbWork As DataTable
        Dim dvDataView As DataView
        Dim drvDataRowView As DataRowView  '行ｵﾌﾞｼﾞｪｸﾄ

        With gFrmプリント範囲
            ' Index 0 is set to 6 and index 1 starts at 1. Index 1 is later raised to 6 after the
            ' fetch, and set to 0 when nothing was found.
            .CntFP.mcntFPintPbar(0) = 6
            .CntFP.mcntFPintPbar(1) = 1
            Call .CntFP.cntsubFP_Disp(6) ''--ADD  5.29 確認メッセージを消しプログレスバー表示 2.0.0

            With gobjCommDB
                ' The message text is replaced only when FncGET_MSG returns True; otherwise
                ' mcntFPstrMsg keeps whatever text it already held.
                If .FncGET_MSG(37, 37) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If

            End With

            Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5) ''--ADD 2.0.0 確認メッセージが表示されるようにする

            ' Refresh forces an immediate repaint, because the long fetch that follows blocks the
            ' UI thread and would otherwise leave the progress display unpainted.
            .Refresh() '-再描画
        End With

        ' The three checkbox states are captured into globals before the REGMF load, which
        ' receives them as arguments.
        gblnItemRegno = gFrmプリント範囲.chk1_1.Checked
        gblnItemTenpo = gFrmプリント範囲.chk1_2.Checked
        gblnAllTenpo = gFrmプリント範囲.chk1_3.Checked

        '初期化  '@@0326
        gdtbMain.Clear()
        ' Clear removes rows only; the columns added by the column subs stay, so they are not
        ' re-added on the next print run.
        gdtbNebik.Clear()

        '初期化
        glngSearchFromTenpo = 0
        ' All search bounds are zeroed so that values from a previous print run do not carry over
        ' into this one.
        glngSearchToTenpo = 0
        glngSearchFromRegno = 0
        glngSearchToRegno = 0
        glngSearchFromS_date = 0
        glngSearchToS_date = 0

        ' The week-start, period-start and closing-day settings are assigned before Fnc日付範囲取得 and
        ' Fnc年月範囲取得 are called below.
        gobj日付管理.mint週開始 = gintIni週開始曜日  ''--2.0.5　Add
        gobj日付管理.mint期首 = gint期首
        gobj日付管理.mint締日 = gint締日

        ' Slashes are stripped and the rest is passed to CInt, which throws on an empty or
        ' non-numeric text box.
        gobj日付管理.mintStartDate = CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))
        gobj日付管理.mintEndDate = CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))

        gobj日付管理.Fnc日付範囲取得()

        gobj日付管理.Fnc年月範囲取得()

        ' This routine only resets the counter and tests it at the end. The no-data branch
        ' therefore depends on the value the period fetch leaves in it.
        mdecRec_Cnt = 0

        ' The REGMF rows are loaded into gdtbMain only when the first item's flag is exactly 1;
        ' otherwise the table stays empty until the fetch routine fills it.
        If gudt項目Data(0).mintFlag = 1 Then
            gobjRegmf.mintKaisya = gintIni会社
            ' When gintIni処理店舗 equals 99999, the store bound runs from txt店舗From to txt店舗To. In
            ' any other case txt店舗From is passed as both bounds, so only that one store is loaded.
            ' The register range comes from the form in both cases.
            If gintIni処理店舗 = 99999 Then
                gobjRegmf.FncREGMF_DataTable_Get_1(gdtbMain, gblnItemRegno, gblnItemTenpo, gblnAllTenpo, CInt(gFrmプリント範囲.txt店舗From.Text), CInt(gFrmプリント範囲.txt店舗To.Text), CInt(gFrmプリント範囲.txtレジFrom.Text), CInt(gFrmプリント範囲.txtレジTo.Text))
            Else
                gobjRegmf.FncREGMF_DataTable_Get_1(gdtbMain, gblnItemRegno, gblnItemTenpo, gblnAllTenpo, CInt(gFrmプリント範囲.txt店舗From.Text), CInt(gFrmプリント範囲.txt店舗From.Text), CInt(gFrmプリント範囲.txtレジFrom.Text), CInt(gFrmプリント範囲.txtレジTo.Text))
            End If
        End If

        '@@0131 利益管理表リニューアル

        gstrUri_Nebik_1_Nm = fnc名称取得(25, 1)
        ' Groups 25 and 26 are read for indexes 1 to 5, with index 5 stored in the _S_ variable.
        ' Groups 7, 23 and 24 are read for indexes 1 to 10, one name per numbered TEN_, NYK_ and
        ' SYK_ column pair.
        gstrUri_Nebik_2_Nm = fnc名称取得(25, 2)
        gstrUri_Nebik_3_Nm = fnc名称取得(25, 3)
        gstrUri_Nebik_4_Nm = fnc名称取得(25, 4)
        gstrUri_Nebik_S_Nm = fnc名称取得(25, 5)

        gstrUri_Snebik_1_Nm = fnc名称取得(26, 1)
        gstrUri_Snebik_2_Nm = fnc名称取得(26, 2)
        gstrUri_Snebik_3_Nm = fnc名称取得(26, 3)
        gstrUri_Snebik_4_Nm = fnc名称取得(26, 4)
        gstrUri_Snebik_S_Nm = fnc名称取得(26, 5)

        gstrTen_1_Nm = fnc名称取得(7, 1)
        gstrTen_2_Nm = fnc名称取得(7, 2)
        gstrTen_3_Nm = fnc名称取得(7, 3)
        gstrTen_4_Nm = fnc名称取得(7, 4)
        gstrTen_5_Nm = fnc名称取得(7, 5)
        gstrTen_6_Nm = fnc名称取得(7, 6)
        gstrTen_7_Nm = fnc名称取得(7, 7)
        gstrTen_8_Nm = fnc名称取得(7, 8)
        gstrTen_9_Nm = fnc名称取得(7, 9)
        gstrTen_10_Nm = fnc名称取得(7, 10)

        gstrNyk_1_Nm = fnc名称取得(23, 1)
        gstrNyk_2_Nm = fnc名称取得(23, 2)
        gstrNyk_3_Nm = fnc名称取得(23, 3)
        gstrNyk_4_Nm = fnc名称取得(23, 4)
        gstrNyk_5_Nm = fnc名称取得(23, 5)
        gstrNyk_6_Nm = fnc名称取得(23, 6)
        gstrNyk_7_Nm = fnc名称取得(23, 7)
        gstrNyk_8_Nm = fnc名称取得(23, 8)
        gstrNyk_9_Nm = fnc名称取得(23, 9)
        gstrNyk_10_Nm = fnc名称取得(23, 10)

        gstrSyk_1_Nm = fnc名称取得(24, 1)
        gstrSyk_2_Nm = fnc名称取得(24, 2)
        gstrSyk_3_Nm = fnc名称取得(24, 3)
        gstrSyk_4_Nm = fnc名称取得(24, 4)
        gstrSyk_5_Nm = fnc名称取得(24, 5)
        gstrSyk_6_Nm = fnc名称取得(24, 6)
        gstrSyk_7_Nm = fnc名称取得(24, 7)
        gstrSyk_8_Nm = fnc名称取得(24, 8)
        gstrSyk_9_Nm = fnc名称取得(24, 9)
        gstrSyk_10_Nm = fnc名称取得(24, 10)

        '1.集計処理
        Select Case gintRbnFlag2

            ' Values 1 to 6 each select exactly one fetch routine. Any other value runs none of
            ' them, leaving gdtbMain as the REGMF step left it, and the sort below still runs.
            Case 1 '日次
                Call sub日次ﾃﾞｰﾀ取得()

            Case 2 '週
                Call sub週ﾃﾞｰﾀ取得()

            Case 3 '月次
                Call sub月次ﾃﾞｰﾀ取得()

            Case 4 '４半期
                Call sub4半期ﾃﾞｰﾀ取得()

            Case 5 '年次
                Call sub年次ﾃﾞｰﾀ取得()

            Case 6 '期間
                Call sub期間ﾃﾞｰﾀ取得()

        End Select

        '処理進行状況表示
        With gFrmプリント範囲
            ' The progress value is set equal to the maximum of 6 stored in index 0, showing
            ' completion before the re-sort.
            .CntFP.mcntFPintPbar(1) = 6
            Call .CntFP.cntsubFP_Disp(6) ''--2.0.0
        End With

        ' The DefaultView sort orders rows ascending by TENPO and then by REGNO. For example, rows
        ' keyed (2,1), (1,3) and (1,2) come out as (1,2), (1,3), (2,1).
        dvDataView = gdtbMain.DefaultView
        ' Clone copies the schema only, meaning columns and their defaults but no rows. ImportRow
        ' then copies each row in view order, so dtbWork physically holds the rows already sorted.
        dtbWork = gdtbMain.Clone

        dvDataView.Sort = strSearch

        For Each drvDataRowView In dvDataView
            Call dtbWork.ImportRow(drvDataRowView.Row)
        Next

        ' The old table is cleared before gdtbMain is pointed at dtbWork. Any other reference
        ' still holding the old table now sees it empty.
        Call gdtbMain.Clear()
        gdtbMain = dtbWork

        '初期表示に戻す
        With gFrmプリント範囲
            ' The confirmation text is emptied and display mode 5 is redrawn, the same mode used
            ' at the start to show that message.
            .CntFP.mcntFPstrMsg = "" '確認メッセージをクリア''--@@0608
            Call .CntFP.cntsubFP_Disp(5) ''--2.0.0
        End With

        ' No-data path: it shows message 15 only if FncGET_MSG returns True, then resets the
        ' progress display. gdtbMain is still replaced by the sorted, empty copy.
        If (mdecRec_Cnt = 0) Then
            With gobjCommDB '該当データなし
                If .FncGET_MSG(15, 15) = True Then
                    MsgBox(gobjCommDB.mstrMsg_1)
                End If
            End With

            ' Focus goes to the store field when it is enabled, and falls back to the date field
            ' when store entry is disabled.
            If gFrmプリント範囲.txt店舗From.Enabled = True Then
                gFrmプリント範囲.txt店舗From.Focus()
            Else
                gFrmプリント範囲.txt日付From.Focus()
            End If

            With gFrmプリント範囲
                ' The progress value drops back to 0 so the bar shows empty after a run that found
                ' nothing.
                .CntFP.mcntFPintPbar(1) = 0
                Call .CntFP.cntsubFP_Disp(6) ''--2.0.0
            End With

        End If
    End Sub

End Class
