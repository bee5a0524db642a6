''' <summary>
''' Drives the program's windows the way a user does: shows them, lets their queued work run,
''' answers their message boxes and reads what they print.
''' </summary>
Module Ui

    Public Function ShowLoans() As LoanCalculation
        Dim window As New LoanCalculation
        window.Show()
        Pump()
        Return window
    End Function

    Public Sub Pump()
        For i = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    Public Sub EnterLoan(ByVal loan As LoanUserControl, ByVal amount As String, ByVal rate As String, ByVal years As String)
        loan.txtLoanAmount.Text = amount
        loan.txtInterestRate.Text = rate
        loan.txtYears.Text = years
    End Sub

    ''' <summary>
    ''' Runs action, answering every message box or dialog titled caption with result; returns how
    ''' many were answered.
    ''' </summary>
    Public Function Answering(ByVal caption As String, ByVal result As DialogResult, ByVal action As Action) As Integer
        Dim answered As Integer = 0
        Dim timer As New Timer With {.Interval = 20}
        AddHandler timer.Tick, Sub()
                                   For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal And f.Text = caption).ToList()
                                       box.DialogResult = result
                                       answered += 1
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return answered
    End Function

    Public Function Output(ByVal action As Action) As String
        Dim original = Console.Out
        Dim writer As New IO.StringWriter
        Console.SetOut(writer)
        Try
            action()
        Finally
            Console.SetOut(original)
        End Try
        Return writer.ToString()
    End Function

    Public Function OpenWindow(ByVal title As String) As Form
        Return Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = title)
    End Function

    ''' <summary>
    ''' Raises one of a control's own events, as a key press or leaving the box does.
    ''' </summary>
    Public Sub Raise(ByVal control As Control, ByVal onEvent As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(onEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {e})
    End Sub

    Public Function KeyGetsIn(ByVal box As TextBox, ByVal key As Char) As Boolean
        Dim e As New KeyPressEventArgs(key)
        Raise(box, "OnKeyPress", e)
        Return Not e.Handled
    End Function

    ''' <summary>
    ''' Offers a key to the control's command keys, as a press does before the control gets it;
    ''' true when a shortcut took it.
    ''' </summary>
    Public Function KeyTaken(ByVal control As Control, ByVal keyData As Keys) As Boolean
        Return GetType(Control).GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {Message.Create(control.Handle, &H100, IntPtr.Zero, IntPtr.Zero), keyData})
    End Function

    Public Sub SetPrivate(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(target, value)
    End Sub

    Public Sub CallPrivate(ByVal target As Object, ByVal name As String)
        target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, Nothing)
    End Sub

End Module
