Imports System.Collections.Concurrent
Imports System.Data.OleDb
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports SchedulerLib
Imports SMSServerCOM
Imports Utility
Imports Xunit

''' <summary>
''' Alarms as the started program handles them: the SCADA stand-in's data file, the program's
''' alarm cycle and mail service, a person always available, mail to an SMTP listener on loopback.
''' </summary>
<Collection("IniConfig")>
Public Class AlarmTests
    Implements IDisposable

    Private ReadOnly m_strData As String = Path.Combine(TestEnvironment.SettingsFolder(), "scada-" & System.Guid.NewGuid().ToString("N") & ".txt")
    Private ReadOnly m_objSmtp As New SmtpListener()
    Private ReadOnly m_colStarted As New List(Of Service)
    Private ReadOnly m_objCluster As New Cluster("Plant", "77")

    Public Sub New()
        TestEnvironment.AppDataFolder()
        TestEnvironment.InstallComponents()
        File.WriteAllText(m_strData, "version=7" & vbLf)
        Environment.SetEnvironmentVariable("CTAPI_DATA", m_strData)
        Dim objServer As SMSServer = SMSServer.Instance
        IniConfig.Instance.LeggiFileIni()
        IniConfig.Instance.AbilitaSms = 0
        IniConfig.Instance.Verbose = 0
        IniConfig.Instance.Email = 1
        IniConfig.Instance.ServerMail = "127.0.0.1"
        IniConfig.Instance.ServerPort = m_objSmtp.Port
        IniConfig.Instance.AddressMittente = "alarms@plant.it"
        IniConfig.Instance.SempreRep = 1
        IniConfig.Instance.NomePG = "Anna"
        ' The alarm's time of day reads as the error, -1 (its parsing is a hidden string): a day's timeout.
        IniConfig.Instance.NotifyTimeout = 1440
        IniConfig.Instance.DetailsList = "2,3,10"
        IniConfig.Instance.AlarmCategories = 0
        IniConfig.Instance.CategoriesList = "1"
        Allarmi.RiempiListaCategorie()
        Using objConnection As New OleDbConnection(IniConfig.Instance.ConnectionRubrica)
            objConnection.Open()
            Dim objPerson As New People.Person With {.Name = "Anna", .Email = "anna@plant.it", .Phone = "", .Description = ""}
            objPerson.Store(objConnection)
        End Using
        People.Instance.LoadPhoneBookTable()
        m_objCluster.SetServer(New Server("127.0.0.1", "operator", "secret"), True)
        ClusterCollection.Instance.AddCluster(m_objCluster)
        Start(ServiceCollection.Instance.ItemByKey("TaskCycle"))
        Start(If(ServiceCollection.Instance.ItemByKey("MailManager"), New MailManager()))
    End Sub

    ' A service that is not running (or still ending) is started, and stopped again at the test's end.
    Private Sub Start(ByVal objService As Service)
        If objService.Enabled AndAlso (objService.Status And (ServiceStatus.Started Or ServiceStatus.Starting)) <> 0 Then Return
        [Stop](objService)
        objService.Enabled = True
        objService.StartService()
        m_colStarted.Add(objService)
    End Sub

    Private Shared Sub [Stop](ByVal objService As Service)
        objService.Enabled = False
        Do While (objService.Status And (ServiceStatus.Started Or ServiceStatus.Starting)) <> 0
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_colStarted.ForEach(AddressOf [Stop])
        ClusterCollection.Instance.RemoveCluster(m_objCluster.ID)
        m_objSmtp.Dispose()
    End Sub

    Private Sub AddAlarm(ByVal intRecord As Integer, ByVal strTag As String, ByVal strDescription As String, ByVal intCategory As Integer)
        File.AppendAllText(m_strData, String.Format("alarm RECORDNUMBER={0}|CONTROLLERTAG={1}|DESC={2}|CATEGORY={3}|CLUSTER=Plant|ALARMDATE={4:dd/MM/yyyy}|ALARMTIME=10:00:00" & vbLf, intRecord, strTag, strDescription, intCategory, Today))
    End Sub

    ' The body of the next mail that reaches the listener, or Nothing after the wait.
    Private Function NextMail(ByVal intWait As Integer) As String
        Dim strMail As String = Nothing
        If Not m_objSmtp.Mails.TryTake(strMail, intWait) Then Return Nothing
        Dim strBody As String = strMail.Substring(strMail.IndexOf(vbLf & vbLf) + 2).Replace(vbLf, "")
        Return Text.Encoding.UTF8.GetString(Convert.FromBase64String(strBody))
    End Function

    <Fact>
    Public Sub NewAlarm_BecomesOneMailToTheContact_AndAFilteredCategoryNone()
        AddAlarm(11, "PUMP3_TRIP", "Pump 3 tripped", 1)
        AddAlarm(12, "HALL_LIGHT", "Hall light off", 9)
        Dim strBody As String = NextMail(20000)
        Assert.Contains("Pump 3 tripped", strBody)
        Assert.Contains("PUMP3_TRIP", strBody)
        ' Detail 10 (the area) is listed, detail 1 (the date) is not.
        Assert.DoesNotContain(Today.ToShortDateString(), strBody)
        Assert.Equal("anna@plant.it", m_objSmtp.Recipient)
        Assert.Null(NextMail(2500))
    End Sub

    ' With no mail server set, the mail waits for the next pass; once one is set, it goes out.
    <Fact>
    Public Sub NewAlarm_WithNoMailServerYet_IsMailedOnceOneIsSet()
        IniConfig.Instance.ServerMail = String.Empty
        AddAlarm(11, "PUMP3_TRIP", "Pump 3 tripped", 1)
        Dim dtmEnd As Date = Now.AddSeconds(20)
        Do Until Now > dtmEnd
            SyncLock Notifier.ObjLock
                If CType(Notifier.MailMessages, IEnumerable).Cast(Of MailInfo)().Any(Function(m) m.Retry > 0) Then Exit Do
            End SyncLock
            Threading.Thread.Sleep(100)
        Loop
        IniConfig.Instance.ServerMail = "127.0.0.1"
        Assert.Contains("Pump 3 tripped", NextMail(5000))
    End Sub

    <Fact>
    Public Sub DoAcknowledge_AcksInTheScada_AndRefusesAnotherGroupAShortReplyAndOneWithoutSeparator()
        AddAlarm(11, "PUMP3_TRIP", "Pump 3 tripped", 1)
        Assert.NotNull(NextMail(20000))
        ' The alarm's code: record number and on-time in hex (the time of day reads as the error, -1 s).
        Dim strCode As String = Hex(11) & "-" & Hex(CLng(Today.AddSeconds(-1).ToString("yyyyMMddHHmmss")))
        Assert.Equal(-11, Reply(strCode & Chr(165) & "78"))
        Assert.Equal(-14, Reply("AB" & Chr(165) & "77"))
        Assert.Equal(-13, Reply(strCode & "-77"))
        Assert.Equal(0, Reply(strCode & Chr(165) & "77"))
        Assert.Contains("STATE=Acknowledged", File.ReadAllText(m_strData))
    End Sub

    ' A reply as the program's test field gives it: no sender number. It runs off the test's thread,
    ' as replies do: the trace it writes starts a BackgroundWorker that xunit would wait for.
    Private Shared Function Reply(ByVal strText As String) As Integer
        Return Task.Run(Function() TaskCycle.DoAcknowledge(New SMSEventArgs(strText, SMSMessageType.received, strText, 0, String.Empty, String.Empty))).Result
    End Function

    ''' <summary>
    ''' A small SMTP server on loopback: it answers every command and keeps each message's text.
    ''' </summary>
    Private Class SmtpListener
        Implements IDisposable
        Public ReadOnly Mails As New BlockingCollection(Of String)
        Public Recipient As String
        Private ReadOnly m_objListener As New TcpListener(IPAddress.Loopback, 0)

        Public Sub New()
            m_objListener.Start()
            Dim objThread As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
            objThread.Start()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(m_objListener.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        Private Sub Serve()
            Try
                Do
                    Using objClient As TcpClient = m_objListener.AcceptTcpClient(), objReader As New StreamReader(objClient.GetStream())
                        Dim objWriter As New StreamWriter(objClient.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                        Dim strMail As String = Nothing
                        objWriter.WriteLine("220 ready")
                        Dim strLine As String = objReader.ReadLine()
                        Do While strLine IsNot Nothing AndAlso Not strLine.StartsWith("QUIT")
                            If strMail Is Nothing Then
                                If strLine.StartsWith("RCPT TO:") Then Recipient = strLine.Substring(8).Trim("<"c, ">"c, " "c)
                                If strLine.StartsWith("DATA") Then strMail = String.Empty
                                objWriter.WriteLine(If(strMail Is Nothing, "250 OK", "354 go on"))
                            ElseIf strLine = "." Then
                                Mails.Add(strMail)
                                strMail = Nothing
                                objWriter.WriteLine("250 OK")
                            Else
                                strMail &= strLine & vbLf
                            End If
                            strLine = objReader.ReadLine()
                        Loop
                        objWriter.WriteLine("221 bye")
                    End Using
                Loop
            Catch ex As SocketException
                ' The listener was stopped.
            Catch ex As ObjectDisposedException
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_objListener.Stop()
        End Sub
    End Class
End Class
