' Stand-in for Microsoft's report viewer control, which is not to be had here: it shows the report
' of its LocalReport as plain text, and for want of a printer prints that text to standard output.
Public Class ReportViewer
    Inherits UserControl

    Private ReadOnly view As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill, .TabStop = False, .Font = New Drawing.Font(Drawing.FontFamily.GenericMonospace, 9)}

    Public Sub New()
        Controls.Add(view)
    End Sub

    Public ReadOnly Property LocalReport As New LocalReport

    Public Sub RefreshReport()
        view.Text = LocalReport.Render()
    End Sub

    Public Function PrintDialog() As DialogResult
        Console.Write(LocalReport.Render())
        Return DialogResult.OK
    End Function

End Class
