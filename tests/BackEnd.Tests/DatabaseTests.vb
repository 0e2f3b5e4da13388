Imports System.Data.OleDb
Imports System.IO
Imports System.Reflection
Imports Utility
Imports Utility.MessageLog_mdb
Imports Xunit

' IniConfig.Instance is one for the process: tests that set it run alone.
<CollectionDefinition("IniConfig", DisableParallelization:=True)>
Public Class IniConfigCollection
End Class

' The program's database code, each test against a new data folder that it sets in IniConfig.Instance.
<Collection("IniConfig")>
Public Class DatabaseTests
    Implements IDisposable

    Private ReadOnly m_strFolder As String = Path.Combine(Path.GetTempPath(), "BackEndDb" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(m_strFolder)
        IniConfig.Instance.DataSourcePath = m_strFolder
        IniConfig.Instance.PathLog = m_strFolder
        ' As IniConfig.LeggiFileIni builds it.
        IniConfig.Instance.ConnectionRubrica = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IniConfig.Instance.DataSource
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_strFolder, True)
    End Sub

    Private Function Scalar(ByVal strSql As String) As Object
        Using objConnection As New OleDbConnection(IniConfig.Instance.ConnectionRubrica)
            objConnection.Open()
            Dim objCommand As OleDbCommand = objConnection.CreateCommand()
            objCommand.CommandText = strSql
            Return objCommand.ExecuteScalar()
        End Using
    End Function

    ' The code logs its errors and goes on: none may have been logged.
    Private Sub AssertNoErrorLogged()
        Assert.Equal("", String.Concat(Directory.GetFiles(m_strFolder, "*err.txt").Select(AddressOf File.ReadAllText)))
    End Sub

    <Fact>
    Public Sub CreateDatabase_OnNoFile_MakesEveryTable()
        Rubrica.CreateDatabase()
        For Each strTable As String In {"tblRubrica", "Gruppi", "Persone", "GruppoPersona", "Categoria", "Area", "Interval", "Password", "Server"}
            Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM [" & strTable & "]")))
        Next
        Assert.Null(Scalar("SELECT [workerzipcode] FROM tblRubrica"))
        ' On the file it made, it only probes the columns.
        Rubrica.CreateDatabase()
        AssertNoErrorLogged()
    End Sub

    <Fact>
    Public Sub GenerateTables_ProbeOfAMissingTableFails_AndItsCatchMakesTheTable()
        Rubrica.CreateDatabase()
        Assert.ThrowsAny(Of Exception)(Function() Scalar("SELECT COUNT(*) FROM MessageLog;"))
        GenerateTables()
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM MessageLog;")))
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM MessageLogReceived;")))
        AssertNoErrorLogged()
    End Sub

    <Fact>
    Public Sub MessageLog_RowsWritten_AreReadBackAndExported()
        Rubrica.CreateDatabase()
        GenerateTables()
        Dim datWhen As New Date(2024, 3, 5, 7, 9, 1)
        WriteMessageLog("SMS", "sent", "+39111", "0", datWhen, MessageLogType.Sent)
        WriteMessageLog("MAIL", "not sent", "a@b.c", "3", datWhen, MessageLogType.NotSent)
        WriteMessageLog("SMS", New String("x"c, 300), "+39222", "1", datWhen, MessageLogType.Received)

        Assert.Equal({"SMS", "sent", "+39111", "0", datWhen, "INVIATO"}, ReadMessageLog(MessageLogType.Sent).Rows(0).ItemArray)
        Assert.Equal({"MAIL", "not sent", "a@b.c", "3", datWhen, "NON_INVIATO"}, ReadMessageLog(MessageLogType.NotSent).Rows(0).ItemArray)
        Assert.Equal(2, ReadMessageLog(MessageLogType.BothSentAndNot).Rows.Count)
        ' The received body is cut to its TEXT (255) column.
        Assert.Equal({"SMS", New String("x"c, 255), "+39222", "1", datWhen}, ReadMessageLog(MessageLogType.Received).Rows(0).ItemArray)

        Assert.True(ExportMessageLog(m_strFolder))
        Assert.Equal(3, File.ReadAllLines(Path.Combine(m_strFolder, "MESSAGELOG.CSV")).Length)
        Assert.Equal(2, File.ReadAllLines(Path.Combine(m_strFolder, "MESSAGELOGRECEIVED.CSV")).Length)
        AssertNoErrorLogged()

        ' A log that can't be read is an export that failed.
        Scalar("DROP TABLE MessageLogReceived")
        Assert.False(ExportMessageLog(m_strFolder))
    End Sub

    <Fact>
    Public Sub MessageLogCleaner_DeletesRowsOlderThanGiorniFileLog()
        Rubrica.CreateDatabase()
        GenerateTables()
        IniConfig.Instance.GiorniFileLog = 5
        For Each intDays As Integer In {10, 1}
            WriteMessageLog("SMS", "sent", "+39111", "0", Now.AddDays(-intDays), MessageLogType.Sent)
            WriteMessageLog("SMS", "received", "+39111", "0", Now.AddDays(-intDays), MessageLogType.Received)
        Next

        ' One cycle of the service (Run is Protected).
        Dim objCleaner As New MessageLogCleaner()
        GetType(MessageLogCleaner).GetMethod("Run", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(objCleaner, Nothing)

        For Each enmType As MessageLogType In {MessageLogType.BothSentAndNot, MessageLogType.Received}
            Dim objRows As DataRowCollection = ReadMessageLog(enmType).Rows
            Assert.Equal(1, objRows.Count)
            Assert.True(CDate(objRows(0)("Date")) > Now.AddDays(-2))
        Next
        AssertNoErrorLogged()
    End Sub
End Class
