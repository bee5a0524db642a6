''' <summary>
''' Exercises the main loan window through the Ui helpers. Each test builds a window with ShowLoans,
''' which shows it and pumps queued messages, then checks its start-up layout, the about box, which
''' page opens on start and whether the notice label appears. The first-run setting and
''' WebRequest.DefaultWebProxy are shared by the whole process, so a test that changes them sets or
''' restores them itself.
''' </summary>
Public Class ProgramTests

    <Fact>
    Public Sub StartShowsThePlaceholderAndOneLoanTab()
        Dim window = ShowLoans()
        Assert.Equal("Loan Calculator", window.Text)
        ' Texts are compared exactly, trailing spaces included.
        Assert.Equal({"New Tab", "Loan Calculator1 "}, window.TabControl1.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
        ' Index 1 is the loan tab, so the placeholder at index 0 is not the selected tab.
        Assert.Equal(1, window.TabControl1.SelectedIndex)
        Assert.Equal(1, window.userControl.Count)
        Assert.Equal({"Open ", "Save", "Print", "About", "More Products"}, window.ToolStrip1.Items.Cast(Of ToolStripItem).Skip(1).Select(Function(i) i.Text))
        Assert.True(window.lbLocation.Visible)
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramAndOkClosesIt()
        Dim window = ShowLoans()
        window.btnAbout.PerformClick()
        ' The about box opens from queued work, so it appears in OpenForms only after pumping.
        Pump()
        Dim about = Application.OpenForms.OfType(Of AboutBox1).Single()
        Assert.Equal("Loan Calculator", about.LabelProductName.Text)
        Assert.Equal("Version 1.0.0.0", about.LabelVersion.Text)
        Assert.Contains("Copyright", about.LabelCopyright.Text)
        Assert.Contains("payment schedule", about.TextBoxDescription.Text)
        about.OKButton.PerformClick()
        Pump()
        Assert.True(about.IsDisposed)
    End Sub

    <Fact>
    Public Sub ThanksPageOnlyOnTheFirstStartThenTheHomePage()
        Global.LoanCalculator.My.MySettings.Default.FirstTimeOpen = True
        Dim window As LoanCalculation = Nothing
        ' Output captures what the window writes to the console during the call, and Trim drops
        ' the line break.
        Assert.Equal("Opening http://vendor.example/LCThanks.aspx", Output(Sub() window = ShowLoans()).Trim())
        Assert.False(Global.LoanCalculator.My.MySettings.Default.FirstTimeOpen)
        Assert.Equal("Opening http://vendor.example", Output(Sub() ShowLoans()).Trim())
        Assert.Equal("Opening http://vendor.example", Output(AddressOf window.ToolStripLabel2.PerformClick).Trim())
    End Sub

    <Fact>
    Public Sub VendorNoticeIsShownWhenTheSiteAnswers()
        ' Port 0 lets the system pick a free port. The listener stops at once so the server can
        ' bind that port.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Dim original = Net.WebRequest.DefaultWebProxy
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", port)
        Try
            ' Nothing listens on that port yet, so the label stays hidden.
            Assert.False(ShowLoans().lbads.Visible)
            Dim site = Reflection.Assembly.LoadFrom(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VendorSite.exe"))
            Dim server As New Threading.Thread(Sub() site.EntryPoint.Invoke(Nothing, {New String() {port.ToString()}})) With {.IsBackground = True}
            server.Start()
            Dim started = Date.Now
            Do
                Try
                    Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
                    End Using
                    Exit Do
                Catch ex As Net.Sockets.SocketException When Date.Now < started.AddSeconds(10)
                    Threading.Thread.Sleep(50)
                End Try
            Loop
            Dim window = ShowLoans()
            Assert.True(window.lbads.Visible)
            Assert.Equal(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www", "FreeSoftware.txt")), window.lbads.Text)
        Finally
            Net.WebRequest.DefaultWebProxy = original
        End Try
    End Sub

End Class
