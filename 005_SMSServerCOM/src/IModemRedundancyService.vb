''' <summary>
''' What a server offers its standby peer over remoting when modem redundancy is on. Remoting
''' implements it; the peer reaches it at tcp://address:5002/ModemRedundancyService.
''' </summary>
Public Interface IModemRedundancyService

    Sub Ping()
    Sub GenericSend(ByVal strText As String)
    Sub GenericSend(ByVal objAlarmToNotify As CurrentAlarm, ByVal strAlarmText As String)
    Sub GenericSend(ByRef objSMS As SMSAlarmInfo)
    Function DoAcknowledge(ByRef objSMS As SMSEventArgs) As Integer
End Interface
