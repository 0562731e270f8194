' Builds one Oracle query for discount totals and hands output-table rows on one at a time for row
' processing. The query reads URTZM for the configured company through five SELECTs joined by
' UNION ALL. Each SELECT returns store, register, a discount code and a net discount amount. NKUBN
' values 1 to 4 each get their own branch, and every value of 5 or more is folded into code 5. The
' text is built in the shared field mstrSQL, and the row loop resets two shared flags before each
' call.
Option Strict Off
Option Explicit On
Imports System.Data.OracleClient

Partial Public Class mFrmMT2162
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------------------
    'SQL文を作成する
    '-------------------------------------------------------------------------------
    Private Sub subMake_Nebik_Sql()

        ' The field is cleared first so that text from an earlier build is never carried into this
        ' query.
        mstrSQL = ""
        mstrSQL = mstrSQL & " SELECT "
        mstrSQL = mstrSQL & "       NVL(A.TENPO,0) AS GTENPO, "
        mstrSQL = mstrSQL & "       NVL(A.REGNO,0) AS GREGNO, "
        mstrSQL = mstrSQL & "       NVL(A.NKUBN,0) AS GNKUBN, "
        ' GNEBIK is NEBKS minus SKEIANBN, with a null on either side read as 0. For example, 500
        ' and 120 give 380, and a null NEBKS with 120 gives -120.
        mstrSQL = mstrSQL & "       +NVL(A.NEBKS   ,0) "
        mstrSQL = mstrSQL & "       -NVL(A.SKEIANBN,0)  AS GNEBIK "
        mstrSQL = mstrSQL & " FROM  URTZM A "
        ' The company value is joined into the text as a literal. DELDATE = 0 keeps only rows with
        ' no delete date.
        mstrSQL = mstrSQL & " WHERE A.KAISYA = " & gintIni会社 & "  AND A.DELDATE = 0 "
        mstrSQL = mstrSQL & " AND A.KUBN < 90 "
        mstrSQL = mstrSQL & " AND A.MKUBN IN ( 0 , 1 ) "
        mstrSQL = mstrSQL & " AND A.NKUBN = 1 "
        ' This is called where each branch's WHERE clause ends, before the next UNION ALL or the
        ' ORDER BY, so whatever it adds belongs to that branch alone.
        Call subWhere＿共通()

        mstrSQL = mstrSQL & " UNION ALL "

        mstrSQL = mstrSQL & " SELECT "
        mstrSQL = mstrSQL & "       NVL(A.TENPO,0) AS GTENPO, "
        mstrSQL = mstrSQL & "       NVL(A.REGNO,0) AS GREGNO, "
        mstrSQL = mstrSQL & "       NVL(A.NKUBN,0) AS GNKUBN, "
        mstrSQL = mstrSQL & "       +NVL(A.NEBKS   ,0) "
        mstrSQL = mstrSQL & "       -NVL(A.SKEIANBN,0)  AS GNEBIK "
        mstrSQL = mstrSQL & " FROM  URTZM A "
        mstrSQL = mstrSQL & " WHERE A.KAISYA = " & gintIni会社 & "  AND A.DELDATE = 0 "
        mstrSQL = mstrSQL & " AND A.KUBN < 90 "
        mstrSQL = mstrSQL & " AND A.MKUBN IN ( 0 , 1 ) "
        mstrSQL = mstrSQL & " AND A.NKUBN = 2 "
        Call subWhere＿共通()

        mstrSQL = mstrSQL & " UNION ALL "

        mstrSQL = mstrSQL & " SELECT "
        mstrSQL = mstrSQL & "       NVL(A.TENPO,0) AS GTENPO, "
        mstrSQL = mstrSQL & "       NVL(A.REGNO,0) AS GREGNO, "
        mstrSQL = mstrSQL & "       NVL(A.NKUBN,0) AS GNKUBN, "
        mstrSQL = mstrSQL & "       +NVL(A.NEBKS   ,0) "
        mstrSQL = mstrSQL & "       -NVL(A.SKEIANBN,0)  AS GNEBIK "
        mstrSQL = mstrSQL & " FROM  URTZM A "
        mstrSQL = mstrSQL & " WHERE A.KAISYA = " & gintIni会社 & "  AND A.DELDATE = 0 "
        mstrSQL = mstrSQL & " AND A.KUBN < 90 "
        mstrSQL = mstrSQL & " AND A.MKUBN IN ( 0 , 1 ) "
        mstrSQL = mstrSQL & " AND A.NKUBN = 3 "
        Call subWhere＿共通()

        mstrSQL = mstrSQL & " UNION ALL "

        mstrSQL = mstrSQL & " SELECT "
        mstrSQL = mstrSQL & "       NVL(A.TENPO,0) AS GTENPO, "
        mstrSQL = mstrSQL & "       NVL(A.REGNO,0) AS GREGNO, "
        mstrSQL = mstrSQL & "       NVL(A.NKUBN,0) AS GNKUBN, "
        mstrSQL = mstrSQL & "       +NVL(A.NEBKS   ,0) "
        mstrSQL = mstrSQL & "       -NVL(A.SKEIANBN,0)  AS GNEBIK "
        mstrSQL = mstrSQL & " FROM  URTZM A "
        mstrSQL = mstrSQL & " WHERE A.KAISYA = " & gintIni会社 & "  AND A.DELDATE = 0 "
        mstrSQL = mstrSQL & " AND A.KUBN < 90 "
        mstrSQL = mstrSQL & " AND A.MKUBN IN ( 0 , 1 ) "
        mstrSQL = mstrSQL & " AND A.NKUBN = 4 "
        Call subWhere＿共通()

        'まとめ値引
        mstrSQL = mstrSQL & " UNION ALL "

        mstrSQL = mstrSQL & " SELECT "
        mstrSQL = mstrSQL & "       NVL(A.TENPO,0) AS GTENPO, "
        mstrSQL = mstrSQL & "       NVL(A.REGNO,0) AS GREGNO, "
        'まとめはNKUBN = 5とする
        mstrSQL = mstrSQL & "       5 AS GNKUBN, "
        mstrSQL = mstrSQL & "       +NVL(A.NEBKS   ,0) "
        mstrSQL = mstrSQL & "       -NVL(A.SKEIANBN,0)  AS GNEBIK "
        mstrSQL = mstrSQL & " FROM  URTZM A "
        mstrSQL = mstrSQL & " WHERE A.KAISYA = " & gintIni会社 & "  AND A.DELDATE = 0 "
        mstrSQL = mstrSQL & " AND A.KUBN < 90 "
        mstrSQL = mstrSQL & " AND A.MKUBN IN ( 0 , 1 ) "
        'まとめはNKUBN = 5以降
        mstrSQL = mstrSQL & " AND A.NKUBN >= 5 "
        Call subWhere＿共通()

        ' The sort is by position and covers the whole union: GTENPO, then GREGNO, then GNKUBN.
        ' Each store and register therefore lists its codes from 1 up to 5.
        mstrSQL = mstrSQL & " ORDER BY 1,2,3 "
    End Sub

    '-------------------------------------------------------------------------------
    'ワークテーブルをアウトプットに転送
    '-------------------------------------------------------------------------------
    Private Sub subdtbData_To_dtbMain_Syori()

        ' When the table is empty the range is 0 To -1, and the loop body never runs.
        For i As Integer = 0 To mudtOutTable_1.Rows.Count - 1

            ' Both flags go back to 0 before every row, so subRowData_Syori never sees flag values
            ' left behind by the previous row.
            mintInitFlag = 0
            mintInitFlag_Sub = 0

            Call subRowData_Syori(mudtOutTable_1.Rows(i))
        Next

    End Sub

End Class
