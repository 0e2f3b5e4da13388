' Drives the parameter form's edit mode and the cluster editor that manages SMS server clusters,
' each with a primary and an optional stand-by server. btnModify_Click, after an optional password
' check, enables editing. btnInsertModify_Click or hiding the form leaves edit mode, the latter
' after offering to store. New clusters get negative IDs from currentInterface and wait in
' collectionToStore, keyed by that ID. Existing clusters are looked up by name in
' ClusterCollection.Instance, edited in place and queued in collectionCanModifyCurrent. Checkbox
' handlers keep dependent controls enabled or disabled to match the boxes that govern them.
Imports SMSOutboundEngine
Imports System.Net
Imports ValvoTro
Imports Utility.ApplicationException
Imports System.Text
Imports Microsoft.Win32

Partial Public Class frmParameter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Which page has unsaved edits; SetPageModified sets it, and leaving edit mode resets it to
    ''' PageModified.None.
    ''' </summary>
    Dim modifiedPage As PageModified
    ''' <summary>
    ''' Existing clusters edited in btnModifyCluster_Click, appended without a key.
    ''' </summary>
    Dim collectionCanModifyCurrent As Collection
    ''' <summary>
    ''' Clusters created in btnAddCluster_Click, keyed by their negative ID so
    ''' btnModifyCluster_Click can fetch them back through the list item's image key.
    ''' </summary>
    Dim collectionToStore As Collection
    ''' <summary>
    ''' Counter for new cluster IDs, decremented before each use: from the Integer default 0, the
    ''' first new cluster gets -1 and the next -2.
    ''' </summary>
    Dim currentInterface As Integer

    ''' <summary>
    ''' The current-modem text box and the frequency combo are usable only while chkSetupKeyword is
    ''' checked.
    ''' </summary>
    Private Sub chkSetupKeyword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.txtCurrentModem.Enabled = Me.chkSetupKeyword.Checked
        Me.cmbFrequenceSetupKeyword.Enabled = Me.chkSetupKeyword.Checked
    End Sub

    ''' <summary>
    ''' The duplicate-check group is enabled exactly when chkDisableDuplicateFunction is unchecked.
    ''' </summary>
    Private Sub chkRestoreSmsBagCounter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim check As Boolean = Me.chkDisableDuplicateFunction.Checked
        Me.groupDuplicatedCheck.Enabled = Not check
    End Sub

    ''' <summary>
    ''' Every QTI-related control follows chkQTIActive; the timeout fields additionally need
    ''' chkTimeoutSMS.
    ''' </summary>
    Private Sub chkQTIActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.txtQTIAddress.Enabled = chkQTIActive.Checked
        Me.groupQTI.Enabled = chkQTIActive.Checked
        Me.groupWapPush.Enabled = chkQTIActive.Checked
        Me.chkNotifyBySMS.Enabled = chkQTIActive.Checked
        Me.chkEmailReport.Enabled = chkQTIActive.Checked
        Me.txtSetLanguage.Enabled = chkQTIActive.Checked
        Me.groupSimTraffic.Enabled = chkQTIActive.Checked
        Me.chkRemoveReportHour.Enabled = chkQTIActive.Checked
        Me.cmbRemoveReportHour.Enabled = chkQTIActive.Checked
        Me.cmbRemoveReportMinute.Enabled = chkQTIActive.Checked
        Me.chkTimeoutSMS.Enabled = chkQTIActive.Checked
        ' Both boxes must be checked, so turning QTI on does not re-enable timeout fields whose
        ' own box is off.
        Me.cmbTryOnTimeoutSMS.Enabled = chkQTIActive.Checked And chkTimeoutSMS.Checked
        Me.txtTimeoutSMS.Enabled = chkQTIActive.Checked And chkTimeoutSMS.Checked
        ' A VB True converts to -1, so negating Checked gives 1 when checked and 0 when unchecked;
        ' this branch is therefore the unchecked case.
        If -chkQTIActive.Checked = 0 Then
            Me.rdbClosePDU.Enabled = False
        Else
            ' With QTI on, rdbClosePDU also needs a non-empty txtSetLanguage, the same rule
            ' txtSetLanguage_TextChanged applies.
            If Me.txtSetLanguage.Text = String.Empty Then
                Me.rdbClosePDU.Enabled = False
            Else
                Me.rdbClosePDU.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The replace source box is usable only when replacing is not disabled, and any toggle marks
    ''' the Messages page as modified.
    ''' </summary>
    Private Sub chkDisableReplace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.txtReplaceFrom.Enabled = Not Me.chkDisableReplace.Checked
        Me.SetPageModified(PageModified.Messages)
    End Sub

    ''' <summary>
    ''' The timeout value and its retry combo follow chkTimeoutSMS alone, without the QTI condition
    ''' used in chkQTIActive_CheckedChanged.
    ''' </summary>
    Private Sub chkTimeoutSMS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.txtTimeoutSMS.Enabled = Me.chkTimeoutSMS.Checked
        Me.cmbTryOnTimeoutSMS.Enabled = Me.chkTimeoutSMS.Checked
    End Sub

    ''' <summary>
    ''' The attachment path box and its browse button are enabled together only while
    ''' chkReportAttachment is checked.
    ''' </summary>
    Private Sub chkReportAttachment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.chkReportAttachment.Checked Then
            Me.btnSelectAttachFile.Enabled = True
            Me.txtReportAttachment.Enabled = True
        Else
            Me.btnSelectAttachFile.Enabled = False
            Me.txtReportAttachment.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' rdbClosePDU can be chosen only once a language file path is present.
    ''' </summary>
    Private Sub txtSetLanguage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.txtSetLanguage.Text = String.Empty Then
            Me.rdbClosePDU.Enabled = False
        Else
            Me.rdbClosePDU.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen file path into txtSetLanguage only on OK, making it non-empty, the
    ''' condition for enabling rdbClosePDU; any exception from the dialog is caught and discarded.
    ''' </summary>
    Private Sub btnOpenFileDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Me.fileDialogSetLanguage.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Me.txtSetLanguage.Text = Me.fileDialogSetLanguage.FileName
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Leaves edit mode without storing: it reloads the view, locks the fields, swaps the edit
    ''' buttons back to the navigation buttons and clears the modified-page marker.
    ''' </summary>
    Private Sub btnInsertModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs the search-option handler first so the view is reset before the controls are
        ' locked.
        Me.btnGroupSearchOption_Click(Me, Nothing)
        Me.modifyMode = False
        Me.ChangePropertyOfTextBoxController(False)
        Me.btnInsertModify.Enabled = False
        Me.btnStore.Enabled = False
        Me.btnGroupList.Enabled = True
        Me.btnGroupGeneral.Enabled = True
        Me.btnGroupAvanced.Enabled = True
        Me.modifiedPage = PageModified.None
    End Sub

    ''' <summary>
    ''' Enters edit mode, asking for a password only when EnablePassword is 1 and PwdParam is
    ''' non-empty; a KO outcome leaves everything locked.
    ''' </summary>
    Private Sub btnModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Utility.IniConfig.Instance.EnablePassword = 1 And Not Utility.IniConfig.Instance.PwdParam = String.Empty Then
            Dim pwd As New frmInsertPassword()
            pwd.ShowDialog()
            If pwd.outcome = frmInsertPassword.OutcomeResult.KO Then
                Exit Sub
            End If
        End If
        ' Unlocks fields and disables the page-switch buttons, so the user must store or cancel
        ' before changing group.
        Me.modifyMode = True
        Me.ChangePropertyOfTextBoxController(True)
        Me.btnInsertModify.Enabled = True
        Me.btnStore.Enabled = True
        Me.btnGroupList.Enabled = False
        Me.btnGroupGeneral.Enabled = False
        Me.btnGroupAvanced.Enabled = False

        ' Enables the attachment controls only when their checkbox is both checked and enabled,
        ' instead of leaving them as the bulk unlock set them.
        Me.btnSelectAttachFile.Enabled = Me.chkReportAttachment.Checked And Me.chkReportAttachment.Enabled
        Me.txtReportAttachment.Enabled = Me.chkReportAttachment.Checked And Me.chkReportAttachment.Enabled

        ' Applied after ChangePropertyOfTextBoxController so this disabled state is the last one
        ' set on chkRedundancyEnable when the API version is 7 or higher.
        If SMSServer.CtApiVersion >= 7 Then
            Me.chkRedundancyEnable.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the cluster controls and the SMS tab only for API version 7 or higher; below that it
    ''' hides them, moves chkRedundancyEnable up to Top 36 and forces chkJsms off as well as hidden.
    ''' </summary>
    Private Sub enabledAddFunction()
        If SMSServer.CtApiVersion >= 7 Then
            Me.tabSms.Visible = True
            Me.lstClusters.Visible = True
            Me.grpClusters.Visible = True
            Me.btnModifyCluster.Visible = True
            Me.btnDeleteList.Visible = True
        Else
            Me.chkRedundancyEnable.Top = 36
            Me.lstClusters.Visible = False
            Me.grpClusters.Visible = False
            Me.btnModifyCluster.Visible = False
            Me.btnDeleteList.Visible = False
            Me.tabSms.Visible = False
            Me.chkJsms.Visible = False
            Me.chkJsms.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Hiding the form while in edit mode asks whether to store; showing it reloads the view
    ''' through the search-option handler.
    ''' </summary>
    Private Sub frmParameter_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then
            If Me.modifyMode Then
                Dim ret As MsgBoxResult = MsgBox(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("UtilityControl.Municipality_Store"), vbYesNo + vbQuestion, Utility.ResourceManagerContainer.Instance.Resourcer.GetString("UtilityControl.Municipality_Save"))
                If ret = vbYes Then
                    ' A Yes stores through the same path as the Store button, with no sender or
                    ' event args.
                    Me.btnStore_Click(Nothing, Nothing)
                Else
                    ' A No discards the edits with the same reset as btnInsertModify_Click, but
                    ' without the search-option reload, which happens instead when the form is
                    ' next shown.
                    Me.modifyMode = False
                    Me.ChangePropertyOfTextBoxController(False)
                    Me.btnInsertModify.Enabled = False
                    Me.btnStore.Enabled = False
                    Me.btnGroupList.Enabled = True
                    Me.btnGroupGeneral.Enabled = True
                    Me.btnGroupAvanced.Enabled = True
                    Me.modifiedPage = PageModified.None
                End If
            End If
        Else
            Me.btnGroupSearchOption_Click(Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Opens the cluster dialog and, on success, builds a new cluster from its fields, queues it
    ''' for storing and lists it; a failure is logged and the dialog is always disposed.
    ''' </summary>
    Private Sub btnAddCluster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim newCluster As Cluster
        Dim splitArr() As String
        Dim addedServer As Server = Nothing
        Dim ipString As String = String.Empty
        Dim tempFrmEdit As New frmEditCluster

        Try
            ' Hands this form to the dialog through its Tag before showing it modally.
            tempFrmEdit.Tag = Me
            tempFrmEdit.ShowDialog()
            If tempFrmEdit.FormResult = frmEditCluster.StoreResult.Success Then
                ' Decremented before the constructor call so each new cluster gets a fresh
                ' negative ID, distinct from earlier ones.
                Me.currentInterface = Me.currentInterface - 1

                newCluster = New Cluster(tempFrmEdit.txtClusterName.Text, Me.currentInterface)
                newCluster.RedundancyEnabled = tempFrmEdit.chkEnableRedundancy.Checked
                newCluster.SendOnlyFromActiveServer = tempFrmEdit.chkSendOnlySMSFromActiveServer.Checked
                newCluster.ConnectToActiveServer = tempFrmEdit.chkAlwaysConnected.Checked
                splitArr = New String() {tempFrmEdit.txtPrimaryServerIP4.Text, ".", tempFrmEdit.txtPrimaryServerIP3.Text, ".", tempFrmEdit.txtPrimaryServerIP2.Text, ".", tempFrmEdit.txtPrimaryServerIP1.Text}
                addedServer = New Server(String.Concat(splitArr), tempFrmEdit.txtPrimaryServerUsername.Text, tempFrmEdit.txtPrimaryServerPassword.Text)
                newCluster.SetServer(addedServer, True)

                ' A stand-by server is created only when redundancy is on, otherwise the new
                ' cluster has only a primary.
                If newCluster.RedundancyEnabled Then
                    splitArr = New String() {tempFrmEdit.txtStandByServerIP4.Text, ".", tempFrmEdit.txtStandByServerIP3.Text, ".", tempFrmEdit.txtStandByServerIP2.Text, ".", tempFrmEdit.txtStandByServerIP1.Text}
                    addedServer = New Server(String.Concat(splitArr), tempFrmEdit.txtStandByServerUsername.Text, tempFrmEdit.txtStandByServerPassword.Text)
                    newCluster.SetServer(addedServer, False)
                End If


                ' The ID serves as the collection key and as the list item's key and image key,
                ' which is how btnModifyCluster_Click later tells new clusters from existing ones.
                Me.collectionToStore.Add(newCluster, newCluster.ID)
                Me.lstClusters.Items.Add(newCluster.ID, newCluster.Name, newCluster.ID)
                Me.SetClusterModified(sender, e)
            End If
        Catch ex As Exception
            Utility.Module_Log.WriteToLogFile(ex)
        Finally
            tempFrmEdit.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected cluster into the edit dialog, then writes the results back into the same
    ''' object; nothing happens without a selection.
    ''' </summary>
    Private Sub btnModifyCluster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim currentCluster As Cluster
        Dim tempFrmEdit As New frmEditCluster
        Dim serverAdd As Server = Nothing

        Try
            If Me.lstClusters.SelectedItems.Count > 0 Then

                Dim serverArr() As String
                Dim ipAddress As String = String.Empty
                ' A negative image key marks a cluster from btnAddCluster_Click, fetched from
                ' collectionToStore; otherwise the cluster is looked up by its list text in
                ' ClusterCollection.
                If CInt(Me.lstClusters.SelectedItems(0).ImageKey) < 0 Then
                    currentCluster = CType(Me.collectionToStore(Me.lstClusters.SelectedItems(0).ImageKey), Cluster)
                Else
                    currentCluster = ClusterCollection.Instance(Me.lstClusters.SelectedItems(0).Text)
                End If
                If Not currentCluster Is Nothing Then
                    tempFrmEdit.txtClusterName.Text = currentCluster.Name
                    tempFrmEdit.chkEnableRedundancy.Checked = currentCluster.RedundancyEnabled
                    tempFrmEdit.chkAlwaysConnected.Checked = currentCluster.ConnectToActiveServer
                    tempFrmEdit.chkSendOnlySMSFromActiveServer.Checked = currentCluster.SendOnlyFromActiveServer
                    ' fillIpAddress takes slot 1 for the primary address and 2 for the stand-by,
                    ' matching the two sets of octet boxes.
                    tempFrmEdit.fillIpAddress(currentCluster.PrimaryServer.IPAddress, 1)
                    ' An address equal to NOT_CONFIGURED_SERVER checks the dialog's "not
                    ' configured" box and locks its octet fields.
                    If currentCluster.PrimaryServer.IPAddress = ServiceContants.NOT_CONFIGURED_SERVER Then
                        tempFrmEdit.chkNoConfiguredPrimaryServer.Checked = True
                        tempFrmEdit.txtPrimaryServerIP4.Enabled = False
                        tempFrmEdit.txtPrimaryServerIP3.Enabled = False
                        tempFrmEdit.txtPrimaryServerIP2.Enabled = False
                        tempFrmEdit.txtPrimaryServerIP1.Enabled = False
                    End If

                    tempFrmEdit.txtPrimaryServerUsername.Text = currentCluster.PrimaryServer.User
                    tempFrmEdit.txtPrimaryServerPassword.Text = currentCluster.PrimaryServer.Password
                    ' Stand-by fields are filled only when the cluster has a stand-by server.
                    If Not currentCluster.StandByServer Is Nothing Then
                        Me.grpStandBy.Visible = True
                        tempFrmEdit.fillIpAddress(currentCluster.StandByServer.IPAddress, 2)
                        If currentCluster.StandByServer.IPAddress = ServiceContants.NOT_CONFIGURED_SERVER Then
                            tempFrmEdit.chkNoConfiguredStandByServer.Checked = True
                            tempFrmEdit.txtStandByServerIP4.Enabled = False
                            tempFrmEdit.txtStandByServerIP3.Enabled = False
                            tempFrmEdit.txtStandByServerIP2.Enabled = False
                            tempFrmEdit.txtStandByServerIP1.Enabled = False
                        End If
                        tempFrmEdit.txtStandByServerUsername.Text = currentCluster.StandByServer.User
                        tempFrmEdit.txtStandByServerPassword.Text = currentCluster.StandByServer.Password
                    End If
                Else
                    Me.grpStandBy.Visible = False

                End If

                ' The dialog also receives the cluster object itself and is put into edit mode
                ' before it is shown.
                tempFrmEdit.objCurrentCluster = currentCluster
                tempFrmEdit.EditMode = True
                tempFrmEdit.ShowDialog()

                ' Both branches write the same properties back; they differ only in that an
                ' existing cluster is also queued in collectionCanModifyCurrent.
                If tempFrmEdit.FormResult = frmEditCluster.StoreResult.Success Then
                    If CInt(Me.lstClusters.SelectedItems(0).ImageKey) < 0 Then
                        currentCluster.RedundancyEnabled = tempFrmEdit.chkEnableRedundancy.Checked
                        currentCluster.SendOnlyFromActiveServer = tempFrmEdit.chkSendOnlySMSFromActiveServer.Checked
                        currentCluster.ConnectToActiveServer = tempFrmEdit.chkAlwaysConnected.Checked
                        currentCluster.SetName(tempFrmEdit.txtClusterName.Text)

                        serverArr = New String() {tempFrmEdit.txtPrimaryServerIP4.Text, ".", tempFrmEdit.txtPrimaryServerIP3.Text, ".", tempFrmEdit.txtPrimaryServerIP2.Text, ".", tempFrmEdit.txtPrimaryServerIP1.Text}
                        serverAdd = New Server(String.Concat(serverArr), tempFrmEdit.txtPrimaryServerUsername.Text, tempFrmEdit.txtPrimaryServerPassword.Text)
                        currentCluster.SetServer(serverAdd, True)

                        If tempFrmEdit.chkEnableRedundancy.Checked Then
                            serverArr = New String() {tempFrmEdit.txtStandByServerIP4.Text, ".", tempFrmEdit.txtStandByServerIP3.Text, ".", tempFrmEdit.txtStandByServerIP2.Text, ".", tempFrmEdit.txtStandByServerIP1.Text}
                            serverAdd = New Server(String.Concat(serverArr), tempFrmEdit.txtStandByServerUsername.Text, tempFrmEdit.txtStandByServerPassword.Text)
                            currentCluster.SetServer(serverAdd, False)
                        Else
                            ' With redundancy off, the stand-by slot is cleared by passing
                            ' Nothing.
                            currentCluster.SetServer(Nothing, False)
                        End If
                    Else
                        currentCluster.SetName(tempFrmEdit.txtClusterName.Text)
                        currentCluster.RedundancyEnabled = tempFrmEdit.chkEnableRedundancy.Checked
                        currentCluster.SendOnlyFromActiveServer = tempFrmEdit.chkSendOnlySMSFromActiveServer.Checked
                        currentCluster.ConnectToActiveServer = tempFrmEdit.chkAlwaysConnected.Checked

                        serverArr = New String() {tempFrmEdit.txtPrimaryServerIP4.Text, ".", tempFrmEdit.txtPrimaryServerIP3.Text, ".", tempFrmEdit.txtPrimaryServerIP2.Text, ".", tempFrmEdit.txtPrimaryServerIP1.Text}
                        serverAdd = New Server(String.Concat(serverArr), tempFrmEdit.txtPrimaryServerUsername.Text, tempFrmEdit.txtPrimaryServerPassword.Text)
                        currentCluster.SetServer(serverAdd, True)
                        If tempFrmEdit.chkEnableRedundancy.Checked Then
                            serverArr = New String() {tempFrmEdit.txtStandByServerIP4.Text, ".", tempFrmEdit.txtStandByServerIP3.Text, ".", tempFrmEdit.txtStandByServerIP2.Text, ".", tempFrmEdit.txtStandByServerIP1.Text}
                            serverAdd = New Server(String.Concat(serverArr), tempFrmEdit.txtStandByServerUsername.Text, tempFrmEdit.txtStandByServerPassword.Text)
                            currentCluster.SetServer(serverAdd, False)
                        Else
                            currentCluster.SetServer(Nothing, False)
                        End If
                        ' Existing clusters are updated in place and recorded here; new ones are
                        ' already held in collectionToStore by reference.
                        Me.collectionCanModifyCurrent.Add(currentCluster, Nothing, Nothing, Nothing)
                    End If
                    ' The list text is refreshed from the name now held by the dialog's
                    ' objCurrentCluster, so a rename shows in the list.
                    If Not Me.lstClusters.SelectedItems(0).Text = tempFrmEdit.objCurrentCluster.Name Then Me.lstClusters.SelectedItems(0).Text = tempFrmEdit.objCurrentCluster.Name
                    ' Re-runs the selection handler to redraw the detail panel from the edited
                    ' cluster, then marks the cluster page as modified.
                    Me.lstClusters_SelectedIndexChanged(Me, Nothing)
                    Me.SetClusterModified(sender, e)
                End If
            End If
        Catch ex As Exception
            Utility.Module_Log.WriteToLogFile(ex)
        Finally
            tempFrmEdit.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Shows the selected cluster's settings in the read-only detail panel, and enables modify and
    ''' delete only in edit mode.
    ''' </summary>
    Private Sub lstClusters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim currentCluster As Cluster
        If Me.lstClusters.SelectedItems.Count > 0 Then
            ' Outside edit mode a selection only displays details; the buttons keep whatever state
            ' they had.
            If Me.modifyMode Then
                Me.btnModifyCluster.Enabled = True
                Me.btnDeleteList.Enabled = True
            End If
            Dim tempFrmEdit As New frmEditCluster
            ' The detail panel always looks the cluster up by its displayed name in
            ' ClusterCollection.
            currentCluster = ClusterCollection.Instance(Me.lstClusters.SelectedItems(0).Text)
            If Not currentCluster Is Nothing Then
                Me.chkEnableClusterRedundancy.Checked = currentCluster.RedundancyEnabled
                Me.chkAlwaysConnected.Checked = currentCluster.ConnectToActiveServer
                Me.chkSendOnlySMSFromActiveServer.Checked = currentCluster.SendOnlyFromActiveServer
                ' Slot 1 fills the primary octet boxes; the "not configured" box is set or cleared
                ' explicitly so it never keeps the previous cluster's state.
                Me.fillIpAddress(currentCluster.PrimaryServer.IPAddress, 1)
                If currentCluster.PrimaryServer.IPAddress = ServiceContants.NOT_CONFIGURED_SERVER Then
                    Me.chkNoConfiguredPrimary.Checked = True
                Else
                    Me.chkNoConfiguredPrimary.Checked = False
                End If
                Me.txtPrimaryUserName.Text = currentCluster.PrimaryServer.User
                Me.txtPrimaryPassword.Text = currentCluster.PrimaryServer.Password
                ' The stand-by group is shown only for clusters that have a stand-by server and
                ' hidden otherwise.
                If Not currentCluster.StandByServer Is Nothing Then
                    Me.grpStandBy.Visible = True
                    Me.fillIpAddress(currentCluster.StandByServer.IPAddress, 2)
                    If currentCluster.StandByServer.IPAddress = ServiceContants.NOT_CONFIGURED_SERVER Then
                        Me.chkNoConfiguredStandBy.Checked = True
                    Else
                        Me.chkNoConfiguredStandBy.Checked = False
                    End If
                    Me.txtStandByUserName.Text = currentCluster.StandByServer.User
                    Me.txtStandByPassword.Text = currentCluster.StandByServer.Password
                Else
                    Me.grpStandBy.Visible = False
                End If
            End If

        Else
            ' With no selection, modify and delete are turned off in every mode.
            Me.btnModifyCluster.Enabled = False
            Me.btnDeleteList.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Checking "not configured" locks the primary octet boxes and writes the marker into IP4 with
    ''' the other three emptied; unchecking only unlocks them and leaves their text alone.
    ''' </summary>
    Private Sub chkNotConfiguredPrimary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.txtPrimaryIP4.Enabled = Not Me.chkNoConfiguredPrimary.Checked
        Me.txtPrimaryIP3.Enabled = Not Me.chkNoConfiguredPrimary.Checked
        Me.txtPrimaryIP2.Enabled = Not Me.chkNoConfiguredPrimary.Checked
        Me.txtPrimaryIP1.Enabled = Not Me.chkNoConfiguredPrimary.Checked
        If Me.chkNoConfiguredPrimary.Checked Then
            Me.txtPrimaryIP4.Text = ServiceContants.NOT_CONFIGURED_SERVER
            Me.txtPrimaryIP3.Text = String.Empty
            Me.txtPrimaryIP2.Text = String.Empty
            Me.txtPrimaryIP1.Text = String.Empty
        End If
        ' Every toggle marks the cluster page as modified, whether or not the text changed.
        Me.SetClusterModified(sender, e)
    End Sub
    ''' <summary>
    ''' Does for the stand-by octet boxes what chkNotConfiguredPrimary_CheckedChanged does for the
    ''' primary ones, including marking the cluster page as modified.
    ''' </summary>
    Private Sub chkNotConfiguredStandBy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.txtStandByIP4.Enabled = Not Me.chkNoConfiguredStandBy.Checked
        Me.txtStandByIP3.Enabled = Not Me.chkNoConfiguredStandBy.Checked
        Me.txtStandByIP2.Enabled = Not Me.chkNoConfiguredStandBy.Checked
        Me.txtStandByIP1.Enabled = Not Me.chkNoConfiguredStandBy.Checked
        If Me.chkNoConfiguredStandBy.Checked Then
            Me.txtStandByIP4.Text = ServiceContants.NOT_CONFIGURED_SERVER
            Me.txtStandByIP3.Text = String.Empty
            Me.txtStandByIP2.Text = String.Empty
            Me.txtStandByIP1.Text = String.Empty
        End If
        Me.SetClusterModified(sender, e)
    End Sub

End Class
