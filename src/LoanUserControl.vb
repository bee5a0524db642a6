''' <summary>
''' Works out a repayment schedule for a loan from an amount, a yearly rate, a term length and a
''' payment frequency. It shows the payment per period, the interest and amount totals, the interest
''' saved and the time cut by extra principal. Each input box's handlers keep a private field in
''' step with the text and then rerun the calculations: calMonthlyPayment finds the fixed payment,
''' CaleMonthOfInterest rebuilds the YearOfEstimate row list from it, and ReCaleMonthOfInterest
''' reworks those rows with any extra principal. The row list is the shared state: the grid is bound
''' to it through YearOfEstimateBindingSource, btnEnter_Click and grid edits write extra principal
''' into it, and Preview hands it to the report. The base interest total must be taken before the
''' rows are reworked, because the saving is the base total minus the reworked one.
''' </summary>
Public Class LoanUserControl
    ''' <summary>
    ''' The calculations read these fields rather than parsing the boxes again, except for the
    ''' period count, which calMonthlyPayment reads from txtMonths.
    ''' </summary>
    Private LoanAmount As Decimal
    Private InterestRate As Decimal
    Private years As Decimal
    ''' <summary>
    ''' Count of payment periods at the chosen frequency, not calendar months; the schedule loop in
    ''' CaleMonthOfInterest runs to this value, one row per period.
    ''' </summary>
    Private Months As Decimal
    ''' <summary>
    ''' Fixed payment per period from Pmt. ReCaleMonthOfInterest also uses it as the threshold that
    ''' marks the final, smaller payment.
    ''' </summary>
    Private MonthlyPayment As Decimal
    ''' <summary>
    ''' Total interest over the schedule without extra principal, summed by caleInterestOnly before
    ''' the rows are reworked.
    ''' </summary>
    Private InterestOnly As Decimal

    ''' <summary>
    ''' The RA properties only read or assign their fields, so setting one neither updates the boxes
    ''' nor reruns any calculation.
    ''' </summary>
    Public Property RALoanAmount() As Decimal
        Get
            Return LoanAmount
        End Get
        Set(ByVal value As Decimal)
            LoanAmount = value
        End Set
    End Property

    Public Property RARate() As Decimal
        Get
            Return InterestRate
        End Get
        Set(ByVal value As Decimal)
            InterestRate = value
        End Set
    End Property

    Public Property RAYear() As Decimal
        Get
            Return years
        End Get
        Set(ByVal value As Decimal)
            years = value
        End Set
    End Property

    ''' <summary>
    ''' The value is a period count at the chosen frequency, for example fortnights on Bi-Weekly.
    ''' </summary>
    Public Property RaTerm() As Decimal
        Get
            Return Months
        End Get
        Set(ByVal value As Decimal)
            Months = value
        End Set
    End Property

    ''' <summary>
    ''' Schedule rows, one per payment period, kept as one list instance. CaleMonthOfInterest clears
    ''' and refills it, and the grid and report read it, so anything holding a reference sees each
    ''' rebuild.
    ''' </summary>
    Public YearOfEstimate As New List(Of YearOfEstimate)
    ''' <summary>
    ''' IntOnly is total interest after extra principal, PaidOffadditon the matching total paid,
    ''' PayAdditional the extra amount from the entry box, and interestSaving the difference between
    ''' the interest totals without and with extra principal.
    ''' </summary>
    Private paidOff, IntOnly, PaidOffadditon, PayAdditional, interestSaving As Decimal
    ''' <summary>
    ''' Passed to the report as its Title parameter.
    ''' </summary>
    Public Title As String = "Loan Calculation"
    ''' <summary>
    ''' Confirmation text shown before overwriting extra principal already set on a row;
    ''' comboboxTerm_SelectedIndexChanged swaps in wording for the chosen frequency.
    ''' </summary>
    Dim AdditionAlertMessage As String = "Your payment has been made for this month, are you sure, you want to change the amount?"
    Private LocationX As Decimal
    Private LocationY As Decimal
    Private LWidth As Decimal
    Private LHeight As Decimal

#Region "Initlize The Fomr And Form Load"

    ''' <summary>
    ''' Owner drawing makes the tab control raise DrawItem for each tab header, and the handler
    ''' added here paints the headers through AllFunction.DrawTabHeader.
    ''' </summary>
    Public Sub New()

        InitializeComponent()
        TabControl2.DrawMode = Windows.Forms.TabDrawMode.OwnerDrawFixed
        AddHandler TabControl2.DrawItem, AddressOf TabControl2_DrawItem
    End Sub
    Private Sub TabControl2_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs)
        AllFunction.DrawTabHeader(sender, e, TabControl2, LocationX, LWidth, LHeight)
    End Sub

    ''' <summary>
    ''' Starts on Monthly. The term branches throughout compare against the exact names Monthly,
    ''' Quarterly, Semi-Annually, Annually and Bi-Weekly, so the combo text must be one of these
    ''' before any calculation runs.
    ''' </summary>
    Private Sub LoanUserControl_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        comboboxTerm.Text = "Monthly"

    End Sub
#End Region

#Region "Loan Amount Event"
    Private Sub txtLoanAmount_Click(sender As System.Object, e As System.EventArgs) Handles txtLoanAmount.Click
        Validator.txtClick(txtLoanAmount)
    End Sub

    Private Sub txtLoanAmount_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtLoanAmount.KeyPress
        Validator.textBoxKeyPress(txtLoanAmount, e)
    End Sub

    Private Sub txtLoanAmount_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoanAmount.Leave
        Validator.txtLeave(txtLoanAmount, LoanAmount)
    End Sub

    ''' <summary>
    ''' Each keystroke reruns the payment and then the schedule, so the figures follow the box while
    ''' the user types. LoanAmount must hold the new amount before these two calls run.
    ''' </summary>
    Private Sub txtLoanAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoanAmount.TextChanged
        Validator.TxtChanged(txtLoanAmount, LoanAmount)

        calMonthlyPayment()
        CaleMonthOfInterest()

    End Sub

#End Region

#Region " Interest Rate "

    Private Sub txtInterestRate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInterestRate.Click
        Validator.txtClick(txtInterestRate)
    End Sub

    Private Sub txtInterestRate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInterestRate.KeyPress
        Validator.textBoxKeyPress(txtInterestRate, e)
    End Sub
    Private Sub txtInterestRate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInterestRate.Leave
        ' Mono raises Leave again when the window is activated after a message box, with the box
        ' still the window's active control; the box is not left then, so nothing is checked.
        If ParentForm.ActiveControl Is Me And ActiveControl Is txtInterestRate Then Exit Sub
        Validator.txtInterestLeave(txtInterestRate, InterestRate)
        ' Rates above 50 are turned back: focus returns to the box with its text selected, and
        ' Clear empties the outputs so no figures from the rejected rate remain.
        If InterestRate > 50 Then
            MessageBox.Show("Please enter an interest rate between 0 and 50.", "Interest Rate", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtInterestRate.SelectAll()
            txtInterestRate.Focus()
            Clear()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Empties every output box and unbinds the grid. The row list itself is left unchanged, so the
    ''' next rebind shows it again.
    ''' </summary>
    Private Sub Clear()
        YearOfEstimateBindingSource.DataSource = Nothing
        txtPaidOff.Text = ""
        txtIneterestOnly.Text = ""
        txtMonthlyPayment.Text = ""
        txtInterestSavingAddition.Text = ""
        txtTotalInterestAddition.Text = ""
        txtPaidoffAddition.Text = ""
        txtYearreducing.Text = ""
        txtMonthReducing.Text = ""
    End Sub

    Private Sub txtInterestRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInterestRate.TextChanged
        ' The range is checked on every change as well as on Leave.
        Validator.txtInterestChange(txtInterestRate, InterestRate)
        If InterestRate > 50 Then
            ' While the text contains a percent sign, the message is held back; the Leave check
            ' still applies.
            If txtInterestRate.Text.Contains("%") Then
                Exit Sub
            Else

                MessageBox.Show("Please enter an interest rate between 0 and 50.", "Interest Rate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtInterestRate.SelectAll()
                txtInterestRate.Focus()
                Clear()
            End If
        Else
            ' Only in-range rates reach the calculations; for example, 6 gives a period rate of
            ' 0.005 on Monthly.
            calMonthlyPayment()
            CaleMonthOfInterest()
        End If
    End Sub

#End Region

#Region " Years "
    Private Sub txtYears_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtYears.Click
        Validator.txtClick(txtYears)
    End Sub
    Private Sub txtYears_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtYears.KeyPress
        Validator.textBoxKeyPress(txtYears, e)
    End Sub
    ''' <summary>
    ''' On leaving, fractional years are turned into a whole period count, which the typing handler
    ''' below does not do. For example, 2.5 years becomes 30 on Monthly, and 1.3 years becomes 33.8,
    ''' rounded to 34, on Bi-Weekly.
    ''' </summary>
    Private Sub txtYears_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtYears.Leave
        If txtYears.Text <> "" Then
            ' A lone dot or a 0 clears both boxes instead of giving a zero-length term.
            If txtYears.Text <> "." And txtYears.Text <> "0" Then
                If comboboxTerm.Text = "Monthly" Then
                    txtMonths.Text = Decimal.Round(txtYears.Text * 12)
                ElseIf comboboxTerm.Text = "Quarterly" Then
                    txtMonths.Text = Decimal.Round(txtYears.Text * 4)
                ElseIf comboboxTerm.Text = "Semi-Annually" Then
                    txtMonths.Text = Decimal.Round(txtYears.Text * 2)
                ElseIf comboboxTerm.Text = "Annually" Then
                    txtMonths.Text = Decimal.Round(txtYears.Text)
                ElseIf comboboxTerm.Text = "Bi-Weekly" Then
                    txtMonths.Text = Decimal.Round(txtYears.Text * 26)
                End If

            Else
                txtYears.Text = ""
                txtMonths.Text = ""
            End If
        Else
            txtMonths.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' While the user types, only whole year counts fill txtMonths (30 on Monthly gives 360);
    ''' fractional entries wait for the rounding done on Leave.
    ''' </summary>
    Private Sub txtYears_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtYears.TextChanged

        If txtYears.Text <> "" Then
            If txtYears.Text <> "." And txtYears.Text <> "0" Then
                Validator.TxtChanged(txtYears, years)
                If AllFunction.isWhole(txtYears.Text) = True Then
                    If comboboxTerm.Text = "Monthly" Then
                        ' Setting txtMonths raises its TextChanged, which writes the year count
                        ' back. For whole years that text comes back unchanged, so no further
                        ' TextChanged follows.
                        txtMonths.Text = txtYears.Text * 12
                    ElseIf comboboxTerm.Text = "Bi-Weekly" Then
                        txtMonths.Text = txtYears.Text * 26
                    ElseIf comboboxTerm.Text = "Quarterly" Then
                        txtMonths.Text = txtYears.Text * 4
                    ElseIf comboboxTerm.Text = "Semi-Annually" Then
                        txtMonths.Text = txtYears.Text * 2
                    ElseIf comboboxTerm.Text = "Annually" Then
                        txtMonths.Text = txtYears.Text * 1
                    End If
                End If
                calMonthlyPayment()
            End If
        End If

    End Sub

#End Region

#Region " Months "


    Private Sub txtMonths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonths.Click
        Validator.txtClick(txtMonths)
    End Sub


    Private Sub txtMonths_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMonths.KeyPress
        Validator.IntKeyPress(e)

    End Sub

    ''' <summary>
    ''' A lone dot is the only text cleared here.
    ''' </summary>
    Private Sub txtMonths_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonths.Leave
        If txtMonths.Text = "." Then
            txtMonths.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Works the period count back into years for the chosen frequency, then rejects counts above
    ''' 1000 and otherwise reruns every figure.
    ''' </summary>
    Private Sub txtMonths_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonths.TextChanged

        If txtMonths.Text <> "" And txtMonths.Text <> "." Then

            If Validator.IsGreaterThanZero(txtMonths) = True Then
                Dim monthsValue As Decimal = txtMonths.Text
                Validator.TxtChanged(txtMonths, Months)

                If comboboxTerm.Text = "Monthly" Then

                    ' Exact multiples show whole years (360 gives 30); other counts show two
                    ' decimals (30 gives 2.50).
                    If monthsValue Mod 12 = 0 Then
                        txtYears.Text = CInt(monthsValue / 12)
                    Else
                        txtYears.Text = (txtMonths.Text / 12).ToString("N2")
                    End If
                End If
                If comboboxTerm.Text = "Quarterly" Then
                    If monthsValue Mod 4 = 0 Then

                        txtYears.Text = CInt(monthsValue / 4)
                    Else
                        txtYears.Text = (txtMonths.Text / 4).ToString("N2")

                    End If
                End If


                If comboboxTerm.Text = "Semi-Annually" Then
                    If monthsValue Mod 2 = 0 Then

                        txtYears.Text = CInt(monthsValue / 2)
                    Else
                        txtYears.Text = (txtMonths.Text / 2).ToString("N2")

                    End If
                End If

                If comboboxTerm.Text = "Annually" Then
                    If monthsValue Mod 1 = 0 Then

                        txtYears.Text = CInt(monthsValue / 1)
                    Else
                        txtYears.Text = (txtMonths.Text / 1).ToString("N2")
                    End If
                End If
                If comboboxTerm.Text = "Bi-Weekly" Then
                    If monthsValue Mod 26 = 0 Then

                        txtYears.Text = CInt(monthsValue / 26)
                    Else
                        txtYears.Text = (txtMonths.Text / 26).ToString("N2")
                    End If
                End If

                ' The limit is checked after the year box has been updated, so a rejected count
                ' still leaves its year value showing while the outputs are cleared.
                If CDec(txtMonths.Text) > 1000 Then
                    MessageBox.Show("Please enter month(s) between 1 and 1000 or enter year(s) greater than zero and less than 51.", "Months / Years", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtMonths.SelectAll()
                    txtMonths.Focus()
                    Clear()
                    Exit Sub
                End If
                ' The schedule is rebuilt first because the interest, total and saving steps all
                ' sum its rows.
                CaleMonthOfInterest()
                caleInterestOnly()
                caleTotalAmountPaidOff()
                CaleInterestSaving()
                calMonthlyPayment()
            End If
        Else
            txtYears.Text = ""
        End If

    End Sub


#End Region

#Region "Calculate Monthly Principle + Interest "

    ''' <summary>
    ''' Finds the fixed payment per period with Pmt, using the yearly rate divided by the periods
    ''' per year and txtMonths as the period count. Passing the loan as a negative present value
    ''' makes the result positive, and EndOfPeriod puts each payment at the end of its period.
    ''' Example: 100000 at 6% Monthly over 360 periods gives a rate of 0.005 and a payment of about
    ''' 599.55.
    ''' </summary>
    Private Sub calMonthlyPayment()
        Dim monthsInYear As Integer
        ' An empty amount, rate or years box clears the payment box. An empty or below-1 period
        ' count instead leaves the previous payment in place.
        If txtLoanAmount.Text <> "" And txtInterestRate.Text <> "" And txtYears.Text <> "" Then
            If txtMonths.Text <> "" Then
                If txtMonths.Text >= 1 Then
                    If comboboxTerm.Text = "Monthly" Then
                        monthsInYear = 12
                    End If
                    If comboboxTerm.Text = "Quarterly" Then
                        monthsInYear = 4
                    End If
                    If comboboxTerm.Text = "Semi-Annually" Then
                        monthsInYear = 2
                    End If
                    If comboboxTerm.Text = "Annually" Then
                        monthsInYear = 1
                    End If
                    If comboboxTerm.Text = "Bi-Weekly" Then
                        monthsInYear = 26
                    End If
                    ' With a rate of 0, Pmt spreads the loan evenly; for example, 1200 over 12
                    ' periods gives 100.
                    MonthlyPayment = Pmt(InterestRate / 100 / monthsInYear, Convert.ToDecimal(txtMonths.Text), -LoanAmount, 0, DueDate.EndOfPeriod)
                    txtMonthlyPayment.Text = FormatNumber(MonthlyPayment, 2)
                End If
            End If
        Else
            txtMonthlyPayment.Text = ""
        End If
    End Sub
#End Region

#Region " Calculate Monthly Interest "

    ''' <summary>
    ''' Rebuilds the schedule row list from scratch and then runs the totals in the order in which
    ''' they depend on each other. Each row takes its opening balance, charges one period of
    ''' interest on it, takes the rest of the fixed payment off the balance, and carries the result
    ''' into the next row.
    ''' </summary>
    Private Sub CaleMonthOfInterest()
        Dim startDate As DateTime
        Dim MonthlyrateChage As Decimal
        Dim count As Integer = 0

        Dim currentLoanAmount, MonthlyInterest, monthlyPrinciple, monthlyEndBalance As Decimal


        Dim monthOrYear As Integer
        calMonthlyPayment()
        If txtInterestRate.Text <> "" Then
            ' The period rate is the yearly percentage over 100, divided by the periods per year.
            ' A blank rate box gives 0, so every row's interest is 0.
            If comboboxTerm.Text = "Monthly" Then
                MonthlyrateChage = InterestRate / 100 / 12
            End If
            If comboboxTerm.Text = "Quarterly" Then
                MonthlyrateChage = InterestRate / 100 / 4
            End If
            If comboboxTerm.Text = "Semi-Annually" Then
                MonthlyrateChage = InterestRate / 100 / 2
            End If
            If comboboxTerm.Text = "Annually" Then
                MonthlyrateChage = InterestRate / 100
            End If
            If comboboxTerm.Text = "Bi-Weekly" Then
                MonthlyrateChage = InterestRate / 100 / 26
            End If
        Else
            MonthlyrateChage = 0
        End If

        calMonthlyPayment()
        currentLoanAmount = LoanAmount

        If txtMonths.Text <> "" Then
            ' Cleared first so that a shorter term leaves no old rows behind.
            YearOfEstimate.Clear()
            ' Runs once per period; a count of 0 gives an empty schedule.
            For i As Decimal = 1 To Months
                MonthlyInterest = currentLoanAmount * MonthlyrateChage
                monthlyPrinciple = MonthlyPayment - MonthlyInterest
                monthlyEndBalance = currentLoanAmount - monthlyPrinciple - count

                ' Each date is offset from the start date in txtDate, not from the previous row.
                ' This way a month end that DateAdd clamps, such as 31 January plus one month,
                ' does not pull the later dates earlier. Quarterly, half-yearly and yearly rows
                ' step 3, 6 and 12 months, and Bi-Weekly rows step 14 days.
                If comboboxTerm.Text = "Monthly" Then
                    startDate = DateAdd("M", i, txtDate.Text)
                ElseIf comboboxTerm.Text = "Quarterly" Then
                    monthOrYear = monthOrYear + 3
                    startDate = DateAdd("M", monthOrYear, txtDate.Text)
                ElseIf comboboxTerm.Text = "Semi-Annually" Then
                    monthOrYear = monthOrYear + 6
                    startDate = DateAdd("M", monthOrYear, txtDate.Text)
                ElseIf comboboxTerm.Text = "Annually" Then
                    monthOrYear = monthOrYear + 12
                    startDate = DateAdd("M", monthOrYear, txtDate.Text)
                ElseIf comboboxTerm.Text = "Bi-Weekly" Then
                    monthOrYear = monthOrYear + 14
                    startDate = DateAdd("D", monthOrYear, txtDate.Text)
                End If

                Me.YearOfEstimate.Add(New YearOfEstimate(i, startDate, currentLoanAmount, MonthlyrateChage, MonthlyInterest, monthlyPrinciple, MonthlyPayment, count, monthlyEndBalance))

                currentLoanAmount = monthlyEndBalance
            Next
        Else
            YearOfEstimate.Clear()
        End If

        ' Order matters here. caleInterestOnly sums the rows as built, giving the interest without
        ' extra principal, before ReCaleMonthOfInterest reworks them, and CaleInterestSaving
        ' subtracts the reworked total from it.
        caleInterestOnly()
        caleTotalAmountPaidOff()
        caleInterestAddition()
        caleTotalAmountPaidOffAdditional()
        CaleInterestSaving()
        ReCaleMonthOfInterest()

        ' Clearing first makes the grid reload from the same list instance instead of keeping its
        ' old rows.
        YearOfEstimateBindingSource.DataSource = Nothing
        YearOfEstimateBindingSource.DataSource = YearOfEstimate
    End Sub


    ''' <summary>
    ''' Reworks each row in place, starting from LoanAmount, so that extra principal on any row
    ''' lowers every later balance. The fixed payment stays the same, and the loan ends earlier
    ''' instead.
    ''' </summary>
    Public Sub ReCaleMonthOfInterest()
        Dim currentLoanAmount, MonthlyrateChage As Decimal
        currentLoanAmount = LoanAmount
        If txtInterestRate.Text <> "" Then
            If comboboxTerm.Text = "Monthly" Then
                MonthlyrateChage = InterestRate / 100 / 12
            End If
            If comboboxTerm.Text = "Quarterly" Then
                MonthlyrateChage = InterestRate / 100 / 4
            End If
            If comboboxTerm.Text = "Semi-Annually" Then
                MonthlyrateChage = InterestRate / 100 / 2
            End If
            If comboboxTerm.Text = "Annually" Then
                MonthlyrateChage = InterestRate / 100
            End If
            If comboboxTerm.Text = "Bi-Weekly" Then
                MonthlyrateChage = InterestRate / 100 / 26
            End If
        Else
            MonthlyrateChage = 0
        End If

        For Each y As YearOfEstimate In Me.YearOfEstimate
            y.Amount = currentLoanAmount
            ' A balance below the fixed payment marks the last payment: it pays the balance plus
            ' that row's interest and leaves 0. Every later row then starts at 0 and ends with
            ' all-zero figures. The interest here uses the rate already stored on the row.
            If y.Amount < MonthlyPayment Then
                y.Principle = y.Amount
                y.InterestAmount = y.Amount * y.InterestRate
                y.PaymentIP = y.Principle + y.InterestAmount
                y.AdditionalPrinciple = 0
                y.CurrentUnpaidPrinciple = 0
                currentLoanAmount = 0
            Else
                y.InterestRate = MonthlyrateChage
                y.PaymentIP = MonthlyPayment
                y.InterestAmount = y.InterestRate * y.Amount
                y.Principle = y.PaymentIP - y.InterestAmount
                ' Extra principal larger than what is left after the payment is cut down so the
                ' row ends at exactly 0. Example: balance 1000, payment 600, interest 5, extra
                ' 500. Since 400 is below 500, the extra becomes 405, and the unpaid balance is
                ' 1000 - 595 - 405 = 0.
                If y.Amount - y.PaymentIP < y.AdditionalPrinciple Then
                    y.AdditionalPrinciple = (y.Amount - y.PaymentIP) + y.InterestAmount

                End If
                y.CurrentUnpaidPrinciple = y.Amount - y.Principle - y.AdditionalPrinciple
                currentLoanAmount = y.CurrentUnpaidPrinciple
            End If
            ' Rows whose interest came out below 0 are reset to all zeros.
            If y.InterestAmount < 0 Then
                y.Amount = 0
                y.InterestAmount = 0
                y.PaymentIP = 0
                y.Principle = 0
                y.AdditionalPrinciple = 0
                y.CurrentUnpaidPrinciple = 0
            End If
        Next
        ' Only the totals that depend on extra principal are refreshed here; InterestOnly keeps
        ' the base figure.
        caleInterestAddition()
        caleTotalAmountPaidOffAdditional()
        CaleInterestSaving()
        YearOfEstimateBindingSource.DataSource = Nothing
        YearOfEstimateBindingSource.DataSource = YearOfEstimate
    End Sub

#End Region

#Region "Interest Only"
    Private Sub caleInterestOnly()


        ' Reads the payment box, which is set before this runs; Total Amount Paid is only set after
        ' it, from this sum.
        If txtMonthlyPayment.Text <> "" And txtLoanAmount.Text <> "" Then
            ' Sums interest row by row and stops at the first row without positive interest, which
            ' is where the balance reached 0. With a rate of 0, the total is 0.
            InterestOnly = 0

            For Each y As YearOfEstimate In Me.YearOfEstimate
                If y.InterestAmount > 0 Then
                    InterestOnly = InterestOnly + y.InterestAmount
                Else
                    Exit For
                End If

            Next
            txtIneterestOnly.Text = FormatNumber(InterestOnly, 2)
        Else
            txtIneterestOnly.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Same sum as caleInterestOnly but without the empty-box check. It runs after the rows are
    ''' reworked, so it reflects extra principal.
    ''' </summary>
    Private Sub caleInterestAddition()
        IntOnly = 0

        For Each y As YearOfEstimate In Me.YearOfEstimate
            If y.InterestAmount > 0 Then
                IntOnly = IntOnly + y.InterestAmount
            Else
                Exit For
            End If
        Next
        txtTotalInterestAddition.Text = FormatNumber(IntOnly, 2)
    End Sub

#End Region

#Region "Total Amount Paid"

    Private Sub caleTotalAmountPaidOff()

        If txtLoanAmount.Text <> "" And txtMonthlyPayment.Text <> "" Then
            ' Total paid is the loan plus the base interest; for example, 100000 at 6% Monthly
            ' over 360 periods gives about 215838.
            paidOff = LoanAmount + InterestOnly
            txtPaidOff.Text = FormatNumber(paidOff, 2)
        Else
            txtPaidOff.Text = ""
        End If
    End Sub

    Private Sub caleTotalAmountPaidOffAdditional()

        ' Loan plus the interest left once extra principal is applied.
        PaidOffadditon = LoanAmount + IntOnly
        txtPaidoffAddition.Text = FormatNumber(PaidOffadditon, 2)


    End Sub

#End Region

    Private Sub DataGridView1_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        ' Mono is still committing the edit here and cannot paint a grid rebound meanwhile, so the
        ' recalculation runs once the edit is done.
        BeginInvoke(New MethodInvoker(Sub()
                                          ' Reworks the rows with the edited extra principal, then
                                          ' refreshes the totals that depend on it.
                                          ReCaleMonthOfInterest()
                                          caleTotalAmountPaidOffAdditional()
                                          caleInterestAddition()
                                      End Sub))
    End Sub

    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        ' Highlights rows that have extra principal set, matching the column by its designer name.
        If DataGridView1.Columns(e.ColumnIndex).Name = "AdditionalPrincipleDataGridViewTextBoxColumn" Then
            If e.Value IsNot Nothing Then
                If e.Value > 0 Then
                    e.CellStyle.BackColor = Color.LightGreen
                End If
            End If
        End If

    End Sub

#Region " Aditional Payment"

    ''' <summary>
    ''' Writes PayAdditional, the amount kept by the entry box's handlers, into the schedule. It
    ''' goes either into every row or into the one payment on or after the chosen date. The method
    ''' then reworks the schedule and empties the box.
    ''' </summary>
    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Dim count As Integer = 0
        ' Visual Basic converts the date text here, so text that cannot be read as a date throws
        ' before anything changes.
        Dim payDate As Date = PayAdditonPrincipelDate.Text

        If txtPayAdditionPrinciple.Text <> "" Then
            ' The checkbox is cleared whether or not the user confirms.
            If chkAllMonths.Checked = True Then

                If MessageBox.Show("Are you sure, you want to pay " & txtPayAdditionPrinciple.Text & " additional amount for all payments.", "Confirm Additional Amount", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    For Each y As YearOfEstimate In Me.YearOfEstimate

                        y.AdditionalPrinciple = PayAdditional
                    Next
                End If

                chkAllMonths.Checked = False
            Else

                ' count is the 1-based number of the current row, so YearOfEstimate(count) is the
                ' next row.
                For Each y As YearOfEstimate In Me.YearOfEstimate
                    count = count + 1
                    ' A date before the first payment goes to the first row. Later rows never take
                    ' this branch, because an earlier row has already matched.
                    If payDate.Date.CompareTo(y.PaymentDate.Date) < 0 Then
                        If count = 1 Then
                            If y.AdditionalPrinciple > 0 Then
                                If AdditionalAlertMessage() Then
                                    y.AdditionalPrinciple = PayAdditional
                                End If
                            Else
                                y.AdditionalPrinciple = PayAdditional
                            End If
                            Exit For
                        End If
                    ElseIf payDate.Date.CompareTo(y.PaymentDate.Date) = 0 Then

                        If y.AdditionalPrinciple > 0 Then

                            If AdditionalAlertMessage() Then
                                y.AdditionalPrinciple = PayAdditional
                            End If
                        Else
                            y.AdditionalPrinciple = PayAdditional
                        End If
                        Exit For
                    ElseIf payDate.Date.CompareTo(y.PaymentDate.Date) > 0 Then
                        If count < Me.YearOfEstimate.Count AndAlso payDate.Date.CompareTo(Me.YearOfEstimate(count).PaymentDate.Date) < 0 Then
                            If Me.YearOfEstimate(count).AdditionalPrinciple > 0 Then

                                If AdditionalAlertMessage() Then
                                    Me.YearOfEstimate(count).AdditionalPrinciple = PayAdditional
                                End If
                            Else
                                Me.YearOfEstimate(count).AdditionalPrinciple = PayAdditional
                            End If

                            Exit For
                        End If

                    End If
                Next
            End If

        End If
        ' Runs even when the box was empty or the user declined, so the grid is refreshed either
        ' way.
        ReCaleMonthOfInterest()
        txtPayAdditionPrinciple.Text = ""
        YearOfEstimateBindingSource.DataSource = Nothing
        YearOfEstimateBindingSource.DataSource = YearOfEstimate


    End Sub

    ''' <summary>
    ''' Sets the interest saving and splits into years and months the period number of the last row
    ''' with a positive opening balance. That is how far the schedule reaches once extra principal
    ''' is applied.
    ''' </summary>
    Private Sub CaleInterestSaving()

        Dim currentMonth As Integer
        Dim remYear As Decimal
        Dim remMonth As Decimal
        interestSaving = 0
        For Each y As YearOfEstimate In Me.YearOfEstimate
            If y.Amount > 0 Then
                currentMonth = y.Month

            End If
        Next

        ' InterestOnly is the total without extra principal and IntOnly the total with it, so both
        ' must be current before this runs.
        interestSaving = InterestOnly - IntOnly
        txtInterestSavingAddition.Text = FormatNumber(interestSaving, 2)

        ' Examples: Monthly 293 gives 24 years 5 months; Quarterly 10 gives 2 years and 2
        ' quarters, shown as 6 months; Bi-Weekly 30 gives 1 year and 4 fortnights, shown as 2
        ' months; Semi-Annually 5 gives 2 years 6 months; Annually always gives 0 months. An empty
        ' schedule gives 0 and 0.
        If comboboxTerm.Text = "Monthly" Then
            remYear = Math.Floor(currentMonth / 12)
            remMonth = currentMonth - (remYear * 12)
        ElseIf comboboxTerm.Text = "Quarterly" Then
            remYear = Math.Floor(currentMonth / 4)
            remMonth = (currentMonth - (remYear * 4)) * 3
        ElseIf comboboxTerm.Text = "Bi-Weekly" Then
            remYear = Math.Floor(currentMonth / 26)
            remMonth = (currentMonth - (remYear * 26)) / 2
        ElseIf comboboxTerm.Text = "Semi-Annually" Then
            remYear = Math.Floor(currentMonth / 2)
            remMonth = (currentMonth - (remYear * 2)) * 6
        ElseIf comboboxTerm.Text = "Annually" Then
            remYear = Math.Floor(currentMonth / 1)
            remMonth = currentMonth - (remYear * 1)
        End If
        txtYearreducing.Text = remYear
        txtMonthReducing.Text = remMonth
    End Sub


    Private Sub txtPayAdditionPrinciple_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPayAdditionPrinciple.Click
        Validator.txtClick(txtPayAdditionPrinciple)
    End Sub

    Private Sub txtPayAdditionPrinciple_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPayAdditionPrinciple.KeyPress
        Validator.textBoxKeyPress(txtPayAdditionPrinciple, e)
    End Sub

    ''' <summary>
    ''' btnEnter_Click reads PayAdditional rather than the box text, so these handlers are how the
    ''' typed amount reaches it.
    ''' </summary>
    Private Sub txtPayAdditionPrinciple_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPayAdditionPrinciple.Leave
        Validator.txtLeave(txtPayAdditionPrinciple, PayAdditional)
    End Sub

    Private Sub txtPayAdditionPrinciple_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPayAdditionPrinciple.TextChanged
        Validator.TxtChanged(txtPayAdditionPrinciple, PayAdditional)

    End Sub

#End Region

#Region " Common"
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        AllFunction.DataGridViewErrorMessage()
        ' Mono tries the edit again each time the grid loses focus, the message box included, so
        ' the text is dropped to let the user type an amount afresh.
        DataGridView1.CancelEdit()
    End Sub

    Private Sub DataGridView1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles DataGridView1.Paint
        AllFunction.ChangeColor(DataGridView1, 2)

    End Sub

#End Region

#Region "Calculate According Combo box Selection"


    ''' <summary>
    ''' Recomputes the period count for the new frequency from the years box. The TextChanged call
    ''' handles whole years and the Leave call rounds fractional ones; for example, 30 years goes
    ''' from 360 Monthly periods to 780 Bi-Weekly. The sender passed on is the combo box, which
    ''' neither handler reads.
    ''' </summary>
    Private Sub comboboxTerm_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles comboboxTerm.SelectedIndexChanged

        txtYears_TextChanged(sender, e)
        txtYears_Leave(sender, e)
        ChangeHeaderText()
        lbPayment.Text = comboboxTerm.Text + " Payment"
        If comboboxTerm.Text = "Monthly" Then
            AdditionAlertMessage = "Your payment has been made for this month, are you sure, you want to change the amount?"
        ElseIf comboboxTerm.Text = "Bi-Weekly" Then
            AdditionAlertMessage = "Your payment has been made for this bi-Week, are you sure, you want to change the amount?"
        ElseIf comboboxTerm.Text = "Quarterly" Then
            AdditionAlertMessage = "Your payment has been made for this quarter, are you sure, you want to change the amount?"
        ElseIf comboboxTerm.Text = "Semi-Annually" Then
            AdditionAlertMessage = "Your payment has been made for this semi-annual, are you sure, you want to change the amount?"
        ElseIf comboboxTerm.Text = "Annually" Then
            AdditionAlertMessage = "Your payment has been made for this year, are you sure, you want to change the amount?"

        End If

    End Sub


    ''' <summary>
    ''' Returns True only when the user answers Yes to the frequency-specific text in
    ''' AdditionAlertMessage.
    ''' </summary>
    Private Function AdditionalAlertMessage()
        If MessageBox.Show(AdditionAlertMessage, "Confirm Additonal Amount", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Return True

        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Retitles the first grid column for the frequency. Any text other than the four named terms,
    ''' Annually included, gets Year.
    ''' </summary>
    Private Sub ChangeHeaderText()
        If comboboxTerm.Text = "Monthly" Then
            With DataGridView1
                .Columns(0).HeaderText = "Month"
            End With
        ElseIf comboboxTerm.Text = "Quarterly" Then
            With DataGridView1
                .Columns(0).HeaderText = "Quarter"
            End With
        ElseIf comboboxTerm.Text = "Semi-Annually" Then
            With DataGridView1
                .Columns(0).HeaderText = "Semi-Annual"
            End With
        ElseIf comboboxTerm.Text = "Bi-Weekly" Then
            With DataGridView1
                .Columns(0).HeaderText = "Bi-Weekly"
            End With
        Else
            With DataGridView1
                .Columns(0).HeaderText = "Year"
            End With

        End If
    End Sub

#End Region
    ''' <summary>
    ''' When AllFunction.TextBoxKeepsKey accepts the key, returning False leaves it unhandled as a
    ''' command key, so it goes on to the focused text box.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If AllFunction.TextBoxKeepsKey(ActiveControl, keyData) Then Return False
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub btnEnter_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.MouseEnter
        btnEnter.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ActiveBorder)
    End Sub

    Private Sub btnEnter_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.MouseLeave
        ' Restores the first tab page's colour, which MouseEnter replaced.
        btnEnter.BackColor = TabControl2.TabPages(0).BackColor
    End Sub

#Region "Report Function"

    ''' <summary>
    ''' Fills the viewer through Preview before showing it; PrintOnly is set after the report is
    ''' configured and before Show.
    ''' </summary>
    Sub PPrint()
        Dim Viewreport As New MReportViewer
        Preview(Viewreport)
        Viewreport.PrintOnly = True
        Viewreport.Show()

    End Sub

    Sub PPreview()
        Dim Viewreport As New MReportViewer
        Viewreport.Text = "Loan Calculation - Print Preview"
        Preview(Viewreport)
        Viewreport.Show()


    End Sub

#End Region

    ''' <summary>
    ''' A new start date rebuilds the whole schedule, because every row's date is an offset from it.
    ''' </summary>
    Private Sub txtDate_ValueChanged(sender As System.Object, e As System.EventArgs) Handles txtDate.ValueChanged
        CaleMonthOfInterest()
    End Sub
    ''' <summary>
    ''' Loads the embedded report into the viewer, passes it each figure as the boxes show it, and
    ''' binds the schedule rows last. The data source name must match the dataset the report
    ''' expects, and each parameter name must be one the report defines.
    ''' </summary>
    Private Sub Preview(ByVal Viewreport As MReportViewer)
        Dim ReportParameter(0) As Microsoft.Reporting.WinForms.ReportParameter
        Dim PaymentText, YearMonth, JustTerm, YearReduce As String
        Dim datasource As Microsoft.Reporting.WinForms.ReportDataSource
        ' "Years" is used only when the year count is above 1.
        ' Val reads the empty boxes of a loan not yet calculated as 0.
        If Val(txtYearreducing.Text) > 1 And Val(txtMonthReducing.Text) > 1 Then
            YearReduce = txtYearreducing.Text & " Years " & txtMonthReducing.Text & " Months"
        ElseIf Val(txtYearreducing.Text) > 1 Then
            YearReduce = txtYearreducing.Text & " Years " & txtMonthReducing.Text & " Month"
        Else
            YearReduce = txtYearreducing.Text & " Year " & txtMonthReducing.Text & " Months"
        End If
        PaymentText = comboboxTerm.Text + " Payment:"
        datasource = New Microsoft.Reporting.WinForms.ReportDataSource
        datasource.Name = "YearOfEstimate"
        datasource.Value = Viewreport.BindingSource

        ' Removes any data source already on the viewer's local report before the schedule is
        ' added.
        Viewreport.ReportViewer1.LocalReport.DataSources.Clear()

        Viewreport.ReportViewer1.LocalReport.DataSources.Add(datasource)
        Viewreport.ReportViewer1.LocalReport.ReportEmbeddedResource = "LoanCalculator.LoanReport.rdlc"


        ' One single-element array is reused for every parameter, and each parameter is set on its
        ' own.
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("Title", Title)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("Calculate", comboboxTerm.Text)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("StartDate", txtDate.Text)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("LoanAmount", txtLoanAmount.Text)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("Rate", txtInterestRate.Text)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("Years", txtYears.Text)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("Months", txtMonths.Text)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("TotalAmountPaid", txtPaidOff.Text)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("TotalInterestPaid", txtIneterestOnly.Text)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("PaymentAmount", txtMonthlyPayment.Text)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("TotalAmountPaidAddition", txtPaidoffAddition.Text)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("TotalInterestPaidAddition", txtTotalInterestAddition.Text)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("InterestSaving", txtInterestSavingAddition.Text)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("YearRemains", YearReduce)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("Payment", PaymentText)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)

        ' Annually and any other text fall through to the Year wording.
        If comboboxTerm.Text = "Monthly" Then
            JustTerm = "Month"
            YearMonth = "Term in Months:"

        ElseIf comboboxTerm.Text = "Quarterly" Then
            JustTerm = "Qaurter"
            YearMonth = "Term in Quarters:"

        ElseIf comboboxTerm.Text = "Semi-Annually" Then
            JustTerm = "Semi-Annual"
            YearMonth = "Term in Semi-Annuals:"

        ElseIf comboboxTerm.Text = "Bi-Weekly" Then
            JustTerm = "Bi-Weekly"
            YearMonth = "Term in Bi-Weekly:"
        Else
            JustTerm = "Year"
            YearMonth = "Term in Annuals:"
        End If

        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("JustTerm", JustTerm)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)


        ReportParameter(0) = New Microsoft.Reporting.WinForms.ReportParameter("Term", YearMonth)
        Viewreport.ReportViewer1.LocalReport.SetParameters(ReportParameter)
        ' The binding source that the data source points to receives the rows only now, so the
        ' report reads the list as it stands at this call.
        Viewreport.BindingSource.DataSource = Me.YearOfEstimate
    End Sub

End Class
