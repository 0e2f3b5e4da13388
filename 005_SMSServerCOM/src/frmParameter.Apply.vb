' Applies the settings edited on the parameter form and manages its alarm server clusters. Apply
' validates each page flagged in modified, copies the controls into IniConfig, writes the ini
' file, then stores clusters in the Server table through OleDb. From API version 7, the Add, Edit
' and Remove buttons queue clusters in three collections keyed by cluster ID; Apply flushes these
' collections and Discard empties them. Before version 7 there is a single cluster, rebuilt from
' this page's address boxes. Modify must be pressed first, because it enables the controls; Apply
' or Discard then closes modify mode.
Imports System.IO
Imports System.Net.Sockets
Imports System.Runtime.Remoting.Lifetime

Imports Utility


Partial Public Class frmParameter
    Inherits System.Windows.Forms.Form


#Region " Generic "

#Region " Attributes "

    ''' <summary>
    ''' Bit flags for the pages changed since the last Apply or Discard. Apply tests each flag with
    ''' And and passes the whole value to OnApply before clearing it.
    ''' </summary>
    Private modified As PageModified
    ''' <summary>
    ''' Clusters created on this page and not yet in the table, keyed by their negative pending ID
    ''' as a string, such as "-1".
    ''' </summary>
    Private clustersToAdd As New Collection
    ''' <summary>
    ''' Stored clusters queued for deletion, keyed by their table ID. Apply deletes them from
    ''' ClusterCollection and the table.
    ''' </summary>
    Private clustersToRemove As New Collection
    ''' <summary>
    ''' Stored clusters edited on this page, keyed by table ID. ButtonEdit replaces an earlier entry
    ''' with the same key, so only the latest edit is written.
    ''' </summary>
    Private clustersToModify As New Collection

#End Region

#Region " Events "

#End Region

#Region " Methods "

#Region " Subs "


    ''' <summary>
    ''' Each changed page is validated before anything is stored, and the first failed check
    ''' returns. The serial port and program pages share one check.
    ''' </summary>
    Private Sub btn_applica_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbApply.Click
        ' Any exception, such as a CInt on a box no check covers, is logged and ends Apply. The
        ' form then stays in modify mode with its flags kept.
        Try

            ' modified And a flag is nonzero only when that page's bit is set, and VB treats the
            ' result as True.
            If (Me.modified And PageModified.SerialPort) Then
                If (Not Me.CheckInsertedParameter()) Then
                    Return
                End If
            End If

            If (Me.modified And PageModified.Program) Then
                If (Not Me.CheckInsertedParameter()) Then
                    Return
                End If
            End If

            ' The checks run in a fixed order: program, e-mail, SMS, messages, alarm server, GSM.
            ' Only the first failing page's message is shown.
            If (Me.modified And PageModified.EMail) Then
                If (Not Me.CheckEmailParameter()) Then
                    Return
                End If
            End If

            If (Me.modified And PageModified.SMS) Then
                If (Not Me.CheckSMSParameter()) Then
                    Return
                End If
            End If

            If (Me.modified And PageModified.Messages) Then
                If (Not Me.CheckAlarmNotificationParameter()) Then
                    Return
                End If
            End If

            If (Me.modified And PageModified.AlarmServer) Then
                If (Not Me.CheckServerParameter()) Then
                    Return
                End If
            End If

            ' The SMS flag triggers two checks: the numeric SMS boxes above, and this modem
            ' redundancy address check, which runs last.
            If (Me.modified And PageModified.SMS) Then
                If (Not Me.CheckGsmParameter()) Then
                    Return
                End If
            End If

            ' Nothing is written to IniConfig until every check of the flagged pages has passed,
            ' so a refused value never reaches the settings.
            IniConfig.Instance.EnablePassword = Me.ConvertBoolToInt(Me.CheckPassword.Checked)
            IniConfig.Instance.PwdParam = Me.TextPassword.Text
            IniConfig.Instance.PINCODE = Me.TextPin.Text
            IniConfig.Instance.ModemRedundancyEnabled = Me.ConvertBoolToInt(Me.CheckModemRedundancy.Checked)
            IniConfig.Instance.ModemRedundancyIP = Me.TextModemRedundancyIP.Text
            IniConfig.Instance.ModemRedundancyPort = Me.TextModemRedundancyPort.Text

            'aggiornamento porta seriale
            IniConfig.Instance.ComPortDataBits = CInt(Me.ComboDataBits.Text)
            ' Data bits, stop bits and baud rate are read as numbers from the combo texts. Parity
            ' and handshaking are stored by their list position.
            IniConfig.Instance.ComPortStopBits = CInt(Me.ComboStopBits.Text)
            IniConfig.Instance.ComPortParity = Me.ComboParity.SelectedIndex

            IniConfig.Instance.ComPortBaudRate = CInt(Me.ComboBaudRate.Text)
            IniConfig.Instance.ComPortHandshaking = Me.ComboHandShaking.SelectedIndex
            If Me.ComboPort.Text <> String.Empty Then
                ' Mid from position 4 keeps the text after the first three characters, so "COM3"
                ' becomes 3. An empty combo falls back to port 1.
                IniConfig.Instance.ComPortNumber = CInt(Mid(Me.ComboPort.Text, 4))
            Else
                IniConfig.Instance.ComPortNumber = 1
            End If

            IniConfig.Instance.NomeErrorTag = Me.TextTagError.Text
            IniConfig.Instance.NomeMessageTag = Me.TextTagMessage.Text
            IniConfig.Instance.NomeSMSWatchDogTag = Me.TextTagSMSWatchDog.Text

            ' salvataggio utente e password
            IniConfig.Instance.AuthUser = Me.Text_AuthUser.Text
            IniConfig.Instance.AuthPassword = Me.Text_AuthPassw.Text

            IniConfig.Instance.NomeSignalLevelTag = Me.TextTagSignal.Text

            'aggiornamento email
            IniConfig.Instance.Email = Me.ConvertBoolToInt(Me.CheckEmailEnable.Checked)
            IniConfig.Instance.AbilitaSms = Me.ConvertBoolToInt(Me.CheckSmsEnable.Checked)

            IniConfig.Instance.ServerMail = Me.TextServer.Text
            IniConfig.Instance.NameMittente = Me.TextNomeMittente.Text
            IniConfig.Instance.AddressMittente = Me.TextMittente.Text
            IniConfig.Instance.ObjectMail = Me.TextObject.Text
            IniConfig.Instance.Comment1 = Me.TextOptional1.Text
            IniConfig.Instance.Comment2 = Me.TextOptional2.Text

            'aggiornamento file di log
            IniConfig.Instance.GiorniFileLog = CInt(Me.TextLogHistory.Text)
            IniConfig.Instance.Verbose = Me.ConvertBoolToInt(Me.CheckVerbose.Checked)
            IniConfig.Instance.ComPortRSTEnable = Me.ConvertBoolToInt(Me.CheckRTSEnable.Checked)
            IniConfig.Instance.ComPortDTREnable = Me.ConvertBoolToInt(Me.CheckDTREnable.Checked)
            IniConfig.Instance.Aut_Rich = Me.ConvertBoolToInt(Me.Check_AuthRich.Checked)

            ' Both notify boxes have no empty fallback. CheckAlarmNotificationParameter requires
            ' them to be numeric whenever the messages page changed.
            IniConfig.Instance.NotifyTimeout = CInt(Me.TextNotifyTimeout.Text)
            IniConfig.Instance.NotifyDelay = CInt(Me.TextNotifyDelay.Text)
            ' An empty timeout box stores 0 minutes, and an empty repeat box below stores 5.
            If (Me.TextTimeout.Text <> String.Empty) Then
                IniConfig.Instance.MinutiTimeout = CInt(Me.TextTimeout.Text)
            Else
                IniConfig.Instance.MinutiTimeout = 0
            End If


            IniConfig.Instance.AckParameter = Me.ConvertBoolToInt(Me.CheckAck.Checked)
            IniConfig.Instance.InsertName = Me.ConvertBoolToInt(Me.CheckNome.Checked)
            IniConfig.Instance.EnableSSL = Me.ConvertBoolToInt(Me.Check_EnableSSL.Checked)
            IniConfig.Instance.RepeatSend = Me.ConvertBoolToInt(Me.CheckRipeti.Checked)
            IniConfig.Instance.StopSendCitectAck = Me.ConvertBoolToInt(Me.CheckStopAckCitect.Checked)


            If (Me.TextTimeRepeat.Text <> String.Empty) Then
                IniConfig.Instance.RepeatTime = CInt(Me.TextTimeRepeat.Text)
            Else
                IniConfig.Instance.RepeatTime = 5
            End If

            IniConfig.Instance.UseHierarchy = Me.ConvertBoolToInt(Me.CheckHierarchy.Checked)
            IniConfig.Instance.HierarchyTimeSplit = Me.ConvertBoolToInt(Me.CheckHierarchyTimeSplit.Checked)
            ' This CInt has no fallback, which is why CheckSMSParameter refuses an empty hierarchy
            ' interval.
            IniConfig.Instance.HierarchyInterval = CInt(Me.TextNextLevelTime.Text)

            ' An empty SMTP port box stores 25. A typed port has been range-checked by IsPort when
            ' the e-mail page changed.
            If (Me.TextSmtpPort.Text = String.Empty) Then
                IniConfig.Instance.ServerPort = 25
            Else
                IniConfig.Instance.ServerPort = CInt(Me.TextSmtpPort.Text)
            End If

            IniConfig.Instance.AlarmCategories = Me.ConvertBoolToInt(Me.CheckCategories.Checked)
            IniConfig.Instance.AlarmTagFilter = Me.ConvertBoolToInt(Me.CheckTag.Checked)
            IniConfig.Instance.AlarmNameFilter = Me.ConvertBoolToInt(Me.CheckName.Checked)
            IniConfig.Instance.AlarmAreas = Me.ConvertBoolToInt(Me.CheckArea.Checked)
            IniConfig.Instance.AlarmPaging = Me.ConvertBoolToInt(Me.CheckPaging.Checked)
            IniConfig.Instance.CategoriesList = Me.TextCategories.Text
            IniConfig.Instance.AreasList = Me.TextSceltaArea.Text
            IniConfig.Instance.AlarmTagFilterString = Me.TextSceltaTag.Text
            IniConfig.Instance.AlarmNameFilterString = Me.TextSceltaName.Text

            ' Only a non-empty box is passed to SalvaPass under its key. An empty box keeps just
            ' the plain assignment made earlier.
            If Me.TextPassword.Text <> String.Empty Then
                SalvaPass(Me.TextPassword.Text, "pwd_param")
                IniConfig.Instance.PwdParam = Me.TextPassword.Text
            End If
            If Me.Text_AuthPassw.Text <> String.Empty Then
                SalvaPass(Me.Text_AuthPassw.Text, "AuthPassword")
                IniConfig.Instance.AuthPassword = Me.Text_AuthPassw.Text
            End If

            'aggiornamento file dettagli notifica
            IniConfig.Instance.NotifyAck = If(Me.CheckNotifyAck.Checked, 1, 0)
            ' Stored as 1 or 0 directly, the same values ConvertBoolToInt produces elsewhere.
            IniConfig.Instance.NotifyOff = If(Me.CheckNotifyOff.Checked, 1, 0)
            IniConfig.Instance.NoAlarmsBeforeSMSStart = If(Me.cbIgnoreOldAlarms.Checked, 1, 0)
            IniConfig.Instance.NotifiyAckedAlarms = If(Me.cbCheckNotifyAckedAlarms.Checked, 1, 0)

            ' Each checked detail box 0 to 9 appends the delimiter and its number 1 to 10. For
            ' example, boxes 0 and 3 give delimiter,1,delimiter,4.
            Dim buf As String
            buf = String.Empty
            If Me.CheckBoDettagli0.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(1)
            End If
            If Me.CheckBoDettagli1.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(2)
            End If
            If Me.CheckBoDettagli2.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(3)
            End If
            If Me.CheckBoDettagli3.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(4)
            End If
            If Me.CheckBoDettagli4.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(5)
            End If
            If Me.CheckBoDettagli5.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(6)
            End If
            If Me.CheckBoDettagli6.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(7)
            End If
            If Me.CheckBoDettagli7.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(8)
            End If
            If Me.CheckBoDettagli8.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(9)
            End If
            If Me.CheckBoDettagli9.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(10)
            End If

            ' Every number is prefixed with the delimiter, so the first one is dropped, leaving 1,
            ' delimiter, 4. With no box checked, buf stays empty.
            If Strings.Left(buf, 1) = IniConfig.DetailsListDelimiter Then
                buf = Strings.Right(buf, Len(buf) - 1)
            End If

            IniConfig.Instance.DetailsList = Utilities.PulisciStringa(buf)

            IniConfig.Instance.FilePathAttach = Me.TextAttach.Text
            ' An empty maximum size box stores 1024.
            If (Me.TextMaxDim.Text <> String.Empty) Then
                IniConfig.Instance.FileMaxDim = CInt(Me.TextMaxDim.Text)
            Else
                IniConfig.Instance.FileMaxDim = 1024
            End If
            'aggiornamento lingua
            If Mid(Me.ComboLanguage.Text.ToLower, 1, 2) <> IniConfig.Instance.Language Then
                ' Every language is stored as the lowercase first two letters, so "English"
                ' becomes "en" and "Italiano" "it".
                IniConfig.Instance.Language = Mid(Me.ComboLanguage.Text.ToLower, 1, 2)

                'cambiamento della lingua
                Me.SetLanguage()
                ' Listeners are told after SetLanguage has run. SetTextBoxLanguage then restores
                ' the redundancy check box text.
                RaiseEvent LanguageChanged()
                Me.SetTextBoxLanguage()
            End If

            'aggiornamento file di configurazione
            IniConfig.Instance.ScriviFileIni()

            ' From API version 7 the queued cluster changes are stored. Older versions store the
            ' single cluster shown on this page.
            If SMSServer.CtApiVersion >= 7 Then
                ' Queued changes are applied in this order: edits, then additions, then deletions.
                If Me.clustersToModify.Count > 0 Then
                    Me.ModifyClusters()
                End If

                If Me.clustersToAdd.Count > 0 Then

                    For Each addedCluster As Cluster In Me.clustersToAdd
                        ClusterCollection.Instance.UpdateCluster(addedCluster.ID, addedCluster.Name, addedCluster.RedundancyEnabled, addedCluster.ConnectToActiveServer, addedCluster.SendOnlyFromActiveServer, addedCluster.PrimaryServer, addedCluster.StandByServer)
                    Next
                    ' AddClusters inserts the rows and registers each cluster under the ID the
                    ' table assigned.
                    Me.AddClusters()
                End If

                If Me.clustersToRemove.Count > 0 Then

                    ' Each cluster leaves ClusterCollection first, and then RemoveClusters deletes
                    ' the rows.
                    For Each removedCluster As Cluster In Me.clustersToRemove
                        ClusterCollection.Instance.RemoveCluster(removedCluster.ID)
                    Next
                    Me.RemoveClusters()
                End If

                ' The queues are emptied so a second Apply does not repeat the same inserts,
                ' updates or deletes.
                Me.clustersToModify = New Collection()
                Me.clustersToAdd = New Collection()
                Me.clustersToRemove = New Collection()
            Else
                Dim connectionString As String = String.Empty

                ' Each server is built from its address boxes, user and password.
                Dim server1 As Server = Me.ServerFromControls(True)
                Dim server2 As Server = Me.ServerFromControls(False)

                ' With an existing cluster, its row is updated; with none, a cluster named
                ' "default" is inserted.
                Dim firstCluster As Cluster = ClusterCollection.Instance.GetFirstCluster
                If (firstCluster IsNot Nothing) Then
                    ' A new Cluster keeps the stored name and ID, but takes its flags and servers
                    ' from the controls.
                    firstCluster = New Cluster(firstCluster.Name, ClusterCollection.Instance.GetFirstCluster.ID)

                    firstCluster.RedundancyEnabled = Me.CheckEnableRedundancy.Checked
                    firstCluster.SendOnlyFromActiveServer = Me.CheckSendOnlyFromActive.Checked
                    firstCluster.ConnectToActiveServer = Me.CheckEnableSwitchBack.Checked
                    server1 = Me.ServerFromControls(True)
                    firstCluster.SetServer(server1, True)

                    ' The standby server is set only when redundancy is checked; otherwise the
                    ' cluster has none, and its standby columns are written as NULL.
                    If Me.CheckEnableRedundancy.Checked Then
                        server2 = Me.ServerFromControls(False)
                        firstCluster.SetServer(server2, False)
                    End If

                    ' UpdateCluster returns 0 once the row is written. Only then is the in-memory
                    ' first cluster updated too.
                    If Me.UpdateCluster(firstCluster) = 0 Then
                        ClusterCollection.Instance.UpdateCluster(ClusterCollection.Instance.GetFirstCluster.ID, firstCluster.Name, ConvertBoolToInt(Me.CheckEnableRedundancy.Checked), ConvertBoolToInt(Me.CheckEnableSwitchBack.Checked), firstCluster.SendOnlyFromActiveServer, firstCluster.PrimaryServer, firstCluster.StandByServer)
                    Else
                        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("ErrorWhileUpdatingDB"))
                        ' Returning here skips the reset below, so the form stays in modify mode
                        ' and Apply can be pressed again.
                        Return
                    End If

                Else
                    ' A cluster with ID "1" is built when ClusterCollection has none.
                    firstCluster = New Cluster("default", "1")
                    firstCluster.RedundancyEnabled = Me.CheckEnableRedundancy.Checked
                    firstCluster.SendOnlyFromActiveServer = Me.CheckSendOnlyFromActive.Checked
                    firstCluster.ConnectToActiveServer = Me.CheckEnableSwitchBack.Checked
                    server1 = Me.ServerFromControls(True)
                    firstCluster.SetServer(server1, True)
                    If Me.CheckEnableRedundancy.Checked Then
                        server2 = Me.ServerFromControls(False)
                        firstCluster.SetServer(server2, False)
                    End If

                    ' No newID is asked for, so the in-memory cluster keeps the ID it was built
                    ' with.
                    If Me.InsertCluster(firstCluster) = 0 Then
                        ClusterCollection.Instance.AddCluster(firstCluster)
                    Else
                        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("ErrorWhileUpdatingDB"))
                        Return
                    End If
                End If
            End If

            ' On success, editing is closed: the inputs are disabled, Apply and Discard turn off,
            ' and the cluster buttons turn on.
            Me.modifyMode = False
            Me.ModifierEnabled(False)
            tsbApply.Enabled = False
            tsbDiscard.Enabled = False
            ButtonAdd.Enabled = True
            ButtonEdit.Enabled = True
            ButtonRemove.Enabled = True

            ' OnApply receives the flags before they are cleared, so listeners can see which pages
            ' changed.
            RaiseEvent OnApply(Me, Me.modified)
            Me.modified = PageModified.None

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the pages for changes, after the settings password when one is set.
    ''' </summary>
    Private Sub tsbModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbModify.Click
        ' The prompt appears only when the password is enabled and one is set. A KO outcome leaves
        ' the form read-only.
        If IniConfig.Instance.EnablePassword = 1 And IniConfig.Instance.PwdParam <> String.Empty Then
            Dim frmInsertPwd As New frmInsertPassword()
            frmInsertPwd.ShowDialog()
            If frmInsertPwd.outcome = frmInsertPassword.OutcomeResult.KO Then Exit Sub
        End If
        Me.modifyMode = True
        Me.ModifierEnabled(True)
    End Sub

    ''' <summary>
    ''' Drops the changes: the pending clusters are forgotten and the pages show the settings
    ''' again.
    ''' </summary>
    Private Sub tsbDiscard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDiscard.Click
        ' Clearing the flags and the three queues means nothing edited since the last Apply is
        ' stored later.
        Me.modifyMode = False
        Me.modified = PageModified.None
        Me.clustersToModify = New Collection()
        Me.clustersToAdd = New Collection()
        Me.clustersToRemove = New Collection()
        ' The load handler runs again to refill the controls.
        Me.frmParameter_Load(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The new language's resources reset the texts of the form's labels and check boxes. The
    ''' boxes keep what was typed, which Apply has still to store (the alarm servers), and the
    ''' redundancy check box takes back the text the load gives it.
    ''' </summary>
    Private Sub SetTextBoxLanguage()
        ' The text follows the check state, because the language resources just reset it.
        Me.CheckEnableRedundancy.Text = If(Me.CheckEnableRedundancy.Checked, "Enable Multiple Nodes", "Enable Single Node")
    End Sub

    ''' <summary>
    ''' Program and serial port pages: the two passwords must agree and the log days must be a
    ''' number.
    ''' </summary>
    Private Function CheckInsertedParameter() As Boolean
        ' The two password boxes are compared only when the password is enabled, so a cleared
        ' check box skips the match.
        If Me.CheckPassword.Checked AndAlso Me.TextPassword.Text <> Me.TextPassword2.Text Then Return Me.Refuse("msgPasswordMismatch", Me.TextPassword2)
        ' The log days must be numeric, because Apply converts them with CInt and has no fallback.
        If Not IsNumeric(Me.TextLogHistory.Text) Then Return Me.Refuse("msgNumberInvalid", Me.TextLogHistory)
        Return True
    End Function

    ''' <summary>
    ''' The e-mail page needs a server only when e-mail is enabled. The port and maximum size may be
    ''' empty, since Apply gives them 25 and 1024.
    ''' </summary>
    Private Function CheckEmailParameter() As Boolean
        ' Trim makes a server box holding only spaces count as empty.
        If Me.CheckEmailEnable.Checked AndAlso Trim(Me.TextServer.Text) = String.Empty Then Return Me.Refuse("MsgServerMailError", Me.TextServer)
        If Me.TextSmtpPort.Text <> String.Empty AndAlso Not Me.IsPort(Me.TextSmtpPort.Text) Then Return Me.Refuse("str238", Me.TextSmtpPort)
        If Me.TextMaxDim.Text <> String.Empty AndAlso Not IsNumeric(Me.TextMaxDim.Text) Then Return Me.Refuse("msgNumberInvalid", Me.TextMaxDim)
        Return True
    End Function

    ''' <summary>
    ''' The SMS timeout and repeat time may be empty, because Apply then stores 0 and 5. Typed text
    ''' must be numeric: "abc" is refused, and "" passes for these two.
    ''' </summary>
    Private Function CheckSMSParameter() As Boolean
        ' The hierarchy interval is read with CInt and no fallback, so it may not be empty.
        For Each box As TextBox In New TextBox() {Me.TextTimeout, Me.TextTimeRepeat, Me.TextNextLevelTime}
            ' Or evaluates both sides, which is harmless here because neither side has an effect.
            If (box.Text <> String.Empty Or box Is Me.TextNextLevelTime) AndAlso Not IsNumeric(box.Text) Then Return Me.Refuse("msgNumberInvalid", box)
        Next
        Return True
    End Function

    ''' <summary>
    ''' The modem redundancy address and port are checked only while redundancy is enabled.
    ''' </summary>
    Private Function CheckGsmParameter() As Boolean
        If Not Me.CheckModemRedundancy.Checked Then Return True
        ' An address that PulisciIndirizzoIP turns into an empty string is refused.
        If Me.PulisciIndirizzoIP(Me.TextModemRedundancyIP.Text) = String.Empty Then Return Me.Refuse("msgPrimIpCheck", Me.TextModemRedundancyIP)
        If Not Me.IsPort(Me.TextModemRedundancyPort.Text) Then Return Me.Refuse("msgPortInvalid", Me.TextModemRedundancyPort)
        Return True
    End Function

    ''' <summary>
    ''' Both notify boxes must be numeric because Apply converts them with CInt. The category list
    ''' must also pass IsCategoriesContentValid.
    ''' </summary>
    Private Function CheckAlarmNotificationParameter() As Boolean
        For Each box As TextBox In New TextBox() {Me.TextNotifyTimeout, Me.TextNotifyDelay}
            If Not IsNumeric(box.Text) Then Return Me.Refuse("msgNumberInvalid", box)
        Next
        If Not Me.IsCategoriesContentValid(Me.TextCategories.Text) Then Return Me.Refuse("msgInvalidSymbol", Me.TextCategories)
        Return True
    End Function

    ''' <summary>
    ''' Before API version 7 the one cluster's servers are typed on this page; from version 7 on
    ''' frmEditCluster checks each cluster.
    ''' </summary>
    Private Function CheckServerParameter() As Boolean
        ' From version 7, this page's address boxes are not stored, so there is nothing to check
        ' here.
        If SMSServer.CtApiVersion >= 7 Then Return True
        ' The primary server is checked first. The standby server is checked only while redundancy
        ' is enabled; otherwise Exit For ends the loop.
        For Each primary As Boolean In New Boolean() {True, False}
            If Not primary And Not Me.CheckEnableRedundancy.Checked Then Exit For
            ' Items 0 to 3 are the address part boxes, item 4 is the user and item 5 is the
            ' password, for the server being checked.
            Dim box() As TextBox = If(primary, New TextBox() {Me.IPPrimary1, Me.IPPrimary2, Me.IPPrimary3, Me.IPPrimary4, Me.txtPrimaryUsername, Me.txtPrimaryPassword}, New TextBox() {Me.IPStandby1, Me.IPStandby2, Me.IPStandby3, Me.IPStandby4, Me.txtStandbyUsername, Me.txtStandbyPassword})
            For i As Integer = 0 To 3
                ' An address part passes when the matching local check box is ticked or
                ' IsOnlyNumberValidate accepts it. The standby server uses the same message key.
                If Not (If(primary, Me.CheckPrimaryLocal, Me.CheckStandbyLocal).Checked Or Me.IsOnlyNumberValidate(box(i).Text)) Then Return Me.Refuse("msgPrimIpCheck", box(i))
            Next
            ' The user and the password must both be filled. Focus goes to the user box even when
            ' only the password is missing.
            If box(4).Text = String.Empty Or box(5).Text = String.Empty Then Return Me.Refuse("msgPrimaryAuth", box(4))
        Next
        Return True
    End Function

    ''' <summary>
    ''' Shows the message of a failed check and returns False, so nothing is stored.
    ''' </summary>
    Private Function Refuse(ByVal messageKey As String, ByVal field As Control) As Boolean
        ' The message text and the warning caption come from the resources of the current
        ' language.
        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString(messageKey), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("CAPTION_WARNING"))
        ' Focus moves to the refused field so it can be corrected at once.
        field.Focus()
        Return False
    End Function

    Private Function IsPort(ByVal text As String) As Boolean
        ' AndAlso stops before CInt on non-numeric text. For example, "80" passes, while "0" and
        ' "70000" fall outside 1 to 65535.
        Return IsNumeric(text) AndAlso CInt(text) >= 1 AndAlso CInt(text) <= 65535
    End Function

    ''' <summary>
    ''' The primary or standby server of the single cluster shown before API version 7.
    ''' </summary>
    Private Function ServerFromControls(ByVal primary As Boolean) As Server
        If primary Then
            Return New Server(If(Me.CheckPrimaryLocal.Checked, "LOCAL_ADDRESS", Me.IPPrimary1.Text & "." & Me.IPPrimary2.Text & "." & Me.IPPrimary3.Text & "." & Me.IPPrimary4.Text), Me.txtPrimaryUsername.Text, Me.txtPrimaryPassword.Text)
        End If
        Return New Server(If(Me.CheckStandbyLocal.Checked, "LOCAL_ADDRESS", Me.IPStandby1.Text & "." & Me.IPStandby2.Text & "." & Me.IPStandby3.Text & "." & Me.IPStandby4.Text), Me.txtStandbyUsername.Text, Me.txtStandbyPassword.Text)
    End Function

#End Region

#Region " Alarm servers "

    ''' <summary>
    ''' Adds the cluster's values of table Server in this order: Nome, ConnectionType,
    ''' RedundancyEnabled, SendFromActiveClusterOnly, then address, user and encrypted password of
    ''' the primary and of the standby server (NULL without one).
    ''' </summary>
    Private Sub AddClusterParameters(ByVal command As OleDb.OleDbCommand, ByVal objCluster As Cluster)
        ' With OleDb, the ? placeholders bind by position, not by name, so this order must match
        ' the column order in both SQL texts.
        Dim standBy As Server = objCluster.StandByServer
        command.Parameters.AddWithValue("Nome", objCluster.Name)
        command.Parameters.AddWithValue("ConnectionType", objCluster.ConnectToActiveServer)
        command.Parameters.AddWithValue("RedundancyEnabled", objCluster.RedundancyEnabled)
        command.Parameters.AddWithValue("SendFromActiveClusterOnly", objCluster.SendOnlyFromActiveServer)
        command.Parameters.AddWithValue("PS_Nome", objCluster.PrimaryServer.IPAddress)
        command.Parameters.AddWithValue("PS_HostName", objCluster.PrimaryServer.User)
        command.Parameters.AddWithValue("PS_Data_IPEndPoint", Cripto.CryptDES(objCluster.PrimaryServer.Password))
        ' A cluster without a standby server writes DBNull to its three standby columns. CObj lets
        ' both branches of If share the Object type.
        command.Parameters.AddWithValue("SS_Nome", If(standBy Is Nothing, DBNull.Value, CObj(standBy.IPAddress)))
        command.Parameters.AddWithValue("SS_HostName", If(standBy Is Nothing, DBNull.Value, CObj(standBy.User)))
        command.Parameters.AddWithValue("SS_Data_IPEndPoint", If(standBy Is Nothing, DBNull.Value, CObj(Cripto.CryptDES(standBy.Password))))
    End Sub

    ''' <summary>
    ''' Returns 0 when the row was written and -1 on a database error, which is logged.
    ''' </summary>
    Private Function UpdateCluster(ByVal objCluster As Cluster) As Integer
        Try
            ' The Using block closes the connection on both success and error.
            Using connection As New OleDb.OleDbConnection(IniConfig.Instance.ConnectionRubrica)
                connection.Open()
                Dim command As OleDb.OleDbCommand = connection.CreateCommand()
                command.CommandText = "UPDATE Server SET Nome = ?, ConnectionType = ?, RedundancyEnabled = ?, SendFromActiveClusterOnly = ?, PS_Nome = ?, PS_HostName = ?, PS_Data_IPEndPoint = ?, SS_Nome = ?, SS_HostName = ?, SS_Data_IPEndPoint = ? WHERE ID = ?"
                Me.AddClusterParameters(command, objCluster)
                ' The ID goes last to fill the placeholder of WHERE ID = ?. CInt converts the
                ' string ID for the integer comparison.
                command.Parameters.AddWithValue("ID", CInt(objCluster.ID))
                command.ExecuteNonQuery()
            End Using
            Return 0
        Catch ex As Exception
            WriteToLogFile(ex)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Inserts the cluster as a new row and gives back the ID the table assigned to it; returns
    ''' 0 or, on a database error, -1.
    ''' </summary>
    Private Function InsertCluster(ByVal objCluster As Cluster, Optional ByRef newID As String = Nothing) As Integer
        Try
            Using connection As New OleDb.OleDbConnection(IniConfig.Instance.ConnectionRubrica)
                connection.Open()
                Dim command As OleDb.OleDbCommand = connection.CreateCommand()
                ' The eleventh placeholder receives Virtuale, which is True for every row inserted
                ' here.
                command.CommandText = "INSERT INTO Server (Nome, ConnectionType, RedundancyEnabled, SendFromActiveClusterOnly, PS_Nome, PS_HostName, PS_Data_IPEndPoint, SS_Nome, SS_HostName, SS_Data_IPEndPoint, Virtuale) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                Me.AddClusterParameters(command, objCluster)
                command.Parameters.AddWithValue("Virtuale", True)
                command.ExecuteNonQuery()
                command = connection.CreateCommand()
                ' SELECT @@IDENTITY runs on the same open connection, since it reports the last
                ' identity that connection generated.
                command.CommandText = "SELECT @@IDENTITY"
                ' newID is set only after both statements succeed. On an error it stays as the
                ' caller passed it.
                newID = CStr(command.ExecuteScalar())
            End Using
            Return 0
        Catch ex As Exception
            WriteToLogFile(ex)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Each edited cluster is written to its row first. ClusterCollection changes only when that
    ''' write returned 0, so a failed row leaves the in-memory cluster as before.
    ''' </summary>
    Private Sub ModifyClusters()
        For Each objCluster As Cluster In Me.clustersToModify
            If Me.UpdateCluster(objCluster) = 0 Then
                ClusterCollection.Instance.UpdateCluster(objCluster.ID, objCluster.Name, objCluster.RedundancyEnabled, objCluster.ConnectToActiveServer, objCluster.SendOnlyFromActiveServer, objCluster.PrimaryServer, objCluster.StandByServer)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stores the clusters added on this page. Each goes into ClusterCollection under the ID the
    ''' table gave it, and its list item takes that ID.
    ''' </summary>
    Private Sub AddClusters()
        For Each objCluster As Cluster In Me.clustersToAdd
            Dim newID As String = Nothing
            If Me.InsertCluster(objCluster, newID) = 0 Then
                ' A new Cluster is built because the ID is given through the constructor; it
                ' receives the table ID in place of the pending negative one.
                Dim stored As New Cluster(objCluster.Name, newID)
                stored.RedundancyEnabled = objCluster.RedundancyEnabled
                stored.ConnectToActiveServer = objCluster.ConnectToActiveServer
                stored.SendOnlyFromActiveServer = objCluster.SendOnlyFromActiveServer
                stored.SetServer(objCluster.PrimaryServer, True)
                stored.SetServer(objCluster.StandByServer, False)
                ClusterCollection.Instance.AddCluster(stored)
                ' The list item was added under the pending ID as its key, so it is found by that
                ' ID. Its name and image key are then renamed to the table ID.
                Dim item As ListViewItem = Me.ListViewClusters.Items(objCluster.ID)
                If item IsNot Nothing Then item.Name = newID : item.ImageKey = newID
            End If
        Next
    End Sub

    ''' <summary>
    ''' All rows are deleted on one connection. The first failure is logged and ends the loop, so
    ''' any later rows remain.
    ''' </summary>
    Private Sub RemoveClusters()
        Try
            Using connection As New OleDb.OleDbConnection(IniConfig.Instance.ConnectionRubrica)
                connection.Open()
                For Each objCluster As Cluster In Me.clustersToRemove
                    Dim command As OleDb.OleDbCommand = connection.CreateCommand()
                    command.CommandText = "DELETE FROM Server WHERE ID = ?"
                    command.Parameters.AddWithValue("ID", CInt(objCluster.ID))
                    command.ExecuteNonQuery()
                Next
            End Using
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The listed cluster with that ID: one added or edited on this page and not yet stored, else
    ''' the one ClusterCollection holds.
    ''' </summary>
    Private Function ListedCluster(ByVal strID As String) As Cluster
        ' Pending additions are searched first, then pending edits, so an edited cluster shows its
        ' latest values before being stored.
        If Me.clustersToAdd.Contains(strID) Then Return CType(Me.clustersToAdd(strID), Cluster)
        If Me.clustersToModify.Contains(strID) Then Return CType(Me.clustersToModify(strID), Cluster)
        Return ClusterCollection.Instance.GetClusterByID(strID)
    End Function

    ''' <summary>
    ''' The standby server is built only when redundancy is checked. Unlike this page, the edit form
    ''' has no local address option here.
    ''' </summary>
    Private Function ClusterFromEdit(ByVal frmEdit As frmEditCluster, ByVal strID As String) As Cluster
        Dim objCluster As New Cluster(frmEdit.TextBoxClusterName.Text, strID)
        objCluster.RedundancyEnabled = frmEdit.CheckEnableRedundancy.Checked
        objCluster.ConnectToActiveServer = frmEdit.CheckEnableSwitchBack.Checked
        objCluster.SendOnlyFromActiveServer = frmEdit.CheckSendOnlyFromActive.Checked
        objCluster.SetServer(New Server(frmEdit.IPPrimary1.Text & "." & frmEdit.IPPrimary2.Text & "." & frmEdit.IPPrimary3.Text & "." & frmEdit.IPPrimary4.Text, frmEdit.txtPrimaryUsername.Text, frmEdit.txtPrimaryPassword.Text), True)
        If objCluster.RedundancyEnabled Then
            objCluster.SetServer(New Server(frmEdit.IPStandby1.Text & "." & frmEdit.IPStandby2.Text & "." & frmEdit.IPStandby3.Text & "." & frmEdit.IPStandby4.Text, frmEdit.txtStandbyUsername.Text, frmEdit.txtStandbyPassword.Text), False)
        End If
        Return objCluster
    End Function

    Private Sub ButtonAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAdd.Click
        Dim frmEdit As New frmEditCluster
        ' frmEditCluster asks its Tag, late bound, whether a name in use may be taken again.
        frmEdit.Tag = Me
        ' ShowDialog blocks until the edit form closes. Only a Success result queues a cluster.
        frmEdit.ShowDialog()
        If frmEdit.FormResult = frmEditCluster.StoreResult.Success Then
            ' Clusters not yet stored get negative IDs: -1, -2, ...
            Dim objCluster As Cluster = Me.ClusterFromEdit(frmEdit, CStr(-1 - Me.clustersToAdd.Count))
            ' The ID is the collection key and, just below, the list item's key and image key.
            ' ListedCluster and the edit and remove buttons find the cluster through it.
            Me.clustersToAdd.Add(objCluster, objCluster.ID)
            Me.ListViewClusters.Items.Add(objCluster.ID, objCluster.Name, objCluster.ID)
            Me.SetPageModified(PageModified.AlarmServer)
        End If
    End Sub

    Private Sub ButtonEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonEdit.Click
        ' Without a selection there is nothing to edit; only the first selected item is used.
        If Me.ListViewClusters.SelectedItems.Count = 0 Then Exit Sub
        Dim item As ListViewItem = Me.ListViewClusters.SelectedItems(0)
        ' The form is filled from the pending version when there is one, so a second edit starts
        ' from the first.
        Dim objCluster As Cluster = Me.ListedCluster(item.Name)
        Dim frmEdit As New frmEditCluster
        frmEdit.Tag = Me
        frmEdit.EditMode = True
        frmEdit.objCurrentCluster = objCluster
        frmEdit.TextBoxClusterName.Text = objCluster.Name
        ' Redundancy first: clearing it also clears the two options below.
        frmEdit.CheckEnableRedundancy.Checked = objCluster.RedundancyEnabled
        frmEdit.CheckEnableSwitchBack.Checked = objCluster.ConnectToActiveServer
        frmEdit.CheckSendOnlyFromActive.Checked = objCluster.SendOnlyFromActiveServer
        ' The number passed to fillIpAddress picks the address boxes to fill: 1 for the primary
        ' server, 2 for the standby server.
        frmEdit.fillIpAddress(objCluster.PrimaryServer.IPAddress, 1)
        frmEdit.txtPrimaryUsername.Text = objCluster.PrimaryServer.User
        frmEdit.txtPrimaryPassword.Text = objCluster.PrimaryServer.Password
        If objCluster.StandByServer IsNot Nothing Then
            frmEdit.fillIpAddress(objCluster.StandByServer.IPAddress, 2)
            frmEdit.txtStandbyUsername.Text = objCluster.StandByServer.User
            frmEdit.txtStandbyPassword.Text = objCluster.StandByServer.Password
        End If
        frmEdit.ShowDialog()
        If frmEdit.FormResult = frmEditCluster.StoreResult.Success Then
            Dim edited As Cluster = Me.ClusterFromEdit(frmEdit, objCluster.ID)
            ' A negative ID means the cluster was never stored, so it stays queued for insertion.
            ' For example, "-2" goes to clustersToAdd and "5" to clustersToModify.
            Dim pending As Collection = If(CInt(edited.ID) < 0, Me.clustersToAdd, Me.clustersToModify)
            ' The old entry is removed first because Collection.Add fails on a key already in use.
            If pending.Contains(edited.ID) Then pending.Remove(edited.ID)
            pending.Add(edited, edited.ID)
            ' Only the shown name changes; the item keeps its key, so later lookups still find the
            ' cluster.
            item.Text = edited.Name
            Me.SetPageModified(PageModified.AlarmServer)
        End If
    End Sub

    Private Sub ButtonRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonRemove.Click
        If Me.ListViewClusters.SelectedItems.Count = 0 Then Exit Sub
        Dim item As ListViewItem = Me.ListViewClusters.SelectedItems(0)
        ' Any pending edit is dropped, since the cluster is leaving.
        If Me.clustersToModify.Contains(item.Name) Then Me.clustersToModify.Remove(item.Name)
        ' A cluster never stored only needs dropping from the queue. A stored one is queued under
        ' its ID so Apply deletes its row.
        If Me.clustersToAdd.Contains(item.Name) Then
            Me.clustersToAdd.Remove(item.Name)
        Else
            Me.clustersToRemove.Add(Me.ListedCluster(item.Name), item.Name)
        End If
        ' Removing the item stops the same cluster from being queued for deletion twice.
        item.Remove()
        Me.SetPageModified(PageModified.AlarmServer)
    End Sub

    ''' <summary>
    ''' frmEditCluster lets a new cluster take the name of one that is removed on this page.
    ''' </summary>
    Public Function AddClusterNames(ByVal strClusterName As String) As Boolean
        Return Me.WasRemoved(strClusterName)
    End Function

#End Region

#End Region

#End Region

End Class
