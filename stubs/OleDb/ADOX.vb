' Stand-in for the ADOX COM library (Microsoft ADO Ext. for DDL), which can't be had here.
' Catalog.Create makes the empty database file that the connection string's Data Source names
' (an empty file is an empty SQLite database for the System.Data.OleDb stand-in beside it).
Namespace ADOX
    Public Class Catalog
        Public Property ActiveConnection As Object

        Public Function Create(ByVal strConnection As String) As Object
            System.IO.File.WriteAllBytes(System.Data.OleDb.OleDbConnection.DataFile(strConnection), New Byte() {})
            Return strConnection
        End Function
    End Class
End Namespace
