' 代替: 共通ライブラリの日付管理クラス (手元にないライブラリの代わり)。
' 基準日 mintStartDate を含む週・月・４半期・年度の開始日と終了日 (yyyymmdd) を求める。
Namespace 日付管理

    Public Class 日付管理
        '<<<入力>>>
        Public mint週開始 As Integer        '週の開始曜日 (0:日曜 ～ 6:土曜)
        Public mint期首 As Integer          '年度の最初の月
        Public mint締日 As Integer          '締日 (0, 31 は月末)
        Public mintStartDate As Integer     '基準日 yyyymmdd
        Public mintEndDate As Integer

        '<<<出力>>>
        Public mintStart週日付 As Integer
        Public mintEnd週日付 As Integer
        Public mintStart月日付 As Integer
        Public mintEnd月日付 As Integer
        Public mintStart４半日付 As Integer
        Public mintEnd４半日付 As Integer
        Public mintStart年日付 As Integer
        Public mintEnd年日付 As Integer

        ''' <summary>基準日を含む週 (mint週開始 の曜日から7日)。</summary>
        Public Function Fnc日付範囲取得() As Boolean
            Dim dtm基準 As Date = fnc日付(mintStartDate)
            Dim dtmStart As Date = dtm基準.AddDays(-((dtm基準.DayOfWeek - mint週開始 + 7) Mod 7))
            mintStart週日付 = fncYMD(dtmStart)
            mintEnd週日付 = fncYMD(dtmStart.AddDays(6))
            Return True
        End Function

        ''' <summary>基準日を含む締め月、その４半期、年度 (mint期首 の月から12か月)。</summary>
        Public Function Fnc年月範囲取得() As Boolean
            Dim dtm基準 As Date = fnc日付(mintStartDate)
            '基準日を含む締め月
            Dim dtm月 As Date = DateSerial(dtm基準.Year, dtm基準.Month, 1)
            If dtm基準 > fnc締め月末(dtm月) Then dtm月 = dtm月.AddMonths(1)
            '年度の何か月目か (0～11)
            Dim int月数 As Integer = (dtm月.Month - mint期首 + 12) Mod 12
            Dim dtm年度 As Date = dtm月.AddMonths(-int月数)
            Dim dtm４半 As Date = dtm月.AddMonths(-(int月数 Mod 3))

            mintStart月日付 = fncYMD(fnc締め月末(dtm月.AddMonths(-1)).AddDays(1))
            mintEnd月日付 = fncYMD(fnc締め月末(dtm月))
            mintStart４半日付 = fncYMD(fnc締め月末(dtm４半.AddMonths(-1)).AddDays(1))
            mintEnd４半日付 = fncYMD(fnc締め月末(dtm４半.AddMonths(2)))
            mintStart年日付 = fncYMD(fnc締め月末(dtm年度.AddMonths(-1)).AddDays(1))
            mintEnd年日付 = fncYMD(fnc締め月末(dtm年度.AddMonths(11)))
            Return True
        End Function

        '締め月 (その月の1日) の締日。締日 0, 31 または月の日数以上は月末。
        Private Function fnc締め月末(ByVal dtm月 As Date) As Date
            Dim int日数 As Integer = Date.DaysInMonth(dtm月.Year, dtm月.Month)
            If mint締日 <= 0 Or mint締日 >= int日数 Then
                Return DateSerial(dtm月.Year, dtm月.Month, int日数)
            End If
            Return DateSerial(dtm月.Year, dtm月.Month, mint締日)
        End Function

        Private Shared Function fnc日付(ByVal intYMD As Integer) As Date
            Return DateSerial(intYMD \ 10000, (intYMD \ 100) Mod 100, intYMD Mod 100)
        End Function

        Private Shared Function fncYMD(ByVal dtm As Date) As Integer
            Return dtm.Year * 10000 + dtm.Month * 100 + dtm.Day
        End Function
    End Class

End Namespace
