Imports System.Collections.ObjectModel
Imports System.Text
Imports System.Security

Imports System.ComponentModel
Imports System.Runtime.InteropServices


Imports System.Data.SqlClient

Imports SchedulerLib
Imports CalendarControls.Calendar
Imports Utility

Imports xltnet.ConnectionHelper
Imports ValvoTro

Imports SMSServerCOM.CorePlatform.Entity
Imports SMSServerCOM.CorePlatform.Persistent
Imports SMSServerCOM.CorePlatform.Persistent.Repository

Imports System.ComponentModel.Design

Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Ipc
Imports System.Runtime.Serialization.Formatters


Partial Public Class frmParameter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds clusters keyed by the ImageKey text of their list item. It is used only for items
    ''' whose ImageKey is negative.
    ''' </summary>
    Private aes As Collection
    ' added in v2.0.1 for multi cluster support
    Private aet As Collection

#Region "events"

    ''' <summary>
    ''' Handles the click event of the delete button for cluster client side
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">EventArgs.</param>
    Private Sub cmdClusterDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim objCluster As Cluster
        Dim iAnswer As Integer

        ' Get the clicked node.
        If Me.treeAlarm.SelectedItems.Count() > 0 Then
            ' Make sure the SelectedNode is a node for the servers.
            If CInt(Me.treeAlarm.SelectedItems(0).ImageKey) < 0 Then
                ' A negative ImageKey doubles as the key of the cluster in aes. Other items are
                ' looked up in ClusterCollection by their displayed text. Every selected item's
                ' ImageKey must parse as an integer, or CInt throws.
                objCluster = CType(Me.aes(Me.treeAlarm.SelectedItems(0).ImageKey), Cluster)
            Else
                objCluster = ClusterCollection.Instance.Item(Me.treeAlarm.SelectedItems(0).Text)
            End If
            ' Nothing means no cluster matched. In that case no prompt appears and the list is
            ' left as it is.
            If Not objCluster Is Nothing Then

                ' The style flags add up to 52: YesNo 4 + Critical 16 + Question 32. The two icon
                ' values together make 48, which is the value of the Exclamation icon.
                iAnswer = MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_CONF_DELETE_SERV), _
                                                       MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, _
                                                       ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.TITLE_PARAMETERS))

                If iAnswer = MsgBoxResult.Yes Then
                    ' Clusters with a negative key are dropped from aes. Other clusters are added
                    ' to aet under their ID instead, and Collection.Add throws if that ID is
                    ' already in aet.
                    If CInt(Me.treeAlarm.SelectedItems(0).ImageKey) < 0 Then
                        Me.aes.Remove(Me.treeAlarm.SelectedItems(0).ImageKey)
                    Else
                        ' saved instantly
                        Me.aet.Add(objCluster, objCluster.ID, Nothing, Nothing)
                    End If

                    ' The list item disappears only if its Name equals the cluster ID.
                    Me.treeAlarm.Items.RemoveByKey(objCluster.ID)
                    ' This reuses the menu handler to show the alarm server page after the
                    ' removal.
                    Me.menuTreeAlarmServer_Click(sender, e)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the click event for the menu item used to access the alarm server page.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">EventArgs'</param>
    Private Sub menuTreeAlarmServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ShowPage(PageModified.AlarmServer)
    End Sub

    ''' <summary>
    ''' Handles the click event for the data source page.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">EventArgs'</param>
    Private Sub menuTreeDataSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ShowPage(PageModified.DataSource)
    End Sub

    ''' <summary>
    ''' Handles the click event for the serial port page.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">EventArgs'</param>
    Private Sub menuTreeSerialPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ShowPage(PageModified.SerialPort)
    End Sub

    ''' <summary>
    ''' Handles the click event for the message page.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">EventArgs'</param>
    Private Sub menuTreeMessages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ShowPage(PageModified.Messages)
    End Sub

#Region "branch nodes"

    ''' <summary>
    ''' Handles the click event for the checkbox used to activate alarm escalation.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">EventArgs'</param>
    Private Sub cbAllowEscalation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Only Enabled changes here, never Checked. Each control needs cbAllowEscalation plus its
        ' own parent checks. For instance, txtMailSuffix needs cbAllowEscalation, cbHierarchy and
        ' cbEscalationActivated2 checked and cbUseClassMail unchecked. A child checkbox keeps its
        ' Checked value while disabled, which is why every line tests the whole chain.
        Me.cbEscalationActivated.Enabled = Me.cbAllowEscalation.Checked
        Me.txtEscalationDelay.Enabled = Me.cbAllowEscalation.Checked And Me.cbEscalationActivated.Checked
        Me.cbHierarchy.Enabled = Me.cbAllowEscalation.Checked
        Me.txtSecondLevelDelay.Enabled = Me.cbAllowEscalation.Checked And Me.cbHierarchy.Checked
        Me.lblFirstLevel.Enabled = Me.cbAllowEscalation.Checked
        Me.lblEscalationDelay.Enabled = Me.cbAllowEscalation.Checked And Me.cbEscalationActivated.Checked
        Me.lblSecondLevel.Enabled = Me.cbAllowEscalation.Checked And Me.cbHierarchy.Checked
        Me.cbEscalationActivated2.Enabled = Me.cbAllowEscalation.Checked And Me.cbHierarchy.Checked
        Me.cbUseClassMail.Enabled = Me.cbAllowEscalation.Checked And Me.cbHierarchy.Checked And Me.cbEscalationActivated2.Checked
        Me.txtMailSuffix.Enabled = Me.cbAllowEscalation.Checked And Me.cbHierarchy.Checked And Me.cbEscalationActivated2.Checked And Not Me.cbUseClassMail.Checked
        Me.ShowPage(PageModified.SMS)

    End Sub

    ''' <summary>
    ''' Handles the leave event for the textbox containing the primary mobile number (priority 1) used for escalation
    ''' </summary>
    ''' <param name="sender">Tehe sender</param>
    ''' <param name="e">The event arguments.</param>
    Private Sub txtFirstLevelAddress_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The alarm server page is shown first. Text of exactly three characters then sends a Tab;
        ' shorter or longer text does not.
        Me.menuTreeAlarmServer_Click(sender, e)
        If Me.txtFirstLevelAddress.Text.Length = 3 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Handles the leave event for the textbox containing the secondary mobile number (priority 1) used for escalation.
    ''' </summary>
    ''' <param name="sender">Tehe sender</param>
    ''' <param name="e">The event arguments.</param>
    Private Sub txtSecondLevelAddress_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.menuTreeAlarmServer_Click(sender, e)
        If Me.txtSecondLevelAddress.Text.Length = 3 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' This tests txtWarningStartMinute, whichever control raised the event.
    ''' </summary>
    Private Sub NumericTextBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.menuTreeAlarmServer_Click(sender, e)
        If Me.txtWarningStartMinute.Text.Length = 3 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt2DelaySecond_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.menuTreeAlarmServer_Click(sender, e)
        If Me.txt2DelaySecond.Text.Length = 3 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Same three-character rule as the other Leave handlers, applied to the SMS limit fields.
    ''' </summary>
    Private Sub txtSMSLimitCount_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.menuTreeAlarmServer_Click(sender, e)
        If Me.txtSMSLimitCount.Text.Length = 3 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtSMSLimitPeriod_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.menuTreeAlarmServer_Click(sender, e)
        If Me.txtSMSLimitPeriod.Text.Length = 3 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtMaxSMSDay_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.menuTreeAlarmServer_Click(sender, e)
        If Me.txtMaxSMSDay.Text.Length = 3 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtMaxSMSOverall_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.menuTreeAlarmServer_Click(sender, e)
        If Me.txtMaxSMSOverall.Text.Length = 3 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Handles the keydown event for the textbox containing the phone number.
    ''' </summary>
    ''' <param name="sender">Tehe sender</param>
    ''' <param name="e">The event arguments.</param>
    Private Sub txtUserGSM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            ' Backspace returns before the numeric filter and never sends a Tab.
            Case Keys.Back : Exit Sub
            Case Else
                Me.txtNumericTextBox_KeyDown(sender, e)
                ' In modify mode the filter has already suppressed the period (OemPeriod 190,
                ' Decimal 110), so no dot is typed and focus jumps to the next field. Outside
                ' modify mode the dot is typed and the Tab is still sent.
                If e.KeyValue = Keys.OemPeriod Or e.KeyValue = Keys.Decimal Then
                    SendKeys.Send("{TAB}")
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Handles the click event for the checkbox used to activate alarm broadcasting.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">EventArgs'</param>
    Private Sub cbActivateBroadcast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.txtBroadcastStart.Enabled = Me.cbBroadcast.Checked
        Me.txtBroadcastBreak.Enabled = Me.cbBroadcast.Checked
    End Sub

    ''' <summary>
    ''' Handles the keydown event for numeric textboxes: only digits and navigation keys are accepted.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">The event arguments.</param>
    Private Sub txtNumericTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' When modifyMode is False, every key passes through unfiltered.
        If Me.modifyMode Then
            ' Shift is rejected outright because KeyValue ignores modifiers. Shift+8 still reports
            ' 56, so the range check below would let the shifted symbol through.
            If e.Shift Then
                e.SuppressKeyPress = True
            End If
            ' The values 48 to 57 are the top-row digit keys D0 to D9. NumPad0 to NumPad9 are 96
            ' to 105 and pass through the last clause. Every other key, including letters and Ctrl
            ' shortcuts, is suppressed.
            If (e.KeyValue < 48 Or e.KeyValue > 57) And _
               Not (e.KeyCode = Keys.Delete) And _
               Not (e.KeyCode = Keys.Back) And _
               Not (e.KeyCode = Keys.Up) And _
               Not (e.KeyCode = Keys.Down) And _
               Not (e.KeyCode = Keys.Left) And _
               Not (e.KeyCode = Keys.Right) And _
               Not (e.KeyCode = Keys.Home) And _
               Not (e.KeyCode = Keys.End) And _
               (e.KeyCode < Keys.NumPad0 Or e.KeyCode > Keys.NumPad9) Then
                e.SuppressKeyPress = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles the click event for the checkbox used to activate toll free categories for broadcasting.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">EventArgs'</param>
    Private Sub cbBroadcastTollFree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The textbox is enabled while the checkbox is checked, like the status pair
        ' below.
        Me.txtTollFreeBroadcast.Enabled = Me.cbBroadcastTollFree.Checked
        Me.ShowPage(PageModified.Messages)

    End Sub

    ''' <summary>
    ''' Handles the click event for the checkbox used to activate status categories for broadcasting.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">EventArgs'</param>
    Private Sub cbBroadcastStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.txtStatusBroadcast.Enabled = Me.cbBroadcastStatus.Checked
        Me.cmbStatusBroadcast.Enabled = Me.cbBroadcastStatus.Checked

    End Sub

    ''' <summary>
    ''' Enables or disables the SMS limit fields, resetting them to their defaults when the default limits are used.
    ''' </summary>
    Private Sub UpdateSMSLimitControls()

        ' There are three states. Limits off disables everything. Limits on with defaults disables
        ' the fields and overwrites them with the defaults. Limits on without defaults enables
        ' them.
        If Me.cbSMSLimit.Checked Then
            Me.cbSMSLimitDefault.Enabled = True
            If Not Me.cbSMSLimitDefault.Checked Then
                Me.txtSMSLimitCount.Enabled = True
                Me.txtSMSLimitPeriod.Enabled = True
                Me.txtMaxSMSDay.Enabled = True
                Me.txtMaxSMSOverall.Enabled = True
            Else
                Me.txtSMSLimitCount.Enabled = False
                Me.txtSMSLimitPeriod.Enabled = False
                Me.txtMaxSMSDay.Enabled = False
                Me.txtMaxSMSOverall.Enabled = False
                ' Any custom values typed earlier are lost once default limits are chosen.
                Me.txtSMSLimitCount.Text = ConstantsUI.DEFAULT_SMS_LIMIT_COUNT
                Me.txtSMSLimitPeriod.Text = ConstantsUI.DEFAULT_SMS_LIMIT
                Me.txtMaxSMSDay.Text = ConstantsUI.DEFAULT_SMS_LIMIT
                Me.txtMaxSMSOverall.Text = ConstantsUI.DEFAULT_MAX_SMS_OVERALL
            End If
        Else
            ' Turning limits off keeps whatever text the fields hold; only their Enabled state
            ' changes.
            Me.cbSMSLimitDefault.Enabled = False
            Me.txtSMSLimitCount.Enabled = False
            Me.txtSMSLimitPeriod.Enabled = False
            Me.txtMaxSMSDay.Enabled = False
            Me.txtMaxSMSOverall.Enabled = False
        End If

    End Sub

#End Region

#Region "utilities"

    ''' <summary>
    ''' Checks if the information entered in the online help page is correct.
    ''' </summary>
    ''' <returns>TRUE if information is correct, else a message is shown and FALSE is returned.</returns>
    Private Function ApplyOnlineHelp() As Boolean

        ' The checks do not return early, so every failing rule shows its own message. An empty
        ' password with a filled repeat field produces two messages.
        Try
            ApplyOnlineHelp = True

            ' if information entered (DURING APPLY ONLY)
            If Me.cbOnLineHelp.Checked Then
                If Me.txtHelpPassword.Text <> Me.txtHelpPasswordAgain.Text Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_HELP_DIFF_PASS), MsgBoxStyle.Critical, _
                        ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.TITLE_PARAMETERS))
                    ApplyOnlineHelp = False
                End If

                If Me.txtHelpPassword.Text = String.Empty Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_HELP_NO_PASS), MsgBoxStyle.Critical, _
                        ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.TITLE_PARAMETERS))
                    ApplyOnlineHelp = False
                End If
            End If

            ' This runs whether or not online help is checked. A password with special characters
            ' blocks apply even while online help is off.
            If Me.txtHelpPassword.Text <> String.Empty Then
                If ContainsSpecialChars(Me.txtHelpPassword.Text) Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_HELP_WRONG_PASS), MsgBoxStyle.Critical, _
                        ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.TITLE_PARAMETERS))
                    ApplyOnlineHelp = False
                End If
            End If

        Catch ex As Exception
            ' An exception is only logged. The caller gets False, and no message is shown here.
            WriteToLogFile(ex)
            ApplyOnlineHelp = False
        End Try

    End Function

    ''' <summary>
    ''' Checks if the information entered in the category page is correct.
    ''' </summary>
    ''' <returns>TRUE if information is correct, else a message is shown and FALSE is returned.</returns>
    Private Function ApplyCategories() As Boolean
        Try
            ApplyCategories = True

            ' Each filter is checked only when its IniConfig setting is 0.
            If IniConfig.Instance.AlarmCategories = 0 Then

                ' This rejects a filter that starts or ends with ";" or contains "; ". For
                ' example, "A;B" passes, while ";A", "A;" and "A; B" fail. An empty filter passes
                ' this test.
                If Strings.Left(Me.txtGroupFilter.Text, 1) = ";" Or _
                   InStr(Me.txtGroupFilter.Text, "; ") <> 0 Or _
                   Strings.Right(Me.txtGroupFilter.Text, 1) = ";" Then

                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_GROUP) & _
                                          ControlChars.NewLine & ControlChars.NewLine & _
                                          ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_SYNTAX) & _
                                          ConstantsUI.CAT_MSG_SEPARATOR & _
                                          ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_SYNTAX_2) & _
                                          ConstantsUI.CAT_MSG_SPACES & _
                                          ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_GROUP_2) & _
                                          ConstantsUI.CAT_MSG_END, _
                                          MsgBoxStyle.Critical, _
                                          ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.TITLE_PARAMETERS))
                    ApplyCategories = False
                End If

                ' This runs even after the separator test has failed, so one field can raise the
                ' same message twice.
                If Not IsCategoriesContentValid(Me.txtGroupFilter.Text) Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_GROUP) & _
                                          ControlChars.NewLine & ControlChars.NewLine & _
                                          ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_SYNTAX) & _
                                          ConstantsUI.CAT_MSG_SEPARATOR & _
                                          ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_SYNTAX_2) & _
                                          ConstantsUI.CAT_MSG_SPACES & _
                                          ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_GROUP_2) & _
                                          ConstantsUI.CAT_MSG_END, _
                                          MsgBoxStyle.Critical, _
                                          ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.TITLE_PARAMETERS))
                    ApplyCategories = False
                End If

            End If

            ' The tag and name filters get only the separator test, not IsCategoriesContentValid.
            If IniConfig.Instance.AlarmTagFilter = 0 Then
                If Strings.Left(Me.txtTagFilter.Text, 1) = ";" Or _
                   InStr(Me.txtTagFilter.Text, "; ") <> 0 Or _
                   Strings.Right(Me.txtTagFilter.Text, 1) = ";" Then

                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_TAG) & _
                                       ControlChars.NewLine & ControlChars.NewLine & _
                                       ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_SYNTAX) & _
                                       ConstantsUI.CAT_MSG_SEPARATOR & _
                                       ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_SYNTAX_2) & _
                                       ConstantsUI.CAT_MSG_SPACES & _
                                       ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_TAG_2) & _
                                       ConstantsUI.CAT_MSG_END, _
                                       MsgBoxStyle.Critical, _
                                       ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.TITLE_PARAMETERS))
                    ApplyCategories = False
                End If
            End If

            If IniConfig.Instance.AlarmNameFilter = 0 Then
                If Strings.Left(Me.txtNameFilter.Text, 1) = ";" Or _
                   InStr(Me.txtNameFilter.Text, "; ") <> 0 Or _
                   Strings.Right(Me.txtNameFilter.Text, 1) = ";" Then

                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_NAME) & _
                                       ControlChars.NewLine & ControlChars.NewLine & _
                                       ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_SYNTAX) & _
                                       ConstantsUI.CAT_MSG_SEPARATOR & _
                                       ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_SYNTAX_2) & _
                                       ConstantsUI.CAT_MSG_SPACES & _
                                       ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.MSG_ERR_WRONG_CAT_NAME_2) & _
                                       ConstantsUI.CAT_MSG_END, _
                                       MsgBoxStyle.Critical, _
                                       ResourceManagerContainer.Instance.Resourcer.GetString(ConstantsUI.TITLE_PARAMETERS))
                    ApplyCategories = False
                End If
            End If

        Catch ex As Exception
            WriteToLogFile(ex)
            ApplyCategories = False
        End Try

    End Function

#End Region

End Class
