' 代替: 共通ライブラリの営業マスタアクセスクラス (手元にないライブラリの代わり)。表 EIGYO を読む。
Imports System.Data.OracleClient

Namespace clsEIGYO

    Public Class clsEIGYO
        Public mcnnMate As OracleConnection
        Public mobjcommDB As cls共通処理.cls共通処理
        Public mintKAISYA As Integer
        Public mintTENPO As Integer
        Public mintYMD As Integer
        Public mstrTENKINM1 As String

        ''' <summary>会社・店舗・年月日の天気名称を mstrTENKINM1 に読む。無い時は False。</summary>
        Public Function Fnc日付_３天気名称() As Boolean
            Using cmd As New OracleCommand("SELECT TENKINM1 FROM EIGYO WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND YMD = :YMD", mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", mintKAISYA)
                cmd.Parameters.AddWithValue("TENPO", mintTENPO)
                cmd.Parameters.AddWithValue("YMD", mintYMD)
                Dim objNm As Object = cmd.ExecuteScalar()
                If objNm Is Nothing OrElse IsDBNull(objNm) Then Return False
                mstrTENKINM1 = CStr(objNm)
                Return True
            End Using
        End Function
    End Class

End Namespace
