''' <summary>
''' Round-trip tests of .wlc files. SavedLoans builds a window with two loan tabs and saves it, and
''' Opened loads that file into a fresh window through the window's private open steps. The tests
''' compare tab titles, inputs, frequency, schedules and extra payments, and check that closing
''' prompts to save and honours each answer.
''' </summary>
Public Class FileTests

    ''' <summary>
    ''' Saves a home loan and a quarterly car loan titled "Car ", with a 3000 extra on the car's
    ''' third row. The file gets a GUID name in the temp folder so tests don't share a path.
    ''' </summary>
    Private Shared Function SavedLoans() As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".wlc")
        Dim window = ShowLoans()
        EnterLoan(window.userControl(0), "100000", "6", "30")
        ' Selecting the placeholder adds the second loan tab, which becomes userControl(1).
        window.TabControl1.SelectedIndex = 0
        Pump()
        Dim car = window.userControl(1)
        EnterLoan(car, "20000", "4.5", "5")
        car.comboboxTerm.Text = "Quarterly"
        car.txtPayAdditionPrinciple.Text = "3000"
        car.PayAdditonPrincipelDate.Value = car.YearOfEstimate(2).PaymentDate
        car.btnEnter.PerformClick()
        window.TabControl1.TabPages(2).Text = "Car "
        SetPrivate(window, "sFilePath", path)
        window.SaveToolStripMenuItem.PerformClick()
        Return path
    End Function

    ''' <summary>
    ''' Calls the window's private OpenFiles and then OpenLoan, in that order.
    ''' </summary>
    Private Shared Function Opened(ByVal path As String) As LoanCalculation
        Dim window = ShowLoans()
        SetPrivate(window, "sFilePath", path)
        CallPrivate(window, "OpenFiles")
        CallPrivate(window, "OpenLoan")
        Return window
    End Function

    <Fact>
    Public Sub SaveWritesEveryLoanTabToThePathShown()
        Dim window = ShowLoans()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".wlc")
        SetPrivate(window, "sFilePath", path)
        window.SaveToolStripMenuItem.PerformClick()
        Assert.True(IO.File.Exists(path))
        Assert.Equal(path, window.lbLocation.Text)
        ' A fresh window holds one loan tab, so the file holds one LoanData.
        Assert.Equal(1, Projectserializer.Deserialize(path).LoanList.Count)
    End Sub

    <Fact>
    Public Sub OpenBringsBackTabsInputsFrequencyAndSchedule()
        Dim window = Opened(SavedLoans())
        Assert.Equal({"New Tab", "Loan Calculator1 ", "Car "}, window.TabControl1.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
        Dim home = window.userControl(0)
        Assert.Equal("100000", home.txtLoanAmount.Text)
        Assert.Equal("Monthly", home.comboboxTerm.Text)
        Assert.Equal("599.55", home.txtMonthlyPayment.Text)
        Assert.Equal(360, home.YearOfEstimate.Count)
        Dim car = window.userControl(1)
        ' Five years at four payments a year gives 20 periods and 20 schedule rows.
        Assert.Equal({"20000", "4.5", "5", "20"}, {car.txtLoanAmount.Text, car.txtInterestRate.Text, car.txtYears.Text, car.txtMonths.Text})
        Assert.Equal("Quarterly", car.comboboxTerm.Text)
        Assert.Equal(20, car.YearOfEstimate.Count)
    End Sub

    <Fact>
    Public Sub WindowGivenItsFileBeforeLoadOpensItNotTheCommandLines()
        ' The run must have command-line arguments, or this test could not show that the preset
        ' sFilePath wins over them.
        Assert.NotEmpty(Environment.GetCommandLineArgs().Skip(1))
        Dim path = SavedLoans()
        Dim window As New LoanCalculation
        SetPrivate(window, "sFilePath", path)
        window.Show()
        Pump()
        Assert.Equal(path, window.lbLocation.Text)
        Assert.Equal("Car ", window.TabControl1.TabPages(2).Text)
    End Sub

    <Fact>
    Public Sub SavedExtraPaymentSurvivesTheRoundTrip()
        Dim path = SavedLoans()
        Dim car = Opened(path).userControl(1)
        Assert.Equal(3000D, car.YearOfEstimate(2).AdditionalPrinciple)
        Assert.Equal(0D, car.YearOfEstimate(3).AdditionalPrinciple)
        ' A nonzero saving shows the reopened schedule was recomputed with the extra, not merely
        ' holding its value.
        Assert.NotEqual("0.00", car.txtInterestSavingAddition.Text)
    End Sub

    <Fact>
    Public Sub ClosingAsksWhetherToSave()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".wlc")
        Dim window = ShowLoans()
        SetPrivate(window, "sFilePath", path)
        Assert.Equal(1, Answering("Loan Calculator", DialogResult.Cancel, AddressOf window.Close))
        Assert.True(window.Visible)
        Assert.False(IO.File.Exists(path))
        Assert.Equal(1, Answering("Loan Calculator", DialogResult.Yes, AddressOf window.Close))
        Assert.True(IO.File.Exists(path))
        Assert.True(window.IsDisposed)

        ' Yes on a loan never saved, then Cancel in the save dialog, keeps the window open.
        Dim other = ShowLoans()
        SetPrivate(other, "sFilePath", "")
        ' With no path yet, Yes at the close prompt opens the save dialog. Cancelling that dialog
        ' must leave the window open.
        Assert.Equal(1, Answering("Save wlc Document", DialogResult.Cancel, Sub() Answering("Loan Calculator", DialogResult.Yes, AddressOf other.Close)))
        Assert.True(other.Visible)
        Assert.Equal(1, Answering("Loan Calculator", DialogResult.No, AddressOf other.Close))
        Assert.True(other.IsDisposed)
    End Sub

End Class
