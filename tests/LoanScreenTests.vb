''' <summary>
''' Drives a loan tab through its controls and checks the figures, schedule rows and prompts that
''' result. It covers the payment and totals for 100000 at 6% over 30 years and a change of
''' frequency. It also covers extra payments by date, for all rows and typed into the grid, and the
''' keys and values the boxes accept. Loan tabs are added, renamed and deleted. The last two tests
''' call Validator and AllFunction directly.
''' </summary>
Public Class LoanScreenTests

    <Fact>
    Public Sub CalculatesPaymentTotalsAndSchedule()
        Dim loan = ShowLoans().userControl(0)
        ' At 0.5% a month over 360 months the payment is 100000 × 0.005 / (1 − 1.005^−360) ≈
        ' 599.55. The first row's interest is 100000 × 0.005 = 500, leaving 99.55 of principal.
        EnterLoan(loan, "100000", "6", "30")
        Assert.Equal("360", loan.txtMonths.Text)
        Assert.Equal("599.55", loan.txtMonthlyPayment.Text)
        Assert.Equal("115,838.19", loan.txtIneterestOnly.Text)
        ' Totals use the unrounded payment: 360 × 599.5505… ≈ 215,838.19 paid in all, of which
        ' 115,838.19 is interest.
        Assert.Equal("215,838.19", loan.txtPaidOff.Text)
        Assert.Equal(360, loan.YearOfEstimate.Count)
        Assert.Equal(500D, loan.YearOfEstimate(0).InterestAmount)
        Assert.Equal(99.55D, Math.Round(loan.YearOfEstimate(0).Principle, 2))
        Assert.Equal(360, loan.DataGridView1.Rows.Count)

        ' A one-digit rate typed last gives the same totals.
        Dim rateLast = ShowLoans().userControl(0)
        rateLast.txtLoanAmount.Text = "100000"
        rateLast.txtYears.Text = "30"
        rateLast.txtInterestRate.Text = "6"
        ' No extra is set, so the interest saving reads 0.00.
        Assert.Equal({"115,838.19", "215,838.19", "0.00"}, {rateLast.txtIneterestOnly.Text, rateLast.txtPaidOff.Text, rateLast.txtInterestSavingAddition.Text})
    End Sub

    <Fact>
    Public Sub FrequencyConvertsPeriodsAndRecomputes()
        Dim loan = ShowLoans().userControl(0)
        EnterLoan(loan, "100000", "6", "30")
        loan.comboboxTerm.Text = "Quarterly"
        ' Quarterly turns 360 monthly periods into 120. 1,801.85 matches 1.5% a quarter over 120
        ' quarters.
        Assert.Equal("120", loan.txtMonths.Text)
        Assert.Equal("1,801.85", loan.txtMonthlyPayment.Text)
        Assert.Equal(120, loan.YearOfEstimate.Count)
        Assert.Equal("Quarter", loan.DataGridView1.Columns(0).HeaderText)
        Assert.Equal("Quarterly Payment", loan.lbPayment.Text)
        loan.comboboxTerm.Text = "Bi-Weekly"
        ' Bi-weekly gives 26 payments a year, so 30 × 26 = 780 payments, each dated 14 days after
        ' the one before.
        Assert.Equal("780", loan.txtMonths.Text)
        Assert.Equal(loan.YearOfEstimate(0).PaymentDate.AddDays(14), loan.YearOfEstimate(1).PaymentDate)
    End Sub

    <Fact>
    Public Sub ExtraPaymentLandsOnTheRowDueOnOrAfterItsDate()
        Dim loan = ShowLoans().userControl(0)
        EnterLoan(loan, "100000", "6", "30")
        loan.txtPayAdditionPrinciple.Text = "10000"
        ' Three days before row 4's date is later than row 3's date, so row 4 is the first row due
        ' on or after it.
        loan.PayAdditonPrincipelDate.Value = loan.YearOfEstimate(4).PaymentDate.AddDays(-3)
        loan.btnEnter.PerformClick()
        Assert.Equal(0D, loan.YearOfEstimate(3).AdditionalPrinciple)
        Assert.Equal(10000D, loan.YearOfEstimate(4).AdditionalPrinciple)
        Assert.Equal("", loan.txtPayAdditionPrinciple.Text)
        Assert.Equal(281, loan.YearOfEstimate.Where(Function(y) y.Amount > 0).Count())
        Assert.Equal("37,927.55", loan.txtInterestSavingAddition.Text)
        ' 281 rows still carry a payment. 281 months is 23 years and 5 months, the figures shown
        ' in the two reducing boxes.
        Assert.Equal("23", loan.txtYearreducing.Text)
        Assert.Equal("5", loan.txtMonthReducing.Text)
    End Sub

    <Fact>
    Public Sub ExtraForAllRowsAndReplacingAnExtraAskFirst()
        Dim loan = ShowLoans().userControl(0)
        EnterLoan(loan, "100000", "6", "30")
        ' One confirmation covers every row, and the check box is cleared once the extra is
        ' applied.
        loan.chkAllMonths.Checked = True
        loan.txtPayAdditionPrinciple.Text = "100"
        Assert.Equal(1, Answering("Confirm Additional Amount", DialogResult.Yes, AddressOf loan.btnEnter.PerformClick))
        Assert.False(loan.chkAllMonths.Checked)
        Assert.Equal(100D, loan.YearOfEstimate(0).AdditionalPrinciple)
        Assert.Equal(100D, loan.YearOfEstimate(100).AdditionalPrinciple)

        ' Row 0 already holds 100, so a new extra dated on it asks before replacing. No keeps 100,
        ' and Yes writes 700.
        loan.PayAdditonPrincipelDate.Value = loan.YearOfEstimate(0).PaymentDate
        loan.txtPayAdditionPrinciple.Text = "700"
        Assert.Equal(1, Answering("Confirm Additonal Amount", DialogResult.No, AddressOf loan.btnEnter.PerformClick))
        Assert.Equal(100D, loan.YearOfEstimate(0).AdditionalPrinciple)
        loan.txtPayAdditionPrinciple.Text = "700"
        Assert.Equal(1, Answering("Confirm Additonal Amount", DialogResult.Yes, AddressOf loan.btnEnter.PerformClick))
        Assert.Equal(700D, loan.YearOfEstimate(0).AdditionalPrinciple)
    End Sub

    <Fact>
    Public Sub ExtraTypedInTheScheduleRecomputesAndIsShownGreen()
        Dim loan = ShowLoans().userControl(0)
        EnterLoan(loan, "100000", "6", "30")
        Dim grid = loan.DataGridView1
        grid.CurrentCell = grid.Rows(1).Cells(5)
        grid.BeginEdit(True)
        grid.EditingControl.Text = "5000"
        grid.EndEdit()
        Pump()
        ' Drawing to a bitmap makes the grid paint, so code that runs on Paint runs in the test.
        grid.DrawToBitmap(New Drawing.Bitmap(grid.Width, grid.Height), grid.ClientRectangle)
        Assert.Equal(5000D, loan.YearOfEstimate(1).AdditionalPrinciple)
        ' Row 1 starts from 99,900.45. Its principal is 599.55 − 99,900.45 × 0.005 = 100.05, and
        ' the 5000 extra comes off the same row.
        Assert.Equal(99900.45D - 100.05D - 5000D, Math.Round(loan.YearOfEstimate(1).CurrentUnpaidPrinciple, 2))
        Assert.NotEqual("0.00", loan.txtInterestSavingAddition.Text)
        Dim formatting As New DataGridViewCellFormattingEventArgs(5, 1, 5000D, GetType(String), New DataGridViewCellStyle)
        ' OnCellFormatting is protected, so it is invoked by reflection to read the style given to
        ' a cell holding an extra.
        GetType(DataGridView).GetMethod("OnCellFormatting", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {formatting})
        Assert.Equal(Drawing.Color.LightGreen, formatting.CellStyle.BackColor)

        grid.CurrentCell = grid.Rows(2).Cells(5)
        grid.BeginEdit(True)
        grid.EditingControl.Text = "abc"
        ' Text that isn't an amount shows the Additional Payment error once and ends the edit. The
        ' row's extra stays at zero.
        Assert.Equal(1, Answering("Additional Payment", DialogResult.OK, Sub() grid.EndEdit()))
        Assert.False(grid.IsCurrentCellInEditMode)
        Assert.Equal(0D, loan.YearOfEstimate(2).AdditionalPrinciple)
    End Sub

    <Fact>
    Public Sub InputChecksKeepOutBadEntriesAndClearTheResults()
        Dim loan = ShowLoans().userControl(0)
        ' Amount boxes accept digits and one decimal point. txtYears accepts a point, but
        ' txtMonths takes only digits.
        Assert.True(KeyGetsIn(loan.txtLoanAmount, "7"c))
        Assert.False(KeyGetsIn(loan.txtLoanAmount, "a"c))
        loan.txtLoanAmount.Text = "1.5"
        Assert.False(KeyGetsIn(loan.txtLoanAmount, "."c))
        Assert.True(KeyGetsIn(loan.txtYears, "."c))
        Assert.False(KeyGetsIn(loan.txtMonths, "."c))
        ' Paste and select all stay with the box instead of starting Print Preview and Save As.
        loan.txtLoanAmount.Select()
        Assert.False(KeyTaken(loan.txtLoanAmount, Keys.Control Or Keys.V))
        Assert.False(KeyTaken(loan.txtLoanAmount, Keys.Control Or Keys.A))

        EnterLoan(loan, "100000", "6", "30")
        ' After OK, Mono raises Leave again with the box still active: the message must not return.
        Assert.Equal(1, Answering("Interest Rate", DialogResult.OK, Sub()
                                                                        loan.txtInterestRate.Text = "60"
                                                                        Raise(loan.txtInterestRate, "OnLeave", EventArgs.Empty)
                                                                    End Sub))
        ' Moving to another box while the bad rate remains shows the message again and keeps focus
        ' on the rate box, with the results cleared.
        Assert.Equal(1, Answering("Interest Rate", DialogResult.OK, AddressOf loan.txtYears.Select))
        Assert.Same(loan.txtInterestRate, loan.ActiveControl)
        Assert.Equal("", loan.txtMonthlyPayment.Text)
        Assert.Equal("", loan.txtPaidOff.Text)

        EnterLoan(loan, "100000", "6", "30")
        ' A months figure the check rejects gives at least one Months / Years message and clears
        ' the payment.
        Assert.True(Answering("Months / Years", DialogResult.OK, Sub() loan.txtMonths.Text = "1200") >= 1)
        Assert.Equal("", loan.txtMonthlyPayment.Text)

        loan.txtYears.Text = "0"
        ' Leaving a years box that holds 0 empties both the years and the months boxes.
        Raise(loan.txtYears, "OnLeave", EventArgs.Empty)
        Assert.Equal("", loan.txtYears.Text)
        Assert.Equal("", loan.txtMonths.Text)
    End Sub

    <Fact>
    Public Sub LoanTabsAreAddedDeletedAndRenamed()
        Dim window = ShowLoans()
        Dim tabs = window.TabControl1
        tabs.SelectedIndex = 0
        Pump()
        ' Selecting the placeholder adds Loan Calculator2 after the first loan and selects it.
        Assert.Equal({"New Tab", "Loan Calculator1 ", "Loan Calculator2 "}, tabs.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
        Assert.Equal(2, tabs.SelectedIndex)
        Assert.Equal(2, window.userControl.Count)

        window.RenameToolStripMenuItem.PerformClick()
        Assert.True(window.txtRename.Visible)
        Assert.Equal("Loan Calculator2", window.txtRename.Text)
        window.txtRename.Text = "Car"
        ' The rename box showed the title without its trailing space. Leaving it writes the new
        ' name back, with the space, to both the tab and its loan.
        Raise(window.txtRename, "OnLeave", EventArgs.Empty)
        Assert.Equal("Car ", tabs.TabPages(2).Text)
        Assert.Equal("Car ", window.userControl(1).Title)

        tabs.SelectedIndex = 1
        ' Deleting index 1 of three tabs first selects index 2, then removes the page and
        ' userControl(0), leaving Car.
        window.DeleteToolStripMenuItem.PerformClick()
        Pump()
        Assert.Equal({"New Tab", "Car "}, tabs.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
        Assert.Equal("Car ", window.userControl.Single().Title)

        ' Deleting the last loan tab selects the placeholder, which adds a fresh Loan Calculator1
        ' tab at index 1 holding the only loan control.
        window.DeleteToolStripMenuItem.PerformClick()
        Pump()
        Assert.Equal({"New Tab", "Loan Calculator1 "}, tabs.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
        Assert.Equal(1, tabs.SelectedIndex)
        Assert.Same(tabs.TabPages(1).Controls(0), window.userControl.Single())
    End Sub

    <Fact>
    Public Sub ValidatorReadsAndWritesTheBoxesNumbers()
        Dim box As New TextBox With {.Text = "100000"}
        Dim value As Decimal
        Validator.txtLeave(box, value)
        Assert.Equal("100,000.00", box.Text)
        Validator.TxtChanged(box, value)
        Assert.Equal(100000D, value)
        box.Text = "abc"
        Validator.TxtChanged(box, value)
        Assert.Equal(0D, value)
        box.Text = "."
        Validator.txtLeave(box, value)
        Assert.Equal("", box.Text)
        Assert.False(Validator.IsGreaterThanZero(box))

        box.Text = "6"
        Validator.txtInterestLeave(box, value)
        Assert.Equal("6.00%", box.Text)
        Validator.txtInterestChange(box, value)
        Assert.Equal(6D, value)
        box.Text = "0"
        Assert.False(Validator.IsGreaterThanZero(box))
        box.Text = "0.5"
        Assert.True(Validator.IsGreaterThanZero(box))
    End Sub

    <Fact>
    Public Sub AllFunctionRules()
        Assert.True(AllFunction.isWhole("30"))
        Assert.False(AllFunction.isWhole("2.5"))
        Assert.False(AllFunction.isWhole("abc"))

        Dim window = ShowLoans()
        window.TabControl1.SelectedIndex = 0
        Dim mouseOnTab As Boolean = True
        Dim removeIndex As Integer = -1
        ' With the placeholder selected, DeleteTab returns False before it touches MouseOnTab.
        Assert.False(AllFunction.DeleteTab(window.TabControl1, mouseOnTab, removeIndex))
        Assert.True(mouseOnTab)
        Pump()

        window.TabControl1.TabPages(1).Text = "Home "
        window.TabControl1.SelectedIndex = 1
        window.RenameToolStripMenuItem.PerformClick()
        Dim header = window.TabControl1.GetTabRect(1)
        Assert.Equal("Home", window.txtRename.Text)
        ' The box sits at the tab control's left plus the header's left, and at the caller's
        ' offset of 79 plus the header's top.
        Assert.Equal(New Drawing.Point(window.TabControl1.Left + header.Left, 79 + header.Top), window.txtRename.Location)
        Assert.Equal(header.Width, window.txtRename.Width)
    End Sub

End Class
