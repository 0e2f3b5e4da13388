''' <summary>
''' One row of a day schedule with 48 half-hour cells, indexed 1 to 48 from left to right. Cell i
''' sits at x = 96 + 10 * (i - 1); for example, cell 48 is at 566. Each cell is 11 px wide, so
''' neighbouring cells overlap by one pixel.
''' </summary>
Public Class MidHourCalendarRecord
    ''' <summary>
    ''' Tells RecordCopy handlers whether Ctrl+C or Ctrl+V was pressed.
    ''' </summary>
    Public Enum CopyDirection
        Copy
        Paste
    End Enum

    ''' <summary>
    ''' These declarations hide the UserControl events of the same name. Handlers attached to this
    ''' row receive clicks from the cells, forwarded through the handlers wired in New.
    ''' </summary>
    Public Event MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event RecordCopy(ByVal sender As System.Object, ByVal direction As CopyDirection)
    Public Event EventDeleteInterval(ByVal sender As Object)

    Dim _RecordDate As DateTime

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Reduces flicker when many cells repaint at once, for example on a whole-row select.
        Me.DoubleBuffered = True

        ' Assign event handlers to the calendar cell controls
        For i As Integer = 1 To 48
            ' Cells are looked up by their designer names, CalendarCell1 to CalendarCell48, so
            ' renaming or removing one breaks this lookup. This must run after
            ' InitializeComponent, because only then do the cells exist.
            Dim thisControl As CalendarCell = CType(Me.Controls.Item("CalendarCell" & i.ToString), CalendarCell)
            AddHandler thisControl.MouseClick, AddressOf RaiseCalendarCellsMouseClickEvents
            AddHandler thisControl.MouseDoubleClick, AddressOf RaiseCalendarCellsMouseDoubleClickEvents
            AddHandler thisControl.KeyDown, AddressOf KeyCellKeyPress
        Next

    End Sub

    Public Property RecordDate() As Date
        Get
            Return _RecordDate
        End Get
        Set(ByVal value As Date)
            _RecordDate = value
        End Set
    End Property

    ' Re-raise the mouse click events
    Public Sub RaiseCalendarCellsMouseClickEvents(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Sender is the clicked CalendarCell, not this row. Handlers can cast it to read the
        ' cell's own properties.
        RaiseEvent MouseClick(sender, e)
    End Sub

    Public Sub RaiseCalendarCellsMouseDoubleClickEvents(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent MouseDoubleClick(sender, e)
    End Sub

    ''' <summary>
    ''' Select a cell or the entire row. Passing in -1 in the intMidHourIndex parameter or leaving that parameter out
    ''' will select all of the cells in the row.
    ''' </summary>
    ''' <param name="enmPosition"></param>
    ''' <param name="intMidHourIndex"></param>
    ''' <remarks></remarks>
    Public Sub SelectCell(ByVal enmPosition As CalendarCell.SelectPosition, Optional ByVal intMidHourIndex As Integer = -1)
        Dim calendarCellEntry As CalendarCell

        If intMidHourIndex = -1 Then
            ' With -1, the position passed in only decides between clearing and selecting. Any
            ' value other than None is replaced per cell: First for cell 1, Last for cell 48 and
            ' Middle for the rest.
            For index As Integer = 1 To 48
                calendarCellEntry = CType(Me.Controls.Item("CalendarCell" & index.ToString), CalendarCell)
                If enmPosition <> CalendarCell.SelectPosition.None Then

                    If index = 1 Then
                        calendarCellEntry.SelectCell(CalendarCell.SelectPosition.First)
                    ElseIf index = 48 Then
                        calendarCellEntry.SelectCell(CalendarCell.SelectPosition.Last)
                    Else
                        calendarCellEntry.SelectCell(CalendarCell.SelectPosition.Middle)
                    End If
                Else
                    calendarCellEntry.SelectCell(CalendarCell.SelectPosition.None)
                End If
            Next
        Else
            ' Callers must pass -1 or an index from 1 to 48. There is no range check here, so any
            ' other value finds no cell, and the call on Nothing throws.
            calendarCellEntry = CType(Me.Controls.Item("CalendarCell" & intMidHourIndex.ToString), CalendarCell)
            calendarCellEntry.SelectCell(enmPosition)
        End If
    End Sub

    ''' <summary>
    ''' Sets the contact name for a given calendar cell index (index going from 1 to 48 of the mid-hour).
    ''' </summary>
    ''' <param name="iCalendarCellIndex">The index of the mid-hour interval</param>
    ''' <param name="contactName">The contact name to set in the calendar cell</param>
    ''' <remarks></remarks>
    Public Sub SetContactName(ByVal iCalendarCellIndex As Integer, ByVal contactName As String)

        ' Set the contact name if the index is valid.
        If iCalendarCellIndex > 0 And iCalendarCellIndex <= 48 Then
            Dim thisControl() As System.Windows.Forms.Control
            Dim thisCell As CalendarCell

            ' The name must match exactly, so "CalendarCell1" does not also find CalendarCell10 to
            ' 19. Find searches nested controls too, and the first match is used.
            thisControl = Me.Controls.Find("CalendarCell" & iCalendarCellIndex, True)
            thisCell = thisControl(0)

            thisCell.ContactName = contactName
        End If

    End Sub

    ''' <summary>
    ''' Sets the contact name for the selected mid-hour (the 48 cells in the current row).
    ''' </summary>
    ''' <param name="contactName">The contact name to set in the calendar cell</param>
    ''' <remarks></remarks>
    Public Sub SetContactName(ByVal contactName As String)

        'For each calendar cell, set the contact name.
        Dim thisControl() As System.Windows.Forms.Control
        Dim thisCell As CalendarCell

        ' The whole-row setters apply the same value to all 48 cells, one named lookup per cell.
        For iIndex As Integer = 1 To 48

            ' Find the control and assign it to the calendarcell object, so we can set the properties.
            thisControl = Me.Controls.Find("CalendarCell" & iIndex, True)
            thisCell = thisControl(0)

            thisCell.ContactName = contactName

        Next

    End Sub

    ''' <summary>
    ''' Sets the contact ID for a given calendar cell index (index going from 1 to 48 of the mid-hour).
    ''' </summary>
    ''' <param name="iCalendarCellIndex">The index of the mid-hour interval</param>
    ''' <param name="contactId">The contact ID to set in the calendar cell</param>
    ''' <remarks></remarks>
    Public Sub SetContactId(ByVal iCalendarCellIndex As Integer, ByVal contactId As String)

        ' Check value in range
        If iCalendarCellIndex > 0 And iCalendarCellIndex <= 48 Then
            Dim thisControl() As System.Windows.Forms.Control
            Dim thisCell As CalendarCell
            thisControl = Me.Controls.Find("CalendarCell" & iCalendarCellIndex, True)
            thisCell = thisControl(0)

            thisCell.Contact = contactId
        End If

    End Sub

    ''' <summary>
    ''' Sets the contact ID for the selected mid-hour (the 48 cells in the current row)
    ''' </summary>
    ''' <param name="contactId">The contact ID to set in the calendar cell</param>
    ''' <remarks></remarks>
    Public Sub SetContactId(ByVal contactId As String)

        'For each calendar cell, set the contact ID.
        Dim thisControl() As System.Windows.Forms.Control
        Dim thisCell As CalendarCell

        For iIndex As Integer = 1 To 48
            thisControl = Me.Controls.Find("CalendarCell" & iIndex, True)
            thisCell = thisControl(0)

            thisCell.Contact = contactId
        Next

    End Sub

    ''' <summary>
    ''' Sets the color of the cell's background color property (not highlighted).
    ''' </summary>
    ''' <param name="iCalendarCellIndex">The index of the mid-hour interval</param>
    ''' <param name="color">The color to assign to the cell's background</param>
    ''' <remarks></remarks>
    Public Sub SetColor(ByVal iCalendarCellIndex As Integer, ByVal color As Color)

        If iCalendarCellIndex > 0 And iCalendarCellIndex <= 48 Then
            Dim thisControl() As System.Windows.Forms.Control
            Dim thisCell As CalendarCell

            thisControl = Me.Controls.Find("CalendarCell" & iCalendarCellIndex, True)
            thisCell = thisControl(0)

            thisCell.Color = color

        End If

    End Sub

    ''' <summary>
    ''' Sets the color of the cell's background color property (not highlighted) for the selected mid-Hour (48 cells).
    ''' </summary>
    ''' <param name="color">The color to assign to the cell's background</param>
    ''' <remarks></remarks>
    Public Sub SetColor(ByVal color As Color)

        'Foreach calenderCellEntry cell, set the color.
        Dim thisControl() As System.Windows.Forms.Control
        Dim thisCell As CalendarCell

        For iIndex As Integer = 1 To 48

            ' Find the control and assign it to the calendarcell object, so we can set the properties.
            thisControl = Me.Controls.Find("CalendarCell" & iIndex, True)
            thisCell = thisControl(0)

            thisCell.Color = color

        Next


    End Sub

    ''' <summary>
    ''' Sets the contact type for a given calendar cell index (index going from 1 to 48 of the mid-hour).
    ''' </summary>
    ''' <param name="iCalendarCellIndex">The index of the mid-hour interval</param>
    ''' <param name="contactType">The contact type to set in the calendar cell</param>
    ''' <remarks></remarks>
    Public Sub SetContactType(ByVal iCalendarCellIndex As Integer, ByVal contactType As SchedulerLib.Calendar.ContactTypeEnum)

        'If the cell index is valid
        If iCalendarCellIndex > 0 And iCalendarCellIndex <= 48 Then
            Dim thisControl() As System.Windows.Forms.Control
            Dim thisCell As CalendarCell


            thisControl = Me.Controls.Find("CalendarCell" & iCalendarCellIndex, True)
            thisCell = thisControl(0)

            thisCell.ContactType = contactType
        End If

    End Sub

    ''' <summary>
    ''' Sets the contact type for the selected mid-hour (the 48 cells in the current row)
    ''' </summary>
    ''' <param name="contactType">The contact type to set in the calendar cell</param>
    ''' <remarks></remarks>
    Public Sub SetContactType(ByVal contactType As SchedulerLib.Calendar.ContactTypeEnum)
        Dim thisControl() As System.Windows.Forms.Control
        Dim thisCell As CalendarCell

        'For each calendar cell, set the contact type.
        For iIndex As Integer = 1 To 48

            ' Find the control and assign it to the calendarcell object, so we can set the properties.
            thisControl = Me.Controls.Find("CalendarCell" & iIndex, True)
            thisCell = thisControl(0)

            thisCell.ContactType = contactType

        Next
    End Sub

    ''' <summary>
    ''' Gets the contact name for a given calendar cell index (index going from 1 to 48 of the mid-hour).
    ''' </summary>
    ''' <param name="iCalendarCellIndex">The index of the mid-hour interval</param>
    ''' <returns>A string containing the contact name</returns>
    ''' <remarks></remarks>
    Public Function GetContactName(ByVal iCalendarCellIndex As Integer) As String
        If iCalendarCellIndex > 0 And iCalendarCellIndex <= 48 Then
            Dim thisControl() As System.Windows.Forms.Control
            Dim thisCell As CalendarCell

            thisControl = Me.Controls.Find("CalendarCell" & iCalendarCellIndex, True)
            thisCell = thisControl(0)

            Return thisCell.ContactName
        Else
            ' An index outside 1 to 48 gives an empty string, not an exception. An empty result
            ' therefore does not prove that the cell has no contact.
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Gets the contact ID for a given calendar cell index (index going from 1 to 48 of the mid-hour).
    ''' </summary>
    ''' <param name="iCalendarCellIndex">The index of the mid-hour interval</param>
    ''' <returns>A string containing the contact ID</returns>
    ''' <remarks></remarks>
    Public Function GetContactId(ByVal iCalendarCellIndex As Integer) As String

        If iCalendarCellIndex > 0 And iCalendarCellIndex <= 48 Then
            Dim thisControl() As System.Windows.Forms.Control
            Dim thisCell As CalendarCell

            thisControl = Me.Controls.Find("CalendarCell" & iCalendarCellIndex, True)
            thisCell = thisControl(0)

            Return thisCell.Contact
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Gets the color of the cell's background property (not highlighted) for a given calendar cell index (index going from 1 to 48 
    ''' of the mid-hour).
    ''' </summary>
    ''' <param name="iCalendarCellIndex">The index of the mid-hour interval</param>
    ''' <returns>A Color object containing the color of the cell</returns>
    ''' <remarks></remarks>
    Public Function GetColor(ByVal iCalendarCellIndex As Integer) As Color

        If iCalendarCellIndex > 0 And iCalendarCellIndex <= 48 Then
            Dim thisControl() As System.Windows.Forms.Control
            Dim thisCell As CalendarCell

            thisControl = Me.Controls.Find("CalendarCell" & iCalendarCellIndex, True)
            thisCell = thisControl(0)

            ' For an index outside 1 to 48 the function ends without a Return, so callers get
            ' Color.Empty.
            Return thisCell.Color
        End If

    End Function

    ''' <summary>
    ''' Get the contact type for the selected cell.
    ''' </summary>
    ''' <param name="iCalendarCellIndex">The index of the mid-hour (1-48) interval</param>
    ''' <returns>The contact type of the calendar cell</returns>
    ''' <remarks></remarks>
    Public Function GetContactType(ByVal iCalendarCellIndex As Integer) As SchedulerLib.Calendar.ContactTypeEnum
        Dim thisControl() As System.Windows.Forms.Control
        Dim thisCell As CalendarCell

        If iCalendarCellIndex > 0 And iCalendarCellIndex <= 48 Then

            thisControl = Me.Controls.Find("CalendarCell" & iCalendarCellIndex, True)
            thisCell = thisControl(0)

            ' For an index outside 1 to 48 the function ends without a Return, so callers get the
            ' enum's zero value.
            Return thisCell.ContactType
        End If

    End Function

    Private Sub KeyCellKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Raise "RecordCopy" event to copy/paste between records
        If e.Control Then
            ' Only Ctrl+C and Ctrl+V raise RecordCopy. Other Ctrl combinations do nothing here.
            ' The row itself is the sender, so copy and paste work on whole records.
            If e.KeyCode = Keys.C Then
                RaiseEvent RecordCopy(Me, CopyDirection.Copy)
            ElseIf e.KeyCode = Keys.V Then
                RaiseEvent RecordCopy(Me, CopyDirection.Paste)
            End If

            ' Respond to Delete key by raising event
        ElseIf e.KeyCode = Keys.Delete Then
            ' Unlike RecordCopy, this passes the cell that had focus, so the handler knows which
            ' interval to clear. Delete is ignored while Ctrl is held.
            RaiseEvent EventDeleteInterval(sender)
        End If

    End Sub

End Class
