''' <summary>
''' Checks the loan report through print preview and printing, using a window whose first loan holds
''' 100000 at 6% for 30 years. ScheduleRows counts the schedule lines in the report text.
''' </summary>
Public Class ReportTests

    Private Shared Function HomeLoan() As LoanUserControl
        Dim loan = ShowLoans().userControl(0)
        EnterLoan(loan, "100000", "6", "30")
        loan.Title = "Home "
        Return loan
    End Function

    Private Shared Function ScheduleRows(ByVal report As String) As Integer
        ' Multiline makes ^ match at each line start, so only lines that begin with digits and a
        ' tab count. 30 years of monthly payments gives 360 such lines.
        Return Text.RegularExpressions.Regex.Matches(report, "^\d+\t", Text.RegularExpressions.RegexOptions.Multiline).Count
    End Function

    ' The report viewer refuses a parameter that LoanReport.rdlc does not declare, so this also
    ' fails when Preview sets one that the report lacks.
    <Fact>
    Public Sub PrintPreviewShowsTheLoanReport()
        HomeLoan().PPreview()
        Pump()
        Dim preview = CType(OpenWindow("Loan Calculation - Print Preview"), MReportViewer)
        Dim report As String = preview.ReportViewer1.Controls(0).Text
        Assert.Contains("Title: Home", report)
        Assert.Contains("Payment Frequency: Monthly", report)
        Assert.Contains("Loan Amount: 100000", report)
        Assert.Contains("Payment Amount: 599.55", report)
        ' 360 payments of 599.55 total about 215,838. Taking away the 100000 borrowed leaves the
        ' 115,838.19 of interest.
        Assert.Contains("Total Interest Paid: 115,838.19", report)
        Assert.Contains("Payment Label: Monthly Payment:", report)
        Assert.Equal(360, ScheduleRows(report))
        preview.Close()

        ' A loan not yet calculated previews with its empty results.
        ShowLoans().userControl(0).PPreview()
        Pump()
        ' OpenWindow returns Nothing when no title matches, so Close then throws and the test
        ' fails.
        OpenWindow("Loan Calculation - Print Preview").Close()
    End Sub

    <Fact>
    Public Sub PrintSendsTheReportToThePrinterAndCloses()
        Dim loan = HomeLoan()
        Dim printed = Output(Sub()
                                 loan.PPrint()
                                 Pump()
                             End Sub)
        Assert.Contains("Title: Home", printed)
        Assert.Contains("Total Amount Paid: 215,838.19", printed)
        Assert.Equal(360, ScheduleRows(printed))
        ' All is true for an empty sequence, so this passes whether the viewer was disposed or is
        ' no longer in OpenForms.
        Assert.True(Application.OpenForms.OfType(Of MReportViewer).All(Function(viewer) viewer.IsDisposed))
    End Sub

End Class
