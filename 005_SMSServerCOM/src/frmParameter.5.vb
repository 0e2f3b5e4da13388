Imports System.IO
Imports System.Net.Sockets
Imports System.Runtime.Remoting.Lifetime

Imports Utility


Partial Public Class frmParameter
    Inherits System.Windows.Forms.Form


#Region " Generic "

#Region " Attributes "

    Private modified As PageModified
    Private clustersToAdd As Collection
    Private clustersToRemove As Collection
    Private clustersToModify As Collection

#End Region

#Region " Events "

#End Region

#Region " Methods "

#Region " Subs "


    ''' <summary>
    ''' Each changed page is validated before anything is stored, and the first failed check
    ''' returns. The Modem and General pages share one check.
    ''' </summary>
    Private Sub btn_applica_Click1(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' modified is a set of bit flags. A nonzero And result counts as True, so one test per
            ' page is enough.
            If (Me.modified And PageModified.Modem) Then
                If (Not Me.CheckInsertedParameter()) Then
                    Return
                End If
            End If

            If (Me.modified And PageModified.General) Then
                If (Not Me.CheckInsertedParameter()) Then
                    Return
                End If
            End If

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

            If (Me.modified And PageModified.AlarmNotification) Then
                If (Not Me.CheckAlarmNotificationParameter()) Then
                    Return
                End If
            End If

            If (Me.modified And PageModified.Server) Then
                If (Not Me.CheckServerParameter()) Then
                    Return
                End If
            End If

            If (Me.modified And PageModified.Gsm) Then
                If (Not Me.CheckGsmParameter()) Then
                    Return
                End If
            End If

            IniConfig.Instance.EnablePassword = Me.CheckBoxToInteger(Me.chk_enable.Checked)
            IniConfig.Instance.PwdParam = Me.txt_password.Text
            IniConfig.Instance.PINCODE = Me.txt_pincode.Text
            IniConfig.Instance.ModemRedundancyEnabled = Me.CheckBoxToInteger(Me.chkModemRedundancy.Checked)
            IniConfig.Instance.ModemRedundancyIP = Me.txtModemIP.Text
            IniConfig.Instance.ModemRedundancyPort = Me.txtModemPort.Text

            'aggiornamento porta seriale
            IniConfig.Instance.ComPortDataBits = CInt(Me.cmb_data_bits.Text)
            IniConfig.Instance.ComPortStopBits = CInt(Me.cmb_stop_bits.Text)
            IniConfig.Instance.ComPortParity = Me.cmb_parity.SelectedIndex

            ' CInt throws on empty or non-numeric text, which ends the apply in the Catch block.
            IniConfig.Instance.ComPortBaudRate = CInt(Me.cmb_baud_rate.Text)
            IniConfig.Instance.ComPortHandshaking = Me.cmb_handshaking.SelectedIndex
            If Me.cmb_com_port_name.Text <> String.Empty Then
                ' Mid from the 4th character drops the port prefix, so "COM3" gives 3 and "COM12"
                ' gives 12. An empty combo falls back to port 1.
                IniConfig.Instance.ComPortNumber = CInt(Mid(Me.cmb_com_port_name.Text, 4))
            Else
                IniConfig.Instance.ComPortNumber = 1
            End If

            IniConfig.Instance.NomeErrorTag = Me.txt_errorTag.Text
            IniConfig.Instance.NomeMessageTag = Me.txt_messageTag.Text
            IniConfig.Instance.NomeSMSWatchDogTag = Me.txt_WatchdogTag.Text

            ' salvataggio utente e password
            IniConfig.Instance.AuthUser = Me.txt_usr.Text
            IniConfig.Instance.AuthPassword = Me.txt_authpass.Text

            IniConfig.Instance.NomeSignalLevelTag = Me.txt_SLTag.Text

            'aggiornamento email
            IniConfig.Instance.Email = Me.CheckBoxToInteger(Me.checkBox_email.Checked)
            IniConfig.Instance.AbilitaSms = Me.CheckBoxToInteger(Me.checkBox_sms.Checked)

            IniConfig.Instance.ServerMail = Me.textBox_mailserver.Text
            IniConfig.Instance.NameMittente = Me.textBox_name.Text
            IniConfig.Instance.AddressMittente = Me.textBox_address.Text
            IniConfig.Instance.ObjectMail = Me.textBox_object.Text
            IniConfig.Instance.Comment1 = Me.textBox_comment1.Text
            IniConfig.Instance.Comment2 = Me.textBox_comment2.Text

            'aggiornamento file di log
            IniConfig.Instance.GiorniFileLog = CInt(Me.txt_giorni.Text)
            IniConfig.Instance.Verbose = Me.CheckBoxToInteger(Me.chk_verbose.Checked)
            IniConfig.Instance.ComPortRSTEnable = Me.CheckBoxToInteger(Me.chk_rts_enable.Checked)
            IniConfig.Instance.ComPortDTREnable = Me.CheckBoxToInteger(Me.chk_dtr_enable.Checked)
            IniConfig.Instance.Aut_Rich = Me.CheckBoxToInteger(Me.chk_rich.Checked)

            ' These two fields have no empty-text guard, unlike MinutiTimeout below, which falls
            ' back to 0.
            IniConfig.Instance.NotifyTimeout = CInt(Me.cbo_minuti.Text)
            IniConfig.Instance.NotifyDelay = CInt(Me.TextBoxDelay.Text)
            If (Me.TextBoxMinTimeout.Text <> String.Empty) Then
                IniConfig.Instance.MinutiTimeout = CInt(Me.TextBoxMinTimeout.Text)
            Else
                IniConfig.Instance.MinutiTimeout = 0
            End If


            IniConfig.Instance.AckParameter = Me.CheckBoxToInteger(Me.chkConfermaDopoInvio.Checked)
            IniConfig.Instance.InsertName = Me.CheckBoxToInteger(Me.CheckBoxInsertName.Checked)
            IniConfig.Instance.EnableSSL = Me.CheckBoxToInteger(Me.chk_enableSSL.Checked)
            IniConfig.Instance.RepeatSend = Me.CheckBoxToInteger(Me.chk_InviaRipetuto.Checked)
            IniConfig.Instance.StopSendCitectAck = Me.CheckBoxToInteger(Me.chk_SendBitAck.Checked)


            If (Me.ComboRepeat.Text <> String.Empty) Then
                IniConfig.Instance.RepeatTime = CInt(Me.ComboRepeat.Text)
            Else
                ' An empty repeat time falls back to 5.
                IniConfig.Instance.RepeatTime = 5
            End If

            IniConfig.Instance.UseHierarchy = Me.CheckBoxToInteger(Me.chk_UseHierarchy.Checked)
            IniConfig.Instance.HierarchyTimeSplit = Me.CheckBoxToInteger(Me.chk_HierarchyTimeSplit.Checked)
            IniConfig.Instance.HierarchyInterval = CInt(Me.cbo_HierarchyDelay.Text)

            If (Me.TextBoxServerPort.Text = String.Empty) Then
                ' An empty port falls back to 25, the standard SMTP port.
                IniConfig.Instance.ServerPort = 25
            Else
                IniConfig.Instance.ServerPort = CInt(Me.TextBoxServerPort.Text)
            End If

            IniConfig.Instance.AlarmCategories = Me.CheckBoxToInteger(Me.sel_categories.Checked)
            IniConfig.Instance.AlarmTagFilter = Me.CheckBoxToInteger(Me.CheckBoxTagNameFilter.Checked)
            IniConfig.Instance.AlarmNameFilter = Me.CheckBoxToInteger(Me.CheckBoxAlarmNameFilter.Checked)
            IniConfig.Instance.AlarmAreas = Me.CheckBoxToInteger(Me.sel_areas.Checked)
            IniConfig.Instance.AlarmPaging = Me.CheckBoxToInteger(Me.CheckBoxAlarmPaging.Checked)
            IniConfig.Instance.CategoriesList = Me.cmb_categories.Text
            IniConfig.Instance.AreasList = Me.cmb_areas.Text
            IniConfig.Instance.AlarmTagFilterString = Me.TagNameTextBox.Text
            IniConfig.Instance.AlarmNameFilterString = Me.NameTextBox.Text

            ' SalvaPass is skipped for an empty field. The ini value was already assigned above
            ' either way.
            If Me.txt_password.Text <> String.Empty Then
                SalvaPass(Me.txt_password.Text, "Password1")
                IniConfig.Instance.PwdParam = Me.txt_password.Text
            End If
            If Me.txt_authpass.Text <> String.Empty Then
                SalvaPass(Me.txt_authpass.Text, "Password2")
                IniConfig.Instance.AuthPassword = Me.txt_authpass.Text
            End If

            'aggiornamento file dettagli notifica
            IniConfig.Instance.NotifyAck = If(Me.CheckBoxNotifyAck.Checked, 1, 0)
            ' Stored as 1 or 0 directly, the same values CheckBoxToInteger produces elsewhere.
            IniConfig.Instance.NotifyOff = If(Me.cbx_NotifyOff.Checked, 1, 0)
            IniConfig.Instance.NoAlarmsBeforeSMSStart = If(Me.chkNoAlarmsBeforeStartup.Checked, 1, 0)
            IniConfig.Instance.NotifiyAckedAlarms = If(Me.NotifyAckedAlarmsChbx.Checked, 1, 0)

            ' Each checked detail level is appended after a delimiter. For example, levels 1, 3
            ' and 10 give delimiter,1,delimiter,3,delimiter,10 before the first character is
            ' trimmed.
            Dim buf As String
            buf = String.Empty
            If Me.CheckBox_areaL1.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(1)
            End If
            If Me.CheckBox_areaL2.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(2)
            End If
            If Me.CheckBox_areaL3.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(3)
            End If
            If Me.CheckBox_areaL4.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(4)
            End If
            If Me.CheckBox_areaL5.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(5)
            End If
            If Me.CheckBox_areaL6.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(6)
            End If
            If Me.CheckBox_areaL7.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(7)
            End If
            If Me.CheckBox_areaL8.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(8)
            End If
            If Me.CheckBox_areaL9.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(9)
            End If
            If Me.CheckBox_areaL10.Checked Then
                buf = buf & IniConfig.DetailsListDelimiter & CStr(10)
            End If

            ' Only one leading character is removed, and only when it is the delimiter. With no
            ' box checked, buf stays empty.
            If Strings.Left(buf, 1) = IniConfig.DetailsListDelimiter Then
                buf = Strings.Right(buf, Len(buf) - 1)
            End If

            IniConfig.Instance.DetailsList = Utilities.PulisciStringa(buf)

            IniConfig.Instance.FilePathAttach = Me.TxtPathAttach.Text
            If (Me.txt_dim.Text <> String.Empty) Then
                IniConfig.Instance.FileMaxDim = CInt(Me.txt_dim.Text)
            Else
                ' An empty size falls back to 1024.
                IniConfig.Instance.FileMaxDim = 1024
            End If
            'aggiornamento lingua
            If Mid(Me.cmb_lingue.Text.ToLower, 1, 2) <> IniConfig.Instance.Language Then
                ' "Italiano" is stored as the full name. Every other language is stored as the
                ' lowercase first two letters, so "English" becomes "en".
                If Me.cmb_lingue.Text = "Italiano" Then
                    IniConfig.Instance.Language = Me.cmb_lingue.Text
                Else
                    IniConfig.Instance.Language = Mid(Me.cmb_lingue.Text.ToLower, 1, 2)
                End If

                'cambiamento della lingua
                Me.SetLanguage()
                ' The form switches its own texts first, then notifies listeners, then updates the
                ' text boxes.
                RaiseEvent LanguageChanged()
                Me.SetTextBoxLanguage()
            End If

            'aggiornamento file di configurazione
            IniConfig.Instance.ScriviFileIni()

            ' The ini file has already been written at this point. A database error below returns
            ' without raising OnApply or clearing modified, but the file changes remain.
            If SMSServer.CtApiVersion >= 7 Then
                If Me.clustersToModify.Count > 0 Then
                    Me.ModifyClusters()
                End If

                If Me.clustersToAdd.Count > 0 Then

                    ' ClusterCollection gets each added cluster before AddClusters runs.
                    For Each addedCluster As Cluster In Me.clustersToAdd
                        ClusterCollection.Instance.UpdateCluster(addedCluster.ID, addedCluster.Name, addedCluster.RedundancyEnabled, addedCluster.ConnectToActiveServer, addedCluster.SendOnlyFromActiveServer, addedCluster.PrimaryServer, addedCluster.StandByServer)
                    Next
                    Me.AddClusters()
                End If

                If Me.clustersToRemove.Count > 0 Then

                    For Each removedCluster As Cluster In Me.clustersToRemove
                        ClusterCollection.Instance.RemoveCluster(removedCluster.ID)
                    Next
                    Me.RemoveClusters()
                End If

                ' Clearing the pending lists stops a later Apply from sending the same changes
                ' again. This only happens when no exception was thrown.
                Me.clustersToModify = New Collection()
                Me.clustersToAdd = New Collection()
                Me.clustersToRemove = New Collection()
            Else
                Dim connectionString As String = String.Empty

                ' Each server is described as host, port, user and password joined by ":",
                ' followed by its receive and transmit tags.
                Dim server1 As Server = New Server(Me.txtRedServer1.Text & ":" & Me.txtRedPort1.Text & ":" & Me.txtRedUsername1.Text & ":" & Me.txtRedPassword1.Text, Me.txtRedRxTag1.Text, Me.txtRedTxTag1.Text)
                Dim server2 As Server = New Server(Me.txtRedServer2.Text & ":" & Me.txtRedPort2.Text & ":" & Me.txtRedUsername2.Text & ":" & Me.txtRedPassword2.Text, Me.txtRedRxTag2.Text, Me.txtRedTxTag2.Text)

                Dim firstCluster As Cluster = ClusterCollection.Instance.GetFirstCluster
                If (firstCluster IsNot Nothing) Then
                    ' A new Cluster takes the existing name and ID, so the instance held by
                    ' ClusterCollection is not altered unless the database update returns 0.
                    firstCluster = New Cluster(firstCluster.Name, ClusterCollection.Instance.GetFirstCluster.ID)

                    firstCluster.RedundancyEnabled = Me.chk_RedundancyEnabled.Checked
                    firstCluster.SendOnlyFromActiveServer = Me.chk_OnlySend.Checked
                    firstCluster.ConnectToActiveServer = Me.chk_OnlyConnection.Checked
                    server1 = New Server(Me.txtRedServer1.Text & ":" & Me.txtRedPort1.Text & ":" & Me.txtRedUsername1.Text & ":" & Me.txtRedPassword1.Text, Me.txtRedRxTag1.Text, Me.txtRedTxTag1.Text)
                    firstCluster.SetServer(server1, True)

                    ' The standby server is set only when redundancy is checked. Otherwise the
                    ' cluster keeps only the primary server.
                    If Me.chk_RedundancyEnabled.Checked Then
                        server2 = New Server(Me.txtRedServer2.Text & ":" & Me.txtRedPort2.Text & ":" & Me.txtRedUsername2.Text & ":" & Me.txtRedPassword2.Text, Me.txtRedRxTag2.Text, Me.txtRedTxTag2.Text)
                        firstCluster.SetServer(server2, False)
                    End If

                    ' A return of 0 means success, and only then is ClusterCollection updated. Any
                    ' other value shows an error and leaves the form in modify mode.
                    If Me.UpdateCluster(firstCluster) = 0 Then
                        ClusterCollection.Instance.UpdateCluster(ClusterCollection.Instance.GetFirstCluster.ID, firstCluster.Name, CheckBoxToInteger(Me.chk_RedundancyEnabled.Checked), CheckBoxToInteger(Me.chk_OnlyConnection.Checked), firstCluster.SendOnlyFromActiveServer, firstCluster.PrimaryServer, firstCluster.StandByServer)
                    Else
                        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("ErrorWhileUpdatingDB"))
                        Return
                    End If

                Else
                    ' When no cluster exists yet, one named "default" with ID "1" is created.
                    firstCluster = New Cluster("default", "1")
                    firstCluster.RedundancyEnabled = Me.chk_RedundancyEnabled.Checked
                    firstCluster.SendOnlyFromActiveServer = Me.chk_OnlySend.Checked
                    firstCluster.ConnectToActiveServer = Me.chk_OnlyConnection.Checked
                    server1 = New Server(Me.txtRedServer1.Text & ":" & Me.txtRedPort1.Text & ":" & Me.txtRedUsername1.Text & ":" & Me.txtRedPassword1.Text, Me.txtRedRxTag1.Text, Me.txtRedTxTag1.Text)
                    firstCluster.SetServer(server1, True)
                    If Me.chk_RedundancyEnabled.Checked Then
                        server2 = New Server(Me.txtRedServer2.Text & ":" & Me.txtRedPort2.Text & ":" & Me.txtRedUsername2.Text & ":" & Me.txtRedPassword2.Text, Me.txtRedRxTag2.Text, Me.txtRedTxTag2.Text)
                        firstCluster.SetServer(server2, False)
                    End If

                    If Me.InsertCluster(firstCluster) = 0 Then
                        ClusterCollection.Instance.AddCluster(firstCluster)
                    Else
                        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("ErrorWhileUpdatingDB"))
                        Return
                    End If
                End If
            End If

            ' The form goes back to read-only. Server buttons are re-enabled only after a
            ' successful save.
            Me.modifyMode = False
            Me.AbilitaControlli(False)
            btn_modify.Enabled = False
            btn_annulla.Enabled = False
            btn_add_server.Enabled = True
            btn_modifica_isp.Enabled = True
            btn_cancella_isp.Enabled = True

            ' Listeners receive the flags of the pages that changed. They are cleared only
            ' afterwards, so the event always sees the full set.
            RaiseEvent OnApply(Me, Me.modified)
            Me.modified = PageModified.None

        Catch ex As Exception
            ' Any exception, such as CInt on non-numeric text, is only logged. Values already
            ' assigned to IniConfig.Instance stay in memory, and the file is written only if the
            ' failure comes after ScriviFileIni.
            WriteToLogFile(ex)
        End Try
    End Sub

#End Region

#End Region

#End Region

End Class
