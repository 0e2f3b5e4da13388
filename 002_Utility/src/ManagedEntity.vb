Option Explicit On
Option Infer Off
Option Strict On
Option Compare Binary
Imports System.Runtime.InteropServices

''' <summary>
''' Abstract base that fixes a name and description at construction; derived types pass both through
''' the protected constructor, and since there are no setters neither value can change afterward.
''' </summary>
<ComVisible(False)>
Public MustInherit Class ManagedEntity

    ''' <summary>
    ''' Assigned only in the constructor, so it is never null or empty on a constructed instance.
    ''' </summary>
    Private _strName As String
    Private _strDescription As String

    Protected Sub New(ByVal strName As String, ByVal strDescription As String)
        MyBase.New()
        ' Whitespace-only values pass these checks; only null and empty strings are rejected.
        If String.IsNullOrEmpty(strName) Then Throw New _
        ArgumentNullException("strName", "strName cannot be null or empty.")
        ' The name is checked first, so when both arguments are empty the exception reports
        ' strName.
        If String.IsNullOrEmpty(strDescription) Then Throw New _
        ArgumentNullException("strDescription", "strDescription cannon be null or empty.")
        Me._strName = strName
        Me._strDescription = strDescription
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return Me._strName
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return Me._strDescription
        End Get
    End Property
End Class
