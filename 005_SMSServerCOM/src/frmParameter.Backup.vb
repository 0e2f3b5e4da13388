' Copies configuration files between the folder in IniConfig.Instance.PathMessageLog and a folder
' the user picks, in both directions, and also holds small handlers and the types the parameter
' form shares. Restore brings .exe, .dll and .ini files from the chosen folder into the log path
' and then reloads the ini settings. Backup first writes version.txt into the log path, listing
' the versions of the executables beside the application, then copies every file of the log path
' out. Both operations sit behind an optional password prompt. Both ask about each file that
' already exists at the target.
Imports System.IO
Imports System.Reflection
Imports Utility

Partial Public Class frmParameter
    Inherits System.Windows.Forms.Form

#Region "Configuration Backup"
    Private Sub mnuParametersProgramConfigRestoreFromFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbImport.Click

        Dim directoryIniFiles As DirectoryInfo
        Dim counter As Integer
        Dim fileIni As FileInfo()
        Dim logFilePath As String = IniConfig.Instance.PathMessageLog
        Dim findDlg As New FolderBrowserDialog
        Dim message As MsgBoxResult

        ' The password is asked only when EnablePassword is 1 and a password is set; a KO outcome
        ' leaves before any folder dialog opens.
        If (IniConfig.Instance.EnablePassword = 1) And (IniConfig.Instance.PwdParam <> String.Empty) Then
            Dim frmInsertPwd As New frmInsertPassword()
            frmInsertPwd.ShowDialog()

            If frmInsertPwd.outcome = frmInsertPassword.OutcomeResult.KO Then
                Exit Sub
            End If
        End If

        Try
            findDlg.ShowNewFolderButton = False
            findDlg.Description = ResourceManagerContainer.Instance.Resourcer.GetString("configRestoreDescr")

            If findDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim iniDirectory As New DirectoryInfo(findDlg.SelectedPath)
                directoryIniFiles = iniDirectory
                fileIni = directoryIniFiles.GetFiles
                ' Extensions are lowered before comparing, so ".INI" or ".Dll" also match; every
                ' other file in the chosen folder is ignored.
                For counter = 0 To fileIni.Length - 1
                    Dim f As FileInfo = (fileIni(counter))
                    If f.Extension.ToLower = ".exe" Or f.Extension.ToLower = ".dll" Or f.Extension.ToLower = ".ini" Then
                        ' For an existing target, Yes overwrites and No skips this file. Cancel
                        ' leaves the whole Sub at once, with no success message, no log entry and
                        ' no reload, while files already copied stay in place.
                        If File.Exists(logFilePath & "\" & f.Name) Then
                            message = MsgBox(f.Name & vbCrLf & ResourceManagerContainer.Instance.Resourcer.GetString(("replaceFile")), MsgBoxStyle.YesNoCancel)
                            If message = MsgBoxResult.Cancel Then
                                Exit Sub
                            ElseIf message = MsgBoxResult.Yes Then
                                File.Copy(findDlg.SelectedPath & "\" & f.Name, logFilePath & "\" & f.Name, True)
                            End If
                        Else
                            ' Copies without overwrite, so if the target appears meanwhile the
                            ' call throws and the Catch below reports the restore as failed.
                            File.Copy(findDlg.SelectedPath & "\" & f.Name, logFilePath & "\" & f.Name)
                        End If
                    End If
                Next
                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("configRestore"), MsgBoxStyle.OkOnly)
                WriteToLogFile("Restore eseguito: ", New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
                ' Reloading after the copies makes a restored ini take effect without a restart.
                IniConfig.Instance.LeggiFileIni()

            End If

        Catch ex As Exception
            ' Any exception, such as denied access, stops the loop midway; earlier copies are not
            ' undone.
            MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("configRestoreError"), MsgBoxStyle.OkOnly)
            WriteToLogFile("Restore Error: " & ex.ToString, New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)

        End Try

    End Sub

    Private Sub mnuParametersProgramConfigBackupToFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbExport.Click

        Dim logFilePath As String = IniConfig.Instance.PathMessageLog
        Dim findDlg As New FolderBrowserDialog
        Dim message As MsgBoxResult
        If (IniConfig.Instance.EnablePassword = 1) And (IniConfig.Instance.PwdParam <> String.Empty) Then
            Dim frmInsertPwd As New frmInsertPassword()
            frmInsertPwd.ShowDialog()

            If frmInsertPwd.outcome = frmInsertPassword.OutcomeResult.KO Then
                Exit Sub
            End If
        End If

        Try

            findDlg.Description = ResourceManagerContainer.Instance.Resourcer.GetString("configBackupDescr")

            If findDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Each label is padded on the left with dashes to 30 characters. For example,
                ' "Licenza" (7 characters) gets 23 dashes. Labels already 30 or longer are left as
                ' they are, not cut.
                Dim exeVersion As String = ("Versioni dei files di configurazione".PadLeft(30, "-") & "Release installata") & AssemblyInfo.FileVersion & ControlChars.NewLine
                exeVersion = exeVersion & "Licenza".PadLeft(30, "-") & SMSServer.Instance.getLicense() & ControlChars.NewLine
                ' Versions come from the application's startup folder, not from the log path, and
                ' only for .exe and .dll files.
                Dim iniDirectory As New DirectoryInfo(Application.StartupPath)
                Dim fileIni As FileInfo() = iniDirectory.GetFiles()
                Dim fileVersion As FileVersionInfo

                For counter As Integer = 0 To fileIni.Length - 1
                    Dim f As FileInfo = (fileIni(counter))
                    If f.Extension.ToLower = ".exe" Or f.Extension.ToLower = ".dll" Then
                        fileVersion = FileVersionInfo.GetVersionInfo(f.FullName)
                        exeVersion &= f.Name.PadLeft(30, "-") & "Release installata" & fileVersion.FileVersion & ControlChars.NewLine
                    End If
                Next

                Dim sw As StreamWriter
                ' version.txt is written into the log path so the copy loop below carries it to
                ' the backup folder. FileMode.Create truncates any earlier version.txt.
                Dim fi As New FileInfo(logFilePath & "\version.txt")

                sw = New StreamWriter(fi.Open(FileMode.Create, FileAccess.Write))
                sw.WriteLine(exeVersion)
                sw.Close()

                Dim dir As New DirectoryInfo(logFilePath)
                ' The fi variable is reused here. Every file of the log path is copied whatever
                ' its extension, version.txt included.
                For Each fi In dir.GetFiles()
                    ' Same choice as in restore: Yes overwrites, No skips the file, and Cancel
                    ' ends the backup with no message or log entry.
                    If File.Exists(findDlg.SelectedPath & "\" & fi.Name) Then
                        message = MsgBox(fi.Name & vbCrLf & ResourceManagerContainer.Instance.Resourcer.GetString("replaceFile"), MsgBoxStyle.YesNoCancel)
                        If message = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf message = MsgBoxResult.Yes Then
                            File.Copy(logFilePath & "\" & fi.Name, findDlg.SelectedPath & "\" & fi.Name, True)
                        End If
                    Else
                        File.Copy(logFilePath & "\" & fi.Name, findDlg.SelectedPath & "\" & fi.Name)
                    End If
                Next

                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("configBackupOK"), MsgBoxStyle.OkOnly)
                WriteToLogFile("Backup eseguito: " & findDlg.SelectedPath, New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
            End If

        Catch ex As Exception
            MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("errorBackup"), MsgBoxStyle.OkOnly)
            WriteToLogFile("Backup error " & ex.ToString, New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)

        End Try

    End Sub

#End Region

#Region "Helpers"

    Private Sub cbxEncoding_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxEncoding.SelectedIndexChanged
        ' The combo's index is stored directly as the encoding value, so the order of the items in
        ' cbxEncoding decides the number kept in IniConfig.
        IniConfig.Instance.Encoding = cbxEncoding.SelectedIndex
    End Sub

    Private Sub txtTestMessageString_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Merely entering the field flags the Messages page as modified, before any text changes.
        SetPageModified(PageModified.Messages)
    End Sub
#End Region

    Public Delegate Sub LanguageChangedEventHandler()

    ''' <summary>
    ''' The PageModified argument may hold several pages combined as flags.
    ''' </summary>
    Public Delegate Sub OnApplyEventHandler(ByVal sender As Object, ByVal e As frmParameter.PageModified)

    ''' <summary>
    ''' Values are powers of two so pages combine with Or and are tested with And. For example,
    ''' Messages Or SMS is 2 + 16 = 18, and 18 And 16 is nonzero.
    ''' </summary>
    Public Enum PageModified
        None = 0
        Program = 1
        Messages = 2
        AlarmServer = 4
        SerialPort = 8
        SMS = 16
        Email = 32
        DataSource = 64
        ' The names FrmScheduler tests. No page of this form sets DataSource, so the agenda and
        ' the server count are never reported from here.
        parameter_recipient = Messages
        parameter_cluster = AlarmServer
        parameter_modem = SerialPort
        parameter_device = SMS
        ''' <summary>
        ''' parameter_agenda and parameter_vbserver share 64, so a test on either one matches the
        ''' same bit, and the two cannot be told apart.
        ''' </summary>
        parameter_agenda = DataSource
        parameter_vbserver = DataSource
    End Enum

    Public Delegate Sub TestMessageEventHandler(ByVal sender As Object, ByVal e As TestMessageEventArgs)

End Class
