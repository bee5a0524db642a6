''' <summary>
''' Input rules of LoanUserControl's text boxes. Amounts are read with the current culture's
''' thousands separators, which txtLeave writes back into the boxes.
''' </summary>
Module Validator

    Public Sub txtClick(ByVal box As TextBox)
        box.SelectAll()
    End Sub

    ''' <summary>
    ''' Lets digits, Backspace and a single decimal point through.
    ''' </summary>
    Public Sub textBoxKeyPress(ByVal box As TextBox, ByVal e As KeyPressEventArgs)
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = ControlChars.Back Then
            Exit Sub
        End If
        If e.KeyChar = "." And Not box.Text.Contains(".") Then
            Exit Sub
        End If
        e.Handled = True
    End Sub

    Public Sub IntKeyPress(ByVal e As KeyPressEventArgs)
        If Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = ControlChars.Back) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' value becomes the box's number, or 0 when the box holds none.
    ''' </summary>
    Public Sub TxtChanged(ByVal box As TextBox, ByRef value As Decimal)
        ReadNumber(box.Text, value)
    End Sub

    ''' <summary>
    ''' Shows a number as 100,000.00 and clears a lone decimal point.
    ''' </summary>
    Public Sub txtLeave(ByVal box As TextBox, ByRef value As Decimal)
        If box.Text = "." Then
            box.Text = ""
        ElseIf ReadNumber(box.Text, value) Then
            box.Text = FormatNumber(value, 2)
        End If
    End Sub

    Public Sub txtInterestChange(ByVal box As TextBox, ByRef rate As Decimal)
        ReadNumber(box.Text.Replace("%", ""), rate)
    End Sub

    ''' <summary>
    ''' Shows a rate as 6.00%; the rate checks of LoanUserControl rely on the "%" standing there.
    ''' </summary>
    Public Sub txtInterestLeave(ByVal box As TextBox, ByRef rate As Decimal)
        If ReadNumber(box.Text.Replace("%", ""), rate) Then
            box.Text = FormatNumber(rate, 2) & "%"
        End If
    End Sub

    Public Function IsGreaterThanZero(ByVal box As TextBox) As Boolean
        Dim value As Decimal
        Return ReadNumber(box.Text, value) And value > 0
    End Function

    Private Function ReadNumber(ByVal text As String, ByRef value As Decimal) As Boolean
        Return Decimal.TryParse(text, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, value)
    End Function

End Module
