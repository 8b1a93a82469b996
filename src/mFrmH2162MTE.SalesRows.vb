' Adds one summary record from dROW into running totals kept in the RowM DataRow, and chooses the
' target columns from category codes. The codes come only from the shared gItemData (intKubn,
' intDkubn, intKyaku, intRegno, intDeldate), never from dROW, so gItemData must describe the
' record being passed in. The flags gintDenpVoid and gintIni取消中止 switch on void and cancel
' handling. Each step reads the old column value, adds to it and writes the sum back, so calling
' once per record accumulates and passing the same record twice counts it twice. Most columns are
' sums, but the TENA_CYOKA_FLG_n columns are overwritten, so the last record processed sets them.
Option Strict Off
Option Explicit On

Partial Public Class mFrmH2162MTE
    Inherits System.Windows.Forms.Form
#Region "メソッド"

    ''' <summary>
    ''' Has two independent sections: a large block gated on intDeldate, then the cancel counters,
    ''' which have their own gate. dROW is only read. RowM is changed in place, and although it is
    ''' passed ByRef the reference itself is never replaced. Every column read here must already
    ''' hold a numeric value, because CDec cannot convert DBNull and throws. Every dROW field used
    ''' must also be numeric.
    ''' </summary>
    Private Sub subMainU_Update(ByVal dROW As DataRow, ByRef RowM As DataRow)


            ' Everything down to the matching End If runs only when intDeldate is 0. Records with
            ' any other value can still reach the cancel counters at the end, which sit outside
            ' this guard.
            If gItemData.intDeldate = 0 Then

                ' Routes by intDkubn: 0 is sales and tax, 1 to 20 are the numbered TEN groups, 28
                ' is points and 101 is the per-rate tax split. Any other intDkubn skips this
                ' Select, and only the later intKubn checks can act on such a record.
                Select Case gItemData.intDkubn

                    ' Dkubn 0 gathers sales, returns, tax bases and customer-type figures, all
                    ' limited to intKubn 1 or 2. It also applies a void correction for intKubn 93
                    ' and 94.
                    Case 0

                        If gItemData.intKubn = 1 Then
                            ' COUNT goes through CInt, which rounds to a whole number using
                            ' banker's rounding on .5 before adding it, while DATA3 keeps its
                            ' decimals.
                            RowM.Item("URI_TOTAL_URI_KAI") = CDec(RowM.Item("URI_TOTAL_URI_KAI")) + CInt(dROW("COUNT"))
                            ' DATA3 is the record's gross amount for dkubn 0, and the same field
                            ' drives the return amount, the taxable bases and PDC_URI below.
                            RowM.Item("URI_TOTAL_URI_KIN") = CDec(RowM.Item("URI_TOTAL_URI_KIN")) + CDec(dROW.Item("DATA3"))
                        End If
                        If gItemData.intKubn = 2 Then
                            ' For intKubn 2 the count is subtracted while DATA3 is added. Two
                            ' records with COUNT 2 each therefore leave URI_HENPIN_KAI 4 lower,
                            ' and the sign of the amount depends only on DATA3 itself.
                            RowM.Item("URI_HENPIN_KAI") = CDec(RowM.Item("URI_HENPIN_KAI")) - CInt(dROW("COUNT"))
                            RowM.Item("URI_HENPIN_KIN") = CDec(RowM.Item("URI_HENPIN_KIN")) + CDec(dROW.Item("DATA3"))
                        End If
                        ' Each following block repeats the intKubn 1 or 2 test, so any other
                        ' intKubn under dkubn 0 can reach only the void correction further down.
                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            ' The tax total is DATA10 plus DATA11 for both intKubn 1 and 2; for
                            ' example, 80 and 20 add 100.
                            RowM.Item("URI_VAT_KIN") = CDec(RowM.Item("URI_VAT_KIN")) + (CDec(dROW.Item("DATA10")) + CDec(dROW.Item("DATA11")))
                        End If
                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            ' Splits DATA3 into a taxable part and a non-taxable part, DATA9. With
                            ' DATA3 1100, DATA10 80, DATA11 20 and DATA9 100, TAXABLE_URI gains
                            ' 900, TAXABLE_TAX gains 100 and TAXABLE_URIS gains 1000. For every
                            ' record URI plus TAX equals URIS, so the three formulas must change
                            ' together.
                            RowM.Item("VAT_T_TAXABLE_URI") = CDec(RowM.Item("VAT_T_TAXABLE_URI")) + (CDec(dROW.Item("DATA3")) - (CDec(dROW.Item("DATA10")) + CDec(dROW.Item("DATA11")) + CDec(dROW.Item("DATA9"))))
                            RowM.Item("VAT_T_TAXABLE_TAX") = CDec(RowM.Item("VAT_T_TAXABLE_TAX")) + (CDec(dROW.Item("DATA10")) + CDec(dROW.Item("DATA11")))
                            RowM.Item("VAT_T_TAXABLE_URIS") = CDec(RowM.Item("VAT_T_TAXABLE_URIS")) + (CDec(dROW.Item("DATA3")) - CDec(dROW.Item("DATA9")))

                            ' The non-taxable side takes DATA9 as both its base and its total (100
                            ' in the example above). Its tax column gains 0 but is still read and
                            ' rewritten, so it must hold a number.
                            RowM.Item("VAT_N_TAXABLE_URI") = CDec(RowM.Item("VAT_N_TAXABLE_URI")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("VAT_N_TAXABLE_TAX") = CDec(RowM.Item("VAT_N_TAXABLE_TAX")) + 0
                            RowM.Item("VAT_N_TAXABLE_URIS") = CDec(RowM.Item("VAT_N_TAXABLE_URIS")) + CDec(dROW.Item("DATA9"))
                        End If
                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            ' PDC_URI is DATA3 minus the two tax parts, so it still includes the
                            ' non-taxable DATA9; in the example it gains 1000. PDC_KOSU adds DATA2
                            ' and PDC_KYAKU adds DATA1, both without rounding.
                            RowM.Item("PDC_URI") = CDec(RowM.Item("PDC_URI")) + (CDec(dROW.Item("DATA3")) - CDec(dROW.Item("DATA10")) - CDec(dROW.Item("DATA11")))
                            RowM.Item("PDC_KOSU") = CDec(RowM.Item("PDC_KOSU")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("PDC_KYAKU") = CDec(RowM.Item("PDC_KYAKU")) + CDec(dROW.Item("DATA1"))
                            ' intKyaku 0 and intKyaku 1 each copy the three PDC figures into their
                            ' own column set. Any other intKyaku updates only the combined totals,
                            ' so the 0 and 1 columns need not add up to PDC_URI, PDC_KOSU or
                            ' PDC_KYAKU.
                            If gItemData.intKyaku = 0 Then
                                RowM.Item("PDC_URI0") = CDec(RowM.Item("PDC_URI0")) + (CDec(dROW.Item("DATA3")) - CDec(dROW.Item("DATA10")) - CDec(dROW.Item("DATA11")))
                                RowM.Item("PDC_KOSU0") = CDec(RowM.Item("PDC_KOSU0")) + CDec(dROW.Item("DATA2"))
                                RowM.Item("PDC_KYAKU0") = CDec(RowM.Item("PDC_KYAKU0")) + CDec(dROW.Item("DATA1"))
                            End If
                            If gItemData.intKyaku = 1 Then
                                RowM.Item("PDC_URI1") = CDec(RowM.Item("PDC_URI1")) + (CDec(dROW.Item("DATA3")) - CDec(dROW.Item("DATA10")) - CDec(dROW.Item("DATA11")))
                                RowM.Item("PDC_KOSU1") = CDec(RowM.Item("PDC_KOSU1")) + CDec(dROW.Item("DATA2"))
                                RowM.Item("PDC_KYAKU1") = CDec(RowM.Item("PDC_KYAKU1")) + CDec(dROW.Item("DATA1"))
                            End If
                        End If
                        ' With gintDenpVoid set to 1, a void record (intKubn 93 or 94, dkubn 0)
                        ' takes twice its DATA1 off PDC_KYAKU and off its intKyaku column. For
                        ' DATA1 of 3, PDC_KYAKU drops by 6. These records never pass the intKubn 1
                        ' or 2 tests above, so nothing was added for them in this call.
                        If gintDenpVoid = 1 Then
                            If (gItemData.intKubn = 93) Or (gItemData.intKubn = 94) Then
                                RowM.Item("PDC_KYAKU") = CDec(RowM.Item("PDC_KYAKU")) - CDec(dROW.Item("DATA1")) * 2
                                ' The same doubled reduction reaches PDC_KYAKU0 or PDC_KYAKU1 only
                                ' for intKyaku 0 or 1. Other intKyaku values lower only the
                                ' combined column.
                                If gItemData.intKyaku = 0 Then
                                    RowM.Item("PDC_KYAKU0") = CDec(RowM.Item("PDC_KYAKU0")) - CDec(dROW.Item("DATA1")) * 2
                                End If
                                If gItemData.intKyaku = 1 Then
                                    RowM.Item("PDC_KYAKU1") = CDec(RowM.Item("PDC_KYAKU1")) - CDec(dROW.Item("DATA1")) * 2
                                End If
                            End If
                        End If
                    ' Cases 1 to 20 share one pattern with the group number in each column name.
                    ' COUNT, DATA1 and DATA2 go to TEN_n, and DATA10 and DATA9 go to TENA_n, only
                    ' for intKubn 1 or 2. Adding a group means adding a case here and matching
                    ' columns in RowM.
                    Case 1

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_1_KAI") = CDec(RowM.Item("TEN_1_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_1_KIN") = CDec(RowM.Item("TEN_1_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_1_TURI") = CDec(RowM.Item("TEN_1_TURI")) + CDec(dROW.Item("DATA2"))
                            ' Only group 1 also keeps TENO_1_KIN, the sum of DATA1 and DATA2; for
                            ' example, 500 and 20 add 520. Groups 2 to 20 have no matching column
                            ' in this code.
                            RowM.Item("TENO_1_KIN") = CDec(RowM.Item("TENO_1_KIN")) + CDec(dROW.Item("DATA1")) + CDec(dROW.Item("DATA2"))
                            ' DATA10 is handled as a count and rounded with CInt, whereas DATA9
                            ' keeps its decimals.
                            RowM.Item("TENA_1_KAI") = CDec(RowM.Item("TENA_1_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_1_KIN") = CDec(RowM.Item("TENA_1_KIN")) + CDec(dROW.Item("DATA9"))
                            ' TENA_CYOSEI_KIN is a single shared total. DATA5 from every group 1
                            ' to 20 lands in this same column, so it holds the sum across all
                            ' groups rather than per group.
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            ' The flag is overwritten rather than summed, so after a run it holds
                            ' DATA8 of the last group-1 record passed in. The other groups' flags
                            ' behave the same way.
                            RowM.Item("TENA_CYOKA_FLG_1") = CDec(dROW.Item("DATA8"))
                        End If
                    ' Same steps as group 1 minus the TENO column; groups 3 to 20 below repeat
                    ' this with their own number.
                    Case 2

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_2_KAI") = CDec(RowM.Item("TEN_2_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_2_KIN") = CDec(RowM.Item("TEN_2_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_2_TURI") = CDec(RowM.Item("TEN_2_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_2_KAI") = CDec(RowM.Item("TENA_2_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_2_KIN") = CDec(RowM.Item("TENA_2_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_2") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 3

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_3_KAI") = CDec(RowM.Item("TEN_3_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_3_KIN") = CDec(RowM.Item("TEN_3_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_3_TURI") = CDec(RowM.Item("TEN_3_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_3_KAI") = CDec(RowM.Item("TENA_3_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_3_KIN") = CDec(RowM.Item("TENA_3_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_3") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 4

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_4_KAI") = CDec(RowM.Item("TEN_4_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_4_KIN") = CDec(RowM.Item("TEN_4_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_4_TURI") = CDec(RowM.Item("TEN_4_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_4_KAI") = CDec(RowM.Item("TENA_4_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_4_KIN") = CDec(RowM.Item("TENA_4_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_4") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 5

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_5_KAI") = CDec(RowM.Item("TEN_5_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_5_KIN") = CDec(RowM.Item("TEN_5_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_5_TURI") = CDec(RowM.Item("TEN_5_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_5_KAI") = CDec(RowM.Item("TENA_5_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_5_KIN") = CDec(RowM.Item("TENA_5_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_5") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 6

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_6_KAI") = CDec(RowM.Item("TEN_6_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_6_KIN") = CDec(RowM.Item("TEN_6_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_6_TURI") = CDec(RowM.Item("TEN_6_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_6_KAI") = CDec(RowM.Item("TENA_6_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_6_KIN") = CDec(RowM.Item("TENA_6_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_6") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 7

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_7_KAI") = CDec(RowM.Item("TEN_7_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_7_KIN") = CDec(RowM.Item("TEN_7_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_7_TURI") = CDec(RowM.Item("TEN_7_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_7_KAI") = CDec(RowM.Item("TENA_7_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_7_KIN") = CDec(RowM.Item("TENA_7_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_7") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 8

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_8_KAI") = CDec(RowM.Item("TEN_8_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_8_KIN") = CDec(RowM.Item("TEN_8_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_8_TURI") = CDec(RowM.Item("TEN_8_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_8_KAI") = CDec(RowM.Item("TENA_8_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_8_KIN") = CDec(RowM.Item("TENA_8_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_8") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 9

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_9_KAI") = CDec(RowM.Item("TEN_9_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_9_KIN") = CDec(RowM.Item("TEN_9_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_9_TURI") = CDec(RowM.Item("TEN_9_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_9_KAI") = CDec(RowM.Item("TENA_9_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_9_KIN") = CDec(RowM.Item("TENA_9_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_9") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 10

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_10_KAI") = CDec(RowM.Item("TEN_10_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_10_KIN") = CDec(RowM.Item("TEN_10_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_10_TURI") = CDec(RowM.Item("TEN_10_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_10_KAI") = CDec(RowM.Item("TENA_10_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_10_KIN") = CDec(RowM.Item("TENA_10_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_10") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 11

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_11_KAI") = CDec(RowM.Item("TEN_11_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_11_KIN") = CDec(RowM.Item("TEN_11_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_11_TURI") = CDec(RowM.Item("TEN_11_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_11_KAI") = CDec(RowM.Item("TENA_11_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_11_KIN") = CDec(RowM.Item("TENA_11_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_11") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 12

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_12_KAI") = CDec(RowM.Item("TEN_12_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_12_KIN") = CDec(RowM.Item("TEN_12_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_12_TURI") = CDec(RowM.Item("TEN_12_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_12_KAI") = CDec(RowM.Item("TENA_12_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_12_KIN") = CDec(RowM.Item("TENA_12_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_12") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 13

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_13_KAI") = CDec(RowM.Item("TEN_13_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_13_KIN") = CDec(RowM.Item("TEN_13_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_13_TURI") = CDec(RowM.Item("TEN_13_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_13_KAI") = CDec(RowM.Item("TENA_13_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_13_KIN") = CDec(RowM.Item("TENA_13_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_13") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 14

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_14_KAI") = CDec(RowM.Item("TEN_14_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_14_KIN") = CDec(RowM.Item("TEN_14_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_14_TURI") = CDec(RowM.Item("TEN_14_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_14_KAI") = CDec(RowM.Item("TENA_14_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_14_KIN") = CDec(RowM.Item("TENA_14_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_14") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 15

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_15_KAI") = CDec(RowM.Item("TEN_15_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_15_KIN") = CDec(RowM.Item("TEN_15_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_15_TURI") = CDec(RowM.Item("TEN_15_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_15_KAI") = CDec(RowM.Item("TENA_15_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_15_KIN") = CDec(RowM.Item("TENA_15_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_15") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 16

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_16_KAI") = CDec(RowM.Item("TEN_16_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_16_KIN") = CDec(RowM.Item("TEN_16_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_16_TURI") = CDec(RowM.Item("TEN_16_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_16_KAI") = CDec(RowM.Item("TENA_16_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_16_KIN") = CDec(RowM.Item("TENA_16_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_16") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 17

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_17_KAI") = CDec(RowM.Item("TEN_17_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_17_KIN") = CDec(RowM.Item("TEN_17_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_17_TURI") = CDec(RowM.Item("TEN_17_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_17_KAI") = CDec(RowM.Item("TENA_17_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_17_KIN") = CDec(RowM.Item("TENA_17_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_17") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 18

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_18_KAI") = CDec(RowM.Item("TEN_18_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_18_KIN") = CDec(RowM.Item("TEN_18_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_18_TURI") = CDec(RowM.Item("TEN_18_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_18_KAI") = CDec(RowM.Item("TENA_18_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_18_KIN") = CDec(RowM.Item("TENA_18_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_18") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 19

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_19_KAI") = CDec(RowM.Item("TEN_19_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_19_KIN") = CDec(RowM.Item("TEN_19_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_19_TURI") = CDec(RowM.Item("TEN_19_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_19_KAI") = CDec(RowM.Item("TENA_19_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_19_KIN") = CDec(RowM.Item("TENA_19_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_19") = CDec(dROW.Item("DATA8"))
                        End If
                    Case 20

                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Then
                            RowM.Item("TEN_20_KAI") = CDec(RowM.Item("TEN_20_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("TEN_20_KIN") = CDec(RowM.Item("TEN_20_KIN")) + CDec(dROW.Item("DATA1"))
                            RowM.Item("TEN_20_TURI") = CDec(RowM.Item("TEN_20_TURI")) + CDec(dROW.Item("DATA2"))
                            RowM.Item("TENA_20_KAI") = CDec(RowM.Item("TENA_20_KAI")) + CInt(dROW.Item("DATA10"))
                            RowM.Item("TENA_20_KIN") = CDec(RowM.Item("TENA_20_KIN")) + CDec(dROW.Item("DATA9"))
                            RowM.Item("TENA_CYOSEI_KIN") = CDec(RowM.Item("TENA_CYOSEI_KIN")) + CDec(dROW.Item("DATA5"))
                            RowM.Item("TENA_CYOKA_FLG_20") = CDec(dROW.Item("DATA8"))
                        End If
                    ' Dkubn 28 also accepts intKubn 28, unlike the other cases.
                    Case 28

                        ' Points are counted only when intRegno is not 8888. DATA4 feeds both
                        ' PNT_RETURN and PNK_ADD, so one record with DATA4 of 50 raises each
                        ' column by 50.
                        If (gItemData.intKubn = 1) Or (gItemData.intKubn = 2) Or (gItemData.intKubn = 28) Then

                            '顧客No<>8888の読込PTを有効と判断し、ポイントデータを抽出
                            If gItemData.intRegno <> 8888 Then
                                'ポイント返還
                                RowM.Item("PNT_RETURN") = CDec(RowM.Item("PNT_RETURN")) + CDec(dROW("DATA4"))
                                '加算ポイント
                                RowM.Item("PNT_ADD") = CDec(RowM.Item("PNT_ADD")) + CDec(dROW("DATA2"))
                                '調整P
                                RowM.Item("PNT_ADJUSTMENT") = CDec(RowM.Item("PNT_ADJUSTMENT")) + CDec(dROW("DATA3"))
                                '加算金額
                                RowM.Item("PNK_ADD") = CDec(RowM.Item("PNK_ADD")) + CDec(dROW("DATA4"))
                            End If

                        End If
                    ' Dkubn 101 has no intKubn test, so every such record with intDeldate 0 is
                    ' counted. DATA2 equal to 1 selects the _1 columns, and any other value,
                    ' including 0 or 2, selects the _2 columns.
                    Case 101

                        '2018/12/13 試算表消費税率対応 -------------- START
                        '軽減税率
                        If CDec(dROW("DATA2")) = 1 Then
                            ' The old total is read with Val, which returns Double, so this sum is
                            ' computed in Double rather than Decimal before it is stored back.
                            RowM("VAT_T_TAXABLE_TAX_1") = _
                                      Val(RowM("VAT_T_TAXABLE_TAX_1")) + _
                                      (CDec(dROW.Item("DATA5")) + CDec(dROW.Item("DATA6")))

                            ' With DATA3 1000, DATA4 0, DATA5 80 and DATA6 0, the columns gain TAX
                            ' 80, URI 1000 and URIS 1080. As in the dkubn 0 split, URI plus TAX
                            ' equals URIS for each record, because DATA6 is subtracted here and
                            ' added to the tax.
                            RowM("VAT_T_TAXABLE_URI_1") = _
                                       Val(RowM("VAT_T_TAXABLE_URI_1")) + _
                                         (CDec(dROW.Item("DATA3")) + CDec(dROW.Item("DATA4")) - _
                                          CDec(dROW.Item("DATA6")))

                            ' URIS is DATA3 plus DATA4 plus DATA5, the same total that URI and TAX
                            ' add up to above.
                            RowM("VAT_T_TAXABLE_URIS_1") = _
                                      Val(RowM("VAT_T_TAXABLE_URIS_1")) + _
                                         (CDec(dROW.Item("DATA3")) + CDec(dROW.Item("DATA4")) + _
                                          CDec(dROW.Item("DATA5")))

                        Else

                            ' Uses the same three formulas as the _1 branch but writes the _2
                            ' columns, so both branches should change together.
                            RowM("VAT_T_TAXABLE_TAX_2") = _
                                      Val(RowM("VAT_T_TAXABLE_TAX_2")) + _
                                      (CDec(dROW.Item("DATA5")) + CDec(dROW.Item("DATA6")))

                            RowM("VAT_T_TAXABLE_URI_2") = _
                                       Val(RowM("VAT_T_TAXABLE_URI_2")) + _
                                         (CDec(dROW.Item("DATA3")) + CDec(dROW.Item("DATA4")) - _
                                          CDec(dROW.Item("DATA6")))

                            RowM("VAT_T_TAXABLE_URIS_2") = _
                                      Val(RowM("VAT_T_TAXABLE_URIS_2")) + _
                                         (CDec(dROW.Item("DATA3")) + CDec(dROW.Item("DATA4")) + _
                                          CDec(dROW.Item("DATA5")))

                        End If
                        '2018/12/13 試算表消費税率対応 -------------- END

                End Select

                ' Runs after the first Select and independently of it. An intKubn 23 record with
                ' dkubn 0 to 20 has already passed through its case there without effect, because
                ' those cases need intKubn 1 or 2, or 93 or 94 for voids.
                If gItemData.intKubn = 23 Then

                    Select Case gItemData.intDkubn

                        ' Dkubn 1 to 10 map to NYK_1 to NYK_10, and other dkubn values except 0
                        ' add nothing here.
                        Case 1
                            RowM.Item("NYK_1_KAI") = CDec(RowM.Item("NYK_1_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("NYK_1_KIN") = CDec(RowM.Item("NYK_1_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 2
                            RowM.Item("NYK_2_KAI") = CDec(RowM.Item("NYK_2_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("NYK_2_KIN") = CDec(RowM.Item("NYK_2_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 3
                            RowM.Item("NYK_3_KAI") = CDec(RowM.Item("NYK_3_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("NYK_3_KIN") = CDec(RowM.Item("NYK_3_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 4
                            RowM.Item("NYK_4_KAI") = CDec(RowM.Item("NYK_4_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("NYK_4_KIN") = CDec(RowM.Item("NYK_4_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 5
                            RowM.Item("NYK_5_KAI") = CDec(RowM.Item("NYK_5_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("NYK_5_KIN") = CDec(RowM.Item("NYK_5_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 6
                            RowM.Item("NYK_6_KAI") = CDec(RowM.Item("NYK_6_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("NYK_6_KIN") = CDec(RowM.Item("NYK_6_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 7
                            RowM.Item("NYK_7_KAI") = CDec(RowM.Item("NYK_7_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("NYK_7_KIN") = CDec(RowM.Item("NYK_7_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 8
                            RowM.Item("NYK_8_KAI") = CDec(RowM.Item("NYK_8_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("NYK_8_KIN") = CDec(RowM.Item("NYK_8_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 9
                            RowM.Item("NYK_9_KAI") = CDec(RowM.Item("NYK_9_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("NYK_9_KIN") = CDec(RowM.Item("NYK_9_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 10
                            RowM.Item("NYK_10_KAI") = CDec(RowM.Item("NYK_10_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("NYK_10_KIN") = CDec(RowM.Item("NYK_10_KIN")) + CDec(dROW.Item("DATA1"))
                        ' Dkubn 0 is stored as group 11. For example, a record with COUNT 1 and
                        ' DATA1 300 raises NYK_11_KAI by 1 and NYK_11_KIN by 300.
                        Case 0
                            RowM.Item("NYK_11_KAI") = CDec(RowM.Item("NYK_11_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("NYK_11_KIN") = CDec(RowM.Item("NYK_11_KIN")) + CDec(dROW.Item("DATA1"))
                    End Select

                End If

                ' Same layout as the intKubn 23 block but writing SYK columns. Dkubn 0 again goes
                ' to SYK_11, and values outside 0 to 10 add nothing.
                If gItemData.intKubn = 24 Then

                    Select Case gItemData.intDkubn

                        Case 1
                            RowM.Item("SYK_1_KAI") = CDec(RowM.Item("SYK_1_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("SYK_1_KIN") = CDec(RowM.Item("SYK_1_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 2
                            RowM.Item("SYK_2_KAI") = CDec(RowM.Item("SYK_2_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("SYK_2_KIN") = CDec(RowM.Item("SYK_2_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 3
                            RowM.Item("SYK_3_KAI") = CDec(RowM.Item("SYK_3_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("SYK_3_KIN") = CDec(RowM.Item("SYK_3_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 4
                            RowM.Item("SYK_4_KAI") = CDec(RowM.Item("SYK_4_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("SYK_4_KIN") = CDec(RowM.Item("SYK_4_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 5
                            RowM.Item("SYK_5_KAI") = CDec(RowM.Item("SYK_5_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("SYK_5_KIN") = CDec(RowM.Item("SYK_5_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 6
                            RowM.Item("SYK_6_KAI") = CDec(RowM.Item("SYK_6_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("SYK_6_KIN") = CDec(RowM.Item("SYK_6_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 7
                            RowM.Item("SYK_7_KAI") = CDec(RowM.Item("SYK_7_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("SYK_7_KIN") = CDec(RowM.Item("SYK_7_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 8
                            RowM.Item("SYK_8_KAI") = CDec(RowM.Item("SYK_8_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("SYK_8_KIN") = CDec(RowM.Item("SYK_8_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 9
                            RowM.Item("SYK_9_KAI") = CDec(RowM.Item("SYK_9_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("SYK_9_KIN") = CDec(RowM.Item("SYK_9_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 10
                            RowM.Item("SYK_10_KAI") = CDec(RowM.Item("SYK_10_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("SYK_10_KIN") = CDec(RowM.Item("SYK_10_KIN")) + CDec(dROW.Item("DATA1"))
                        Case 0
                            RowM.Item("SYK_11_KAI") = CDec(RowM.Item("SYK_11_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("SYK_11_KIN") = CDec(RowM.Item("SYK_11_KIN")) + CDec(dROW.Item("DATA1"))
                    End Select

                End If

                ' Both codes must be 25. The count and the three amounts DATA1, DATA2 and DATA13
                ' each go to a separate ZAI column.
                If (gItemData.intKubn = 25) And (gItemData.intDkubn = 25) Then

                    RowM.Item("ZAI_S_KAI") = CDec(RowM.Item("ZAI_S_KAI")) + CInt(dROW("COUNT"))
                    RowM.Item("ZAI_J_KIN") = CDec(RowM.Item("ZAI_J_KIN")) + CDec(dROW.Item("DATA1"))
                    RowM.Item("ZAI_K_KIN") = CDec(RowM.Item("ZAI_K_KIN")) + CDec(dROW.Item("DATA2"))
                    RowM.Item("ZAI_KF_KIN") = CDec(RowM.Item("ZAI_KF_KIN")) + CDec(dROW.Item("DATA13"))

                End If

                ' intKubn 27 counts only with dkubn 0. That record also visits Case 0 above but
                ' changes nothing there, since intKubn is not 1, 2, 93 or 94.
                If (gItemData.intKubn = 27) And (gItemData.intDkubn = 0) Then
                    RowM.Item("ZAI_291_KIN") = CDec(RowM.Item("ZAI_291_KIN")) + CDec(dROW.Item("DATA3"))
                End If

                '定点売上,定点売上(値引含)
                If (gItemData.intKubn = 30) And (gItemData.intDkubn = 31) Then
                    ' Both intKubn 30 branches write ZAI_30_KIN and cannot both run. Dkubn 31 adds
                    ' DATA1 and any other dkubn adds DATA4, so each record adds exactly one of the
                    ' two fields.
                    RowM.Item("ZAI_30_KIN") = CDec(RowM.Item("ZAI_30_KIN")) + CDec(dROW.Item("DATA1"))
                End If
                '本当の合計金額が必要(支出)
                If (gItemData.intKubn = 30) And (gItemData.intDkubn <> 31) Then
                    RowM.Item("ZAI_30_KIN") = CDec(RowM.Item("ZAI_30_KIN")) + CDec(dROW.Item("DATA4"))
                End If
            End If

            '各種キャンセル（End金含む）
            If gintIni取消中止 = 1 Then
                ' The cancel counters need gintIni取消中止 equal to 1 and dkubn 0, and run whatever
                ' intDeldate is. gintDenpVoid is a separate flag, so with both set and intDeldate
                ' 0, a void record is counted here and also lowers PDC_KYAKU above.
                If gItemData.intDkubn = 0 Then
                    Select Case gItemData.intKubn
                        Case 91
                            ' All four codes add COUNT. Codes 91 and 93 add DATA3 while 92 and 94
                            ' subtract it, so with DATA3 500 CANCEL1_KIN rises by 500 and
                            ' CANCEL2_KIN falls by 500.
                            RowM.Item("CANCEL1_KAI") = CDec(RowM.Item("CANCEL1_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("CANCEL1_KIN") = CDec(RowM.Item("CANCEL1_KIN")) + CDec(dROW.Item("DATA3"))
                        Case 92
                            RowM.Item("CANCEL2_KAI") = CDec(RowM.Item("CANCEL2_KAI")) + CInt(dROW("COUNT"))
                            ' The subtraction makes CANCEL2_KIN move opposite to the sign of
                            ' DATA3; VOID2_KIN below follows the same rule.
                            RowM.Item("CANCEL2_KIN") = CDec(RowM.Item("CANCEL2_KIN")) - CDec(dROW.Item("DATA3"))
                        Case 93
                            RowM.Item("VOID1_KAI") = CDec(RowM.Item("VOID1_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("VOID1_KIN") = CDec(RowM.Item("VOID1_KIN")) + CDec(dROW.Item("DATA3"))
                        Case 94
                            RowM.Item("VOID2_KAI") = CDec(RowM.Item("VOID2_KAI")) + CInt(dROW("COUNT"))
                            RowM.Item("VOID2_KIN") = CDec(RowM.Item("VOID2_KIN")) - CDec(dROW.Item("DATA3"))
                    End Select
                End If
            End If


    End Sub

#End Region

End Class
