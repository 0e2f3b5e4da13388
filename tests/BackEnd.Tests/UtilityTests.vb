Imports System.IO
Imports Utility
Imports Xunit

Public Class UtilityTests

    <Fact>
    Public Sub FormatDT_PadsDoubledLettersAndKeepsOthers()
        Assert.Equal("05/03/2024 07:09:00", FormatDT(New Date(2024, 3, 5, 7, 9, 0), "dd/MM/yyyy HH:mm:ss"))
        Assert.Equal("05/03/05 07:09", FormatDT(New Date(2005, 3, 5, 7, 9, 0), "yy/MM/dd HH:mm"))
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

    <Fact>
    Public Sub LogCleaner_DeletesLogsOlderThanLogMemoryDays()
        Dim strFolder As String = Path.Combine(TestEnvironment.AppDataFolder(), "cleaner")
        Directory.CreateDirectory(strFolder)
        IniConfig.Instance.PathLog = strFolder
        IniConfig.Instance.LogMemoryDays = 7
        For Each intDays As Integer In {10, 1}
            Dim strFile As String = Path.Combine(strFolder, intDays & ".log")
            File.WriteAllText(strFile, "x")
            File.SetLastWriteTime(strFile, Now.AddDays(-intDays))
        Next
        ' One cycle of the service (Run is Protected).
        GetType(LogCleaner).GetMethod("Run", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(New LogCleaner(), Nothing)
        Assert.False(File.Exists(Path.Combine(strFolder, "10.log")))
        Assert.True(File.Exists(Path.Combine(strFolder, "1.log")))
    End Sub
End Class
