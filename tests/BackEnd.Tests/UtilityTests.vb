Imports System.IO
Imports Utility
Imports Xunit

Public Class UtilityTests

    <Fact>
    Public Sub FormatDT_PadsDoubledLettersAndKeepsOthers()
        Assert.Equal("05/03/2024 07:09:00", FormatDT(New Date(2024, 3, 5, 7, 9, 0), "dd/MM/yyyy HH:mm:ss"))
    End Sub

    <Fact>
    Public Sub PulisciStringa_CutsAtFirstNull()
        Assert.Equal("ABC", PulisciStringa("ABC" & ChrW(0) & "xyz"))
    End Sub

    <Fact>
    Public Sub ConvertIPToAddress_GivesLittleEndianNumberOrTheErrorValue()
        Assert.Equal(&H100007FL, ConvertIPToAddress("127.0.0.1"))
        Assert.Equal(&H100000000L, ConvertIPToAddress("not an address"))
    End Sub

    <Fact>
    Public Sub DataTable2CSV_WritesHeaderAndOneLinePerRow()
        Dim table As New DataTable()
        table.Columns.Add("Name")
        table.Columns.Add("Text")
        table.Rows.Add("a", "one" & vbCrLf & "two" & vbCr & "x")
        Dim strFile As String = Path.GetTempFileName()
        DataTable2CSV(table, strFile, ";")
        Assert.Equal({"Name;Text", "a;one two-x"}, File.ReadAllLines(strFile))
    End Sub
End Class
