' Part of the parameter form's code. It holds IP-text helpers that check characters, normalise a
' dotted address, validate one octet and split an address into four boxes. It also toggles all
' editing controls at once, records edited pages in a bit mask, raises test-message events and
' opens the help topic. The rest manages the files in the configured log folder:
' ReloadFileInListBox sorts them into four list boxes as "name + size" entries. The delete and
' view handlers use CorrectItemName to strip the size suffix, act on the files, then call
' ReloadFileInListBox again so the lists match the folder.
Imports System.Reflection.MethodBase

Partial Public Class frmParameter
    Inherits System.Windows.Forms.Form

#Region " Event declaration "
#End Region

#Region " Private Fields "
    Private _pageModified As PageModified
#End Region

#Region " Private Methods "

#Region " Syntax methods "
    ''' <summary>
    ''' Returns True as soon as any character is NUL (code 0) or a space (code 32), and False
    ''' otherwise, including for an empty string. If an exception is logged, the function returns
    ''' its default False.
    ''' </summary>
    Private Function IsAddressIPValid(ByVal strAddessIP As String) As Boolean
        Dim i As Integer
        Dim bRet As Boolean = False
        Try
            For i = 1 To Len(strAddessIP)
                If Asc(Mid$(strAddessIP, i, 1)) = 0 Or Asc(Mid$(strAddessIP, i, 1)) = 32 Then
                    bRet = True
                End If
            Next i
            IsAddressIPValid = bRet
        Catch ex As Exception
            Utility.Module_Log.WriteToLogFile(ex)
        End Try
    End Function

    Public Function PulisciIndirizzoIP(ByVal strText As String) As String
        Dim lPuntoDecimale As Integer
        Dim i As Integer
        Dim iElemento As Integer
        Dim iElementoIP As Integer
        Dim strRet As String = String.Empty
        Try
            iElemento = 0
            For i = 1 To 4
                ' iElemento holds the position of the previous dot (0 at the start), so the search
                ' and the Mid below both begin just after it.
                lPuntoDecimale = InStr(iElemento + 1, strText, ".")
                If lPuntoDecimale > 0 Then
                    iElementoIP = CInt(Mid(strText, iElemento + 1, lPuntoDecimale - iElemento - 1))
                    If i = 1 Then
                        strRet = iElementoIP
                    Else
                        strRet &= "." & iElementoIP
                    End If
                Else
                    ' No dot is left, so the part runs from just after the previous dot to the end
                    ' of the string.
                    iElementoIP = CInt(Mid(strText, iElemento + 1, Len(strText) - iElemento))
                    strRet &= "." & iElementoIP
                End If
                ' When no dot was found, lPuntoDecimale is 0, so a later pass searches again from
                ' the start of the string.
                iElemento = lPuntoDecimale
            Next i
        Catch ex As Exception
            Utility.Module_Log.WriteToLogFile(ex)
            strRet = String.Empty
        End Try
        Return Trim(strRet)
    End Function

#End Region

#Region " Syntax check methods "
    ''' <summary>
    ''' Check the syntax of category element.
    ''' </summary>
    ''' <param name="strElenco">
    ''' Contents of text box to check.
    ''' </param>
    Public Function IsCategoriesContentValid(ByVal strElenco As String) As Boolean
        Dim lRif As Integer

        Try
            ' The first character is dropped on each pass and the loop runs Len - 1 times, so
            ' every character but the last must be a digit or ",". An empty or one-character
            ' string returns True. After an exception the function returns False.
            For lRif = 1 To Len(strElenco) - 1
                ' For "1,2,3" the loop runs four times and checks "1", ",", "2" and ",".
                If Not IsNumeric(Strings.Left(strElenco, 1)) Then
                    If Strings.Left(strElenco, 1) <> "," Then
                        Return False
                    Else
                        strElenco = Strings.Right(strElenco, Len(strElenco) - 1)
                    End If
                Else
                    strElenco = Strings.Right(strElenco, Len(strElenco) - 1)
                End If
            Next lRif

            Return True
        Catch ex As Exception
            Utility.Module_Log.WriteToLogFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' Switches every editing group box together with the Add/Edit/Remove and Apply/Discard
    ''' buttons, so the form is either fully editable or fully read-only.
    ''' </summary>
    Private Sub ModifierEnabled(ByVal Enable As Boolean)
        Me.GroupBoxProgram.Enabled = Enable
        Me.GroupBoxVariables.Enabled = Enable
        Me.GroupBoxFilters.Enabled = Enable
        Me.GroupBoxDetails.Enabled = Enable
        Me.GroupBoxAlarms.Enabled = Enable
        Me.GroupBoxRedundancy.Enabled = Enable
        Me.GroupBoxSerial.Enabled = Enable
        Me.GroupBoxModemRedundancy.Enabled = Enable
        Me.GroupBoxSMS.Enabled = Enable
        Me.GroupBoxEmail.Enabled = Enable
        Me.ButtonAdd.Enabled = Enable
        Me.ButtonEdit.Enabled = Enable
        Me.ButtonRemove.Enabled = Enable
        Me.tsbApply.Enabled = Enable
        Me.tsbDiscard.Enabled = Enable
    End Sub

    ''' <summary>
    ''' Accepts a numeric string from 0 to 255 inclusive, which is the range of one dotted-address
    ''' octet. There is no Try block, so a numeric string too large for Integer makes CInt throw to
    ''' the caller.
    ''' </summary>
    Private Function IsOnlyNumberValidate(ByVal number As String) As Boolean
        If IsNumeric(number) Then
            If CInt(number) >= 0 And CInt(number) <= 255 Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Split replaces the declared array with one element per dot-separated part. Parts beyond the
    ''' fourth are ignored, and fewer than four parts raise an index error. Index 1 fills the
    ''' primary boxes and any other value fills the standby boxes.
    ''' </summary>
    Private Sub SplitIP(ByVal ipAddress As String, ByVal textBoxIndex As Integer)
        Dim ipBytes(4) As String
        ipBytes = Split(ipAddress, ".")
        If textBoxIndex = 1 Then
            Me.IPPrimary1.Text = ipBytes(0)
            Me.IPPrimary2.Text = ipBytes(1)
            Me.IPPrimary3.Text = ipBytes(2)
            Me.IPPrimary4.Text = ipBytes(3)
        Else
            Me.IPStandby1.Text = ipBytes(0)
            Me.IPStandby2.Text = ipBytes(1)
            Me.IPStandby3.Text = ipBytes(2)
            Me.IPStandby4.Text = ipBytes(3)
        End If
    End Sub

    ''' <summary>
    ''' Returns the value as a boxed Integer, 1 for True and 0 for False.
    ''' </summary>
    Private Function ConvertBoolToInt(ByVal b As Boolean) As Object
        Select Case b
            Case True
                Return 1
            Case False
                Return 0
        End Select
    End Function

    Private Sub SetPageModified(ByVal Page As PageModified)
        ' modified is a sum of PageModified flags. The bit test keeps += from adding the same page
        ' twice; adding it twice would carry into another bit. Outside modify mode nothing is
        ' recorded.
        If Me.modifyMode AndAlso (Me.modified And Page) = 0 Then
            Me.modified += Page
        End If
    End Sub

    Private Sub cmdTestSms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSMSTest.Click
        ' The actual send is left to whoever handles TestMessage. The form only supplies the
        ' resource text and the SMS channel.
        RaiseEvent TestMessage(Me, New TestMessageEventArgs(My.Resources.TEST_FROM_SMS_DIALOG, TestMessageEventArgs.TestMessageType.SMS))
    End Sub
    Private Sub cmdTestEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmailTest.Click
        RaiseEvent TestMessage(Me, New TestMessageEventArgs(My.Resources.TEST_FROM_EMAIL_DIALOG, TestMessageEventArgs.TestMessageType.Email))
    End Sub
#End Region

#Region " Editor cmd "
    Private Sub CmdApriHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHelp.Click
        ' Starts hh.exe from the Windows folder with the help file in the application folder plus
        ' the topic suffix, quoted so paths with spaces stay one argument.
        Shell(System.Environment.GetEnvironmentVariable("windir") & "\hh.exe """ & Application.StartupPath & "\" & SMSServer.HelpFileName & My.Resources.HELP_PARAMETER_TOPIC & """", AppWinStyle.NormalFocus)
    End Sub
    ''' <summary>
    ''' Each of these change handlers only marks the Messages page as edited. Through
    ''' SetPageModified that has an effect only while modify mode is on.
    ''' </summary>
    Private Sub cmbPathCodici_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetPageModified(PageModified.Messages)
    End Sub
    Private Sub ChkNotificaRecapitoPosta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetPageModified(PageModified.Messages)
    End Sub
    Private Sub ChkInvioSMSRecapito_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetPageModified(PageModified.Messages)
    End Sub
    Private Sub cmbTipoTestoInput_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetPageModified(PageModified.Messages)
    End Sub
    Private Sub txtPath1412_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetPageModified(PageModified.Messages)
    End Sub
    Private Sub CmbJetValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetPageModified(PageModified.Messages)
    End Sub
    Private Sub txtIDApplicazione_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetPageModified(PageModified.Messages)
    End Sub
    Private Sub cmbPathLimitatore_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Tab index 6 is the file page, so its lists are rebuilt from disk every time that tab is
        ' opened.
        If Me.TabControl1.SelectedIndex = 6 Then
            ReloadFileInListBox()
        End If
    End Sub
#End Region

#Region " Delete/View button on list boxes "
    Private Sub controllaCmdCaricaBuoni(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBLogFiles.SelectedIndexChanged
        ' Delete Selected is enabled only when some, but not all, entries are selected. With 3
        ' files and 3 selected it stays disabled, and clearing everything is left to the
        ' delete-all button.
        Me.cbDelLogFile.Enabled = Not (Me.LBLogFiles.SelectedItems.Count = 0 Or Me.LBLogFiles.SelectedItems.Count = Me.LBLogFiles.Items.Count)
    End Sub
    Private Sub controllaCmdCaricaStatiPrevisti(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBOtherFiles.SelectedIndexChanged
        Me.cbDelOtherFile.Enabled = Not (Me.LBOtherFiles.SelectedItems.Count = 0 Or Me.LBOtherFiles.SelectedItems.Count = Me.LBOtherFiles.Items.Count)
    End Sub

    Private Sub cmdDeleteVoucher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDelLogFile.Click
        Dim i As Integer
        Dim selectedFilesInListBox As New List(Of String)
        For i = 0 To LBLogFiles.SelectedItems.Count - 1
            ' List entries carry a size suffix, so the bare file name is recovered before
            ' deleting.
            selectedFilesInListBox.Add(CorrectItemName(CType(LBLogFiles.SelectedItems(i), String)))
        Next
        ' The confirmation shows the number of files. MSG_BOX_2 is used for the log list and
        ' MSG_BOX_3 for the other list.
        If MsgBox(My.Resources.MSG_BOX_1 & selectedFilesInListBox.Count & My.Resources.MSG_BOX_2, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Try
                ' Deletion stops at the first failing file. Files already deleted stay gone, and
                ' the reload is skipped until the next one.
                DeleteFilesFromPathLog(selectedFilesInListBox)
                ReloadFileInListBox()
            Catch ex As Exception
                Utility.Module_Log.WriteToLogFile(ex)
            End Try
        End If
    End Sub
    Private Sub cmdDeleteAllVoucher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDelAllLogs.Click
        Dim i As Integer
        Dim filesInListBox As New List(Of String)
        For i = 0 To LBLogFiles.Items.Count - 1
            filesInListBox.Add(CorrectItemName(CType(LBLogFiles.Items(i), String)))
        Next
        If MsgBox(My.Resources.MSG_BOX_1 & filesInListBox.Count & My.Resources.MSG_BOX_2, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Try
                ' Deletes every entry in the log list, not just the selection.
                DeleteFilesFromPathLog(filesInListBox)
                ReloadFileInListBox()
            Catch ex As Exception
                Utility.Module_Log.WriteToLogFile(ex)
            End Try
        End If
    End Sub
    Private Sub cmdDeleteStatiPrevisti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDelOtherFile.Click
        Dim i As Integer
        Dim selectedFilesInListBox As New List(Of String)
        For i = 0 To LBOtherFiles.SelectedItems.Count - 1
            selectedFilesInListBox.Add(CorrectItemName(CType(LBOtherFiles.SelectedItems(i), String)))
        Next
        If MsgBox(My.Resources.MSG_BOX_1 & selectedFilesInListBox.Count & My.Resources.MSG_BOX_3, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Try
                DeleteFilesFromPathLog(selectedFilesInListBox)
                ReloadFileInListBox()
            Catch ex As Exception
                Utility.Module_Log.WriteToLogFile(ex)
            End Try
        End If
    End Sub
    Private Sub cmdDeleteAllStatiPrevisti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDelAllOthers.Click
        Dim i As Integer
        Dim filesInListBox As New List(Of String)
        For i = 0 To LBOtherFiles.Items.Count - 1
            filesInListBox.Add(CorrectItemName(CType(LBOtherFiles.Items(i), String)))
        Next
        If MsgBox(My.Resources.MSG_BOX_1 & filesInListBox.Count & My.Resources.MSG_BOX_3, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Try
                ' Deletes every entry in the other-files list.
                DeleteFilesFromPathLog(filesInListBox)
                ReloadFileInListBox()
            Catch ex As Exception
                Utility.Module_Log.WriteToLogFile(ex)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Deletes in list order. There is no per-file handling, so an exception ends the loop and goes
    ''' to the caller's Catch.
    ''' </summary>
    Private Sub DeleteFilesFromPathLog(ByVal FileNames As List(Of String))
        Dim FileName As String
        For Each FileName In FileNames
            DeleteFileFromPathLog(FileName)
        Next
    End Sub
    Private Sub DeleteFileFromPathLog(ByVal FileName As String)
        ' The folder the lists show and the view opens from.
        Dim sourceFile As String = Utility.IniConfig.Instance.PathLog
        ' File.Delete raises no error for a file that is already missing, but it does raise one
        ' for a locked file or a missing folder.
        System.IO.File.Delete(sourceFile & "\" & FileName)
    End Sub
    Private Sub ReloadFileInListBox()
        Dim infoFile As System.IO.FileInfo
        Dim directoryLog As String = Utility.IniConfig.Instance.PathLog
        Try
            ' All four delete buttons start disabled. Only the delete-all buttons are turned back
            ' on below, and the selection buttons wait for a selection change.
            Me.cbDelLogFile.Enabled = False
            Me.cbDelOtherFile.Enabled = False
            Me.cbDelAllLogs.Enabled = False
            Me.cbDelAllOthers.Enabled = False

            Me.LBConfigFiles.Items.Clear()
            Me.LBHistFiles.Items.Clear()
            Me.LBLogFiles.Items.Clear()
            Me.LBOtherFiles.Items.Clear()
            Dim di As New IO.DirectoryInfo(directoryLog)
            ' Lists only the top level of the folder, without subfolders.
            Dim fi As IO.FileInfo() = di.GetFiles()
            For Each infoFile In fi
                ' The name is lowercased before the comparison, so a resource value only matches
                ' if it is stored in lower case. Config and history files have no delete buttons
                ' in this code.
                If infoFile.Name.ToLower() = My.Resources.BACKUP_FILE_RESTART_CONF Or infoFile.Name.ToLower() = My.Resources.BACKUP_SEED Or infoFile.Name.ToLower() = My.Resources.BACKUP_FILE_TABLE_CHECK_ID Then
                    ' The size is bytes / 1024 rounded to Integer, so 1536 bytes shows as 2 and
                    ' 512 bytes shows as 0.
                    Me.LBConfigFiles.Items.Add(infoFile.Name & My.Resources.MSG_BYTES & CType(infoFile.Length / 1024, Integer) & My.Resources.MSG_KB)
                ElseIf infoFile.Name.ToLower = My.Resources.BACKUP_KEY_FILE Or infoFile.Name.ToLower = My.Resources.BACKUP_BUONI_FILE Then
                    Me.LBHistFiles.Items.Add(infoFile.Name & My.Resources.MSG_BYTES & CType(infoFile.Length / 1024, Integer) & My.Resources.MSG_KB)
                ElseIf infoFile.Extension.ToLower = My.Resources.BACKUP_STATE_FILE_EXTENSION And (infoFile.Name.Length = 11 Or _
                infoFile.Name.Length = 21) Then
                    Me.LBLogFiles.Items.Add(infoFile.Name & My.Resources.MSG_BYTES & CType(infoFile.Length / 1024, Integer) & My.Resources.MSG_KB)
                    Me.cbDelAllLogs.Enabled = True
                Else
                    Me.LBOtherFiles.Items.Add(infoFile.Name & My.Resources.MSG_BYTES & CType(infoFile.Length / 1024, Integer) & My.Resources.MSG_KB)
                    Me.cbDelAllOthers.Enabled = True
                End If
            Next infoFile
        Catch ex As Exception
            ' Errors from reading the folder, such as a missing PathLog, are logged with this
            ' method's and type's names, and any lists already cleared stay empty.
            Utility.Module_Log.WriteToLogFile(My.Resources.ERRORE_GENERICO & ex.ToString, New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Utility.Module_Log.LogType.ErrorLog)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the text before the first MSG_BYTES in an entry built by ReloadFileInListBox. An
    ''' entry without MSG_BYTES makes InStr return 0, and Left with length -1 throws.
    ''' </summary>
    Private Function CorrectItemName(ByVal FullFileName As String) As String
        Return Strings.Left(FullFileName, InStr(FullFileName, My.Resources.MSG_BYTES) - 1)
    End Function
    Private Sub cmdVisualizzaVoucher_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBLogFiles.DoubleClick, LBOtherFiles.DoubleClick
        Try
            ' CallByName reads the SelectedItems property and its count property by name, so this
            ' single handler serves both list boxes.
            If CallByName(CallByName(sender, My.Resources.SELECTED_ITEMS, CallType.Get), My.Resources.TOTAL_ITEM_NUMBER, CallType.Get) > 0 Then
                ' Copies the file, overwriting any earlier copy, to a name formed from the folder,
                ' the MSG_READ_CANNOT_BE_MODIFIED text and the file name. Edits made in the viewer
                ' therefore never touch the original.
                System.IO.File.Copy(Utility.IniConfig.Instance.PathLog & "\" & CorrectItemName(CStr(CallByName(sender, My.Resources.SELECTED_ITEMS, CallType.Get))), _
                                  Utility.IniConfig.Instance.PathLog & My.Resources.MSG_READ_CANNOT_BE_MODIFIED & CorrectItemName(CStr(CallByName(sender, My.Resources.SELECTED_ITEMS, CallType.Get))), True)
                ' Opens the copy in the program named by the NOTEPAD resource.
                System.Diagnostics.Process.Start(My.Resources.NOTEPAD, Utility.IniConfig.Instance.PathLog & My.Resources.MSG_READ_CANNOT_BE_MODIFIED & CorrectItemName(CStr(CallByName(sender, My.Resources.SELECTED_ITEMS, CallType.Get))))
                ' The copy lands in the same folder, so reloading makes it appear in the lists.
                ReloadFileInListBox()
            End If
        Catch ex As Exception
            Utility.Module_Log.WriteToLogFile(My.Resources.ERRORE_GENERICO & ex.ToString, New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Utility.Module_Log.LogType.ErrorLog)
        End Try
    End Sub
#End Region
#End Region
End Class
