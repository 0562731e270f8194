' 代替: 共通ライブラリのその他名称マスタアクセスクラス (手元にないライブラリの代わり)。表 SNAME を読む。
Imports System.Data.OracleClient

Namespace clsSNAME

    Public Structure SNAMEData
        Dim mintKAISYA As Integer
        Dim mintMAIN As Integer
        Dim mlngSUB As Long
        Dim mdecVALUE1 As Decimal
    End Structure

    Public Class clsSNAME
        Public mcnnMate As OracleConnection
        Public mobjcommDB As cls共通処理.cls共通処理
        Public mintKaisya As Integer
        Public mudtSNAME(0) As SNAMEData

        Public Sub subその他名_Clear_All()
            ReDim mudtSNAME(0)
        End Sub

        ''' <summary>mudtSNAME(0) の (会社, MAIN, SUB) で VALUE1 を読む。無い時は False。</summary>
        Public Function fncその他名_get() As Boolean
            Using cmd As New OracleCommand("SELECT VALUE1 FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN AND SUB = :SUB", mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", mudtSNAME(0).mintKAISYA)
                cmd.Parameters.AddWithValue("MAIN", mudtSNAME(0).mintMAIN)
                cmd.Parameters.AddWithValue("SUB", mudtSNAME(0).mlngSUB)
                Dim objValue As Object = cmd.ExecuteScalar()
                If objValue Is Nothing OrElse IsDBNull(objValue) Then Return False
                mudtSNAME(0).mdecVALUE1 = CDec(objValue)
                Return True
            End Using
        End Function

        ''' <summary>会社 mintKaisya の名称を MAIN, SUB, NM の行として dtb に入れる。</summary>
        Public Sub fncSQL_DataTable_Index_Get(ByVal dtb As DataTable)
            Using cmd As New OracleCommand("SELECT MAIN, SUB, NM FROM SNAME WHERE KAISYA = :KAISYA ORDER BY MAIN, SUB", mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", mintKaisya)
                Using drw As OracleDataReader = cmd.ExecuteReader()
                    While drw.Read()
                        dtb.Rows.Add(CInt(drw("MAIN")), CLng(drw("SUB")), CStr(drw("NM")))
                    End While
                End Using
            End Using
        End Sub
    End Class

End Namespace
