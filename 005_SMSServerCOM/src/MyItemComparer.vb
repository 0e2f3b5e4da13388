''' <summary>
''' Sorts the contact list by the contact's name, ignoring case.
''' </summary>
Public Class MyItemComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Return String.Compare(CType(x, ListViewItem).Text, CType(y, ListViewItem).Text, True)
    End Function

End Class
