''' <summary>
''' Carries one message's fields, set once by the constructor and exposed only through read-only
''' properties, so an instance cannot change after creation. The constructor takes receiver before
''' subject; both are strings, so a swapped pair compiles and lands in the wrong property. No
''' argument is checked: Nothing, empty strings and any retry value, zero or negative included, are
''' stored unchanged.
''' </summary>
Public Class MailEventArgs


    Private m_strText As String
    Private m_strSubject As String
    Private m_strReceiver As String
    Private m_strContactName As String
    Private m_intRetry As Integer

    Public Sub New(ByVal strText As String, ByVal strReceiver As String, ByVal strSubject As String, ByVal intRetry As Integer, ByVal strContactName As String)
        Me.m_strText = strText
        Me.m_strSubject = strSubject
        Me.m_strReceiver = strReceiver
        Me.m_intRetry = intRetry
        Me.m_strContactName = strContactName
    End Sub

#Region " Readonly properties "

    Public ReadOnly Property Subject() As String
        Get
            Return Me.m_strSubject
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return Me.m_strText
        End Get
    End Property

    Public ReadOnly Property Receiver() As String
        Get
            Return Me.m_strReceiver
        End Get
    End Property

    'ContactObject Name definieren.
    Public ReadOnly Property ContactName() As String
        Get
            Return Me.m_strContactName
        End Get
    End Property
    ''' <summary>
    ''' Wie oft soll Versandt werden.
    ''' </summary>
    Public ReadOnly Property Retry() As Integer
        Get
            Return Me.m_intRetry
        End Get
    End Property

#End Region

End Class
