Imports System.Data.OleDb
Imports System.IO
Imports System.Reflection
Imports SchedulerLib
Imports Utility
Imports Xunit

' The on-call calendar through its own code, against a new database each test.
<Collection("IniConfig")>
Public Class OnCallCalendarTests
    Implements IDisposable

    Private ReadOnly m_strFolder As String = Path.Combine(Path.GetTempPath(), "BackEndCal" & Guid.NewGuid().ToString("N"))
    Private m_objPerson As New People.Person With {.Name = "Anna", .Color = Color.SteelBlue, .Phone = "+39111", .Email = "anna@example.com", .Description = ""}
    Private m_objGroup As New People.Group With {.Name = "Team", .Color = Color.Gold, .Description = ""}

    Public Sub New()
        TestEnvironment.InstallComponents()
        ResourceManagerContainer.Instance.Initialize("en")
        Directory.CreateDirectory(m_strFolder)
        IniConfig.Instance.DataSourcePath = m_strFolder
        IniConfig.Instance.PathLog = m_strFolder
        IniConfig.Instance.ConnectionRubrica = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IniConfig.Instance.DataSource
        Rubrica.CreateDatabase()
        Using objConnection As OleDbConnection = Open()
            m_objPerson.Store(objConnection)
            m_objGroup.Store(objConnection)
        End Using
        People.Instance.LoadPhoneBookTable()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_strFolder, True)
    End Sub

    Private Function Open() As OleDbConnection
        Dim objConnection As New OleDbConnection(IniConfig.Instance.ConnectionRubrica)
        objConnection.Open()
        Return objConnection
    End Function

    Private Function Shift(ByVal dtmStart As Date, ByVal dtmStop As Date, ByVal strContact As String, ByVal enmType As Calendar.ContactTypeEnum) As Calendar.Interval
        Return New Calendar.Interval With {.StartDate = dtmStart, .StopDate = dtmStop, .ContactId = strContact, .ContactType = enmType, .EnableSMS = True, .EnableEmail = False}
    End Function

    ' Stores the shifts (none touches another, so Store asks nothing) and reloads the calendar.
    Private Sub StoreAndLoad(ByVal ParamArray objShifts() As Calendar.Interval)
        Using objConnection As OleDbConnection = Open()
            For Each objShift As Calendar.Interval In objShifts
                Assert.Equal(1, objShift.Store(objConnection))
            Next
        End Using
        Calendar.Instance.LoadCalendar()
    End Sub

    ' Stores a new shift, then an edited one, each answering Yes to the conflict prompt, and reloads the calendar.
    Private Sub StoreOverOthersAndLoad(ByVal objNew As Calendar.Interval, ByVal objEdited As Calendar.Interval)
        Using objConnection As OleDbConnection = Open()
            OnDialogs(New Queue(Of Action(Of Form))({Sub(objBox) objBox.DialogResult = DialogResult.Yes}))
            Assert.Equal(1, objNew.Store(objConnection))
            OnDialogs(New Queue(Of Action(Of Form))({Sub(objBox) objBox.DialogResult = DialogResult.Yes}))
            Assert.Equal(1, objEdited.Store(objConnection, True))
        End Using
        Calendar.Instance.LoadCalendar()
    End Sub

    Private Shared Function Loaded() As String()
        Return Calendar.Instance.Intervals.Cast(Of Calendar.Interval)().Select(Function(i) i.StartDate.ToString("yyyy-MM-dd HH:mm") & " " & i.StopDate.ToString("yyyy-MM-dd HH:mm") & " " & i.ContactType.ToString() & i.ContactId & " " & i.EnableSMS & i.EnableEmail).OrderBy(Function(s) s).ToArray()
    End Function

    Private Shared Function Invoke(ByVal objTarget As Object, ByVal strMethod As String, ByVal ParamArray objArgs() As Object) As Object
        Return objTarget.GetType().GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objTarget, objArgs)
    End Function

    <Fact>
    Public Sub StoredShift_LoadsBackWithItsTimesInThisYear()
        StoreAndLoad(Shift(#3/5/2020 2:30:00 PM#, #3/6/2020 6:00:00 AM#, m_objPerson.ID.ToString(), Calendar.ContactTypeEnum.Person))
        Assert.Equal({New Date(Now.Year, 3, 5, 14, 30, 0).ToString("yyyy-MM-dd HH:mm") & " " & New Date(Now.Year, 3, 6, 6, 0, 0).ToString("yyyy-MM-dd HH:mm") & " Person" & m_objPerson.ID & " TrueFalse"}, Loaded())
    End Sub

    <Fact>
    Public Sub OnCallEntry_IsTheContactWhoseShiftHoldsNow()
        Dim dtmNow As Date = Now.Date.AddHours(Now.Hour)
        StoreAndLoad(Shift(dtmNow.AddHours(-1), dtmNow.AddHours(1), m_objGroup.ID.ToString(), Calendar.ContactTypeEnum.Group),
                     Shift(dtmNow.AddHours(2), dtmNow.AddHours(3), m_objPerson.ID.ToString(), Calendar.ContactTypeEnum.Person))
        People.Instance.AggiornaListaReperibili()
        Assert.Equal({m_objGroup.ID.ToString(), "Team", "True", "Sms"}, {People.Instance.Reperibile.ID.ToString(), People.Instance.Reperibile.Name, People.Instance.Reperibile.IsGroup.ToString(), People.Instance.mSendAction.ToString()})

        ' With the shift holding now deleted, only the later one is left: nobody is on call.
        Using objConnection As OleDbConnection = Open()
            Calendar.Instance.Intervals.Cast(Of Calendar.Interval)().First(Function(i) i.ContactType = Calendar.ContactTypeEnum.Group).Delete(objConnection)
        End Using
        Calendar.Instance.LoadCalendar()
        People.Instance.AggiornaListaReperibili()
        Assert.Equal(0, People.Instance.Reperibile.ID)
    End Sub

    ' Export writes GetScheduleLine for each shift; import reads each line with FromStringToInterval, then
    ' deletes the shifts and stores the lines read with InsertInterval (the dialogs around them left out).
    <Fact>
    Public Sub CsvExport_ThenImport_GivesTheSameShifts()
        StoreAndLoad(Shift(Now.Date.AddHours(8), Now.Date.AddHours(15), m_objPerson.ID.ToString(), Calendar.ContactTypeEnum.Person),
                     Shift(Now.Date.AddHours(16), Now.Date.AddHours(30), m_objGroup.ID.ToString(), Calendar.ContactTypeEnum.Group))
        Dim strBefore() As String = Loaded()
        Using objForm As New SMSServerCOM.frmCalendar(), objConnection As OleDbConnection = Open()
            Dim strLines = Calendar.Instance.Intervals.Cast(Of Calendar.Interval)().Select(Function(i) CStr(Invoke(objForm, "GetScheduleLine", i))).ToList()
            Dim objRead As New List(Of Calendar.Interval)
            For Each strLine As String In strLines
                Assert.Equal("Ok", Invoke(objForm, "FromStringToInterval", objRead, strLine.Split(CChar(Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator))).ToString())
            Next
            For Each objShift As Calendar.Interval In Calendar.Instance.Intervals
                objShift.Delete(objConnection)
            Next
            For Each objShift As Calendar.Interval In objRead
                Assert.True(CBool(Invoke(objForm, "InsertInterval", objShift, objConnection)))
            Next
        End Using
        Calendar.Instance.LoadCalendar()
        Assert.Equal(strBefore, Loaded())
    End Sub

    ' An edit that keeps the start (or the stop) updates the shift; it no longer finds itself as a
    ' duplicate and deletes itself.
    <Fact>
    Public Sub EditedShift_KeepingItsStart_IsUpdated()
        StoreAndLoad(Shift(#3/5/2020 8:00:00 AM#, #3/5/2020 12:00:00 PM#, m_objPerson.ID.ToString(), Calendar.ContactTypeEnum.Person))
        Dim objShift As Calendar.Interval = Calendar.Instance.Intervals(1)
        objShift.StopDate = objShift.StopDate.AddHours(2)
        Using objConnection As OleDbConnection = Open()
            Assert.Equal(1, objShift.Store(objConnection, True))
        End Using
        Calendar.Instance.LoadCalendar()
        Assert.Equal({New Date(Now.Year, 3, 5, 14, 0, 0)}, Calendar.Instance.Intervals.Cast(Of Calendar.Interval)().Select(Function(i) i.StopDate).ToArray())
    End Sub

    ' Stored over others, after Yes to the conflict prompt: another contact's shift that starts inside
    ' it (group 1, against person 1) keeps only its part after it; an edited shift that reaches a later
    ' one of the same contact is joined to it.
    <Fact>
    Public Sub Shift_StoredOverOthers_CutsAnotherContactsShift_AndJoinsTheSameContactsShift()
        Dim strAnna As String = m_objPerson.ID.ToString()
        Dim dtmDay As New Date(Now.Year, 3, 5)
        StoreAndLoad(Shift(dtmDay.AddHours(10), dtmDay.AddHours(14), m_objGroup.ID.ToString(), Calendar.ContactTypeEnum.Group),
                     Shift(dtmDay.AddHours(30), dtmDay.AddHours(32), strAnna, Calendar.ContactTypeEnum.Person),
                     Shift(dtmDay.AddHours(34), dtmDay.AddHours(38), strAnna, Calendar.ContactTypeEnum.Person))
        Dim objEdited As Calendar.Interval = Calendar.Instance.Intervals.Cast(Of Calendar.Interval)().First(Function(i) i.StopDate.Hour = 8)
        objEdited.StartDate = objEdited.StartDate.AddHours(2)
        objEdited.StopDate = objEdited.StopDate.AddHours(4)
        StoreOverOthersAndLoad(Shift(dtmDay.AddHours(8), dtmDay.AddHours(12), strAnna, Calendar.ContactTypeEnum.Person), objEdited)
        Dim strDay As String = dtmDay.ToString("yyyy-MM-dd ")
        Dim strNextDay As String = dtmDay.AddDays(1).ToString("yyyy-MM-dd ")
        Assert.Equal({strDay & "08:00 " & strDay & "12:00 Person" & strAnna & " TrueFalse", strDay & "12:00 " & strDay & "14:00 Group" & m_objGroup.ID & " TrueFalse",
                      strNextDay & "08:00 " & strNextDay & "14:00 Person" & strAnna & " TrueFalse"}, Loaded())
    End Sub

    ' A shift that bridges two of the same contact's shifts, new (5 March) or edited (6 March), after Yes
    ' to the conflict prompt: both shifts keep their hours.
    <Fact>
    Public Sub Shift_BridgingTwoOfTheSameContact_LosesNeither()
        Dim strAnna As String = m_objPerson.ID.ToString()
        Dim dtmDay As New Date(Now.Year, 3, 5)
        StoreAndLoad(Shift(dtmDay.AddHours(8), dtmDay.AddHours(11), strAnna, Calendar.ContactTypeEnum.Person),
                     Shift(dtmDay.AddHours(12), dtmDay.AddHours(14), strAnna, Calendar.ContactTypeEnum.Person),
                     Shift(dtmDay.AddHours(32), dtmDay.AddHours(35), strAnna, Calendar.ContactTypeEnum.Person),
                     Shift(dtmDay.AddHours(36), dtmDay.AddHours(38), strAnna, Calendar.ContactTypeEnum.Person),
                     Shift(dtmDay.AddHours(42), dtmDay.AddHours(43), strAnna, Calendar.ContactTypeEnum.Person))
        Dim objEdited As Calendar.Interval = Calendar.Instance.Intervals.Cast(Of Calendar.Interval)().First(Function(i) i.StopDate.Hour = 19)
        objEdited.StartDate = dtmDay.AddHours(34)
        objEdited.StopDate = dtmDay.AddHours(36)
        StoreOverOthersAndLoad(Shift(dtmDay.AddHours(10), dtmDay.AddHours(12), strAnna, Calendar.ContactTypeEnum.Person), objEdited)
        Dim strDay As String = dtmDay.ToString("yyyy-MM-dd ")
        Dim strNextDay As String = dtmDay.AddDays(1).ToString("yyyy-MM-dd ")
        Assert.Equal({strDay & "08:00 " & strDay & "12:00 Person" & strAnna & " TrueFalse", strDay & "10:00 " & strDay & "14:00 Person" & strAnna & " TrueFalse",
                      strNextDay & "08:00 " & strNextDay & "12:00 Person" & strAnna & " TrueFalse", strNextDay & "10:00 " & strNextDay & "14:00 Person" & strAnna & " TrueFalse"}, Loaded())
    End Sub

    <Fact>
    Public Sub CopiedDay_PastedOnAnother_IsStoredThere()
        StoreAndLoad(Shift(#3/4/2020 8:00:00 PM#, #3/5/2020 5:00:00 AM#, m_objGroup.ID.ToString(), Calendar.ContactTypeEnum.Group),
                     Shift(#3/5/2020 6:00:00 AM#, #3/5/2020 9:30:00 AM#, m_objPerson.ID.ToString(), Calendar.ContactTypeEnum.Person))
        Using objDay As New CalendarControls.MidHourCalendar()
            objDay.Initialize(Calendar.Instance, People.Instance, #3/5/2000#)
            ' Row 10 is 5 March, row 12 the 7th.
            objDay.RecordCopyFeedbackHandler(objDay.Controls.Find("MidHourCalendarRecord10", True)(0), CalendarControls.MidHourCalendarRecord.CopyDirection.Copy)
            objDay.RecordCopyFeedbackHandler(objDay.Controls.Find("MidHourCalendarRecord12", True)(0), CalendarControls.MidHourCalendarRecord.CopyDirection.Paste)
        End Using
        Dim strDay As String = New Date(Now.Year, 3, 7).ToString("yyyy-MM-dd ")
        Assert.Equal({strDay & "00:00 " & strDay & "05:00 Group" & m_objGroup.ID & " TrueFalse", strDay & "06:00 " & strDay & "09:30 Person" & m_objPerson.ID & " TrueFalse"},
                     Loaded().Where(Function(s) s.StartsWith(strDay)).ToArray())
    End Sub

    <Fact>
    Public Sub ImportRow_WithTheStopBeforeTheStart_IsRefused()
        Dim objRead As New List(Of Calendar.Interval)
        Using objForm As New SMSServerCOM.frmCalendar()
            Assert.Equal("MalformedTimeShift", Invoke(objForm, "FromStringToInterval", objRead, {Now.Date.AddHours(16).ToString(), Now.Date.AddHours(8).ToString(), m_objPerson.ID.ToString(), "1", "True", "True"}).ToString())
        End Using
        Assert.Empty(objRead)
    End Sub
End Class
