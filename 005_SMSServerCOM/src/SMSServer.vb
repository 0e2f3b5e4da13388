Imports Utility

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
    Private mobjSMSManager As SMSManager

    Public Shared ReadOnly Property Instance() As SMSServer
        Get
            SyncLock (syncObject)
                If mobjInstance Is Nothing Then
                    mobjInstance = New SMSServer()
                End If
                Return mobjInstance
            End SyncLock
        End Get
    End Property

    Private Sub New()
        StartTime = Now
        ' Start-up: settings, resources, database, phonebook, calendar, services and main window.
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
