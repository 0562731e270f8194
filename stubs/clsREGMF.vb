' 代替: 共通ライブラリのレジマスタアクセスクラス (手元にないライブラリの代わり)。表 REGMF を読む。
Imports System.Data.OracleClient

Namespace clsREGMF

    Public Structure REGMFData
        Dim mintKAISYA As Integer
        Dim mintTENPO As Integer
        Dim mintCD As Integer
        Dim mstrNM As String
    End Structure

    Public Class clsREGMF
        Public mcnnMate As OracleConnection
        Public mobjcommDB As cls共通処理.cls共通処理
        Public mintKaisya As Integer
        Public mudtREGMF(0) As REGMFData

        ''' <summary>mudtREGMF(0) の (会社, 店舗, レジ) のレジ名称を読む。無い時は False。</summary>
        Public Function fncレジ集配信_get() As Boolean
            Using cmd As New OracleCommand("SELECT NM FROM REGMF WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD", mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", mudtREGMF(0).mintKAISYA)
                cmd.Parameters.AddWithValue("TENPO", mudtREGMF(0).mintTENPO)
                cmd.Parameters.AddWithValue("CD", mudtREGMF(0).mintCD)
                Dim objNm As Object = cmd.ExecuteScalar()
                If objNm Is Nothing OrElse IsDBNull(objNm) Then Return False
                mudtREGMF(0).mstrNM = CStr(objNm)
                Return True
            End Using
        End Function

        ''' <summary>
        ''' 会社 mintKaisya の店舗・レジ範囲のレジで dtb に行 (TENPO, REGNO) を作る:
        ''' レジ個別はレジ毎、店舗個別は店舗毎に REGNO 9999、店舗合計は TENPO 99999 / REGNO 9999 の1行。
        ''' 範囲 0～0 は全店舗・全レジ。
        ''' </summary>
        Public Function FncREGMF_DataTable_Get_1(ByVal dtb As DataTable, ByVal blnレジ As Boolean, ByVal bln店舗 As Boolean, ByVal bln全店 As Boolean,
                                                 ByVal intTenpoFrom As Integer, ByVal intTenpoTo As Integer,
                                                 ByVal intRegFrom As Integer, ByVal intRegTo As Integer) As Boolean
            If intTenpoFrom = 0 And intTenpoTo = 0 Then intTenpoTo = 99999
            If intRegFrom = 0 And intRegTo = 0 Then intRegTo = 9999
            Dim lstTenpo As New List(Of Integer)
            Using cmd As New OracleCommand("SELECT TENPO, CD FROM REGMF WHERE KAISYA = :KAISYA AND TENPO BETWEEN :TFROM AND :TTO AND CD BETWEEN :RFROM AND :RTO ORDER BY TENPO, CD", mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", mintKaisya)
                cmd.Parameters.AddWithValue("TFROM", intTenpoFrom)
                cmd.Parameters.AddWithValue("TTO", intTenpoTo)
                cmd.Parameters.AddWithValue("RFROM", intRegFrom)
                cmd.Parameters.AddWithValue("RTO", intRegTo)
                Using drw As OracleDataReader = cmd.ExecuteReader()
                    While drw.Read()
                        If blnレジ Then subRow_Add(dtb, CInt(drw("TENPO")), CInt(drw("CD")))
                        If Not lstTenpo.Contains(CInt(drw("TENPO"))) Then lstTenpo.Add(CInt(drw("TENPO")))
                    End While
                End Using
            End Using
            If bln店舗 Then
                For Each intTenpo As Integer In lstTenpo
                    subRow_Add(dtb, intTenpo, 9999)
                Next
            End If
            If bln全店 Then subRow_Add(dtb, 99999, 9999)
            Return True
        End Function

        Private Sub subRow_Add(ByVal dtb As DataTable, ByVal intTenpo As Integer, ByVal intRegno As Integer)
            Dim dr As DataRow = dtb.NewRow
            dr("TENPO") = intTenpo
            dr("REGNO") = intRegno
            dtb.Rows.Add(dr)
        End Sub
    End Class

End Namespace
