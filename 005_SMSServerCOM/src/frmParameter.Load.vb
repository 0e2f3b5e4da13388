' Loads the saved settings from the IniConfig singleton into the parameter form and keeps the
' dependent controls' Enabled states consistent with their check boxes. The load fills the form in
' sections: password, tags, logging and language, then serial port, mail, SMS, modem redundancy,
' clusters, alarm filters and details. Each section has its own Try, so an exception skips only
' the rest of that section and the later sections still load. Click and CheckedChanged handlers
' recompute the same Enabled rules after the user edits. SMSServer.CtApiVersion decides whether
' clusters are shown as a list (version 7 and above) or as one cluster's primary and standby
' servers. WatchPage links controls to SetPageModified so Apply can tell which pages changed.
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
        Dim indice As Integer
        Dim nomeport As String
        Dim TmpLanguage As String
        Dim firstCluster As Cluster

        'Seleziono la lingua
        Try
            ' Any nonzero EnablePassword value ticks the box. If the box changes, its
            ' CheckedChanged also runs DependentControls_Changed.
            If IniConfig.Instance.EnablePassword <> 0 Then
                CheckPassword.Checked = True
            Else
                CheckPassword.Checked = False
            End If

            ' Both password boxes follow the check box, so they are editable only while password
            ' protection is ticked.
            TextPassword.Enabled = CheckPassword.Checked
            TextPassword2.Enabled = CheckPassword.Checked

            TextTagError.Text = Utilities.PulisciStringa(IniConfig.Instance.NomeErrorTag)
            TextTagSignal.Text = Utilities.PulisciStringa(IniConfig.Instance.NomeSignalLevelTag)
            TextTagMessage.Text = Utilities.PulisciStringa(IniConfig.Instance.NomeMessageTag)
            TextTagSMSWatchDog.Text = Utilities.PulisciStringa(IniConfig.Instance.NomeSMSWatchDogTag)

            gbFileMgmt.Visible = IniConfig.Instance.EnaFileMgmt <> 0
            If IniConfig.Instance.Verbose Then
                CheckVerbose.Checked = True
            Else
                CheckVerbose.Checked = False
            End If
            ' PulisciStringa is applied to each stored string before it is shown.
            TextLogHistory.Text = Utilities.PulisciStringa(IniConfig.Instance.GiorniFileLog)

            If CheckPassword.Checked = True Then
                ' The stored password goes into both boxes, so the confirm box already matches
                ' when the form opens.
                TextPassword.Text = IniConfig.Instance.PwdParam
                TextPassword2.Text = IniConfig.Instance.PwdParam
            End If

            ' The stored code is mapped to a display name. Any code other than it, es, fr or de,
            ' including an empty one, shows English.
            TmpLanguage = Utilities.PulisciStringa(IniConfig.Instance.Language)
            Select Case TmpLanguage
                Case "it"
                    ComboLanguage.Text = "Italiano"
                Case "es"
                    ComboLanguage.Text = "Español"
                Case "fr"
                    ComboLanguage.Text = "Français"
                Case "de"
                    ComboLanguage.Text = "Deutsch"
                Case Else
                    ComboLanguage.Text = "English"
            End Select

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        Try
            ComboPort.Items.Clear()
            ' GetPortNames is called on every pass, and each name it returns is added in the order
            ' it returns them.
            For indice = 0 To System.IO.Ports.SerialPort.GetPortNames().Length - 1
                nomeport = System.IO.Ports.SerialPort.GetPortNames()(indice)
                ComboPort.Items.Add(nomeport)
            Next
            ' The stored port is added to the list when it is not present now, so it still shows
            ' and Apply reads its number back.
            nomeport = "COM" & IniConfig.Instance.ComPortNumber
            ' For example, a ComPortNumber of 3 gives "COM3". If no COM3 is present now, it is
            ' added after the live ports and then selected.
            If Not ComboPort.Items.Contains(nomeport) Then ComboPort.Items.Add(nomeport)
            ComboPort.Text = nomeport

            ComboDataBits.Text = IniConfig.Instance.ComPortDataBits
            ComboBaudRate.Text = IniConfig.Instance.ComPortBaudRate
            ComboStopBits.Text = IniConfig.Instance.ComPortStopBits
            ComboParity.SelectedIndex = 0
            ' VB passes the SelectedIndex property ByRef by copy-in/copy-out, so the property is
            ' always written back. For "2" the index becomes 2. If parsing fails, TryParse writes
            ' 0. An index outside the list throws, and the Catch then skips handshaking, RTS and
            ' DTR.
            Integer.TryParse(IniConfig.Instance.ComPortParity, ComboParity.SelectedIndex)

            ComboHandShaking.SelectedIndex = IniConfig.Instance.ComPortHandshaking

            If IniConfig.Instance.ComPortRSTEnable Then
                CheckRTSEnable.Checked = True
            Else
                CheckRTSEnable.Checked = False
            End If

            If IniConfig.Instance.ComPortDTREnable Then
                CheckDTREnable.Checked = True
            Else
                CheckDTREnable.Checked = False
            End If

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        'Mail
        Try
            If IniConfig.Instance.Email Then
                CheckEmailEnable.Checked = True
            Else
                CheckEmailEnable.Checked = False
            End If

            If IniConfig.Instance.Aut_Rich Then
                Check_AuthRich.Checked = True
            Else
                Check_AuthRich.Checked = False
            End If

            ' Any EnableSSL value above zero ticks SSL.
            If IniConfig.Instance.EnableSSL > 0 Then
                Check_EnableSSL.Checked = True
            Else
                Check_EnableSSL.Checked = False
            End If

            If CheckEmailEnable.Checked = 0 Then
                TextMaxDim.Enabled = False
            End If

            ' Every mail field follows the mail check box. The two authentication boxes also need
            ' Check_AuthRich, and And evaluates both operands here.
            TextServer.Enabled = CheckEmailEnable.Checked
            TextSmtpPort.Enabled = CheckEmailEnable.Checked
            TextNomeMittente.Enabled = CheckEmailEnable.Checked
            TextMittente.Enabled = CheckEmailEnable.Checked
            TextMaxDim.Enabled = CheckEmailEnable.Checked
            TextAttach.Enabled = CheckEmailEnable.Checked
            TextObject.Enabled = CheckEmailEnable.Checked
            TextOptional1.Enabled = CheckEmailEnable.Checked
            TextOptional2.Enabled = CheckEmailEnable.Checked
            Check_EnableSSL.Enabled = CheckEmailEnable.Checked
            Check_AuthRich.Enabled = CheckEmailEnable.Checked
            Text_AuthPassw.Enabled = CheckEmailEnable.Checked And Check_AuthRich.Checked
            Text_AuthUser.Enabled = CheckEmailEnable.Checked And Check_AuthRich.Checked

            TextServer.Text = Utilities.PulisciStringa(IniConfig.Instance.ServerMail)
            TextSmtpPort.Text = IniConfig.Instance.ServerPort
            TextNomeMittente.Text = Utilities.PulisciStringa(IniConfig.Instance.NameMittente)
            TextMittente.Text = Utilities.PulisciStringa(IniConfig.Instance.AddressMittente)
            TextObject.Text = Utilities.PulisciStringa(IniConfig.Instance.ObjectMail)
            TextOptional1.Text = Utilities.PulisciStringa(IniConfig.Instance.Comment1)
            TextOptional2.Text = Utilities.PulisciStringa(IniConfig.Instance.Comment2)
            cbxEncoding.SelectedIndex = IniConfig.Instance.Encoding
            Text_AuthUser.Text = Utilities.PulisciStringa(IniConfig.Instance.AuthUser)
            TextAttach.Text = Utilities.PulisciStringa(IniConfig.Instance.FilePathAttach)
            TextMaxDim.Text = IniConfig.Instance.FileMaxDim

            ' With no attachment path, the size limit is disabled even when mail is on.
            ' DependentControls_Changed applies the same rule.
            If (TextAttach.Text = String.Empty) Then
                TextMaxDim.Enabled = False
            End If
            ' A blank stored password leaves the box as it is rather than writing an empty string
            ' into it.
            If IniConfig.Instance.AuthPassword <> String.Empty Then
                Text_AuthPassw.Text = IniConfig.Instance.AuthPassword
            End If

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        'Legge i dati dal file ini e li visualizza 
        Try
            CheckSmsEnable.Enabled = True
            CheckSmsEnable.Checked = IniConfig.Instance.AbilitaSms
            ' Each Enabled is set before the matching Checked is loaded. The later Enabled lines
            ' then read the values just loaded above them.
            CheckAck.Enabled = CheckSmsEnable.Checked
            CheckAck.Checked = IniConfig.Instance.AckParameter
            ' Each Enabled here reads checkboxes that were set just above it.
            ' CheckAck.Checked must be loaded before this line, or the previous state would
            ' be used.
            CheckNome.Enabled = CheckSmsEnable.Checked And CheckAck.Checked
            CheckNome.Checked = IniConfig.Instance.InsertName
            CheckRipeti.Enabled = CheckSmsEnable.Checked
            CheckRipeti.Checked = IniConfig.Instance.RepeatSend
            ' The hierarchy chain narrows step by step. For example, SMS on, repeat on, hierarchy
            ' on and time split off enables TextNextLevelTime. Turning time split on disables it
            ' again.
            CheckStopAckCitect.Enabled = CheckSmsEnable.Checked And CheckRipeti.Checked
            CheckStopAckCitect.Checked = IniConfig.Instance.StopSendCitectAck
            TextPin.Enabled = CheckSmsEnable.Checked
            TextPin.Text = Utilities.PulisciStringa(IniConfig.Instance.PINCODE)
            TextTimeout.Enabled = CheckSmsEnable.Checked And CheckAck.Checked
            TextTimeout.Text = IniConfig.Instance.MinutiTimeout
            TextTimeRepeat.Enabled = CheckSmsEnable.Checked And CheckRipeti.Checked
            TextTimeRepeat.Text = IniConfig.Instance.RepeatTime
            CheckHierarchy.Enabled = CheckSmsEnable.Checked And CheckRipeti.Checked
            CheckHierarchy.Checked = IniConfig.Instance.UseHierarchy
            CheckHierarchyTimeSplit.Enabled = CheckSmsEnable.Checked And CheckRipeti.Checked And CheckHierarchy.Checked
            CheckHierarchyTimeSplit.Checked = IniConfig.Instance.HierarchyTimeSplit
            TextNextLevelTime.Enabled = CheckSmsEnable.Checked And CheckRipeti.Checked And CheckHierarchy.Checked And Not CheckHierarchyTimeSplit.Checked
            TextNextLevelTime.Text = IniConfig.Instance.HierarchyInterval

            CheckModemRedundancy.Checked = IniConfig.Instance.ModemRedundancyEnabled
            ' Setting Checked in code does not raise Click, so the handler is called directly to
            ' match the IP and port boxes to the loaded state.
            CheckModemRedundancy_Click(CheckModemRedundancy, EventArgs.Empty)
            TextModemRedundancyIP.Text = Utilities.PulisciStringa(IniConfig.Instance.ModemRedundancyIP)
            TextModemRedundancyPort.Text = Utilities.PulisciStringa(IniConfig.Instance.ModemRedundancyPort)

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        ''3 gennaio 2020 , abilita la redundancy
        Try
            ' The boxes are cleared and re-enabled first, so the local-address disabling below
            ' starts from a known state.
            PrepareClusterControls()
            If SMSServer.CtApiVersion >= 7 Then
                ListViewClusters.Items.Clear()
                For Each clusterItem As Cluster In ClusterCollection.Instance.Clusters
                    ' The ListView Add(key, text, imageKey) overload uses the cluster ID both as
                    ' the item key and as its image key, and the cluster name as the text.
                    ListViewClusters.Items.Add(clusterItem.ID.ToString(), clusterItem.Name, clusterItem.ID.ToString())
                Next
            Else
                ' Below version 7, only the first cluster is shown. If there is none, the check
                ' boxes and server fields keep their cleared values.
                firstCluster = ClusterCollection.Instance.GetFirstCluster
                If firstCluster IsNot Nothing Then
                    CheckEnableRedundancy.Checked = firstCluster.RedundancyEnabled
                    CheckSendOnlyFromActive.Checked = firstCluster.SendOnlyFromActiveServer
                    CheckEnableSwitchBack.Checked = firstCluster.ConnectToActiveServer
                    If CheckEnableRedundancy.Checked Then
                        CheckEnableRedundancy.Text = "Enable Multiple Nodes"
                    Else
                        CheckEnableRedundancy.Text = "Enable Single Node"
                    End If
                    ' SplitIP is given the primary address with 1 here and the standby address
                    ' with 2 below.
                    SplitIP(firstCluster.PrimaryServer.IPAddress, 1)
                    txtPrimaryUsername.Text = firstCluster.PrimaryServer.User
                    txtPrimaryPassword.Text = firstCluster.PrimaryServer.Password
                    ' The literal LOCAL_ADDRESS marks a local server. It ticks the local box and
                    ' locks the four address boxes.
                    If firstCluster.PrimaryServer.IPAddress = "LOCAL_ADDRESS" Then
                        CheckPrimaryLocal.Checked = True
                        IPPrimary1.Enabled = False
                        IPPrimary2.Enabled = False
                        IPPrimary3.Enabled = False
                        IPPrimary4.Enabled = False
                    End If
                    If firstCluster.StandByServer IsNot Nothing Then
                        SplitIP(firstCluster.StandByServer.IPAddress, 2)
                        txtStandbyUsername.Text = firstCluster.StandByServer.User
                        txtStandbyPassword.Text = firstCluster.StandByServer.Password
                        If firstCluster.StandByServer.IPAddress = "LOCAL_ADDRESS" Then
                            CheckStandbyLocal.Checked = True
                            IPStandby1.Enabled = False
                            IPStandby2.Enabled = False
                            IPStandby3.Enabled = False
                            IPStandby4.Enabled = False
                        End If
                    Else
                        ' This hiding is overwritten below, where the group's visibility is set
                        ' from CheckEnableRedundancy in either branch.
                        GroupBoxStandbyServer.Visible = False
                    End If
                End If
                CheckEnableSwitchBack.Enabled = CheckEnableRedundancy.Checked
            End If
            GroupBoxStandbyServer.Visible = CheckEnableRedundancy.Checked
            ' ShowClusterConfig picks the list view or the single-cluster group from the same
            ' version test.
            ShowClusterConfig()
        Catch ex As Exception

        End Try

        'Struttura allarmi   25 OTTOBRE 2013
        Try
            If IniConfig.Instance.NotifyAck Then
                CheckNotifyAck.Checked = True
            Else
                CheckNotifyAck.Checked = False
            End If

            If IniConfig.Instance.NotifyOff Then
                CheckNotifyOff.Checked = True
            Else
                CheckNotifyOff.Checked = False
            End If

            If IniConfig.Instance.NoAlarmsBeforeSMSStart Then
                cbIgnoreOldAlarms.Checked = True
            Else
                cbIgnoreOldAlarms.Checked = False
            End If

            ' Any nonzero NotifiyAckedAlarms value ticks the box.
            cbCheckNotifyAckedAlarms.Checked = Not (IniConfig.Instance.NotifiyAckedAlarms = 0)

            ' Area filtering is hidden below API version 7, but CheckArea.Checked is still loaded
            ' from the settings below.
            If SMSServer.CtApiVersion < 7 Then
                CheckArea.Visible = False
                TextSceltaArea.Visible = False
                LabelAllAreas.Visible = False
                LabelOnlyAreas.Visible = False
            End If

            CheckCategories.Checked = IniConfig.Instance.AlarmCategories
            CheckArea.Checked = IniConfig.Instance.AlarmAreas
            CheckPaging.Checked = IniConfig.Instance.AlarmPaging
            CheckTag.Checked = IniConfig.Instance.AlarmTagFilter
            CheckName.Checked = IniConfig.Instance.AlarmNameFilter

            ' A ticked filter box disables its list box. The tag box is kept in step by
            ' chkEnableSignalFilterByTag_Click and the others by DependentControls_Changed.
            TextCategories.Enabled = Not CheckCategories.Checked
            TextSceltaArea.Enabled = Not CheckArea.Checked
            TextSceltaTag.Enabled = Not CheckTag.Checked
            TextSceltaName.Enabled = Not CheckName.Checked

            TextSceltaArea.Text = IniConfig.Instance.AreasList
            TextCategories.Text = IniConfig.Instance.CategoriesList
            TextSceltaTag.Text = IniConfig.Instance.AlarmTagFilterString
            TextSceltaName.Text = IniConfig.Instance.AlarmNameFilterString

            TextNotifyTimeout.Text = IniConfig.Instance.NotifyTimeout
            TextNotifyDelay.Text = IniConfig.Instance.NotifyDelay

            ' A box is ticked when its number is one of the list's entries, so "10" ticks the tenth alone.
            Dim aDetails() As String = Utilities.PulisciStringa(IniConfig.Instance.DetailsList).Split(IniConfig.DetailsListDelimiter)
            ' CheckBoDettagliN stands for number N+1. For example, a list holding "3" and "7"
            ' ticks boxes 2 and 6. Entries are compared as whole strings, so " 3" with a space
            ' does not match.
            CheckBoDettagli0.Checked = Array.IndexOf(aDetails, CStr(1)) >= 0
            CheckBoDettagli1.Checked = Array.IndexOf(aDetails, CStr(2)) >= 0
            CheckBoDettagli2.Checked = Array.IndexOf(aDetails, CStr(3)) >= 0
            CheckBoDettagli3.Checked = Array.IndexOf(aDetails, CStr(4)) >= 0
            CheckBoDettagli4.Checked = Array.IndexOf(aDetails, CStr(5)) >= 0
            CheckBoDettagli5.Checked = Array.IndexOf(aDetails, CStr(6)) >= 0
            CheckBoDettagli6.Checked = Array.IndexOf(aDetails, CStr(7)) >= 0
            CheckBoDettagli7.Checked = Array.IndexOf(aDetails, CStr(8)) >= 0
            CheckBoDettagli8.Checked = Array.IndexOf(aDetails, CStr(9)) >= 0
            CheckBoDettagli9.Checked = Array.IndexOf(aDetails, CStr(10)) >= 0

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        'Disabilitazione elementi della grafica
        Try
            ' The browse button starts hidden.
            ShowAttachOption(False)
            ' ModifierEnabled runs after every loading section, so none of the Enabled values set
            ' above is applied after it.
            ModifierEnabled(Me.modifyMode)
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

    End Sub

#End Region

#Region "Abilita Gestione Avanzata"
    ''' <summary>
    ''' Switch-back, the standby group and details box number 6 (CheckBoDettagli5) all follow the
    ''' redundancy box.
    ''' </summary>
    Private Sub chkEnableRedundancy_Click(sender As System.Object, e As System.EventArgs) Handles CheckEnableRedundancy.Click
        CheckEnableSwitchBack.Enabled = Me.CheckEnableRedundancy.Checked

        GroupBoxStandbyServer.Visible = Me.CheckEnableRedundancy.Checked
        CheckBoDettagli5.Enabled = CheckEnableRedundancy.Checked

        If CheckEnableRedundancy.Checked Then
            CheckEnableRedundancy.Text = "Enable Multiple Nodes"
        Else
            CheckEnableRedundancy.Text = "Enable Single Node"

        End If

        ' The cluster layout is refreshed, and then the selection handler is called directly so
        ' Edit and Remove match the current selection.
        ShowClusterConfig()
        ComboBoxClusterSelected_Changed(sender, e)


    End Sub
#End Region

    Private Sub chkEnableSignalFilterByTag_Click(sender As System.Object, e As System.EventArgs) Handles CheckTag.Click
        Dim checked As Boolean = CheckTag.Checked
        ' Click rather than CheckedChanged is handled here, so the load's own setting of CheckTag
        ' does not run this. The load sets the box itself.
        TextSceltaTag.Enabled = Not checked
    End Sub

    Private Sub ChkSMSOnOff_Click(sender As System.Object, e As System.EventArgs) Handles CheckSmsEnable.Click
        ' When a click toggles the box, its CheckedChanged (and so DependentControls_Changed) runs
        ' before Click. The states set here are therefore the ones left in place.
        If CheckSmsEnable.Checked Then
            TextPin.Enabled = True
            CheckAck.Enabled = True
            If CheckAck.Checked Then
                CheckNome.Enabled = True
                TextTimeout.Enabled = True
                TextTimeout.Enabled = True
            Else
                CheckNome.Enabled = False
                TextTimeout.Enabled = False
                TextTimeout.Enabled = False
            End If
            ' With SMS on, hierarchy is enabled only while repeat sending is ticked.
            CheckHierarchy.Enabled = CheckRipeti.Checked
        Else
            TextTimeout.Enabled = False
            CheckNome.Enabled = False
            TextPin.Enabled = False
            CheckAck.Enabled = False
            CheckHierarchy.Enabled = False
            CheckNome.Enabled = False
            TextTimeout.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Clears the single cluster's boxes before the load fills them, so nothing of an earlier load
    ''' stays.
    ''' </summary>
    Private Sub PrepareClusterControls()
        ' All twelve primary and standby boxes are emptied and enabled. This undoes the disabling
        ' that a local server caused on an earlier load.
        For Each box As TextBox In New TextBox() {IPPrimary1, IPPrimary2, IPPrimary3, IPPrimary4, txtPrimaryUsername, txtPrimaryPassword, IPStandby1, IPStandby2, IPStandby3, IPStandby4, txtStandbyUsername, txtStandbyPassword}
            box.Text = String.Empty
            box.Enabled = True
        Next
        CheckPrimaryLocal.Checked = False
        CheckStandbyLocal.Checked = False
    End Sub

    ''' <summary>
    ''' From API version 7 on the clusters are listed; before it the one cluster's servers are
    ''' shown.
    ''' </summary>
    Private Sub ShowClusterConfig()
        ' Version 7 and above shows the cluster list with its buttons. Lower versions show the
        ' redundancy group instead, and never both.
        Dim listed As Boolean = SMSServer.CtApiVersion >= 7
        For Each item As Control In New Control() {LabelClusters, ListViewClusters, ButtonAdd, ButtonEdit, ButtonRemove}
            item.Visible = listed
        Next
        GroupBoxRedundancy.Visible = Not listed
    End Sub

    ''' <summary>
    ''' Edit and Remove act on the selected cluster, in modify mode only.
    ''' </summary>
    Private Sub ComboBoxClusterSelected_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewClusters.SelectedIndexChanged
        ' AndAlso stops at modifyMode, so outside modify mode both buttons stay disabled whatever
        ' is selected.
        ButtonEdit.Enabled = Me.modifyMode AndAlso ListViewClusters.SelectedItems.Count > 0
        ButtonRemove.Enabled = ButtonEdit.Enabled
    End Sub

    ''' <summary>
    ''' The browse button has no dialog behind it, so it is shown only when asked for.
    ''' </summary>
    Private Sub ShowAttachOption(ByVal show As Boolean)
        ButtonBrowseAttach.Visible = show
    End Sub

    Private Sub CheckModemRedundancy_Click(sender As System.Object, e As System.EventArgs) Handles CheckModemRedundancy.Click
        ' The IP and port boxes are editable only while modem redundancy is ticked.
        TextModemRedundancyIP.Enabled = CheckModemRedundancy.Checked
        TextModemRedundancyPort.Enabled = CheckModemRedundancy.Checked
    End Sub

    ''' <summary>
    ''' Keeps the boxes that depend on a check box as the load sets them when a box is ticked.
    ''' </summary>
    Private Sub DependentControls_Changed(sender As System.Object, e As System.EventArgs) Handles CheckPassword.CheckedChanged, CheckEmailEnable.CheckedChanged, Check_AuthRich.CheckedChanged, CheckSmsEnable.CheckedChanged, CheckAck.CheckedChanged, CheckRipeti.CheckedChanged, CheckHierarchy.CheckedChanged, CheckHierarchyTimeSplit.CheckedChanged, CheckCategories.CheckedChanged, CheckArea.CheckedChanged, CheckName.CheckedChanged
        ' Every dependent state is recomputed from all the listed boxes, whichever one changed, so
        ' the result does not depend on the order of clicks.
        TextPassword.Enabled = CheckPassword.Checked
        TextPassword2.Enabled = CheckPassword.Checked
        For Each item As Control In New Control() {TextServer, TextSmtpPort, TextNomeMittente, TextMittente, TextAttach, TextObject, TextOptional1, TextOptional2, Check_EnableSSL, Check_AuthRich}
            item.Enabled = CheckEmailEnable.Checked
        Next
        ' TextAttach's text is read as it stands when one of the listed boxes changes.
        TextMaxDim.Enabled = CheckEmailEnable.Checked And TextAttach.Text <> String.Empty
        Text_AuthUser.Enabled = CheckEmailEnable.Checked And Check_AuthRich.Checked
        Text_AuthPassw.Enabled = Text_AuthUser.Enabled
        CheckAck.Enabled = CheckSmsEnable.Checked
        TextPin.Enabled = CheckSmsEnable.Checked
        CheckRipeti.Enabled = CheckSmsEnable.Checked
        CheckNome.Enabled = CheckSmsEnable.Checked And CheckAck.Checked
        ' TextTimeout copies CheckNome.Enabled, so both need SMS and acknowledgement on.
        TextTimeout.Enabled = CheckNome.Enabled
        CheckStopAckCitect.Enabled = CheckSmsEnable.Checked And CheckRipeti.Checked
        ' Repeat time and hierarchy follow CheckStopAckCitect.Enabled, so all three need SMS and
        ' repeat on.
        TextTimeRepeat.Enabled = CheckStopAckCitect.Enabled
        CheckHierarchy.Enabled = CheckStopAckCitect.Enabled
        CheckHierarchyTimeSplit.Enabled = CheckStopAckCitect.Enabled And CheckHierarchy.Checked
        ' For example, with SMS, repeat and hierarchy on and time split ticked, TextNextLevelTime
        ' is disabled.
        TextNextLevelTime.Enabled = CheckHierarchyTimeSplit.Enabled And Not CheckHierarchyTimeSplit.Checked
        TextCategories.Enabled = Not CheckCategories.Checked
        TextSceltaArea.Enabled = Not CheckArea.Checked
        TextSceltaName.Enabled = Not CheckName.Checked
    End Sub

    ''' <summary>
    ''' Joins every box of a page to SetPageModified, so Apply learns which pages changed.
    ''' </summary>
    Private Sub WatchPage(ByVal parent As Control, ByVal page As PageModified)
        ' The walk recurses into every child, so boxes inside group boxes and panels of the page
        ' are linked too.
        For Each item As Control In parent.Controls
            ' Each lambda captures page and ignores the event arguments. The handlers are not
            ' kept, so another call on the same parent adds a second set.
            If TypeOf item Is TextBox Or TypeOf item Is ComboBox Then AddHandler item.TextChanged, Sub() SetPageModified(page)
            If TypeOf item Is CheckBox Then AddHandler CType(item, CheckBox).CheckedChanged, Sub() SetPageModified(page)
            ' A ComboBox gets both TextChanged and SelectedIndexChanged, so one selection can call
            ' SetPageModified more than once.
            If TypeOf item Is ComboBox Then AddHandler CType(item, ComboBox).SelectedIndexChanged, Sub() SetPageModified(page)
            WatchPage(item, page)
        Next
    End Sub
End Class
