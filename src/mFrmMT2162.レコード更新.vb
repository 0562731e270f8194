' Adds numeric figures from the shared ModMT2162_Main.gItemData structure into the columns of a
' caller-supplied DataRow, where an integer type code chooses which column group grows. The caller
' must fill gItemData before each call, because subMain_Update only reads it and changes nothing
' but the row and one flag. The field mintInitFlag_Sub links successive calls: while it is 0 the
' discount columns are overwritten from gItemData, and then it is set to 1. A type code may match
' no branch, and many codes share a layout, so the code-to-column mapping below is the part to
' check when adding codes.
Option Strict Off
Option Explicit On

Partial Public Class mFrmMT2162
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds the figures held in ModMT2162_Main.gItemData into rowFind. intType picks which column
    ''' group is added to. A value matching no Case adds nothing in the Select, but the discount
    ''' copy and URI_J_URI_KIN below still run. Every column read here must hold a value CDec can
    ''' convert, so a DBNull in any of them throws InvalidCastException.
    ''' </summary>
    Private Sub subMain_Update(ByVal intType As Integer, ByVal rowFind As DataRow)

        ' Every dotted member below is read from gItemData at the moment of the call, so the row
        ' grows by whatever gItemData holds then.
        With ModMT2162_Main.gItemData
            ' The codes handled are 1 to 50, 52, 60, 61, 91 to 94 and 300; for example 51, 55 or
            ' 95 fall through every branch.
            Select Case intType
                Case 1
                    ' Each assignment reads the current cell, converts it and writes back the sum,
                    ' so a row holding 1000 with a gItemData value of 250 ends at 1250, and a
                    ' negative value lowers the total. If a later cell in the same branch throws,
                    ' the earlier ones in that branch are already changed, and the discount copy
                    ' and URI_J_URI_KIN step are skipped.
                    rowFind("URI_TOTAL_URI_KAI") = CDec(rowFind("URI_TOTAL_URI_KAI")) + .decUri_Total_Uri_Kai
                    rowFind("URI_TOTAL_URI_KIN") = CDec(rowFind("URI_TOTAL_URI_KIN")) + .decUri_Total_Uri_Kin
                Case 2
                    rowFind("URI_HENPIN_KAI") = CDec(rowFind("URI_HENPIN_KAI")) + .decUri_Henpin_Kai
                    rowFind("URI_HENPIN_KIN") = CDec(rowFind("URI_HENPIN_KIN")) + .decUri_Henpin_Kin
                Case 3
                    rowFind("URI_VAT_KIN") = CDec(rowFind("URI_VAT_KIN")) + .decUri_Vat_Kin
                Case 4
                    rowFind("URI_SNEBIK_1_KAI") = CDec(rowFind("URI_SNEBIK_1_KAI")) + .decUri_Snebik_1_Kai
                    rowFind("URI_SNEBIK_1_KIN") = CDec(rowFind("URI_SNEBIK_1_KIN")) + .decUri_Snebik_1_Kin
                Case 5
                    rowFind("URI_SNEBIK_2_KAI") = CDec(rowFind("URI_SNEBIK_2_KAI")) + .decUri_Snebik_2_Kai
                    rowFind("URI_SNEBIK_2_KIN") = CDec(rowFind("URI_SNEBIK_2_KIN")) + .decUri_Snebik_2_Kin
                Case 6
                    rowFind("URI_SNEBIK_3_KAI") = CDec(rowFind("URI_SNEBIK_3_KAI")) + .decUri_Snebik_3_Kai
                    rowFind("URI_SNEBIK_3_KIN") = CDec(rowFind("URI_SNEBIK_3_KIN")) + .decUri_Snebik_3_Kin
                Case 7
                    rowFind("URI_SNEBIK_4_KAI") = CDec(rowFind("URI_SNEBIK_4_KAI")) + .decUri_Snebik_4_Kai
                    rowFind("URI_SNEBIK_4_KIN") = CDec(rowFind("URI_SNEBIK_4_KIN")) + .decUri_Snebik_4_Kin
                Case 8
                    rowFind("URI_SNEBIK_S_KAI") = CDec(rowFind("URI_SNEBIK_S_KAI")) + .decUri_Snebik_S_Kai
                    rowFind("URI_SNEBIK_S_KIN") = CDec(rowFind("URI_SNEBIK_S_KIN")) + .decUri_Snebik_S_Kin
                ' Codes come in pairs here, and the TEN column number is (intType - 7) \ 2. For
                ' example 15 gives 8 \ 2 = 4, so TEN_4; 27 and 28 both give 10.
                Case 9, 10
                    rowFind("TEN_1_KAI") = CDec(rowFind("TEN_1_KAI")) + .decTen_1_Kai
                    rowFind("TEN_1_KIN") = CDec(rowFind("TEN_1_KIN")) + .decTen_1_Kin
                Case 11, 12
                    rowFind("TEN_2_KAI") = CDec(rowFind("TEN_2_KAI")) + .decTen_2_Kai
                    rowFind("TEN_2_KIN") = CDec(rowFind("TEN_2_KIN")) + .decTen_2_Kin
                Case 13, 14
                    rowFind("TEN_3_KAI") = CDec(rowFind("TEN_3_KAI")) + .decTen_3_Kai
                    rowFind("TEN_3_KIN") = CDec(rowFind("TEN_3_KIN")) + .decTen_3_Kin
                Case 15, 16
                    rowFind("TEN_4_KAI") = CDec(rowFind("TEN_4_KAI")) + .decTen_4_Kai
                    rowFind("TEN_4_KIN") = CDec(rowFind("TEN_4_KIN")) + .decTen_4_Kin
                Case 17, 18
                    rowFind("TEN_5_KAI") = CDec(rowFind("TEN_5_KAI")) + .decTen_5_Kai
                    rowFind("TEN_5_KIN") = CDec(rowFind("TEN_5_KIN")) + .decTen_5_Kin
                Case 19, 20
                    rowFind("TEN_6_KAI") = CDec(rowFind("TEN_6_KAI")) + .decTen_6_Kai
                    rowFind("TEN_6_KIN") = CDec(rowFind("TEN_6_KIN")) + .decTen_6_Kin
                Case 21, 22
                    rowFind("TEN_7_KAI") = CDec(rowFind("TEN_7_KAI")) + .decTen_7_Kai
                    rowFind("TEN_7_KIN") = CDec(rowFind("TEN_7_KIN")) + .decTen_7_Kin
                Case 23, 24
                    rowFind("TEN_8_KAI") = CDec(rowFind("TEN_8_KAI")) + .decTen_8_Kai
                    rowFind("TEN_8_KIN") = CDec(rowFind("TEN_8_KIN")) + .decTen_8_Kin
                Case 25, 26
                    rowFind("TEN_9_KAI") = CDec(rowFind("TEN_9_KAI")) + .decTen_9_Kai
                    rowFind("TEN_9_KIN") = CDec(rowFind("TEN_9_KIN")) + .decTen_9_Kin
                Case 27, 28
                    rowFind("TEN_10_KAI") = CDec(rowFind("TEN_10_KAI")) + .decTen_10_Kai
                    rowFind("TEN_10_KIN") = CDec(rowFind("TEN_10_KIN")) + .decTen_10_Kin
                Case 29
                    ' Code 29 is the only branch that updates four columns, and the quantity it
                    ' adds comes from an int-prefixed member rather than a dec one; the row cell
                    ' is still converted with CDec before the addition.
                    rowFind("ZAI_S_KAI") = CDec(rowFind("ZAI_S_KAI")) + .intZai_S_Kai
                    rowFind("ZAI_J_KIN") = CDec(rowFind("ZAI_J_KIN")) + .decZai_J_Kin
                    rowFind("ZAI_K_KIN") = CDec(rowFind("ZAI_K_KIN")) + .decZai_K_Kin
                    rowFind("ZAI_KF_KIN") = CDec(rowFind("ZAI_KF_KIN")) + .decZai_KF_Kin
                Case 30
                    ' NYK columns follow intType - 29, so 30 updates NYK_1 and 39 updates NYK_10,
                    ' one code per column pair.
                    rowFind("NYK_1_KAI") = CDec(rowFind("NYK_1_KAI")) + .decNyk_1_Kai
                    rowFind("NYK_1_KIN") = CDec(rowFind("NYK_1_KIN")) + .decNyk_1_Kin
                Case 31
                    rowFind("NYK_2_KAI") = CDec(rowFind("NYK_2_KAI")) + .decNyk_2_Kai
                    rowFind("NYK_2_KIN") = CDec(rowFind("NYK_2_KIN")) + .decNyk_2_Kin
                Case 32
                    rowFind("NYK_3_KAI") = CDec(rowFind("NYK_3_KAI")) + .decNyk_3_Kai
                    rowFind("NYK_3_KIN") = CDec(rowFind("NYK_3_KIN")) + .decNyk_3_Kin
                Case 33
                    rowFind("NYK_4_KAI") = CDec(rowFind("NYK_4_KAI")) + .decNyk_4_Kai
                    rowFind("NYK_4_KIN") = CDec(rowFind("NYK_4_KIN")) + .decNyk_4_Kin
                Case 34
                    rowFind("NYK_5_KAI") = CDec(rowFind("NYK_5_KAI")) + .decNyk_5_Kai
                    rowFind("NYK_5_KIN") = CDec(rowFind("NYK_5_KIN")) + .decNyk_5_Kin
                Case 35
                    rowFind("NYK_6_KAI") = CDec(rowFind("NYK_6_KAI")) + .decNyk_6_Kai
                    rowFind("NYK_6_KIN") = CDec(rowFind("NYK_6_KIN")) + .decNyk_6_Kin
                Case 36
                    rowFind("NYK_7_KAI") = CDec(rowFind("NYK_7_KAI")) + .decNyk_7_Kai
                    rowFind("NYK_7_KIN") = CDec(rowFind("NYK_7_KIN")) + .decNyk_7_Kin
                Case 37
                    rowFind("NYK_8_KAI") = CDec(rowFind("NYK_8_KAI")) + .decNyk_8_Kai
                    rowFind("NYK_8_KIN") = CDec(rowFind("NYK_8_KIN")) + .decNyk_8_Kin
                Case 38
                    rowFind("NYK_9_KAI") = CDec(rowFind("NYK_9_KAI")) + .decNyk_9_Kai
                    rowFind("NYK_9_KIN") = CDec(rowFind("NYK_9_KIN")) + .decNyk_9_Kin
                Case 39
                    rowFind("NYK_10_KAI") = CDec(rowFind("NYK_10_KAI")) + .decNyk_10_Kai
                    rowFind("NYK_10_KIN") = CDec(rowFind("NYK_10_KIN")) + .decNyk_10_Kin
                Case 40
                    ' SYK columns follow intType - 39, so 40 updates SYK_1 and 49 updates SYK_10.
                    rowFind("SYK_1_KAI") = CDec(rowFind("SYK_1_KAI")) + .decSyk_1_Kai
                    rowFind("SYK_1_KIN") = CDec(rowFind("SYK_1_KIN")) + .decSyk_1_Kin
                Case 41
                    rowFind("SYK_2_KAI") = CDec(rowFind("SYK_2_KAI")) + .decSyk_2_Kai
                    rowFind("SYK_2_KIN") = CDec(rowFind("SYK_2_KIN")) + .decSyk_2_Kin
                Case 42
                    rowFind("SYK_3_KAI") = CDec(rowFind("SYK_3_KAI")) + .decSyk_3_Kai
                    rowFind("SYK_3_KIN") = CDec(rowFind("SYK_3_KIN")) + .decSyk_3_Kin
                Case 43
                    rowFind("SYK_4_KAI") = CDec(rowFind("SYK_4_KAI")) + .decSyk_4_Kai
                    rowFind("SYK_4_KIN") = CDec(rowFind("SYK_4_KIN")) + .decSyk_4_Kin
                Case 44
                    rowFind("SYK_5_KAI") = CDec(rowFind("SYK_5_KAI")) + .decSyk_5_Kai
                    rowFind("SYK_5_KIN") = CDec(rowFind("SYK_5_KIN")) + .decSyk_5_Kin
                Case 45
                    rowFind("SYK_6_KAI") = CDec(rowFind("SYK_6_KAI")) + .decSyk_6_Kai
                    rowFind("SYK_6_KIN") = CDec(rowFind("SYK_6_KIN")) + .decSyk_6_Kin
                Case 46
                    rowFind("SYK_7_KAI") = CDec(rowFind("SYK_7_KAI")) + .decSyk_7_Kai
                    rowFind("SYK_7_KIN") = CDec(rowFind("SYK_7_KIN")) + .decSyk_7_Kin
                Case 47
                    rowFind("SYK_8_KAI") = CDec(rowFind("SYK_8_KAI")) + .decSyk_8_Kai
                    rowFind("SYK_8_KIN") = CDec(rowFind("SYK_8_KIN")) + .decSyk_8_Kin
                Case 48
                    rowFind("SYK_9_KAI") = CDec(rowFind("SYK_9_KAI")) + .decSyk_9_Kai
                    rowFind("SYK_9_KIN") = CDec(rowFind("SYK_9_KIN")) + .decSyk_9_Kin
                Case 49
                    rowFind("SYK_10_KAI") = CDec(rowFind("SYK_10_KAI")) + .decSyk_10_Kai
                    rowFind("SYK_10_KIN") = CDec(rowFind("SYK_10_KIN")) + .decSyk_10_Kin
                Case 50
                    ' Code 50 updates two parallel groups of three, T and N, each taking its own
                    ' gItemData member.
                    rowFind("VAT_T_TAXABLE_URI") = CDec(rowFind("VAT_T_TAXABLE_URI")) + .decVat_T_Taxable_Uri
                    rowFind("VAT_T_TAXABLE_TAX") = CDec(rowFind("VAT_T_TAXABLE_TAX")) + .decVat_T_Taxable_Tax
                    rowFind("VAT_T_TAXABLE_URIS") = CDec(rowFind("VAT_T_TAXABLE_URIS")) + .decVat_T_Taxable_Uris
                    rowFind("VAT_N_TAXABLE_URI") = CDec(rowFind("VAT_N_TAXABLE_URI")) + .decVat_N_Taxable_Uri
                    rowFind("VAT_N_TAXABLE_TAX") = CDec(rowFind("VAT_N_TAXABLE_TAX")) + .decVat_N_Taxable_Tax
                    rowFind("VAT_N_TAXABLE_URIS") = CDec(rowFind("VAT_N_TAXABLE_URIS")) + .decVat_N_Taxable_Uris
                Case 60
                    ' The same three values go into both the combined PDC columns and the
                    ' 0-suffixed columns. For example, with PDC_URI 100, PDC_URI0 60, PDC_URI1 40
                    ' and decPdc_Uri 10, code 60 gives 110 and 70 and leaves 40, so the combined
                    ' column still equals the sum of the two.
                    rowFind("PDC_URI") = CDec(rowFind("PDC_URI")) + .decPdc_Uri
                    rowFind("PDC_KOSU") = CDec(rowFind("PDC_KOSU")) + .decPdc_Kosu
                    rowFind("PDC_KYAKU") = CDec(rowFind("PDC_KYAKU")) + .decPdc_Kyaku
                    rowFind("PDC_URI0") = CDec(rowFind("PDC_URI0")) + .decPdc_Uri
                    rowFind("PDC_KOSU0") = CDec(rowFind("PDC_KOSU0")) + .decPdc_Kosu
                    rowFind("PDC_KYAKU0") = CDec(rowFind("PDC_KYAKU0")) + .decPdc_Kyaku

                Case 61
                    ' Code 61 mirrors code 60 but feeds the 1-suffixed columns, so the combined
                    ' PDC columns grow under either code.
                    rowFind("PDC_URI") = CDec(rowFind("PDC_URI")) + .decPdc_Uri
                    rowFind("PDC_KOSU") = CDec(rowFind("PDC_KOSU")) + .decPdc_Kosu
                    rowFind("PDC_KYAKU") = CDec(rowFind("PDC_KYAKU")) + .decPdc_Kyaku
                    rowFind("PDC_URI1") = CDec(rowFind("PDC_URI1")) + .decPdc_Uri
                    rowFind("PDC_KOSU1") = CDec(rowFind("PDC_KOSU1")) + .decPdc_Kosu
                    rowFind("PDC_KYAKU1") = CDec(rowFind("PDC_KYAKU1")) + .decPdc_Kyaku
                Case 52
                    ' Code 52 touches three point columns and has no KAI/KIN pair.
                    rowFind("PNT_RETURN") = CDec(rowFind("PNT_RETURN")) + .decPnt_Return
                    rowFind("PNT_ADD") = CDec(rowFind("PNT_ADD")) + .decPnt_Add
                    rowFind("PNT_ADJUSTMENT") = CDec(rowFind("PNT_ADJUSTMENT")) + .decPnt_Adjustment
                Case 91
                    ' Codes 91 to 94 each map to one KAI/KIN pair, two cancel pairs and two void
                    ' pairs in code order.
                    rowFind("CANCEL1_KAI") = CDec(rowFind("CANCEL1_KAI")) + .decCANCEL1_Kai
                    rowFind("CANCEL1_KIN") = CDec(rowFind("CANCEL1_KIN")) + .decCANCEL1_Kin
                Case 92
                    rowFind("CANCEL2_KAI") = CDec(rowFind("CANCEL2_KAI")) + .decCANCEL2_Kai
                    rowFind("CANCEL2_KIN") = CDec(rowFind("CANCEL2_KIN")) + .decCANCEL2_Kin
                Case 93
                    rowFind("VOID1_KAI") = CDec(rowFind("VOID1_KAI")) + .decVOID1_Kai
                    rowFind("VOID1_KIN") = CDec(rowFind("VOID1_KIN")) + .decVOID1_Kin
                Case 94
                    rowFind("VOID2_KAI") = CDec(rowFind("VOID2_KAI")) + .decVOID2_Kai
                    rowFind("VOID2_KIN") = CDec(rowFind("VOID2_KIN")) + .decVOID2_Kin

                Case 300
                    ' Code 300 adds a single amount column with no matching count column.
                    rowFind("ZAI_30_KIN") = CDec(rowFind("ZAI_30_KIN")) + .decZai_30_Kin
            End Select
            ' The discount totals are assigned, not added. This happens only on the first call,
            ' whatever intType is, so they hold gItemData's values at that moment. Later calls
            ' leave them unchanged, even when they pass a different rowFind.
            If mintInitFlag_Sub = 0 Then
                ' These lines assign without CDec, so a DBNull already in these cells does not
                ' throw; the old contents are replaced, not added to.
                rowFind("URI_NEBIK_1_KAI") = .decUri_Nebik_1_Kai
                rowFind("URI_NEBIK_1_KIN") = .decUri_Nebik_1_Kin
                rowFind("URI_NEBIK_2_KAI") = .decUri_Nebik_2_Kai
                rowFind("URI_NEBIK_2_KIN") = .decUri_Nebik_2_Kin
                rowFind("URI_NEBIK_3_KAI") = .decUri_Nebik_3_Kai
                rowFind("URI_NEBIK_3_KIN") = .decUri_Nebik_3_Kin
                rowFind("URI_NEBIK_4_KAI") = .decUri_Nebik_4_Kai
                rowFind("URI_NEBIK_4_KIN") = .decUri_Nebik_4_Kin
                rowFind("URI_NEBIK_S_KAI") = .decUri_Nebik_S_Kai
                rowFind("URI_NEBIK_S_KIN") = .decUri_Nebik_S_Kin
                ' Setting the flag here is what stops the copy on later calls. The copy runs again
                ' only after mintInitFlag_Sub goes back to 0. If an exception is thrown in the
                ' Select above, the flag stays 0.
                mintInitFlag_Sub = 1
            End If
            ' Added on every call, whatever intType is, and after the Select. Calling the method
            ' once per type code for the same record therefore adds decUri_J_Uri_Kin that many
            ' times.
            rowFind("URI_J_URI_KIN") = CDec(rowFind("URI_J_URI_KIN")) + .decUri_J_Uri_Kin

        End With

    End Sub
End Class
