' 代替: 共通ライブラリのシステムマスタアクセスクラス clsSYSTM (手元にないライブラリの代わり)。表 SYSTM を読む。
Imports System.Data.OracleClient

Namespace clsSYSTM

    Public Structure SYSTMData
        Dim mintKAISYA As Integer
        Dim mintHAJIME As Integer
        Dim mintSIME As Integer
    End Structure

    Public Class clsSYSTM
        Public mcnnMate As OracleConnection
        Public mobjcommDB As cls共通処理.cls共通処理
        Public mudtSYSTM(0) As SYSTMData

        Public Sub subシステム_Clear_All()
            ReDim mudtSYSTM(0)
        End Sub

        ''' <summary>mudtSYSTM(0) の会社の期首月 (HAJIME) と締日 (SIME) を読む。無い時は False。</summary>
        Public Function fncシステム_get() As Boolean
            Using cmd As New OracleCommand("SELECT HAJIME, SIME FROM SYSTM WHERE KAISYA = :KAISYA", mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", mudtSYSTM(0).mintKAISYA)
                Using drw As OracleDataReader = cmd.ExecuteReader()
                    If Not drw.Read() Then Return False
                    mudtSYSTM(0).mintHAJIME = CInt(drw("HAJIME"))
                    mudtSYSTM(0).mintSIME = CInt(drw("SIME"))
                    Return True
                End Using
            End Using
        End Function
    End Class

End Namespace
