' Event arguments that carry one modem property value, held in the public ModemProperty field, to
' handlers.
Imports SMSLib
Imports SMSLib.clsCommon
Namespace ObjectModel
Public Class COMEventsArgs
    Inherits EventArgs

#Region " Constructors "
    Public Sub New()

    End Sub

#End Region

    Public ModemProperty As SMSLib.clsCommon_Args.EventArgs_ModemProperty
End Class

End Namespace
