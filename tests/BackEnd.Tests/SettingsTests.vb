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

        ' A password row stored without its value is skipped, not decrypted.
        Using objConnection As New OleDb.OleDbConnection(IniConfig.Instance.ConnectionRubrica)
            objConnection.Open()
            Dim objCommand As OleDb.OleDbCommand = objConnection.CreateCommand()
            objCommand.CommandText = "INSERT INTO [Password] (tipo) VALUES ('pwd_param')"
            objCommand.ExecuteNonQuery()
            Dim objError As Exception = Record.Exception(Sub() IniConfig.Instance.LeggiFileIni())
            objCommand.CommandText = "DELETE FROM [Password] WHERE [Password] IS NULL"
            objCommand.ExecuteNonQuery()
            Assert.Null(objError)
        End Using
    End Sub

    ' A first start carries the old database over from the profile folder, and not the user's own files.
    <Fact>
    Public Sub LeggiFileIni_OnAFirstStart_MovesTheOldDatabaseAndNotTheUsersFiles()
        Dim strProfile As String = Path.Combine(TestEnvironment.AppDataFolder(), "profile")
        Dim strFirst As String = Path.Combine(TestEnvironment.AppDataFolder(), "first")
        Directory.CreateDirectory(strProfile)
        File.WriteAllText(Path.Combine(strProfile, "Data.DB"), "")
        File.WriteAllText(Path.Combine(strProfile, "notes.txt"), "mine")
        Environment.SetEnvironmentVariable("userprofile", strProfile)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", strFirst)
        Try
            IniConfig.Instance.LeggiFileIni()
        Finally
            Environment.SetEnvironmentVariable("userprofile", Nothing)
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", TestEnvironment.AppDataFolder())
            IniConfig.Instance.LeggiFileIni()
        End Try
        Assert.True(File.Exists(Path.Combine(strFirst, "SMSCVS", "Data.DB")))
        Assert.True(File.Exists(Path.Combine(strProfile, "notes.txt")))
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
