#Region "Options"
Option Explicit On
Option Strict On
#End Region

#Region "Imports"
#End Region

#Region "Namespaces"
#End Region


'<summary>
'Represents an instance of an SMS Server
'</summary>
Public Class Server
    Private mstrUser As String
    Private mstrPassword As String
    Private mstrAddress As String


    '*****************************************************************************
    'Add redundancy services
    Public Sub New(ByVal strAddress As String, ByVal strUser As String, ByVal strPassword As String)
        ' The three values are stored as given, with no checks.
        mstrAddress = strAddress
        mstrUser = strUser
        mstrPassword = strPassword
        '*****************************************************************************
    End Sub

    ReadOnly Property User() As String
        Get
            Return mstrUser
        End Get
    End Property

    ReadOnly Property Password() As String
        Get
            Return mstrPassword
        End Get
    End Property

    '*****************************************************************************
    'Add redundancy services
    ReadOnly Property IPAddress() As String
        Get
            Return mstrAddress
        End Get
    End Property
    ''' <summary>
    ''' Two Nothing arguments are equal and one Nothing against an object is not; otherwise address,
    ''' user and password must all match with the = operator.
    ''' </summary>
    Public Shared Function Compare(ByVal objServer1 As Server, ByVal objServer2 As Server) As Boolean
        ' Starts False and becomes True only in the two matching cases.
        Compare = False
        If objServer1 Is Nothing Then
            If objServer2 Is Nothing Then
                Compare = True
            End If
        Else
            If Not objServer2 Is Nothing Then
                ' With VB string =, a Nothing string and an empty string count as equal here.
                If objServer1.IPAddress = objServer2.IPAddress AndAlso _
                   objServer1.User = objServer2.User AndAlso _
                   objServer1.Password = objServer2.Password Then
                    Compare = True
                End If
            End If
        End If
    End Function
    '*****************************************************************************
End Class
