Imports System.IO
Imports MT2162

''' <summary>F8 ＣＳＶ: 期間の種類ごとの集計と、保存・該当なしの結果 (ジョブ 2, 8)</summary>
<Collection("program")>
Public Class CsvTests

    ''' <summary>
    ''' 本店 レジ１ の売上を日付ごとに桁の違う金額で入れる。合計を見れば、どの日が期間に入ったか分かる。
    ''' 基準日 2025/01/15 (水): 週は月曜始まり、年度は4月始まり、締日は月末。
    ''' </summary>
    Private Shared Sub LoadSales(Optional ByVal closingDay As Integer = 0, Optional ByVal weekStart As String = "1")
        ' WriteSettings rewrites the settings file before every test, so the week start given here
        ' is what the program reads when Run starts it.
        WriteSettings(weekStart:=weekStart)
        ' Each date's amount is a different power of ten, so a summed amount shows which dates
        ' fell in the period: 1 for 2025/01/15, 10 for 01/13, 100 for 01/12, 1000 for 01/31, 10000
        ' for 02/10, 100000 for 2024/11/10, 1000000 for 2024/03/31 and 10000000 for 2024/12/25.
        ' Store 2's 5 never mixes with them. Rows before 2026 are deleted first, so only these
        ' count.
        Sql("DELETE FROM URTZT WHERE S_DATE < 20260101; DELETE FROM URTZM WHERE S_DATE < 20260101;" &
            "UPDATE SYSTM SET HAJIME = 4, SIME = " & closingDay & " WHERE KAISYA = 1;" &
            "UPDATE SNAME SET VALUE1 = 1 WHERE KAISYA = 1 AND MAIN = 999 AND SUB IN (47, 232);" &
            "INSERT INTO URTZT (KAISYA, TENPO, REGNO, S_DATE, KUBN, DKUBN, DENP, DATA3) VALUES " &
            "(1, 1, 1, 20250115, 1, 0, 900001, 1), (1, 1, 1, 20250113, 1, 0, 900002, 10)," &
            "(1, 1, 1, 20250112, 1, 0, 900003, 100), (1, 1, 1, 20250131, 1, 0, 900004, 1000)," &
            "(1, 1, 1, 20250210, 1, 0, 900005, 10000), (1, 1, 1, 20241110, 1, 0, 900006, 100000)," &
            "(1, 1, 1, 20240331, 1, 0, 900007, 1000000), (1, 1, 1, 20241225, 1, 0, 900009, 10000000)," &
            "(1, 2, 1, 20250115, 1, 0, 900008, 5)")
    End Sub

    ''' <summary>ラジオ radio、日付 From/To (と、あればプリント店舗の3つのチェック) で F8 を押し、保存したＣＳＶの行を返す。</summary>
    Private Shared Function CsvOf(ByVal radio As Integer, ByVal dateFrom As String, Optional ByVal dateTo As String = Nothing, Optional ByVal ticks() As Boolean = Nothing) As String()
        Dim file As String = Path.Combine(WorkDir, "csv" & radio & ".csv")
        IO.File.Delete(file)
        Run(Sub(dlg)
                ' Index 0 is Nothing, so radio 1 to 6 pick rbn2_1 to rbn2_6 directly; radio 0
                ' would set Checked on Nothing and throw.
                CType({Nothing, dlg.rbn2_1, dlg.rbn2_2, dlg.rbn2_3, dlg.rbn2_4, dlg.rbn2_5, dlg.rbn2_6}(radio), RadioButton).Checked = True
                dlg.txt日付From.Text = dateFrom
                If dateTo IsNot Nothing Then dlg.txt日付To.Text = dateTo
                If ticks IsNot Nothing Then
                    dlg.chk1_1.Checked = ticks(0)
                    dlg.chk1_2.Checked = ticks(1)
                    dlg.chk1_3.Checked = ticks(2)
                End If
                ' The answer is armed before F8 because the save dialog is modal: Press returns
                ' only after it closes, and the timer behind Answer fills it in meanwhile.
                Answer(SaveAs(file))
                Press(dlg, Keys.F8)
            End Sub)
        Return ReadCsv(file)
    End Function

    ''' <summary>店舗・レジの行の 純売上＿総売上 (回数, 金額)</summary>
    Private Shared Function Sales(ByVal lines() As String, ByVal tenpo As String, ByVal regno As String) As String
        ' Takes the first line whose first column is the store and third column the register, and
        ' throws if there is none. Columns 4 and 5 are the count and the amount, so
        ' "1,本店,1,レジ１,1,1,..." gives "1,1".
        Dim cols() As String = lines.First(Function(l) l.StartsWith(tenpo & ",") AndAlso l.Split(","c)(2) = regno).Split(","c)
        Return cols(4) & "," & cols(5)
    End Function

    <Fact>
    Public Sub Daily_WritesTitleNamesAndRowsPerRegisterStoreAndAll()
        LoadSales()
        Dim lines = CsvOf(1, "2025/01/15")
        Assert.Equal("会計売上詳細表(日次)(MT2162)", lines(0))
        Assert.StartsWith("店舗,店舗名称,ﾚｼﾞ番号,ﾚｼﾞ名称,純売上＿総売上＿回数,純売上＿総売上＿金額,", lines(1))
        Assert.Contains("テンダー＿現金＿回数,テンダー＿現金＿金額,", lines(1))
        'その他名称 999/232 と 999/47 が 1: 売掛入金と中止・取消の列が付く
        Assert.Contains(",在高＿売掛入金＿金額,", lines(1))
        Assert.EndsWith(",取消(返品)_回数,取消(返品)_金額,", lines(1))
        Assert.StartsWith("1,本店,1,レジ１,1,1,", lines.First(Function(l) l.StartsWith("1,本店,1,")))
        Assert.Equal("0,0", Sales(lines, "1", "2"))
        Assert.StartsWith("1,本店,9999,店舗合計,1,1,", lines.First(Function(l) l.StartsWith("1,本店,9999,")))
        Assert.StartsWith("2,駅前店,9999,店舗合計,1,5,", lines.First(Function(l) l.StartsWith("2,駅前店,9999,")))
        ' The all-stores row has an empty store code and comes last; its 2 and 6 add store 1's one
        ' sale of 1 to store 2's one sale of 5.
        Assert.StartsWith(",店舗合計,9999,全店合計,2,6,", lines.Last())
        '保存したフォルダは F1 で設定ファイルに残る
        Assert.Equal(WorkDir, ReadSettings().XmlCSV_WRITE_PATHLast)
    End Sub

    <Fact>
    Public Sub Week_StartsOnTheSetWeekday()
        LoadSales()
        Dim lines = CsvOf(2, "2025/01/15")
        Assert.Equal("会計売上詳細表(週)(MT2162)", lines(0))
        ' A Monday-start week 2025/01/13 to 01/19 holds 01/13 (10) and 01/15 (1): 2 sales, 11.
        Assert.Equal("2,11", Sales(lines, "1", "1"))
    End Sub

    <Fact>
    Public Sub Week_OnSundayStart_TakesTheSunday()
        LoadSales(weekStart:="0")
        ' A Sunday start moves the week to 01/12 to 01/18, adding 01/12 (100): 3 sales, 111.
        Assert.Equal("3,111", Sales(CsvOf(2, "2025/01/15"), "1", "1"))
    End Sub

    <Fact>
    Public Sub Month_WithClosingDay20_RunsFromThe21st()
        LoadSales(closingDay:=20)
        ' With closing day 20 the month holding 01/15 runs from 2024/12/21 to 2025/01/20, so
        ' 12/25, 01/12, 01/13 and 01/15 give 4 sales and 10000111.
        Assert.Equal("4,10000111", Sales(CsvOf(3, "2025/01/15"), "1", "1"))
    End Sub

    <Theory>
    <InlineData(True, False, False, "1-1,1-2,2-1")>
    <InlineData(False, True, False, "1-9999,2-9999")>
    <InlineData(False, False, True, "-9999")>
    Public Sub PrintRangeTicks_ChooseRegisterStoreAndAllRows(ByVal perRegister As Boolean, ByVal perStore As Boolean, ByVal all As Boolean, ByVal expected As String)
        LoadSales()
        ' Skip(2) drops the title and header. Each row becomes store-register, so store totals
        ' read n-9999 and the all-stores row, which has no store code, reads -9999.
        Dim rowKeys = CsvOf(1, "2025/01/15", ticks:={perRegister, perStore, all}).Skip(2).Select(Function(l) l.Split(","c)(0) & "-" & l.Split(","c)(2))
        Assert.Equal(expected, String.Join(",", rowKeys))
    End Sub

    <Fact>
    Public Sub Month_RunsToTheClosingDay()
        LoadSales()
        Dim lines = CsvOf(3, "2025/01/15")
        Assert.Equal("会計売上詳細表(月次)(MT2162)", lines(0))
        ' Closing at month end, January 2025 holds 01/12, 01/13, 01/15 and 01/31: 4 sales, 1111.
        Assert.Equal("4,1111", Sales(lines, "1", "1"))
    End Sub

    <Fact>
    Public Sub Quarter_CountsFromTheFiscalYearStart()
        LoadSales()
        Dim lines = CsvOf(4, "2025/01/15")
        Assert.Equal("会計売上詳細表(4半期)(MT2162)", lines(0))
        ' With an April fiscal start, January opens the quarter January to March, which adds
        ' 02/10: 5 sales, 11111.
        Assert.Equal("5,11111", Sales(lines, "1", "1"))
    End Sub

    <Fact>
    Public Sub Year_IsTheFiscalYearHoldingTheDate()
        LoadSales()
        Dim lines = CsvOf(5, "2025/01/15")
        Assert.Equal("会計売上詳細表(年次)(MT2162)", lines(0))
        ' The fiscal year 2024/04/01 to 2025/03/31 leaves out 2024/03/31 (1000000) and takes the
        ' other seven dates: 10111111.
        Assert.Equal("7,10111111", Sales(lines, "1", "1"))
    End Sub

    <Fact>
    Public Sub Period_TakesFromAndTo()
        LoadSales()
        Dim lines = CsvOf(6, "2024/03/31", "2025/01/13")
        Assert.Equal("会計売上詳細表(期間)(MT2162)", lines(0))
        ' Both ends count: 03/31, 11/10, 12/25, 01/12 and 01/13 give 5 sales and 11100110, and
        ' 01/15 falls outside.
        Assert.Equal("5,11100110", Sales(lines, "1", "1"))
    End Sub

    <Fact>
    Public Sub NoData_ShowsMessage15()
        LoadSales()
        Dim messages As New List(Of String)
        Run(Sub(dlg)
                dlg.rbn2_1.Checked = True
                dlg.txt日付From.Text = "2025/01/16"
                Answer(CloseMessageBox(messages))
                Press(dlg, Keys.F8)
            End Sub)
        Assert.Equal({"該当データがありません。"}, messages)
    End Sub

    <Fact>
    Public Sub DatabaseError_StopsTheRunWithTheErrorAndLogsIt()
        LoadSales()
        Dim failure As Exception = Nothing
        ' Renaming the table makes the program's query fail. Finally renames it back even when Run
        ' throws, so later tests find the table again.
        Sql("RENAME TABLE URTZM TO URTZM_X")
        Try
            Run(Sub(dlg)
                    dlg.rbn2_1.Checked = True
                    dlg.txt日付From.Text = "2025/01/15"
                    ' Record.Exception catches what F8 throws inside the scenario. Run therefore
                    ' sees no failure and still closes the form.
                    failure = Record.Exception(Sub() Press(dlg, Keys.F8))
                End Sub)
        Finally
            Sql("RENAME TABLE URTZM_X TO URTZM")
        End Try
        Assert.Equal("Table 'mt2162.URTZM' doesn't exist", failure.GetBaseException().Message)
        ' The log is written to WorkDir, which the settings give as the log path, in a file named
        ' by today's date; its last line is the newest entry.
        Dim log As String = ReadCsv(Path.Combine(WorkDir, Format(Now, "yyyyMMdd") & ".log")).Last()
        Assert.EndsWith(",Table 'mt2162.URTZM' doesn't exist", log)
    End Sub

    <Fact>
    Public Sub SaveCancelled_ShowsMessage21_FolderMissing_ShowsMessage22()
        LoadSales()
        Dim shown As New List(Of String)
        Run(Sub(dlg)
                dlg.rbn2_1.Checked = True
                dlg.txt日付From.Text = "2025/01/15"
                ' Nothing makes SaveAs press Cancel. The second F8 needs its own Answer because
                ' the first stops its timer once it has answered.
                Answer(SaveAs(Nothing))
                Press(dlg, Keys.F8)
                shown.Add(dlg.CntFP.mcntFPstrMsg)
                Answer(SaveAs("/nonexistent-mt2162/x.csv"))
                Press(dlg, Keys.F8)
                shown.Add(dlg.CntFP.mcntFPstrMsg)
            End Sub)
        Assert.Equal({"処理を中止しました。", "指定されたフォルダがありません。"}, shown)
    End Sub

End Class
