' Extends the COM-facing object model with values derived at read time from the live modem for
' each device. COMDevicePort reports its free capacity from its device counts. COMDevice finds its
' live device by IMEI through Utility.Common.GetDevice and turns the monitor's state into a
' display string. SNR reports signal strength only while that string reads Connected. A
' ModemStateChanged handler records the last state number reported for this device's IMEI.
Imports EasySMS2
Imports SMSLib.clsCommon
Imports Utility
Namespace ObjectModel
Partial Public Class COMDevicePorts

End Class

Partial Public Class COMDevicePort

#Region " Properties "
    Public ReadOnly Property AvailableSlots() As Integer
        Get
            ' The value is not clamped; for example, 4 GSM devices with 1 active gives 3.
            Return Me.GSMDevices.Count - Me.ActiveDevices.Count
        End Get
    End Property

    Private _Defined As Boolean
    Public Property Defined() As Boolean
        Get
            Return Me._Defined
        End Get
        Set(ByVal Value As Boolean)
            Me._Defined = Value
        End Set
    End Property


#End Region
End Class

Partial Public Class COMDevice

#Region " Override GetHashCode "
    Public Overrides Function GetHashCode() As Integer
        Return MyBase.GetHashCode
    End Function
#End Region


#Region " Properties "
    ''' <summary>
    ''' Checks run in a fixed order: a dead port, then modem shutdown, then the port state, and only
    ''' a Running port maps the modem state. Some branches return fixed English text or raw enum
    ''' names instead of localized strings.
    ''' </summary>
    Public ReadOnly Property StatusDescription() As String
        Get
            ' Any exception, including the one raised when GetDevice returns Nothing and .Monitor
            ' is read, is reported as Opening.
            Try
                ' GetDevice is called once here, and every .Monitor reference below uses that same
                ' device.
                With Utility.Common.GetDevice(Me.Configuration.IMEI)
                    ' A port that is not alive outranks every other state, including shutdown.
                    If .Monitor.IsPortAlive = False Then
                        Return getLocalizedString("Statuses.InvalidConfiguration") '"Invalid configuration"
                    End If

                    If .Monitor.IsModemShutDown Then
                        Return getLocalizedString("Statuses.ShutDown") '"Modem has been turn off"
                    End If

                    Dim state As SMSLib.SMSComPort.ComPortState = .Monitor.ComPort.State

                    Select Case state
                        Case SMSLib.SMSComPort.ComPortState.Opening
                            Return getLocalizedString("Statuses.Opening")
                        Case SMSLib.SMSComPort.ComPortState.Running
                            Select Case .Monitor.ModemState
                                Case SMSLib.clsCommon.STATES.DEVICE_INIT_FAILED
                                    Return getLocalizedString("Statuses.InvalidConfiguration")

                                Case SMSLib.clsCommon.STATES.INICIALLIZING

                                    Return "Initializing"
                                Case SMSLib.clsCommon.STATES.GETTING_SIGNAL_QUALITY

                                    ' Returns the matching ModemStates member instead of a
                                    ' localized lookup.
                                    Return SMSLib.clsCommon.ModemStates.GETTING_SIGNAL_QUALITY

                                Case SMSLib.clsCommon.STATES.GETTING_SIGNAL_QUALITY_SUCCESS

                                    Return SMSLib.clsCommon.ModemStates.GETTING_SIGNAL_QUALITY_SUCCESS

                                Case SMSLib.clsCommon.STATES.REQUESTING_PHONE_NUMBER

                                    Return SMSLib.clsCommon.ModemStates.REQUESTING_PHONE_NUMBER

                                Case SMSLib.clsCommon.STATES.REQUESTING_PHONE_NUMBER_SUCCESS

                                    Return SMSLib.clsCommon.ModemStates.REQUESTING_PHONE_NUMBER_SUCCESS
                                Case SMSLib.clsCommon.STATES.PIN_CHECK '"Checking PIN"
                                    Return getLocalizedString("Statuses.PinChecking") '"Checking PIN"
                                Case SMSLib.clsCommon.STATES.PIN_OK
                                    Return getLocalizedString("Statuses.PinOk") '"PIN ready"
                                Case SMSLib.clsCommon.STATES.PIN_NOT_READY
                                    ' PIN not ready gives the same text as a failed init, so the
                                    ' two cases cannot be told apart by the string.
                                    Return getLocalizedString("Statuses.InvalidConfiguration") '"Invalid configuration, check PIN Code"
                                Case SMSLib.clsCommon.STATES.ECHO_ON
                                    Return getLocalizedString("Statuses.EchoOn") '"Echo on"
                                Case SMSLib.clsCommon.STATES.ECHO_OFF
                                    Return "ECHO_OFF"
                                Case SMSLib.clsCommon.STATES.SMS_MODE_SET
                                    Return getLocalizedString("Statuses.SMSModeSet") '"SMS mode set"
                                Case SMSLib.clsCommon.STATES.SMS_FORMAT_SET
                                    Return getLocalizedString("Statuses.SMSFoemaSet") '"SMS format set"

                                Case Else
                                    ' Reads ModemState a second time instead of reusing the value
                                    ' from the outer Select. Only CONNECTED and
                                    ' MODEM_DISPLAY_NAMES get text; any other state gives
                                    ' "Unrecognized".
                                    Select Case .Monitor.ModemState
                                        Case SMSLib.clsCommon.STATES.CONNECTED
                                            Return getLocalizedString("Statuses.Connected")
                                        Case SMSLib.clsCommon.STATES.MODEM_DISPLAY_NAMES
                                            Return getLocalizedString("Statuses.Connecting") '"Connecting"
                                        Case Else
                                            Return "Unrecognized"
                                    End Select
                            End Select
                        Case SMSLib.SMSComPort.ComPortState.Closing
                            ' ToString gives the enum member's name, so the result is the word
                            ' Closing and is not localized.
                            Return SMSLib.SMSComPort.ComPortState.Closing.ToString
                        Case SMSLib.SMSComPort.ComPortState.Failed
                            Return SMSLib.SMSComPort.ComPortState.Failed.ToString
                        Case Else
                            Return "Unrecognized"
                    End Select
                End With

            Catch ex As Exception
                Return getLocalizedString("Statuses.Opening")
            End Try
        End Get
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property SNR() As Integer
        Get
            Try
                ' Each read builds the full StatusDescription, which calls GetDevice, and then
                ' calls GetDevice again below. A match needs the same localized text that
                ' StatusDescription returns, so a status of Opening gives 0.
                If Me.StatusDescription = getLocalizedString("Statuses.Connected") Then
                    Return Utility.Common.GetDevice(Me.Configuration.IMEI).Monitor.GetSignalQuality(False).GSMSignalStrength
                Else
                    Return 0
                End If
            Catch
                ' A failed lookup gives the same 0 as a device that is not connected.
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The field is kept out of both XML and binary serialization, so it only holds a live
    ''' in-memory value.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()><NonSerialized()> Private _Current_Modem_State As System.Int32

    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Current_Modem_State() As System.Int32
        Get
            Return Me._Current_Modem_State
        End Get
        Set(ByVal Value As System.Int32)
            Me._Current_Modem_State = Value
        End Set
    End Property

#End Region


#Region " Private Methods "
    ''' <summary>
    ''' ModemStateChanged events are filtered to this device by comparing ModemId with the
    ''' configured IMEI. Any exception, such as a missing Configuration, is swallowed and leaves the
    ''' last stored state as it was.
    ''' </summary>
    Private Sub Me_ModemStateChanged(ByVal sender As SMSLib.clsCommon.ModemState, ByVal args As SMSLib.clsCommon_Args.EventArgs_ModemState) Handles Me.ModemStateChanged
        Try
            If args.ModemId = Me.Configuration.IMEI Then
                Me.Current_Modem_State = args.ModemState
            End If
        Catch

        End Try
    End Sub
#End Region

End Class

Partial Public Class COMBroadCast
    Inherits SMS_OUTBOX


End Class

Partial Public Class COMEmailAccount
    Inherits EmailAccount

End Class


End Namespace
