' Stand-in for the classes behind the program's hidden strings (StringManager.GetString and
' v.fr). The real classes decode text that the program keeps hidden; this one decodes nothing
' and returns the number it is given as text, so that the code around the calls runs.

Public NotInheritable Class StringManager
    Public Shared Function GetString(ByVal intId As Integer) As String
        Return CStr(intId)
    End Function
End Class

Public NotInheritable Class v
    Public Shared Function fr(ByVal intId As Integer) As String
        Return CStr(intId)
    End Function
End Class
