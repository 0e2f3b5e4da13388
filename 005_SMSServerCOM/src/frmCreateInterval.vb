' Lets the user pick a person or group, a start and stop day from two calendars and a start and
' stop time from two pickers, then saves that as an Interval. Callers set ContactType, EditMode
' and currentInterval, then call Initialize before showing the form. The radio buttons decide
' which contact list fills the combo box. The OK handler joins each day with its time, validates
' the result, and stores it through an OleDb connection. The time pickers snap their minutes to
' :00 or :30; they read sender.Value late-bound, which needs Option Strict Off.
Option Strict Off
Imports SchedulerLib
Imports SchedulerLib.Calendar
Imports SchedulerLib.People
Imports Utility
Partial Public Class frmCreateInterval
    Public Sub New()
        InitializeComponent()
        ' The OK handler is wired here rather than with Handles, so this constructor must keep
        ' running for the button to work.
        AddHandler ButtonOK.Click, AddressOf ButtonOK_Click
    End Sub
    Public EditMode As Boolean
    ''' <summary>
    ''' Setting this checks a radio button, which fires its CheckedChanged handler and refills the
    ''' combo box; None is treated as Person.
    ''' </summary>
    Public Property ContactType() As ContactTypeEnum
        Get
            Return menmContactType
        End Get
        Set(ByVal value As ContactTypeEnum)
            menmContactType = value
            Select Case menmContactType
                Case ContactTypeEnum.Group
                    RadioButtonGroup.Checked = True
                Case ContactTypeEnum.Person
                    RadioButtonPerson.Checked = True
                Case ContactTypeEnum.None
                    RadioButtonPerson.Checked = True

            End Select
        End Set
    End Property
    Public menmContactType As ContactTypeEnum
    ''' <summary>
    ''' Looks the selected name up in the person or group collection to match the radio button, and
    ''' shows that contact's colour; a name missing from the collection would fail the lookup.
    ''' </summary>
    Private Sub ComboBoxContacts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxContacts.SelectedIndexChanged
        If ComboBoxContacts.SelectedItem Is Nothing Then Exit Sub
        If RadioButtonPerson.Checked Then
            Dim p As People.Person = People.Instance.Persone(CStr(ComboBoxContacts.SelectedItem.ToString))
            ColorArea.BackColor = p.Color

        Else
            Dim g As People.Group = People.Instance.Gruppi(CStr(ComboBoxContacts.SelectedItem.ToString))
            ColorArea.BackColor = g.Color
        End If
    End Sub
    ''' <summary>
    ''' Refills the list only when this button becomes checked, so the handler firing for the button
    ''' being unchecked does nothing; the first entry is preselected, which fires the colour update.
    ''' </summary>
    Private Sub RadioButtonPerson_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonPerson.CheckedChanged
        If RadioButtonPerson.Checked Then
            ComboBoxContacts.Items.Clear()
            For Each p As People.Person In People.Instance.Persone.Values
                ComboBoxContacts.Items.Add(p.Name)
            Next
            If ComboBoxContacts.Items.Count > 0 Then ComboBoxContacts.SelectedItem = ComboBoxContacts.Items(0)
        End If
    End Sub
    Private Sub RadioButtonGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonGroup.CheckedChanged
        If RadioButtonGroup.Checked Then
            ComboBoxContacts.Items.Clear()
            For Each p As People.Group In People.Instance.Gruppi.Values
                ComboBoxContacts.Items.Add(p.Name)
            Next
            If ComboBoxContacts.Items.Count > 0 Then ComboBoxContacts.SelectedItem = ComboBoxContacts.Items(0)
        End If
    End Sub
    ''' <summary>
    ''' The group branch fills the list and then checks RadioButtonGroup, whose handler may refill
    ''' it again; the person branch does not touch the radio buttons. Start defaults to today at
    ''' 00:00, stop to tomorrow at 00:00, and the stop day is the start day plus one.
    ''' </summary>
    Public Sub Initialize()
        Try
            ComboBoxContacts.Items.Clear()
            If ContactType = ContactTypeEnum.Group Then
                For Each g As People.Group In People.Instance.Gruppi.Values
                    ComboBoxContacts.Items.Add(g.Name)
                Next
                RadioButtonGroup.Checked = True
            Else
                For Each p As People.Person In People.Instance.Persone.Values
                    ComboBoxContacts.Items.Add(p.Name)
                Next

            End If
            If ComboBoxContacts.Items.Count > 0 Then ComboBoxContacts.SelectedItem = ComboBoxContacts.Items(0).ToString
            DateTimePickerStartTime.Value = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
            DateTimePickerStopTime.Value = New Date(Now.AddDays(1).Year, Now.AddDays(1).Month, Now.AddDays(1).Day, 0, 0, 0)
            SelectionCalendarStopDate.SelectedDate = SelectionCalendarStartDate.SelectedDate.AddDays(1)
        Catch ex As Exception
            WriteToLogFile(ex)
            ' Errors are logged first and then passed on to the caller.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Saves the shift on the form through the calendar, then reloads the calendar so that the
    ''' caller can repaint it, and closes with OK. The year is the current one (29 February becomes
    ''' the 28th, as in MidHourCalendar), as LoadCalendar gives it; a stop in an earlier month goes
    ''' into the next year, so that Store compares real dates. A contact not in the list or a stop
    ''' not after the start is refused with a message; a store that did not happen (conflicts
    ''' declined or an error, which Store logs) keeps the form open.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim objInterval As Interval
        Dim objConnection As System.Data.OleDb.OleDbConnection
        ' Only a name that is in the list passes, so text typed into the combo box that matches no
        ' contact is refused.
        If Not ComboBoxContacts.Items.Contains(ComboBoxContacts.Text) Then
            MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("Availability-FieldEmpty"))
            Exit Sub
        End If
        If EditMode Then objInterval = currentInterval
        ' Day and month come from the calendars and are built in 2000, a leap year, so 29 February
        ' is always constructible before shifting.
        Dim dtmStart As Date = New Date(2000, SelectionCalendarStartDate.SelectedDate.Month, SelectionCalendarStartDate.SelectedDate.Day).AddYears(Now.Year - 2000)
        Dim dtmStop As Date = New Date(2000, SelectionCalendarStopDate.SelectedDate.Month, SelectionCalendarStopDate.SelectedDate.Day).AddYears(Now.Year - 2000)
        ' For example, start 20 December and stop 5 January: month 1 < 12, so the stop moves into
        ' the following year.
        If dtmStop.Month < dtmStart.Month Then dtmStop = dtmStop.AddYears(1)
        objInterval.StartDate = dtmStart.Add(DateTimePickerStartTime.Value.TimeOfDay)
        objInterval.StopDate = dtmStop.Add(DateTimePickerStopTime.Value.TimeOfDay)
        ' Compares full date and time, so a same-day interval needs a later stop time.
        If objInterval.StopDate <= objInterval.StartDate Then
            MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("IntervalStopBeforeStart"))
            Exit Sub
        End If
        If RadioButtonGroup.Checked Then
            objInterval.ContactType = ContactTypeEnum.Group
            ' The contact is found by the name shown in the combo box, and its ID is stored as a
            ' string.
            objInterval.ContactId = People.Instance.Gruppi(ComboBoxContacts.Text).ID.ToString
        Else
            objInterval.ContactType = ContactTypeEnum.Person
            objInterval.ContactId = People.Instance.Persone(ComboBoxContacts.Text).ID.ToString
        End If
        objInterval.EnableSMS = CheckBoxSMS.Checked
        objInterval.EnableEmail = CheckBoxEmail.Checked
        objConnection = New System.Data.OleDb.OleDbConnection(IniConfig.Instance.ConnectionRubrica)
        Try
            objConnection.Open()
            ' The Finally block closes the connection whether Store succeeds, fails or throws; on
            ' failure the calendar is not reloaded and the dialog stays open.
            If objInterval.Store(objConnection, EditMode) <> StoreResult.Success Then Exit Sub
        Finally
            objConnection.Close()
        End Try
        SchedulerLib.Calendar.Instance.LoadCalendar()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private mDateCurrentBegin As Date
    Private mDateCurrentStop As Date
    Public currentInterval As Interval
    ''' <summary>
    ''' Snaps the minutes to a half hour. Minute 1 goes to :30, 31 to the next :00, 29 to :00, and
    ''' 59 to the previous :30 (10:59 minus 89 minutes is 9:30), so stepping the minute field by one
    ''' moves half an hour either way. Other minutes round down, so 45 becomes :30 and 10 becomes
    ''' :00. Setting sender.Value raises this event again, but the new minute is 0 or 30, so nothing
    ''' else changes.
    ''' </summary>
    Private Sub DateTimePickerStartTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePickerStartTime.ValueChanged
        Dim MinuteDifference As Integer = sender.Value.Minute
        If MinuteDifference <> 0 Then
            If sender.Value.Minute = 1 Or sender.Value.Minute = 31 Or sender.Value.Minute = 29 Or sender.Value.Minute = 59 Then
                If sender.Value.Minute = 1 Then
                    sender.Value = sender.Value.AddMinutes(30 - MinuteDifference)
                End If
                If sender.Value.Minute = 31 Then
                    sender.Value = sender.Value.AddMinutes(60 - MinuteDifference)
                End If
                If sender.Value.Minute = 29 Then
                    sender.Value = sender.Value.AddMinutes(0 - MinuteDifference)
                End If
                If sender.Value.Minute = 59 Then
                    sender.Value = sender.Value.AddMinutes(-30 - MinuteDifference)
                End If
            Else
                If MinuteDifference > 30 Then
                    sender.Value = sender.Value.AddMinutes(30 - MinuteDifference)
                Else
                    If MinuteDifference < 30 Then
                        sender.Value = sender.Value.AddMinutes(0 - MinuteDifference)
                    End If
                End If
            End If
        End If
        mDateCurrentBegin = sender.Value
    End Sub
    ''' <summary>
    ''' Same half-hour snapping as the start picker, applied to the stop time.
    ''' </summary>
    Private Sub DateTimePickerStopTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePickerStopTime.ValueChanged
        Dim MinuteDifference As Integer = sender.Value.Minute
        If MinuteDifference <> 0 Then
            If sender.Value.Minute = 1 Or sender.Value.Minute = 31 Or sender.Value.Minute = 29 Or sender.Value.Minute = 59 Then
                If sender.Value.Minute = 1 Then
                    sender.Value = sender.Value.AddMinutes(30 - MinuteDifference)
                End If
                If sender.Value.Minute = 31 Then
                    sender.Value = sender.Value.AddMinutes(60 - MinuteDifference)
                End If
                If sender.Value.Minute = 29 Then
                    sender.Value = sender.Value.AddMinutes(0 - MinuteDifference)
                End If
                If sender.Value.Minute = 59 Then
                    sender.Value = sender.Value.AddMinutes(-30 - MinuteDifference)
                End If
            Else
                If MinuteDifference > 30 Then
                    sender.Value = sender.Value.AddMinutes(30 - MinuteDifference)
                Else
                    If MinuteDifference < 30 Then
                        sender.Value = sender.Value.AddMinutes(0 - MinuteDifference)
                    End If
                End If
            End If
        End If
        mDateCurrentStop = sender.Value
    End Sub
    ''' <summary>
    ''' Sets the formatting culture from the UI culture's name. Only the exact names "en", "it",
    ''' "fr" and "de" match, so a name such as "en-US" leaves the culture unchanged.
    ''' </summary>
    Private Sub frmCreateInterval_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tCurrentCulture As String = System.Threading.Thread.CurrentThread.CurrentUICulture.Name

        Select Case tCurrentCulture
            Case "en"
                System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(4105)
            Case "it"
                System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(1040)
            Case "fr"
                System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(3084) 'fr-CA Canadian French 
            Case "de"
                System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(3079) 'Austria German 

        End Select
    End Sub
End Class
