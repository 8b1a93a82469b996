Imports GrapeCity.ActiveReports

Partial Public Class RptH2162MTE_Out
    Inherits GrapeCity.ActiveReports.SectionReport

    ''' <summary>
    ''' Runs once per detail record. mintI is the next row of gdtbMain to print. Each pass either
    ''' ends the report or fills every field from that one row and then advances mintI by one. mintI
    ''' and mintDetailMax must be set before the report starts, and mintDetailMax must not exceed
    ''' gdtbMain.Rows.Count.
    ''' </summary>
    Private Sub RptH2162MTE_Out_FetchData(ByVal sender As System.Object, ByVal eArgs As GrapeCity.ActiveReports.SectionReport.FetchEventArgs) Handles Me.FetchData
        '明細部データセット

        'ループ
        If mintI > mintDetailMax - 1 Then
            ' The end check comes before gdtbMain.Rows(mintI) is read. Moving it after that read
            ' would index one row past the last valid one. With mintDetailMax = 3, rows 0, 1 and 2
            ' print and the fourth call sets EOF.
            eArgs.EOF = True
            ' Leaving here skips every field assignment and the progress update, and mintI stays
            ' unchanged, so any further call would hit this branch again and report EOF again.
            Exit Sub
        End If

        '値をセット
        mRow_Main = gdtbMain.Rows(mintI)

        '見出し出力
        Select Case gintRbnFlag2
            ' Values 1 to 6 of gintRbnFlag2 pick the period suffix. Any other value leaves TITLE
            ' unassigned for this record.
            Case 1
                ' Each case joins gHeaderTitle with a fixed bracketed period label. The title is
                ' rebuilt on every record, so every row shows the same title as long as
                ' gHeaderTitle and gintRbnFlag2 do not change during the run.
                Me.Fields("TITLE").Value = gHeaderTitle & "（日次）"
            Case 2
                Me.Fields("TITLE").Value = gHeaderTitle & "（週）"
            Case 3
                Me.Fields("TITLE").Value = gHeaderTitle & "（月次）"
            Case 4
                Me.Fields("TITLE").Value = gHeaderTitle & "（4半期）"
            Case 5
                Me.Fields("TITLE").Value = gHeaderTitle & "（年次）"
            Case 6
                Me.Fields("TITLE").Value = gHeaderTitle & "（期間）"
        End Select
        ' These caption fields come from globals and are rewritten on every record. Later blocks
        ' may blank some of them per row, so they must be set before those blocks run.
        Me.Fields("URI_NEBIK_1_NM").Value = gstrUri_Nebik_1_Nm
        ' The discount captions are copied from the globals as they are, with no formatting. Their
        ' counts and amounts come later from the URI_NEBIK_n and URI_SNEBIK_n columns of the same
        ' row.
        Me.Fields("URI_NEBIK_2_NM").Value = gstrUri_Nebik_2_Nm
        Me.Fields("URI_NEBIK_3_NM").Value = gstrUri_Nebik_3_Nm
        Me.Fields("URI_NEBIK_4_NM").Value = gstrUri_Nebik_4_Nm
        Me.Fields("URI_NEBIK_S_NM").Value = gstrUri_Nebik_S_Nm
        Me.Fields("URI_SNEBIK_1_NM").Value = gstrUri_Snebik_1_Nm
        Me.Fields("URI_SNEBIK_2_NM").Value = gstrUri_Snebik_2_Nm
        Me.Fields("URI_SNEBIK_3_NM").Value = gstrUri_Snebik_3_Nm
        Me.Fields("URI_SNEBIK_4_NM").Value = gstrUri_Snebik_4_Nm
        Me.Fields("URI_SNEBIK_s_NM").Value = gstrUri_Snebik_S_Nm

        ' The twenty tender captions, slots 1 to 20, line up with the TEN_n_KAI and TEN_n_KIN
        ' values set further down. Unlike the TENA captions, this method never blanks them.
        Me.Fields("TEN_1_NM").Value = gstrTen_1_Nm
        Me.Fields("TEN_2_NM").Value = gstrTen_2_Nm
        Me.Fields("TEN_3_NM").Value = gstrTen_3_Nm
        Me.Fields("TEN_4_NM").Value = gstrTen_4_Nm
        Me.Fields("TEN_5_NM").Value = gstrTen_5_Nm
        Me.Fields("TEN_6_NM").Value = gstrTen_6_Nm
        Me.Fields("TEN_7_NM").Value = gstrTen_7_Nm
        Me.Fields("TEN_8_NM").Value = gstrTen_8_Nm
        Me.Fields("TEN_9_NM").Value = gstrTen_9_Nm
        Me.Fields("TEN_10_NM").Value = gstrTen_10_Nm
        Me.Fields("TEN_11_NM").Value = gstrTen_11_Nm
        Me.Fields("TEN_12_NM").Value = gstrTen_12_Nm
        Me.Fields("TEN_13_NM").Value = gstrTen_13_Nm
        Me.Fields("TEN_14_NM").Value = gstrTen_14_Nm
        Me.Fields("TEN_15_NM").Value = gstrTen_15_Nm
        Me.Fields("TEN_16_NM").Value = gstrTen_16_Nm
        Me.Fields("TEN_17_NM").Value = gstrTen_17_Nm
        Me.Fields("TEN_18_NM").Value = gstrTen_18_Nm
        Me.Fields("TEN_19_NM").Value = gstrTen_19_Nm
        Me.Fields("TEN_20_NM").Value = gstrTen_20_Nm
        ' TENA captions are copied for all twenty slots. For slots 2 to 20, the TENA_CYOKA_FLG
        ' check further down may replace the caption with an empty string on the same record.
        Me.Fields("TENA_1_NM").Value = gstrTenA_1_Nm
        Me.Fields("TENA_2_NM").Value = gstrTenA_2_Nm
        Me.Fields("TENA_3_NM").Value = gstrTenA_3_Nm
        Me.Fields("TENA_4_NM").Value = gstrTenA_4_Nm
        Me.Fields("TENA_5_NM").Value = gstrTenA_5_Nm
        Me.Fields("TENA_6_NM").Value = gstrTenA_6_Nm
        Me.Fields("TENA_7_NM").Value = gstrTenA_7_Nm
        Me.Fields("TENA_8_NM").Value = gstrTenA_8_Nm
        Me.Fields("TENA_9_NM").Value = gstrTenA_9_Nm
        Me.Fields("TENA_10_NM").Value = gstrTenA_10_Nm
        Me.Fields("TENA_11_NM").Value = gstrTenA_11_Nm
        Me.Fields("TENA_12_NM").Value = gstrTenA_12_Nm
        Me.Fields("TENA_13_NM").Value = gstrTenA_13_Nm
        Me.Fields("TENA_14_NM").Value = gstrTenA_14_Nm
        Me.Fields("TENA_15_NM").Value = gstrTenA_15_Nm
        Me.Fields("TENA_16_NM").Value = gstrTenA_16_Nm
        Me.Fields("TENA_17_NM").Value = gstrTenA_17_Nm
        Me.Fields("TENA_18_NM").Value = gstrTenA_18_Nm
        Me.Fields("TENA_19_NM").Value = gstrTenA_19_Nm
        Me.Fields("TENA_20_NM").Value = gstrTenA_20_Nm
        ' Deposit captions are copied for slots 1 to 10 only. NYK_11 gets a count and an amount
        ' from the row below, but this method gives it no caption.
        Me.Fields("NYK_1_NM").Value = gstrNyk_1_Nm
        Me.Fields("NYK_2_NM").Value = gstrNyk_2_Nm
        Me.Fields("NYK_3_NM").Value = gstrNyk_3_Nm
        Me.Fields("NYK_4_NM").Value = gstrNyk_4_Nm
        Me.Fields("NYK_5_NM").Value = gstrNyk_5_Nm
        Me.Fields("NYK_6_NM").Value = gstrNyk_6_Nm
        Me.Fields("NYK_7_NM").Value = gstrNyk_7_Nm
        Me.Fields("NYK_8_NM").Value = gstrNyk_8_Nm
        Me.Fields("NYK_9_NM").Value = gstrNyk_9_Nm
        Me.Fields("NYK_10_NM").Value = gstrNyk_10_Nm
        ' Withdrawal captions also cover slots 1 to 10, while SYK values are filled for slots 1 to
        ' 11.
        Me.Fields("SYK_1_NM").Value = gstrSyk_1_Nm
        Me.Fields("SYK_2_NM").Value = gstrSyk_2_Nm
        Me.Fields("SYK_3_NM").Value = gstrSyk_3_Nm
        Me.Fields("SYK_4_NM").Value = gstrSyk_4_Nm
        Me.Fields("SYK_5_NM").Value = gstrSyk_5_Nm
        Me.Fields("SYK_6_NM").Value = gstrSyk_6_Nm
        Me.Fields("SYK_7_NM").Value = gstrSyk_7_Nm
        Me.Fields("SYK_8_NM").Value = gstrSyk_8_Nm
        Me.Fields("SYK_9_NM").Value = gstrSyk_9_Nm
        Me.Fields("SYK_10_NM").Value = gstrSyk_10_Nm

        'Key
        Me.Fields("HEAD_KEY").Value = Format(mRow_Main.Item("TENPO"), "00000") & Format(mRow_Main.Item("REGNO"), "0000")

        '店舗番号
        Me.lblH_TENPO_CD.Visible = True
        '県コード
        If CInt(mRow_Main.Item("TENPO")) = 99999 Then
            ' On the all-stores total row, the code is the literal "99999" rather than a formatted
            ' value. The name is a fixed text instead of a master lookup.
            Me.Fields("H_TENPO_CD").Value = "99999"
            Me.Fields("H_TENPO_NM").Value = "店舗合計"
            ' The unconditional Visible = True set just before the TENPO check turns this label
            ' back on for the next row that is not a total.
            Me.lblH_TENPO_CD.Visible = False
            ' This branch clears only H_REGNO_NM. H_REGNO_CD is not assigned at all, and
            ' lblH_REGNO_CD keeps whatever visibility an earlier record left.
            Me.Fields("H_REGNO_NM").Value = ""
            'Point表示 
            If gintPrint_Point_Lose <> 0 And gintPrint_Point_Valid <> 0 Then
                ' When both point flags are nonzero, both heading pairs are shown. The Point block
                ' further down then puts POINT_LOSE into POINT_HT1 and POINT_VALID into POINT_HT2.
                lblPoint_Ht1.Visible = True
                lblPoint_Ht2.Visible = True
                txtPoint_Ht1.Visible = True
                txtPoint_Ht2.Visible = True
            ElseIf gintPrint_Point_Lose <> 0 And gintPrint_Point_Valid = 0 Or gintPrint_Point_Lose = 0 And gintPrint_Point_Valid <> 0 Then
                ' In VB, And binds tighter than Or, so this ElseIf reads as (lose set and valid
                ' not set) or (lose not set and valid set), which means exactly one flag is set.
                ' Only the first pair is shown, and POINT_HT1 later takes whichever column is
                ' enabled. When both flags are zero, neither branch runs and visibility stays as
                ' it was.
                lblPoint_Ht1.Visible = True
                lblPoint_Ht2.Visible = False
                txtPoint_Ht1.Visible = True
                txtPoint_Ht2.Visible = False
            End If
        Else
            'Script 011
            Me.Fields("H_TENPO_CD").Value = Format(mRow_Main.Item("TENPO"), "####0")
            ' An empty store name falls back to the first text of the message fetched below. If
            ' that fetch returns False, H_TENPO_NM is not assigned in this pass.
            If gFrmプリント範囲.fncTenpo_Nm_Get(mRow_Main.Item("TENPO")) = "" Then

                ' The same number, 87, is passed as both arguments. On True, the text is read from
                ' mstrMsg_1, the same member the register-name fallback uses. When a store name
                ' exists, fncTenpo_Nm_Get runs twice: once for the test and once for the
                ' assignment.
                If gobjCommDB.FncGET_MSG(87, 87) = True Then
                    Me.Fields("H_TENPO_NM").Value = gobjCommDB.mstrMsg_1
                End If

            Else
                'Script 011
                Me.Fields("H_TENPO_NM").Value = gFrmプリント範囲.fncTenpo_Nm_Get(mRow_Main.Item("TENPO"))
            End If


            'レジ番号
            Me.Fields("H_REGNO_CD").Value = Format(mRow_Main.Item("REGNO"), "###0")
            ' The register label is switched on for every store-level row because a REGNO 9999 row
            ' hides it, and that visibility carries over to later records.
            Me.lblH_REGNO_CD.Visible = True

            ' REGNO 9999 marks the store-total row for one store. It gets a fixed name and no
            ' register master lookup.
            If CInt(mRow_Main.Item("REGNO")) = 9999 Then
                ' This hides the label for this record only. The next register row turns it on
                ' again through the assignment just above the REGNO check.
                Me.lblH_REGNO_CD.Visible = False
                Me.Fields("H_REGNO_NM").Value = "店舗合計"
            Else
                ' This repeats the formatting done just before the check, so H_REGNO_CD holds the
                ' same text on both branches. For example, REGNO 12 prints as "12", because "###0"
                ' drops leading zeros, while HEAD_KEY pads it to "0012".
                Me.Fields("H_REGNO_CD").Value = Format(mRow_Main.Item("REGNO"), "###0")

                ' ReDim without Preserve discards any earlier entries and leaves a single cleared
                ' element. The company, store and register fields are then filled as the lookup
                ' key before fncレジ集配信_get is called. On success that call leaves the register name
                ' in .mstrNM.
                ReDim gobjRegmf.mudtREGMF(0)

                ' The key setup and the name read both go through element 0 inside this one With
                ' block, so the name is read from the same element that held the key.
                With gobjRegmf.mudtREGMF(0)
                    '会社№
                    .mintKAISYA = gintIni会社
                    '店№
                    .mintTENPO = mRow_Main.Item("TENPO")
                    'レジ№
                    .mintCD = mRow_Main.Item("REGNO")

                    ' The register lookup runs once for every register row, with nothing kept
                    ' between records. A False result sends H_REGNO_NM to the message fallback
                    ' below.
                    If gobjRegmf.fncレジ集配信_get() = True Then
                        'Script 011
                        Me.Fields("H_REGNO_NM").Value = .mstrNM
                    Else

                        ' Same fallback as for the store name. If no message is returned,
                        ' H_REGNO_NM is not assigned in this pass.
                        If gobjCommDB.FncGET_MSG(87, 87) = True Then
                            ' This uses the same message numbers and member as the store-name
                            ' fallback, so both names show the same text when their lookups come
                            ' back empty.
                            Me.Fields("H_REGNO_NM").Value = gobjCommDB.mstrMsg_1
                        End If

                    End If
                End With
            End If
            ' Control visibility is a property of the report and carries over from one record to
            ' the next. The point headings are therefore switched off explicitly on every store or
            ' register row. Without this, they would stay visible after a total row had been
            ' printed.
            lblPoint_Ht1.Visible = False
            lblPoint_Ht2.Visible = False
            txtPoint_Ht1.Visible = False
            txtPoint_Ht2.Visible = False
        End If

        'Point表示
        lblH40_10.Visible = False '獲得のポイント表示↑
        ' These stay hidden on every record even though PNT_KURI, PNT_ZAN, PNK_KURI and PNK_ZAN
        ' are filled below.
        txtPNT_KURI.Visible = False 'ポイントは前日のポイントを取得する為DBから取れない
        txtPNT_ZAN.Visible = False
        lblH40_15.Visible = False
        txtPNK_KURI.Visible = False
        txtPNK_ZAN.Visible = False

        '売上ﾄｰﾀﾙ 20 --------------------------------------------------------------------------------
        'URI_TOTAL_URI_KAI売上(ﾄｰﾀﾙ)客数 URI_TOTAL_URI_KIN 売上(ﾄｰﾀﾙ)		21 URI_HENPIN_KAI 返品客数 URI_HENPIN_KIN 返品                                      
        Me.Fields("URI_TOTAL_URI_KAI").Value = Format(mRow_Main.Item("URI_TOTAL_URI_KAI"), "###,##0")
        ' "###,###,##0" groups thousands and always prints at least one digit. So 0 shows as "0",
        ' 1234567 shows as "1,234,567", and a negative value gets a leading minus. Values wider
        ' than the mask still print all their digits.
        Me.Fields("URI_TOTAL_URI_KIN").Value = Format(mRow_Main.Item("URI_TOTAL_URI_KIN"), "###,###,##0")
        ' Only the return count is negated for display. The return amount next to it is printed as
        ' stored. Example: a stored count of -3 prints as 3.
        Me.Fields("URI_HENPIN_KAI").Value = Format(CDec(mRow_Main.Item("URI_HENPIN_KAI")) * -1, "###,##0")
        ' URI_J_URI_KIN below adds this stored amount to the sales total, so its stored sign
        ' decides whether returns raise or lower that figure. Only the count beside it is flipped
        ' for display.
        Me.Fields("URI_HENPIN_KIN").Value = Format(mRow_Main.Item("URI_HENPIN_KIN"), "###,###,##0")
        '値引客数金額
        Me.Fields("URI_NEBIK_1_KAI").Value = Format(mRow_Main.Item("URI_NEBIK_1_KAI"), "###,##0")
        ' Each discount slot prints its count with the shorter "###,##0" mask and its amount with
        ' the longer mask. The same raw values are converted again for the discount totals just
        ' after.
        Me.Fields("URI_NEBIK_1_KIN").Value = Format(mRow_Main.Item("URI_NEBIK_1_KIN"), "###,###,##0")
        Me.Fields("URI_NEBIK_2_KAI").Value = Format(mRow_Main.Item("URI_NEBIK_2_KAI"), "###,##0")
        Me.Fields("URI_NEBIK_2_KIN").Value = Format(mRow_Main.Item("URI_NEBIK_2_KIN"), "###,###,##0")
        Me.Fields("URI_NEBIK_3_KAI").Value = Format(mRow_Main.Item("URI_NEBIK_3_KAI"), "###,##0")
        Me.Fields("URI_NEBIK_3_KIN").Value = Format(mRow_Main.Item("URI_NEBIK_3_KIN"), "###,###,##0")
        Me.Fields("URI_NEBIK_4_KAI").Value = Format(mRow_Main.Item("URI_NEBIK_4_KAI"), "###,##0")
        Me.Fields("URI_NEBIK_4_KIN").Value = Format(mRow_Main.Item("URI_NEBIK_4_KIN"), "###,###,##0")
        Me.Fields("URI_NEBIK_S_KAI").Value = Format(mRow_Main.Item("URI_NEBIK_S_KAI"), "###,##0")
        Me.Fields("URI_NEBIK_S_KIN").Value = Format(mRow_Main.Item("URI_NEBIK_S_KIN"), "###,###,##0")
        Me.Fields("URI_SNEBIK_1_KAI").Value = Format(mRow_Main.Item("URI_SNEBIK_1_KAI"), "###,##0")
        Me.Fields("URI_SNEBIK_1_KIN").Value = Format(mRow_Main.Item("URI_SNEBIK_1_KIN"), "###,###,##0")
        Me.Fields("URI_SNEBIK_2_KAI").Value = Format(mRow_Main.Item("URI_SNEBIK_2_KAI"), "###,##0")
        Me.Fields("URI_SNEBIK_2_KIN").Value = Format(mRow_Main.Item("URI_SNEBIK_2_KIN"), "###,###,##0")
        Me.Fields("URI_SNEBIK_3_KAI").Value = Format(mRow_Main.Item("URI_SNEBIK_3_KAI"), "###,##0")
        Me.Fields("URI_SNEBIK_3_KIN").Value = Format(mRow_Main.Item("URI_SNEBIK_3_KIN"), "###,###,##0")
        Me.Fields("URI_SNEBIK_4_KAI").Value = Format(mRow_Main.Item("URI_SNEBIK_4_KAI"), "###,##0")
        Me.Fields("URI_SNEBIK_4_KIN").Value = Format(mRow_Main.Item("URI_SNEBIK_4_KIN"), "###,###,##0")
        Me.Fields("URI_SNEBIK_S_KAI").Value = Format(mRow_Main.Item("URI_SNEBIK_S_KAI"), "###,##0")
        Me.Fields("URI_SNEBIK_S_KIN").Value = Format(mRow_Main.Item("URI_SNEBIK_S_KIN"), "###,###,##0")
        '値引計 URI_NEBIK_KEI
        Dim decSumNebikKAI As Decimal = 0
        ' Both accumulators are Decimal, so adding the ten converted values keeps any fractional
        ' parts exactly.
        Dim decSumNebikKIN As Decimal = 0
        ' The discount total adds both families, URI_NEBIK 1 to 4 plus S and URI_SNEBIK 1 to 4
        ' plus S. CDec throws on DBNull, so every column summed here must be non-null in gdtbMain.
        decSumNebikKAI = CDec(mRow_Main.Item("URI_NEBIK_1_KAI")) + CDec(mRow_Main.Item("URI_NEBIK_2_KAI")) + _
                         CDec(mRow_Main.Item("URI_NEBIK_3_KAI")) + CDec(mRow_Main.Item("URI_NEBIK_4_KAI")) + _
                         CDec(mRow_Main.Item("URI_NEBIK_S_KAI")) + _
                         CDec(mRow_Main.Item("URI_SNEBIK_1_KAI")) + CDec(mRow_Main.Item("URI_SNEBIK_2_KAI")) + _
                         CDec(mRow_Main.Item("URI_SNEBIK_3_KAI")) + CDec(mRow_Main.Item("URI_SNEBIK_4_KAI")) + _
                         CDec(mRow_Main.Item("URI_SNEBIK_S_KAI"))

        ' This is built from the same ten slots as the count total. Example: URI_NEBIK_1_KIN 200
        ' and URI_SNEBIK_2_KIN 300, with all others 0, print URI_NEBIK_SUM_KIN as "500".
        decSumNebikKIN = CDec(mRow_Main.Item("URI_NEBIK_1_KIN")) + CDec(mRow_Main.Item("URI_NEBIK_2_KIN")) + _
                         CDec(mRow_Main.Item("URI_NEBIK_3_KIN")) + CDec(mRow_Main.Item("URI_NEBIK_4_KIN")) + _
                         CDec(mRow_Main.Item("URI_NEBIK_S_KIN")) + _
                         CDec(mRow_Main.Item("URI_SNEBIK_1_KIN")) + CDec(mRow_Main.Item("URI_SNEBIK_2_KIN")) + _
                         CDec(mRow_Main.Item("URI_SNEBIK_3_KIN")) + CDec(mRow_Main.Item("URI_SNEBIK_4_KIN")) + _
                         CDec(mRow_Main.Item("URI_SNEBIK_S_KIN"))

        ' The totals use the same count and amount masks as the individual slots, so a negative
        ' sum prints with a leading minus.
        Me.Fields("URI_NEBIK_SUM_KAI").Value = Format(decSumNebikKAI, "###,##0")
        Me.Fields("URI_NEBIK_SUM_KIN").Value = Format(decSumNebikKIN, "###,###,##0")
        'J_売上金額()
        Me.Fields("URI_J_URI_KIN").Value = Format(CDec(mRow_Main.Item("URI_TOTAL_URI_KIN")) + CDec(mRow_Main.Item("URI_HENPIN_KIN")), "###,###,##0")
        ' This VAT amount is also subtracted in the net figure URI_SUM_KIN below. URI_J_URI_KIN,
        ' just above, does not subtract it.
        Me.Fields("URI_VAT_KIN").Value = Format(mRow_Main.Item("URI_VAT_KIN"), "###,###,##0")
        '課税売上，課税額
        Me.Fields("VAT_T_TAXABLE_TAX_1").Value = Format(mRow_Main.Item("VAT_T_TAXABLE_TAX_1"), "###,###,##0")
        ' The per-rate tax amounts are printed as stored. Nothing here checks that they add up to
        ' URI_VAT_KIN.
        Me.Fields("VAT_T_TAXABLE_TAX_2").Value = Format(mRow_Main.Item("VAT_T_TAXABLE_TAX_2"), "###,###,##0")
        '消費税率
        Me.Fields("VAT_T_TAX_RATE_1").Value = "消費税 " & gintTaxRate1 & "%"
        ' The rate label is built by string concatenation with the integer global. For example,
        ' gintTaxRate2 = 8 yields the fixed prefix followed by "8%". This method does no
        ' arithmetic with the rates.
        Me.Fields("VAT_T_TAX_RATE_2").Value = "消費税 " & gintTaxRate2 & "%"
        '課税売上高
        Me.Fields("VAT_T_TAXABLE_URI_1").Value = Format(mRow_Main.Item("VAT_T_TAXABLE_URI_1"), "###,###,##0")
        ' The _URI and _URIS columns for each rate are printed side by side as stored, with no
        ' check between them.
        Me.Fields("VAT_T_TAXABLE_URI_2").Value = Format(mRow_Main.Item("VAT_T_TAXABLE_URI_2"), "###,###,##0")
        Me.Fields("VAT_T_TAXABLE_URIS_1").Value = Format(mRow_Main.Item("VAT_T_TAXABLE_URIS_1"), "###,###,##0")
        Me.Fields("VAT_T_TAXABLE_URIS_2").Value = Format(mRow_Main.Item("VAT_T_TAXABLE_URIS_2"), "###,###,##0")
        '売上額計計算
        Dim decsumUri As Decimal = 0
        ' Net sales before tax is total plus returns minus VAT. Example: total 110,000, returns 0
        ' and VAT 10,000 give 100,000.
        decsumUri = (CDec(mRow_Main.Item("URI_TOTAL_URI_KIN")) + CDec(mRow_Main.Item("URI_HENPIN_KIN"))) - CDec(mRow_Main.Item("URI_VAT_KIN"))
        ' This uses the same amount mask as the other figures, so a negative net result prints
        ' with a leading minus.
        Me.Fields("URI_SUM_KIN").Value = Format(decsumUri, "###,###,##0")
        '売上分類
        Me.Fields("TEN_1_KAI").Value = Format(mRow_Main.Item("TEN_1_KAI"), "###,##0")
        ' The TEN_n_KIN amounts printed here are read again at the end for PNK_USE when
        ' gintPoint_Tender picks a slot from 1 to 10.
        Me.Fields("TEN_1_KIN").Value = Format(mRow_Main.Item("TEN_1_KIN"), "###,###,##0")
        Me.Fields("TEN_2_KAI").Value = Format(mRow_Main.Item("TEN_2_KAI"), "###,##0")
        Me.Fields("TEN_2_KIN").Value = Format(mRow_Main.Item("TEN_2_KIN"), "###,###,##0")
        Me.Fields("TEN_3_KAI").Value = Format(mRow_Main.Item("TEN_3_KAI"), "###,##0")
        Me.Fields("TEN_3_KIN").Value = Format(mRow_Main.Item("TEN_3_KIN"), "###,###,##0")
        Me.Fields("TEN_4_KAI").Value = Format(mRow_Main.Item("TEN_4_KAI"), "###,##0")
        Me.Fields("TEN_4_KIN").Value = Format(mRow_Main.Item("TEN_4_KIN"), "###,###,##0")
        Me.Fields("TEN_5_KAI").Value = Format(mRow_Main.Item("TEN_5_KAI"), "###,##0")
        Me.Fields("TEN_5_KIN").Value = Format(mRow_Main.Item("TEN_5_KIN"), "###,###,##0")
        Me.Fields("TEN_6_KAI").Value = Format(mRow_Main.Item("TEN_6_KAI"), "###,##0")
        Me.Fields("TEN_6_KIN").Value = Format(mRow_Main.Item("TEN_6_KIN"), "###,###,##0")
        Me.Fields("TEN_7_KAI").Value = Format(mRow_Main.Item("TEN_7_KAI"), "###,##0")
        Me.Fields("TEN_7_KIN").Value = Format(mRow_Main.Item("TEN_7_KIN"), "###,###,##0")
        Me.Fields("TEN_8_KAI").Value = Format(mRow_Main.Item("TEN_8_KAI"), "###,##0")
        Me.Fields("TEN_8_KIN").Value = Format(mRow_Main.Item("TEN_8_KIN"), "###,###,##0")
        Me.Fields("TEN_9_KAI").Value = Format(mRow_Main.Item("TEN_9_KAI"), "###,##0")
        Me.Fields("TEN_9_KIN").Value = Format(mRow_Main.Item("TEN_9_KIN"), "###,###,##0")
        Me.Fields("TEN_10_KAI").Value = Format(mRow_Main.Item("TEN_10_KAI"), "###,##0")
        Me.Fields("TEN_10_KIN").Value = Format(mRow_Main.Item("TEN_10_KIN"), "###,###,##0")
        Me.Fields("TEN_11_KAI").Value = Format(mRow_Main.Item("TEN_11_KAI"), "###,##0")
        Me.Fields("TEN_11_KIN").Value = Format(mRow_Main.Item("TEN_11_KIN"), "###,###,##0")
        Me.Fields("TEN_12_KAI").Value = Format(mRow_Main.Item("TEN_12_KAI"), "###,##0")
        Me.Fields("TEN_12_KIN").Value = Format(mRow_Main.Item("TEN_12_KIN"), "###,###,##0")
        Me.Fields("TEN_13_KAI").Value = Format(mRow_Main.Item("TEN_13_KAI"), "###,##0")
        Me.Fields("TEN_13_KIN").Value = Format(mRow_Main.Item("TEN_13_KIN"), "###,###,##0")
        Me.Fields("TEN_14_KAI").Value = Format(mRow_Main.Item("TEN_14_KAI"), "###,##0")
        Me.Fields("TEN_14_KIN").Value = Format(mRow_Main.Item("TEN_14_KIN"), "###,###,##0")
        Me.Fields("TEN_15_KAI").Value = Format(mRow_Main.Item("TEN_15_KAI"), "###,##0")
        Me.Fields("TEN_15_KIN").Value = Format(mRow_Main.Item("TEN_15_KIN"), "###,###,##0")
        Me.Fields("TEN_16_KAI").Value = Format(mRow_Main.Item("TEN_16_KAI"), "###,##0")
        Me.Fields("TEN_16_KIN").Value = Format(mRow_Main.Item("TEN_16_KIN"), "###,###,##0")
        Me.Fields("TEN_17_KAI").Value = Format(mRow_Main.Item("TEN_17_KAI"), "###,##0")
        Me.Fields("TEN_17_KIN").Value = Format(mRow_Main.Item("TEN_17_KIN"), "###,###,##0")
        Me.Fields("TEN_18_KAI").Value = Format(mRow_Main.Item("TEN_18_KAI"), "###,##0")
        Me.Fields("TEN_18_KIN").Value = Format(mRow_Main.Item("TEN_18_KIN"), "###,###,##0")
        Me.Fields("TEN_19_KAI").Value = Format(mRow_Main.Item("TEN_19_KAI"), "###,##0")
        Me.Fields("TEN_19_KIN").Value = Format(mRow_Main.Item("TEN_19_KIN"), "###,###,##0")
        Me.Fields("TEN_20_KAI").Value = Format(mRow_Main.Item("TEN_20_KAI"), "###,##0")
        Me.Fields("TEN_20_KIN").Value = Format(mRow_Main.Item("TEN_20_KIN"), "###,###,##0")
        '売上額計計算
        Dim decsumten_kai As Decimal = 0
        ' These use the same Decimal approach as the discount totals. Both variables are reused
        ' later for the TENA sums.
        Dim decsumten_kin As Decimal = 0
        ' The count and amount totals cover all twenty tender slots, 1 to 20, including slots
        ' whose names may be empty.
        decsumten_kai = CDec(mRow_Main.Item("TEN_1_KAI")) + CDec(mRow_Main.Item("TEN_2_KAI")) + _
                        CDec(mRow_Main.Item("TEN_3_KAI")) + CDec(mRow_Main.Item("TEN_4_KAI")) + _
                        CDec(mRow_Main.Item("TEN_5_KAI")) + CDec(mRow_Main.Item("TEN_6_KAI")) + _
                        CDec(mRow_Main.Item("TEN_7_KAI")) + CDec(mRow_Main.Item("TEN_8_KAI")) + _
                        CDec(mRow_Main.Item("TEN_9_KAI")) + CDec(mRow_Main.Item("TEN_10_KAI")) + _
                        CDec(mRow_Main.Item("TEN_11_KAI")) + CDec(mRow_Main.Item("TEN_12_KAI")) + _
                        CDec(mRow_Main.Item("TEN_13_KAI")) + CDec(mRow_Main.Item("TEN_14_KAI")) + _
                        CDec(mRow_Main.Item("TEN_15_KAI")) + CDec(mRow_Main.Item("TEN_16_KAI")) + _
                        CDec(mRow_Main.Item("TEN_17_KAI")) + CDec(mRow_Main.Item("TEN_18_KAI")) + _
                        CDec(mRow_Main.Item("TEN_19_KAI")) + CDec(mRow_Main.Item("TEN_20_KAI"))

        ' Example: TEN_1_KIN 50,000 and TEN_2_KIN 20,000, with the rest 0, print TEN_SUM_KIN as
        ' "70,000".
        decsumten_kin = CDec(mRow_Main.Item("TEN_1_KIN")) + CDec(mRow_Main.Item("TEN_2_KIN")) + _
                        CDec(mRow_Main.Item("TEN_3_KIN")) + CDec(mRow_Main.Item("TEN_4_KIN")) + _
                        CDec(mRow_Main.Item("TEN_5_KIN")) + CDec(mRow_Main.Item("TEN_6_KIN")) + _
                        CDec(mRow_Main.Item("TEN_7_KIN")) + CDec(mRow_Main.Item("TEN_8_KIN")) + _
                        CDec(mRow_Main.Item("TEN_9_KIN")) + CDec(mRow_Main.Item("TEN_10_KIN")) + _
                        CDec(mRow_Main.Item("TEN_11_KIN")) + CDec(mRow_Main.Item("TEN_12_KIN")) + _
                        CDec(mRow_Main.Item("TEN_13_KIN")) + CDec(mRow_Main.Item("TEN_14_KIN")) + _
                        CDec(mRow_Main.Item("TEN_15_KIN")) + CDec(mRow_Main.Item("TEN_16_KIN")) + _
                        CDec(mRow_Main.Item("TEN_17_KIN")) + CDec(mRow_Main.Item("TEN_18_KIN")) + _
                        CDec(mRow_Main.Item("TEN_19_KIN")) + CDec(mRow_Main.Item("TEN_20_KIN"))
        ' The tender totals print with the usual count and amount masks.
        Me.Fields("TEN_SUM_KAI").Value = Format(decsumten_kai, "###,##0")
        Me.Fields("TEN_SUM_KIN").Value = Format(decsumten_kin, "###,###,##0")
        '売上集計 23
        '本体調整
        Me.Fields("TENA_1_KAI").Value = 0
        ' Slot 1 gets the integer 0 rather than a masked string, and its stored TENA_1 columns are
        ' never read in this method.
        Me.Fields("TENA_1_KIN").Value = 0
        '2
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_2")) = 0 Then
            ' Blanking the name here overrides the label copied from gstrTenA_n_Nm near the top.
            ' That copy must stay earlier in this method, or the label would reappear for a slot
            ' whose flag is zero.
            Me.Fields("TENA_2_NM").Value = ""
            ' An empty string is written rather than "0", so a disabled slot shows nothing in any
            ' of its three fields.
            Me.Fields("TENA_2_KAI").Value = ""
            Me.Fields("TENA_2_KIN").Value = ""
        Else
            ' With a nonzero flag, the caption copied at the top stays, and the stored count and
            ' amount print with the usual masks. CInt on the flag throws on DBNull, so every
            ' TENA_CYOKA_FLG column must be non-null.
            Me.Fields("TENA_2_KAI").Value = Format(mRow_Main.Item("TENA_2_KAI"), "###,##0")
            Me.Fields("TENA_2_KIN").Value = Format(mRow_Main.Item("TENA_2_KIN"), "###,###,##0")
        End If
        '3
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_3")) = 0 Then
            ' Slots 3 to 20 repeat the slot 2 pattern, each with its own flag column. Each flag is
            ' checked on its own, so disabled and enabled slots can alternate on one record.
            Me.Fields("TENA_3_NM").Value = ""
            Me.Fields("TENA_3_KAI").Value = ""
            Me.Fields("TENA_3_KIN").Value = ""
        Else
            Me.Fields("TENA_3_KAI").Value = Format(mRow_Main.Item("TENA_3_KAI"), "###,##0")
            Me.Fields("TENA_3_KIN").Value = Format(mRow_Main.Item("TENA_3_KIN"), "###,###,##0")
        End If
        '4
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_4")) = 0 Then
            Me.Fields("TENA_4_NM").Value = ""
            Me.Fields("TENA_4_KAI").Value = ""
            Me.Fields("TENA_4_KIN").Value = ""
        Else
            Me.Fields("TENA_4_KAI").Value = Format(mRow_Main.Item("TENA_4_KAI"), "###,##0")
            Me.Fields("TENA_4_KIN").Value = Format(mRow_Main.Item("TENA_4_KIN"), "###,###,##0")
        End If
        '5
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_5")) = 0 Then
            Me.Fields("TENA_5_NM").Value = ""
            Me.Fields("TENA_5_KAI").Value = ""
            Me.Fields("TENA_5_KIN").Value = ""
        Else
            Me.Fields("TENA_5_KAI").Value = Format(mRow_Main.Item("TENA_5_KAI"), "###,##0")
            Me.Fields("TENA_5_KIN").Value = Format(mRow_Main.Item("TENA_5_KIN"), "###,###,##0")
        End If
        '6
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_6")) = 0 Then
            Me.Fields("TENA_6_NM").Value = ""
            Me.Fields("TENA_6_KAI").Value = ""
            Me.Fields("TENA_6_KIN").Value = ""
        Else
            Me.Fields("TENA_6_KAI").Value = Format(mRow_Main.Item("TENA_6_KAI"), "###,##0")
            Me.Fields("TENA_6_KIN").Value = Format(mRow_Main.Item("TENA_6_KIN"), "###,###,##0")
        End If
        '7
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_7")) = 0 Then
            Me.Fields("TENA_7_NM").Value = ""
            Me.Fields("TENA_7_KAI").Value = ""
            Me.Fields("TENA_7_KIN").Value = ""
        Else
            Me.Fields("TENA_7_KAI").Value = Format(mRow_Main.Item("TENA_7_KAI"), "###,##0")
            Me.Fields("TENA_7_KIN").Value = Format(mRow_Main.Item("TENA_7_KIN"), "###,###,##0")
        End If
        '8
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_8")) = 0 Then
            Me.Fields("TENA_8_NM").Value = ""
            Me.Fields("TENA_8_KAI").Value = ""
            Me.Fields("TENA_8_KIN").Value = ""
        Else
            Me.Fields("TENA_8_KAI").Value = Format(mRow_Main.Item("TENA_8_KAI"), "###,##0")
            Me.Fields("TENA_8_KIN").Value = Format(mRow_Main.Item("TENA_8_KIN"), "###,###,##0")
        End If
        '9
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_9")) = 0 Then
            Me.Fields("TENA_9_NM").Value = ""
            Me.Fields("TENA_9_KAI").Value = ""
            Me.Fields("TENA_9_KIN").Value = ""
        Else
            Me.Fields("TENA_9_KAI").Value = Format(mRow_Main.Item("TENA_9_KAI"), "###,##0")
            Me.Fields("TENA_9_KIN").Value = Format(mRow_Main.Item("TENA_9_KIN"), "###,###,##0")
        End If
        '10
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_10")) = 0 Then
            Me.Fields("TENA_10_NM").Value = ""
            Me.Fields("TENA_10_KAI").Value = ""
            Me.Fields("TENA_10_KIN").Value = ""
        Else
            Me.Fields("TENA_10_KAI").Value = Format(mRow_Main.Item("TENA_10_KAI"), "###,##0")
            Me.Fields("TENA_10_KIN").Value = Format(mRow_Main.Item("TENA_10_KIN"), "###,###,##0")
        End If
        '11
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_11")) = 0 Then
            Me.Fields("TENA_11_NM").Value = ""
            Me.Fields("TENA_11_KAI").Value = ""
            Me.Fields("TENA_11_KIN").Value = ""
        Else
            Me.Fields("TENA_11_KAI").Value = Format(mRow_Main.Item("TENA_11_KAI"), "###,##0")
            Me.Fields("TENA_11_KIN").Value = Format(mRow_Main.Item("TENA_11_KIN"), "###,###,##0")
        End If
        '12
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_12")) = 0 Then
            Me.Fields("TENA_12_NM").Value = ""
            Me.Fields("TENA_12_KAI").Value = ""
            Me.Fields("TENA_12_KIN").Value = ""
        Else
            Me.Fields("TENA_12_KAI").Value = Format(mRow_Main.Item("TENA_12_KAI"), "###,##0")
            Me.Fields("TENA_12_KIN").Value = Format(mRow_Main.Item("TENA_12_KIN"), "###,###,##0")
        End If
        '13
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_13")) = 0 Then
            Me.Fields("TENA_13_NM").Value = ""
            Me.Fields("TENA_13_KAI").Value = ""
            Me.Fields("TENA_13_KIN").Value = ""
        Else
            Me.Fields("TENA_13_KAI").Value = Format(mRow_Main.Item("TENA_13_KAI"), "###,##0")
            Me.Fields("TENA_13_KIN").Value = Format(mRow_Main.Item("TENA_13_KIN"), "###,###,##0")
        End If
        '14
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_14")) = 0 Then
            Me.Fields("TENA_14_NM").Value = ""
            Me.Fields("TENA_14_KAI").Value = ""
            Me.Fields("TENA_14_KIN").Value = ""
        Else
            Me.Fields("TENA_14_KAI").Value = Format(mRow_Main.Item("TENA_14_KAI"), "###,##0")
            Me.Fields("TENA_14_KIN").Value = Format(mRow_Main.Item("TENA_14_KIN"), "###,###,##0")
        End If
        '15
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_15")) = 0 Then
            Me.Fields("TENA_15_NM").Value = ""
            Me.Fields("TENA_15_KAI").Value = ""
            Me.Fields("TENA_15_KIN").Value = ""
        Else
            Me.Fields("TENA_15_KAI").Value = Format(mRow_Main.Item("TENA_15_KAI"), "###,##0")
            Me.Fields("TENA_15_KIN").Value = Format(mRow_Main.Item("TENA_15_KIN"), "###,###,##0")
        End If
        '16
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_16")) = 0 Then
            Me.Fields("TENA_16_NM").Value = ""
            Me.Fields("TENA_16_KAI").Value = ""
            Me.Fields("TENA_16_KIN").Value = ""
        Else
            Me.Fields("TENA_16_KAI").Value = Format(mRow_Main.Item("TENA_16_KAI"), "###,##0")
            Me.Fields("TENA_16_KIN").Value = Format(mRow_Main.Item("TENA_16_KIN"), "###,###,##0")
        End If
        '17
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_17")) = 0 Then
            Me.Fields("TENA_17_NM").Value = ""
            Me.Fields("TENA_17_KAI").Value = ""
            Me.Fields("TENA_17_KIN").Value = ""
        Else
            Me.Fields("TENA_17_KAI").Value = Format(mRow_Main.Item("TENA_17_KAI"), "###,##0")
            Me.Fields("TENA_17_KIN").Value = Format(mRow_Main.Item("TENA_17_KIN"), "###,###,##0")
        End If
        '18
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_18")) = 0 Then
            Me.Fields("TENA_18_NM").Value = ""
            Me.Fields("TENA_18_KAI").Value = ""
            Me.Fields("TENA_18_KIN").Value = ""
        Else
            Me.Fields("TENA_18_KAI").Value = Format(mRow_Main.Item("TENA_18_KAI"), "###,##0")
            Me.Fields("TENA_18_KIN").Value = Format(mRow_Main.Item("TENA_18_KIN"), "###,###,##0")
        End If
        '19
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_19")) = 0 Then
            Me.Fields("TENA_19_NM").Value = ""
            Me.Fields("TENA_19_KAI").Value = ""
            Me.Fields("TENA_19_KIN").Value = ""
        Else
            Me.Fields("TENA_19_KAI").Value = Format(mRow_Main.Item("TENA_19_KAI"), "###,##0")
            Me.Fields("TENA_19_KIN").Value = Format(mRow_Main.Item("TENA_19_KIN"), "###,###,##0")
        End If
        '20
        If CInt(mRow_Main.Item("TENA_CYOKA_FLG_20")) = 0 Then
            Me.Fields("TENA_20_NM").Value = ""
            Me.Fields("TENA_20_KAI").Value = ""
            Me.Fields("TENA_20_KIN").Value = ""
        Else
            Me.Fields("TENA_20_KAI").Value = Format(mRow_Main.Item("TENA_20_KAI"), "###,##0")
            Me.Fields("TENA_20_KIN").Value = Format(mRow_Main.Item("TENA_20_KIN"), "###,###,##0")
        End If
        '調整金
        Me.Fields("TENA_CYOSEI_KIN").Value = Format(mRow_Main.Item("TENA_CYOSEI_KIN"), "###,###,##0")
        '売上額計計算
        decsumten_kai = 0
        ' The next statements assign fresh sums rather than add to these, so the TEN totals held
        ' in these variables are fully replaced.
        decsumten_kin = 0
        ' The sum starts at slot 2 because slot 1 is always printed as 0. It adds every slot from
        ' 2 to 20 whatever its TENA_CYOKA_FLG, so amounts in slots blanked above still count in
        ' TENA_SUM. Example: slots 2 and 3 hold 500 and 300 and slot 3's flag is 0. Only 500 is
        ' printed on its row, but TENA_SUM_KIN shows 800.
        decsumten_kai = CDec(mRow_Main.Item("TENA_2_KAI")) + CDec(mRow_Main.Item("TENA_3_KAI")) + _
                        CDec(mRow_Main.Item("TENA_4_KAI")) + CDec(mRow_Main.Item("TENA_5_KAI")) + _
                        CDec(mRow_Main.Item("TENA_6_KAI")) + CDec(mRow_Main.Item("TENA_7_KAI")) + _
                        CDec(mRow_Main.Item("TENA_8_KAI")) + CDec(mRow_Main.Item("TENA_9_KAI")) + _
                        CDec(mRow_Main.Item("TENA_10_KAI")) + CDec(mRow_Main.Item("TENA_11_KAI")) + _
                        CDec(mRow_Main.Item("TENA_12_KAI")) + CDec(mRow_Main.Item("TENA_13_KAI")) + _
                        CDec(mRow_Main.Item("TENA_14_KAI")) + CDec(mRow_Main.Item("TENA_15_KAI")) + _
                        CDec(mRow_Main.Item("TENA_16_KAI")) + CDec(mRow_Main.Item("TENA_17_KAI")) + _
                        CDec(mRow_Main.Item("TENA_18_KAI")) + CDec(mRow_Main.Item("TENA_19_KAI")) + _
                        CDec(mRow_Main.Item("TENA_20_KAI"))

        decsumten_kin = CDec(mRow_Main.Item("TENA_2_KIN")) + CDec(mRow_Main.Item("TENA_3_KIN")) + _
                        CDec(mRow_Main.Item("TENA_4_KIN")) + CDec(mRow_Main.Item("TENA_5_KIN")) + _
                        CDec(mRow_Main.Item("TENA_6_KIN")) + CDec(mRow_Main.Item("TENA_7_KIN")) + _
                        CDec(mRow_Main.Item("TENA_8_KIN")) + CDec(mRow_Main.Item("TENA_9_KIN")) + _
                        CDec(mRow_Main.Item("TENA_10_KIN")) + CDec(mRow_Main.Item("TENA_11_KIN")) + _
                        CDec(mRow_Main.Item("TENA_12_KIN")) + CDec(mRow_Main.Item("TENA_13_KIN")) + _
                        CDec(mRow_Main.Item("TENA_14_KIN")) + CDec(mRow_Main.Item("TENA_15_KIN")) + _
                        CDec(mRow_Main.Item("TENA_16_KIN")) + CDec(mRow_Main.Item("TENA_17_KIN")) + _
                        CDec(mRow_Main.Item("TENA_18_KIN")) + CDec(mRow_Main.Item("TENA_19_KIN")) + _
                        CDec(mRow_Main.Item("TENA_20_KIN"))
        ' TENA_SUM prints even when every slot from 2 to 20 is blanked, so a nonzero total can
        ' appear beside an empty list.
        Me.Fields("TENA_SUM_KAI").Value = Format(decsumten_kai, "###,##0")
        Me.Fields("TENA_SUM_KIN").Value = Format(decsumten_kin, "###,###,##0")
        '前日残()
        Me.Fields("ZAI_S_KAI").Value = Format(mRow_Main.Item("ZAI_S_KAI"), "###,###,##0")
        '獲得金額
        Me.Fields("ZAI_J_KIN").Value = Format(mRow_Main.Item("ZAI_J_KIN"), "###,###,##0")
        '返品
        Me.Fields("ZAI_K_KIN").Value = Format(mRow_Main.Item("ZAI_K_KIN"), "###,###,##0")
        'Fﾘｰﾀﾞｰレジロス
        Me.Fields("ZAI_KF_KIN").Value = Format(mRow_Main.Item("ZAI_KF_KIN"), "###,###,##0")
        '30
        If gintDkubn30 = 1 Then
            ' These two controls are only ever switched on here. When gintDkubn30 is not 1, their
            ' visibility is left as an earlier record or the layout set it, and ZAI_30_KIN is not
            ' assigned on this record.
            Me.lblDkubn30.Visible = True
            Me.txtDkubn30.Visible = True
            ' "#,##0" groups digits the same way as the longer masks. For example, 12345 prints as
            ' "12,345".
            Me.Fields("ZAI_30_KIN").Value = Format(mRow_Main.Item("ZAI_30_KIN"), "#,##0")
        End If
        '釣機291
        Me.Fields("ZAI_291_KIN").Value = Format(mRow_Main.Item("ZAI_291_KIN"), "#,##0")
        'マイナス売上
        Me.Fields("MAEUKE_KIN").Value = Format(mRow_Main.Item("MAEUKE_KIN"), "###,###,##0")

        '売上集計「」 25
        '入金
        Me.Fields("NYK_1_KAI").Value = Format(mRow_Main.Item("NYK_1_KAI"), "###,##0")
        ' Deposit slots 1 to 11 all print values here. Slot 11's controls may be hidden near the
        ' end of this method.
        Me.Fields("NYK_1_KIN").Value = Format(mRow_Main.Item("NYK_1_KIN"), "###,###,##0")
        Me.Fields("NYK_2_KAI").Value = Format(mRow_Main.Item("NYK_2_KAI"), "###,##0")
        Me.Fields("NYK_2_KIN").Value = Format(mRow_Main.Item("NYK_2_KIN"), "###,###,##0")
        Me.Fields("NYK_3_KAI").Value = Format(mRow_Main.Item("NYK_3_KAI"), "###,##0")
        Me.Fields("NYK_3_KIN").Value = Format(mRow_Main.Item("NYK_3_KIN"), "###,###,##0")
        Me.Fields("NYK_4_KAI").Value = Format(mRow_Main.Item("NYK_4_KAI"), "###,##0")
        Me.Fields("NYK_4_KIN").Value = Format(mRow_Main.Item("NYK_4_KIN"), "###,###,##0")
        Me.Fields("NYK_5_KAI").Value = Format(mRow_Main.Item("NYK_5_KAI"), "###,##0")
        Me.Fields("NYK_5_KIN").Value = Format(mRow_Main.Item("NYK_5_KIN"), "###,###,##0")
        Me.Fields("NYK_6_KAI").Value = Format(mRow_Main.Item("NYK_6_KAI"), "###,##0")
        Me.Fields("NYK_6_KIN").Value = Format(mRow_Main.Item("NYK_6_KIN"), "###,###,##0")
        Me.Fields("NYK_7_KAI").Value = Format(mRow_Main.Item("NYK_7_KAI"), "###,##0")
        Me.Fields("NYK_7_KIN").Value = Format(mRow_Main.Item("NYK_7_KIN"), "###,###,##0")
        Me.Fields("NYK_8_KAI").Value = Format(mRow_Main.Item("NYK_8_KAI"), "###,##0")
        Me.Fields("NYK_8_KIN").Value = Format(mRow_Main.Item("NYK_8_KIN"), "###,###,##0")
        Me.Fields("NYK_9_KAI").Value = Format(mRow_Main.Item("NYK_9_KAI"), "###,##0")
        Me.Fields("NYK_9_KIN").Value = Format(mRow_Main.Item("NYK_9_KIN"), "###,###,##0")
        Me.Fields("NYK_10_KAI").Value = Format(mRow_Main.Item("NYK_10_KAI"), "###,##0")
        Me.Fields("NYK_10_KIN").Value = Format(mRow_Main.Item("NYK_10_KIN"), "###,###,##0")
        Me.Fields("NYK_11_KAI").Value = Format(mRow_Main.Item("NYK_11_KAI"), "###,##0")
        Me.Fields("NYK_11_KIN").Value = Format(mRow_Main.Item("NYK_11_KIN"), "###,###,##0")
        '売上額計計算
        Dim decsum_kai As Decimal = 0
        Dim decsum_kin As Decimal = 0
        ' The count and amount totals include slot 11. Slot 11's controls are hidden further down
        ' when gintSyukei = 0, but its values still enter NYK_SUM.
        decsum_kai = CDec(mRow_Main.Item("NYK_1_KAI")) + CDec(mRow_Main.Item("NYK_2_KAI")) + CDec(mRow_Main.Item("NYK_3_KAI")) + _
                     CDec(mRow_Main.Item("NYK_4_KAI")) + CDec(mRow_Main.Item("NYK_5_KAI")) + CDec(mRow_Main.Item("NYK_6_KAI")) + _
                     CDec(mRow_Main.Item("NYK_7_KAI")) + CDec(mRow_Main.Item("NYK_8_KAI")) + CDec(mRow_Main.Item("NYK_9_KAI")) + _
                     CDec(mRow_Main.Item("NYK_10_KAI")) + CDec(mRow_Main.Item("NYK_11_KAI"))

        ' Example: NYK_1_KIN 10,000 and NYK_11_KIN 2,000, with the rest 0, print NYK_SUM_KIN as
        ' "12,000", whether or not slot 11 is visible.
        decsum_kin = CDec(mRow_Main.Item("NYK_1_KIN")) + CDec(mRow_Main.Item("NYK_2_KIN")) + CDec(mRow_Main.Item("NYK_3_KIN")) + _
                     CDec(mRow_Main.Item("NYK_4_KIN")) + CDec(mRow_Main.Item("NYK_5_KIN")) + CDec(mRow_Main.Item("NYK_6_KIN")) + _
                     CDec(mRow_Main.Item("NYK_7_KIN")) + CDec(mRow_Main.Item("NYK_8_KIN")) + CDec(mRow_Main.Item("NYK_9_KIN")) + _
                     CDec(mRow_Main.Item("NYK_10_KIN")) + CDec(mRow_Main.Item("NYK_11_KIN"))

        ' The deposit totals use the same count and amount masks as the slots.
        Me.Fields("NYK_SUM_KAI").Value = Format(decsum_kai, "###,##0")
        Me.Fields("NYK_SUM_KIN").Value = Format(decsum_kin, "###,###,##0")

        '出金 26
        Me.Fields("SYK_1_KAI").Value = Format(mRow_Main.Item("SYK_1_KAI"), "###,##0")
        ' Withdrawal slots mirror the deposit slots, 1 to 11, with the same masks.
        Me.Fields("SYK_1_KIN").Value = Format(mRow_Main.Item("SYK_1_KIN"), "###,###,##0")
        Me.Fields("SYK_2_KAI").Value = Format(mRow_Main.Item("SYK_2_KAI"), "###,##0")
        Me.Fields("SYK_2_KIN").Value = Format(mRow_Main.Item("SYK_2_KIN"), "###,###,##0")
        Me.Fields("SYK_3_KAI").Value = Format(mRow_Main.Item("SYK_3_KAI"), "###,##0")
        Me.Fields("SYK_3_KIN").Value = Format(mRow_Main.Item("SYK_3_KIN"), "###,###,##0")
        Me.Fields("SYK_4_KAI").Value = Format(mRow_Main.Item("SYK_4_KAI"), "###,##0")
        Me.Fields("SYK_4_KIN").Value = Format(mRow_Main.Item("SYK_4_KIN"), "###,###,##0")
        Me.Fields("SYK_5_KAI").Value = Format(mRow_Main.Item("SYK_5_KAI"), "###,##0")
        Me.Fields("SYK_5_KIN").Value = Format(mRow_Main.Item("SYK_5_KIN"), "###,###,##0")
        Me.Fields("SYK_6_KAI").Value = Format(mRow_Main.Item("SYK_6_KAI"), "###,##0")
        Me.Fields("SYK_6_KIN").Value = Format(mRow_Main.Item("SYK_6_KIN"), "###,###,##0")
        Me.Fields("SYK_7_KAI").Value = Format(mRow_Main.Item("SYK_7_KAI"), "###,##0")
        Me.Fields("SYK_7_KIN").Value = Format(mRow_Main.Item("SYK_7_KIN"), "###,###,##0")
        Me.Fields("SYK_8_KAI").Value = Format(mRow_Main.Item("SYK_8_KAI"), "###,##0")
        Me.Fields("SYK_8_KIN").Value = Format(mRow_Main.Item("SYK_8_KIN"), "###,###,##0")
        Me.Fields("SYK_9_KAI").Value = Format(mRow_Main.Item("SYK_9_KAI"), "###,##0")
        Me.Fields("SYK_9_KIN").Value = Format(mRow_Main.Item("SYK_9_KIN"), "###,###,##0")
        Me.Fields("SYK_10_KAI").Value = Format(mRow_Main.Item("SYK_10_KAI"), "###,##0")
        Me.Fields("SYK_10_KIN").Value = Format(mRow_Main.Item("SYK_10_KIN"), "###,###,##0")
        Me.Fields("SYK_11_KAI").Value = Format(mRow_Main.Item("SYK_11_KAI"), "###,##0")
        Me.Fields("SYK_11_KIN").Value = Format(mRow_Main.Item("SYK_11_KIN"), "###,###,##0")
        '売上額計計算
        decsum_kai = 0
        ' decsum_kai and decsum_kin still hold the deposit sums at this point. The assignments
        ' below replace those values entirely.
        decsum_kin = 0
        ' As with deposits, slot 11 is always part of SYK_SUM, even when its own line is hidden.
        decsum_kai = CDec(mRow_Main.Item("SYK_1_KAI")) + CDec(mRow_Main.Item("SYK_2_KAI")) + CDec(mRow_Main.Item("SYK_3_KAI")) + _
                     CDec(mRow_Main.Item("SYK_4_KAI")) + CDec(mRow_Main.Item("SYK_5_KAI")) + CDec(mRow_Main.Item("SYK_6_KAI")) + _
                     CDec(mRow_Main.Item("SYK_7_KAI")) + CDec(mRow_Main.Item("SYK_8_KAI")) + CDec(mRow_Main.Item("SYK_9_KAI")) + _
                     CDec(mRow_Main.Item("SYK_10_KAI")) + CDec(mRow_Main.Item("SYK_11_KAI"))

        ' Example: SYK_3_KIN 800 and SYK_11_KIN 200, with the others 0, print SYK_SUM_KIN as
        ' "1,000".
        decsum_kin = CDec(mRow_Main.Item("SYK_1_KIN")) + CDec(mRow_Main.Item("SYK_2_KIN")) + CDec(mRow_Main.Item("SYK_3_KIN")) + _
                     CDec(mRow_Main.Item("SYK_4_KIN")) + CDec(mRow_Main.Item("SYK_5_KIN")) + CDec(mRow_Main.Item("SYK_6_KIN")) + _
                     CDec(mRow_Main.Item("SYK_7_KIN")) + CDec(mRow_Main.Item("SYK_8_KIN")) + CDec(mRow_Main.Item("SYK_9_KIN")) + _
                     CDec(mRow_Main.Item("SYK_10_KIN")) + CDec(mRow_Main.Item("SYK_11_KIN"))
        Me.Fields("SYK_SUM_KAI").Value = Format(decsum_kai, "###,##0")
        Me.Fields("SYK_SUM_KIN").Value = Format(decsum_kin, "###,###,##0")

        '課税売上額()
        '課税売上額
        Me.Fields("VAT_T_TAXABLE_URI").Value = Format(mRow_Main.Item("VAT_T_TAXABLE_URI"), "###,###,##0")
        '課税売上額
        Me.Fields("VAT_T_TAXABLE_TAX").Value = Format(mRow_Main.Item("VAT_T_TAXABLE_TAX"), "###,###,##0")
        '課税売上額
        Me.Fields("VAT_T_TAXABLE_URIS").Value = Format(mRow_Main.Item("VAT_T_TAXABLE_URIS"), "###,###,##0")

        '非課税売上額
        '非課税売上額
        Me.Fields("VAT_N_TAXABLE_URI").Value = Format(mRow_Main.Item("VAT_N_TAXABLE_URI"), "###,###,##0")
        '非課税売上額
        Me.Fields("VAT_N_TAXABLE_TAX").Value = Format(mRow_Main.Item("VAT_N_TAXABLE_TAX"), "###,###,##0")
        '非課税売上額
        Me.Fields("VAT_N_TAXABLE_URIS").Value = Format(mRow_Main.Item("VAT_N_TAXABLE_URIS"), "###,###,##0")

        ' The three combined totals are kept as Decimal, so the taxable and non-taxable parts add
        ' exactly before formatting.
        Dim decTaxableUri As Decimal = 0
        Dim decTaxableTax As Decimal = 0
        Dim decTaxableUriS As Decimal = 0
        ' Each combined total is taxable plus non-taxable. Example: a taxable URI of 80,000 and a
        ' non-taxable URI of 20,000 print 100,000.
        decTaxableUri = CDec(mRow_Main.Item("VAT_T_TAXABLE_URI")) + CDec(mRow_Main.Item("VAT_N_TAXABLE_URI"))
        ' Tax is combined the same way, and any stored VAT_N_TAXABLE_TAX value is added as it
        ' stands.
        decTaxableTax = CDec(mRow_Main.Item("VAT_T_TAXABLE_TAX")) + CDec(mRow_Main.Item("VAT_N_TAXABLE_TAX"))
        ' Example: taxable URIS 88,000 and non-taxable URIS 20,000 print VAT_SUM_TAXABLE_URIS as
        ' "108,000".
        decTaxableUriS = CDec(mRow_Main.Item("VAT_T_TAXABLE_URIS")) + CDec(mRow_Main.Item("VAT_N_TAXABLE_URIS"))

        '売上()
        '売上額
        Me.Fields("VAT_SUM_TAXABLE_URI").Value = Format(decTaxableUri, "###,###,##0")
        '消費税額
        Me.Fields("VAT_SUM_TAXABLE_TAX").Value = Format(decTaxableTax, "###,###,##0")
        '売上額（税込）
        Me.Fields("VAT_SUM_TAXABLE_URIS").Value = Format(decTaxableUriS, "###,###,##0")
        '人客売上集計
        Me.Fields("PDC_URI").Value = Format(mRow_Main.Item("PDC_URI"), "###,###,##0")
        ' The PDC figures come in three sets: unsuffixed, 0 and 1. Each set is printed as stored
        ' and then used for its own averages below.
        Me.Fields("PDC_URI0").Value = Format(mRow_Main.Item("PDC_URI0"), "###,###,##0")
        Me.Fields("PDC_URI1").Value = Format(mRow_Main.Item("PDC_URI1"), "###,###,##0")

        Me.Fields("PDC_KOSU").Value = Format(mRow_Main.Item("PDC_KOSU"), "###,###,##0")
        Me.Fields("PDC_KOSU0").Value = Format(mRow_Main.Item("PDC_KOSU0"), "###,###,##0")
        Me.Fields("PDC_KOSU1").Value = Format(mRow_Main.Item("PDC_KOSU1"), "###,###,##0")

        Me.Fields("PDC_KYAKU").Value = Format(mRow_Main.Item("PDC_KYAKU"), "###,###,##0")
        Me.Fields("PDC_KYAKU0").Value = Format(mRow_Main.Item("PDC_KYAKU0"), "###,###,##0")
        Me.Fields("PDC_KYAKU1").Value = Format(mRow_Main.Item("PDC_KYAKU1"), "###,###,##0")
        '客単価、点単価
        '客単価
        If CDec(mRow_Main.Item("PDC_URI")) = 0 Or _
           CDec(mRow_Main.Item("PDC_KYAKU")) = 0 Then
            ' A zero result is printed through the same mask, so it shows as "0" rather than an
            ' empty field.
            Me.Fields("PDC_K_TANKA").Value = Format(0, "##,###,##0")
        Else
            ' Fix truncates toward zero after the Decimal division, so the fraction is dropped,
            ' not rounded. Example: PDC_URI 10,000 and PDC_KYAKU 3 give 3333.33..., which prints
            ' as "3,333". Or does not short-circuit, so both conversions in the test always run.
            Me.Fields("PDC_K_TANKA").Value = Format(Fix(CDec(mRow_Main.Item("PDC_URI")) / CDec(mRow_Main.Item("PDC_KYAKU"))), "##,###,##0")
        End If

        ' Same zero guard and truncation, applied to the 0 set of columns.
        If CDec(mRow_Main.Item("PDC_URI0")) = 0 Or _
           CDec(mRow_Main.Item("PDC_KYAKU0")) = 0 Then
            Me.Fields("PDC_K_TANKA0").Value = Format(0, "##,###,##0")
        Else
            ' Example: PDC_URI0 500 and PDC_KYAKU0 7 give 71.42..., which prints as "71".
            Me.Fields("PDC_K_TANKA0").Value = Format(Fix(CDec(mRow_Main.Item("PDC_URI0")) / CDec(mRow_Main.Item("PDC_KYAKU0"))), "##,###,##0")
        End If

        ' Same zero guard and truncation, applied to the 1 set of columns.
        If CDec(mRow_Main.Item("PDC_URI1")) = 0 Or _
           CDec(mRow_Main.Item("PDC_KYAKU1")) = 0 Then
            Me.Fields("PDC_K_TANKA1").Value = Format(0, "##,###,##0")
        Else
            Me.Fields("PDC_K_TANKA1").Value = Format(Fix(CDec(mRow_Main.Item("PDC_URI1")) / CDec(mRow_Main.Item("PDC_KYAKU1"))), "##,###,##0")
        End If
        '点単価()
        If CDec(mRow_Main.Item("PDC_URI")) = 0 Or _
           CDec(mRow_Main.Item("PDC_KOSU")) = 0 Then
            ' This is the same zero guard with PDC_KOSU as the divisor. Either a zero sales figure
            ' or a zero item count prints "0".
            Me.Fields("PDC_A_TANKA").Value = Format(0, "##,###,##0")
        Else
            ' Example: PDC_URI 10,000 over PDC_KOSU 40 gives exactly 250, which prints as "250". A
            ' negative quotient such as -7.5 truncates to -7.
            Me.Fields("PDC_A_TANKA").Value = Format(Fix(CDec(mRow_Main.Item("PDC_URI")) / CDec(mRow_Main.Item("PDC_KOSU"))), "##,###,##0")
        End If

        If CDec(mRow_Main.Item("PDC_URI0")) = 0 Or _
           CDec(mRow_Main.Item("PDC_KOSU0")) = 0 Then
            Me.Fields("PDC_A_TANKA0").Value = Format(0, "##,###,##0")
        Else
            Me.Fields("PDC_A_TANKA0").Value = Format(Fix(CDec(mRow_Main.Item("PDC_URI0")) / CDec(mRow_Main.Item("PDC_KOSU0"))), "##,###,##0")
        End If

        If CDec(mRow_Main.Item("PDC_URI1")) = 0 Or _
           CDec(mRow_Main.Item("PDC_KOSU1")) = 0 Then
            Me.Fields("PDC_A_TANKA1").Value = Format(0, "##,###,##0")
        Else
            ' This is the last of the six averages. All six use the "##,###,##0" mask, which
            ' groups digits like the other amount masks.
            Me.Fields("PDC_A_TANKA1").Value = Format(Fix(CDec(mRow_Main.Item("PDC_URI1")) / CDec(mRow_Main.Item("PDC_KOSU1"))), "##,###,##0")
        End If
        '40
        Me.Fields("PNT_KURI").Value = Format(mRow_Main.Item("PNT_KURI"), "#,##0") 'ﾌｫｰﾏｯﾄ8
        ' PNT_KURI and PNT_ZAN use "#,##0", while these three use the longer mask. Both give the
        ' same thousands grouping, so 1234 prints as "1,234" either way.
        Me.Fields("PNT_ADD").Value = Format(mRow_Main.Item("PNT_ADD"), "###,###,##0")
        Me.Fields("PNT_ADJUSTMENT").Value = Format(mRow_Main.Item("PNT_ADJUSTMENT"), "###,###,##0")
        Me.Fields("PNT_RETURN").Value = Format(mRow_Main.Item("PNT_RETURN"), "###,###,##0")
        Me.Fields("PNT_ZAN").Value = Format(mRow_Main.Item("PNT_ZAN"), "#,##0")
        '金券
        Me.Fields("PNK_KURI").Value = Format(mRow_Main.Item("PNK_KURI"), "#,##0")
        ' The amount is negated for display. CInt rounds half to even and throws OverflowException
        ' for values outside the Int32 range.
        Me.Fields("PNK_ADD").Value = Format(CInt(mRow_Main.Item("PNK_ADD")) * -1, "#,##0")

        'Point
        If gintPrint_Point_Lose <> 0 And gintPrint_Point_Valid <> 0 Then
            ' The column choice follows the same two flags that set the heading visibility on the
            ' all-stores total row, so the text boxes shown there line up with the values written
            ' here.
            Me.Fields("POINT_HT1").Value = Format(mRow_Main.Item("POINT_LOSE"), "###,###,##0")
            Me.Fields("POINT_HT2").Value = Format(mRow_Main.Item("POINT_VALID"), "###,###,##0")
        ElseIf gintPrint_Point_Lose <> 0 And gintPrint_Point_Valid = 0 Then
            ' Only POINT_HT1 is assigned here, and POINT_HT2 keeps its earlier value. On the total
            ' row, the single-flag branch near the top hides POINT_HT2's text box.
            Me.Fields("POINT_HT1").Value = Format(mRow_Main.Item("POINT_LOSE"), "###,###,##0")
        ElseIf gintPrint_Point_Lose = 0 And gintPrint_Point_Valid <> 0 Then
            ' The valid column goes into the first slot, so POINT_HT1 holds either the lose column
            ' or the valid column, depending on which flag is set.
            Me.Fields("POINT_HT1").Value = Format(mRow_Main.Item("POINT_VALID"), "###,###,##0")
        Else
            ' Both fields get the integer 0 rather than a masked string.
            Me.Fields("POINT_HT1").Value = 0
            Me.Fields("POINT_HT2").Value = 0
        End If

        'Point Tender()
        Select Case gintPoint_Tender
            ' gintPoint_Tender picks which tender slot's amount is reported as PNK_USE. Example:
            ' gintPoint_Tender = 3 and TEN_3_KIN 1,500 print PNK_USE as "1,500".
            Case 1
                Me.Fields("PNK_USE").Value = Format(mRow_Main.Item("TEN_1_KIN"), "#,##0")
            Case 2
                Me.Fields("PNK_USE").Value = Format(mRow_Main.Item("TEN_2_KIN"), "#,##0")
            Case 3
                Me.Fields("PNK_USE").Value = Format(mRow_Main.Item("TEN_3_KIN"), "#,##0")
            Case 4
                Me.Fields("PNK_USE").Value = Format(mRow_Main.Item("TEN_4_KIN"), "#,##0")
            Case 5
                Me.Fields("PNK_USE").Value = Format(mRow_Main.Item("TEN_5_KIN"), "#,##0")
            Case 6
                Me.Fields("PNK_USE").Value = Format(mRow_Main.Item("TEN_6_KIN"), "#,##0")
            Case 7
                Me.Fields("PNK_USE").Value = Format(mRow_Main.Item("TEN_7_KIN"), "#,##0")
            Case 8
                Me.Fields("PNK_USE").Value = Format(mRow_Main.Item("TEN_8_KIN"), "#,##0")
            Case 9
                Me.Fields("PNK_USE").Value = Format(mRow_Main.Item("TEN_9_KIN"), "#,##0")
            Case 10
                Me.Fields("PNK_USE").Value = Format(mRow_Main.Item("TEN_10_KIN"), "#,##0")
            ' Any value outside 1 to 10, including tender slots 11 to 20, gives the literal text
            ' "0".
            Case Else
                Me.Fields("PNK_USE").Value = "0"
        End Select

        Me.Fields("PNK_ZAN").Value = Format(mRow_Main.Item("PNK_ZAN"), "#,##0")

        '回数
        If gintIni取消中止 = 1 Then
            ' The cancel and void fields are filled only when gintIni取消中止 is 1. Otherwise none of
            ' the eight is assigned on this record.
            Me.Fields("CANCEL1_KAI").Value = Format(mRow_Main.Item("CANCEL1_KAI"), "#,##0")
            Me.Fields("CANCEL1_KIN").Value = Format(mRow_Main.Item("CANCEL1_KIN"), "#,##0")
            Me.Fields("CANCEL2_KAI").Value = Format(mRow_Main.Item("CANCEL2_KAI"), "#,##0")
            Me.Fields("CANCEL2_KIN").Value = Format(mRow_Main.Item("CANCEL2_KIN"), "#,##0")
            Me.Fields("VOID1_KAI").Value = Format(mRow_Main.Item("VOID1_KAI"), "#,##0")
            Me.Fields("VOID1_KIN").Value = Format(mRow_Main.Item("VOID1_KIN"), "#,##0")
            Me.Fields("VOID2_KAI").Value = Format(mRow_Main.Item("VOID2_KAI"), "#,##0")
            Me.Fields("VOID2_KIN").Value = Format(mRow_Main.Item("VOID2_KIN"), "#,##0")

        End If

        '免税        売上集計「」 25
        If gintTaxFree = 1 Then
            ' The tax-free count, TAI and amount columns are filled only when gintTaxFree is 1.
            ' Otherwise these fields are not assigned on this record.
            Me.Fields("MEN_KAI").Value = Format(mRow_Main.Item("MEN_KAI"), "#,##0")
            Me.Fields("MEN_TAI").Value = Format(mRow_Main.Item("MEN_TAI"), "#,##0")
            Me.Fields("MEN_KIN").Value = Format(mRow_Main.Item("MEN_KIN"), "#,##0")

            ' The per-tender breakdown is filled only when tax-free output itself is on and
            ' gintTaxFreeVal2 is positive.
            If gintTaxFreeVal2 > 0 Then
                'gintTaxFreeVal2：使用する場合は1 未使用は0
                Me.Fields("MEN_KAI_TEN1").Value = Format(mRow_Main.Item("MEN_KAI_TEN1"), "#,##0")
                Me.Fields("MEN_TAI_TEN1").Value = Format(mRow_Main.Item("MEN_TAI_TEN1"), "#,##0")
                Me.Fields("MEN_KIN_TEN1").Value = Format(mRow_Main.Item("MEN_KIN_TEN1"), "#,##0")

                Me.Fields("MEN_KAI_TENX").Value = Format(mRow_Main.Item("MEN_KAI_TENX"), "#,##0")
                Me.Fields("MEN_TAI_TENX").Value = Format(mRow_Main.Item("MEN_TAI_TENX"), "#,##0")
                ' The TENX columns are printed as stored. Nothing here checks them against the
                ' TEN1 set or the overall MEN figures.
                Me.Fields("MEN_KIN_TENX").Value = Format(mRow_Main.Item("MEN_KIN_TENX"), "#,##0")
            End If
        End If

        'その他売上現金
        decOtherTender_Turi = 0

        ' decOtherTender_Turi is declared outside this method and reset to 0 on every record. When
        ' gintOtherTender_Genkin is not 1, it therefore stays 0 instead of keeping the previous
        ' row's sum.
        If gintOtherTender_Genkin = 1 Then
            ' The sum covers slots 2 to 20 and leaves out TEN_1_TURI. The result goes only into
            ' decOtherTender_Turi, and no field in this method reads it.
            decOtherTender_Turi = CDec(mRow_Main.Item("TEN_2_TURI")) + CDec(mRow_Main.Item("TEN_3_TURI")) + CDec(mRow_Main.Item("TEN_4_TURI")) + _
                                  CDec(mRow_Main.Item("TEN_5_TURI")) + CDec(mRow_Main.Item("TEN_6_TURI")) + CDec(mRow_Main.Item("TEN_7_TURI")) + _
                                  CDec(mRow_Main.Item("TEN_8_TURI")) + CDec(mRow_Main.Item("TEN_9_TURI")) + CDec(mRow_Main.Item("TEN_10_TURI")) + _
                                  CDec(mRow_Main.Item("TEN_11_TURI")) + CDec(mRow_Main.Item("TEN_12_TURI")) + CDec(mRow_Main.Item("TEN_13_TURI")) + _
                                  CDec(mRow_Main.Item("TEN_14_TURI")) + CDec(mRow_Main.Item("TEN_15_TURI")) + CDec(mRow_Main.Item("TEN_16_TURI")) + _
                                  CDec(mRow_Main.Item("TEN_17_TURI")) + CDec(mRow_Main.Item("TEN_18_TURI")) + CDec(mRow_Main.Item("TEN_19_TURI")) + _
                                  CDec(mRow_Main.Item("TEN_20_TURI"))

        End If

        ' This figure comes from TENO_1_KIN, a different column from TEN_1_KIN used above.
        Me.Fields("ZAI_G_KIN").Value = Format((CDec(mRow_Main.Item("TENO_1_KIN"))), "###,###,##0")

        ' mintI is advanced only after every field for this row is filled. mRow_Main still refers
        ' to the row just read, so the index can move without affecting this record.
        mintI = mintI + 1


        ' Slot 11 of deposits and withdrawals is hidden when gintSyukei = 0. Otherwise its
        ' visibility is left as it is.
        If gintSyukei = 0 Then
            ' Once hidden, these controls stay hidden for all later records, because nothing in
            ' this method turns them back on.
            Me.txtNYK_11_NM.Visible = False
            Me.txtNYK_11_KAI.Visible = False
            Me.txtNYK_11_KIN.Visible = False
            Me.txtSYK_11_NM.Visible = False
            Me.txtSYK_11_KAI.Visible = False
            Me.txtSYK_11_KIN.Visible = False
        End If
        '*** プログレスバー
        gcntFP.mcntFPintPbar(1) = mintI
        ' The value stored just above is mintI after the increment, one past the row just printed.
        ' If mintI started at 0, it equals 1 after the first row. cntsubFP_Disp is then called
        ' with 6 on every printed record.
        gcntFP.cntsubFP_Disp(6)

        ' EOF False makes the report print the fields just set and call this handler again for the
        ' next row.
        eArgs.EOF = False
    End Sub 'RptH2162MTE_Out_FetchData

End Class
