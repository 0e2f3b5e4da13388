Imports Utility
Imports SchedulerLib

''' <summary>
''' The program's start: one instance, made on the first call from SMSServerCOM. The licence
''' stays in force: the check that would accept a key and the dongle are missing, so no key
''' passes and the program runs as the demo.
''' </summary>
Public Class SMSServer

    Private Shared mobjInstance As SMSServer
    Private Shared syncObject As New Object()

    ''' <summary>
    ''' The SCADA API version, read from the SCADA system at start-up. From 7 on there are areas
    ''' and named clusters.
    ''' </summary>
    Public Shared CtApiVersion As Integer
    Public Shared StartTime As Date
    Public Shared SMSSent As Integer
    Public Shared SMSSentToday As Integer
    Public Shared EmailSent As Integer
    Public Shared EmailSentToday As Integer

    Private mstrKey As String
    Private mintLicenseType As Integer
    Private WithEvents mobjSMSManager As SMSManager
    Private WithEvents mobjTaskCycle As TaskCycle
    Private WithEvents mobjMailManager As MailManager
    Private WithEvents mfrmScheduler As FrmScheduler
    Private WithEvents mobjClusters As ClusterCollection
    Private mdtmCountDay As Date = Today

    ''' <summary>
    ''' Raised when the main window closes, for SMSServerCOM to tell its host.
    ''' </summary>
    Public Event ApplicationClosing(ByVal e As ApplicationClosingEventArgs)

    Public Shared ReadOnly Property Instance() As SMSServer
        Get
            Dim blnStart As Boolean
            SyncLock (syncObject)
                If mobjInstance Is Nothing Then
                    mobjInstance = New SMSServer()
                    blnStart = True
                End If
            End SyncLock
            ' Outside the lock: the windows and services that start-up opens ask for the instance
            ' from their own threads.
            If blnStart Then mobjInstance.Start()
            Return mobjInstance
        End Get
    End Property

    Private Sub New()
        StartTime = Now
    End Sub

    ''' <summary>
    ''' Start-up, once, after the instance is set (the main window and the services ask for it):
    ''' settings, resources, database, phonebook, calendar, alarm filters and the demo licence,
    ''' then the services and the main window.
    ''' </summary>
    Private Sub Start()
        IniConfig.Instance.LeggiFileIni()
        Module_Log.ApplicationPath = Application.StartupPath
        frmParameter.SetLanguage()
        Rubrica.CreateDatabase()
        MessageLog_mdb.GenerateTables()
        People.Instance.LoadPhoneBookTable()
        Calendar.Instance.LoadCalendar()
        People.Instance.AggiornaListaReperibili()
        LoadFilters()
        ' No key can be checked here (the check and the dongle are missing): the program runs as the demo.
        IniConfig.Instance.SetDemoMode()

        mobjClusters = ClusterCollection.Instance
        mobjTaskCycle = New TaskCycle()
        mobjMailManager = New MailManager()
        If IniConfig.Instance.AbilitaSms <> 0 Then
            mobjSMSManager = New SMSManager()
        End If

        mfrmScheduler = New FrmScheduler()
        mfrmScheduler.Init(SchedulerOpenMode.Normal, 0, 0)
        mfrmScheduler.Show()

        For Each objService As Service In New Service() {New LogCleaner(), New MessageLog_mdb.MessageLogCleaner(), mobjTaskCycle, mobjMailManager}
            objService.StartService()
        Next
        If mobjSMSManager IsNot Nothing Then mobjSMSManager.StartService()
    End Sub

    Private Sub LoadFilters() Handles mfrmScheduler.LoadFilters
        Allarmi.RiempiListaCategorie()
        Allarmi.RiempiListaAree()
        Allarmi.RiempiListaTags()
        Allarmi.RiempiListaNames()
    End Sub

    Private Sub LoadAgenda() Handles mfrmScheduler.LoadAgenda
        Calendar.Instance.LoadCalendar()
        People.Instance.AggiornaListaReperibili()
    End Sub

    Private Sub RestartClusters() Handles mfrmScheduler.RestartClusters
        mobjClusters.Reload()
    End Sub

    Private Sub ChangeLanguage() Handles mfrmScheduler.OnLanguageChanged
        frmParameter.SetLanguage()
    End Sub

    Private Sub TestAck(ByVal sender As Object, ByVal e As String) Handles mfrmScheduler.TestAck
        mobjTaskCycle.TestAck(e)
    End Sub

    Private Sub TestMessage(ByVal sender As Object, ByVal e As TestMessageEventArgs) Handles mfrmScheduler.TestMessage
        mobjTaskCycle.TestMessage(sender, e)
    End Sub

    Private Sub SchedulerStatusChanged(ByVal sender As Object, ByVal e As FrmScheduler.FormStatus) Handles mfrmScheduler.FormStatusChanged
        If e = FrmScheduler.FormStatus.Closed Then RaiseEvent ApplicationClosing(New ApplicationClosingEventArgs(ApplicationAction.Close))
    End Sub

    Private Sub DoVerbose(ByVal sender As Object, ByVal strText As String) Handles mobjTaskCycle.DoVerbose, mobjMailManager.DoVerbose, mobjSMSManager.DoVerbose, mobjClusters.DoVerbose
        mfrmScheduler.DoVerbose(strText)
    End Sub

    ''' <summary>
    ''' A message box of the mail, SMS or alarm thread, shown on the main window's thread; the
    ''' calling thread waits until it is closed. Under Mono boxes shown on several threads disable
    ''' each other and none can be closed.
    ''' </summary>
    Public Shared Sub ShowMessage(ByVal strPrompt As String, ByVal intStyle As MsgBoxStyle, ByVal strTitle As String)
        Dim objWindow As Form = If(mobjInstance Is Nothing, Nothing, mobjInstance.mfrmScheduler)
        If objWindow IsNot Nothing AndAlso objWindow.InvokeRequired Then
            objWindow.Invoke(New Action(Sub() MsgBox(strPrompt, intStyle, strTitle)))
        Else
            MsgBox(strPrompt, intStyle, strTitle)
        End If
    End Sub

    ''' <summary>
    ''' Both the scheduler's button and the alarm cycle ask for this when SMS handling is down.
    ''' </summary>
    Private Sub RestartSMS() Handles mfrmScheduler.RestartSMS, mobjTaskCycle.RestartSMS
        If mobjSMSManager Is Nothing Then
            mobjSMSManager = New SMSManager()
        End If
        mobjSMSManager.onStartService()
    End Sub

    Private Sub SMSReceived(ByVal sender As Object, ByVal e As SMSEventArgs) Handles mobjSMSManager.MessageReceived
        mobjTaskCycle.ParseResponse(e)
    End Sub

    Private Sub SMSMessageSent(ByVal sender As Object, ByVal e As SMSEventArgs) Handles mobjSMSManager.MessageSent
        CountSent(SMSSent, SMSSentToday)
        MessageLog_mdb.WriteMessageLog("SMS", e.Message, e.PhoneNumber, CStr(e.Retry), Now, MessageLog_mdb.MessageLogType.Sent)
    End Sub

    Private Sub SMSMessageNotSent(ByVal sender As Object, ByVal e As SMSEventArgs) Handles mobjSMSManager.MessageNotSent
        MessageLog_mdb.WriteMessageLog("SMS", e.Message, e.PhoneNumber, CStr(e.Retry), Now, MessageLog_mdb.MessageLogType.NotSent)
    End Sub

    Private Sub MailMessageSent(ByVal sender As Object, ByVal e As MailEventArgs) Handles mobjMailManager.MessageSent
        CountSent(EmailSent, EmailSentToday)
        MessageLog_mdb.WriteMessageLog("EMAIL", e.Text, e.Receiver, CStr(e.Retry), Now, MessageLog_mdb.MessageLogType.Sent)
    End Sub

    Private Sub MailMessageNotSent(ByVal sender As Object, ByVal e As MailEventArgs) Handles mobjMailManager.MessageNotSent
        MessageLog_mdb.WriteMessageLog("EMAIL", e.Text, e.Receiver, CStr(e.Retry), Now, MessageLog_mdb.MessageLogType.NotSent)
    End Sub

    ''' <summary>
    ''' The today counters start again on the first message of a new day.
    ''' </summary>
    Private Sub CountSent(ByRef intTotal As Integer, ByRef intToday As Integer)
        If mdtmCountDay <> Today Then
            mdtmCountDay = Today
            SMSSentToday = 0
            EmailSentToday = 0
        End If
        intTotal += 1
        intToday += 1
    End Sub

    Private Sub SMSConnectionDown(ByVal sender As Object) Handles mobjSMSManager.ConnectionDown
        mobjClusters.NotifyConnectionEvent("1")
    End Sub

    Private Sub SMSConnectionUp(ByVal sender As Object) Handles mobjSMSManager.ConnectionUp
        mobjClusters.NotifyConnectionEvent("0")
    End Sub

    Private Sub SMSVitality(ByVal sender As Object) Handles mobjSMSManager.Vitality
        mobjClusters.NotifySMSVitality()
        mobjClusters.NotifySignalLevel(mobjSMSManager.GetLivelloSegnale)
    End Sub

    ''' <summary>
    ''' The program's folder, ending with a backslash.
    ''' </summary>
    Public Shared ReadOnly Property StartUpPath() As String
        Get
            Return Application.StartupPath & "\"
        End Get
    End Property

    Public Shared ReadOnly Property HelpFileName() As String
        Get
            Return My.Resources.helpFileName
        End Get
    End Property

    ''' <summary>
    ''' The key is kept, but no check can accept it here.
    ''' </summary>
    Public WriteOnly Property Key() As String
        Set(ByVal value As String)
            mstrKey = value
        End Set
    End Property

    Public WriteOnly Property LicenseType() As Integer
        Set(ByVal value As Integer)
            mintLicenseType = value
        End Set
    End Property

    ''' <summary>
    ''' The host tells that its licence has expired: the program goes on as the demo.
    ''' </summary>
    Public Sub LicenseExpired()
        IniConfig.Instance.SetDemoMode()
    End Sub

    Public Function isDemo() As Boolean
        Return True
    End Function

    Public Function getLicense() As String
        Return "Demo"
    End Function

    ''' <summary>
    ''' True while the SMS service is started.
    ''' </summary>
    Public ReadOnly Property IsSMSActive() As Boolean
        Get
            Return mobjSMSManager IsNot Nothing AndAlso (mobjSMSManager.Status And ServiceStatus.Started) <> 0
        End Get
    End Property

    ''' <summary>
    ''' True while the modem's port is open.
    ''' </summary>
    Public Function IsGSMActive() As Boolean
        Return mobjSMSManager IsNot Nothing AndAlso mobjSMSManager.IsComPortOpen
    End Function

    Public Function GetMobileBrand() As String
        If mobjSMSManager Is Nothing Then Return String.Empty
        Return mobjSMSManager.MobileBrand
    End Function

    Public Function GetLivelloSegnale() As String
        If mobjSMSManager Is Nothing Then Return "0"
        Return mobjSMSManager.GetLivelloSegnale
    End Function

End Class
