Imports Utility
Public Class frmEditCluster

    ''' <summary>
    ''' Set by the caller before the form is used. When True, the duplicate-name check reads
    ''' objCurrentCluster.ID whenever a name matches, so objCurrentCluster must be set in that mode.
    ''' </summary>
    Public EditMode As Boolean
    Public objCurrentCluster As Cluster
    ''' <summary>
    ''' The caller reads this after the form closes. Success is set only when every check in
    ''' VerifyDataBeforeAddOrUpdate passes; Cancel and the empty-name and duplicate-name paths set
    ''' NoSuccess.
    ''' </summary>
    Public FormResult As StoreResult
    Public Enum StoreResult
        NoSuccess
        Success
    End Enum

    ''' <summary>
    ''' Closes without any validation, so the caller sees NoSuccess.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.FormResult = StoreResult.NoSuccess
        Me.Close()
    End Sub

    Private Sub buttonOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Try
            ' The empty-name test runs here, before any other check, so
            ' VerifyDataBeforeAddOrUpdate can assume the name box holds text.
            If Me.TextBoxClusterName.Text = String.Empty Then
                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("DeviceErr"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("CAPTION_WARNING"))
                Me.FormResult = StoreResult.NoSuccess
                Exit Sub
            End If
            VerifyDataBeforeAddOrUpdate(Me.EditMode)
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' The checks run in a fixed order: name, redundancy address pair, primary address, primary
    ''' credentials, then standby address and credentials. The first failure shows a message and
    ''' returns, leaving the form open for correction. Only a full pass sets Success and closes the
    ''' form.
    ''' </summary>
    Private Sub VerifyDataBeforeAddOrUpdate(ByVal editMode As Boolean)
        Dim CurCluster As Cluster
        Try
            ' The duplicate-name check runs in both modes. In EditMode the cluster being edited
            ' (the one with its ID) is skipped, so an edited cluster can keep its own name.
            For Each CurCluster In ClusterCollection.Instance.Clusters
                If CurCluster.Name = Me.TextBoxClusterName.Text AndAlso Not (editMode AndAlso CurCluster.ID = objCurrentCluster.ID) Then
                    ' The call is late bound on the form's Tag, so Tag must hold an object that
                    ' exposes AddClusterNames. A matching name is rejected only when that call
                    ' returns False; otherwise the loop goes on.
                    If Me.Tag.AddClusterNames(Me.TextBoxClusterName.Text) = False Then
                        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgClusterNameExists"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("CAPTION_WARNING"))
                        Me.FormResult = StoreResult.NoSuccess
                        Exit Sub
                    End If
                End If
            Next

            If Me.CheckEnableRedundancy.Checked Then
                ' If both servers are set to local, both would hold the same loopback address, so
                ' the pair is rejected.
                If Me.CheckPrimaryLocal.Checked And Me.CheckStandbyLocal.Checked Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgLoaclIpsCheck"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("CAPTION_WARNING"))
                    Exit Sub
                End If
                If (Me.CheckPrimaryLocal.Checked = False And Me.CheckStandbyLocal.Checked = False) And (Me.IPPrimary1.Text = Me.IPStandby1.Text And Me.IPPrimary2.Text = Me.IPStandby2.Text And Me.IPPrimary3.Text = Me.IPStandby3.Text And Me.IPPrimary4.Text = Me.IPStandby4.Text) Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgIPsDoubleError"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("CAPTION_WARNING"))
                    Exit Sub
                End If
            End If
            If Me.CheckPrimaryLocal.Checked = False AndAlso (Me.IPPrimary1.Text = String.Empty Or Me.IPPrimary2.Text = String.Empty Or Me.IPPrimary3.Text = String.Empty Or Me.IPPrimary4.Text = String.Empty) Then
                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgPrimIpCheck"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("CAPTION_WARNING"))
                Exit Sub
            End If
            ' Primary credentials are required whether or not redundancy is on.
            If Me.txtPrimaryUsername.Text = String.Empty Or Me.txtPrimaryPassword.Text = String.Empty Then
                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgPrimaryAuth"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("CAPTION_WARNING"))
                Exit Sub
            End If
            ' The standby fields are validated only with redundancy enabled; when it is disabled
            ' they are cleared by the redundancy checkbox handler.
            If Me.CheckEnableRedundancy.Checked Then
                If Me.CheckStandbyLocal.Checked = False AndAlso (Me.IPStandby1.Text = String.Empty Or Me.IPStandby2.Text = String.Empty Or Me.IPStandby3.Text = String.Empty Or Me.IPStandby4.Text = String.Empty) Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgStandbyIpCheck"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("CAPTION_WARNING"))
                    Exit Sub
                End If
                If Me.txtStandbyUsername.Text = String.Empty Or Me.txtStandbyPassword.Text = String.Empty Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgStandbyAuth"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("CAPTION_WARNING"))
                    Exit Sub
                End If
            End If

            ' FormResult must be set before Close, because the caller reads it once the form has
            ' closed.
            Me.FormResult = StoreResult.Success
        Me.Close()
        Catch ex As Exception
            Utility.Module_Log.WriteToLogFile(ex)
        End Try
    End Sub
    Private Sub CheckEnableRedundancy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.CheckEnableSwitchBack.Enabled = Me.CheckEnableRedundancy.Checked
        Me.GroupBoxStandbyServer.Visible = Me.CheckEnableRedundancy.Checked

    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to CheckEnableRedundancy.CheckedChanged. It shows or
    ''' hides the standby group and enables switch-back to match the redundancy checkbox.
    ''' </summary>
    Private Sub CheckEnableSwitchBack_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckEnableRedundancy.CheckedChanged
        Me.CheckEnableSwitchBack.Enabled = Me.CheckEnableRedundancy.Checked
        Me.GroupBoxStandbyServer.Visible = Me.CheckEnableRedundancy.Checked
        ' Turning redundancy off clears every standby input and the switch-back and send-only
        ' options, so re-enabling redundancy starts from empty fields.
        If Not CheckEnableRedundancy.Checked Then
            Me.IPStandby1.Text = String.Empty
            Me.IPStandby2.Text = String.Empty
            Me.IPStandby3.Text = String.Empty
            Me.IPStandby4.Text = String.Empty
            Me.CheckEnableSwitchBack.Checked = False
            Me.CheckSendOnlyFromActive.Checked = False
            Me.txtStandbyPassword.Text = String.Empty
            Me.txtStandbyUsername.Text = String.Empty
        End If

    End Sub

    Private Sub CheckPrimaryLocal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckPrimaryLocal.CheckedChanged
        ' A local primary locks the octet boxes. Unchecking re-enables them but keeps the loopback
        ' text until the user edits it.
        Me.IPPrimary1.Enabled = Not (CheckPrimaryLocal.Checked)
        Me.IPPrimary2.Enabled = Not (CheckPrimaryLocal.Checked)
        Me.IPPrimary3.Enabled = Not (CheckPrimaryLocal.Checked)
        Me.IPPrimary4.Enabled = Not (CheckPrimaryLocal.Checked)
        If CheckPrimaryLocal.Checked Then
            ' Setting "127" fires IPPrimary1_TextChanged, whose three-character rule sends a Tab
            ' and moves focus.
            Me.IPPrimary1.Text = "127"
            Me.IPPrimary2.Text = "0"
            Me.IPPrimary3.Text = "0"
            Me.IPPrimary4.Text = "1"
        End If

    End Sub

    Private Sub CheckStandbyLocal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckStandbyLocal.CheckedChanged
        ' Mirrors the primary handler for the standby octet boxes.
        Me.IPStandby1.Enabled = Not (CheckStandbyLocal.Checked)
        Me.IPStandby2.Enabled = Not (CheckStandbyLocal.Checked)
        Me.IPStandby3.Enabled = Not (CheckStandbyLocal.Checked)
        Me.IPStandby4.Enabled = Not (CheckStandbyLocal.Checked)
        If CheckStandbyLocal.Checked Then
            Me.IPStandby1.Text = "127"
            Me.IPStandby2.Text = "0"
            Me.IPStandby3.Text = "0"
            Me.IPStandby4.Text = "1"
        End If
    End Sub
    ''' <summary>
    ''' Loads a dotted address into the octet boxes. A typeIP of 1 fills the primary boxes and any
    ''' other value fills the standby boxes.
    ''' </summary>
    Public Sub fillIpAddress(ByVal ipAddress As String, ByVal typeIP As Integer)
        Dim returnValue(4) As String
        returnValue = Split(ipAddress, ".")
        If typeIP = 1 Then
            Me.IPPrimary1.Text = returnValue(0)
            Me.IPPrimary2.Text = returnValue(1)
            Me.IPPrimary3.Text = returnValue(2)
            Me.IPPrimary4.Text = returnValue(3)
        Else
            Me.IPStandby1.Text = returnValue(0)
            Me.IPStandby2.Text = returnValue(1)
            Me.IPStandby3.Text = returnValue(2)
            Me.IPStandby4.Text = returnValue(3)
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all eight octet boxes. Backspace returns before filtering so it always
    ''' edits normally.
    ''' </summary>
    Private Sub TxtBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles IPPrimary3.KeyDown, IPPrimary4.KeyDown, IPPrimary2.KeyDown, IPPrimary1.KeyDown, IPStandby3.KeyDown, IPStandby4.KeyDown, IPStandby2.KeyDown, IPStandby1.KeyDown
        Select Case e.KeyCode
            Case Keys.Back
                Exit Sub
            Case Else
                OnlyIntNumsAndDots(sender, e)
                ' 190 and 110 are Keys.OemPeriod and Keys.Decimal. OnlyIntNumsAndDots has already
                ' suppressed the dot itself, so typing a dot moves focus to the next control
                ' instead of inserting a character.
                If (e.KeyValue = 190 Or e.KeyValue = 110) Then SendKeys.Send("{tab}")
        End Select
    End Sub

    Private Sub OnlyIntNumsAndDots(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            'Allow only dots and integers numbers
            Case Keys.Back

                Exit Select
            Case Else
                ' Any key held with Shift is suppressed, which blocks the symbols on the digit
                ' row.
                If (e.Shift = True) Then e.SuppressKeyPress = True
                ' Allowed keys are top-row digits 48 to 57, NumPad0 to NumPad9, Delete, Backspace,
                ' the arrow keys, Home and End. Everything else, dot keys included, is suppressed.
                If ((e.KeyValue < 48 Or e.KeyValue > 57) And e.KeyCode <> Keys.Delete _
                     And e.KeyCode <> Keys.Back And e.KeyCode <> Keys.Up _
                     And e.KeyCode <> Keys.Down And e.KeyCode <> Keys.Left _
                     And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Home _
                     And e.KeyCode <> Keys.End _
                     And (e.KeyCode < Keys.NumPad0 Or e.KeyCode > Keys.NumPad9)) Then
                    e.SuppressKeyPress = True
                End If


        End Select
    End Sub

    ''' <summary>
    ''' Once an octet holds three characters, a Tab moves focus to the next control in tab order, so
    ''' typing "192" advances automatically. A programmatic Text set, as in fillIpAddress or the
    ''' local checkbox handlers, triggers this too.
    ''' </summary>
    Private Sub IPPrimary1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IPPrimary1.TextChanged
        If Me.IPPrimary1.Text.Length = 3 Then
            SendKeys.Send("{tab}")
        End If
    End Sub


    ''' <summary>
    ''' On the last octet, the same rule moves focus past the address boxes.
    ''' </summary>
    Private Sub IPPrimary4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IPPrimary4.TextChanged
        If Me.IPPrimary4.Text.Length = 3 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' Same three-character auto-advance as the first octet.
    ''' </summary>
    Private Sub IPPrimary2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IPPrimary2.TextChanged
        If Me.IPPrimary2.Text.Length = 3 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub IPPrimary3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IPPrimary3.TextChanged
        If Me.IPPrimary3.Text.Length = 3 Then
            SendKeys.Send("{tab}")
        End If
    End Sub
    ''' <summary>
    ''' Standby octets use the same three-character auto-advance as the primary ones, including when
    ''' fillIpAddress or the local checkbox sets their text.
    ''' </summary>
    Private Sub IPStandby1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IPStandby1.TextChanged
        If Me.IPStandby1.Text.Length = 3 Then
            SendKeys.Send("{tab}")
        End If
    End Sub


    ''' <summary>
    ''' On the last standby octet, the Tab moves focus out of the standby address boxes.
    ''' </summary>
    Private Sub IPStandby4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IPStandby4.TextChanged
        If Me.IPStandby4.Text.Length = 3 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' Same three-character auto-advance as the first standby octet.
    ''' </summary>
    Private Sub IPStandby2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IPStandby2.TextChanged
        If Me.IPStandby2.Text.Length = 3 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' Same three-character auto-advance as the first standby octet.
    ''' </summary>
    Private Sub IPStandby3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IPStandby3.TextChanged
        If Me.IPStandby3.Text.Length = 3 Then
            SendKeys.Send("{tab}")
        End If
    End Sub
End Class
