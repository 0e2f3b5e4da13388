''' <summary>
''' Checks on what is typed for SMS.
''' </summary>
Public Class SMSControl

    ''' <summary>
    ''' A phone number a GSM modem can send to: an optional leading + and 3 to 20 digits (a GSM
    ''' address holds at most 20).
    ''' </summary>
    Public Const _regExMatchNumeroCT6 As String = "^\+?[0-9]{3,20}$"

End Class
