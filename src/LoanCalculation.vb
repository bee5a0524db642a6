' Hosts a tabbed loan calculator in a window. Tab 0 is a placeholder that creates a new loan tab
' when it is entered, and each later tab holds one LoanUserControl, kept in the userControl list
' one position behind its tab index. Loans are saved to and loaded from a file through a LoanCalc
' object, and opening a second file while this one is in use starts another window on its own STA
' thread. sFilePath links the open, save and close paths: an empty value means no file is chosen,
' and saving then writes nothing.
Imports System.IO
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Drawing

Public Class LoanCalculation
    ''' <summary>
    ''' Parallel to the tab pages but shifted by one, so the control for TabPages(k) is
    ''' userControl(k - 1); every lookup from SelectedIndex subtracts 1 for this reason.
    ''' </summary>
    Public userControl As New Generic.List(Of LoanUserControl)
    ''' <summary>
    ''' Gate for LoanNewTab: while False, that method adds a tab only if no loan tab is left.
    ''' </summary>
    Public MouseOnTab As Boolean = True
    Dim LocationX, LocationY, LWidth, LHeight As Decimal
    Dim LeftClick As Boolean
    ''' <summary>
    ''' Counter for the default titles "Loan Calculator1 ", "Loan Calculator2 " and so on; it resets
    ''' only when the placeholder is the only tab.
    ''' </summary>
    Dim num As Integer = 0
    ''' <summary>
    ''' Used as the userControl index after DeleteTab reports success.
    ''' </summary>
    Dim RemoveIndex As Integer
    Public ThemesColor As Color
    Public DataChange As Boolean = False
    Dim FindNewTabPosition As Boolean = False
    Dim startPoint As Decimal

    Public Sub New()
        InitializeComponent()
        ' OwnerDrawFixed makes the tab control raise DrawItem for each header, so the headers come
        ' from AllFunction.DrawTabHeader rather than the default look.
        TabControl1.DrawMode = TabDrawMode.OwnerDrawFixed
        AddHandler TabControl1.DrawItem, AddressOf TabControl1_DrawItem
    End Sub

    Private Sub TabControl1_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        AllFunction.DrawTabHeader(sender, e, TabControl1, LocationX, LWidth, LHeight)
    End Sub
    Private Sub TabControl1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TabControl1.KeyUp
        ' Pressing Enter then triggers the selected loan's own button; the index is shifted past
        ' the placeholder tab.
        Me.AcceptButton = userControl(TabControl1.SelectedIndex - 1).btnEnter
    End Sub
    Private Sub TabControl1_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TabControl1.MouseClick

        ' A right click does not select a tab on its own, so the tab under the cursor is selected
        ' first and the menu actions then work on that tab.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim FindTab As Integer
            For FindTab = 0 To TabControl1.TabCount - 1
                If TabControl1.GetTabRect(FindTab).Contains(e.Location) Then
                    TabControl1.SelectedIndex = FindTab
                    Exit For
                End If
            Next
        End If
        AllFunction.TabRight_Click(ContextMenuStrip1, sender, e)
    End Sub
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' Returning False leaves the key unhandled at form level, so the active control receives
        ' it instead of the form's shortcuts or AcceptButton.
        If AllFunction.TextBoxKeepsKey(ActiveControl, keyData) Then Return False
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        If DeleteTab(TabControl1, MouseOnTab, RemoveIndex) Then
            ' The tab is already gone, so the matching control is dropped to keep the list aligned
            ' with the tabs.
            userControl.RemoveAt(RemoveIndex)
            DataChange = True
        End If
        ' Put back to True so that later visits to the placeholder tab create loans again.
        MouseOnTab = True
    End Sub
    Private Sub RenameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        findRenameLocation(LWidth, LHeight, LocationX, TabControl1)
        RenameTab(TabControl1, txtRename, LWidth, LHeight, LocationX, 79)
    End Sub
    Private Sub txtRename_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRename.Leave
        ' The trailing space matches the default titles built in LoanNewTab, and the same text is
        ' copied to the control's Title so a later save keeps it.
        TabControl1.TabPages(TabControl1.SelectedIndex).Text = txtRename.Text & " "
        userControl(TabControl1.SelectedIndex - 1).Title = TabControl1.TabPages(TabControl1.SelectedIndex).Text
        txtRename.Visible = False
    End Sub
    Private Sub LoanCalculation_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Yes saves before closing, Cancel keeps the form open, and No closes without saving. A Yes
        ' whose save dialog is cancelled keeps the form open too, as nothing was saved.
        Dim msgb As DialogResult = MessageBox.Show("Do you want to save the changes?", "Loan Calculator", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
        If msgb = DialogResult.Yes Then
            Call SaveToolStripMenuItem_Click(sender, e)
            If sFilePath = "" Then e.Cancel = True
        ElseIf msgb = DialogResult.Cancel Then
            e.Cancel = True
        End If
    End Sub
    Private Sub LoanCalculation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs on every start: the first run opens a thanks page, and later runs open the home
        ' page.
        OpenURL()
        CustomerAlert()
        TabControl1.BringToFront()
        Dim args As String
        ' The last non-empty command-line argument becomes the file to open, unless the window was
        ' given its file before Load (OpenNewFile's second window).
        If sFilePath = "" Then
            For Each args In My.Application.CommandLineArgs
                Try
                    If args <> "" Then
                        sFilePath = args
                    End If
                Catch ex As Exception

                End Try
            Next
        End If
        ' Shows the path that will be loaded; OpenFiles does nothing if it is empty or the file is
        ' missing, so the window then keeps its default tabs.
        lbLocation.Text = sFilePath
        OpenFiles()
        OpenLoan()
    End Sub
    ''' <summary>
    ''' Shows a text fetched online in lbads when it is not empty; any network or read error is
    ''' swallowed, so the window still opens offline.
    ''' </summary>
    Private Sub CustomerAlert()
        Try
            Dim Content As String = ReadOnlineTextFile("http://www.vendor.example/FreeSoftware.txt")
            If Content <> "" Then
                lbads.Visible = True
                lbads.Text = Content
            End If
        Catch ex As Exception

        End Try
        
    End Sub
    Private Function ReadOnlineTextFile(ByVal URL As String) As String
        Dim objWebReq As System.Net.WebRequest = System.Net.WebRequest.Create(URL)
        ' Sends the current user's Windows credentials with the request; GetResponse throws on
        ' failure, and CustomerAlert catches it.
        objWebReq.Credentials = System.Net.CredentialCache.DefaultCredentials
        Dim objResp As System.Net.HttpWebResponse = objWebReq.GetResponse()
        ' The response is closed even when the read fails.
        Try
            Dim objStream As IO.Stream = objResp.GetResponseStream()
            Dim objSR As New IO.StreamReader(objStream)
            Dim sTemp As String = objSR.ReadToEnd()
            objSR.Close()
            objStream.Close()
            Return sTemp
        Finally
            objResp.Close()
        End Try
    End Function
    Public Sub LoanNewTab()
        Dim newTabpage As New TabPage
        Dim newusercontrol As New LoanUserControl
        ' With only the placeholder left, numbering starts again, so the first new tab is "Loan
        ' Calculator1 ".
        If TabControl1.TabCount <= 1 Then
            num = 0
        End If
        ' Normal path: the new tab becomes the last page and is selected, which also moves the
        ' selection off the placeholder.
        If MouseOnTab Then
            num += 1
            userControl.Add(newusercontrol)
            newTabpage.Controls.Add(newusercontrol)
            newTabpage.Text = "Loan Calculator" & num & " "
            TabControl1.TabPages.Add(newTabpage)
            With newusercontrol
                .Dock = DockStyle.Fill
            End With
            TabControl1.SelectedIndex = TabControl1.TabCount - 1
        End If
        ' Fallback for when MouseOnTab is False, so that at least one loan tab still exists; if
        ' the first block already added a tab, the count is 2 or more and this block is skipped.
        If TabControl1.TabCount - 1 < 1 Then
            num += 1
            userControl.Add(newusercontrol)
            newTabpage.Controls.Add(newusercontrol)
            newTabpage.Text = "Loan Calculator" & num & " "
            TabControl1.TabPages.Add(newTabpage)
            With newusercontrol
                .Dock = DockStyle.Fill
            End With
            TabControl1.SelectedIndex = TabControl1.TabCount - 1
        End If
    End Sub
    Private Sub NewTab_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewTab.Enter
        ' Entering the placeholder tab creates a new loan tab and selects it. Mono raises Enter in
        ' the midst of a tab change, so the loan is added once the change is done, and only while
        ' the placeholder is still the selected tab.
        BeginInvoke(New MethodInvoker(Sub() If TabControl1.SelectedTab Is NewTab Then LoanNewTab()))
    End Sub
    Private Sub btnAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        Dim LAbout As New AboutBox1
        LAbout.Show()
    End Sub
    Private Sub PrintPreviewToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem1.Click
        ' The selected tab index minus one picks that tab's control.
        userControl(TabControl1.SelectedIndex - 1).PPreview()
    End Sub
    Private Sub PrintToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem1.Click
        userControl(TabControl1.SelectedIndex - 1).PPrint()
    End Sub
    Private LCalculator As New List(Of LoanData)
    Private LoanCalc As New LoanCalc
    Private Sub SaveAsFiles()
        If sFilePath = "" Then
            Exit Sub
        End If
        Dim month As String = ""
        LoanCalc.LoanList.Clear()
        For i = 0 To userControl.Count - 1
            ' Any term text other than the four named ones is saved as "Annually", for example an
            ' empty combo box.
            If userControl(i).comboboxTerm.Text = "Monthly" Then
                month = "Monthly"
            ElseIf userControl(i).comboboxTerm.Text = "Bi-Weekly" Then
                month = "Bi-Weekly"
            ElseIf userControl(i).comboboxTerm.Text = "Quarterly" Then
                month = "Quarterly"
            ElseIf userControl(i).comboboxTerm.Text = "Semi-Annually" Then
                month = "Semi-Annually"
            Else
                month = "Annually"
            End If
            ' The title is read from TabPages(i + 1) because page 0 is the placeholder.
            Dim LData As New LoanData(userControl(i).RALoanAmount, userControl(i).RAYear, userControl(i).RARate, userControl(i).RaTerm, userControl(i).txtDate.Text, TabControl1.TabPages(i + 1).Text, userControl(i).YearOfEstimate, month)
            ' The raw text box contents are stored alongside the numeric values so that reopening
            ' restores exactly what the user typed.
            LData.txtLoanAmount = userControl(i).txtLoanAmount.Text
            LData.txtRate = userControl(i).txtInterestRate.Text
            LData.txtYear = userControl(i).txtYears.Text
            LCalculator.Add(LData)
        Next
        LoanCalc.LoanList = LCalculator
        ' Writes the whole list at once, so the file holds one entry per loan tab in tab order.
        Projectserializer.Serialize(sFilePath, LoanCalc)
    End Sub
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        ' A cancelled dialog leaves sFilePath empty, so nothing is written, and the old path is
        ' restored.
        Dim OldPath As String = sFilePath
        sFilePath = ""
        OpenSaveDialog()
        SaveAsFiles()
        If sFilePath = "" Then sFilePath = OldPath
        lbLocation.Text = sFilePath
    End Sub
    Private Sub OpenSaveDialog()
        Try
            SaveFileDialog1.Title = "Save wlc Document"
            SaveFileDialog1.Filter = "wlc Documents (*.wlc)|*.wlc"
            ' A cancelled or failing dialog leaves sFilePath as it was, so callers that cleared it
            ' first can tell that nothing was chosen.
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        Catch ex As System.Exception
            Exit Sub
        End Try
        sFilePath = SaveFileDialog1.FileName
    End Sub
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' A window that already has a file, or has had a tab deleted, is kept as it is, and the
        ' chosen file opens in a new window instead.
        If sFilePath <> "" Or DataChange Then
            OpenInNewWindow()
        Else
            OpenOpenDialog()
            OpenFiles()
            OpenLoan()
            lbLocation.Text = sFilePath
        End If
    End Sub
    Private Sub OpenInNewWindow()
        ' The flag makes OpenOpenDialog store its result in NewFileLocation rather than replacing
        ' this window's sFilePath.
        OpenNewdata = True
        NewFileLocation = ""
        OpenOpenDialog()
        If NewFileLocation = "" Then
            Exit Sub
        End If
        Dim LThread As New Threading.Thread(AddressOf OpenNewFile)
        ' Windows Forms and its dialogs need a single-threaded apartment, and Application.Run
        ' gives the new window a message loop of its own on this thread.
        LThread.SetApartmentState(Threading.ApartmentState.STA)
        LThread.Start()
        OpenNewdata = False
    End Sub
    Private Sub OpenNewFile()
        Dim LoanNewWindow As New LoanCalculation

        ' Set before Run so that the new window's Load opens this file instead of reading the
        ' command line.
        LoanNewWindow.sFilePath = NewFileLocation
        Windows.Forms.Application.Run(LoanNewWindow)
    End Sub
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As system.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        If sFilePath = "" Then
            ' The dialog is shown only when there is no path yet; if it is cancelled, sFilePath
            ' stays empty and SaveAsFiles writes nothing.
            OpenSaveDialog()
        End If
        SaveAsFiles()
        lbLocation.Text = sFilePath
    End Sub
    Dim sFilePath As String
    Dim NewFileLocation As String
    Private Sub OpenOpenDialog()
        OpenFileDialog1.Title = "Open wlc Document"
        OpenFileDialog1.Filter = "wlc Documents (*.wlc)|*.wlc"
        ' On cancel, neither sFilePath nor NewFileLocation changes.
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        If OpenNewdata Then
            NewFileLocation = OpenFileDialog1.FileName
        Else
            sFilePath = OpenFileDialog1.FileName
        End If
    End Sub
    Private Sub OpenFiles()
        If sFilePath = "" Then Exit Sub
        If File.Exists(sFilePath) = False Then Exit Sub
        ' Replaces the whole LoanCalc, so OpenLoan rebuilds the tabs from the file's list; errors
        ' thrown by Deserialize are not caught here.
        LoanCalc = Projectserializer.Deserialize(sFilePath)
    End Sub
    Dim OpenNewdata As Boolean
    Private Sub OpenLoan()
        ' An empty list leaves the current tabs untouched.
        If LoanCalc.LoanList.Count > 0 Then
            ' Adds tabs until there is one loan tab per saved loan plus the placeholder; for
            ' example, 3 loans need TabCount 4.
            While TabControl1.TabCount < LoanCalc.LoanList.Count + 1
                LoanNewTab()
            End While
            MouseOnTab = False
            ' Each pass removes the selected tab and its control, then selects the new last tab.
            ' For example, with 2 loans and 4 loan tabs, and the last one selected, tabs 4 and
            ' then 3 are removed, leaving TabCount 3.
            While TabControl1.TabCount > LoanCalc.LoanList.Count + 1
                userControl.RemoveAt(TabControl1.SelectedIndex - 1)
                TabControl1.TabPages.RemoveAt(TabControl1.SelectedIndex)
                TabControl1.SelectedIndex = TabControl1.TabCount - 1
            End While
            MouseOnTab = True
            For i = 0 To LoanCalc.LoanList.Count - 1
                userControl.Item(i).RALoanAmount = LoanCalc.LoanList.Item(i).LoanAmount
                userControl.Item(i).RARate = LoanCalc.LoanList.Item(i).Rate
                userControl.Item(i).RAYear = LoanCalc.LoanList.Item(i).Year
                userControl.Item(i).RaTerm = LoanCalc.LoanList.Item(i).Term
                userControl.Item(i).txtDate.Text = LoanCalc.LoanList.Item(i).Date1
                userControl.Item(i).txtLoanAmount.Text = LoanCalc.LoanList.Item(i).txtLoanAmount
                userControl.Item(i).txtInterestRate.Text = LoanCalc.LoanList(i).txtRate
                userControl.Item(i).txtYears.Text = LoanCalc.LoanList(i).txtYear
                userControl.Item(i).comboboxTerm.Text = LoanCalc.LoanList(i).Cal
                If LoanCalc.LoanList.Item(i).Term > 0 Then
                    ' A term of 0 or less leaves the months box as it is.
                    userControl.Item(i).txtMonths.Text = LoanCalc.LoanList.Item(i).Term
                End If
                TabControl1.TabPages.Item(i + 1).Text = LoanCalc.LoanList.Item(i).Title
                userControl.Item(i).YearOfEstimate = LoanCalc.LoanList.Item(i).YearList
                ' Called last, after the amount, rate, term, dates and year list are all set, so
                ' it works from the loaded values.
                userControl.Item(i).ReCaleMonthOfInterest()
            Next
        End If
    End Sub
    Private Sub ToolStripLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripLabel2.Click
        OpenURL()
    End Sub
    Private Sub OpenURL()
        ' The setting is saved at once, so the thanks page opens only on the first run, even if
        ' the program later ends abnormally.
        If My.Settings.FirstTimeOpen Then
            Process.Start("http://vendor.example/LCThanks.aspx")
            My.Settings.FirstTimeOpen = False
            My.Settings.Save()
        Else
            Process.Start("http://vendor.example")
        End If
    End Sub
    Private Sub lbads_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbads.Click
        OpenURL()
    End Sub
End Class
