Imports System.IO
Imports Utility
Imports Xunit

Public Class SettingsTests

    <Fact>
    Public Sub LeggiFileIni_ReadsTheSettingsFileAndScriviFileIniWritesItBack()
        Dim strIni As String = Path.Combine(TestEnvironment.SettingsFolder(), "SMSCVS.INI")
        File.WriteAllText(strIni, "[General]" & vbCrLf & "Language=ENGLISH" & vbCrLf & "LogMemoryDays=12" & vbCrLf &
                          "[COM]" & vbCrLf & "ComPortBaudRate=19200" & vbCrLf)
        IniConfig.Instance.LeggiFileIni()
        Assert.Equal("ENGLISH", IniConfig.Instance.Language)
        Assert.Equal(12, IniConfig.Instance.LogMemoryDays)
        Assert.Equal(1, CInt(IniConfig.Instance.ComPortNumber))
        Assert.Equal(TestEnvironment.SettingsFolder(), IniConfig.Instance.PathLog.Replace("\", "/"))

        IniConfig.Instance.LogMemoryDays = 21
        IniConfig.Instance.ScriviFileIni()
        IniConfig.Instance.LogMemoryDays = 0
        IniConfig.Instance.LeggiFileIni()
        Assert.Equal(21, IniConfig.Instance.LogMemoryDays)
        Assert.Equal("ENGLISH", IniConfig.Instance.Language)
    End Sub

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
