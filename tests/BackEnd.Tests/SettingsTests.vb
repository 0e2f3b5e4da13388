Imports System.IO
Imports Utility
Imports Xunit

Public Class SettingsTests

    <Fact>
    Public Sub IniFileManager_GivesTheDefaultOrNothingForAMissingFile()
        Dim objIni As New IniFileManager(Path.Combine(Path.GetTempPath(), "none\missing.ini"))
        Assert.Equal("7", objIni.GetIniString("General", "Key", "7"))
        Assert.Null(objIni.GetIniString("General", "Key", ""))
    End Sub

    <Fact>
    Public Sub WriteToLogFile_WritesTheErrorAndTheEventFile()
        Dim strFolder As String = Path.Combine(TestEnvironment.AppDataFolder(), "logs")
        Directory.CreateDirectory(strFolder)
        IniConfig.Instance.PathLog = strFolder
        WriteToLogFile(New InvalidOperationException("test error"))
        WriteToLogFile("test event", "Fn", "Mod")
        Dim strStem As String = Format(Now.Month, "00") & "-" & Now.Year
        Assert.Contains("test error", File.ReadAllText(Path.Combine(strFolder, strStem & "err.txt")))
        Assert.Contains("test event", File.ReadAllText(Path.Combine(strFolder, strStem & "evt.txt")))
    End Sub

    <Fact>
    Public Sub ResourceManagerContainer_GivesTheShippedText()
        TestEnvironment.InstallComponents()
        ResourceManagerContainer.Instance.Initialize("en")
        Assert.False(String.IsNullOrEmpty(ResourceManagerContainer.Instance.Resourcer.GetString("Warning")))
    End Sub
End Class
