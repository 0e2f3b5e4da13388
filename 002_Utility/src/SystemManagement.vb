Imports System.Runtime.InteropServices
Imports System.Security.Principal

<ComVisible(False)> Public Class SystemManagement

    Shared ReadOnly Property UserIdentity() As String
        Get
            Dim strIdentity As String = WindowsIdentity.GetCurrent().Name
            If String.IsNullOrEmpty(strIdentity) Then
                strIdentity = System.Environment.UserDomainName & "\" & System.Environment.UserName
            End If
            Return strIdentity
        End Get
    End Property
End Class
