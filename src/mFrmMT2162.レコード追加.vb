' Appends one new row for the current TENPO and REGNO to the adjustment table gdtbMain, with every
' count and amount column starting at zero. Before the row is added, it is handed to
' subMain_Update together with the caller's intType. The row therefore reaches the table only
' after that update has run.
Option Explicit On
Imports MT2162.cls共通処理
Imports efCls

Partial Public Class mFrmMT2162
    Inherits System.Windows.Forms.Form

#Region "---共通処理"

#Region "レコード追加"
    '********************************************************************
    '*　処理内容　：　調整処理用テーブルへレコード追加
    '*　引数　　　：　（I) intType　：　ＮＢの場合０／ＢＯの場合１
    '*　戻り値　　：　なし
    '********************************************************************
    Private Sub subMain_Insert(ByVal intType As Integer)

        ' NewRow gives a row with gdtbMain's columns that is not yet in its Rows collection, so
        ' the table does not hold it until the Add at the end.
        Dim dr As DataRow = gdtbMain.NewRow

        ' Only these two values come from gItemData; every column name written here must exist in
        ' gdtbMain, or the DataRow indexer throws ArgumentException.
        dr("TENPO") = gItemData.intTENPO
        dr("REGNO") = gItemData.intRegno
        ' Each _KAI count and _KIN amount column is set explicitly to 0, so none is left at the
        ' column's default value (DBNull unless the table defines one).
        dr("URI_TOTAL_URI_KAI") = 0
        dr("URI_TOTAL_URI_KIN") = 0
        dr("URI_HENPIN_KAI") = 0
        dr("URI_HENPIN_KIN") = 0
        dr("URI_NEBIK_1_KAI") = 0
        dr("URI_NEBIK_1_KIN") = 0
        dr("URI_NEBIK_2_KAI") = 0
        dr("URI_NEBIK_2_KIN") = 0
        dr("URI_NEBIK_3_KAI") = 0
        dr("URI_NEBIK_3_KIN") = 0
        dr("URI_NEBIK_4_KAI") = 0
        dr("URI_NEBIK_4_KIN") = 0
        dr("URI_NEBIK_S_KAI") = 0
        dr("URI_NEBIK_S_KIN") = 0
        dr("URI_SNEBIK_1_KAI") = 0
        dr("URI_SNEBIK_1_KIN") = 0
        dr("URI_SNEBIK_2_KAI") = 0
        dr("URI_SNEBIK_2_KIN") = 0
        dr("URI_SNEBIK_3_KAI") = 0
        dr("URI_SNEBIK_3_KIN") = 0
        dr("URI_SNEBIK_4_KAI") = 0
        dr("URI_SNEBIK_4_KIN") = 0
        dr("URI_SNEBIK_S_KAI") = 0
        dr("URI_SNEBIK_S_KIN") = 0
        dr("URI_J_URI_KIN") = 0
        dr("URI_VAT_KIN") = 0
        dr("TEN_1_KAI") = 0
        dr("TEN_1_KIN") = 0
        dr("TEN_2_KAI") = 0
        dr("TEN_2_KIN") = 0
        dr("TEN_3_KAI") = 0
        dr("TEN_3_KIN") = 0
        dr("TEN_4_KAI") = 0
        dr("TEN_4_KIN") = 0
        dr("TEN_5_KAI") = 0
        dr("TEN_5_KIN") = 0
        dr("TEN_6_KAI") = 0
        dr("TEN_6_KIN") = 0
        dr("TEN_7_KAI") = 0
        dr("TEN_7_KIN") = 0
        dr("TEN_8_KAI") = 0
        dr("TEN_8_KIN") = 0
        dr("TEN_9_KAI") = 0
        dr("TEN_9_KIN") = 0
        dr("TEN_10_KAI") = 0
        dr("TEN_10_KIN") = 0
        dr("ZAI_G_KIN") = 0
        dr("ZAI_J_KIN") = 0
        dr("ZAI_K_KIN") = 0
        dr("ZAI_KF_KIN") = 0
        dr("NYK_1_KAI") = 0
        dr("NYK_1_KIN") = 0
        dr("NYK_2_KAI") = 0
        dr("NYK_2_KIN") = 0
        dr("NYK_3_KAI") = 0
        dr("NYK_3_KIN") = 0
        dr("NYK_4_KAI") = 0
        dr("NYK_4_KIN") = 0
        dr("NYK_5_KAI") = 0
        dr("NYK_5_KIN") = 0
        dr("NYK_6_KAI") = 0
        dr("NYK_6_KIN") = 0
        dr("NYK_7_KAI") = 0
        dr("NYK_7_KIN") = 0
        dr("NYK_8_KAI") = 0
        dr("NYK_8_KIN") = 0
        dr("NYK_9_KAI") = 0
        dr("NYK_9_KIN") = 0
        dr("NYK_10_KAI") = 0
        dr("NYK_10_KIN") = 0
        dr("SYK_1_KAI") = 0
        dr("SYK_1_KIN") = 0
        dr("SYK_2_KAI") = 0
        dr("SYK_2_KIN") = 0
        dr("SYK_3_KAI") = 0
        dr("SYK_3_KIN") = 0
        dr("SYK_4_KAI") = 0
        dr("SYK_4_KIN") = 0
        dr("SYK_5_KAI") = 0
        dr("SYK_5_KIN") = 0
        dr("SYK_6_KAI") = 0
        dr("SYK_6_KIN") = 0
        dr("SYK_7_KAI") = 0
        dr("SYK_7_KIN") = 0
        dr("SYK_8_KAI") = 0
        dr("SYK_8_KIN") = 0
        dr("SYK_9_KAI") = 0
        dr("SYK_9_KIN") = 0
        dr("SYK_10_KAI") = 0
        dr("SYK_10_KIN") = 0
        ' The VAT, PDC and PNT totals, and ZAI_30_KIN below, are zeroed the same way as the sales,
        ' tender and stock columns above.
        dr("VAT_T_TAXABLE_URI") = 0
        dr("VAT_T_TAXABLE_TAX") = 0
        dr("VAT_T_TAXABLE_URIS") = 0
        dr("VAT_N_TAXABLE_URI") = 0
        dr("VAT_N_TAXABLE_TAX") = 0
        dr("VAT_N_TAXABLE_URIS") = 0
        dr("PDC_URI") = 0
        dr("PDC_KOSU") = 0
        dr("PDC_KYAKU") = 0
        dr("PNT_ISSUE") = 0
        dr("PNT_RETURN") = 0
        dr("PNT_ADD") = 0
        dr("PNT_ADJUSTMENT") = 0
        dr("ZAI_30_KIN") = 0

        '合計種別を更新する。
        Call subMain_Update(intType, dr)
        ' The row is added only after subMain_Update has received it with intType unchanged; if
        ' gdtbMain has a primary key and a row already holds the same key values, Add throws
        ' ConstraintException.
        gdtbMain.Rows.Add(dr)

    End Sub

#End Region


#End Region

End Class
