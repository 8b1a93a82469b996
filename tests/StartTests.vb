Imports Xunit
Imports H2162MTE

''' <summary>Start, Shift+F5 設定, Shift+F1 担当者, F3 中止, F1 終了 — run from the program's own Main.</summary>
Public Class StartTests
    <Fact>
    Public Sub StartWritesTheDefinitionAndReadsItBack()
        ' The definition file is removed so the start must write a new one, whose existence is
        ' checked after Run.
        IO.File.Delete(DefFile)
        Run(Sub(frm)
                Assert.Equal("会計売上詳細表Ｃ", frm.CntHP.mcntHP_NAME(0))
                Assert.Equal("H2162MTE", frm.CntHP.mcntHP_NAME(1))
                Assert.True(frm.rbn2_1.Checked)
                Assert.True(frm.txt店舗From.Visible AndAlso frm.txtレジTo.Visible AndAlso Not frm.txt日付To.Visible)
            End Sub)
        Assert.True(IO.File.Exists(DefFile))
        ' a definition without a default period: the start's argument picks it (none that is a number: 期間指定)
        Dim sjis = System.Text.Encoding.GetEncoding("Shift_JIS")
        IO.File.WriteAllText(DefFile, IO.File.ReadAllText(DefFile, sjis).Replace(",2,060,040,日 次", ",1,060,040,日 次").Replace("<Xmlプリンター />", "<Xmlプリンター>PRN-A</Xmlプリンター>"), sjis)
        Try
            Run(Sub(frm)
                    Assert.True(frm.rbn2_6.Checked)
                    ' Index 11 of the header shows the printer, here the PRN-A written into
                    ' Xmlプリンター above.
                    Assert.Equal("PRN-A", frm.CntHP.mcntHP_NAME(11))
                    ' Clearing button 6's flag first lets the check below show that command 3, run
                    ' through subCommand_処理, sets button 3's flag.
                    frm.gudtラジオボックス項目Data(2).mblnchkNm6_Chk = False
                    gudtCommandData(1).mstrConnand = "3"
                    Invoke(MainForm(), "subCommand_処理")
                    Assert.True(frm.gudtラジオボックス項目Data(2).mblnchkNm3_Chk)
                End Sub)
        Finally
            ' The file is deleted in Finally so the edited definition never reaches another test.
            IO.File.Delete(DefFile)
        End Try
    End Sub

    <Fact>
    Public Sub StaffChangeIsSavedOnExitAndShownOnTheNextStart()
        Dim strSaved As String = Nothing
        Run(Sub(frm)
                Assert.False(frm.fnc担当者_Set("4a"))
                ' A staff code containing a letter is refused; 42 is accepted and shown padded to
                ' five digits.
                Assert.True(frm.fnc担当者_Set("42"))
                Assert.Equal("00042", frm.CntHP.mcntHP_NAME(8))
                ' The INI file is read when the main form closes, and the assertion after Run
                ' shows the code had already been saved by then.
                AddHandler MainForm().FormClosed, Sub() strSaved = IO.File.ReadAllText(IniFile)
                frm.subFkey_Press(1)
            End Sub)
        Assert.Contains("<Xml担当者>00042</Xml担当者>", strSaved)
    End Sub

    <Fact>
    Public Sub F3RestoresTheInputs()
        Run(Sub(frm)
                frm.txt店舗From.Text = "5"
                frm.txtレジTo.Text = "x"
                frm.chk1_2.Checked = False
                frm.rbn2_3.Checked = True
                ' With these inputs fncChk_Range returns False and sets mblnERR_On. F3 must then
                ' restore 0 and 9999, the check box and rbn2_1, and clear the flag.
                Assert.True(frm.fncChk_Range() = False AndAlso frm.mblnERR_On)
                frm.subFkey_Press(3)
                Assert.Equal({"0", "9999"}, {frm.txt店舗From.Text, frm.txtレジTo.Text})
                Assert.True(frm.chk1_2.Checked AndAlso frm.rbn2_1.Checked AndAlso Not frm.mblnERR_On)
            End Sub)
    End Sub

    <Fact>
    Public Sub PrinterChosenInTheSettingDialogIsReadByTheNextStart()
        Try
            Run(Sub(frm)
                    ' Cancel must leave the printer unset, while OK saves PRN-B into the
                    ' definition that the second Run reads at start.
                    ChoosePrinter(frm, "PRN-C", DialogResult.Cancel)
                    Assert.True(String.IsNullOrEmpty(gstrPrinterNm))
                    ChoosePrinter(frm, "PRN-B", DialogResult.OK)
                End Sub)
            Run(Sub(frm)
                    Assert.Equal("PRN-B", gstrPrinterNm)
                    Assert.Equal("PRN-B", frm.CntHP.mcntHP_NAME(11))
                End Sub)
        Finally
            IO.File.Delete(DefFile)
        End Try
    End Sub

    ''' <summary>Shift+F5, types the name into the open dialog and presses its OK or Cancel button.</summary>
    Private Sub ChoosePrinter(ByVal frm As Frmプリント範囲.mFrmプリント範囲, ByVal strName As String, ByVal result As DialogResult)
        ' A Windows Forms timer ticks on the UI thread, so it still fires while the settings
        ' dialog is open during the key press. That is why it is started before the press.
        Dim tmr As New Timer With {.Interval = 200}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.OfType(Of FrmH2162MTE_設定)().ToList()
                                     ' Stopping on the first tick that finds the dialog keeps its
                                     ' button from being clicked twice.
                                     tmr.Stop()
                                     f.Controls.OfType(Of ComboBox)().Single().Text = strName
                                     f.Controls.OfType(Of Button)().Single(Function(b) b.DialogResult = result).PerformClick()
                                 Next
                             End Sub
        tmr.Start()
        frm.subFkey_Press(17)
        ' The timer is stopped again in case the press returned without the dialog ever being
        ' found.
        tmr.Stop()
    End Sub
End Class
