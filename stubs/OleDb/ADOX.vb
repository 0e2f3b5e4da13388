' Stand-in for the ADOX COM library (Microsoft ADO Ext. for DDL), which can't be had here.
' Catalog.Create makes the empty database file that the connection string's Data Source names.
Namespace ADOX
    Public Class Catalog
        Public Property ActiveConnection As Object

        Public Function Create(ByVal strConnection As String) As Object
            Dim objBuilder As New System.Data.Common.DbConnectionStringBuilder()
            objBuilder.ConnectionString = strConnection
            System.IO.File.WriteAllBytes(CStr(objBuilder("Data Source")), New Byte() {})
            Return strConnection
        End Function
    End Class
End Namespace
