#Region "Options"
Option Explicit On
#End Region

#Region "Imports"
#End Region

#Region "Namespaces"
#End Region

''' <summary>
''' Serializable, so it can be passed by value to GenericSend on a remote object.
''' </summary>
<Serializable()> Public Class SMSAlarmInfo

#Region "Private objects"
    Private mstrText As String
    Private mstrNumber As String
    Private mstrName As String
    Private mstrKey As String
    Private mdtmEntryDate As Date
    Private mstrAlarmID As String
    Private menmStatus As SMSStatus
    Private mintRetry As Integer
    Private mboolForceSingleSend As Boolean
    Private mType As SMSMessageType
    Private mdtmFristSendDate As Date
    Private mdtmSendExpiresDate As Date
    ''' <summary>
    ''' Set only by the Status setter, when the status becomes Sending.
    ''' </summary>
    Private mdtmLastSendDate As Date
#End Region

#Region "Public methods"
    Public Sub New(ByVal sMessage As String, ByVal sNumber As String, ByVal sName As String, ByVal dtmOnDate As Date, ByVal dtmStartSend As Date, ByVal dtmStopSend As Date, ByVal sAlarmID As String, Optional ByVal sType As SMSMessageType = SMSMessageType.Alarm, Optional ByVal bForceSingleSend As Boolean = False)
        mstrName = sName
        mstrNumber = sNumber
        mstrText = sMessage
        ' Retry starts at 0 and Status at the enum's default value until set.
        mdtmFristSendDate = dtmStartSend
        mdtmSendExpiresDate = dtmStopSend
        mdtmEntryDate = dtmOnDate
        mType = sType
        mstrAlarmID = sAlarmID
        ' The key joins message, number and the current time to ten-thousandths of a second, e.g.
        ' text "Hi" and number "555" give "Hi_555_" followed by 18 timestamp digits; two objects
        ' with equal text and number created within the same ten-thousandth share a key.
        mstrKey = sMessage & "_" & sNumber & "_" & Now.ToString("yyyyMMddHHmmssffff")
        mboolForceSingleSend = bForceSingleSend
    End Sub
#End Region

#Region "Public properties"
    ReadOnly Property Key() As String
        Get
            Return mstrKey
        End Get
    End Property
    ReadOnly Property AlarmID() As String
        Get
            Return mstrAlarmID
        End Get
    End Property

    ReadOnly Property Name() As String
        Get
            Return mstrName
        End Get
    End Property

    ''' <summary>
    ''' The stored text is never changed; the retry marker is rebuilt from Retry on every read, so
    ''' Retry 0 returns the text as given.
    ''' </summary>
    ReadOnly Property Message() As String
        Get
            If mintRetry = 0 Then
                Return mstrText
            Else
                ' p is the index of a marker already in the text; only p > 0 counts as found, so a
                ' marker at index 0 leads to the append branch.
                Dim p As Object = mstrText.IndexOf(" -Retry:")
                If p > 0 Then
                    ' q is the tab that ends the old marker; with none, the marker is taken to run
                    ' to the end of the text.
                    Dim q As Integer = mstrText.IndexOf(vbTab, CInt(p) + " -Retry:".Length)
                    If q < 0 Then q = mstrText.Length
                    ' E.g. "A" & tab & " -Retry:1" with Retry 2: p = 2, no tab after index 10 so q
                    ' = 11, and the result is "A" & tab & tab & " -Retry:2".
                    Return Left(mstrText, CInt(p)) & vbTab & " -Retry:" & mintRetry.ToString & Mid(mstrText, q + 1)
                Else
                    ' E.g. text "A" with Retry 1 gives "A" & tab & " -Retry:1".
                    Return mstrText & vbTab & " -Retry:" & mintRetry.ToString
                End If

            End If
        End Get
    End Property
    ReadOnly Property Number() As String
        Get
            Return mstrNumber
        End Get
    End Property

    ReadOnly Property OnDate() As Date
        Get
            Return mdtmEntryDate
        End Get
    End Property

    ReadOnly Property StartSendingTime() As Date
        Get
            Return mdtmFristSendDate
        End Get
    End Property

    ReadOnly Property StopSendingTime() As Date
        Get
            Return mdtmSendExpiresDate
        End Get
    End Property

    ReadOnly Property SendingTime() As Date
        Get
            Return mdtmLastSendDate
        End Get
    End Property
    Property Status() As SMSStatus
        Get
            Return menmStatus
        End Get
        Set(ByVal value As SMSStatus)
            menmStatus = value
            ' Only entering Sending stamps SendingTime with Now; other statuses leave it
            ' unchanged.
            If menmStatus = SMSStatus.Sending Then mdtmLastSendDate = Now
        End Set
    End Property

    Property Retry() As Integer
        Get
            Return mintRetry
        End Get
        Set(ByVal value As Integer)
            mintRetry = CInt(value)
        End Set
    End Property

    Property MessageType() As SMSMessageType
        Get
            Return mType
        End Get
        Set(ByVal value As SMSMessageType)
            mType = value
        End Set
    End Property

    Property ForceSingleSend() As Boolean
        Get
            Return mboolForceSingleSend
        End Get
        Set(ByVal value As Boolean)
            mboolForceSingleSend = value
        End Set
    End Property
#End Region

End Class
