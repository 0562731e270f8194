' Folds one sales-journal DataRow into the shared `gItemData` record and then into the summary
' table `gdtbMain`. `GITEMKUBN` selects which count ("Kai") and amount ("Kin") fields of
' `gItemData` are filled, and from which `GDATA` columns. Up to three aggregation passes then run,
' chosen by the flags `gblnItemRegno`, `gblnItemTenpo` and `gblnAllTenpo`. Each pass looks up the
' (store, register) key in `gdtbMain` and calls `subMain_Insert` or `subMain_Update` with the row
' kind. Later passes overwrite the key fields of `gItemData`, so the passes must stay in register,
' store, all-stores order.
Partial Public Class mFrmMT2162
    Inherits System.Windows.Forms.Form

#Region "[変数]"

#End Region

#Region "[Private-Function]"

#Region "行処理"

    ''' <summary>
    ''' 行処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subRowData_Syori(ByVal dROW As DataRow)

        ' Two-part lookup key for `gdtbMain.Rows.Find`, store first and register second. `Find`
        ' with an object array works only when the table's primary key has these two columns in
        ' this order; without a primary key it throws `MissingPrimaryKeyException`.
        Dim arrBuf(1) As Object     ' KEY
        Dim intDENP_KIND As Integer

        ' Receives the row kind below and is passed unchanged to every insert and update call.
        intDENP_KIND = 0

        ' The existing summary row for the current key, or Nothing when no row has that key yet.
        Dim drResult As DataRow

        ' カウンタクリア
        gItemData.decUri_Total_Uri_Kai = 0          ' 売上（来客）買上数
        ' Every count field is zeroed per row, so after the steps below a count holds only this
        ' row's contribution (0, +1 or −1), not a running total. The amount fields are not cleared
        ' in this block, except the discount, cancel and void amounts further down.
        gItemData.decUri_Henpin_Kai = 0             ' 売上（来客）返品

        ' Discount counts for slots 1 to 4 and the cumulative slot. None of the kind checks below
        ' sets these, so they stay 0 here and are left to `sub値引き取得` or the insert and update
        ' routines.
        gItemData.decUri_Nebik_1_Kai = 0            ' 売上値引１
        gItemData.decUri_Nebik_2_Kai = 0            ' 売上値引２
        gItemData.decUri_Nebik_3_Kai = 0            ' 売上値引３
        gItemData.decUri_Nebik_4_Kai = 0            ' 売上値引４
        gItemData.decUri_Nebik_S_Kai = 0            ' 売上単品値引累計

        ' These counts are set only by kinds 4 to 8 below.
        gItemData.decUri_Snebik_1_Kai = 0           ' 売上:仮ネーム売上値引
        gItemData.decUri_Snebik_2_Kai = 0
        gItemData.decUri_Snebik_3_Kai = 0
        gItemData.decUri_Snebik_4_Kai = 0
        gItemData.decUri_Snebik_S_Kai = 0

        ' Counts for the ten pairs of kinds from 9 to 28. Each is signed, so it can end as −1.
        gItemData.decTen_1_Kai = 0                  ' 売上点前
        gItemData.decTen_2_Kai = 0
        gItemData.decTen_3_Kai = 0
        gItemData.decTen_4_Kai = 0
        gItemData.decTen_5_Kai = 0
        gItemData.decTen_6_Kai = 0
        gItemData.decTen_7_Kai = 0
        gItemData.decTen_8_Kai = 0
        gItemData.decTen_9_Kai = 0
        gItemData.decTen_10_Kai = 0

        ' Deposit counts for kinds 30 to 39.
        gItemData.decNyk_1_Kai = 0                  ' 入金
        gItemData.decNyk_2_Kai = 0
        gItemData.decNyk_3_Kai = 0
        gItemData.decNyk_4_Kai = 0
        gItemData.decNyk_5_Kai = 0
        gItemData.decNyk_6_Kai = 0
        gItemData.decNyk_7_Kai = 0
        gItemData.decNyk_8_Kai = 0
        gItemData.decNyk_9_Kai = 0
        gItemData.decNyk_10_Kai = 0

        ' Withdrawal counts for kinds 40 to 49.
        gItemData.decSyk_1_Kai = 0                  ' 出金
        gItemData.decSyk_2_Kai = 0
        gItemData.decSyk_3_Kai = 0
        gItemData.decSyk_4_Kai = 0
        gItemData.decSyk_5_Kai = 0
        gItemData.decSyk_6_Kai = 0
        gItemData.decSyk_7_Kai = 0
        gItemData.decSyk_8_Kai = 0
        gItemData.decSyk_9_Kai = 0
        gItemData.decSyk_10_Kai = 0

        ' These five amounts are zeroed with the counts because no kind below assigns them.
        gItemData.decUri_Nebik_1_Kin = 0            ' 売上値引１
        gItemData.decUri_Nebik_2_Kin = 0            ' 売上値引２
        gItemData.decUri_Nebik_3_Kin = 0            ' 売上値引３
        gItemData.decUri_Nebik_4_Kin = 0            ' 売上値引４
        gItemData.decUri_Nebik_S_Kin = 0            ' 売上単品値引累計

        ' Count that kind 29 raises to 1. The cancel and void pairs below are zeroed so that only
        ' kinds 91 to 94 can set them.
        gItemData.intZai_S_Kai = 0                  ' 釣銭回数
        gItemData.decCANCEL1_Kai = 0                ' 取消/KEYOUT
        gItemData.decCANCEL1_Kin = 0
        gItemData.decCANCEL2_Kai = 0
        gItemData.decCANCEL2_Kin = 0
        gItemData.decVOID1_Kai = 0
        gItemData.decVOID1_Kin = 0
        gItemData.decVOID2_Kai = 0
        gItemData.decVOID2_Kin = 0


        ' 店舗
        gItemData.intTENPO = CInt(dROW.Item("GTENPO"))

        ' レジ
        gItemData.intRegno = CInt(dROW.Item("GREGNO"))

        '伝票番号
        gItemData.intDenp = CInt(dROW.Item("GDENP"))

        '----------------------------------------------------------------------------------------------------------------
        '   個数係数が０の場合、逆の個数をとる。売上区分の消費税対象としての集計
        '----------------------------------------------------------------------------------------------------------------

        ' 売上（来客）買上
        If CInt(dROW.Item("GITEMKUBN")) = 1 Then
            ' Kind 1 gives a count of +1 and takes the amount from `GDATA3` as it stands.
            gItemData.decUri_Total_Uri_Kai = gItemData.decUri_Total_Uri_Kai + 1
            gItemData.decUri_Total_Uri_Kin = CDec(dROW.Item("GDATA3"))
        End If

        ' 売上（来客）返品
        If CInt(dROW.Item("GITEMKUBN")) = 2 Then
            ' Kind 2 counts as −1 while the amount is copied from `GDATA3` with its sign
            ' unchanged. For example, `GDATA3` = 500 gives count −1 and amount 500.
            gItemData.decUri_Henpin_Kai = gItemData.decUri_Henpin_Kai - 1
            gItemData.decUri_Henpin_Kin = CDec(dROW.Item("GDATA3"))
        End If

        ' 消費税 ********************************************************************************************************
        ' 仮想ネーム集計時に作成する。
        ' 仮ネーム単品値引き数量Ｚごと
        Select Case CInt(dROW.Item("GITEMKUBN"))

            ' 売上:仮ネーム売上値引
            Case 4
                ' A kind counts only when `GDATA5` carries its matching slot number: 4 needs 1, 5
                ' needs 2, 6 needs 3, 7 needs 4, 8 needs 5. For example, kind 5 with `GDATA5` = 1
                ' leaves every count and amount in this group untouched.
                If CInt(dROW.Item("GDATA5")) = 1 Then
                    gItemData.decUri_Snebik_1_Kai = gItemData.decUri_Snebik_1_Kai + 1
                    gItemData.decUri_Snebik_1_Kin = CDec(dROW.Item("GDATA6"))
                End If
            Case 5
                If CInt(dROW.Item("GDATA5")) = 2 Then
                    gItemData.decUri_Snebik_2_Kai = gItemData.decUri_Snebik_2_Kai + 1
                    gItemData.decUri_Snebik_2_Kin = CDec(dROW.Item("GDATA6"))
                End If
            Case 6
                If CInt(dROW.Item("GDATA5")) = 3 Then
                    gItemData.decUri_Snebik_3_Kai = gItemData.decUri_Snebik_3_Kai + 1
                    gItemData.decUri_Snebik_3_Kin = CDec(dROW.Item("GDATA6"))
                End If
            Case 7
                If CInt(dROW.Item("GDATA5")) = 4 Then
                    gItemData.decUri_Snebik_4_Kai = gItemData.decUri_Snebik_4_Kai + 1
                    gItemData.decUri_Snebik_4_Kin = CDec(dROW.Item("GDATA6"))
                End If

                '合計
            Case 8
                ' Kind 8 fills the cumulative ("S") slot rather than a numbered one.
                If CInt(dROW.Item("GDATA5")) = 5 Then
                    gItemData.decUri_Snebik_S_Kai = gItemData.decUri_Snebik_S_Kai + 1
                    gItemData.decUri_Snebik_S_Kin = CDec(dROW.Item("GDATA6"))
                End If

        End Select

        ' 消費税 *******************************************************************************************************
        '伝票区分が３の時の金額

        If CInt(dROW.Item("GITEMKUBN")) = 3 Then
            ' Kind 3 stores the sum of the two tax columns. For example, `GDATA10` = 80 and
            ' `GDATA11` = 20 give 100. Kind 50 further down sets the same field the same way.
            gItemData.decUri_Vat_Kin = CDec(dROW.Item("GDATA10")) + CDec(dROW.Item("GDATA11"))
        End If

        ' 単品値引き　*********************************************************************************************
        Select Case CInt(dROW.Item("GITEMKUBN"))
            ' Each pair maps to a slot: kinds 9/10 go to slot 1, 11/12 to slot 2, and so on up to
            ' 27/28 for slot 10. The odd kind counts with the sign of `GDATA1`, and the even kind
            ' counts with the opposite sign.
            Case 9, 10
                ' Example: kind 9 with `GDATA1` = 300 gives count +1, and kind 10 with `GDATA1` =
                ' −300 also gives +1. Kind 10 with `GDATA1` = 300 gives −1. A zero amount is
                ' treated as non-negative.
                If CInt(dROW.Item("GITEMKUBN")) = 9 Then
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_1_Kai = gItemData.decTen_1_Kai + 1
                    Else
                        gItemData.decTen_1_Kai = gItemData.decTen_1_Kai - 1
                    End If
                Else
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_1_Kai = gItemData.decTen_1_Kai - 1
                    Else
                        gItemData.decTen_1_Kai = gItemData.decTen_1_Kai + 1
                    End If
                End If
                ' The amount is copied with its sign in every branch; only the count is flipped.
                gItemData.decTen_1_Kin = CDec(dROW.Item("GDATA1"))

            Case 11, 12
                If CInt(dROW.Item("GITEMKUBN")) = 11 Then
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_2_Kai = gItemData.decTen_2_Kai + 1
                    Else
                        gItemData.decTen_2_Kai = gItemData.decTen_2_Kai - 1
                    End If
                Else
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_2_Kai = gItemData.decTen_2_Kai - 1
                    Else
                        gItemData.decTen_2_Kai = gItemData.decTen_2_Kai + 1
                    End If
                End If
                gItemData.decTen_2_Kin = CDec(dROW.Item("GDATA1"))

            Case 13, 14
                If CInt(dROW.Item("GITEMKUBN")) = 13 Then
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_3_Kai = gItemData.decTen_3_Kai + 1
                    Else
                        gItemData.decTen_3_Kai = gItemData.decTen_3_Kai - 1
                    End If
                Else
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_3_Kai = gItemData.decTen_3_Kai - 1
                    Else
                        gItemData.decTen_3_Kai = gItemData.decTen_3_Kai + 1
                    End If
                End If
                gItemData.decTen_3_Kin = CDec(dROW.Item("GDATA1"))

            Case 15, 16
                If CInt(dROW.Item("GITEMKUBN")) = 15 Then
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_4_Kai = gItemData.decTen_4_Kai + 1
                    Else
                        gItemData.decTen_4_Kai = gItemData.decTen_4_Kai - 1
                    End If
                Else
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_4_Kai = gItemData.decTen_4_Kai - 1
                    Else
                        gItemData.decTen_4_Kai = gItemData.decTen_4_Kai + 1
                    End If
                End If
                gItemData.decTen_4_Kin = CDec(dROW.Item("GDATA1"))

            ' The same odd/even sign rule applies for slot 5.
            Case 17, 18
                If CInt(dROW.Item("GITEMKUBN")) = 17 Then
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_5_Kai = gItemData.decTen_5_Kai + 1
                    Else
                        gItemData.decTen_5_Kai = gItemData.decTen_5_Kai - 1
                    End If
                Else
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_5_Kai = gItemData.decTen_5_Kai - 1
                    Else
                        gItemData.decTen_5_Kai = gItemData.decTen_5_Kai + 1
                    End If
                End If
                gItemData.decTen_5_Kin = CDec(dROW.Item("GDATA1"))

            Case 19, 20
                If CInt(dROW.Item("GITEMKUBN")) = 19 Then
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_6_Kai = gItemData.decTen_6_Kai + 1
                    Else
                        gItemData.decTen_6_Kai = gItemData.decTen_6_Kai - 1
                    End If
                Else
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_6_Kai = gItemData.decTen_6_Kai - 1
                    Else
                        gItemData.decTen_6_Kai = gItemData.decTen_6_Kai + 1
                    End If
                End If
                gItemData.decTen_6_Kin = CDec(dROW.Item("GDATA1"))

            Case 21, 22
                If CInt(dROW.Item("GITEMKUBN")) = 21 Then
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_7_Kai = gItemData.decTen_7_Kai + 1
                    Else
                        gItemData.decTen_7_Kai = gItemData.decTen_7_Kai - 1
                    End If
                Else
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_7_Kai = gItemData.decTen_7_Kai - 1
                    Else
                        gItemData.decTen_7_Kai = gItemData.decTen_7_Kai + 1
                    End If
                End If
                gItemData.decTen_7_Kin = CDec(dROW.Item("GDATA1"))

            Case 23, 24
                If CInt(dROW.Item("GITEMKUBN")) = 23 Then
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_8_Kai = gItemData.decTen_8_Kai + 1
                    Else
                        gItemData.decTen_8_Kai = gItemData.decTen_8_Kai - 1
                    End If
                Else
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_8_Kai = gItemData.decTen_8_Kai - 1
                    Else
                        gItemData.decTen_8_Kai = gItemData.decTen_8_Kai + 1
                    End If
                End If
                gItemData.decTen_8_Kin = CDec(dROW.Item("GDATA1"))

            Case 25, 26
                If CInt(dROW.Item("GITEMKUBN")) = 25 Then
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_9_Kai = gItemData.decTen_9_Kai + 1
                    Else
                        gItemData.decTen_9_Kai = gItemData.decTen_9_Kai - 1
                    End If
                Else
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_9_Kai = gItemData.decTen_9_Kai - 1
                    Else
                        gItemData.decTen_9_Kai = gItemData.decTen_9_Kai + 1
                    End If
                End If
                gItemData.decTen_9_Kin = CDec(dROW.Item("GDATA1"))

            ' Slot 10 follows the same rule; any kind above 28 skips this whole `Select`.
            Case 27, 28
                If CInt(dROW.Item("GITEMKUBN")) = 27 Then
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_10_Kai = gItemData.decTen_10_Kai + 1
                    Else
                        gItemData.decTen_10_Kai = gItemData.decTen_10_Kai - 1
                    End If
                Else
                    If CDec(dROW.Item("GDATA1")) >= 0 Then
                        gItemData.decTen_10_Kai = gItemData.decTen_10_Kai - 1

                    Else
                        gItemData.decTen_10_Kai = gItemData.decTen_10_Kai + 1
                    End If
                End If
                ' The amount for slot 10 is taken from `GDATA1`, as in the other slots.
                gItemData.decTen_10_Kin = CDec(dROW.Item("GDATA1"))

        End Select

        ' 釣銭準備高と釣り銭機消費税計が存在している　**************************************************
        ' 釣銭準備高   G29
        ' 釣り銭機    Gx　回数
        ' 釣り銭機消費税計   GY

        If CInt(dROW.Item("GITEMKUBN")) = 29 Then
            ' Kind 29 takes three separate amounts from `GDATA1`, `GDATA2` and `GDATA13` in one
            ' row. Because the counter was zeroed above, the count here is always exactly 1.
            gItemData.intZai_S_Kai = gItemData.intZai_S_Kai + 1
            gItemData.decZai_J_Kin = CDec(dROW.Item("GDATA1"))
            gItemData.decZai_K_Kin = CDec(dROW.Item("GDATA2"))
            gItemData.decZai_KF_Kin = CDec(dROW.Item("GDATA13"))
        End If

        ' Kind 300 sets only an amount and no count.
        If CInt(dROW.Item("GITEMKUBN")) = 300 Then
            gItemData.decZai_30_Kin = CDec(dROW.Item("GDATA1"))
        End If


        ' 入　金　*********************************************************************************************

        Select Case CInt(dROW.Item("GITEMKUBN"))

            ' Deposits: kind 30 goes to slot 1, and in general the slot number is the kind minus
            ' 29, so kind 39 goes to slot 10. Each sets the count to 1 and copies `GDATA1`.
            Case 30
                gItemData.decNyk_1_Kai = gItemData.decNyk_1_Kai + 1
                gItemData.decNyk_1_Kin = CDec(dROW.Item("GDATA1"))

            Case 31
                gItemData.decNyk_2_Kai = gItemData.decNyk_2_Kai + 1
                gItemData.decNyk_2_Kin = CDec(dROW.Item("GDATA1"))

            Case 32
                gItemData.decNyk_3_Kai = gItemData.decNyk_3_Kai + 1
                gItemData.decNyk_3_Kin = CDec(dROW.Item("GDATA1"))

            Case 33
                gItemData.decNyk_4_Kai = gItemData.decNyk_4_Kai + 1
                gItemData.decNyk_4_Kin = CDec(dROW.Item("GDATA1"))

            Case 34
                gItemData.decNyk_5_Kai = gItemData.decNyk_5_Kai + 1
                gItemData.decNyk_5_Kin = CDec(dROW.Item("GDATA1"))

            Case 35
                gItemData.decNyk_6_Kai = gItemData.decNyk_6_Kai + 1
                gItemData.decNyk_6_Kin = CDec(dROW.Item("GDATA1"))

            Case 36
                gItemData.decNyk_7_Kai = gItemData.decNyk_7_Kai + 1
                gItemData.decNyk_7_Kin = CDec(dROW.Item("GDATA1"))

            Case 37
                gItemData.decNyk_8_Kai = gItemData.decNyk_8_Kai + 1
                gItemData.decNyk_8_Kin = CDec(dROW.Item("GDATA1"))

            Case 38
                gItemData.decNyk_9_Kai = gItemData.decNyk_9_Kai + 1
                gItemData.decNyk_9_Kin = CDec(dROW.Item("GDATA1"))

            Case 39
                gItemData.decNyk_10_Kai = gItemData.decNyk_10_Kai + 1
                gItemData.decNyk_10_Kin = CDec(dROW.Item("GDATA1"))

        End Select

        ' 出　金　*********************************************************************************************

        Select Case CInt(dROW.Item("GITEMKUBN"))

            ' Withdrawals: the slot number is the kind minus 39, so kind 49 goes to slot 10. The
            ' logic matches the deposits.
            Case 40
                gItemData.decSyk_1_Kai = gItemData.decSyk_1_Kai + 1
                gItemData.decSyk_1_Kin = CDec(dROW.Item("GDATA1"))

            Case 41
                gItemData.decSyk_2_Kai = gItemData.decSyk_2_Kai + 1
                gItemData.decSyk_2_Kin = CDec(dROW.Item("GDATA1"))

            Case 42
                gItemData.decSyk_3_Kai = gItemData.decSyk_3_Kai + 1
                gItemData.decSyk_3_Kin = CDec(dROW.Item("GDATA1"))

            Case 43
                gItemData.decSyk_4_Kai = gItemData.decSyk_4_Kai + 1
                gItemData.decSyk_4_Kin = CDec(dROW.Item("GDATA1"))

            Case 44
                gItemData.decSyk_5_Kai = gItemData.decSyk_5_Kai + 1
                gItemData.decSyk_5_Kin = CDec(dROW.Item("GDATA1"))

            Case 45
                gItemData.decSyk_6_Kai = gItemData.decSyk_6_Kai + 1
                gItemData.decSyk_6_Kin = CDec(dROW.Item("GDATA1"))

            Case 46
                gItemData.decSyk_7_Kai = gItemData.decSyk_7_Kai + 1
                gItemData.decSyk_7_Kin = CDec(dROW.Item("GDATA1"))

            Case 47
                gItemData.decSyk_8_Kai = gItemData.decSyk_8_Kai + 1
                gItemData.decSyk_8_Kin = CDec(dROW.Item("GDATA1"))

            Case 48
                gItemData.decSyk_9_Kai = gItemData.decSyk_9_Kai + 1
                gItemData.decSyk_9_Kin = CDec(dROW.Item("GDATA1"))

            Case 49
                gItemData.decSyk_10_Kai = gItemData.decSyk_10_Kai + 1
                gItemData.decSyk_10_Kin = CDec(dROW.Item("GDATA1"))

            ' Kinds 91 to 94 set their count to 1 directly rather than incrementing it. Kind 91
            ' keeps the `GDATA3` amount as it stands.
            Case 91
                gItemData.decCANCEL1_Kai = 1
                gItemData.decCANCEL1_Kin = CDec(dROW.Item("GDATA3"))
            Case 92
                gItemData.decCANCEL2_Kai = 1
                ' Kind 92 negates the amount. For example, `GDATA3` = 500 is stored as −500.
                gItemData.decCANCEL2_Kin = CDec(dROW.Item("GDATA3")) * -1

            Case 93
                gItemData.decVOID1_Kai = 1
                gItemData.decVOID1_Kin = CDec(dROW.Item("GDATA3"))
            Case 94
                gItemData.decVOID2_Kai = 1
                ' Kind 94 negates its amount in the same way as kind 92, while kind 93 keeps the
                ' sign.
                gItemData.decVOID2_Kin = CDec(dROW.Item("GDATA3")) * -1


        End Select

        '合計レコードの取得 *************************************************
        If CInt(dROW.Item("GITEMKUBN")) = 50 Then
            '課税売上
            gItemData.decVat_T_Taxable_Uri =
            CDec(dROW.Item("GDATA3")) - (CDec(dROW.Item("GDATA10")) + CDec(dROW.Item("GDATA11")) + CDec(dROW.Item("GDATA9")))
            ' Taxable sales net of tax is `GDATA3` minus the tax columns and minus the non-taxable
            ' `GDATA9`. Example: `GDATA3` 1100, `GDATA10` 80, `GDATA11` 20 and `GDATA9` 100 give
            ' 900, with tax 100.
            gItemData.decVat_T_Taxable_Tax =
            CDec(dROW.Item("GDATA10")) + CDec(dROW.Item("GDATA11"))
            ' This is the same tax total that kind 3 produces.
            gItemData.decUri_Vat_Kin =
            CDec(dROW.Item("GDATA10")) + CDec(dROW.Item("GDATA11"))
            ' Taxable sales including tax excludes only the non-taxable part. In the example above
            ' this gives 1100 − 100 = 1000.
            gItemData.decVat_T_Taxable_Uris =
            CDec(dROW.Item("GDATA3")) - CDec(dROW.Item("GDATA9"))
            '非課税
            gItemData.decVat_N_Taxable_Uri =
            CDec(dROW.Item("GDATA9"))
            ' The non-taxable portion never carries tax, so its tax is fixed at 0 and its gross
            ' equals its net.
            gItemData.decVat_N_Taxable_Tax = 0
            gItemData.decVat_N_Taxable_Uris =
            CDec(dROW.Item("GDATA9"))
        End If


        'siwake

        If CInt(dROW.Item("GITEMKUBN")) = 60 Or CInt(dROW.Item("GITEMKUBN")) = 61 Then
            ' Kinds 60 and 61 share one set of fields. The sales amount is `GDATA3` minus both tax
            ' columns, so with 1100, 80 and 20 it is 1000.
            gItemData.decPdc_Uri =
            CDec(dROW.Item("GDATA3")) - CDec(dROW.Item("GDATA10")) - CDec(dROW.Item("GDATA11"))
            ' The quantity comes from `GDATA2` and the customer count from `GDATA1`, the reverse
            ' order of how the columns are read.
            gItemData.decPdc_Kosu = CDec(dROW.Item("GDATA2"))
            gItemData.decPdc_Kyaku = CDec(dROW.Item("GDATA1"))
        End If

        ' Kind 52 copies three point values, each from a different column, with no sign changes.
        If CInt(dROW.Item("GITEMKUBN")) = 52 Then
            gItemData.decPnt_Return = CDec(dROW.Item("GDATA4"))
            gItemData.decPnt_Add = CDec(dROW.Item("GDATA2"))
            gItemData.decPnt_Adjustment = CDec(dROW.Item("GDATA3"))
        End If


        '明細に書込み
        intDENP_KIND = CInt(dROW.Item("GITEMKUBN"))

        '**************************************************************
        '抽出条件によるデータ移送
        '**************************************************************
        'レジ係毎
        If gblnItemRegno = True Then
            ' カウンタクリア
            mintInitFlag = 0
            mintInitFlag_Sub = 0

            ' Both init flags are reset before every call to `sub値引き取得`, so each of the three
            ' passes starts from the same flag state.
            sub値引き取得()

            ' キーセット
            arrBuf(0) = gItemData.intTENPO
            arrBuf(1) = gItemData.intRegno
            ' Uses the store and register number as read from the row. This pass must run first,
            ' because the two passes after it overwrite these key fields.
            drResult = gdtbMain.Rows.Find(arrBuf)

            ' 存在しない場合
            If drResult Is Nothing Then
                ' When no row exists for the key, a new summary row is created from `gItemData`
                ' for this row kind.
                subMain_Insert(intDENP_KIND)
            Else
                ' When a row already exists, the found row is handed over so this row's values can
                ' be merged into it.
                subMain_Update(intDENP_KIND, drResult)
            End If
        End If

        '店舗計
        If gblnItemTenpo = True Then
            ' Register number 9999 is the key for the store-total row. The change persists in
            ' `gItemData`, so the all-stores pass below starts from 9999 as well.
            gItemData.intRegno = 9999
            ' カウンタクリア
            mintInitFlag = 0
            mintInitFlag_Sub = 0

            sub値引き取得()

            ' キーセット
            arrBuf(0) = gItemData.intTENPO
            arrBuf(1) = gItemData.intRegno
            drResult = gdtbMain.Rows.Find(arrBuf)

            ' 存在しない場合
            If drResult Is Nothing Then
                subMain_Insert(intDENP_KIND)
            Else
                subMain_Update(intDENP_KIND, drResult)
            End If

        End If

        'すべて計
        If gblnAllTenpo = True Then
            ' Store 99999 with register 9999 is the single grand-total key. `gItemData` keeps
            ' these values after the method returns, until the next row overwrites them.
            gItemData.intTENPO = 99999
            gItemData.intRegno = 9999
            ' カウンタクリア
            mintInitFlag = 0
            mintInitFlag_Sub = 0

            sub値引き取得()

            ' キーセット
            arrBuf(0) = gItemData.intTENPO
            arrBuf(1) = gItemData.intRegno
            drResult = gdtbMain.Rows.Find(arrBuf)

            ' 存在しない場合
            If drResult Is Nothing Then

                ' The first row reaching the grand total creates it. Every later row updates that
                ' same row.
                subMain_Insert(intDENP_KIND)
            Else

                ' If several flags are set, one source row is merged into up to three summary
                ' rows, one per pass.
                subMain_Update(intDENP_KIND, drResult)
            End If
        End If

    End Sub

#End Region

#End Region

End Class
