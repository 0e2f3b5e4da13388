' Queues outgoing SMS and e-mail notifications in two shared sorted dictionaries, each keyed by
' the message's own Key and guarded by the shared ObjLock. The entry points (GenericSend,
' TestSend, AcknowledgedAlarm, DeactivatedAlarm) read IniConfig.SempreRep to choose recipients: 0
' uses the on-duty entry from People.Instance.Reperibile, 1 uses the person named by NomePG, and 2
' uses the group named by NomePG. Group targets fan out to their members. Per-person routines then
' apply that person's category and area filters and enqueue an SMSAlarmInfo or MailInfo;
' current-alarm paths first pass the global category, area, tag and name filters. A consumer reads
' the queues through SMSMessages and MailMessages and calls the Remove and Retry methods, while
' phones of enqueued alarm SMS accumulate in ValidCells until ResetValidPhones clears them.
Imports System.Windows.Forms
Imports SchedulerLib
Imports Utility

Public Class Notifier
    ''' <summary>
    ''' Phones of recipients of current-alarm SMS. Each one is added as an item with no key, so the
    ''' same number can appear several times. The collection is only created in the instance
    ''' constructor, so it is Nothing until a Notifier has been constructed.
    ''' </summary>
    Private Shared mvarObjRepContacts As Collection

    ''' <summary>
    ''' Pending e-mails keyed by MailInfo.Key. Because the dictionary is sorted, Values enumerates
    ''' in key order, and _AddMailMessage ignores a second message with a key already present.
    ''' </summary>
    Private Shared s_sMailMessages As New SortedDictionary(Of String, MailInfo)
    ''' <summary>
    ''' Pending SMS keyed by SMSAlarmInfo.Key. AddSMSMessage uses Add, so a second message with an
    ''' existing key throws ArgumentException instead of replacing the first.
    ''' </summary>
    Private Shared s_sSMSMessages As New SortedDictionary(Of String, SMSAlarmInfo)



    ''' <summary>
    ''' Every queue change in this class takes this lock. SyncLock is reentrant for the thread that
    ''' holds it, which is why the bulk removers can call RemoveSMSMessage and _NotifyPastAlarm
    ''' while already inside it. SMSMessages and MailMessages return live value views, so
    ''' enumerating them while another thread changes a queue throws; holding this public lock
    ''' across the enumeration prevents that.
    ''' </summary>
    Public Shared ObjLock As New Object

    ''' <summary>
    ''' Form used by _ShowMessageWorker. frmMessage_FormClosing sets it to Nothing, so a new form
    ''' must be assigned here before the worker runs again.
    ''' </summary>
    Private Shared m_frmMessageBox As frmMessage

    ''' <summary>
    ''' Each construction replaces the shared contact collection, so every phone recorded by earlier
    ''' instances is dropped.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarObjRepContacts = New Collection
    End Sub

    ''' <summary>
    ''' Returns the shared Collection object itself without taking ObjLock, so callers see later
    ''' additions and clears.
    ''' </summary>
    Public Shared ReadOnly Property ValidCells() As Collection
        Get
            ValidCells = mvarObjRepContacts
        End Get
    End Property


    ''' <summary>
    ''' A live view over the SMS dictionary in key order, not a snapshot.
    ''' </summary>
    Public Shared ReadOnly Property SMSMessages As SortedDictionary(Of String, SMSAlarmInfo).ValueCollection
        Get
            Return s_sSMSMessages.Values
        End Get
    End Property

#Region "RETRY"

    ''' <summary>
    ''' Only changes the entry while holding ObjLock, so it cannot interleave with removal; an
    ''' unknown key is ignored without error.
    ''' </summary>
    Public Shared Sub SMSRetryIncrement(strKey As String)
        SyncLock ObjLock
            If s_sSMSMessages.ContainsKey(strKey) Then
                Dim objSMS As SMSAlarmInfo = s_sSMSMessages(strKey)
                objSMS.Retry += 1
            End If

        End SyncLock
    End Sub

    ''' <summary>
    ''' Same rule as SMSRetryIncrement, applied to the mail queue: an unknown key is ignored.
    ''' </summary>
    Public Shared Sub MailRetryIncrement(strKey As String)
        SyncLock ObjLock
            If s_sMailMessages.ContainsKey(strKey) Then
                Dim objmail As MailInfo = s_sMailMessages(strKey)
                objmail.Retry += 1
            End If
        End SyncLock
    End Sub

#End Region

    ''' <summary>
    ''' Builds the SMSAlarmInfo from its parts and hands it to AddSMSMessage. A duplicate key
    ''' therefore surfaces here as an exception, which every _SendSMS caller catches and logs.
    ''' </summary>
    Private Shared Sub _AddSMSMessage(strText As String, strPhoneNumber As String, strPerson As String,
                                     dtCreationDateTime As Date, dtAlarmDateTime As Date, dtFineAllarme As Date,
                                     strAlarmID As String, strMessageType As SMSMessageType, bForcedPush As Boolean)
        Dim objSMS As SMSAlarmInfo = New SMSAlarmInfo(strText, strPhoneNumber, strPerson, dtCreationDateTime, dtAlarmDateTime, dtFineAllarme,
                                                      strAlarmID, strMessageType, bForcedPush)
        AddSMSMessage(objSMS)
    End Sub

    ''' <summary>
    ''' Inserts under the message's own Key. Add throws on a duplicate or null key, and the
    ''' exception reaches the caller because nothing here catches it.
    ''' </summary>
    Public Shared Sub AddSMSMessage(ByRef objSMS As SMSAlarmInfo)
        SyncLock ObjLock
            s_sSMSMessages.Add(objSMS.Key, objSMS)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Removing a key that is not queued does nothing.
    ''' </summary>
    Public Shared Sub RemoveSMSMessage(strKey As String)
        SyncLock ObjLock
            If s_sSMSMessages.ContainsKey(strKey) Then s_sSMSMessages.Remove(strKey)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Bulk removal by text and phone. For example, strMessage "PUMP" with phone "555" builds the
    ''' pattern "PUMP_555_", and because Contains matches substrings, a key containing "XPUMP_555_"
    ''' matches as well.
    ''' </summary>
    Public Shared Sub RemoveSMSMessage(strMessage As String, strPhoneNumber As String)
        Dim ssmmKey As String = String.Empty
        Dim sL As List(Of String)
        SyncLock ObjLock
            Dim lstKeysToRemove As New List(Of String)
            ' sL and lstKeysToRemove refer to the same list, so the second loop walks the keys
            ' gathered by the first.
            sL = lstKeysToRemove
            For Each messageSMS As SMSAlarmInfo In s_sSMSMessages.Values
                ' Matches any key that contains the text followed by "_", the phone number and
                ' "_", so one call drops the SMS queued for this number with that text. Keys are
                ' gathered first because removing from a SortedDictionary while enumerating it
                ' throws InvalidOperationException.
                If (messageSMS.Key.Contains(strMessage & "_" & strPhoneNumber & "_")) Then lstKeysToRemove.Add(messageSMS.Key)
            Next

            For Each ssmmKey In sL
                ' Calls the single-key overload, which takes ObjLock again on this thread; this is
                ' allowed because the lock is reentrant.
                RemoveSMSMessage(ssmmKey)
            Next

        End SyncLock
    End Sub

    ''' <summary>
    ''' Finds every queued SMS whose AlarmID equals the alarm's ID. When Remove is set it drops
    ''' them, and when Notify is set and the alarm passes CheckPastAlarm it queues fresh messages
    ''' through _NotifyPastAlarm. All of this runs under ObjLock, so no consumer sees the queue
    ''' between removal and re-notification.
    ''' </summary>
    Public Shared Sub AcknowledgedAlarm(ByVal Alarm As PastAlarm, ByVal Notify As Boolean, ByVal Remove As Boolean)
        Dim sKey As String = String.Empty
        Dim iIndex As Integer = 0
        SyncLock ObjLock
            ' A VB array is declared by upper bound, so this holds Count + 1 slots, which is
            ' enough even if every queued SMS matches.
            Dim sKeysToBeRemove(s_sSMSMessages.Count) As String
            For Each smsMSG As SMSAlarmInfo In s_sSMSMessages.Values
                If (smsMSG.AlarmID = Alarm.ID) Then
                    sKey = smsMSG.Key
                    ' VB string comparison treats Nothing as "", so both null and empty keys are
                    ' left out of the array.
                    If (sKey <> Nothing) Then
                        sKeysToBeRemove(iIndex) = smsMSG.Key
                    End If
                    iIndex += 1
                End If
            Next

            If (Remove) Then
                ' iIndex holds the match count, so stepping back once gives the last filled slot.
                ' For example, 3 matches give iIndex 3, which becomes 2, and slots 2, 1 and 0 are
                ' removed.
                iIndex -= 1
                While (iIndex >= 0)
                    RemoveSMSMessage(sKeysToBeRemove(iIndex))
                    iIndex -= 1
                End While
            End If

            ' Runs after removal, so any new messages are queued alongside the cleared entries.
            ' "_ACK_" is the mode text CheckPastAlarm writes into its skip log lines.
            If (Notify) AndAlso CheckPastAlarm(Alarm, "_ACK_") Then _NotifyPastAlarm(Alarm)

        End SyncLock
    End Sub

    ''' <summary>
    ''' Follows the same collect, remove and notify steps as AcknowledgedAlarm, including the
    ''' "_ACK_" mode text passed to CheckPastAlarm.
    ''' </summary>
    Public Shared Sub DeactivatedAlarm(ByVal Alarm As PastAlarm, ByVal Notify As Boolean, ByVal Remove As Boolean)
        Dim sKey As String = String.Empty

        Dim iIndex As Integer = 0
        SyncLock ObjLock
            Dim sKeysToBeRemove(s_sSMSMessages.Count) As String
            For Each smsMSG As SMSAlarmInfo In s_sSMSMessages.Values
                If (smsMSG.AlarmID = Alarm.ID) Then
                    sKey = smsMSG.Key
                    If (sKey <> Nothing) Then
                        sKeysToBeRemove(iIndex) = smsMSG.Key
                    End If
                    iIndex += 1
                End If
            Next

            If (Remove) Then
                iIndex -= 1
                While (iIndex >= 0)
                    RemoveSMSMessage(sKeysToBeRemove(iIndex))
                    iIndex -= 1
                End While
            End If

            If (Notify) AndAlso CheckPastAlarm(Alarm, "_ACK_") Then _NotifyPastAlarm(Alarm)
        End SyncLock

    End Sub

    ''' <summary>
    ''' Typed as Object, so callers must cast it to the ValueCollection of MailInfo to enumerate it
    ''' strongly typed; like SMSMessages, it is a live view.
    ''' </summary>
    Public Shared ReadOnly Property MailMessages As Object
        Get
            Return s_sMailMessages.Values
        End Get
    End Property

    ''' <summary>
    ''' Wraps the person, text and creation time into a MailInfo and queues it through the overload
    ''' below.
    ''' </summary>
    Private Shared Sub _AddMailMessage(objPerson As People.Person, strText As String, dtCreationDateTime As Date)
        Dim objMail As MailInfo = New MailInfo(objPerson, strText, dtCreationDateTime)
        _AddMailMessage(objMail)
    End Sub

    Private Shared Sub _AddMailMessage(objMail As MailInfo)
        SyncLock ObjLock
            ' Unlike the SMS queue, a duplicate mail key is skipped silently rather than throwing.
            If s_sMailMessages.ContainsKey(objMail.Key) = False Then s_sMailMessages.Add(objMail.Key, objMail)
        End SyncLock
    End Sub

    ''' <summary>
    ''' A missing key is ignored.
    ''' </summary>
    Public Shared Sub RemoveMailMessage(strKey As String)
        SyncLock ObjLock
            If s_sMailMessages.ContainsKey(strKey) Then s_sMailMessages.Remove(strKey)
        End SyncLock
    End Sub


    ''' <summary>
    ''' Queues a ready-made message directly, with no mode, recipient or filter logic. A duplicate
    ''' key throws to the caller because this overload has no Try.
    ''' </summary>
    Public Sub GenericSend(ByRef objSMS As SMSAlarmInfo)
        AddSMSMessage(objSMS)
    End Sub

    ''' <summary>
    ''' Sends free text with no alarm attached; empty text does nothing. Modes 1 and 2 are tested
    ''' separately, so any SempreRep value other than 0, 1 or 2 sends nothing. Every exception,
    ''' including a failed lookup, is caught and logged.
    ''' </summary>
    Public Sub GenericSend(strText As String)
        Try
            If strText <> String.Empty Then
                If CInt(IniConfig.Instance.SempreRep) = 0 Then
                    ' If on an Integer treats any nonzero value as True, so for example an
                    ' AbilitaSms of 2 enables SMS just as 1 does.
                    If CInt(IniConfig.Instance.AbilitaSms) Then _SendSMS(strText)
                    If CInt(IniConfig.Instance.Email) Then _SendEmail(strText)
                Else
                    If CInt(IniConfig.Instance.SempreRep) = 1 Then
                        ' In mode 1, NomePG names a single person even though the variable is
                        ' called defGroup; the cleaned name is looked up and an ID of 0 or less
                        ' stops with a PGNotStored log entry.
                        Dim defGroup As People.Person = People.Instance.FindPersonByName(Utilities.PulisciStringa(IniConfig.Instance.NomePG))
                        Dim intPersonID As Integer = defGroup.ID
                        If (intPersonID <= 0) Then
                            ' GetFrame(0) of a new StackTrace is the current method and
                            ' DeclaringType is this class, so the entry is tagged with GenericSend
                            ' and Notifier.
                            WriteToLogFile(ResourceManagerContainer.Instance.Resourcer.GetString("PGNotStored") & ": " & Utilities.PulisciStringa(IniConfig.Instance.NomePG), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                            Exit Sub
                        End If

                        If CInt(IniConfig.Instance.AbilitaSms) Then
                            Dim objPerson As People.Person = People.Instance.FindPersonById(intPersonID)
                            ' The person is resolved again by name in _SendSMS(person, text),
                            ' which queues only if that person has a phone.
                            _SendSMS(defGroup.Name, strText)
                        End If
                        If CInt(IniConfig.Instance.Email) Then
                            Dim objPerson As People.Person = People.Instance.FindPersonById(intPersonID)
                            _SendEmail(defGroup.Name, strText)
                        End If
                    End If
                    ' In mode 2, NomePG names a group, and every member is reached through the
                    ' group overloads.
                    If CInt(IniConfig.Instance.SempreRep) = 2 Then
                        Dim intGroupID As Integer = People.Instance.FindGroupByName(Utilities.PulisciStringa(IniConfig.Instance.NomePG)).ID
                        If (intGroupID <= 0) Then
                            WriteToLogFile(ResourceManagerContainer.Instance.Resourcer.GetString("PGNotStored") & ": " & Utilities.PulisciStringa(IniConfig.Instance.NomePG), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                            Exit Sub
                        End If

                        If CInt(IniConfig.Instance.AbilitaSms) Then
                            _SendSMS(intGroupID, strText)
                        End If
                        If CInt(IniConfig.Instance.Email) Then
                            _SendEmail(intGroupID, strText)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Works like GenericSend(strText), but each channel also needs its bit set in enmType; for
    ''' example, EMAIL alone skips SMS even when SMS is enabled. The ID checks here stop only on
    ''' exactly 0.
    ''' </summary>
    Public Sub TestSend(strText As String, enmType As TestMessageEventArgs.TestMessageType)
        Try
            If strText <> String.Empty Then
                If CInt(IniConfig.Instance.SempreRep) = 0 Then
                    ' VB And on two Booleans evaluates both sides. (enmType And SMS) > 0 is True
                    ' only when the SMS bit is set.
                    If CBool(IniConfig.Instance.AbilitaSms) And (enmType And TestMessageEventArgs.TestMessageType.SMS) > 0 Then _SendSMS(strText)
                    If CBool(IniConfig.Instance.Email) And (enmType And TestMessageEventArgs.TestMessageType.EMAIL) > 0 Then _SendEmail(strText)
                Else
                    If CInt(IniConfig.Instance.SempreRep) = 1 Then
                        Dim defGroup As People.Person = People.Instance.FindPersonByName(Utilities.PulisciStringa(IniConfig.Instance.NomePG))
                        Dim intPersonID As Integer = defGroup.ID
                        If (intPersonID = 0) Then
                            WriteToLogFile(ResourceManagerContainer.Instance.Resourcer.GetString("PGNotStored") & ": " & Utilities.PulisciStringa(IniConfig.Instance.NomePG), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                            Exit Sub
                        End If

                        If CBool(IniConfig.Instance.AbilitaSms) And (enmType And TestMessageEventArgs.TestMessageType.SMS) > 0 Then
                            ' Looks the person up again by ID and sends to that record's Name.
                            Dim objPerson As People.Person = People.Instance.FindPersonById(intPersonID)
                            _SendSMS(objPerson.Name, strText)
                        End If
                        If CBool(IniConfig.Instance.Email) And (enmType And TestMessageEventArgs.TestMessageType.EMAIL) > 0 Then
                            Dim objPerson As People.Person = People.Instance.FindPersonById(intPersonID)
                            _SendEmail(objPerson.Name, strText)
                        End If
                    End If
                    ' Group mode for tests: each member gets the text through the group overloads.
                    If CInt(IniConfig.Instance.SempreRep) = 2 Then
                        Dim group As People.Group = People.Instance.FindGroupByName(Utilities.PulisciStringa(IniConfig.Instance.NomePG))
                        Dim intGroupID As Integer = group.ID
                        If (intGroupID = 0) Then
                            WriteToLogFile(ResourceManagerContainer.Instance.Resourcer.GetString("PGNotStored") & ": " & Utilities.PulisciStringa(IniConfig.Instance.NomePG), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                            Exit Sub
                        End If

                        If CBool(IniConfig.Instance.AbilitaSms) And (enmType And TestMessageEventArgs.TestMessageType.SMS) > 0 Then
                            _SendSMS(intGroupID, strText)
                        End If
                        If CBool(IniConfig.Instance.Email) And (enmType And TestMessageEventArgs.TestMessageType.EMAIL) > 0 Then
                            _SendEmail(intGroupID, strText)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for a current alarm. The text is cleaned first, and each enabled channel runs
    ''' _CheckPersonFilterProp before sending. On any completed path, including a missing NomePG
    ''' target, the alarm is then inserted into its cluster's past alarms. An exception before that
    ''' point is logged, and the alarm is not inserted.
    ''' </summary>
    Public Sub GenericSend(objAlarmToNotify As CurrentAlarm, strAlarmText As String)
        Try
            Dim strAlarmClient As String = Utilities.PulisciStringa(strAlarmText)

            ' Returns before any cluster insertion, so an alarm whose cleaned text is empty is not
            ' recorded as past.
            If strAlarmClient = String.Empty Then Return

            If CInt(IniConfig.Instance.SempreRep) = 0 Then
                Dim isValidCategory As Boolean
                If CInt(IniConfig.Instance.AbilitaSms) Then
                    ' The filter runs again for each enabled channel, so a rejected alarm with
                    ' both channels on logs and raises DoVerbose twice. "Available" and
                    ' "AvailableSingle" only change the mode text in those log lines.
                    isValidCategory = _CheckPersonFilterProp(objAlarmToNotify, ResourceManagerContainer.Instance.Resourcer.GetString("Available"))
                    If isValidCategory Then _SendSMS(strAlarmClient, objAlarmToNotify)
                End If
                If CInt(IniConfig.Instance.Email) Then
                    isValidCategory = _CheckPersonFilterProp(objAlarmToNotify, ResourceManagerContainer.Instance.Resourcer.GetString("Available"))
                    If isValidCategory Then _SendEmail(strAlarmClient, objAlarmToNotify)
                End If
            Else
                If CInt(IniConfig.Instance.SempreRep) = 1 Then
                    Dim defGroup As People.Person = People.Instance.FindPersonByName(Utilities.PulisciStringa(IniConfig.Instance.NomePG))
                    Dim intPersonID As Integer = defGroup.ID
                    If (intPersonID <= 0) Then
                        WriteToLogFile(ResourceManagerContainer.Instance.Resourcer.GetString("PGNotStored") & ": " & Utilities.PulisciStringa(IniConfig.Instance.NomePG), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                        ' The alarm is still moved into its cluster's past alarms before leaving,
                        ' even though no recipient was found.
                        ClusterCollection.Instance.GetClusterByID(objAlarmToNotify.Cluster).InsertPastAlarm(objAlarmToNotify)
                        Exit Sub
                    End If

                    If CInt(IniConfig.Instance.AbilitaSms) Then
                        Dim isValidCategory As Boolean = _CheckPersonFilterProp(objAlarmToNotify, ResourceManagerContainer.Instance.Resourcer.GetString("AvailableSingle"))
                        If isValidCategory Then
                            Dim objPerson As People.Person = People.Instance.FindPersonById(intPersonID)
                            ' Passing Nothing for both dates makes the per-person overload use Now
                            ' as the alarm time and no end time.
                            _SendSMS(defGroup.Name, strAlarmClient, objAlarmToNotify, Nothing, Nothing)
                        End If
                    End If
                    If CInt(IniConfig.Instance.Email) Then
                        Dim isValidCategory As Boolean = _CheckPersonFilterProp(objAlarmToNotify, ResourceManagerContainer.Instance.Resourcer.GetString("AvailableSingle"))
                        If isValidCategory Then
                            Dim objPerson As People.Person = People.Instance.FindPersonById(intPersonID)
                            _SendEmail(defGroup.Name, strAlarmClient, objAlarmToNotify)
                        End If
                    End If
                End If
                If CInt(IniConfig.Instance.SempreRep) = 2 Then
                    ' Mode 2: an unresolved group is logged and the alarm is recorded as past, as
                    ' in mode 1.
                    Dim intGroupId As Integer = People.Instance.FindGroupByName(Utilities.PulisciStringa(IniConfig.Instance.NomePG)).ID
                    If (intGroupId <= 0) Then
                        WriteToLogFile(ResourceManagerContainer.Instance.Resourcer.GetString("PGNotStored") & ": " & Utilities.PulisciStringa(IniConfig.Instance.NomePG), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                        ClusterCollection.Instance.GetClusterByID(objAlarmToNotify.Cluster).InsertPastAlarm(objAlarmToNotify)
                        Exit Sub
                    End If
                    If CInt(IniConfig.Instance.AbilitaSms) Then
                        Dim isValidCategory As Boolean = _CheckPersonFilterProp(objAlarmToNotify, ResourceManagerContainer.Instance.Resourcer.GetString("AvailableSingle"))
                        ' The group overload for current alarms applies hierarchy scheduling when
                        ' UseHierarchy is set.
                        If isValidCategory Then _SendSMS(intGroupId, strAlarmClient, objAlarmToNotify)

                    End If
                    If CInt(IniConfig.Instance.Email) Then
                        Dim isValidCategory As Boolean = _CheckPersonFilterProp(objAlarmToNotify, ResourceManagerContainer.Instance.Resourcer.GetString("AvailableSingle"))
                        If isValidCategory Then _SendEmail(intGroupId, strAlarmClient, objAlarmToNotify)
                    End If
                End If

            End If
            ' Reached once after the mode branches, including when SempreRep is none of 0, 1 or 2
            ' and nothing was sent.
            ClusterCollection.Instance.GetClusterByID(objAlarmToNotify.Cluster).InsertPastAlarm(objAlarmToNotify)
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Despite its name, this checks the global alarm filters in IniConfig and Allarmi, not any
    ''' person. Category, area (only at AreaVersion or later), tag and name are checked in that
    ''' order. A setting of 1 passes everything; otherwise the alarm's value must be in Allarmi's
    ''' list. The first failure logs, raises DoVerbose and returns False, and bRet is only ever set
    ''' to True.
    ''' </summary>
    Private Function _CheckPersonFilterProp(ByVal e As CurrentAlarm, ByVal sMode As String) As Boolean
        Dim bRet As Boolean = True

#Region " CATEGORY FILTER "

        If (IniConfig.Instance.AlarmCategories = 1) Then
            bRet = True
        Else
            If (Allarmi.CategoriesContains(e.Category)) Then
                bRet = True
            Else
                ' The skip message joins the spam and skip resource texts, the mode, the alarm
                ' name and the rejected category, so the log shows which filter stopped which
                ' alarm.
                Dim sData As String = String.Concat(ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam"), sMode, ResourceManagerContainer.Instance.Resourcer.GetString("Category_Skip"), "'", e.Name, "ContainingCategory", e.Category, "'")
                WriteToLogFile(sData, New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                ' Raises the instance event with the same text that was logged, so DoVerbose
                ' listeners on this Notifier see each rejection.
                RaiseEvent DoVerbose(Me, sData)
                Return False
            End If
        End If

#End Region

#Region " AREA FILTER "
        ' in SMSCFG.INI Oldname Category is the Area 
        If (SMSServer.CtApiVersion >= APIVersion.AreaVersion) Then
            ' The area filter is skipped entirely when SMSServer.CtApiVersion is below
            ' APIVersion.AreaVersion.
            If (IniConfig.Instance.AlarmAreas = 1) Then
                bRet = True
            Else
                If (Allarmi.AreasContains(e.Area)) Then
                    bRet = True
                Else
                    Dim sData As String = String.Concat(ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam"), sMode, ResourceManagerContainer.Instance.Resourcer.GetString("Area_Skip"), "'", e.Name, "ContainingArea", e.Area, "'")
                    WriteToLogFile(sData, New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                    RaiseEvent DoVerbose(Me, sData)
                    Return False
                End If
            End If
        End If
#End Region

#Region " TAG FILTER "
        ' Tag filter. For example, AlarmTagFilter 0 with a tag missing from Allarmi's list returns
        ' False here, even if category and area passed.
        If (IniConfig.Instance.AlarmTagFilter = 1) Then
            bRet = True
        Else
            If (Allarmi.TagsContains(e.Tag)) Then
                bRet = True
            Else
                Dim sData As String = String.Concat(ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam"), sMode, ResourceManagerContainer.Instance.Resourcer.GetString("Tag_Skip"), "'", e.Name, "ContainingTag", e.Tag, "'")
                WriteToLogFile(sData, New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                RaiseEvent DoVerbose(Me, sData)
                Return False
            End If
        End If

#End Region

#Region " NAME FILTER "

        ' The name filter is last, so it only runs when the category, area and tag checks all
        ' passed.
        If (IniConfig.Instance.AlarmNameFilter = 1) Then
            bRet = True
        Else
            If (Allarmi.NameContains(e.Name)) Then
                bRet = True
            Else
                Dim sData As String = String.Concat(ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam"), sMode, ResourceManagerContainer.Instance.Resourcer.GetString("Name_Skip"), "'", e.Name, "'")
                WriteToLogFile(sData, New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                RaiseEvent DoVerbose(Me, sData)
                Return False
            End If
        End If

#End Region

        ' Reached only when no filter rejected the alarm, so the result here is True.
        Return bRet

    End Function

    ''' <summary>
    ''' Shared counterpart of _CheckPersonFilterProp for past alarms, with the same four filters in
    ''' the same order. It only logs, because a Shared method cannot raise the instance event
    ''' DoVerbose.
    ''' </summary>
    Private Shared Function CheckPastAlarm(ByVal e As PastAlarm, ByVal sMode As String) As Boolean
        Dim bRet As Boolean = True

#Region " CATEGORY FILTER "

        If (IniConfig.Instance.AlarmCategories = 1) Then
            bRet = True
        Else
            If (Allarmi.CategoriesContains(e.Category)) Then
                bRet = True
            Else
                WriteToLogFile(String.Concat(ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam"), sMode, ResourceManagerContainer.Instance.Resourcer.GetString("Category_Skip"), "'", e.Name, "ContainingCategory", e.Category, "'"), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                Return False
            End If
        End If

#End Region

#Region " AREA FILTER "
        ' in Protocollo-SMSCFG.INI Oldname Category is the Area 
        If (SMSServer.CtApiVersion >= APIVersion.AreaVersion) Then
            ' Area check, applied only at AreaVersion or later, as in the current-alarm filter.
            If (IniConfig.Instance.AlarmAreas = 1) Then
                bRet = True
            Else
                If (Allarmi.AreasContains(e.Area)) Then
                    bRet = True
                Else
                    WriteToLogFile(String.Concat(ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam"), sMode, ResourceManagerContainer.Instance.Resourcer.GetString("Area_Skip"), "'", e.Name, "ContainingArea", e.Area, "'"), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                    Return False
                End If
            End If
        End If
#End Region

#Region " TAG FILTER "
        ' A tag not listed in Allarmi stops the past alarm unless AlarmTagFilter is 1.
        If (IniConfig.Instance.AlarmTagFilter = 1) Then
            bRet = True
        Else
            If (Allarmi.TagsContains(e.Tag)) Then
                bRet = True
            Else

                WriteToLogFile(String.Concat(ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam"), sMode, ResourceManagerContainer.Instance.Resourcer.GetString("Tag_Skip"), "'", e.Name, "ContainingTag", e.Tag, "'"), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                Return False
            End If
        End If

#End Region

#Region " NAME FILTER "

        ' The name filter runs last; a name not listed stops the notification unless
        ' AlarmNameFilter is 1.
        If (IniConfig.Instance.AlarmNameFilter = 1) Then
            bRet = True
        Else
            If (Allarmi.NameContains(e.Name)) Then
                bRet = True
            Else

                WriteToLogFile(String.Concat(ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam"), sMode, ResourceManagerContainer.Instance.Resourcer.GetString("Name_Skip"), "'", e.Name, "'"), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                Return False
            End If
        End If

#End Region
        Return bRet
    End Function

#Region "Private Sending Functions"

    ''' <summary>
    ''' Sends free text to the on-duty entry. An ID above 0 means someone is on duty. A group goes
    ''' to every member; a person is resolved by ID and then sent to by name. AbilitaSms is checked
    ''' again here, and with nobody on duty the whole text is logged as lost.
    ''' </summary>
    Private Shared Sub _SendSMS(strText As String)
        Try
            Dim objAvailablePerson As SchedulerLib.People.Available = People.Instance.Reperibile
            If objAvailablePerson.ID > 0 Then
                If CInt(IniConfig.Instance.AbilitaSms) Then
                    If objAvailablePerson.IsGroup Then
                        _SendSMS(objAvailablePerson.ID, strText)
                    Else
                        Dim objPerson As People.Person = People.Instance.FindPersonById(objAvailablePerson.ID)
                        _SendSMS(objPerson.Name, strText)
                    End If
                End If
            Else
                WriteToLogFile(ResourceManagerContainer.Instance.Resourcer.GetString("ReperibileLost") & ResourceManagerContainer.Instance.Resourcer.GetString("MessaggioLost") & strText, New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                Exit Sub
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Current-alarm variant. Instead of AbilitaSms it requires the NOTIFY_ON bit in
    ''' People.Instance.mSendAction, and the group path goes through hierarchy scheduling.
    ''' </summary>
    Private Sub _SendSMS(strText As String, objAlarm As CurrentAlarm)
        Try
            Dim objAvailablePerson As SchedulerLib.People.Available = People.Instance.Reperibile
            If objAvailablePerson.ID > 0 Then
                ' Bit test: the result is nonzero only when NOTIFY_ON is set in mSendAction.
                If (People.Instance.mSendAction And SendAction.NOTIFY_ON) > 0 Then
                    If objAvailablePerson.IsGroup Then
                        _SendSMS(objAvailablePerson.ID, strText, objAlarm)
                    Else
                        Dim objPerson As People.Person = People.Instance.FindPersonById(objAvailablePerson.ID)
                        _SendSMS(objPerson.Name, strText, objAlarm, Nothing, Nothing)
                    End If
                End If
            Else
                WriteToLogFile(ResourceManagerContainer.Instance.Resourcer.GetString("ReperibileLost") & ResourceManagerContainer.Instance.Resourcer.GetString("MessaggioLost") & strText, New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                Exit Sub
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Queues ack or deactivation notices to the on-duty entry on every enabled channel. It passes
    ''' the alarm object on, and the per-person overloads build the text with Allarmi.BuildMessage
    ''' after their own filters. With nobody on duty, the built message is logged as lost.
    ''' </summary>
    Private Shared Sub _NotifyPastAlarm(objAlarmToNotify As PastAlarm)
        Dim objPerson As People.Person
        Try
            Dim objAvailablePerson As SchedulerLib.People.Available = People.Instance.Reperibile

            If objAvailablePerson.ID > 0 Then
                If CInt(IniConfig.Instance.AbilitaSms) Then
                    If objAvailablePerson.IsGroup Then
                        _SendSMS(objAvailablePerson.ID, objAlarmToNotify)
                    Else
                        ' A single person is resolved from the on-duty ID and sent to by name.
                        objPerson = People.Instance.FindPersonById(objAvailablePerson.ID)
                        _SendSMS(objPerson.Name, objAlarmToNotify)
                    End If
                End If
                If CInt(IniConfig.Instance.Email) Then
                    If objAvailablePerson.IsGroup Then
                        _SendEmail(objAvailablePerson.ID, objAlarmToNotify)
                    Else
                        objPerson = People.Instance.FindPersonById(objAvailablePerson.ID)
                        _SendEmail(objPerson.Name, objAlarmToNotify)
                    End If
                End If
            Else
                WriteToLogFile(ResourceManagerContainer.Instance.Resourcer.GetString("ReperibileLost") & ResourceManagerContainer.Instance.Resourcer.GetString("MessaggioLost") & Allarmi.BuildMessage(objAlarmToNotify, objAlarmToNotify.Cluster, String.Empty), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                Exit Sub
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' E-mail counterpart of _SendSMS(strText). It reads Reperibile once for the ID test and again
    ''' for the send, and it uses the EmRepLost text when nobody is on duty.
    ''' </summary>
    Private Shared Sub _SendEmail(strText As String)
        Try
            Dim objAvailable As SchedulerLib.People.Available = People.Instance.Reperibile
            If objAvailable.ID > 0 Then
                Dim objAvailablePerson As SchedulerLib.People.Available = People.Instance.Reperibile
                If CInt(IniConfig.Instance.Email) > 0 Then
                    If objAvailablePerson.IsGroup Then
                        _SendEmail(objAvailablePerson.ID, strText)
                    Else
                        Dim objPerson As People.Person = People.Instance.FindPersonById(objAvailablePerson.ID)
                        _SendEmail(objPerson.Name, strText)
                    End If
                End If
            Else
                WriteToLogFile(ResourceManagerContainer.Instance.Resourcer.GetString("EmRepLost") & ResourceManagerContainer.Instance.Resourcer.GetString("MessaggioLost") & strText, New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                Exit Sub
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Current-alarm e-mail to the on-duty entry, gated by the EMAIL_ON bit in mSendAction rather
    ''' than by IniConfig.Email.
    ''' </summary>
    Private Sub _SendEmail(strText As String, objAlarm As CurrentAlarm)
        Try
            Dim objAvailable As SchedulerLib.People.Available = People.Instance.Reperibile
            If objAvailable.ID > 0 Then
                Dim objAvailablePerson As SchedulerLib.People.Available = People.Instance.Reperibile
                If (People.Instance.mSendAction And SendAction.EMAIL_ON) > 0 Then
                    If objAvailablePerson.IsGroup Then
                        _SendEmail(objAvailablePerson.ID, strText, objAlarm)
                    Else
                        Dim objPerson As People.Person = People.Instance.FindPersonById(objAvailablePerson.ID)
                        _SendEmail(objPerson.Name, strText, objAlarm)
                    End If
                End If
            Else
                WriteToLogFile(ResourceManagerContainer.Instance.Resourcer.GetString("EmRepLost") & ResourceManagerContainer.Instance.Resourcer.GetString("MessaggioLost") & strText, New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                Exit Sub
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Replaces every underscore with a hyphen, so for example "PUMP_01 FAULT" becomes "PUMP-01
    ''' FAULT". It then looks the person up by name and queues a Message-type SMS created and due
    ''' Now, with no end time and an empty AlarmID. No filters apply, and forced push defaults to
    ''' True.
    ''' </summary>
    Private Shared Sub _SendSMS(person As String, strText As String, Optional bForcedPush As Boolean = True)
        Dim objPerson As People.Person
        Dim strSMSText As String

        Try
            strSMSText = strText.Replace("_"c, "-"c)
            objPerson = People.Instance.FindPersonByName(person)
            ' VB treats a Nothing string as equal to "", so a person with no phone is skipped
            ' without error.
            If objPerson.Phone <> String.Empty Then
                _AddSMSMessage(strSMSText, objPerson.Phone, person, Now, Now, Nothing, String.Empty, SMSMessageType.Message, bForcedPush)
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Past-alarm SMS for one person. It applies the person's category filter and then, at
    ''' AreaVersion or later, the area filter. If both pass, it queues text built by
    ''' Allarmi.BuildMessage as a forced Message with an empty AlarmID, not the alarm's ID.
    ''' </summary>
    Private Shared Sub _SendSMS(person As String, objAlarm As PastAlarm)
        Dim objPerson As People.Person
        Dim bIsInCategory As Boolean
        Dim sData() As String
        Dim bRet As Boolean = True
        Try
            objPerson = People.Instance.FindPersonByName(person)
            If objPerson.Phone <> String.Empty Then

#Region " MAC CATEGORY FILTER "
                If objPerson.Categories.Count > 0 Then
                    If IniConfig.Instance.m_bDebugCP Then WriteToLogFile(objPerson.Name & "PersonHas" & objPerson.CategoryToString(), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                    ' Equality with the filter logic flag makes the list either inclusive or
                    ' exclusive. For example, with Categories {"A"} and alarm category "B",
                    ' Contains is False: logic True blocks the alarm, and logic False passes it. A
                    ' category text of "ALL" always passes.
                    If objPerson.Categories.Contains(objAlarm.Category) = objPerson.CategoriesFilterLogic Or objPerson.CategoryToString() = "ALL" Then
                        bIsInCategory = True
                    Else
                        bIsInCategory = False
                        If (IniConfig.Instance.m_bDebugCP) Then
                            ReDim sData(5)
                            sData(0) = ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam")
                            sData(1) = "_ACK_"
                            sData(2) = ResourceManagerContainer.Instance.Resourcer.GetString("Category_Skip")
                            sData(3) = "AllarmeContainingCategory"
                            sData(4) = objAlarm.Category
                            sData(5) = "PersonOnlyIn"
                            WriteToLogFile(String.Concat(sData), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                        End If
                    End If
                Else
                    ' A person with no categories receives alarms of every category.
                    If IniConfig.Instance.m_bDebugCP Then WriteToLogFile("PersonWithNoCategory", New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                    bIsInCategory = True
                End If
#End Region

#Region " AREA FILTER "
                ' in SMSCFG.INI Oldname Category is the Area 
                If SMSServer.CtApiVersion >= APIVersion.AreaVersion Then
                    If objPerson.Areas.Count > 0 Then
                        If IniConfig.Instance.m_bDebugCP Then WriteToLogFile(objPerson.Name & "PersonHasAreas" & objPerson.AreasToString(), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                        If objPerson.Areas.Contains(objAlarm.Area) = objPerson.AreasFilterLogic Or objPerson.AreasToString() = "ALL" Then
                            ' bRet is never changed from True, so this keeps the category result.
                            bIsInCategory = bRet And bIsInCategory
                        Else
                            bIsInCategory = False
                            If (IniConfig.Instance.m_bDebugCP) Then
                                ReDim sData(5)
                                sData(0) = ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam")
                                sData(1) = "_ACK_"
                                sData(2) = ResourceManagerContainer.Instance.Resourcer.GetString("Area_Skip")
                                sData(3) = "AllarmeContainingArea"
                                sData(4) = objAlarm.Area
                                sData(5) = "PersonOnlyInArea"
                                WriteToLogFile(String.Concat(sData), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                            End If
                        End If
                    Else
                        If IniConfig.Instance.m_bDebugCP Then WriteToLogFile("PersonWithNoArea", New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                        bIsInCategory = bRet And bIsInCategory
                    End If
                End If

#End Region
                If (bIsInCategory) Then

                    ' The message text is built only after the person passes both filters.
                    Dim strSMSText As String = Allarmi.BuildMessage(objAlarm, objAlarm.Cluster, String.Empty)
                    _AddSMSMessage(strSMSText, objPerson.Phone, person, Now, Now, Nothing, String.Empty, SMSMessageType.Message, True)
                End If
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Current-alarm SMS for one person. Underscores in the text become hyphens, the person's
    ''' category and area filters apply, and the SMS is queued as an Alarm with the alarm's ID, no
    ''' forced push, and the given start and end times. A Date parameter left as Nothing is
    ''' Date.MinValue, which the first check turns into Now.
    ''' </summary>
    Private Sub _SendSMS(person As String, strText As String, objAlarmToNotify As CurrentAlarm, Optional dtAlarmDateTime1 As Date = Nothing, Optional dtAlarmDateTime2 As Date = Nothing)
        Dim objPerson As People.Person
        Dim bIsInCategory As Boolean
        Dim sData() As String

        Dim bRet As Boolean = True
        If dtAlarmDateTime1 = Nothing Then dtAlarmDateTime1 = Now
        Dim strSMSText As String
        Try
            strSMSText = strText.Replace("_"c, "-"c)
            objPerson = People.Instance.FindPersonByName(person)
            If objPerson.Phone <> String.Empty Then

#Region " MAC CATEGORY FILTER "

                If objPerson.Categories.Count > 0 Then
                    If IniConfig.Instance.m_bDebugCP Then WriteToLogFile(objPerson.Name & "PersonHas" & objPerson.CategoryToString(), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                    ' Same inclusive or exclusive rule as the past-alarm overload: Contains must
                    ' equal CategoriesFilterLogic, unless the person's category text is "ALL".
                    If objPerson.Categories.Contains(objAlarmToNotify.Category) = objPerson.CategoriesFilterLogic Or objPerson.CategoryToString() = "ALL" Then
                        bIsInCategory = True
                    Else
                        bIsInCategory = False
                        If (IniConfig.Instance.m_bDebugCP) Then
                            ReDim sData(5)
                            sData(0) = ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam")
                            sData(1) = "_ACK_"
                            sData(2) = ResourceManagerContainer.Instance.Resourcer.GetString("Category_Skip")
                            sData(3) = "AllarmeContainingCategory"
                            sData(4) = objAlarmToNotify.Category
                            sData(5) = "PersonOnlyIn"
                            WriteToLogFile(String.Concat(sData), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                        End If
                    End If
                Else
                    If IniConfig.Instance.m_bDebugCP Then WriteToLogFile("PersonWithNoCategory", New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                    bIsInCategory = True
                End If

#End Region

#Region " AREA FILTER "
                ' in p-SMSCFG.INI Oldname Category is the Area 
                If SMSServer.CtApiVersion >= APIVersion.AreaVersion And bIsInCategory Then
                    ' The enclosing condition ANDs in bIsInCategory, so a category rejection is
                    ' final and no area debug lines are written for it.
                    If objPerson.Areas.Count > 0 Then
                        If IniConfig.Instance.m_bDebugCP Then WriteToLogFile(objPerson.Name & "PersonHasAreas" & objPerson.AreasToString(), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                        If objPerson.Areas.Contains(objAlarmToNotify.Area) = objPerson.AreasFilterLogic Or objPerson.AreasToString() = "ALL" Then
                            bIsInCategory = bRet And bIsInCategory
                        Else
                            bIsInCategory = False
                            If (IniConfig.Instance.m_bDebugCP) Then
                                ReDim sData(5)
                                sData(0) = ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam")
                                sData(1) = "_ACK_"
                                sData(2) = ResourceManagerContainer.Instance.Resourcer.GetString("Area_Skip")
                                sData(3) = "AllarmeContainingArea"
                                sData(4) = objAlarmToNotify.Area
                                sData(5) = "PersonOnlyInArea"
                                WriteToLogFile(String.Concat(sData), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                            End If
                        End If
                    Else
                        If IniConfig.Instance.m_bDebugCP Then WriteToLogFile("PersonWithNoArea", New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)

                        bIsInCategory = bRet And bIsInCategory
                    End If
                End If
#End Region


                If (bIsInCategory) Then

                    ' Storing the alarm's ID lets AcknowledgedAlarm and DeactivatedAlarm find and
                    ' remove this SMS later. The start and end times come from the hierarchy
                    ' schedule when one applies.
                    _AddSMSMessage(strSMSText, objPerson.Phone, person, Now, dtAlarmDateTime1, dtAlarmDateTime2, objAlarmToNotify.ID, SMSMessageType.Alarm, False)
                    ' Collection.Add takes the item first and the key second, so the phone is
                    ' stored as an unkeyed item and repeats accumulate.
                    mvarObjRepContacts.Add(objPerson.Phone, Nothing)
                End If

            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Queues free text to one person's e-mail, created Now, with no filters. An empty or Nothing
    ''' address is skipped.
    ''' </summary>
    Private Shared Sub _SendEmail(person As String, strText As String)
        Dim objPerson As People.Person
        Try

            objPerson = People.Instance.FindPersonByName(person)
            If objPerson.Email <> String.Empty Then
                _AddMailMessage(objPerson, strText, Now)
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub
    'Sending the email: current alarm
    Private Sub _SendEmail(person As String, strText As String, objAlarmToNotify As CurrentAlarm)
        ' Current-alarm e-mail for one person, with the same category and area rules as the SMS
        ' overloads. The area check is not gated on the category result, but the AND with
        ' bIsInCategory still keeps a category rejection.
        Dim objPerson As People.Person
        Dim bIsInCategory As Boolean
        Dim bRet As Boolean = True
        Dim sData() As String
        Try

            objPerson = People.Instance.FindPersonByName(person)
            If objPerson.Email <> String.Empty Then

#Region " MAC CATEGORY FILTER "

                If objPerson.Categories.Count > 0 Then
                    If IniConfig.Instance.m_bDebugCP Then WriteToLogFile(objPerson.Name & "PersonHas" & objPerson.CategoryToString(), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                    ' Contains must equal CategoriesFilterLogic, or the category text must be
                    ' "ALL", for the e-mail to pass.
                    If objPerson.Categories.Contains(objAlarmToNotify.Category) = objPerson.CategoriesFilterLogic Or objPerson.CategoryToString() = "ALL" Then
                        bIsInCategory = True
                    Else
                        bIsInCategory = False
                        If (IniConfig.Instance.m_bDebugCP) Then
                            ReDim sData(5)
                            sData(0) = ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam")
                            sData(1) = "_ACK_"
                            sData(2) = ResourceManagerContainer.Instance.Resourcer.GetString("Category_Skip")
                            sData(3) = "AllarmeContainingCategory"
                            sData(4) = objAlarmToNotify.Category
                            sData(5) = "PersonOnlyIn"
                            WriteToLogFile(String.Concat(sData), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                        End If
                    End If
                Else
                    If IniConfig.Instance.m_bDebugCP Then WriteToLogFile("PersonWithNoCategory", New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                    bIsInCategory = True
                End If

#End Region

#Region " AREA FILTER "

                If SMSServer.CtApiVersion >= APIVersion.AreaVersion Then
                    If objPerson.Areas.Count > 0 Then
                        If IniConfig.Instance.m_bDebugCP Then WriteToLogFile(objPerson.Name & "PersonHasAreas" & objPerson.AreasToString(), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                        If objPerson.Areas.Contains(objAlarmToNotify.Area) = objPerson.AreasFilterLogic Or objPerson.AreasToString() = "ALL" Then
                            bIsInCategory = bRet And bIsInCategory
                        Else
                            bIsInCategory = False
                            If (IniConfig.Instance.m_bDebugCP) Then
                                ReDim sData(5)
                                sData(0) = ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam")
                                sData(1) = "_ACK_"
                                sData(2) = ResourceManagerContainer.Instance.Resourcer.GetString("Area_Skip")
                                sData(3) = "AllarmeContainingArea"
                                sData(4) = objAlarmToNotify.Area
                                sData(5) = "PersonOnlyInArea"
                                WriteToLogFile(String.Concat(sData), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                            End If
                        End If
                    Else
                        If IniConfig.Instance.m_bDebugCP Then WriteToLogFile("PersonWithNoArea", New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                        bIsInCategory = bRet And bIsInCategory
                    End If
                End If
#End Region


                If (bIsInCategory) Then
                    ' The MailInfo takes the alarm's OnTime as its creation time, not the moment
                    ' it was queued.
                    _AddMailMessage(objPerson, strText, objAlarmToNotify.OnTime)
                End If
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Past-alarm e-mail for one person. It uses the same filters, builds the text with
    ''' Allarmi.BuildMessage only after they pass, and stamps the mail with Now.
    ''' </summary>
    Private Shared Sub _SendEmail(person As String, objAlarm As PastAlarm)
        Dim objPerson As People.Person
        Dim strEmailText As String
        Dim bIsInCategory As Boolean
        Dim bRet As Boolean = True
        Dim sData() As String
        Try

            objPerson = People.Instance.FindPersonByName(person)
            If objPerson.Email <> String.Empty Then

#Region " MAC CATEGORY FILTER "

                If objPerson.Categories.Count > 0 Then
                    If IniConfig.Instance.m_bDebugCP Then WriteToLogFile(objPerson.Name & "PersonHas" & objPerson.CategoryToString(), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                    ' Inclusive or exclusive category list, decided by CategoriesFilterLogic, with
                    ' "ALL" passing everything.
                    If objPerson.Categories.Contains(objAlarm.Category) = objPerson.CategoriesFilterLogic Or objPerson.CategoryToString() = "ALL" Then
                        bIsInCategory = True
                    Else
                        bIsInCategory = False
                        If (IniConfig.Instance.m_bDebugCP) Then
                            ReDim sData(5)
                            sData(0) = ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam")
                            sData(1) = "_ACK_"
                            sData(2) = ResourceManagerContainer.Instance.Resourcer.GetString("Category_Skip")
                            sData(3) = "AllarmeContainingCategory"
                            sData(4) = objAlarm.Category
                            sData(5) = "PersonOnlyIn"
                            WriteToLogFile(String.Concat(sData), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                        End If
                    End If
                Else
                    If IniConfig.Instance.m_bDebugCP Then WriteToLogFile("PersonWithNoCategory", New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                    bIsInCategory = True
                End If

#End Region

#Region " AREA FILTER "

                If SMSServer.CtApiVersion >= APIVersion.AreaVersion Then
                    If objPerson.Areas.Count > 0 Then
                        If IniConfig.Instance.m_bDebugCP Then WriteToLogFile(objPerson.Name & "PersonHasAreas" & objPerson.AreasToString(), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                        If objPerson.Areas.Contains(objAlarm.Area) = objPerson.AreasFilterLogic Or objPerson.AreasToString() = "ALL" Then
                            bIsInCategory = bRet And bIsInCategory
                        Else
                            bIsInCategory = False
                            If (IniConfig.Instance.m_bDebugCP) Then
                                ReDim sData(5)
                                sData(0) = ResourceManagerContainer.Instance.Resourcer.GetString("Allarme_Spam")
                                sData(1) = "_ACK_"
                                sData(2) = ResourceManagerContainer.Instance.Resourcer.GetString("Area_Skip")
                                sData(3) = "AllarmeContainingArea"
                                sData(4) = objAlarm.Area
                                sData(5) = "PersonOnlyInArea"
                                WriteToLogFile(String.Concat(sData), New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                            End If
                        End If
                    Else
                        If IniConfig.Instance.m_bDebugCP Then WriteToLogFile("PersonWithNoArea", New StackTrace().GetFrame(0).GetMethod().Name, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                        bIsInCategory = bRet And bIsInCategory
                    End If
                End If
#End Region


                If (bIsInCategory) Then
                    ' The text is built here, after filtering, so nothing is built for a person
                    ' whose filters reject the alarm.
                    strEmailText = Allarmi.BuildMessage(objAlarm, objAlarm.Cluster, String.Empty)
                    _AddMailMessage(objPerson, strEmailText, Now)
                End If
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sends free text to every group member whose phone is not Nothing or empty; an empty group
    ''' returns at once. Each member is looked up again by name in the per-person overload.
    ''' </summary>
    Private Shared Sub _SendSMS(intGroupID As Integer, strText As String)
        Dim objGroup As People.Group
        Dim objMember As People.MemberOfGroup
        Dim objPerson As People.Person
        Try
            objGroup = People.Instance.FindGroupById(intGroupID)
            If objGroup.Members.Count = 0 Then Exit Sub
            With objGroup
                For Each objMember In .Members
                    ' GetMember yields the Person behind the membership entry, and its Name is
                    ' used for the lookup.
                    objPerson = objMember.GetMember
                    If (objPerson.Phone <> Nothing) Then
                        _SendSMS(objPerson.Name, strText)
                    End If
                Next
            End With
        Catch ex As Exception
            WriteToLogFile(ex)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Fans a past-alarm SMS out to each member with a phone. Each member's own category and area
    ''' filters apply inside the per-person overload.
    ''' </summary>
    Private Shared Sub _SendSMS(intGroupID As Integer, objAlarmToNotify As PastAlarm)
        Dim objGroup As People.Group
        Dim objMember As People.MemberOfGroup
        Dim objPerson As People.Person
        Try
            objGroup = People.Instance.FindGroupById(intGroupID)
            If objGroup.Members.Count = 0 Then Exit Sub
            With objGroup
                For Each objMember In .Members
                    objPerson = objMember.GetMember
                    If (objPerson.Phone <> Nothing) Then
                        _SendSMS(objPerson.Name, objAlarmToNotify)
                    End If
                Next
            End With
        Catch ex As Exception
            WriteToLogFile(ex)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Fans a current-alarm SMS out to the group's members. With UseHierarchy, the interval I (in
    ''' minutes) from iGetHierarchyInterval sets each member's window from its priority p: it starts
    ''' at Now + I*(p-1) and ends at Now + I*p, and the top-priority member has no end. For example,
    ''' with I = 10 and a top priority of 3: priority 1 runs from Now to Now+10, priority 2 from
    ''' Now+10 to Now+20, and priority 3 from Now+20 with no end.
    ''' </summary>
    Private Sub _SendSMS(intGroupId As Integer, strText As String, objAlarmToNotify As CurrentAlarm)
        Dim objGroup As People.Group
        Dim objMember As People.MemberOfGroup
        Dim objPerson As People.Person
        Try
            objGroup = People.Instance.FindGroupById(intGroupId)
            If objGroup.Members.Count = 0 Then Exit Sub
            With objGroup
                For Each objMember In .Members
                    objPerson = objMember.GetMember
                    If (objPerson.Phone <> Nothing) Then
                        If IniConfig.Instance.UseHierarchy Then
                            ' The member with the group's maximum priority gets no end time, so
                            ' its window stays open.
                            If (objMember.GetPriority = .iGetMaxPriority) Then
                                _SendSMS(objPerson.Name, strText, objAlarmToNotify, DateAdd(DateInterval.Minute, (.iGetHierarchyInterval(IniConfig.Instance.HierarchyInterval, IniConfig.Instance.HierarchyTimeSplit, IniConfig.Instance.NotifyTimeout) * (objMember.GetPriority - 1)), Now), Nothing)
                            Else
                                _SendSMS(objPerson.Name, strText, objAlarmToNotify, DateAdd(DateInterval.Minute, (.iGetHierarchyInterval(IniConfig.Instance.HierarchyInterval, IniConfig.Instance.HierarchyTimeSplit, IniConfig.Instance.NotifyTimeout) * (objMember.GetPriority - 1)), Now), DateAdd(DateInterval.Minute, (.iGetHierarchyInterval(IniConfig.Instance.HierarchyInterval, IniConfig.Instance.HierarchyTimeSplit, IniConfig.Instance.NotifyTimeout) * objMember.GetPriority), Now))
                            End If
                        Else
                            ' Without hierarchy, every member starts Now with no end time.
                            _SendSMS(objPerson.Name, strText, objAlarmToNotify, Nothing, Nothing)
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            WriteToLogFile(ex)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Sends free text to the group members returned by GetMembers(InstanceType.Person). A Nothing
    ''' or empty member list returns at once, and each member is resolved again by ID and then by
    ''' name.
    ''' </summary>
    Private Shared Sub _SendEmail(intGroupID As Integer, strText As String)
        Dim objPerson As People.Person
        Dim objGroup As People.Group
        Try
            objGroup = People.Instance.FindGroupById(intGroupID)

            If objGroup.Members Is Nothing Then Exit Sub
            If (objGroup.Members.Count = 0) Then Exit Sub
            For Each objPerson In objGroup.GetMembers(InstanceType.Person).Values
                _SendEmail(People.Instance.FindPersonById(objPerson.ID).Name, strText)
            Next
        Catch ex As Exception
            WriteToLogFile(ex)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Current-alarm e-mail to each member returned by GetMembers(InstanceType.Person); each
    ''' member's own filters apply in the per-person overload.
    ''' </summary>
    Private Sub _SendEmail(intGroupId As Integer, strText As String, objAlarm As CurrentAlarm)
        Dim objPerson As People.Person
        Dim objGroup As People.Group
        Try
            objGroup = People.Instance.FindGroupById(intGroupId)
            If objGroup.Members.Count = 0 Then Exit Sub

            For Each objPerson In objGroup.GetMembers(InstanceType.Person).Values
                _SendEmail(People.Instance.FindPersonById(objPerson.ID).Name, strText, objAlarm)
            Next


        Catch ex As Exception
            WriteToLogFile(ex)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Takes a CurrentAlarm but uses the PastAlarm per-person overload, so the text comes from
    ''' Allarmi.BuildMessage and the mail is stamped Now. If CType cannot convert the object, it
    ''' throws InvalidCastException, which is caught and logged.
    ''' </summary>
    Private Shared Sub _SendEmail(intGroupID As Integer, objAlarm As CurrentAlarm)
        Dim objPerson As People.Person
        Dim objGroup As People.Group
        Try
            objGroup = People.Instance.FindGroupById(intGroupID)
            If objGroup.Members.Count = 0 Then Exit Sub

            For Each objPerson In objGroup.GetMembers(InstanceType.Person).Values
                _SendEmail(People.Instance.FindPersonById(objPerson.ID).Name, CType(objAlarm, PastAlarm))
            Next
        Catch ex As Exception
            WriteToLogFile(ex)
            Exit Sub
        End Try
    End Sub

#End Region



    ''' <summary>
    ''' Empties the shared phone list without taking ObjLock. It requires that a Notifier has been
    ''' constructed, since the collection is created there.
    ''' </summary>
    Public Shared Sub ResetValidPhones()
        mvarObjRepContacts.Clear()
    End Sub


    ''' <summary>
    ''' The Object argument is converted to Boolean: True shows the MsgMaxReached text and False the
    ''' MsgEnqueued text. Each call attaches one more FormClosing handler, and the form field must
    ''' not be Nothing.
    ''' </summary>
    Private Shared Sub _ShowMessageWorker(MsgParameter As Object)
        Dim HasMaxDepth As Boolean = MsgParameter
        AddHandler m_frmMessageBox.FormClosing, AddressOf frmMessage_FormClosing
        If HasMaxDepth Then
            m_frmMessageBox.DisplayMessage(ResourceManagerContainer.Instance.Resourcer.GetString("MsgMaxReached"), frmMessage.MessageStyle.Alert, "PendingMessages")
        Else
            m_frmMessageBox.DisplayMessage(ResourceManagerContainer.Instance.Resourcer.GetString("MsgEnqueued"), frmMessage.MessageStyle.Alert, "PendingMessages")

        End If


    End Sub

    ''' <summary>
    ''' Drops the closed form so it is not used again; a new form must be assigned before the next
    ''' message.
    ''' </summary>
    Private Shared Sub frmMessage_FormClosing(sender As Object, e As FormClosingEventArgs)
        m_frmMessageBox = Nothing

    End Sub


    ''' <summary>
    ''' Raised only by _CheckPersonFilterProp, carrying the same text it writes to the log for a
    ''' rejected alarm.
    ''' </summary>
    Public Event DoVerbose(sender As Object, strText As String)

End Class
