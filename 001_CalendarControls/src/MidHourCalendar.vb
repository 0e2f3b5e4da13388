' Shows a scrolling window of twenty consecutive days, one MidHourCalendarRecord row per day with
' 48 half-hour cells, and paints each calendar interval that reaches into it in its contact's
' colour. Initialize fixes the window around a middle day and calls UpdateCalendarControl, which
' clears every row through ResetCalendar and then repaints; SelectInterval, the scroll bar and the
' mouse wheel all come back through that path. Rows are always looked up by the name
' "MidHourCalendarRecord" plus a number, so a computed row number outside 1 to 20 finds no control
' and that part of an interval is skipped. Row clicks, copy/paste and delete requests arrive
' through handlers wired in the constructor; deletes and pastes write through an OleDb connection
' and then raise RecordModified.
Imports System.Data.OleDb
Imports Utility
Imports SchedulerLib

Public Class MidHourCalendar

#Region "DataMember"

    Private _mCalendar As SchedulerLib.Calendar
    Private _mPeople As SchedulerLib.People

    ''' <summary>
    ''' The day shown in row 10; Initialize keeps only its month and day and puts it in the current
    ''' year.
    ''' </summary>
    Private _Middle As Date
    ''' <summary>
    ''' Date of row 1 at midnight; row i shows _IterStartDate plus i - 1 days, and every row number
    ''' is counted from here.
    ''' </summary>
    Private _IterStartDate As Date
    ''' <summary>
    ''' One day past row 20 (start plus 20), used as the upper bound when UpdateCalendarControl
    ''' picks intervals.
    ''' </summary>
    Private _IterEndDate As Date

    Private _ResourceManager As ResourceManagerContainer

    ''' <summary>
    ''' Set while a scroll is being applied so that a nested Scroll call does not move the window a
    ''' second time.
    ''' </summary>
    Private _bScrolling As Boolean
    Private _mFirstCall As MidHourCalendarRecord
    Private _mLastCall As MidHourCalendarRecord
    ''' <summary>
    ''' Start and stop given to SelectInterval; UpdateCalendarControl highlights the interval whose
    ''' StartDate equals _dtmStartTime.
    ''' </summary>
    Private _dtmStartTime As Date
    Private _dtmEndTime As Date
    Private _bDeleting As Boolean
    Private _bBoxMoving As Boolean

    ''' <summary>
    ''' Day of the row last clicked; ShowBoxAtDate puts the marker back on it after each scroll.
    ''' </summary>
    Private _dtmLastDayClicked As Date
    ''' <summary>
    ''' The day of the row last copied; Date.MinValue until a copy.
    ''' </summary>
    Private _dtmCopiedDay As Date

#End Region

#Region "Methods"

    ''' <summary>
    ''' Wires the click, double-click, copy and delete events of each of the twenty rows to this
    ''' control's handlers. A missing row makes the (0) index on an empty Find result throw, which
    ''' is logged and rethrown, so construction fails.
    ''' </summary>
    Public Sub New()

        Dim i As Integer
        Dim rec As MidHourCalendarRecord

        InitializeComponent()

        Try
            For i = 1 To 20

                rec = DirectCast(Me.Controls.Find("MidHourCalendarRecord" & CType(i, String), True)(0), MidHourCalendarRecord)

                If Not rec Is Nothing Then
                    AddHandler rec.MouseClick, AddressOf CorridorMouseClickHanlder
                    AddHandler rec.MouseDoubleClick, AddressOf CorridorDoubleClickHandler
                    AddHandler rec.RecordCopy, AddressOf RecordCopyFeedbackHandler
                    AddHandler rec.EventDeleteInterval, AddressOf IntervalDeleteRequestedHandler

                End If

            Next

        Catch ex As Exception
            WriteToLogFile(ex)
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Double buffering keeps the repaint of many cells at once from flickering.
    ''' </summary>
    Private Sub MidHourCalendar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        _ResourceManager = ResourceManagerContainer.Instance
        Me.DoubleBuffered = True

    End Sub

    ''' <summary>
    ''' Same as the three-argument Initialize, with today as the middle day.
    ''' </summary>
    Public Sub Initialize(ByVal calendar As SchedulerLib.Calendar, ByVal people As SchedulerLib.People)

        Initialize(calendar, people, Now.Date)

    End Sub

    ''' <summary>
    ''' Shows the window of twenty days whose tenth row is dtmMiddle and paints the intervals of
    ''' calendar in it. Only the month and day of dtmMiddle count: the window is put in the current
    ''' year, the year Calendar.LoadCalendar gives the intervals (29 February becomes the 28th).
    ''' </summary>
    Public Sub Initialize(ByVal calendar As SchedulerLib.Calendar, ByVal people As SchedulerLib.People, ByVal dtmMiddle As Date)

        Dim i As Integer
        Dim rec As MidHourCalendarRecord

        _mCalendar = calendar
        _mPeople = people
        ' Example: a dtmMiddle of 10 June in any year gives _Middle 10 June of the current year,
        ' row 1 on 1 June, row 20 on 20 June and _IterEndDate 21 June.
        _Middle = dtmMiddle.AddYears(Now.Year - dtmMiddle.Year)
        _IterStartDate = _Middle.Date.AddDays(-9)
        _IterEndDate = _IterStartDate.AddDays(20)
        ' The scroll bar runs over the days of the year (10 to 366), its value the middle day's.
        VScrollBar1.Value = Math.Max(VScrollBar1.Minimum, _Middle.DayOfYear)

        ' Dates and labels go on every row before painting: ResetCalendar reads RecordDate to
        ' colour today's label.
        For i = 1 To 20
            rec = DirectCast(Me.Controls.Find("MidHourCalendarRecord" & CType(i, String), True)(0), MidHourCalendarRecord)
            rec.RecordDate = _IterStartDate.AddDays(i - 1)
            rec.DateText.Text = New ShortDate(rec.RecordDate).ToShortDateString()
        Next

        UpdateCalendarControl()

    End Sub

    ''' <summary>
    ''' Clears all rows, then for each interval that reaches into the window works out idx, the row
    ''' of its start day, and tmp, the count of whole days between start and stop. A multi-day
    ''' interval is painted from its start cell to cell 48 on the first row, in full on the tmp rows
    ''' between, and from cell 1 to its stop cell on the last row; a same-day interval only from
    ''' start cell to stop cell. Errors are logged and rethrown.
    ''' </summary>
    Public Sub UpdateCalendarControl()

        'this method is called by the user interface when either the user changes the view or
        'when the user adds new calendar records to the selected view

        Dim myInterval As SchedulerLib.Calendar.Interval
        Dim tmpName As String
        Dim tmpColor As Color
        Dim tmpContactType As Calendar.ContactTypeEnum
        Dim tmpContactId As String
        Dim mr As MidHourCalendarRecord
        Dim i As Integer
        Dim iCell As Integer
        Dim dStart As Date
        Dim idx As Integer
        Dim tmp As Integer
        Dim ts As TimeSpan
        Dim d2 As Date
        ' bFirstSelected is shared by all intervals of one call, so only the first painted cell of
        ' a matching interval gets the First mark.
        Dim bFirstSelected As Boolean

        Dim allControlsFound As Control()

        Dim person As People.Person
        Dim group As People.Group

        Try

            ResetCalendar()

            For Each myInterval In _mCalendar.Intervals


                ' And binds tighter than Or, so an interval is taken when it starts inside
                ' [_IterStartDate, _IterEndDate] or starts before the window and stops after its
                ' first midnight.
                If myInterval.StartDate >= _IterStartDate And myInterval.StartDate <= _IterEndDate _
                Or myInterval.StartDate < _IterStartDate And myInterval.StopDate > _IterStartDate _
                Or myInterval.StartDate >= _IterStartDate And myInterval.StopDate <= _IterEndDate Then

                    ' A stop earlier than the start is drawn from 1 January of the stop year;
                    ' otherwise the first row is the start's own day.
                    If myInterval.StopDate < myInterval.StartDate And myInterval.StopDate <= _IterEndDate Then

                        dStart = New Date(myInterval.StopDate.Year, 1, 1)

                    Else

                        ' Taking the start back by its hours and minutes leaves the start of its
                        ' day, so ts.Days below counts whole days. Example: a start of 3 June
                        ' 10:30 with row 1 on 1 June gives dStart 3 June and idx 3.
                        dStart = myInterval.StartDate.AddMinutes(0 - myInterval.StartDate.Minute - (60 * myInterval.StartDate.Hour))

                    End If


                    ' Row number of the first day: days after row 1's date plus one; it is 0 or
                    ' less when the interval starts before the window.
                    ts = dStart.Subtract(_IterStartDate)
                    idx = ts.Days + 1

                    ' Example: 3 June 10:30 to 5 June 14:00 gives tmp = 2 - 1 = 1 whole row (4
                    ' June); a same-day interval gives -1, so the last-day row tmp + idx + 1 is
                    ' idx itself.
                    If myInterval.StartDate > myInterval.StopDate Then

                        ' For a stop earlier than the start, tmp is the days from the start date
                        ' to 31 December of the stop year.
                        d2 = New Date(myInterval.StopDate.Year, 12, 31)
                        ts = d2.Subtract(myInterval.StartDate.Date)
                        tmp = ts.Days

                    Else

                        d2 = myInterval.StopDate.Date
                        ts = d2.Subtract(myInterval.StartDate.Date)
                        tmp = ts.Days - 1

                    End If

                    ' The painted name, id and colour come from the person or group with the
                    ' interval's ContactId.
                    If myInterval.ContactType = Calendar.ContactTypeEnum.person Then
                        person = _mPeople.FindPersonById(myInterval.ContactId)
                        tmpName = person.Name
                        tmpContactId = person.ID
                        tmpColor = person.Color
                        tmpContactType = Calendar.ContactTypeEnum.person

                    Else
                        group = _mPeople.FindGroupById(myInterval.ContactId)
                        tmpName = group.Name
                        tmpContactId = group.ID
                        tmpColor = group.Color
                        tmpContactType = Calendar.ContactTypeEnum.group

                    End If

                    ' Multi-day intervals are painted in three parts (first day, whole days, last
                    ' day); the Else paints a single day.
                    If myInterval.StartDate.Date <> myInterval.StopDate.Date Then

                        ' primo giorno
                        If idx > 0 Then

                            ' Only a first day inside the window finds a row here; a name with a
                            ' number outside 1 to 20 returns an empty array and is skipped.
                            allControlsFound = Me.Controls.Find("MidHourCalendarRecord" & CType(idx, String), True)
                            If allControlsFound.Length > 0 Then

                                mr = DirectCast(allControlsFound(0), MidHourCalendarRecord)

                                ' Cell k covers the half hour starting (k - 1) * 30 minutes after
                                ' midnight, so a 10:30 start gives 10 * 2 + 1 + 1 = 22, and cells
                                ' 22 to 48 are filled to the end of the day.
                                For iCell = myInterval.StartDate.Hour * 2 + myInterval.StartDate.Minute / 30 + 1 To 48

                                    mr.SetColor(iCell, tmpColor)
                                    mr.SetContactId(iCell, tmpContactId)
                                    mr.SetContactName(iCell, tmpName)
                                    mr.SetContactType(iCell, tmpContactType)

                                    ' Highlighting applies only to the interval whose StartDate
                                    ' equals the one given to SelectInterval; cells of every other
                                    ' interval are set to None.
                                    If _dtmStartTime = myInterval.StartDate Then

                                        If Not bFirstSelected Then
                                            mr.SelectCell(CalendarCell.SelectPosition.First, iCell)
                                            bFirstSelected = True

                                        ElseIf iCell = myInterval.StopDate.Hour * 2 + myInterval.StopDate.Minute / 30 And _dtmEndTime = myInterval.StopDate Then
                                            mr.SelectCell(CalendarCell.SelectPosition.Last, iCell)

                                        Else
                                            mr.SelectCell(CalendarCell.SelectPosition.Middle, iCell)

                                        End If

                                    Else
                                        mr.SelectCell(CalendarCell.SelectPosition.None, iCell)

                                    End If

                                Next

                            End If

                        End If

                        ' Whole days fill rows idx + 1 to idx + tmp with the setters that take no
                        ' cell index; rows before row 1 or after row 20 are not found and are
                        ' skipped, which clips intervals that run past the window.
                        For i = 1 To tmp

                            allControlsFound = Me.Controls.Find("MidHourCalendarRecord" & CType(i + idx, String), True)
                            If allControlsFound.Length > 0 Then

                                mr = DirectCast(allControlsFound(0), MidHourCalendarRecord)

                                mr.SetColor(tmpColor)
                                mr.SetContactId(tmpContactId)
                                mr.SetContactName(tmpName)
                                mr.SetContactType(tmpContactType)

                                If _dtmStartTime = myInterval.StartDate Then

                                    If Not bFirstSelected Then
                                        mr.SelectCell(CalendarCell.SelectPosition.First, -1)
                                        bFirstSelected = True

                                    Else
                                        mr.SelectCell(CalendarCell.SelectPosition.Middle, -1)

                                    End If

                                Else
                                    mr.SelectCell(CalendarCell.SelectPosition.None, -1)

                                End If

                            End If

                        Next

                        ' ultimo giorno
                        allControlsFound = Me.Controls.Find("MidHourCalendarRecord" & CType(tmp + idx + 1, String), True)
                        ' The last day's row is idx + tmp + 1; a stop at 14:00 fills cells 1 to
                        ' 28, the last being 13:30 to 14:00.
                        If allControlsFound.Length > 0 Then

                            mr = DirectCast(allControlsFound(0), MidHourCalendarRecord)

                            For iCell = 1 To myInterval.StopDate.Hour * 2 + myInterval.StopDate.Minute / 30

                                mr.SetColor(iCell, tmpColor)
                                mr.SetContactId(iCell, tmpContactId)
                                mr.SetContactName(iCell, tmpName)
                                mr.SetContactType(iCell, tmpContactType)

                                If _dtmStartTime = myInterval.StartDate Then

                                    If Not bFirstSelected Then
                                        mr.SelectCell(CalendarCell.SelectPosition.First, iCell)
                                        bFirstSelected = True

                                    ElseIf iCell = myInterval.StopDate.Hour * 2 + myInterval.StopDate.Minute / 30 Then
                                        ' The stop cell of the highlighted interval gets the Last
                                        ' mark, closing the highlight.
                                        mr.SelectCell(CalendarCell.SelectPosition.Last, iCell)

                                    Else
                                        mr.SelectCell(CalendarCell.SelectPosition.Middle, iCell)

                                    End If

                                Else
                                    mr.SelectCell(CalendarCell.SelectPosition.None, iCell)

                                End If

                            Next

                        End If

                    Else

                        ' With tmp = -1 for a same-day interval, tmp + idx + 1 is idx, the start
                        ' day's row; 09:00 to 11:00 fills cells 19 to 22.
                        allControlsFound = Me.Controls.Find("MidHourCalendarRecord" & CType(tmp + idx + 1, String), True)
                        If allControlsFound.Length > 0 Then

                            mr = DirectCast(allControlsFound(0), MidHourCalendarRecord)

                            For iCell = myInterval.StartDate.Hour * 2 + myInterval.StartDate.Minute / 30 + 1 To myInterval.StopDate.Hour * 2 + myInterval.StopDate.Minute / 30

                                mr.SetColor(iCell, tmpColor)
                                mr.SetContactId(iCell, tmpContactId)
                                mr.SetContactName(iCell, tmpName)
                                mr.SetContactType(iCell, tmpContactType)

                                If _dtmStartTime = myInterval.StartDate Then

                                    If Not bFirstSelected Then
                                        mr.SelectCell(CalendarCell.SelectPosition.First, iCell)
                                        bFirstSelected = True

                                    ElseIf iCell = myInterval.StopDate.Hour * 2 + myInterval.StopDate.Minute / 30 Then
                                        mr.SelectCell(CalendarCell.SelectPosition.Last, iCell)

                                    Else
                                        mr.SelectCell(CalendarCell.SelectPosition.Middle, iCell)

                                    End If

                                Else
                                    mr.SelectCell(CalendarCell.SelectPosition.None, iCell)

                                End If

                            Next

                        End If

                    End If

                    If idx < 20 Then

                        idx = idx + 1
                        allControlsFound = Me.Controls.Find("MidHourCalendarRecord" & CType(idx, String), True)
                        If allControlsFound.Length > 0 Then

                            mr = DirectCast(allControlsFound(0), MidHourCalendarRecord)

                        End If

                    End If

                End If


            Next

        Catch ex As Exception
            WriteToLogFile(ex)
            Throw ex

        End Try

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Typed Object; setting it changes _Middle without moving the rows or redrawing, and the next
    ''' scroll step moves from the new value.
    ''' </summary>
    Public Property DateMiddle() As Object
        Get
            Return _Middle
        End Get
        Set(ByVal value As Object)
            _Middle = value

        End Set
    End Property

#End Region

#Region "Events"
    ''' <summary>
    ''' RecordModified follows a delete with refresh set and each paste that gets past its checks;
    ''' DayScrolled carries the new middle day after each scroll step that moves the window.
    ''' </summary>
    Public Event RecordModified()
    Public Event DayScrolled(ByVal dtmCurrentDay As Date)
#End Region

#Region "Methods"

    ''' <summary>
    ''' The highlight follows the interval with exactly this StartDate; the end date is only
    ''' compared on the first day's cells, when placing the Last mark.
    ''' </summary>
    Public Sub SelectInterval(ByVal dtmStartDate As Date, ByVal dtmEndDate As Date)

        _dtmEndTime = dtmEndDate
        _dtmStartTime = dtmStartDate

        UpdateCalendarControl()

    End Sub

    ''' <summary>
    ''' sender is used late-bound as the clicked row: its date is kept for ShowBoxAtDate, and its
    ''' ContactName, ContactType and RecordDate go out with IntervalInfoRequested.
    ''' </summary>
    Private Sub CorridorMouseClickHanlder(ByVal sender As Object, ByVal e As MouseEventArgs)

        _dtmLastDayClicked = sender.RecordDate
        ShowBoxAtDate(_dtmLastDayClicked)

        RaiseEvent IntervalInfoRequested(sender.ContactName, _
                                      sender.ContactType, _
                                      sender.RecordDate, _
                                      sender)

    End Sub

    ''' <summary>
    ''' Shows PictureBox1 only on the row whose date is dtmDate's day and hides it on all other
    ''' rows, so no row shows it once that day has scrolled out of the window. Errors are logged,
    ''' not rethrown.
    ''' </summary>
    Private Sub ShowBoxAtDate(ByVal dtmDate As Date)

        Dim i As Integer
        Dim tmp As MidHourCalendarRecord

        Try
            For i = 1 To 20

                tmp = DirectCast(Me.Controls.Find("MidHourCalendarRecord" & CType(i, String), True)(0), MidHourCalendarRecord)

                If Not tmp Is Nothing Then
                    Dim dtmCellDate As Date = dtmDate.Date
                    Dim dtmCurrentDate As Date = tmp.RecordDate

                    If dtmCellDate = dtmCurrentDate.Date Then

                        tmp.PictureBox1.Visible = True

                    Else

                        tmp.PictureBox1.Visible = False

                    End If

                End If

            Next

        Catch ex As Exception
            WriteToLogFile(ex)

        End Try

    End Sub

    ''' <summary>
    ''' A double-click sends the same row details as a click, through IntervalEditRequested, without
    ''' moving the marker.
    ''' </summary>
    Private Sub CorridorDoubleClickHandler(ByVal sender As Object, ByVal e As MouseEventArgs)

        RaiseEvent IntervalEditRequested(sender.ContactName, _
                            sender.ContactType, _
                            sender.RecordDate, sender)

    End Sub

#End Region

#Region "Events"

    Public Event IntervalInfoRequested(ByVal contactName As String, ByVal contactType As Calendar.ContactTypeEnum, ByVal cellDate As Date, ByVal sender As CalendarCell)
    Public Event IntervalEditRequested(ByVal contactName As String, _
                               ByVal contactType As Calendar.ContactTypeEnum, _
                               ByVal cellDate As Date, ByVal sender As CalendarCell)

    ''' <summary>
    ''' Raised with the row when a Copy arrives, after the copied day has been stored.
    ''' </summary>
    Public Event RecordCopy(ByVal sender As Object)

#End Region

#Region "Events"
    ''' <summary>
    ''' Raised once for each pasted interval whose Store does not return Success.
    ''' </summary>
    Public Event RecordFailure()

#End Region

#Region "Methods"

    ''' <summary>
    ''' Moves the window by the change in the bar: OldValue 100 to NewValue 103 gives iDelta -3 and
    ''' _Middle three days later. The rows are then rebuilt through Initialize, the marker is put
    ''' back on the last clicked day and DayScrolled is raised.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll

        Dim iDelta As Integer

        Try
            iDelta = e.OldValue - e.NewValue
            ' Mono leaves OldValue at -1; while Scroll runs the bar still holds the old value.
            If e.OldValue < 0 Then iDelta = VScrollBar1.Value - e.NewValue
            ' A zero delta converts to False, so an unchanged position does nothing.
            If iDelta Then

                ' _bScrolling is cleared at the end unless _bBoxMoving is set; in that case the
                ' next Scroll call clears both flags instead of moving.
                If Not _bScrolling Then
                    Me._bScrolling = True
                    _Middle = _Middle.AddDays(0 - iDelta)
                    Initialize(_mCalendar, _mPeople, _Middle)
                    ShowBoxAtDate(_dtmLastDayClicked)
                    RaiseEvent DayScrolled(_Middle)

                    If Not _bBoxMoving Then
                        _bScrolling = False

                    End If

                Else
                    If _bBoxMoving Then
                        _bScrolling = False
                        _bBoxMoving = False

                    End If


                End If

            End If

        Catch ex As Exception
            WriteToLogFile(ex)
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Mouse-wheel scrolling: a wheel delta of 120 moves the window six days earlier, and the step
    ''' is clamped so the bar stays between Minimum and Maximum.
    ''' </summary>
    Public Sub SetScrollBarValue(ByVal sender As Object, ByVal e As MouseEventArgs)


        ' Delta / 20 is floating division and the negated result is converted to Integer: 120
        ' gives -6 and -120 gives 6.
        Dim iDelta As Integer = (-(CType(e, System.Windows.Forms.MouseEventArgs).Delta / 20))
        If VScrollBar1.Value + iDelta > VScrollBar1.Maximum Then
            iDelta = VScrollBar1.Maximum - VScrollBar1.Value
        ElseIf VScrollBar1.Value + iDelta < VScrollBar1.Minimum Then
            iDelta = VScrollBar1.Minimum - VScrollBar1.Value
        End If

        ' The bar is moved first, then the handler gets OldValue 0 and NewValue iDelta, so it
        ' computes 0 - iDelta and shifts _Middle by iDelta: -6 moves six days earlier. At a limit
        ' iDelta is 0 and nothing moves.
        VScrollBar1.Value = VScrollBar1.Value + iDelta

        VScrollBar1_Scroll(sender, New ScrollEventArgs(ScrollEventType.EndScroll, 0, iDelta, _
            ScrollOrientation.VerticalScroll))

    End Sub

    ''' <summary>
    ''' Deletes the interval in the database through OleConnection, removes it from the calendar by
    ''' its ID as text, and whites out its cells with the same row and cell arithmetic
    ''' UpdateCalendarControl paints with. Returns False without doing anything while _bDeleting is
    ''' set, otherwise True.
    ''' </summary>
    Public Function DeleteInterval( _
                ByVal interval As SchedulerLib.Calendar.Interval, _
                ByVal OleConnection As OleDbConnection, _
                Optional ByVal refresh As Boolean = True) As Boolean

        Dim i As Integer
        Dim controls()
        Dim r As MidHourCalendarRecord
        Dim idx As Integer
        Dim tmpDays As Integer
        Dim tmp As Integer
        Dim j As Integer

        If _bDeleting Then Return False

        interval.Delete(OleConnection)
        _mCalendar.Intervals.Remove(interval.ID.ToString())

        ' A 10:30 start on row 3's day is 2 days 10.5 hours after row 1's midnight; Days gives 2,
        ' so idx is 3.
        idx = interval.StartDate.Subtract(_IterStartDate).Days + 1

        controls = Me.Controls.Find("MidHourCalendarRecord" & CType(idx, String), True)

        ' For a multi-day interval the first, whole and last days are cleared only when the start
        ' day's row is found in the window.
        If interval.StartDate.Date <> interval.StopDate.Date Then

            If controls.Length > 0 Then

                r = DirectCast(controls(0), MidHourCalendarRecord)


                For i = interval.StartDate.Hour * 2 + interval.StartDate.Minute / 30 + 1 To 48

                    r.SetColor(i, Color.White)
                    r.SetContactName(i, String.Empty)
                    r.SetContactId(i, 0)
                    r.SetContactType(i, Calendar.ContactTypeEnum.None)

                Next

                ' primo giorno
                tmpDays = interval.StopDate.Date.Subtract(interval.StartDate.Date).Days - 1
                ' tmp equals idx, so rows idx + 1 to idx + tmpDays are cleared whole and the
                ' last-day row is idx + tmpDays + 1.
                tmp = interval.StartDate.Subtract(_IterStartDate).Days + 1
                For j = 1 To tmpDays

                    controls = Me.Controls.Find("MidHourCalendarRecord" & CType(j + tmp, String), True)
                    If controls.Length > 0 Then

                        r = DirectCast(controls(0), MidHourCalendarRecord)

                        r.SetColor(Color.White)
                        r.SetContactName(String.Empty)
                        r.SetContactId(0)
                        r.SetContactType(Calendar.ContactTypeEnum.None)

                    End If

                Next


                ' ultimo giorno
                controls = Me.Controls.Find("MidHourCalendarRecord" & CType(tmpDays + tmp + 1, String), True)
                If controls.Length > 0 Then

                    r = DirectCast(controls(0), MidHourCalendarRecord)

                    For i = 1 To interval.StopDate.Hour * 2 + interval.StopDate.Minute / 30

                        r.SetColor(i, Color.White)
                        r.SetContactName(i, String.Empty)
                        r.SetContactId(i, 0)
                        r.SetContactType(i, Calendar.ContactTypeEnum.None)

                    Next

                End If

            End If


        Else


            controls = Me.Controls.Find("MidHourCalendarRecord" & CType(idx, String), True)
            If controls.Length > 0 Then

                r = DirectCast(controls(0), MidHourCalendarRecord)

                For i = interval.StartDate.Hour * 2 + interval.StartDate.Minute / 30 + 1 To interval.StopDate.Hour * 2 + interval.StopDate.Minute / 30


                    r.SetColor(i, Color.White)
                    r.SetContactName(i, String.Empty)
                    r.SetContactId(i, 0)
                    r.SetContactType(i, Calendar.ContactTypeEnum.None)

                Next

            End If

        End If

        ' With refresh False the cells are reset but Me.Refresh is not called and RecordModified
        ' is not raised.
        If refresh Then

            Me.Refresh()
            RaiseEvent RecordModified()

        End If

        interval = Nothing
        Return True

    End Function

    ''' <summary>
    ''' Copy keeps the day of the row sender. Paste stores on sender's day the part of each interval
    ''' that lies on the copied day, reloads the calendar and raises RecordModified; a store that
    ''' did not happen (conflicts declined, an error) raises RecordFailure.
    ''' </summary>
    Public Sub RecordCopyFeedbackHandler(ByVal sender As Object, ByVal direction As MidHourCalendarRecord.CopyDirection)

        Dim interval As Calendar.Interval
        Dim pasted As New List(Of Calendar.Interval)
        ' tsShift uses the day copied earlier, before a Copy replaces it; a copy of 3 March pasted
        ' on 5 March gives two days.
        Dim tsShift As TimeSpan = sender.RecordDate.Date.Subtract(_dtmCopiedDay)

        If direction = MidHourCalendarRecord.CopyDirection.Copy Then
            _dtmCopiedDay = sender.RecordDate.Date
            RaiseEvent RecordCopy(sender)
            Exit Sub
        End If
        ' A paste does nothing when no day has been copied yet or when it lands on the copied day
        ' itself.
        If _dtmCopiedDay = Date.MinValue Or tsShift.Days = 0 Then Exit Sub

        For Each interval In _mCalendar.Intervals
            ' Takes each interval that overlaps the copied day, from its midnight to the next, and
            ' clips it to that day: 2 March 22:00 to 3 March 09:00 becomes 3 March 00:00 to 09:00,
            ' and after a two-day shift 5 March 00:00 to 09:00. ID is set to 0 before the interval
            ' joins the list to store.
            If interval.StartDate < _dtmCopiedDay.AddDays(1) And interval.StopDate > _dtmCopiedDay Then
                If interval.StartDate < _dtmCopiedDay Then interval.StartDate = _dtmCopiedDay
                If interval.StopDate > _dtmCopiedDay.AddDays(1) Then interval.StopDate = _dtmCopiedDay.AddDays(1)
                interval.StartDate = interval.StartDate.Add(tsShift)
                interval.StopDate = interval.StopDate.Add(tsShift)
                interval.ID = 0
                pasted.Add(interval)
            End If
        Next

        ' The connection is opened before the Try, so a failed Open leaves the handler with the
        ' exception; once it is open, Finally closes it even if a Store throws.
        Dim OleConnection As New OleDbConnection(IniConfig.Instance.ConnectionRubrica)
        OleConnection.Open()
        Try
            For Each interval In pasted
                If interval.Store(OleConnection) <> Calendar.StoreResult.Success Then RaiseEvent RecordFailure()
            Next
        Finally
            OleConnection.Close()
        End Try

        ' The calendar is reloaded and RecordModified raised even when some stores failed.
        _mCalendar.LoadCalendar()
        RaiseEvent RecordModified()

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Deletes the first interval whose span contains the row's RecordDate and stops. The Exit Sub
    ''' inside the Try still runs Finally, closing the connection, and leaving straight after the
    ''' delete keeps the loop from going on over the collection DeleteInterval has just removed
    ''' from. Errors are logged, not rethrown.
    ''' </summary>
    Private Sub IntervalDeleteRequestedHandler(ByVal sender As Object)

        Dim interval As Calendar.Interval

        Dim OleConnection As New OleDbConnection()
        OleConnection.ConnectionString = IniConfig.Instance.ConnectionRubrica
        OleConnection.Open()

        Try

            For Each interval In _mCalendar.Intervals

                If interval.StartDate <= sender.RecordDate And interval.StopDate >= sender.RecordDate Then

                    DeleteInterval(interval, OleConnection)

                    Exit Sub

                End If

            Next

        Catch ex As Exception
            WriteToLogFile(ex)

        Finally
            OleConnection.Close()
        End Try

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Whites out every cell of the twenty rows, clears their contacts and highlights, and colours
    ''' the date label Azure on today's row and Silver on the others. Errors are logged, not
    ''' rethrown.
    ''' </summary>
    Public Sub ResetCalendar()

        Dim i As Integer
        Dim rec As MidHourCalendarRecord

        Try
            For i = 1 To 20

                rec = DirectCast(Me.Controls.Find("MidHourCalendarRecord" & CType(i, String), True)(0), MidHourCalendarRecord)

                If Not rec Is Nothing Then
                    rec.SetColor(Color.White)
                    rec.SelectCell(CalendarCell.SelectPosition.None, -1)
                    rec.SetContactId(String.Empty)
                    rec.SetContactName(String.Empty)
                    rec.SetContactType(Calendar.ContactTypeEnum.None)

                End If

                'colora la cella del giorno attuale
                Dim recDate As Date = rec.RecordDate
                ' recDate is compared with today's midnight, so a row matches only when its
                ' RecordDate has no time part, as Initialize sets it.
                Dim dtmNow As Date = Now

                If recDate = dtmNow.Date Then

                    rec.DateText.BackColor = Color.Azure

                Else

                    rec.DateText.BackColor = Color.Silver

                End If

            Next

        Catch ex As Exception
            WriteToLogFile(ex)

        End Try

    End Sub

#End Region

End Class
