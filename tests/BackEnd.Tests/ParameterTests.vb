Imports System.Data.OleDb
Imports System.IO
Imports SMSServerCOM
Imports Utility
Imports Xunit

''' <summary>
''' The settings screen through its own code: Load, Modify and Apply, a refused value and a
''' cluster added with Add. It builds windows, so it runs under xvfb-run.
''' </summary>
Public Class ParameterTests

    Private Const Settings As String = "[EMAIL]" & vbCrLf & "Email=1" & vbCrLf & "ServerMail=mail.example" & vbCrLf & "ServerPort=2525" & vbCrLf &
        "[COM]" & vbCrLf & "ComPortBaudRate=19200" & vbCrLf & "ComPortNumber=3" & vbCrLf & "[config]" & vbCrLf & "NomeErrorTag=ErrTag" & vbCrLf &
        "[General]" & vbCrLf & "Language=de" & vbCrLf

    Private m_iApplied As Integer = -1

    Private Function OpenScreen() As frmParameter
        TestEnvironment.InstallComponents()
        ResourceManagerContainer.Instance.Initialize("en")
        File.WriteAllText(Path.Combine(TestEnvironment.SettingsFolder(), "SMSCVS.INI"), Settings)
        IniConfig.Instance.LeggiFileIni()
        Rubrica.CreateDatabase()
        Dim objScreen As New frmParameter()
        AddHandler objScreen.OnApply, Sub(sender, e) m_iApplied = e
        objScreen.Show()
        Return objScreen
    End Function

    Private Shared Function Find(ByVal objForm As Form, ByVal strName As String) As Object
        Dim objFound() As Control = objForm.Controls.Find(strName, True)
        If objFound.Length > 0 Then Return objFound(0)
        Return CType(objForm.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items(strName)
    End Function

    ''' <summary>
    ''' The primary server's address in the row of table Server whose column holds the value.
    ''' </summary>
    Private Shared Function StoredAddress(ByVal strColumn As String, ByVal strValue As String) As Object
        Using objConnection As New OleDbConnection(IniConfig.Instance.ConnectionRubrica)
            objConnection.Open()
            Dim objCommand As OleDbCommand = objConnection.CreateCommand()
            objCommand.CommandText = "SELECT PS_Nome FROM Server WHERE " & strColumn & " = ?"
            objCommand.Parameters.AddWithValue(strColumn, strValue)
            Return objCommand.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Runs act on the next dialog the screen opens, inside that dialog's modal loop.
    ''' </summary>
    Private Shared Sub OnNextDialog(ByVal act As Action(Of Form))
        Dim objTimer As New Timer With {.Interval = 200}
        AddHandler objTimer.Tick, Sub()
                                      For Each objForm As Form In Application.OpenForms
                                          If objForm.Modal AndAlso Not TypeOf objForm Is frmParameter Then objTimer.Stop() : act(objForm) : Exit For
                                      Next
                                  End Sub
        objTimer.Start()
    End Sub

    <Fact>
    Public Sub Load_ShowsTheSettingsFile()
        Using objScreen As frmParameter = OpenScreen()
            Assert.Equal("mail.example", Find(objScreen, "TextServer").Text)
            Assert.Equal("2525", Find(objScreen, "TextSmtpPort").Text)
            Assert.True(Find(objScreen, "CheckEmailEnable").Checked)
            Assert.Equal("19200", Find(objScreen, "ComboBaudRate").Text)
            Assert.Equal("COM3", Find(objScreen, "ComboPort").Text)
            Assert.Equal("Deutsch", Find(objScreen, "ComboLanguage").Text)
            Assert.Equal("ErrTag", Find(objScreen, "TextTagError").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Apply_WritesTheChangesAndNamesTheirPages()
        Using objScreen As frmParameter = OpenScreen()
            Find(objScreen, "tsbModify").PerformClick()
            Find(objScreen, "TextServer").Text = "smtp2.example"
            Find(objScreen, "ComboBaudRate").Text = "9600"
            Find(objScreen, "tsbApply").PerformClick()
            Assert.Equal(frmParameter.PageModified.Email Or frmParameter.PageModified.SerialPort, CType(m_iApplied, frmParameter.PageModified))
            IniConfig.Instance.LeggiFileIni()
            Assert.Equal("smtp2.example", IniConfig.Instance.ServerMail)
            Assert.Equal(9600, IniConfig.Instance.ComPortBaudRate)
            Assert.Equal(3, CInt(IniConfig.Instance.ComPortNumber))
        End Using
    End Sub

    <Fact>
    Public Sub Apply_RefusesDifferentPasswordsAndWritesNothing()
        Using objScreen As frmParameter = OpenScreen()
            Find(objScreen, "tsbModify").PerformClick()
            Find(objScreen, "CheckPassword").Checked = True
            Find(objScreen, "TextPassword").Text = "one"
            Find(objScreen, "TextPassword2").Text = "two"
            Find(objScreen, "TextServer").Text = "smtp3.example"
            Dim strIni As String = Path.Combine(TestEnvironment.SettingsFolder(), "SMSCVS.INI")
            Dim strBefore As String = File.ReadAllText(strIni)
            Dim strMessage As String = Nothing
            OnNextDialog(Sub(objDialog)
                             strMessage = objDialog.Text
                             objDialog.Close()
                         End Sub)
            Find(objScreen, "tsbApply").PerformClick()
            Assert.Equal(ResourceManagerContainer.Instance.Resourcer.GetString("CAPTION_WARNING"), strMessage)
            Assert.Equal(-1, m_iApplied)
            Assert.Equal(strBefore, File.ReadAllText(strIni))
            Assert.Equal("mail.example", IniConfig.Instance.ServerMail)
        End Using
    End Sub

    <Fact>
    Public Sub Apply_WithANewLanguageStoresTheServerTypedIn()
        ' An alarm cycle that an earlier test started sets the API version as it connects a
        ' cluster: it pauses until the end.
        Dim objCycle As Service = ServiceCollection.Instance.ItemByKey("TaskCycle")
        If objCycle IsNot Nothing AndAlso (objCycle.Status And (ServiceStatus.Started Or ServiceStatus.Starting)) = 0 Then objCycle = Nothing
        If objCycle IsNot Nothing Then objCycle.Enabled = False
        Do While objCycle IsNot Nothing AndAlso (objCycle.Status And (ServiceStatus.Started Or ServiceStatus.Starting)) <> 0
            Threading.Thread.Sleep(100)
        Loop
        Try
            ' Before API version 7 the page shows the one cluster's servers.
            SMSServer.CtApiVersion = 0
            Using objScreen As frmParameter = OpenScreen()
                Find(objScreen, "tsbModify").PerformClick()
                Find(objScreen, "ComboLanguage").Text = "English"
                For i As Integer = 1 To 4
                    Find(objScreen, "IPPrimary" & i).Text = {"127", "0", "0", "1"}(i - 1)
                Next
                Find(objScreen, "txtPrimaryUsername").Text = "operator17"
                Find(objScreen, "txtPrimaryPassword").Text = "secret"
                Find(objScreen, "tsbApply").PerformClick()
                Assert.Equal("en", IniConfig.Instance.Language)
                Assert.Equal("operator17", Find(objScreen, "txtPrimaryUsername").Text)
                Assert.Equal("127.0.0.1", StoredAddress("PS_HostName", "operator17"))
            End Using
        Finally
            If objCycle IsNot Nothing Then objCycle.Enabled = True : objCycle.StartService()
        End Try
    End Sub

    <Fact>
    Public Sub Add_StoresTheClusterInTableServer()
        ' From API version 7 on the page lists the clusters with Add, Edit and Remove.
        SMSServer.CtApiVersion = 7
        Using objScreen As frmParameter = OpenScreen()
            Find(objScreen, "tsbModify").PerformClick()
            CType(Find(objScreen, "TabControl1"), TabControl).SelectedTab = CType(Find(objScreen, "TabPageAlarmServers"), TabPage)
            OnNextDialog(Sub(objDialog)
                             Find(objDialog, "TextBoxClusterName").Text = "Plant7"
                             For i As Integer = 1 To 4
                                 Find(objDialog, "IPPrimary" & i).Text = CStr(i)
                             Next
                             Find(objDialog, "txtPrimaryUsername").Text = "user"
                             Find(objDialog, "txtPrimaryPassword").Text = "secret"
                             Find(objDialog, "ButtonOK").PerformClick()
                         End Sub)
            Find(objScreen, "ButtonAdd").PerformClick()
            Find(objScreen, "tsbApply").PerformClick()
            Assert.Equal(frmParameter.PageModified.AlarmServer, CType(m_iApplied, frmParameter.PageModified))
            Assert.Equal("1.2.3.4", StoredAddress("Nome", "Plant7"))
        End Using
    End Sub

    ' The cluster dialog's edit may keep the cluster's own name, not take another cluster's.
    <Fact>
    Public Sub EditCluster_ToTheNameOfAnotherCluster_IsRefused()
        Using objScreen As frmParameter = OpenScreen(), objEdit As New frmEditCluster()
            ClusterCollection.Instance.AddCluster(New Cluster("Plant8", "8"))
            Try
                objEdit.Tag = objScreen
                objEdit.EditMode = True
                objEdit.objCurrentCluster = New Cluster("Plant9", "9")
                Find(objEdit, "TextBoxClusterName").Text = "Plant8"
                For i As Integer = 1 To 4
                    Find(objEdit, "IPPrimary" & i).Text = CStr(i)
                Next
                Find(objEdit, "txtPrimaryUsername").Text = "user"
                Find(objEdit, "txtPrimaryPassword").Text = "secret"
                objEdit.Show()
                Dim strMessage As String = Nothing
                OnNextDialog(Sub(objBox)
                                 strMessage = objBox.Text
                                 objBox.Close()
                             End Sub)
                Find(objEdit, "ButtonOK").PerformClick()
                Assert.Equal(ResourceManagerContainer.Instance.Resourcer.GetString("CAPTION_WARNING"), strMessage)
                Assert.Equal(frmEditCluster.StoreResult.NoSuccess, objEdit.FormResult)
                ' Its own name passes, also on a copy of it (an edit not yet applied).
                objEdit.objCurrentCluster = New Cluster("Plant8", "8")
                Find(objEdit, "ButtonOK").PerformClick()
                Assert.Equal(frmEditCluster.StoreResult.Success, objEdit.FormResult)
            Finally
                ClusterCollection.Instance.RemoveCluster("8")
            End Try
        End Using
    End Sub
End Class
