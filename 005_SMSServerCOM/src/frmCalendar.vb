' Shows and edits a schedule of intervals, each tying a person or group to a time span, or
' switches to a fixed-availability mode driven by IniConfig.Instance.SempreRep. Clicking a cell in
' MidHourCalendar1 raises IntervalInfoRequested, which finds the covering interval in
' Calendar.Instance.Intervals, keeps it in newInterval and turns on Edit, Delete and Copy. New and
' Edit open frmCreateInterval, and Delete calls the control with an OleDb connection. After each
' stored change the control is refreshed and Modified is raised. CSV export writes a schedule file
' and a people file. CSV import first validates every row, and only then replaces all stored
' intervals through one connection.
Imports System.ComponentModel
Imports System.IO
Imports SchedulerLib
Imports Utility
Imports CalendarControls
Imports SchedulerLib.Calendar
Imports System.Data.OleDb

Public Class frmCalendar

    ''' <summary>
    ''' Outcome codes of FromStringToInterval. On failure the member name, via ToString, is shown to
    ''' the user next to the row number, so renaming a member changes the import error text.
    ''' </summary>
    Private Enum ImportResult
        Ok = 0
        ContactNotFound = 1
        DateParsingError = 2
        MalformedTimeShift = 3
        NoActionSelected = 4
        OverwritesShift = 5
        GenericException = 100
    End Enum

#Region "Declarations"

    ''' <summary>
    ''' Set to IniConfig.Instance in Load, but the rest of the form reads IniConfig.Instance
    ''' directly.
    ''' </summary>
    Private oIniFile As IniConfig
    ''' <summary>
    ''' Interval shown in the details panel and targeted by Edit and Delete; a ContactType of
    ''' None means nothing is selected.
    ''' </summary>
    Private newInterval As Interval
    ''' <summary>
    ''' Parent record of the cell last clicked or edited. Copy and Paste hand it to
    ''' RecordCopyFeedbackHandler, so it must be set by a click before those buttons act.
    ''' </summary>
    Public currentDayRecord As MidHourCalendarRecord
    ''' <summary>
    ''' Raised after every change to intervals, to the availability mode or to the imported data, so
    ''' the owner can react to it.
    ''' </summary>
    Public Event Modified()
    ''' <summary>
    ''' Guard flag that is True only while code itself sets SelectionCalendar1.SelectedDate. It
    ''' stops SelectionCalendar1_ValueChanged from reinitialising MidHourCalendar1 for a date it
    ''' already shows. Every programmatic set should be wrapped in True/False.
    ''' </summary>
    Private setCalendarDate As Boolean

#End Region

    Private Sub frmCalendar_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

    ''' <summary>
    ''' Sets the thread's formatting culture to match the UI culture for the four listed languages
    ''' and leaves any other culture unchanged. This culture decides the date text and the list
    ''' separator that CSV export and import use. A file exported under one culture may therefore
    ''' not split or parse under another.
    ''' </summary>
    Private Sub frmCalendar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ln As String
        Try
            Me.DoubleBuffered = True
            ln = Threading.Thread.CurrentThread.CurrentUICulture.Name
            Select Case ln
                Case "it-IT"
                    Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
                Case "en-US"
                    Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
                Case "fr-FR"
                    Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
                Case "tr-TR"
                    Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("tr-TR")
            End Select

            'disabilito i comandi
            StripButtonEdit.Enabled = False
            ' These stay off until a click selects an interval. In calendar mode,
            ' EnableCalendarFunctions below turns them on again.
            StripButtonDelete.Enabled = False
            StripButtonCopy.Enabled = False
            StripButtonPaste.Enabled = False

            'inizializzo le impostazioni
            oIniFile = IniConfig.Instance
            ' The flag keeps this reset of the date picker from reinitialising MidHourCalendar1
            ' through ValueChanged.
            setCalendarDate = True
            SelectionCalendar1.SelectedDate = New ShortDate
            setCalendarDate = False
            ' A positive SempreRep means availability mode: 1 for a person, 2 for a group, as
            ' frmAvailability sets it. The calendar is disabled, and the details panel shows the
            ' fixed contact NomePG instead of an interval.
            If IniConfig.Instance.SempreRep > 0 Then
                DisableCalendarFunctions()
                ' Value 1 gets the SMS label. Any other positive value gets the notice label, the
                ' same pairing used for Person and Group in IntervalInfoRequested.
                If IniConfig.Instance.SempreRep = 1 Then
                    LabelDetailContact.Text = ResourceManagerContainer.Instance.Resourcer.GetString("SempreDisponSMS") & ": "
                Else
                    LabelDetailContact.Text = ResourceManagerContainer.Instance.Resourcer.GetString("SempreDisponAvviso") & ": "
                End If
                LabelDetailsContactValue.Text = IniConfig.Instance.NomePG
                LabelDetails.Text = ResourceManagerContainer.Instance.Resourcer.GetString("LabelDetailNone")
            Else
                EnableCalendarFunctions()
            End If
        Catch ex As Exception
            ' The error is logged and then rethrown, so a failed load reaches whoever opened the
            ' form instead of leaving it half set up.
            Module_Log.WriteToLogFile(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens a create dialog preset to the picked date. The dialog does the storing itself. Here OK
    ''' only triggers a redraw and Modified, Abort means the dialog failed, and Cancel changes
    ''' nothing.
    ''' </summary>
    Private Sub StripButtonNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StripButtonNew.Click
        'creo la nuova finestra
        Dim dr As DialogResult
        Dim createInterval As New frmCreateInterval

        'imposto il calendario
        createInterval.SelectionCalendarStartDate.SelectedDate = SelectionCalendar1.SelectedDate

        createInterval.Initialize()

        'mostro la nuova finestra
        dr = createInterval.ShowDialog()

        Select Case dr
            Case DialogResult.OK
                MidHourCalendar1.UpdateCalendarControl()
                RaiseEvent Modified()

            Case DialogResult.Cancel

            Case DialogResult.Abort
                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("GenericError"))

        End Select
    End Sub

    ''' <summary>
    ''' Keeps the date picker in step with the day scrolled to in the control. The flag stops
    ''' ValueChanged from reinitialising a control that already shows that day.
    ''' </summary>
    Private Sub MidHourCalendar1_CalendarDayScrolled(ByVal newDate As Date) Handles MidHourCalendar1.DayScrolled
        setCalendarDate = True
        SelectionCalendar1.SelectedDate = New ShortDate(newDate)
        setCalendarDate = False
    End Sub

    ''' <summary>
    ''' Handles an edit request on a cell. It reuses IntervalInfoRequested to find an interval
    ''' covering nextdate. If one is found it opens the edit dialog; otherwise it opens a create
    ''' dialog with a one-hour slot starting at nextdate.
    ''' </summary>
    Private Sub MidHourCalendar1_IntervalEdit(ByVal Name As String, ByVal [CType] As Calendar.ContactTypeEnum, ByVal nextdate As Date, ByVal myRecordDay As CalendarControls.CalendarCell) Handles MidHourCalendar1.IntervalEditRequested

        ' A fresh Interval stands for no selection. If the lookup below finds nothing covering
        ' nextdate, newInterval keeps this state and the create branch runs.
        newInterval = New Interval

        'disabilito i comandi
        DisableCommands()

        'chiamo l'intervalInfoRequested che setta l'interfaccia utente
        MidHourCalendar1_IntervalInfoRequested(Name, [CType], nextdate, myRecordDay)

        'imposto in modo tale che i comandi vengono abilitati solo se esiste un intervallo creato
        currentDayRecord = myRecordDay.Parent

        ' Example: with a stored interval 09:00–12:00, a click at 10:30 opens it for editing. A
        ' click in an empty slot at 10:30 opens a create dialog for 10:30–11:30.
        If newInterval.ContactType <> ContactTypeEnum.None Then
            'chiamo il modifyInterval in automatico
            ModifyInterval(newInterval)
        Else
            'scateno l'evento new che mi visualizzera dei valori precostituiti
            Dim createInterval As New frmCreateInterval
            createInterval.Initialize()

            createInterval.SelectionCalendarStartDate.SelectedDate = New ShortDate(nextdate.Date)
            createInterval.DateTimePickerStartTime.Value = nextdate
            createInterval.SelectionCalendarStopDate.SelectedDate = New ShortDate(nextdate.Date)
            ' The default length is one hour: a click at 14:00 proposes 14:00 to 15:00.
            createInterval.DateTimePickerStopTime.Value = nextdate.AddHours(1)

            'OK ho associato il valore correntemente selezionato
            If Name <> String.Empty Then
                ' The cell's contact name is preselected when given. Otherwise the first contact
                ' is chosen if the list has any, and none is chosen when the list is empty.
                createInterval.ComboBoxContacts.SelectedItem = Name
            Else
                If createInterval.ComboBoxContacts.Items.Count > 0 Then
                    createInterval.ComboBoxContacts.SelectedItem = createInterval.ComboBoxContacts.Items(0)
                End If
            End If
            createInterval.ShowDialog()
            ' Only OK triggers a refresh. Unlike the New button, this path shows no message on
            ' Abort.
            If createInterval.DialogResult = Windows.Forms.DialogResult.OK Then
                MidHourCalendar1.UpdateCalendarControl()
                RaiseEvent Modified()
            End If

        End If

    End Sub

    '   -----------------------------------------------------------------
    '   Scheduler MyRecordDay
    '   -----------------------------------------------------------------
    Private Sub MidHourCalendar1_IntervalInfoRequested(ByVal Name As String, ByVal [CType] As Calendar.ContactTypeEnum, ByVal nextdate As Date, ByVal myRecordDay As CalendarControls.CalendarCell) Handles MidHourCalendar1.IntervalInfoRequested
        ' Fills the details panel for the clicked cell and selects the interval that covers
        ' nextdate. Both IntervalEdit and the control's click event depend on it setting
        ' newInterval and the command buttons.
        Dim scheduleDate As SchedulerLib.Calendar.Interval

        'aggiorno la proprietà di record corrente corrente
        currentDayRecord = myRecordDay.Parent

        ' A CType of None means the clicked cell holds no interval. The else branch then clears
        ' the selection, the buttons and the panel.
        If [CType] <> SchedulerLib.Calendar.ContactTypeEnum.None Then

            ' Person gets the SMS label. Any other non-None type gets the notice label.
            If [CType] = ContactTypeEnum.Person Then
                LabelDetailContact.Text = ResourceManagerContainer.Instance.Resourcer.GetString("SempreDisponSMS") & ": "
            Else
                LabelDetailContact.Text = ResourceManagerContainer.Instance.Resourcer.GetString("SempreDisponAvviso") & ": "
            End If
            LabelDetails.Text = ResourceManagerContainer.Instance.Resourcer.GetString("LabelCurrentDay")
            LabelDetailStart.Text = ResourceManagerContainer.Instance.Resourcer.GetString("LabelStartTime") & ": "
            LabelDetailStop.Text = ResourceManagerContainer.Instance.Resourcer.GetString("LabelStopTime") & ": "
            LabelDetailsContactValue.Text = Name

            'passo al controllo di cella l'intervallo
            For Each scheduleDate In Calendar.Instance.Intervals
                With scheduleDate
                    'ho trovato la data in cui voglio inserire dati
                    If ((.StartDate <= nextdate And .StopDate > nextdate) Or (.StartDate <= nextdate And .StopDate < .StartDate)) Then
                        Dim newStartDate As ShortDate
                        Dim newStopThisDay As ShortDate
                        newStartDate = New ShortDate(.StartDate)
                        newStopThisDay = New ShortDate(.StopDate)
                        ' The date part comes from a ShortDate built from the Date, and the time
                        ' part from Date.ToShortTimeString.
                        LabelDetailStartValue.Text = newStartDate.ToShortDateString & " " & .StartDate.ToShortTimeString
                        LabelDetailStopValue.Text = newStopThisDay.ToShortDateString & " " & .StopDate.ToShortTimeString

                        'accendo i pulsanti di editing, deleting, copy di cella
                        newInterval = scheduleDate
                        EnableCommands()
                        MidHourCalendar1.SelectInterval(.StartDate, .StopDate)
                        Exit For
                    End If
                End With
            Next
        Else

            'resetto tutto e spengo tutto
            newInterval = New Interval
            DisableCommands()

            LabelDetailContact.Text = String.Empty
            LabelDetails.Text = String.Empty
            LabelDetailStart.Text = String.Empty
            LabelDetailStop.Text = String.Empty
            LabelDetailsContactValue.Text = String.Empty
            LabelDetailStartValue.Text = String.Empty
            LabelDetailStopValue.Text = String.Empty
            ' MinValue for both bounds clears any highlighted span in the control.
            MidHourCalendar1.SelectInterval(Date.MinValue, Date.MinValue)

        End If
    End Sub
    Private Sub StripButtonHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StripButtonHelp.Click
        ' Opens the help file in the Windows HTML Help viewer found under windir. The path is
        ' quoted so a start-up folder with spaces still works, and False means the form does not
        ' wait for the viewer.
        Shell(Environment.GetEnvironmentVariable("windir") + "\hh.exe """ + SMSServer.StartUpPath + "\" + SMSServer.HelpFileName + """", AppWinStyle.NormalFocus, False)
    End Sub

    ''' <summary>
    ''' Leaves Paste alone: Paste depends on a prior copy, which MidHourCalendar1_RecordCopy
    ''' signals, not on the current selection.
    ''' </summary>
    Private Sub DisableCommands()
        StripButtonCopy.Enabled = False
        StripButtonEdit.Enabled = False
        StripButtonDelete.Enabled = False
    End Sub

    Private Sub EnableCommands()
        StripButtonCopy.Enabled = True
        StripButtonEdit.Enabled = True
        StripButtonDelete.Enabled = True
    End Sub
    Private Sub StripButtonEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StripButtonEdit.Click
        ' Acts only when a click has selected an interval.
        If newInterval.ContactType <> ContactTypeEnum.None Then

            ModifyInterval(newInterval)

        End If

    End Sub
    ''' <summary>
    ''' Opens the interval dialog in edit mode, prefilled from the given interval. The dialog result
    ''' is handled the same way as for the New button.
    ''' </summary>
    Private Sub ModifyInterval(ByVal newIntervalCal As Interval)
        'poiche devo spostare lo scheduling per un elemento giornaliero
        'prima lo devo cancellare poi dovrò ricrearlo quindi lo schema di utilizzo
        'rimane lo stesso, una nuova istanza di frmCreateInterval viene settata in modalità
        'modifica con i dati presenti dell'update altrimenti nulla
        'scatta sempre il calendario controllo
        Dim dr As DialogResult

        'creo la nuova finestra
        Dim createInterval1 As New frmCreateInterval
        createInterval1.Initialize()

        createInterval1.SelectionCalendarStartDate.SelectedDate = New ShortDate(newIntervalCal.StartDate.Date)
        createInterval1.DateTimePickerStartTime.Value = newIntervalCal.StartDate
        createInterval1.SelectionCalendarStopDate.SelectedDate = New ShortDate(newIntervalCal.StopDate.Date)
        createInterval1.DateTimePickerStopTime.Value = newIntervalCal.StopDate
        createInterval1.CheckBoxEmail.Checked = newIntervalCal.EnableEmail
        createInterval1.CheckBoxSMS.Checked = newIntervalCal.EnableSMS
        createInterval1.ContactType = newIntervalCal.ContactType
        ' The contact's display name is looked up by ContactId in the list that matches the type.
        ' Any type other than Person is looked up as a group.
        Dim PG As People.Group
        If newIntervalCal.ContactType = ContactTypeEnum.Person Then
            Dim man As People.Person
            man = People.Instance.FindPersonById(newIntervalCal.ContactId)
            createInterval1.ComboBoxContacts.Text = man.Name
        Else
            PG = People.Instance.FindGroupById(newIntervalCal.ContactId)
            createInterval1.ComboBoxContacts.Text = PG.Name
        End If

        ' EditMode and currentInterval tell the dialog which stored interval it is replacing,
        ' rather than creating a new one.
        createInterval1.EditMode = True
        createInterval1.currentInterval = newIntervalCal

        'mostro la nuova finestra
        dr = createInterval1.ShowDialog()

        Select Case dr
            Case DialogResult.OK
                MidHourCalendar1.UpdateCalendarControl()
                RaiseEvent Modified()

            Case DialogResult.Cancel

            Case DialogResult.Abort
                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("GenericError"))

        End Select

    End Sub

    ''' <summary>
    ''' Deletes the selected interval after confirmation, through a connection built from
    ''' ConnectionRubrica. On success it raises Modified and empties the panel. Errors are only
    ''' logged. Finally closes the connection on every exit, including the early Exit Sub paths
    ''' inside the Try.
    ''' </summary>
    Private Sub StripButtonDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StripButtonDelete.Click
        Dim dr As DialogResult
        Dim conn As OleDbConnection

        Try
            dr = MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("ConfirmDeleteSchedulerDay"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, ResourceManagerContainer.Instance.Resourcer.GetString("ConfirmDeleteSchedulerDayCaption"))

            ' Any answer other than Yes, including closing the box, cancels before a connection
            ' exists. The Nothing check in Finally covers this path.
            If dr <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            Else
                conn = New OleDb.OleDbConnection
                conn.ConnectionString = IniConfig.Instance.ConnectionRubrica
                conn.Open()

                ' A ContactType of None means nothing is selected. Exit Sub still runs Finally,
                ' which closes the connection just opened.
                If newInterval.ContactType = ContactTypeEnum.None Then
                    Exit Sub
                End If

                ' The bulk delete in the CSV import passes False as the third argument here.
                If MidHourCalendar1.DeleteInterval(newInterval, conn, True) Then

                    RaiseEvent Modified()

                    'svuoto
                    ClearContolPanelDetails()

                Else
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("GenericError"))
                End If
            End If
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        Finally
            If conn IsNot Nothing Then conn.Close()
            conn = Nothing
        End Try

    End Sub

    Private Sub StripButtonCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StripButtonCopy.Click
        Try
            ' The control raises RecordCopy after a copy, RecordModified after a paste that
            ' changed data, and RecordFailure on error. The handlers below react to each.
            MidHourCalendar1.RecordCopyFeedbackHandler(currentDayRecord, CalendarControls.MidHourCalendarRecord.CopyDirection.Copy)
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        End Try
    End Sub

    Private Sub StripButtonPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StripButtonPaste.Click
        Try
            MidHourCalendar1.RecordCopyFeedbackHandler(currentDayRecord, CalendarControls.MidHourCalendarRecord.CopyDirection.Paste)
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Calendar mode: the green Calendar button and the silver Availability button show which mode
    ''' is active. The control and every toolbar command, including import and export, are turned
    ''' on.
    ''' </summary>
    Private Sub EnableCalendarFunctions()
        Try

            'Accendo tutte le funzionalità del calendario
            ToolStripButtonSetCalendar.BackColor = Color.LightGreen
            ToolStripButtonSetAA.BackColor = Color.Silver
            MidHourCalendar1.Enabled = True
            StripButtonNew.Enabled = True
            StripButtonDelete.Enabled = True
            StripButtonEdit.Enabled = True
            StripButtonCopy.Enabled = True
            StripButtonPaste.Enabled = True
            tsbImportCalendar.Enabled = True
            tsbExportCalendar.Enabled = True
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Availability mode: the colours and enabled states are the exact inverse of
    ''' EnableCalendarFunctions.
    ''' </summary>
    Private Sub DisableCalendarFunctions()
        Try
            'Spengo tutte le funzionalità
            ToolStripButtonSetAA.BackColor = Color.LightGreen
            ToolStripButtonSetCalendar.BackColor = Color.Silver
            MidHourCalendar1.Enabled = False
            StripButtonNew.Enabled = False
            StripButtonDelete.Enabled = False
            StripButtonEdit.Enabled = False
            StripButtonCopy.Enabled = False
            StripButtonPaste.Enabled = False
            tsbImportCalendar.Enabled = False
            tsbExportCalendar.Enabled = False
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        End Try
    End Sub

    Private Sub ToolStripButtonSetCalendar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonSetCalendar.Click
        Try
            ' SempreRep 0 is written to the ini file before the UI switches, so the next Load also
            ' starts in calendar mode.
            IniConfig.Instance.SempreRep = 0
            IniConfig.Instance.ScriviFileIni()
            EnableCalendarFunctions()
            ClearContolPanelDetails()
            RaiseEvent Modified()
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        End Try
    End Sub

    Private Sub ToolStripButtonSetAA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonSetAA.Click
        Try
            ' Only a confirmed frmAvailability, with OK set, changes the mode. Cancelling it
            ' leaves the current mode and ini file untouched.
            Dim frm As frmAvailability = New frmAvailability
            frm.ShowDialog()
            If frm.OK Then

                ' Disabilitazione dei comandi del controllo scheduler: importante quando 
                ' quando si cambia il pulsante alle opzioni availability o disponibilità a scadenza
                DisableCalendarFunctions()
                ' frmAvailability has set SempreRep (1 person, 2 group) and NomePG.
                IniConfig.Instance.ScriviFileIni()
                ClearContolPanelDetails()

                ' Same label choice as in Load: 1 for the SMS label, otherwise the notice label.
                If IniConfig.Instance.SempreRep = 1 Then
                    LabelDetailContact.Text = ResourceManagerContainer.Instance.Resourcer.GetString("SempreDisponSMS") & ": "
                Else
                    LabelDetailContact.Text = ResourceManagerContainer.Instance.Resourcer.GetString("SempreDisponAvviso") & ": "
                End If

                LabelDetailsContactValue.Text = IniConfig.Instance.NomePG
                LabelDetails.Text = ResourceManagerContainer.Instance.Resourcer.GetString("LabelDetailNone")

                RaiseEvent Modified()

            End If

        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        End Try
    End Sub

    Private Sub frmCalendar_Closing(ByVal sender As Object, ByVal e As CancelEventArgs)

    End Sub

    Private Sub MidHourCalendar1_RecordCopy(ByVal record As Object) Handles MidHourCalendar1.RecordCopy
        ' From the first copy on, Paste stays available. DisableCommands never turns it off.
        StripButtonPaste.Enabled = True
    End Sub

    Private Sub MidHourCalendar1_RecordFailure() Handles MidHourCalendar1.RecordFailure
        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("GenericError"))
    End Sub

    ''' <summary>
    ''' Raised by the control after a paste changes data. The control is redrawn and the owner is
    ''' told.
    ''' </summary>
    Private Sub MidHourCalendar1_RecordModified() Handles MidHourCalendar1.RecordModified
        MidHourCalendar1.UpdateCalendarControl()
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Clears only the labels. newInterval and the button states are left as they are.
    ''' </summary>
    Private Sub ClearContolPanelDetails()
        LabelDetailContact.Text = String.Empty
        LabelDetailContact.Text = String.Empty
        LabelDetailsContactValue.Text = String.Empty
        LabelDetails.Text = String.Empty
        LabelDetailStart.Text = String.Empty
        LabelDetailStartValue.Text = String.Empty
        LabelDetailStop.Text = String.Empty
        LabelDetailStopValue.Text = String.Empty
    End Sub

    Private Sub SelectionCalendar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectionCalendar1.ValueChanged
        ' Only user changes reach this call, since code-driven sets hold setCalendarDate True. The
        ' control is rebuilt from the Calendar and People singletons with a date made of year 2000
        ' plus the picked month and day. For example, the 15th of March of any year becomes 15
        ' March 2000.
        If Not setCalendarDate Then
            MidHourCalendar1.Initialize(Calendar.Instance, People.Instance, New Date(2000, SelectionCalendar1.SelectedDate.Month, SelectionCalendar1.SelectedDate.Day))
        End If
    End Sub
    'nuova 14/10/2007
    Private Sub ToolStripButtonExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExportCalendar.Click
        ' Export works only in calendar mode. Into the chosen folder it writes two fixed-name
        ' files, replacing any existing ones. The schedule file has two header lines and one line
        ' per interval. The people file has two header lines, then person rows tagged 1 and group
        ' rows tagged 2.
        If (IniConfig.Instance.SempreRep = 0) Then
            If fbdExportCsv.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim swPeople As StreamWriter
                Dim swSchedule As StreamWriter
                Dim myinterval As SchedulerLib.Calendar.Interval
                swSchedule = New StreamWriter(fbdExportCsv.SelectedPath & "\smsserver_schedule_export.csv")
                swSchedule.WriteLine(GetScheduleHeader())
                swSchedule.WriteLine(GetScheduleSubHeader())
                For Each myinterval In Calendar.Instance.Intervals
                    With myinterval
                        swSchedule.WriteLine(GetScheduleLine(myinterval))
                    End With
                Next
                swSchedule.Close()

                swPeople = New StreamWriter(fbdExportCsv.SelectedPath & "\smsserver_people_export.csv")
                swPeople.WriteLine(GetMembersHeader())
                swPeople.WriteLine(GetMembersSubHeader())
                Dim I As Integer
                ' Persons and groups are reached by index through Keys(I), so rows follow the
                ' collections' key order.
                For I = 0 To People.Instance.Persone.Count - 1
                    Dim mem As People.Person
                    mem = People.Instance.Persone.Item(People.Instance.Persone.Keys(I))
                    swPeople.WriteLine(GetMemberLine(mem.ID, mem.Name, 1, ResourceManagerContainer.Instance.Resourcer.GetString("SempreDisponSMS")))
                Next
                For I = 0 To People.Instance.Gruppi.Count - 1
                    Dim gp As People.Group
                    gp = People.Instance.Gruppi.Item(People.Instance.Gruppi.Keys(I))
                    swPeople.WriteLine(GetMemberLine(gp.ID, gp.Name, 2, ResourceManagerContainer.Instance.Resourcer.GetString("SempreDisponAvviso")))
                Next
                swPeople.Close()

                ' The success is logged to the event log before the user sees the confirmation.
                Module_Log.WriteToLogFile("CalendarData Exported", New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("CsvExportComplete"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The import runs in two phases. First, every data row is parsed and validated into a local
    ''' list, and nothing stored is touched. If the whole file passes and the user confirms, every
    ''' stored interval is deleted and the list is stored. Import runs only in calendar mode.
    ''' </summary>
    Private Sub tsbImportCalendar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbImportCalendar.Click
        Dim oResult As ImportResult
        Dim sSplittedString() As String
        Dim Intervals As New List(Of SchedulerLib.Calendar.Interval)

        If (IniConfig.Instance.SempreRep = 0) Then

            If ofdImportCSV.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Try
                    Dim srFile As StreamReader = New StreamReader(ofdImportCSV.FileName)
                    ' The two header lines are read and skipped without being checked, so they may
                    ' contain anything.
                    Dim scheduleHeader As String = srFile.ReadLine()
                    Dim scheduleSubHeader As String = srFile.ReadLine()
                    Dim tmpLine As String
                    While (Not srFile.EndOfStream)
                        tmpLine = srFile.ReadLine()
                        ' CChar takes the first character of the culture's list separator. The
                        ' file must come from a machine with the same separator, and no field may
                        ' contain it.
                        sSplittedString = tmpLine.Split(CChar(Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator))
                        oResult = FromStringToInterval(Intervals, sSplittedString)
                        Select Case oResult
                            Case ImportResult.Ok
                                Continue While
                            Case Else
                                ' Only accepted rows are in Intervals, so Count + 1 is the 1-based
                                ' number of the failing data row, not counting headers. Example:
                                ' if the third data row overlaps an earlier one, the message shows
                                ' 3 and OverwritesShift.
                                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("InvalidSchedulerRow") & " " & Intervals.Count + 1 & " " & oResult.ToString & "", MsgBoxStyle.Critical, "")
                                srFile.Close()
                                Exit Sub
                        End Select
                    End While
                    srFile.Close()


                Catch ex As Exception
                    Module_Log.WriteToLogFile(ex)
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("ErrorImportingCSV"), MsgBoxStyle.Critical, "")
                    Exit Sub
                End Try


                'First ask for confirm
                Dim oConfirm As MsgBoxResult
                ' Until this point nothing stored has changed. Cancel here leaves the calendar as
                ' it was.
                oConfirm = MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("ConfirmImportCsv"), MsgBoxStyle.OkCancel)
                If (oConfirm = MsgBoxResult.Ok) Then
                    Dim conn As OleDbConnection
                    Dim interv As SchedulerLib.Calendar.Interval
                    Dim newInt As SchedulerLib.Calendar.Interval
                    Try
                        'Svuoto la tabella di scheduling per cominciare 
                        conn = New OleDb.OleDbConnection
                        conn.ConnectionString = IniConfig.Instance.ConnectionRubrica
                        conn.Open()
                        'Cancello tutti gli eventi premendo ok
                        For Each interv In Calendar.Instance.Intervals
                            ' Every existing interval is deleted, with False as the third
                            ' argument. A failure shows a message but the loop goes on, so the
                            ' insert phase still runs.
                            If MidHourCalendar1.DeleteInterval(interv, conn, False) Then
                                'Ok
                            Else
                                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("GenericError"))
                            End If
                        Next
                        'Adesso provo a caricare l'intera tabella calendario dal file passato
                        For Each newInt In Intervals
                            ' Each failed insert shows its own message, and the remaining
                            ' intervals are still stored.
                            If Not InsertInterval(newInt, conn) Then
                                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("GenericError"))
                            End If
                        Next
                        ClearContolPanelDetails()
                        MidHourCalendar1.UpdateCalendarControl()
                        RaiseEvent Modified()
                        ' Unlike in Load, this set is not wrapped in setCalendarDate. If it
                        ' changes the picked date, ValueChanged reinitialises MidHourCalendar1
                        ' with the reloaded data.
                        SelectionCalendar1.SelectedDate = New ShortDate

                        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("CsvImportComplete"))

                    Catch ex As Exception
                        Module_Log.WriteToLogFile(ex)
                    Finally
                        ' Closing in Finally also covers exceptions thrown during the delete or
                        ' insert loops.
                        If conn IsNot Nothing Then conn.Close()
                        conn = Nothing
                    End Try

                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Resource key names are joined by the list separator, not translated text. The ListSeparator
    ''' string is narrowed to its first character by the Char assignment. Column order matches
    ''' GetScheduleLine and the indexes FromStringToInterval reads.
    ''' </summary>
    Private Function GetScheduleHeader() As Object
        Dim h As Char
        h = Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator

        Return "LabelStartTime" & h _
        & "LabelStopTime" & h _
        & "LabelContact" & h _
        & "LabelContactType" & h _
        & "LabelEnableSMS" & h _
        & "LabelEnableEmail"
    End Function

    ''' <summary>
    ''' Used only for the people file, which import never reads back.
    ''' </summary>
    Private Function GetMembersHeader() As Object
        Dim h As Char
        h = Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator
        Return "GroupPeopleTitle" & h _
        & "LabelContactType" & h _
        & "SelectedPeopleTitle" & h _
        & ""
    End Function

    ''' <summary>
    ''' The second header line of the schedule file. Import skips it like the first.
    ''' </summary>
    Private Function GetScheduleSubHeader() As Object
        Dim h As Char
        h = Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator
        Return "StartTime" & h _
        & "StopTime" & h _
        & "SPCategory" & h _
        & "SPType" & h _
        & "PersonSendSMS" & h _
        & "PersonSendEmail"
    End Function

    Private Function GetMembersSubHeader() As Object
        Dim h As Char
        h = Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator
        Return "SPCategory" & h _
        & "SPName"
    End Function

    Private Function GetScheduleLine(ByVal interval As SchedulerLib.Calendar.Interval) As Object
        Dim h As Char
        h = Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator

        ' The field order is what FromStringToInterval expects: 0 start, 1 stop, 2 ContactId, 3
        ' ContactType as an integer, 4 EnableSMS, 5 EnableEmail. Dates use Date.ToString in the
        ' current culture, and booleans are written as True or False, which CBool reads back.
        Return interval.StartDate.ToString & h _
        & interval.StopDate.ToString & h _
        & interval.ContactId & h _
        & CInt(interval.ContactType) & h _
        & interval.EnableSMS & h _
        & interval.EnableEmail
    End Function

    Private Function GetMemberLine(ByVal id As Integer, ByVal nome As String, ByVal type As Integer, ByVal desc As String) As Object
        Dim h As Char
        h = Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator

        ' Fields in order: name, description label, id, type code (1 for person, 2 for group).
        Return nome & h _
        & desc & h _
        & id & h _
        & type
    End Function

    Private Function FromStringToInterval(ByRef Intervals As List(Of SchedulerLib.Calendar.Interval), ByVal arrString() As String) As ImportResult
        ' Parses one row and validates it in a fixed order: dates, contact, start before stop, at
        ' least one action, no overlap with earlier rows. The row is appended to Intervals and Ok
        ' is returned only if all checks pass. The first failing check returns its code.
        Dim oInterval As New SchedulerLib.Calendar.Interval
        Dim ok As Boolean
        Try
            'Start date parsing 
            Try
                ' The string is converted to Date in the current culture. Only these two fields
                ' get their own error code. A missing column or a bad number or boolean later
                ' falls to the outer Catch as GenericException.
                oInterval.StartDate = arrString(0)
                oInterval.StopDate = arrString(1)
            Catch ex As Exception
                Module_Log.WriteToLogFile("Error while reading a date", New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.ErrorLog)
                Return ImportResult.DateParsingError
            End Try
            oInterval.ContactId = arrString(2)
            oInterval.ContactType = CInt(arrString(3))
            oInterval.EnableSMS = CBool(arrString(4))
            oInterval.EnableEmail = CBool(arrString(5))
            ok = False
            ' The contact must exist by id in the list for its type. A type other than Person or
            ' Group leaves ok False and is reported as ContactNotFound.
            Select Case oInterval.ContactType
                Case ContactTypeEnum.Person
                    For i As Integer = 0 To People.Instance.Persone.Count - 1
                        Dim pers As People.Person
                        pers = People.Instance.Persone.Item(People.Instance.Persone.Keys(i))
                        If (pers.ID = oInterval.ContactId) Then
                            ok = True
                            Exit For
                        End If
                    Next
                Case ContactTypeEnum.Group
                    For i As Integer = 0 To People.Instance.Gruppi.Count - 1
                        Dim gp As People.Group
                        gp = People.Instance.Gruppi.Item(People.Instance.Gruppi.Keys(i))
                        If (gp.ID = oInterval.ContactId) Then
                            ok = True
                            Exit For
                        End If
                    Next
            End Select

            If (ok = False) Then
                Module_Log.WriteToLogFile("ContactNotFound", New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.ErrorLog)
                Return ImportResult.ContactNotFound
            End If
            'Date control
            If Not (oInterval.StartDate < oInterval.StopDate) Then
                Module_Log.WriteToLogFile("Malformed Time Shift", New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.ErrorLog)
                Return ImportResult.MalformedTimeShift
            End If

            If (Not oInterval.EnableSMS) And (Not oInterval.EnableEmail) Then
                Module_Log.WriteToLogFile("No action selected", New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.ErrorLog)
                Return ImportResult.NoActionSelected
            End If
            'End of date control
            For Each interval In Intervals
                ' Intervals that merely touch are allowed. Example: with 08:00–12:00 already
                ' accepted, a new 12:00–14:00 passes because 12:00 >= 12:00. A new 11:00–13:00
                ' fails both tests and returns OverwritesShift. Rows are compared only with each
                ' other, not with the stored calendar, which the import replaces.
                If Not ((oInterval.StopDate <= interval.StartDate) Or (oInterval.StartDate >= interval.StopDate)) Then
                    Module_Log.WriteToLogFile("Overwriting shift", New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.ErrorLog)
                    Return ImportResult.OverwritesShift
                End If
            Next
            Intervals.Add(oInterval)
            Return ImportResult.Ok
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
            Return ImportResult.GenericException
        End Try

    End Function

    ''' <summary>
    ''' Stores one interval with False as Store's second argument. It returns True only for
    ''' StoreResult.Success. An exception is logged and turned into False, so the import loop
    ''' reports it and keeps going.
    ''' </summary>
    Private Function InsertInterval(ByVal interval As SchedulerLib.Calendar.Interval, ByVal conn As OleDbConnection) As Boolean
        Try
            Dim Res As StoreResult
            Res = interval.Store(conn, False)
            Return (Res = StoreResult.Success)
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
            Return False
        End Try
    End Function
  
End Class
