Imports System.IO
Imports System.IO.Ports
Imports Utility

Partial Public Class frmParameter
    Inherits System.Windows.Forms.Form

#Region "Azioni Iniziali"

    ''' <summary>
    ''' Preleva da file ini i parametri da visualizzare nella form
    ''' </summary>
    Private Sub frmParameter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each group of settings is loaded in its own Try, so a bad value in one group leaves the
        ' other groups filled.
        Dim indice As Integer
        Dim nomeport As String
        Dim TmpLanguage As String
        Dim firstCluster As Cluster

        'Seleziono la lingua
        Try
            ' Any nonzero value counts as password protection on.
            If IniConfig.Instance.EnablePassword <> 0 Then
                ChkPwd.Checked = True
            Else
                ChkPwd.Checked = False
            End If

            TxtPwd.Enabled = ChkPwd.Checked
            TxtPwdConferma.Enabled = ChkPwd.Checked

            TxTagError.Text = Utilities.PulisciStringa(IniConfig.Instance.NomeErrorTag)
            TxTaglevel.Text = Utilities.PulisciStringa(IniConfig.Instance.NomeSignalLevelTag)
            TxTmessage.Text = Utilities.PulisciStringa(IniConfig.Instance.NomeMessageTag)
            TxTSMSWD.Text = Utilities.PulisciStringa(IniConfig.Instance.NomeSMSWatchDogTag)

            ' The log file group is shown only when file management is nonzero.
            GrpFileLog.Visible = IniConfig.Instance.EnaFileMgmt <> 0
            If IniConfig.Instance.Verbose Then
                chkVerbose.Checked = True
            Else
                chkVerbose.Checked = False
            End If
            TxtVeroboseValidity.Text = Utilities.PulisciStringa(IniConfig.Instance.GiorniFileLog)

            ' The password boxes are filled only while protection is on.
            If ChkPwd.Checked = True Then
                TxtPwd.Text = IniConfig.Instance.PwdParam
                TxtPwdConferma.Text = IniConfig.Instance.PwdParam
            End If

            TmpLanguage = Utilities.PulisciStringa(IniConfig.Instance.Language)
            ' Any unrecognised language falls back to the English label.
            Select Case TmpLanguage
                Case "Italiano"
                    LingueToolStripMenuItem.Text = "Lingua: ITALIANO"
                Case "Svizzera Italiana"
                    LingueToolStripMenuItem.Text = "Lingua: SVIZZERO ITALIANO"
                Case "Francais"
                    LingueToolStripMenuItem.Text = "Lingua: FRANÇAIS"
                Case "Deutsch"
                    LingueToolStripMenuItem.Text = "Lingua: DEUTSCH"
                Case Else
                    LingueToolStripMenuItem.Text = "English language"
            End Select

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        Try
            CmbPort.Items.Clear()
            For indice = 0 To System.IO.Ports.SerialPort.GetPortNames().Length - 1
                nomeport = System.IO.Ports.SerialPort.GetPortNames()(indice)
                CmbPort.Items.Add(nomeport)
            Next
            ' The text is built from the stored number rather than picked from the list, so it
            ' shows even when that port is not present now.
            CmbPort.Text = "Port No. " & IniConfig.Instance.ComPortNumber

            TxtDatabit.Text = IniConfig.Instance.ComPortDataBits
            TxtBoud.Text = IniConfig.Instance.ComPortBaudRate
            TxtStopbit.Text = IniConfig.Instance.ComPortStopBits
            CmbParità.SelectedIndex = 0
            ' VB copies the property into TryParse and writes it back after the call. On a parse
            ' failure TryParse writes 0, so a non-numeric parity selects the first entry. A number
            ' outside the list throws and skips the rest of this block.
            Integer.TryParse(IniConfig.Instance.ComPortParity, CmbParità.SelectedIndex)

            ' The handshaking value is used directly as a list index. A value outside the list
            ' throws and leaves the RTS and DTR boxes unset.
            cmbHandshake.SelectedIndex = IniConfig.Instance.ComPortHandshaking

            If IniConfig.Instance.ComPortRSTEnable Then
                chkRTSEnable.Checked = True
            Else
                chkRTSEnable.Checked = False
            End If

            If IniConfig.Instance.ComPortDTREnable Then
                chkDTREnable.Checked = True
            Else
                chkDTREnable.Checked = False
            End If

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        'Mail
        Try
            If IniConfig.Instance.Email Then
                chkMail.Checked = True
            Else
                chkMail.Checked = False
            End If

            If IniConfig.Instance.Aut_Rich Then
                chkAuth.Checked = True
            Else
                chkAuth.Checked = False
            End If

            ' Only a positive value turns SSL on; zero or negative means off.
            If IniConfig.Instance.EnableSSL > 0 Then
                chkSSL.Checked = True
            Else
                chkSSL.Checked = False
            End If

            If chkMail.Checked = 0 Then
                TxtAllegatoMAX.Enabled = False
            End If

            cmbmail.Enabled = chkMail.Checked
            txtPortMail.Enabled = chkMail.Checked
            TxetName.Enabled = chkMail.Checked
            TxtMittente.Enabled = chkMail.Checked
            TxtAllegatoMAX.Enabled = chkMail.Checked
            txtAttachment.Enabled = chkMail.Checked
            TxtOggettoMail.Enabled = chkMail.Checked
            TxtBody.Enabled = chkMail.Checked
            TxtBody2.Enabled = chkMail.Checked
            chkSSL.Enabled = chkMail.Checked
            chkAuth.Enabled = chkMail.Checked
            txtPassword.Enabled = chkMail.Checked And chkAuth.Checked
            TxtUserName.Enabled = chkMail.Checked And chkAuth.Checked

            cmbmail.Text = Utilities.PulisciStringa(IniConfig.Instance.ServerMail)
            txtPortMail.Text = IniConfig.Instance.ServerPort
            TxetName.Text = Utilities.PulisciStringa(IniConfig.Instance.NameMittente)
            TxtMittente.Text = Utilities.PulisciStringa(IniConfig.Instance.AddressMittente)
            TxtOggettoMail.Text = Utilities.PulisciStringa(IniConfig.Instance.ObjectMail)
            TxtBody.Text = Utilities.PulisciStringa(IniConfig.Instance.Comment1)
            TxtBody2.Text = Utilities.PulisciStringa(IniConfig.Instance.Comment2)
            cmbEncoding.SelectedIndex = IniConfig.Instance.Encoding
            TxtUserName.Text = Utilities.PulisciStringa(IniConfig.Instance.AuthUser)
            txtAttachment.Text = Utilities.PulisciStringa(IniConfig.Instance.FilePathAttach)
            TxtAllegatoMAX.Text = IniConfig.Instance.FileMaxDim

            ' This must stay after the bulk enable above, which would otherwise switch the
            ' max-size box back on. With no attachment path the size limit stays locked even when
            ' mail is on.
            If (txtAttachment.Text = String.Empty) Then
                TxtAllegatoMAX.Enabled = False
            End If
            ' An empty stored password leaves whatever the box already holds.
            If IniConfig.Instance.AuthPassword <> String.Empty Then
                txtPassword.Text = IniConfig.Instance.AuthPassword
            End If

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        'Legge i dati dal file ini e li visualizza 
        Try
            ChkSMSOnOff.Enabled = True
            ChkSMSOnOff.Checked = IniConfig.Instance.AbilitaSms
            ChkAcknowledge.Enabled = ChkSMSOnOff.Checked
            ChkAcknowledge.Checked = IniConfig.Instance.AckParameter
            ' Each Enabled here reads checkboxes that were set just above it.
            ' ChkAcknowledge.Checked must be loaded before this line, or the previous state would
            ' be used.
            ChkInsert.Enabled = ChkSMSOnOff.Checked And ChkAcknowledge.Checked
            ChkInsert.Checked = IniConfig.Instance.InsertName
            ChkRepeatSms.Enabled = ChkSMSOnOff.Checked
            ChkRepeatSms.Checked = IniConfig.Instance.RepeatSend
            ChkStopForAck.Enabled = ChkSMSOnOff.Checked And ChkRepeatSms.Checked
            ChkStopForAck.Checked = IniConfig.Instance.StopSendCitectAck
            TxPinCode.Enabled = ChkSMSOnOff.Checked
            TxPinCode.Text = Utilities.PulisciStringa(IniConfig.Instance.PINCODE)
            txNotifyValidity.Enabled = ChkSMSOnOff.Checked And ChkAcknowledge.Checked
            txNotifyValidity.Text = IniConfig.Instance.MinutiTimeout
            TxDelaySmsRepeat.Enabled = ChkSMSOnOff.Checked And ChkRepeatSms.Checked
            TxDelaySmsRepeat.Text = IniConfig.Instance.RepeatTime
            ChkHierarchyROutine.Enabled = ChkSMSOnOff.Checked And ChkRepeatSms.Checked
            ChkHierarchyROutine.Checked = IniConfig.Instance.UseHierarchy
            ChkHSplit.Enabled = ChkSMSOnOff.Checked And ChkRepeatSms.Checked And ChkHierarchyROutine.Checked
            ChkHSplit.Checked = IniConfig.Instance.HierarchyTimeSplit
            ' The fixed interval can be edited only when hierarchy routing is on and time
            ' splitting is off.
            txtHRStimeinterval.Enabled = ChkSMSOnOff.Checked And ChkRepeatSms.Checked And ChkHierarchyROutine.Checked And Not ChkHSplit.Checked
            txtHRStimeinterval.Text = IniConfig.Instance.HierarchyInterval

            chkEnablePrimary.Checked = IniConfig.Instance.ModemRedundancyEnabled
            ' Setting Checked in code does not raise Click, so the handler is called here to apply
            ' the dependent enable state for the loaded value.
            chkEnablePrimary_Click(chkEnablePrimary, EventArgs.Empty)
            txtPrimaryIP.Text = Utilities.PulisciStringa(IniConfig.Instance.ModemRedundancyIP)
            txtPrimaryPort.Text = Utilities.PulisciStringa(IniConfig.Instance.ModemRedundancyPort)

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        ''3 gennaio 2020 , abilita la redundancy
        Try
            PrepareClusterControls()
            ' From API version 7 on, every cluster is listed. Older versions show only the first
            ' cluster's fields.
            If SMSServer.CtApiVersion >= 7 Then
                lvClusters.Items.Clear()
                For Each clusterItem As Cluster In ClusterCollection.Instance.Clusters
                    ' The cluster ID string is both the item key and its image key.
                    lvClusters.Items.Add(clusterItem.ID.ToString(), clusterItem.Name, clusterItem.ID.ToString())
                Next
            Else
                ' With no cluster, the redundancy checkboxes keep their designer state, and the
                ' visibility and enable lines after this block depend on that state.
                firstCluster = ClusterCollection.Instance.GetFirstCluster
                If firstCluster IsNot Nothing Then
                    ChkAbilitaSistemaAvanzato.Checked = firstCluster.RedundancyEnabled
                    chkSendOnlyFromActive.Checked = firstCluster.SendOnlyFromActiveServer
                    ChkConnectActive.Checked = firstCluster.ConnectToActiveServer
                    If ChkAbilitaSistemaAvanzato.Checked Then
                        LblCluster.Text = "Enable Multiple Nodes"
                    Else
                        LblCluster.Text = "Enable Single Node"
                    End If
                    SetServerAddress(firstCluster.PrimaryServer.IPAddress, 1)
                    txtClusterPrimaryUser.Text = firstCluster.PrimaryServer.User
                    txtClusterPrimaryPassword.Text = firstCluster.PrimaryServer.Password
                    ' This marker string means the primary is the local machine, so the four
                    ' address fields are locked.
                    If firstCluster.PrimaryServer.IPAddress = "LOCAL_ADDRESS" Then
                        chkClusterPrimaryLocal.Checked = True
                        txtClusterPrimaryIP1.Enabled = False
                        txtClusterPrimaryIP2.Enabled = False
                        txtClusterPrimaryIP3.Enabled = False
                        txtClusterPrimaryIP4.Enabled = False
                    End If
                    If firstCluster.StandByServer IsNot Nothing Then
                        SetServerAddress(firstCluster.StandByServer.IPAddress, 2)
                        txtClusterStandByUser.Text = firstCluster.StandByServer.User
                        txtClusterStandByPassword.Text = firstCluster.StandByServer.Password
                        If firstCluster.StandByServer.IPAddress = "LOCAL_ADDRESS" Then
                            chkClusterStandByLocal.Checked = True
                            txtClusterStandByIP1.Enabled = False
                            txtClusterStandByIP2.Enabled = False
                            txtClusterStandByIP3.Enabled = False
                            txtClusterStandByIP4.Enabled = False
                        End If
                    Else
                        TxtNodoPassivo.Visible = False
                    End If
                End If
                ChkConnectActive.Enabled = ChkAbilitaSistemaAvanzato.Checked
            End If
            TxtNodoPassivo.Visible = ChkAbilitaSistemaAvanzato.Checked
            ShowClusterConfig()
        Catch ex As Exception

        End Try

        'Struttura allarmi   25 OTTOBRE 2013
        Try
            If IniConfig.Instance.NotifyAck Then
                chkNotAckedSignals.Checked = True
            Else
                chkNotAckedSignals.Checked = False
            End If

            If IniConfig.Instance.NotifyOff Then
                chkNotAckedOFFSignals.Checked = True
            Else
                chkNotAckedOFFSignals.Checked = False
            End If

            If IniConfig.Instance.NoAlarmsBeforeSMSStart Then
                chlAlarmsBeforeStart.Checked = True
            Else
                chlAlarmsBeforeStart.Checked = False
            End If

            ' Any nonzero value selects cyclic notification.
            rbCiclic.Checked = Not (IniConfig.Instance.NotifiyAckedAlarms = 0)

            ' Area filtering is offered only from API version 7 on.
            If SMSServer.CtApiVersion < 7 Then
                chkEnableSignalFilterByArea.Visible = False
                NUDSignalsFilterByArea.Visible = False
                LblFilterByArea.Visible = False
                LblAreasList.Visible = False
            End If

            chkEnableSignalFilterByCategory.Checked = IniConfig.Instance.AlarmCategories
            chkEnableSignalFilterByArea.Checked = IniConfig.Instance.AlarmAreas
            chkEnableSignalFilterByPage.Checked = IniConfig.Instance.AlarmPaging
            chkEnableSignalFilterByTag.Checked = IniConfig.Instance.AlarmTagFilter
            chkEnableSignalFilterByName.Checked = IniConfig.Instance.AlarmNameFilter

            NUDSignalsFilterByCategory.Enabled = Not chkEnableSignalFilterByCategory.Checked
            NUDSignalsFilterByArea.Enabled = Not chkEnableSignalFilterByArea.Checked
            NUDSignalsFilterByTag.Enabled = Not chkEnableSignalFilterByTag.Checked
            NUDSignalsFilterByTagname.Enabled = Not chkEnableSignalFilterByName.Checked

            NUDSignalsFilterByArea.Text = IniConfig.Instance.AreasList
            NUDSignalsFilterByCategory.Text = IniConfig.Instance.CategoriesList
            NUDSignalsFilterByTag.Text = IniConfig.Instance.AlarmTagFilterString
            NUDSignalsFilterByTagname.Text = IniConfig.Instance.AlarmNameFilterString

            NumNotificationTimeout.Text = IniConfig.Instance.NotifyTimeout
            nudNotificationDelay.Text = IniConfig.Instance.NotifyDelay

            ' InStr is a substring test that returns 0 when nothing is found. A list that holds
            ' "10" therefore also ticks the box for "1", because "1" occurs inside "10".
            chkDetailTime.Checked = InStr(Utilities.PulisciStringa(IniConfig.Instance.DetailsList), CStr(1)) > 0
            chkDetailAreasList.Checked = InStr(Utilities.PulisciStringa(IniConfig.Instance.DetailsList), CStr(2)) > 0
            chkDetailComm.Checked = InStr(Utilities.PulisciStringa(IniConfig.Instance.DetailsList), CStr(3)) > 0
            chkDetailDescr.Checked = InStr(Utilities.PulisciStringa(IniConfig.Instance.DetailsList), CStr(4)) > 0
            chkDetailArea.Checked = InStr(Utilities.PulisciStringa(IniConfig.Instance.DetailsList), CStr(5)) > 0
            chkDetailNumber.Checked = InStr(Utilities.PulisciStringa(IniConfig.Instance.DetailsList), CStr(6)) > 0
            chkDetailsEventClass.Checked = InStr(Utilities.PulisciStringa(IniConfig.Instance.DetailsList), CStr(7)) > 0
            ChkDetailsCategory.Checked = InStr(Utilities.PulisciStringa(IniConfig.Instance.DetailsList), CStr(8)) > 0
            ChkDetailsPriority.Checked = InStr(Utilities.PulisciStringa(IniConfig.Instance.DetailsList), CStr(9)) > 0
            ChkAckordNoAck.Checked = InStr(Utilities.PulisciStringa(IniConfig.Instance.DetailsList), CStr(10)) > 0

            ''Disabilitazione elementi della grafica
            ChkDetailsCategory.Enabled = ChkDetailsCategoriesType.Visible And ChkAbilitaSistemaAvanzato.Checked

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        'Disabilitazione elementi della grafica
        Try
            ' These are reset on every open, whatever the configuration holds.
            ShowAttachOption(False)
            txtSelectedSignalsTime.Enabled = False
            txtUnselectedSignalsTime.Enabled = False
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

    End Sub

#End Region

#Region "Abilita Gestione Avanzata"
    ''' <summary>
    ''' This keeps the node label and the dependent controls in step with the checkbox, using the
    ''' same label texts as the load step. It then reapplies the selected cluster view with the same
    ''' sender and arguments.
    ''' </summary>
    Private Sub chkEnableRedundancy_Click(sender As System.Object, e As System.EventArgs)
        ChkConnectActive.Enabled = Me.ChkAbilitaSistemaAvanzato.Checked

        TxtNodoPassivo.Visible = Me.ChkAbilitaSistemaAvanzato.Checked
        chkDetailNumber.Enabled = ChkAbilitaSistemaAvanzato.Checked

        If ChkAbilitaSistemaAvanzato.Checked Then
            LblCluster.Text = "Enable Multiple Nodes"
        Else
            LblCluster.Text = "Enable Single Node"

        End If

        ShowClusterConfig()
        ComboBoxClusterSelected_Changed(sender, e)


    End Sub
#End Region

    ''' <summary>
    ''' The tag list box can be edited only while the tag filter checkbox is clear.
    ''' </summary>
    Private Sub chkEnableSignalFilterByTag_Click(sender As System.Object, e As System.EventArgs)
        Dim checked As Boolean = chkEnableSignalFilterByTag.Checked
        NUDSignalsFilterByTag.Enabled = Not checked
    End Sub

    ''' <summary>
    ''' With SMS on, the insert box and validity box also need acknowledgement. Hierarchy routing
    ''' follows only the repeat checkbox here.
    ''' </summary>
    Private Sub ChkSMSOnOff_Click(sender As System.Object, e As System.EventArgs)
        If ChkSMSOnOff.Checked Then
            TxPinCode.Enabled = True
            ChkAcknowledge.Enabled = True
            If ChkAcknowledge.Checked Then
                ChkInsert.Enabled = True
                txNotifyValidity.Enabled = True
                txNotifyValidity.Enabled = True
            Else
                ChkInsert.Enabled = False
                txNotifyValidity.Enabled = False
                txNotifyValidity.Enabled = False
            End If
            ' Unlike the load step, this does not also check the hierarchy split or the repeat
            ' delay box.
            ChkHierarchyROutine.Enabled = ChkRepeatSms.Checked
        Else
            txNotifyValidity.Enabled = False
            ChkInsert.Enabled = False
            TxPinCode.Enabled = False
            ChkAcknowledge.Enabled = False
            ChkHierarchyROutine.Enabled = False
            ChkInsert.Enabled = False
            txNotifyValidity.Enabled = False
        End If

    End Sub
End Class
