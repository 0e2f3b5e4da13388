''' <summary>
''' A dialog that collects a group's name, description and color and then either creates a new group
''' or updates an existing one. The result is written through an OleDb connection and also kept in
''' the shared People.Instance.Gruppi collection, keyed by name. The owner must set Tag to an object
''' exposing UpdateGroup before showing the form, because Load and the create button read it
''' late-bound. On success the form closes with DialogResult OK, and Cancel closes it with
''' DialogResult Cancel.
''' </summary>
Public Class frmCreateGroup
    Public m_Color As Color
    Public m_membersCollection As Collection
    ''' <summary>
    ''' Setting Color also repaints the preview panel, so a caller can preload an existing group's
    ''' color.
    ''' </summary>
    Public Property Color() As Color
        Get
            Return m_Color
        End Get
        Set(ByVal value As Color)
            m_Color = value
            Me.PanelG.BackColor = m_Color
        End Set
    End Property

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim cd As New ColorDialog
        If cd.ShowDialog() = DialogResult.OK Then
            m_Color = cd.Color
        End If
        ' The panel is repainted even when the dialog is cancelled; it then shows the unchanged
        ' m_Color.
        Me.PanelG.BackColor = m_Color
    End Sub

    Public Sub BtnCreateGroup_Click(sender As System.Object, e As System.EventArgs) Handles BtnCreateGroup.Click
        Try
            ' An empty name is rejected before any connection is opened, since the name is the
            ' group's key.
            If Me.TBName.Text = String.Empty Then
                MsgBox(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("CreaGruppoInserireNome"), MsgBoxStyle.Critical, Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Attenzione"))
                Exit Sub
            End If
            Using cn As New System.Data.OleDb.OleDbConnection
                cn.ConnectionString = Utility.IniConfig.Instance.ConnectionRubrica
                cn.Open()
                Dim newGName = Me.TBName.Text
                Dim newGDesc = Me.TBDescription.Text
                ' This is m_Color as last set by the picker, the Color property, or the gray
                ' default from Load.
                Dim newGColor = m_Color

                Dim newGroup As New SchedulerLib.People.Group
                newGroup.Name = newGName
                newGroup.Description = newGDesc
                newGroup.Color = newGColor
                ' Tag is frmRubrica, whose UpdateGroup tells an edit. The name is the key: editing
                ' works only for a name already present, and creating only for a new one.
                If Me.Tag.UpdateGroup And SchedulerLib.People.Instance.Gruppi.ContainsKey(newGroup.Name) Then
                    'aggiornamento
                    Dim gg As SchedulerLib.People.Group = SchedulerLib.People.Instance.Gruppi.Item(Me.TBName.Text)
                    ' Copying ID and Members makes the stored row overwrite the old group while
                    ' keeping its membership.
                    newGroup.ID = gg.ID
                    newGroup.Members = gg.Members
                    ' The old entry is removed so that the Add below can re-insert the group under
                    ' the same key.
                    SchedulerLib.People.Instance.Gruppi.Remove(newGroup.Name)
                ElseIf Not Me.Tag.UpdateGroup And Not SchedulerLib.People.Instance.Gruppi.ContainsKey(newGroup.Name) Then
                    'inserimento
                    newGroup.Members = New List(Of SchedulerLib.People.MemberOfGroup)
                Else
                    MsgBox(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Esistente"), MsgBoxStyle.Critical, Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Attenzione"))
                    Exit Sub
                End If

                'INSERIMENTO
                newGroup.Store(cn, Me.Tag.UpdateGroup)
                ' The cache is updated only after Store returns, so an exception from Store skips
                ' this Add.
                SchedulerLib.People.Instance.Gruppi.Add(newGroup.Name, newGroup)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End Using
        Catch ex As Exception
            ' Errors are only logged, so the form stays open with no DialogResult set.
            Utility.Module_Log.WriteToLogFile(ex)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmCreateGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A white panel counts as no color chosen, so both the preview and m_Color start as gray.
        If Me.PanelG.BackColor = Color.White Then
            Me.PanelG.BackColor = Global.System.Drawing.Color.Gray
            m_Color = Global.System.Drawing.Color.Gray
        End If
        If Me.Tag.UpdateGroup = True Then
            Me.Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("ModificaGruppo")
        End If
    End Sub
End Class
