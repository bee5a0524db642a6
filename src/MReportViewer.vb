''' <summary>
''' Shows the loan report that LoanUserControl.Preview fills; with PrintOnly set it prints the
''' report and closes instead of staying open as a preview.
''' </summary>
Public Class MReportViewer
    Public PrintOnly As Boolean

    Private Sub MReportViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReportViewer1.RefreshReport()
        If PrintOnly Then
            ReportViewer1.PrintDialog()
            Me.Close()
        End If
    End Sub

End Class
