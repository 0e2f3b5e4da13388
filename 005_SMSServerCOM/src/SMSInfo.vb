#Region "Options"
Option Strict On
Option Explicit On
#End Region

#Region "Imports"
#End Region

#Region "Namespaces"
#End Region

''' <summary>
''' Serializable read-only record of a message text, an SC number, a receiving number and an
''' optional timestamp.
''' </summary>
<Serializable()> Public Class SMSInfo

#Region "Private objects"
    Private mstrText As String
    Private mstrNumber As String
    Private mstrSCNumber As String
    Private mstrTS As Date
#End Region

#Region "Public methods"
    ''' <summary>
    ''' SCNumber comes before the receiving number, which is stored and exposed as Number.
    ''' </summary>
    Public Sub New(ByVal sMessage As String, ByVal SCNumber As String, ByVal RCVNumber As String)
        mstrText = sMessage
        mstrNumber = RCVNumber
        mstrSCNumber = SCNumber
    End Sub
    ''' <summary>
    ''' Only this overload sets the timestamp; after the first, TimeStamp returns Date's default
    ''' value.
    ''' </summary>
    Public Sub New(ByVal sMessage As String, ByVal SCNumber As String, ByVal RCVNumber As String, ByVal dt As Date)
        mstrText = sMessage
        mstrNumber = RCVNumber
        mstrSCNumber = SCNumber
        mstrTS = dt
    End Sub
#End Region

#Region "Public properties"
    ReadOnly Property Number() As String
        Get
            Return mstrNumber
        End Get
    End Property
    ReadOnly Property SCNumber() As String
        Get
            Return mstrSCNumber
        End Get
    End Property
    ReadOnly Property Message() As String
        Get
            Return mstrText
        End Get
    End Property
    ReadOnly Property TimeStamp() As Date
        Get
            Return mstrTS
        End Get
    End Property
#End Region

End Class
