Imports Xunit
Imports H2162MTE

''' <summary>F5 表示, F6 即印字, F7 ＰＤＦ, F8 ＣＳＶ — from the screen's inputs to the output.</summary>
Public Class ReportTests
    ''' <summary>
    ''' xUnit builds a new instance of the test class for every test, so SeedData runs again before
    ''' each test.
    ''' </summary>
    Public Sub New()
        SeedData()
    End Sub

    <Fact>
    Public Sub F5SumsRegistersStoresAndAllStoresIntoOnePagePerRow()
        Run(Sub(frm)
                SetDaily(frm)
                Dim intPages As Integer = PressKey(frm, 5)
                ' (1,1) (1,2) (1,9999) (2,1) (2,3) (2,9999) (99999,9999)
                Assert.Equal(7, gdtbMain.Rows.Count)
                ' The F5 page count has to match the row count, one page per register, store-total
                ' or all-stores row.
                Assert.Equal(7, intPages)
                ' Register 1 of store 1 holds two sales for 3300. The store-1 total row (register
                ' 9999) at 3850, with three sales in the CSV test, leaves one sale of 550 for
                ' register 2.
                Assert.Equal({2D, 3300D}, {CDec(Row(1, 1)("URI_TOTAL_URI_KAI")), CDec(Row(1, 1)("URI_TOTAL_URI_KIN"))})
                Assert.Equal(3850D, CDec(Row(1, 9999)("URI_TOTAL_URI_KIN")))
                ' Store 99999 with register 9999 is the all-stores row: five sales for 8150, with
                ' 650 of tax.
                Assert.Equal({5D, 8150D, 650D}, {CDec(Row(99999, 9999)("URI_TOTAL_URI_KAI")), CDec(Row(99999, 9999)("URI_TOTAL_URI_KIN")), CDec(Row(99999, 9999)("URI_VAT_KIN"))})
                Assert.Equal(4400D, CDec(Row(99999, 9999)("TEN_1_KIN")))
                ' the monthly period takes the older sale of 2026/12/14 as well; only store totals asked for
                frm.rbn2_3.Checked = True
                frm.chk1_1.Checked = False
                frm.chk1_3.Checked = False
                PressKey(frm, 5)
                Assert.Equal(2, gdtbMain.Rows.Count)
                Assert.Equal(3850D + 9999D, CDec(Row(1, 9999)("URI_TOTAL_URI_KIN")))
            End Sub)
    End Sub

    <Fact>
    Public Sub ValidPointsAreTheBalanceOfTheConfiguredCompany()
        ' company 1's balance is newer; company 2's latest balance date is 2026/12/14
        Sql("INSERT INTO URTZT (KAISYA,S_DATE,TENPO,REGNO,DENP,KUBN,DKUBN,DATA1,DATA2,DATA3) VALUES (2,20261215,1,1,1,1,0,1,1,500)",
            "INSERT INTO KMF_POINT_HIST (KAISYA,S_DATE,KUBN,POINT_VALID) VALUES (1,20261215,2,111),(2,20261214,2,222),(2,20261214,2,3)")
        Run(Sub(frm)
                SetDaily(frm)
                Invoke(MainForm(), "subプリント実行処理")
                Assert.Equal(500D, CDec(Row(99999, 9999)("URI_TOTAL_URI_KIN")))
                ' 225 is 222 plus 3: both of company 2's balances on its latest date, 2026/12/14,
                ' are added. Company 1's 111 is left out even though its date is newer. The 500 is
                ' the single URTZT sale inserted for company 2.
                Assert.Equal(225D, CDec(Row(99999, 9999)("POINT_VALID")))
            End Sub, 2)
    End Sub

    <Fact>
    Public Sub F5WithoutCheckBoxOrWithABadRangeShowsMessage17()
        Run(Sub(frm)
                SetDaily(frm)
                frm.chk1_1.Checked = False
                frm.chk1_2.Checked = False
                frm.chk1_3.Checked = False
                gdtbMain.Clear()
                ' Here, as in the F6 test, -1 means no report form was left open: with no check
                ' box set, F5 stops with the message before any report is made.
                Assert.Equal(-1, PressKey(frm, 5))
                Assert.Equal("入力内容に誤りがあります。範囲と集計区分を確認してください。", frm.CntFP.mcntFPstrMsg)
                frm.chk1_1.Checked = True
                frm.txt店舗From.Text = "9"
                frm.txt店舗To.Text = "1"
                ' The message is cleared first, so the check below proves that the From 9 / To 1
                ' range set it again.
                frm.CntFP.mcntFPstrMsg = ""
                Assert.Equal(-1, PressKey(frm, 5))
                Assert.StartsWith("入力内容に誤り", frm.CntFP.mcntFPstrMsg)
            End Sub)
    End Sub

    <Fact>
    Public Sub F6PrintsOnePagePerRowToThePrinterSpool()
        Dim strDir As String = GrapeCity.ActiveReports.Document.SectionDocument.SpoolFolder("PRN-T")
        ' The spool folder is emptied first, so the seven PNG files counted after Run are the
        ' pages of this print only.
        If IO.Directory.Exists(strDir) Then IO.Directory.Delete(strDir, True)
        Run(Sub(frm)
                SetDaily(frm)
                gstrPrinterNm = "PRN-T"
                ' the report form closes itself once printed: none is left open after 5 s for the helper to close
                Assert.Equal(-1, PressKey(frm, 6, 5000))
                Assert.Equal("印刷が終了しました。", frm.CntFP.mcntFPstrMsg)
            End Sub)
        Assert.Equal(7, IO.Directory.GetFiles(strDir, "*.png").Length)
    End Sub

    <Fact>
    Public Sub PdfIsWrittenWithOnePagePerRow()
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "h2162mte_test.pdf")
        IO.File.Delete(strFile)
        Run(Sub(frm)
                SetDaily(frm)
                Invoke(MainForm(), "subプリント実行処理")
                gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"
                ' The name is passed without an extension. The assertion after printing shows that
                ' the filter's upper-case .PDF is appended, which is why the file opened at the
                ' end ends in .PDF.
                gobjCommDB.psbCSV_Write_Select(strFile.Replace(".pdf", ""))
                Assert.Equal(0, gobjCommDB.mintCSV_Write_Status)
                gintPrintType = 3
                Assert.Equal(-1, RunReport(Sub() Call New mFrmRptPrint().ShowDialog(), 5000))
                Assert.Equal(strFile.Replace(".pdf", ".PDF"), gobjCommDB.mstrCSV_Write_File_Name)
            End Sub)
        ' PdfSharp opens the file in Import mode only to count its pages: seven, as with F5.
        Dim pdf = PdfSharp.Pdf.IO.PdfReader.Open(strFile.Replace(".pdf", ".PDF"), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
        Assert.Equal(7, pdf.PageCount)
    End Sub

    <Fact>
    Public Sub CsvHasTitleColumnsAndOneLinePerRow()
        Dim lines As String() = WriteCsv()
        Assert.Equal("会計売上詳細表Ｃ(日次)(H2162MTE)", lines(0))
        Assert.StartsWith("店舗,店舗名称,ﾚｼﾞ番号,ﾚｼﾞ名称,純売上＿総売上＿回数,純売上＿総売上＿金額,", lines(2))
        Dim rows = lines.Skip(3).Select(Function(l) l.Split(","c)).ToList()
        Assert.Equal(7, rows.Count)
        Assert.Equal({"1", "本店", "1", "本店レジ1", "2", "3300"}, rows(0).Take(6))
        ' The store-total row shows register 9999 with the name 店舗合計. Store 2's register 3 has no
        ' name, so it is shown as 未登録.
        Assert.Equal({"1", "本店", "9999", "店舗合計", "3", "3850"}, rows(2).Take(6))
        Assert.Equal({"2", "駅前店", "3", "未登録"}, rows(4).Take(4))
        ' The all-stores row leaves the store code empty and uses 店舗合計 and 全店合計 as its names.
        Assert.Equal({"", "店舗合計", "9999", "全店合計", "5", "8150"}, rows(6).Take(6))
    End Sub

    <Fact>
    Public Sub CsvOptionalColumnsFollowTheirFlagsInTitleAndRows()
        ' 取消中止, 売掛入金, 免税, both point flags (SNAME 999) and two tax rates (SYSTM), each with a journal entry
        Sql("INSERT INTO SNAME (KAISYA,MAIN,SUB,VALUE1) VALUES (1,999,47,1),(1,999,232,1),(1,999,319,1),(1,999,5,1),(1,999,6,1)",
            "UPDATE SYSTM SET MULTI_TAX = 1",
            "INSERT INTO KMF_POINT_HIST (KAISYA,S_DATE,KUBN,POINT_LOSE) VALUES (1,20261215,1,30)",
            "INSERT INTO URTZT (KAISYA,S_DATE,TENPO,REGNO,DENP,KUBN,DKUBN,DATA1,DATA2,DATA3,DATA5,DATA9) VALUES " &
            "(1,20261215,1,1,8,91,0,1,0,700,0,0),(1,20261215,1,1,1,1,82,1,0,1100,0,100),(1,20261215,1,2,3,1,101,0,2,500,50,0)")
        Dim lines As String()
        Try
            lines = WriteCsv()
        Finally
            ' MULTI_TAX is set back in Finally, so the two-rate setting does not reach other tests
            ' even when WriteCsv throws.
            Sql("UPDATE SYSTM SET MULTI_TAX = 0")
        End Try
        Dim titles As String() = lines(2).Split(","c)
        Dim rows = lines.Skip(3).Select(Function(l) l.Split(","c)).ToList()
        ' Every row has as many cells as the title line, so each flag adds its column to the
        ' titles and the rows alike.
        Assert.All(rows, Sub(r) Assert.Equal(titles.Length, r.Length))
        ' cell finds a column by its title, so these checks hold wherever the optional columns
        ' fall.
        Dim cell = Function(intRow As Integer, strTitle As String) rows(intRow)(Array.IndexOf(titles, strTitle))
        ' Row 0 is store 1 register 1: the 700 comes from the KUBN 91 entry, and the count of 1
        ' with 1100 comes from the DKUBN 82 entry.
        Assert.Equal("700", cell(0, "中止(売上)_金額"))
        Assert.Equal({"1", "1100"}, {cell(0, "免税取引回数"), cell(0, "免税金額")})
        ' Row 1 is store 1 register 2. Its 500 carries 50 of tax at the second rate, so 税込金額２ is
        ' 500 + 50 = 550 and nothing falls on the first rate.
        Assert.Equal({"50", "500", "550", "0"}, {cell(1, "消費税額２"), cell(1, "税抜金額２"), cell(1, "税込金額２"), cell(1, "消費税額１")})
        ' Row 6 is the all-stores row, where company 1's 30 lapsed points appear.
        Assert.Equal("30", cell(6, "ポイント_失効ポイント"))
    End Sub

    ''' <summary>Sums the seeded day and writes the CSV through the program's head and item methods.</summary>
    Private Function WriteCsv() As String()
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "h2162mte_test.csv")
        Run(Sub(frm)
                SetDaily(frm)
                Dim main As mFrmH2162MTE = MainForm()
                Invoke(main, "subプリント実行処理")
                gobjCommDB.mstrCSV_Write_Filter_Chk = ".csv"
                gobjCommDB.psbCSV_Write_Select(strFile)
                Assert.True(CBool(Invoke(main, "fncCSV_Write_Head")))
                Assert.True(CBool(Invoke(main, "fncCSV_Write_Item")))
            End Sub)
        ' The file is read as Shift_JIS, so the Japanese titles compare equal only if the CSV was
        ' written in that encoding.
        Return IO.File.ReadAllLines(strFile, System.Text.Encoding.GetEncoding("Shift_JIS"))
    End Function
End Class
