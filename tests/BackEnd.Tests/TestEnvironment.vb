Imports System.IO

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Points the program's settings folder (%APPDATA%, on Mono $XDG_CONFIG_HOME) at a temporary
''' folder once for the whole test run, so that no test touches the user's settings.
''' </summary>
Public Module TestEnvironment
    Private m_strAppData As String
    Private m_bComponentsInstalled As Boolean

    Public Function AppDataFolder() As String
        If m_strAppData Is Nothing Then
            m_strAppData = Path.Combine(Path.GetTempPath(), "backend-tests-" & Process.GetCurrentProcess().Id)
            Directory.CreateDirectory(Path.Combine(m_strAppData, "SMSCVS"))
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", m_strAppData)
        End If
        Return m_strAppData
    End Function

    ''' <summary>
    ''' The program loads its string resources from Components beside the program
    ''' (Application.StartupPath), which under the test host is the host's folder: the built
    ''' resources are copied there.
    ''' </summary>
    Public Sub InstallComponents()
        ' Once a run: once loaded, the resources file stays open and can't be copied over.
        If m_bComponentsInstalled Then Return
        m_bComponentsInstalled = True
        Dim strTarget As String = Path.Combine(Application.StartupPath, "Components")
        Directory.CreateDirectory(strTarget)
        For Each strFile As String In Directory.GetFiles(Path.Combine(Path.GetDirectoryName(GetType(TestEnvironment).Assembly.Location), "Components"))
            File.Copy(strFile, Path.Combine(strTarget, Path.GetFileName(strFile)), True)
        Next
    End Sub

    ''' <summary>
    ''' Runs each act in turn on the newest open window, a timer apart, inside the modal loops
    ''' that the clicks open.
    ''' </summary>
    Public Sub OnDialogs(ByVal objActs As Queue(Of Action(Of Form)))
        Dim objTimer As New Timer With {.Interval = 200}
        AddHandler objTimer.Tick, Sub()
                                      objTimer.Dispose()
                                      Dim act As Action(Of Form) = objActs.Dequeue()
                                      If objActs.Count > 0 Then OnDialogs(objActs)
                                      act(Application.OpenForms(Application.OpenForms.Count - 1))
                                  End Sub
        objTimer.Start()
    End Sub

    Public Function SettingsFolder() As String
        Return Path.Combine(AppDataFolder(), "SMSCVS")
    End Function
End Module
