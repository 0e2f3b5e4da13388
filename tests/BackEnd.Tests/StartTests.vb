Imports Utility
Imports Xunit

Public Class StartTests

    ''' <summary>
    ''' The host's part: the assembly loaded, the object made by its ProgId, LicenseType and Key set.
    ''' </summary>
    <Fact>
    Public Sub CreateObject_StartsTheServicesAndTheMainWindow_AsTheDemoWhateverTheKey_AndClosingTellsTheHost()
        TestEnvironment.InstallComponents()
        ' A new user's settings (another test may have started the program already).
        IO.File.WriteAllText(IO.Path.Combine(TestEnvironment.SettingsFolder(), "SMSCVS.INI"), "")
        Dim objType As Type = GetType(SMSServerCOM.SMSServerCOM)
        Dim objServer As Object = CreateObject("SMSServerCOM.SMSServerCOM")
        objServer.LicenseType = 1
        objServer.Key = "ABCD-1234-EFGH-5678"
        Dim strNames As String() = {"TaskCycle", "LogCleaner", "MessageLogCleaner"}
        Try
            For Each strName As String In strNames
                Dim objService As Service = ServiceCollection.Instance.ItemByKey(strName)
                Assert.True((objService.Status And ServiceStatus.Started) <> 0 Or (objService.Status And ServiceStatus.Starting) <> 0, strName)
            Next
            Assert.True(Application.OpenForms.OfType(Of SMSServerCOM.FrmScheduler)().Any())
            Dim blnClosing As Boolean
            AddHandler CType(objServer, SMSServerCOM.SMSServerCOM).ApplicationClosing, Sub(e) blnClosing = True
            IniConfig.Instance.HideMessage = 1
            Application.OpenForms.OfType(Of SMSServerCOM.FrmScheduler)().First().Close()
            Assert.True(blnClosing)
            objServer.LicenseExpired()
            Assert.True(IniConfig.Instance.DemoVersion)
            Assert.True(SMSServerCOM.SMSServer.Instance.isDemo())
        Finally
            For Each strName As String In strNames
                ServiceCollection.Instance.ItemByKey(strName).Enabled = False
            Next
        End Try
    End Sub
End Class
