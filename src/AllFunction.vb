''' <summary>
''' Helpers shared by the main window's loan tabs and each loan's own tab control and schedule
''' grid.
''' </summary>
Module AllFunction

    Public Function isWhole(ByVal text As String) As Boolean
        Dim value As Decimal
        Return Decimal.TryParse(text, value) AndAlso value = Decimal.Truncate(value)
    End Function

    ''' <summary>
    ''' In a text box, Ctrl+V pastes and Ctrl+A selects all; they reach the window's Print Preview
    ''' and Save As shortcuts only from other controls. Under Mono the first container above the
    ''' box takes menu shortcuts, so both the window and each loan ask this.
    ''' </summary>
    Public Function TextBoxKeepsKey(ByVal active As Control, ByVal keyData As Keys) As Boolean
        Return TypeOf active Is TextBox And (keyData = (Keys.Control Or Keys.V) Or keyData = (Keys.Control Or Keys.A))
    End Function

    Public Sub DataGridViewErrorMessage()
        MessageBox.Show("Please enter an amount in the Additional Payment cell.", "Additional Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Sets the column's fore colour only when it differs, since a change repaints the grid and
    ''' this runs on every Paint.
    ''' </summary>
    Public Sub ChangeColor(ByVal grid As DataGridView, ByVal column As Integer)
        Dim style As DataGridViewCellStyle = grid.Columns(column).DefaultCellStyle
        If style.ForeColor <> Color.Blue Then
            style.ForeColor = Color.Blue
        End If
    End Sub

    ''' <summary>
    ''' Draws one tab header, the selected one in the window's teal, and keeps the selected
    ''' header's left edge and size for the rename box.
    ''' </summary>
    Public Sub DrawTabHeader(ByVal sender As Object, ByVal e As DrawItemEventArgs, ByVal tabs As TabControl, ByRef LocationX As Decimal, ByRef LWidth As Decimal, ByRef LHeight As Decimal)
        Dim text As String = tabs.TabPages(e.Index).Text
        If e.Index = tabs.SelectedIndex Then
            e.Graphics.FillRectangle(Brushes.Teal, e.Bounds)
            TextRenderer.DrawText(e.Graphics, text, e.Font, e.Bounds, Color.White)
            LocationX = e.Bounds.Left
            LWidth = e.Bounds.Width
            LHeight = e.Bounds.Height
        Else
            e.Graphics.FillRectangle(SystemBrushes.Control, e.Bounds)
            TextRenderer.DrawText(e.Graphics, text, e.Font, e.Bounds, SystemColors.ControlText)
        End If
    End Sub

    Public Sub TabRight_Click(ByVal menu As ContextMenuStrip, ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            menu.Show(CType(sender, Control), e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected loan tab. Another loan tab is selected first: the one before it, or
    ''' the next one when it is the first. With none left the placeholder is selected, and entering
    ''' it adds a fresh loan tab. The caller removes userControl(RemoveIndex).
    ''' </summary>
    Public Function DeleteTab(ByVal tabs As TabControl, ByRef MouseOnTab As Boolean, ByRef RemoveIndex As Integer) As Boolean
        Dim index As Integer = tabs.SelectedIndex
        If index <= 0 Then
            Return False
        End If
        MouseOnTab = False
        RemoveIndex = index - 1
        If tabs.TabCount > 2 Then
            tabs.SelectedIndex = If(index > 1, index - 1, index + 1)
        End If
        tabs.TabPages.RemoveAt(index)
        If tabs.TabCount = 1 Then
            tabs.SelectedIndex = 0
        End If
        Return True
    End Function

    Public Sub findRenameLocation(ByRef LWidth As Decimal, ByRef LHeight As Decimal, ByRef LocationX As Decimal, ByVal tabs As TabControl)
        Dim header As Rectangle = tabs.GetTabRect(tabs.SelectedIndex)
        LocationX = tabs.Left + header.Left
        LWidth = header.Width
        LHeight = header.Height
    End Sub

    ''' <summary>
    ''' Lays the rename box over the selected header, filled with the title less its trailing
    ''' space.
    ''' </summary>
    Public Sub RenameTab(ByVal tabs As TabControl, ByVal box As TextBox, ByVal LWidth As Decimal, ByVal LHeight As Decimal, ByVal LocationX As Decimal, ByVal top As Integer)
        Dim title As String = tabs.SelectedTab.Text
        If title.EndsWith(" ") Then
            title = title.Remove(title.Length - 1)
        End If
        box.SetBounds(LocationX, top + tabs.GetTabRect(tabs.SelectedIndex).Top, LWidth, LHeight)
        box.Text = title
        box.BringToFront()
        box.Visible = True
        box.Focus()
        box.SelectAll()
    End Sub

End Module
