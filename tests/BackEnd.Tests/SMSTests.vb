Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports SMSServerCOM
Imports Utility
Imports Xunit

<Collection("IniConfig")>
Public Class SMSTests

    ' 11 digits: the last semi-octet is padded with F.
    Private Const cstrNumber As String = "+39333123456"

    <Theory>
    <InlineData(7, "Caldaia 2: pressione alta, è ora di intervenire!")>
    <InlineData(8, "Level 80% > limit (tank 3)")>
    <InlineData(7, "Насос 3 остановлен [B]")>
    Public Sub EncodePDU_ThenDecodePDU_GivesBackNumberAndText(ByVal intEncoding As Integer, ByVal strText As String)
        Dim colFrames As List(Of String) = Module_GSM.EncodePDU(cstrNumber, strText, intEncoding, String.Empty)
        Assert.Equal(2, colFrames.Count)
        ' The length AT+CMGS is given: the frame's octets without the service centre block.
        Assert.Equal(CStr(colFrames(0).Length \ 2 - 1), colFrames(1))
        Dim objSMS As SMSInfo = Module_GSM.DecodePDU(colFrames(0))
        Assert.Equal(cstrNumber, objSMS.Number)
        Assert.Equal(strText, objSMS.Message)
        ' The same frame behind a service centre address of national type (A1), 123456.
        Assert.Equal(strText, Module_GSM.DecodePDU("04A1214365" & colFrames(0).Substring(2)).Message)
    End Sub

    <Fact>
    Public Sub EncodePDU_LongText_IsSplitInPartsWithOneReference()
        Dim strText As String = String.Concat(Enumerable.Repeat("Pump 7 stopped. ", 13))
        Dim colFrames As List(Of String) = Module_GSM.EncodePDU(cstrNumber, strText, 7, String.Empty)
        Assert.Equal(4, colFrames.Count)
        Dim strJoined As String = String.Empty
        Dim colReferences As New HashSet(Of String)
        For intPart As Integer = 1 To 2
            Dim strFrame As String = colFrames((intPart - 1) * 2)
            ' SMS-SUBMIT with a user data header: 05 00 03 reference total part.
            Assert.StartsWith("005100", strFrame)
            Dim intHeader As Integer = strFrame.IndexOf("050003")
            colReferences.Add(strFrame.Substring(intHeader + 6, 2))
            Assert.Equal("020" & intPart, strFrame.Substring(intHeader + 8, 4))
            ' The header takes the first 7 septets of the decoded text.
            strJoined &= Module_GSM.DecodePDU(strFrame).Message.Substring(7)
        Next
        Assert.Single(colReferences)
        Assert.Equal(strText, strJoined)

        ' A character outside the GSM alphabet in a later part makes every part 16-bit: 4 of 67.
        colFrames = Module_GSM.EncodePDU(cstrNumber, strText & "Насос", 7, String.Empty)
        Assert.Equal(8, colFrames.Count)
        Assert.Equal(strText & "Насос", String.Concat(Enumerable.Range(0, 4).Select(Function(i) Module_GSM.DecodePDU(colFrames(i * 2)).Message.Substring(3))))
    End Sub

    ' A reply's sender takes out of the queue the resends of its own notice, not the other recipients'.
    <Fact>
    Public Sub RemoveSMSMessage_OfOnePhone_KeepsTheSameTextForTheOthers()
        Dim strText As String = "Pump 3 tripped B-1" & Chr(165) & "01"
        For Each strPhone As String In {"+39111", "+39222"}
            Notifier.AddSMSMessage(New SMSAlarmInfo(strText, strPhone, "x", Now, Now, Now.AddHours(1), "1"))
        Next
        Notifier.RemoveSMSMessage("B-1" & Chr(165) & "01", "+39111")
        Dim strLeft() As String = Notifier.SMSMessages.Where(Function(s) s.Message = strText).Select(Function(s) s.Number).ToArray()
        Notifier.RemoveSMSMessage("B-1" & Chr(165) & "01", "+39222")
        Assert.Equal({"+39222"}, strLeft)
    End Sub

    <Fact>
    Public Sub RemoteDoAcknowledge_ReachesThePeerThroughRemotingOnLoopback()
        Dim objListener As New TcpListener(IPAddress.Loopback, 0)
        objListener.Start()
        Dim intPort As Integer = CType(objListener.LocalEndpoint, IPEndPoint).Port
        objListener.Stop()
        ' The peer: the program's Remoting service, as its Remoting configuration serves it.
        Dim objChannel As New TcpChannel(New Hashtable From {{"name", "peer"}, {"port", intPort}, {"bindTo", "127.0.0.1"}}, Nothing, Nothing)
        ChannelServices.RegisterChannel(objChannel, False)
        RemotingConfiguration.RegisterWellKnownServiceType(GetType(SMSServerCOM.Remoting), "ModemRedundancyService", WellKnownObjectMode.SingleCall)
        IniConfig.Instance.ModemRedundancyIP = "127.0.0.1"
        IniConfig.Instance.ModemRedundancyPort = CStr(intPort)
        Dim intVersion As Integer = SMSServer.CtApiVersion
        ' From SCADA API 7 on, a reply of 13 characters or fewer is refused with -14 (-100: not reached).
        SMSServer.CtApiVersion = 7
        Try
            Assert.True(SMSServerCOM.Remoting.IsStandbySMSServerAlive())
            Assert.Equal(-14, SMSServerCOM.Remoting.RemoteDoAcknowledge(New SMSEventArgs(String.Empty, SMSMessageType.received, "ACK 12", 0, cstrNumber, String.Empty)))
        Finally
            SMSServer.CtApiVersion = intVersion
            ChannelServices.UnregisterChannel(objChannel)
        End Try
    End Sub
End Class
