#Region "Options"
Option Strict On
Option Explicit On
#End Region

#Region "Imports"
#End Region

#Region "Namespaces"
#End Region

''' <summary>
''' Serializable record of one SMS, fixed in the constructor and read-only afterwards; it is what
''' DoAcknowledge receives, locally and on the standby server.
''' </summary>
<Serializable()> Public Class SMSEventArgs

#Region "Private objects"
    Private mstrMessage As String
    Private mintType As SMSMessageType
    Private mstrPhone As String
    Private mstrContactName As String
    Private mstrKey As String
    Private miRetry As Integer
#End Region

#Region "Public methods"
    ''' <summary>
    ''' Arguments run key, type, message, retry, phone, contact name; four are strings, so swapping
    ''' two of them still compiles.
    ''' </summary>
    Public Sub New(ByVal strKey As String, ByVal intType As SMSMessageType, ByVal strMessage As String, ByVal intRetry As Integer, ByVal strPhoneNumber As String, ByVal strContactName As String)
        mstrMessage = strMessage
        mintType = intType
        mstrPhone = strPhoneNumber
        mstrContactName = strContactName
        mstrKey = strKey
        miRetry = intRetry
    End Sub
#End Region

#Region "Public properties"
    ReadOnly Property Key() As String
        Get
            Return mstrKey
        End Get
    End Property

    ReadOnly Property Message() As String
        Get
            Return mstrMessage
        End Get
    End Property

    ReadOnly Property MessageType() As SMSMessageType
        Get
            Return mintType
        End Get
    End Property

    ReadOnly Property PhoneNumber() As String
        Get
            Return mstrPhone
        End Get
    End Property

    ReadOnly Property ContactName() As String
        Get
            Return mstrContactName
        End Get
    End Property

    ''' <summary>
    ''' Only stored here; unlike SMSAlarmInfo.Message, Message is not rewritten with this count.
    ''' </summary>
    ReadOnly Property Retry() As Integer
        Get
            Return miRetry
        End Get
    End Property

#End Region
End Class
