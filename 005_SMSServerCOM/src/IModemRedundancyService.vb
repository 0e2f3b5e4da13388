''' <summary>
''' What a server offers its standby peer over remoting when modem redundancy is on. Remoting
''' implements it; the peer reaches it at tcp://address:port/ModemRedundancyService, address and port
''' from the settings (ModemRedundancyIP, ModemRedundancyPort: 5002 unless set, as the shipped
''' Remoting configuration serves).
''' </summary>
Public Interface IModemRedundancyService

    Sub Ping()
    Sub GenericSend(ByVal strText As String)
    Sub GenericSend(ByVal objAlarmToNotify As CurrentAlarm, ByVal strAlarmText As String)
    Sub GenericSend(ByRef objSMS As SMSAlarmInfo)
    Function DoAcknowledge(ByRef objSMS As SMSEventArgs) As Integer
End Interface
