' Lets a user pick a month and day with no year. The text box shows a ShortDate as a capitalized
' month name followed by the day, and btnExpand toggles a MyCalendar popup placed on the hosting
' form just below the text box. Changes from the arrow keys and from the popup's
' SelectedDayChanged event both go through the SelectedDate setter, which rewrites the text and
' raises ValueChanged. The text change then copies the date back into the popup while it is shown.
' ShortDate does the date arithmetic over a fixed 366-day year in which February always has 29
' days.
Imports System.ComponentModel

Public Class SelectionCalendar

    ''' <summary>
    ''' Set when btnExpand shows the popup and cleared by MyCalendarVisibleChanged, so the button
    ''' knows whether to show or hide it.
    ''' </summary>
    Protected m_blnCalendarShown As Boolean
    Protected m_dtmSelectedDate As ShortDate
    ''' <summary>
    ''' WithEvents lets the Handles clauses on msg and MyCalendarVisibleChanged attach once
    ''' ChildFocus first creates the popup.
    ''' </summary>
    Protected WithEvents m_objCalendar As MyCalendar

    <Category("Data"), Browsable(True), Description("Date shown on text field and calendar as selected")> _
    Public Property SelectedDate() As ShortDate
        Get
            Return Me.m_dtmSelectedDate
        End Get
        Set(ByVal value As ShortDate)
            ' Assigning Nothing falls back to today's month and day through ShortDate's
            ' parameterless constructor.
            If value Is Nothing Then
                Me.m_dtmSelectedDate = New ShortDate()
            Else
                Me.m_dtmSelectedDate = value
            End If
            Dim s As String = MonthName(Me.m_dtmSelectedDate.Month)
            ' Uses the same format as ShortDate.ToString, with the month name first and the day
            ' after a space; the click and key handlers depend on that layout.
            Me.txtDate.Text = Char.ToUpper(s(0)) & Mid(s, 2).ToLower & " " & Me.m_dtmSelectedDate.Day
            RaiseEvent ValueChanged(Me, New EventArgs)
        End Set
    End Property

    Private Sub ChildFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpand.Click
        If Not Me.m_blnCalendarShown Then
            ' The popup is created on the first expand and reused after that, because hiding it
            ' keeps the instance.
            If Me.m_objCalendar Is Nothing Then Me.m_objCalendar = New MyCalendar
            Me.btnExpand.ImageKey = "ArrowUp.bmp"
            Me.m_objCalendar.SelectedDate = Me.m_dtmSelectedDate
            ' Puts the popup 8 pixels below the text box, in the coordinates of the enclosing
            ' form.
            ParentLocation(Me, Me.m_objCalendar, 0, Me.txtDate.Height + 8)
            Me.m_objCalendar.BringToFront()
            Me.m_objCalendar.Show()
            Me.m_blnCalendarShown = True
        Else
            If Not Me.m_objCalendar Is Nothing Then
                Me.m_objCalendar.Hide()
            End If
        End If
    End Sub

    Public Event ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' A date picked in the popup goes through SelectedDate, so the text and ValueChanged update
    ''' just as they do for keyboard edits.
    ''' </summary>
    Private Sub msg(ByVal sender As Object, ByVal e As EventArgs) Handles m_objCalendar.SelectedDayChanged
        Me.SelectedDate = Me.m_objCalendar.SelectedDate
    End Sub

    Private Sub MyCalendarVisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_objCalendar.VisibleChanged
        If sender.Visible = False Then
            Me.m_blnCalendarShown = False
            Me.btnExpand.ImageKey = "Calendar.bmp"
            Me.m_blnCalendarShown = False
        End If
    End Sub

    ''' <summary>
    ''' Walks up the Parent chain, adding each object's Left and Top, until it reaches one whose
    ''' type derives from Form, then moves objParent onto that form at the summed position. Example:
    ''' this control at (10, 20) inside a panel at (5, 40), starting from offset (0, 28), ends at
    ''' (15, 88).
    ''' </summary>
    Private Sub ParentLocation(ByRef obj As Object, ByRef objParent As Object, ByVal x As Integer, ByVal y As Integer)
        If obj.GetType.IsSubclassOf(GetType(Form)) Then
            objParent.Parent = obj
            objParent.Left = x
            objParent.Top = y
        Else
            ParentLocation(obj.Parent, objParent, x + obj.Left, y + obj.Top)
        End If
    End Sub

    ''' <summary>
    ''' A click inside the month name selects the whole name, and any other click selects the day,
    ''' so txtDate_KeyDown knows which part to change.
    ''' </summary>
    Private Sub txtDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.Click
        Try
            Dim i As Integer = txtDate.SelectionStart
            If i < MonthName(Me.m_dtmSelectedDate.Month).Length Then
                txtDate.Select(0, MonthName(Me.m_dtmSelectedDate.Month).Length)
            Else
                ' InStr is 1-based and turns the day number into text, so subtracting 1 gives the
                ' zero-based start of the day.
                txtDate.Select(InStr(Me.txtDate.Text, Me.m_dtmSelectedDate.Day) - 1, 2)
            End If
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Up and Down change whichever part is selected, with Up going back and Down going forward: a
    ''' numeric selection steps the day, and anything other than "/" steps the month. Left and Right
    ''' move the selection between the month and the day. After each step the same part is selected
    ''' again, so repeated presses keep changing it.
    ''' </summary>
    Private Sub txtDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDate.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Up
                    If IsNumeric(txtDate.SelectedText) Then
                        ' Crosses month ends: March 1 minus one day gives February 29. Going
                        ' before January 1 leaves the date as it is.
                        Me.SelectedDate = Me.m_dtmSelectedDate.AddDays(-1)
                        txtDate.Select(InStr(Me.txtDate.Text, Me.m_dtmSelectedDate.Day) - 1, 2)
                    ElseIf txtDate.SelectedText = "/" Then
                        Exit Select
                    Else
                        ' AddMonth trims the day to fit the target month and leaves the date
                        ' unchanged past January or December.
                        Me.SelectedDate = Me.m_dtmSelectedDate.AddMonth(-1)
                        txtDate.Select(0, MonthName(Me.m_dtmSelectedDate.Month).Length)
                    End If
                Case Keys.Down
                    If IsNumeric(txtDate.SelectedText) Then
                        Me.SelectedDate = Me.m_dtmSelectedDate.AddDays(1)
                        txtDate.Select(InStr(Me.txtDate.Text, Me.m_dtmSelectedDate.Day) - 1, 2)
                    ElseIf txtDate.SelectedText = "/" Then
                        Exit Select
                    Else
                        Me.SelectedDate = Me.m_dtmSelectedDate.AddMonth(1)
                        txtDate.Select(0, MonthName(Me.m_dtmSelectedDate.Month).Length)
                    End If
                Case Keys.Left
                    If IsNumeric(txtDate.SelectedText) Then
                        txtDate.Select(0, MonthName(Me.m_dtmSelectedDate.Month).Length)
                    End If
                Case Keys.Right
                    If Not IsNumeric(txtDate.SelectedText) Then
                        txtDate.Select(InStr(Me.txtDate.Text, Me.m_dtmSelectedDate.Day) - 1, 2)
                    End If
                Case Else
            End Select
        Catch ex As Exception
        End Try
        ' Suppressing every key stops typing, so the text only changes through SelectedDate.
        e.SuppressKeyPress = True
    End Sub

    Private Sub txtDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.TextChanged
        ' Runs after the setter rewrites the text and updates the popup only while it is shown.
        If Me.m_blnCalendarShown Then Me.m_objCalendar.SelectedDate = Me.m_dtmSelectedDate
    End Sub

End Class
''' <summary>
''' Holds a month and a day with no year and no checks; the two-integer constructor takes the day
''' first.
''' </summary>
Public Class ShortDate

    Protected m_intMonth As Integer
    Protected m_intDay As Integer

    'Constructors

    Public Sub New()
        Me.m_intDay = Now.Day
        Me.m_intMonth = Now.Month
    End Sub
    Public Sub New(ByVal dtmDate As Date)
        Me.m_intDay = dtmDate.Day
        Me.m_intMonth = dtmDate.Month
    End Sub
    Public Sub New(ByVal day As Integer, ByVal month As Integer)
        Me.m_intDay = day
        Me.m_intMonth = month
    End Sub

    'Properties
    ReadOnly Property Month() As Integer
        Get
            Return Me.m_intMonth
        End Get
    End Property

    ReadOnly Property Day() As Integer
        Get
            Return Me.m_intDay
        End Get
    End Property

    'Methods
    Public Function AddDays(ByVal days As Integer) As ShortDate

        Dim index As Integer
        Dim intDay As Integer = 0
        ' Despite its name, intMonth holds the day. It and month start as the current date, so a
        ' result that is out of range returns the same date.
        Dim intMonth As Integer = Me.m_intDay
        Dim month As Integer = Me.m_intMonth

        ' Converts the date to a day of the year, with February counted as 29 days. For example,
        ' March 1 gives 31 + 29 + 1 = 61.
        For index = 1 To Me.m_intMonth

            Select Case index
                Case CInt(2)
                    If index = Me.m_intMonth Then
                        intDay = intDay + Me.m_intDay
                    Else
                        intDay = intDay + 29
                    End If
                Case CInt(1), CInt(3), CInt(5), CInt(7), CInt(8), CInt(10), CInt(12)
                    If index = Me.m_intMonth Then
                        intDay = intDay + Me.m_intDay
                    Else
                        intDay = intDay + 31
                    End If
                Case CInt(4), CInt(6), CInt(9), CInt(11)
                    If index = Me.m_intMonth Then
                        intDay = intDay + Me.m_intDay
                    Else
                        intDay = intDay + 30
                    End If
            End Select
        Next

        ' Only results from 1 to 366 are converted back; anything else does not roll over into
        ' another year.
        If intDay + days > 0 And intDay + days < 367 Then

            intDay = intDay + days

            Dim NewDate As ShortDate = ConvertDay(intDay)

            intMonth = NewDate.m_intDay
            month = NewDate.m_intMonth

        End If

        ' The argument order matches the (day, month) constructor, because intMonth holds the day.
        Return New ShortDate(intMonth, month)

    End Function
    Public Function AddMonth(ByVal months As Integer) As ShortDate

        Dim intDay As Integer = Me.m_intDay
        Dim intMonth As Integer = Me.m_intMonth

        If intMonth + months > 0 And intMonth + months < 13 Then

            intMonth = intMonth + months

            ' Only shorter target months need trimming. For example, January 31 plus one month
            ' gives February 29.
            Select Case intMonth
                Case CInt(2)
                    If intDay > 29 Then
                        intDay = 29
                    End If
                Case CInt(4), CInt(6), CInt(9), CInt(11)
                    If intDay > 30 Then
                        intDay = 30
                    End If
            End Select

        End If

        Return New ShortDate(intDay, intMonth)

    End Function
    ''' <summary>
    ''' Reverses the day count from AddDays using cumulative month ends, with intLeap fixed at 1 for
    ''' a 29-day February. Day 60 becomes February 29, day 61 becomes March 1 (61 - 59 - 1), and day
    ''' 366 becomes December 31.
    ''' </summary>
    Private Function ConvertDay(ByVal intDay As Integer) As ShortDate

        Dim intLeap As Integer = 1

        If intDay < 32 Then

            Return New ShortDate(intDay, 1)

        ElseIf intDay < 60 + intLeap Then

            Return New ShortDate(intDay - 31, 2)

        ElseIf intDay < 91 + intLeap Then

            Return New ShortDate(intDay - 59 - intLeap, 3)

        ElseIf intDay < 121 + intLeap Then

            Return New ShortDate(intDay - 90 - intLeap, 4)

        ElseIf intDay < 152 + intLeap Then

            Return New ShortDate(intDay - 120 - intLeap, 5)

        ElseIf intDay < 182 + intLeap Then

            Return New ShortDate(intDay - 151 - intLeap, 6)

        ElseIf intDay < 213 + intLeap Then

            Return New ShortDate(intDay - 181 - intLeap, 7)

        ElseIf intDay < 244 + intLeap Then

            Return New ShortDate(intDay - 212 - intLeap, 8)

        ElseIf intDay < 274 + intLeap Then

            Return New ShortDate(intDay - 243 - intLeap, 9)

        ElseIf intDay < 305 + intLeap Then

            Return New ShortDate(intDay - 273 - intLeap, 10)

        ElseIf intDay < 335 + intLeap Then

            Return New ShortDate(intDay - 304 - intLeap, 11)

        Else

            Return New ShortDate(intDay - 334 - intLeap, 12)

        End If

    End Function
    Public Overrides Function ToString() As String
        Dim s As String = MonthName(Me.m_intMonth)
        Return Char.ToUpper(s(0)) & Mid(s, 2).ToLower & " " & Me.m_intDay
    End Function
    ''' <summary>
    ''' Puts the day first, then a slash, then the month name exactly as MonthName returns it,
    ''' without the capital letter that ToString adds.
    ''' </summary>
    Public Function ToShortDateString() As String
        Return Me.m_intDay & "/" & MonthName(Me.m_intMonth)
    End Function

End Class
