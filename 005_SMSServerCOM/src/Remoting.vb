#Region "Options"
Option Explicit On
Option Strict On
#End Region

#Region "Imports"
Imports System
Imports System.Diagnostics
Imports System.Windows.Forms.Application
Imports System.Reflection

Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Http
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Collections

Imports Utility.IniConfig
Imports Utility.IniFile
Imports Utility.ConnectionString
Imports Utility.ConnectionString.Strings
Imports Utility.ConnectionString.Databases
Imports Utility.Module_Log
#End Region

#Region "Namespaces"
#End Region


''' <summary>
''' Remoting classes for xltnet of SMS Server
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class Remoting
    Inherits MarshalByRefObject
    Implements IModemRedundancyService

    ''' <summary>
    ''' Does nothing; a caller only checks that the call reaches this object without an exception,
    ''' as IsStandbySMSServerAlive does.
    ''' </summary>
    Public Sub Ping() Implements IModemRedundancyService.Ping
    End Sub

    ''' <summary>
    ''' Each GenericSend overload creates a new Notifier and forwards its arguments, so this remoted
    ''' object keeps no sending state between calls.
    ''' </summary>
    Public Sub GenericSend(ByVal strText As String) Implements IModemRedundancyService.GenericSend
        Dim objNotify As New Notifier
        objNotify.GenericSend(strText)
    End Sub
    ''' <summary>
    ''' Send the SMS by using SCHEDULER table
    ''' </summary>
    ''' <param name="objAlarmToNotify">Alarm object to notify to the user</param>
    ''' <param name="strAlarmText">SMS message</param>
    ''' <remarks></remarks>
    Public Sub GenericSend(ByVal objAlarmToNotify As CurrentAlarm, ByVal strAlarmText As String) Implements IModemRedundancyService.GenericSend
        Dim objNotify As New Notifier
        objNotify.GenericSend(objAlarmToNotify, strAlarmText)
    End Sub
    ''' <summary>
    ''' Send the SMS by using SCHEDULER table
    ''' </summary>
    ''' <param name="objSMS">SMS infos</param>
    ''' <remarks></remarks>
    Public Sub GenericSend(ByRef objSMS As SMSAlarmInfo) Implements IModemRedundancyService.GenericSend
        Dim objNotify As New Notifier
        objNotify.GenericSend(objSMS)
    End Sub

    ''' <summary>
    ''' Forwards to the shared TaskCycle.DoAcknowledge and returns its integer result to the caller
    ''' unchanged.
    ''' </summary>
    Public Function DoAcknowledge(ByRef objSMS As SMSEventArgs) As Integer Implements IModemRedundancyService.DoAcknowledge
        Return TaskCycle.DoAcknowledge(objSMS)
    End Function

    '	checks if the standby modem service is running
    Public Shared Function IsStandbySMSServerAlive() As Boolean
        ' Reports the standby as alive only when a Ping on its endpoint returns without throwing.
        Dim objRemoteStandbySrvSMSDisp As IModemRedundancyService
        Dim blnAlive As Boolean
        Dim strUrl As String

        ' A channel must be registered before the proxy below can be used.
        configureRemoting()

        Try
            strUrl = String.Format("tcp://{0}:{1}/ModemRedundancyService", Utility.IniConfig.Instance.ModemRedundancyIP, Utility.IniConfig.Instance.ModemRedundancyPort)
            ' Activator.GetObject only builds a proxy without contacting the server, so
            ' reachability is first tested by the Ping call.
            objRemoteStandbySrvSMSDisp = CType(Activator.GetObject(GetType(IModemRedundancyService), strUrl), IModemRedundancyService)
            objRemoteStandbySrvSMSDisp.Ping()
            blnAlive = True
        Catch
            ' Any exception from building the URL, the proxy or the Ping ends here and counts as
            ' not alive.
            blnAlive = False
        End Try

        Return blnAlive
    End Function

    ''' <summary>
    ''' Runs DoAcknowledge on the standby server and returns its result, or -100 when any step of
    ''' the call throws.
    ''' </summary>
    Public Shared Function RemoteDoAcknowledge(ByRef objSMS As SMSEventArgs) As Integer
        Dim objRemoteStandbySrvSMSDisp As IModemRedundancyService
        Dim iRet As Integer
        Dim strUrl As String

        configureRemoting()

        Try
            strUrl = String.Format("tcp://{0}:{1}/ModemRedundancyService", Utility.IniConfig.Instance.ModemRedundancyIP, Utility.IniConfig.Instance.ModemRedundancyPort)
            objRemoteStandbySrvSMSDisp = CType(Activator.GetObject(GetType(IModemRedundancyService), strUrl), IModemRedundancyService)
            WriteToLogFile(String.Format("RemoteDoAcknowledge - Ack on standby server @ {0}", Utility.IniConfig.Instance.ModemRedundancyIP), New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
            ' The remote return value is passed back as is.
            iRet = objRemoteStandbySrvSMSDisp.DoAcknowledge(objSMS)
            WriteToLogFile(String.Format("RemoteDoAcknowledge - Ack on standby server result: [@ {0}]", Utility.IniConfig.Instance.ModemRedundancyIP), New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
        Catch
            ' -100 is returned whenever the URL, the proxy or the remote DoAcknowledge throws.
            iRet = -100
        End Try

        Return iRet
    End Function

    '*****************************************************************************
    'Add redundancy services
    Public Shared Sub configureRemoting()
        ' Registers a channel only when no channel of any kind is registered yet, so later calls
        ' add nothing once one exists.
        If ChannelServices.RegisteredChannels.Length = 0 Then
            ' create IDictionary object with channel settings
            Dim d As New Hashtable
            d.Add(CStr("name"), CStr("httpMessaging"))
            ' The port entry makes this HttpChannel also listen on 5000 in addition to sending.
            d.Add(CStr("port"), 5000)

            Dim d2 As New Hashtable
            d2.Add(CStr("name"), CStr("IPMessaging"))
            ' Client calls through this channel use the binary formatter; the server sink provider
            ' argument is Nothing.
            Dim serverSinkProvider2 As New BinaryClientFormatterSinkProvider(d2, Nothing)

            ' create channel wiht channel options and chain of sink providers
            Dim chan As New HttpChannel(d, serverSinkProvider2, Nothing)
            ' The second argument False registers the channel without requiring security.
            ChannelServices.RegisterChannel(chan, False)
        End If
    End Sub


End Class
'*****************************************************************************
