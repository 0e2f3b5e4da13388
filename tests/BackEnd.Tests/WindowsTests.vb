Imports System.IO
Imports SMSServerCOM
Imports Utility
Imports Utility.MessageLog_mdb
Imports Xunit

' The status panel, the message log and the trace window, each on a new data folder.
<Collection("IniConfig")>
Public Class WindowsTests
    Implements IDisposable

    Private ReadOnly m_strFolder As String = Path.Combine(Path.GetTempPath(), "BackEndWindows" & System.Guid.NewGuid().ToString("N"))

    Public Sub New()
        TestEnvironment.InstallComponents()
        ResourceManagerContainer.Instance.Initialize("en")
        Directory.CreateDirectory(m_strFolder)
        IniConfig.Instance.DataSourcePath = m_strFolder
        IniConfig.Instance.PathLog = m_strFolder
        IniConfig.Instance.ConnectionRubrica = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IniConfig.Instance.DataSource
        Rubrica.CreateDatabase()
        GenerateTables()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_strFolder, True)
    End Sub

    Private Shared Function Find(Of T)(ByVal objParent As Control, ByVal strName As String) As T
        Return CType(CObj(objParent.Controls.Find(strName, True)(0)), T)
    End Function

    ' The windows fill themselves on worker threads that hand the work back to the window's thread.
    Private Shared Sub PumpUntil(ByVal fnDone As Func(Of Boolean))
        Dim datEnd As Date = Now.AddSeconds(10)
        While Not fnDone() AndAlso Now < datEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Shared Function Bodies(ByVal objList As ListView) As String()
        Return objList.Items.Cast(Of ListViewItem).Select(Function(objItem) objItem.SubItems(1).Text).ToArray()
    End Function

    <Fact>
    Public Sub MessageLog_FillsItsThreeListsFromStoredRows_AndFiltersThemByDate()
        WriteMessageLog("SMS", "pump", "+39111", "0", Now.AddHours(-1), MessageLogType.Sent)
        WriteMessageLog("MAIL", "tank", "a@b.c", "1", Now.AddDays(-10), MessageLogType.Sent)
        WriteMessageLog("SMS", "valve", "+39222", "3", Now.AddDays(-2), MessageLogType.NotSent)
        WriteMessageLog("0", "ACK 12", "+39111", "", Now, MessageLogType.Received)

        Using objLog As New frmMessageLog()
            objLog.Show()
            Dim lsvLog As ListView = Find(Of ListView)(objLog, "lsvLog")
            PumpUntil(Function() lsvLog.Items.Count > 0)
            Assert.Equal({"pump", "tank"}, Bodies(lsvLog))
            Find(Of ToolStrip)(objLog, "ToolStrip1").Items("tsbViewNotSent").PerformClick()
            PumpUntil(Function() Find(Of ListView)(objLog, "lsvNotSent").Items.Count > 0)
            Assert.Equal({"valve"}, Bodies(Find(Of ListView)(objLog, "lsvNotSent")))
            Find(Of ToolStrip)(objLog, "ToolStrip1").Items("tsbViewReceived").PerformClick()
            PumpUntil(Function() Find(Of ListView)(objLog, "lsvAck").Items.Count > 0)
            Assert.Equal({"ACK 12"}, Bodies(Find(Of ListView)(objLog, "lsvAck")))

            ' The last five days keep the sent row of an hour ago; Reset shows both again.
            Find(Of ToolStrip)(objLog, "ToolStrip1").Items("tsbViewSent").PerformClick()
            PumpUntil(Function() lsvLog.Items.Count = 2)
            Find(Of DateTimePicker)(objLog, "DateTimePickerDate1").Value = Now.AddDays(-5)
            Find(Of Button)(objLog, "ButtonFilter").PerformClick()
            Assert.Equal({"pump"}, Bodies(lsvLog))
            Find(Of Button)(objLog, "ButtonReset").PerformClick()
            PumpUntil(Function() lsvLog.Items.Count = 2)
            Assert.Equal({"pump", "tank"}, Bodies(lsvLog))
        End Using
    End Sub

    <Fact>
    Public Sub ReadMessageLog_OrdersByTheColumnItIsGiven()
        For Each strBody As String In {"tank", "alarm", "pump"}
            WriteMessageLog("SMS", strBody, "+39111", "0", Now, MessageLogType.Sent)
        Next
        Assert.Equal({"alarm", "pump", "tank"}, ReadMessageLog(MessageLogType.Sent, "Body").Rows.Cast(Of DataRow).Select(Function(objRow) CStr(objRow("Body"))).ToArray())
    End Sub

    <Fact>
    Public Sub ExportMessageLog_WritesAHeaderAndOneLinePerRow()
        Dim datWhen As New Date(2024, 3, 5, 7, 9, 1)
        WriteMessageLog("SMS", "pump", "+39111", "0", datWhen, MessageLogType.Sent)
        WriteMessageLog("0", "ACK 12", "+39111", "", datWhen, MessageLogType.Received)
        Dim strSep As String = Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator

        Assert.True(ExportMessageLog(m_strFolder))
        Assert.Equal({String.Join(strSep, "MessageType", "Body", "Receiver", "Retry", "Date", "LogType"),
                      String.Join(strSep, "SMS", "pump", "+39111", "0", datWhen.ToString(), "INVIATO")},
                     File.ReadAllLines(Path.Combine(m_strFolder, "MESSAGELOG.CSV")))
        Assert.Equal({String.Join(strSep, "MessageType", "Body", "Receiver", "Retry", "Date"),
                      String.Join(strSep, "0", "ACK 12", "+39111", "", datWhen.ToString())},
                     File.ReadAllLines(Path.Combine(m_strFolder, "MESSAGELOGRECEIVED.CSV")))
    End Sub

    <Fact>
    Public Sub Verbose_AddsALineWhenVerboseIs1_AndKeepsTheNewestWhenFull()
        IniConfig.Instance.Verbose = 1
        Using objVerbose As New frmVerbose()
            Dim lvVerbose As ListView = Find(Of ListView)(objVerbose, "lvVerbose")
            objVerbose.AppendText("15/12/2026 10:00:00", "line 1")
            Assert.Equal("line 1", lvVerbose.Items(0).SubItems(1).Text)

            ' At 300 lines the next one first drops the 25 oldest.
            For i As Integer = 2 To 301
                objVerbose.AppendText("15/12/2026 10:00:00", "line " & i)
            Next
            Assert.Equal(276, lvVerbose.Items.Count)
            Assert.Equal("line 301", lvVerbose.Items(0).SubItems(1).Text)
            Assert.Equal("line 26", lvVerbose.Items(275).SubItems(1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Status_ShowsTheCountersItReads_AndItsRefreshShowsTheirChanges()
        SMSServer.SMSSent = 42 : SMSServer.SMSSentToday = 7 : SMSServer.EmailSent = 15 : SMSServer.EmailSentToday = 3
        Using objStatus As New frmStatus()
            objStatus.Show()
            Assert.Equal({42, 7, 15, 3}, {"CounterSent", "CounterToday", "CounterMailSent", "CounterMailToday"}.Select(Function(strName) Find(Of ValvoTro.Counter)(objStatus, strName).Value).ToArray())

            SMSServer.SMSSent = 43
            objStatus.Init()
            PumpUntil(Function() Find(Of ValvoTro.Counter)(objStatus, "CounterSent").Value = 43)
            Assert.Equal(43, Find(Of ValvoTro.Counter)(objStatus, "CounterSent").Value)
        End Using
    End Sub
End Class
