' Two entry points sit around the SMSServer singleton. SMSServerCOM lets COM clients set license
' values and receive the closing event. TaskCycle is a periodic service: each Run restarts SMS if
' it has stopped, enforces the demo time limit, reloads the calendar on the half hour and checks
' cluster alarms. Alarms and messages raised by ClusterCollection go to the Notifier for sending.
' A received SMS goes through ParseResponse, then DoAcknowledge (which parses an alarm code and
' cluster), an optional remote retry, LogDoAcknowledgeResponse and finally the message log.
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports ValvoTro
Imports Utility
Imports SchedulerLib
Imports System.Resources
Imports System.Reflection
Imports System.Runtime.Remoting

<ComVisible(True), _
ComSourceInterfaces(GetType(ISMSServerEvents)), _
ClassInterface(ClassInterfaceType.None), _
Guid("DC1A86E9-4BA3-4e38-AC88-90B8E15CB85F")> _
Partial Public Class SMSServerCOM
    Implements ISMSServerCOM

    Public WriteOnly Property Key() As String Implements ISMSServerCOM.Key
        Set(ByVal Value As String)
            ' Write-only: the value goes straight to the shared SMSServer instance, so every COM
            ' object shares one key.
            SMSServer.Instance.Key = Value
        End Set
    End Property

    Public WriteOnly Property LicenseType() As Integer Implements ISMSServerCOM.LicenseType
        Set(ByVal value As Integer)
            SMSServer.Instance.LicenseType = value
        End Set
    End Property

    Public Sub LicenseExpired() Implements ISMSServerCOM.LicenseExpired
        ' Forwards to the singleton and holds no state of its own.
        SMSServer.Instance.LicenseExpired()
    End Sub

    Public Event ApplicationClosing As ApplicationOnClose

    ''' <summary>
    ''' The first object starts the program; each one tells its host when the program closes.
    ''' </summary>
    Public Sub New()
        ' Each COM object adds its own handler to the one shared event, so every live instance
        ' re-raises the closing notice to its host.
        AddHandler SMSServer.Instance.ApplicationClosing, AddressOf OnApplicationClosing
    End Sub

    Private Sub OnApplicationClosing(ByVal e As ApplicationClosingEventArgs)
        RaiseEvent ApplicationClosing(e)
    End Sub

End Class

Public Class TaskCycle
    Inherits Utility.Service

    Public Sub New()
        ' The base class gets a name and a description; WaitTime, the pause between Run calls,
        ' comes from the configured scan time.
        MyBase.New("TaskCycle", "Checks the alarms")
        Me.Runnable = True
        Me.WaitTime = IniConfig.Instance.CitectScanTime
        mobjNotifier = New Notifier
        ' Cluster alarms and cluster text messages both go through mobjNotifier, so the notifier
        ' must exist before these handlers are added.
        AddHandler ClusterCollection.Instance.NotifyAlarm, AddressOf AlarmHandler
        AddHandler ClusterCollection.Instance.NotifyMessage, AddressOf ErrorMessage
    End Sub

    Public Sub TestAck(ByVal strMessage As String)
        ' Wraps any text as a received SMS and sends it down the same path a real reply takes, so
        ' acknowledgement parsing can be tried without a modem.
        ParseResponse(New SMSEventArgs(strMessage, SMSMessageType.received, strMessage, 0, String.Empty, String.Empty))
    End Sub

    ''' <summary>
    ''' Returns the cluster's acknowledge result, or -11 if no cluster is found, -13 if the
    ''' separator is missing, or -14 if the text is 13 characters or shorter (the last two only when
    ''' the API version is 7 or later).
    ''' </summary>
    Public Shared Function DoAcknowledge(ByRef objSMS As SMSEventArgs) As Integer
        Dim iRes As Integer
        Dim strMsg As String = objSMS.Message
        Dim strCode As String

        ' From version 7 on, a reply must carry the alarm code, then a Chr(165) separator, then a
        ' two-digit cluster ID. Older versions acknowledge on the first cluster only.
        If SMSServer.CtApiVersion >= 7 Then

            If Len(strMsg) > 13 Then
                If strMsg.Contains(Chr(165)) Then
                    ' Drops trailing non-digits such as a signature or padding so the cluster ID
                    ' ends the text. It stops once the text is 11 characters or shorter.
                    While (Not IsNumeric(Right(strMsg, 1)))
                        If strMsg.Length <= 11 Then
                            Exit While
                        End If
                        strMsg = Left(strMsg, strMsg.Length - 1)
                    End While
                    If strMsg.Contains("?") Or strMsg.Contains("°") Then
                        strMsg = strMsg.Replace("?", String.Empty)
                        strMsg = strMsg.Replace("°", String.Empty)
                    End If
                    ' Example: "PUMP_ALARM_12" + Chr(165) + "07x" loses the "x". The last
                    ' separator is at index 13, so the code is "PUMP_ALARM_12".
                    strCode = Trim(Left(strMsg, strMsg.LastIndexOf(Chr(165))))
                    ' If the text to the left still holds a separator, only what follows the last
                    ' one is kept as the code.
                    If strCode.Contains(Chr(165)) Then
                        strCode = Trim(Right(strCode, strCode.Length - strCode.LastIndexOf(Chr(165)) - 1))
                    End If
                    Dim ClusterID As Integer = 0
                    Dim objCluster As Cluster
                    Try
                        ' Implicit string-to-Integer conversion: "07" gives 7. A non-numeric tail
                        ' throws, and the catch turns that into "no cluster".
                        ClusterID = Right(strMsg, 2)
                        objCluster = ClusterCollection.Instance.GetClusterByID(ClusterID)
                    Catch ex As Exception
                        objCluster = Nothing
                    End Try

                    If Not objCluster Is Nothing Then
                        iRes = objCluster.DoAcknowledge(strCode, String.Empty, objSMS.PhoneNumber)
                        If (IniConfig.Instance.RepeatSend <> 0) Then
                            ' With repeat sending on, the pending resend is keyed as code +
                            ' separator + ID formatted to two digits, so 7 becomes "07".
                            Call Notifier.RemoveSMSMessage(strCode & Chr(165) & Format(ClusterID, "00"), objSMS.PhoneNumber)
                        End If
                    Else
                        'ARRIVATO UN SMS INVALIDO PER UNA AZIONE
                        iRes = -11
                    End If
                Else
                    'ARRIVATO UN SMS INVALIDO PER UNA AZIONE
                    iRes = -13
                End If

            Else
                'ARRIVATO UN SMS INVALIDO PER UNA AZIONE
                iRes = -14
            End If

        Else
            Dim objCluster As Cluster = ClusterCollection.Instance.GetFirstCluster
            While (Not IsNumeric(Right(strMsg, 1)))
                If strMsg.Length <= 11 Then
                    Exit While
                End If
                strMsg = Left(strMsg, strMsg.Length - 1)
            End While
            If strMsg.Contains("?") Or strMsg.Contains("°") Then
                strMsg = strMsg.Replace("?", String.Empty)
                strMsg = strMsg.Replace("°", String.Empty)
            End If
            ' Without a separator, the whole cleaned text is taken as the code.
            strCode = Trim(Left(strMsg, If(strMsg.Contains(Chr(165)), strMsg.LastIndexOf(Chr(165)), strMsg.Length)))
            If strCode.Contains(Chr(165)) Then
                strCode = Trim(Right(strCode, strCode.Length - strCode.LastIndexOf(Chr(165)) - 1))
            End If
            If Not objCluster Is Nothing Then
                iRes = objCluster.DoAcknowledge(strCode, String.Empty, objSMS.PhoneNumber)
                If (IniConfig.Instance.RepeatSend <> 0) Then
                    ' Older versions key pending resends by the code alone.
                    Call Notifier.RemoveSMSMessage(strCode, objSMS.PhoneNumber)
                End If
            Else
                iRes = -11
            End If
        End If

        Return iRes

    End Function

    Public Shared Sub LogDoAcknowledgeResponse(ByVal iRes As Integer, ByVal sMessage As String)
        Dim strLog As String = String.Empty

        ' Codes not listed here, including 0 and positive results, produce no log entry. -12, -13
        ' and -14 share the invalid-message text.
        Select Case iRes
            Case -1
                strLog = vbCrLf & ResourceManagerContainer.Instance.Resourcer.GetString("MSG_SMSREQUEST") & " '" & sMessage & "' " & ResourceManagerContainer.Instance.Resourcer.GetString("MSG_SMSREQUEST_3")
            Case -2
                strLog = vbCrLf & ResourceManagerContainer.Instance.Resourcer.GetString("MSG_SMSREQUEST") & " '" & sMessage & "' " & ResourceManagerContainer.Instance.Resourcer.GetString("MSG_SMSREQUEST_4")
            Case -3
                strLog = vbCrLf & ResourceManagerContainer.Instance.Resourcer.GetString("MSG_SMSREQUEST") & " '" & sMessage & "' " & ResourceManagerContainer.Instance.Resourcer.GetString("MSG_SMSREQUEST_1")
            Case -4
                strLog = vbCrLf & ResourceManagerContainer.Instance.Resourcer.GetString("MSG_SMSREQUEST") & " '" & sMessage & "' " & ResourceManagerContainer.Instance.Resourcer.GetString("MSG_SMSREQUEST_2")
            Case -5
                strLog = vbCrLf & ResourceManagerContainer.Instance.Resourcer.GetString("MSG_SMSREQUEST") & " '" & sMessage & "' " & ResourceManagerContainer.Instance.Resourcer.GetString("MSG_SMSREQUEST_5")
            Case -11
                strLog = vbCrLf & ResourceManagerContainer.Instance.Resourcer.GetString("MSG_SMSREQUEST") & " '" & sMessage & v.fr(1478944835)
            Case -12, -13, -14
                strLog = vbCrLf & ResourceManagerContainer.Instance.Resourcer.GetString("MSG_SMSREQUEST") & " '" & sMessage & "' " & ResourceManagerContainer.Instance.Resourcer.GetString("MSG_INVALID")
            Case -100
                strLog = vbCrLf & ResourceManagerContainer.Instance.Resourcer.GetString("MSG_SMSREQUEST") & " '" & sMessage & v.fr(1478944871)
        End Select
        If strLog.Length > 0 Then
            ' Frame 0 is this method, so the entry is tagged with this method's name and its
            ' declaring class.
            WriteToLogFile(strLog, New StackTrace().GetFrame(0).GetMethod().Name, MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
        End If

    End Sub

    Public Sub ParseResponse(ByVal objSMS As SMSEventArgs)

        Dim ris As Integer = 0
        Dim objCluster As Cluster = Nothing
        Dim strTargetAddress As String = String.Empty

        Try
            ris = DoAcknowledge(objSMS)
            ' A negative local result is tried again on the redundant server when redundancy is
            ' set to 1, and that result replaces the local one.
            If ris < 0 AndAlso IniConfig.Instance.ModemRedundancyEnabled = 1 Then
                ris = Remoting.RemoteDoAcknowledge(objSMS)
            End If
            Call LogDoAcknowledgeResponse(ris, objSMS.Message)

        Catch ex As Exception
            ' If DoAcknowledge throws, ris keeps its starting 0, and that value is what gets
            ' logged below.
            Call WriteToLogFile(ex)
        Finally
            ' traccia informazione ricezione SMS (sia esito positivo che non)
            If objCluster Is Nothing Then
                ' Runs in Finally, so every received SMS is recorded with its result code even
                ' after an exception.
                MessageLog_mdb.WriteMessageLog(ris, objSMS.Message, objSMS.PhoneNumber, String.Empty, Now, MessageLog_mdb.MessageLogType.Received)
            Else
                MessageLog_mdb.WriteMessageLog(ris, objSMS.Message, objSMS.PhoneNumber, objCluster.Name, Now, MessageLog_mdb.MessageLogType.Received)
            End If

        End Try


    End Sub

    Protected mstrActiveAlarmServerAddress As String
    Protected mstrActiveAlarmServerUser As String
    Protected mstrActiveAlarmServerPassword As String
    Protected mstrActiveAlarmServerAddressView As String
    Protected mstrPrimaryAlarmServerAddress As String
    Protected mstrPrimaryAlarmServerUser As String
    Protected mstrPrimaryAlarmServerPassword As String
    Protected mstrStandbyAlarmServerAddress As String
    Protected mstrStandbyAlarmServerUser As String
    Protected mstrStandbyAlarmServerPassword As String
    Protected mblnCalendarReloaded As Boolean
    ''' <summary>
    ''' WithEvents lets DoVerboseActiveAlarm handle the notifier's DoVerbose through its Handles
    ''' clause.
    ''' </summary>
    Protected WithEvents mobjNotifier As Notifier


    Private Sub AlarmHandler(ByVal sender As Object, ByVal e As AlarmEventArgs)
        ' Passes the alarm and its text to the notifier, which picks the channels.
        mobjNotifier.GenericSend(e.Alarm, e.Message)
    End Sub

    Private Sub ErrorMessage(ByVal sender As Object, ByVal strText As String)
        mobjNotifier.GenericSend(strText)
    End Sub

    Public ReadOnly Property PrimaryAlarmServerAddress() As String
        Get
            Return Me.mstrPrimaryAlarmServerAddress
        End Get
    End Property

    Public ReadOnly Property StandbyAlarmServerAddress() As String
        Get
            Return Me.mstrStandbyAlarmServerAddress
        End Get
    End Property

    ''' <summary>
    ''' Each pass does the steps in a fixed order. Any exception is logged, so one failed pass does
    ''' not stop the service.
    ''' </summary>
    Protected Overrides Sub Run()
        Try
            If (IniConfig.Instance.AbilitaSms <> 0) Then
                If Not SMSServer.Instance.IsSMSActive Then
                    ' Raises RestartSMS only when SMS is enabled in the configuration and the
                    ' server reports it inactive; the listener does the restart.
                    RaiseEvent RestartSMS()
                End If
            End If

            If IniConfig.Instance.DemoVersion Then
                ' True once more than 60 minutes have passed since StartTime. For example,
                ' starting at 10:00, at 11:00:01 the difference is 1 second, so the message shows
                ' and the process is killed.
                If DateDiff(DateInterval.Second, DateAdd(DateInterval.Minute, CDbl("60"), SMSServer.StartTime), Now) > 0 Then
                    SMSServer.ShowMessage(v.fr(1478945554), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, v.fr(1478945591))
                    Dim currentProcess As Process = Process.GetCurrentProcess()
                    currentProcess.Kill()
                End If
            End If

            ' The flag makes the reload run once during minute 0 or 30 even if several passes fall
            ' in that minute. Any other minute clears it for the next slot.
            If (Now.Minute = 0 Or Now.Minute = 30) Then
                If Not mblnCalendarReloaded Then
                    Calendar.Instance.LoadCalendar()
                    People.Instance.AggiornaListaReperibili()
                    mblnCalendarReloaded = True
                End If
            Else
                mblnCalendarReloaded = False
            End If

            ClusterCollection.Instance.CheckAlarms()

        Catch ex As Exception
            Call WriteToLogFile(ex)
        End Try

    End Sub

    Public Event MessageError(ByVal sender As Object, ByVal message As String, ByVal caption As String)
    Public Event ConfigurationError()
    Public Event DoVerbose(ByVal sender As Object, ByVal strText As String)
    Public Event RestartSMS()

    Private Sub DoVerboseActiveAlarm(ByVal sender As Object, ByVal strText As String) Handles mobjNotifier.DoVerbose
        RaiseEvent DoVerbose(sender, strText)
    End Sub

    Private Sub DoVerboseStandbyAlarm(ByVal sender As Object, ByVal strText As String)
        RaiseEvent DoVerbose(sender, strText)
    End Sub

    Public Sub TestMessage(ByVal sender As Object, ByVal e As TestMessageEventArgs)
        ' Sends the test text on the channel chosen by the event args.
        mobjNotifier.TestSend(e.Text, e.Type)
    End Sub

End Class

Public Class TestMessageEventArgs
    Inherits System.EventArgs

    ''' <summary>
    ''' Both equals SMS plus Email (1 + 2 = 3).
    ''' </summary>
    Public Enum TestMessageType
        None = 0
        SMS = 1
        Email = 2
        Both = 3
    End Enum

    Public ReadOnly Property Type() As TestMessageType
        Get
            Return menmType
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return mstrText
        End Get
    End Property

    Protected menmType As TestMessageType
    Protected mstrText As String

    ''' <summary>
    ''' Values are fixed at construction; the read-only properties expose them.
    ''' </summary>
    Public Sub New(ByVal text As String, ByVal type As TestMessageType)
        mstrText = text
        menmType = type

    End Sub

End Class
