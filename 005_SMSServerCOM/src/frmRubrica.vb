' Shows and edits the phone book held in People.Instance: a tree with one root node and a child
' per group, a list of persons, and a detail panel for whichever person or group is selected.
' Selecting a tree node (TvRefresh) fills the list with that group's members, or with every person
' for the root; selecting a list item fills the detail panel and the priority buttons. Dragging a
' list item onto a node and the delete commands change both the Persone and Gruppi dictionaries
' and the database, through an OleDb connection built from IniConfig.Instance.ConnectionRubrica.
' mSelectedGroup and mSelectedPerson carry the current selection between handlers and are readable
' by the create and edit dialogs, which get this form in their Tag. Export writes all persons and
' groups to two text files.
Imports System.Data.OleDb
Imports System.IO
Imports SchedulerLib
Imports SchedulerLib.People
Imports Utility


Public Class frmRubrica
    ''' <summary>
    ''' Checked before a dialog opens: the add handlers look for the key "" and the edit handlers
    ''' for the person or group name, and when the key is present no dialog is shown.
    ''' </summary>
    Public mcolFormPerson As Collection
    Public mcolFormGroup As Collection
    Public mstr_Group As String
    ''' <summary>
    ''' Set True by the edit handler and False by the add handler before the person dialog opens;
    ''' readable through UpdatePerson.
    ''' </summary>
    Private mUpdatePerson As Boolean
    Private mUpdateGroup As Boolean
    ''' <summary>
    ''' Text of the last tree node passed to TvRefresh or read from the tree before a dialog opens;
    ''' DragImage uses it as the group a person is being taken out of. After a group is deleted it
    ''' is set to the root node's text.
    ''' </summary>
    Private mSelectedGroup As String = String.Empty
    Private mSelectedPerson As String = String.Empty


    Public ReadOnly Property SelectedGroup() As String
        Get
            Return mSelectedGroup
        End Get
    End Property

    Public ReadOnly Property SelectedPerson() As String
        Get
            Return mSelectedPerson
        End Get
    End Property


    Public ReadOnly Property UpdatePerson() As Boolean
        Get
            Return mUpdatePerson
        End Get
    End Property


    Public ReadOnly Property UpdateGroup() As Boolean
        Get
            Return mUpdateGroup
        End Get
    End Property


    ''' <summary>
    ''' InitializeComponent has to run first because ListViewRefresh and PopulateTreeView fill
    ''' controls it creates; the list starts with every person and the tree with all groups.
    ''' </summary>
    Public Sub New()
        Call InitializeComponent()
        mcolFormPerson = New Collection
        mcolFormGroup = New Collection
        Call ListViewRefresh()
        Call PopulateTreeView()
    End Sub

    ''' <summary>
    ''' Appends a root node, labelled with the "kAllGroups" resource string, with one child per
    ''' group name in the order Gruppi enumerates them. It does not clear the tree, so callers that
    ''' rebuild it call Nodes.Clear first or a second root would appear. Errors are logged and
    ''' rethrown, so a failure here also fails the constructor.
    ''' </summary>
    Public Sub PopulateTreeView()


        Try
            'add the root node
            Dim objLocal As SchedulerLib.People.Group = Nothing
            Dim MyRoot As New TreeNode(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("kAllGroups"))
            MyRoot.ImageKey = "group.ico"
            'Then add the nodes
            For Each objLocal In SchedulerLib.People.Instance.Gruppi.Values
                MyRoot.Nodes.Add(objLocal.Name)
            Next

            'Add the treeview to the control collection
            Me.TreeView1.Nodes.Add(MyRoot)

        Catch ex As Exception
            Call WriteToLogFile(ex)
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' DragDrop handler for a person dragged from the list. The drop point arrives in screen
    ''' coordinates and is converted to tree client coordinates to find the node under the cursor; a
    ''' drop on empty space does nothing. If the person already belongs to the target group nothing
    ''' changes; otherwise the person joins the target group, or, for an empty group name, leaves
    ''' the group that was selected in the tree. The memory change and the database change are made
    ''' together, then the list is rebuilt.
    ''' </summary>
    Private Sub DragImage(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Dim conn As New OleDbConnection
        Try
            Dim objNode As TreeNode
            ' DragStart passes the ListViewItem itself as drag data, so only that format is
            ' accepted here.
            If (e.Data.GetDataPresent("System.Windows.Forms.ListViewItem", False)) Then
                Dim item As New Point(e.X, e.Y)
                Dim targetPoint As Point = TreeView1.PointToClient(item)

                ' Select the Node at the MouseDorp point
                Dim objGroup As Group = Nothing
                objNode = CType(sender, TreeView).GetNodeAt(targetPoint)
                If objNode Is Nothing Then Exit Try

                conn.ConnectionString = IniConfig.Instance.ConnectionRubrica
                conn.Open()
                Dim objPerson As Person

                ' Tree nodes carry only text, so the group is found by using the node text as the
                ' Gruppi key.
                If People.Instance.Gruppi.ContainsKey(objNode.Text) Then
                    objGroup = SchedulerLib.People.Instance.Gruppi.Item(
                        objNode.Text)
                Else
                    'Crea Gruppo Generale
                    objGroup.Name = String.Empty
                End If

                'verifica se il contatto deve essere spostato o copiato
                objPerson = People.Instance.Persone.Item(CType(e.Data.GetData("System.Windows.Forms.ListViewItem"), ListViewItem).Name)

                ' Dropping a person on a group they are already in is a no-op; no connection call
                ' is made.
                If objPerson.Groups.ContainsKey(objGroup.Name) Then

                Else ' Do move
                    ' Persone is keyed by name: the person is taken out here and put back under
                    ' the same name once its groups have changed.
                    SchedulerLib.People.Instance.Persone.Remove(objPerson.Name)

                    If objGroup.Name <> String.Empty Then
                        ' Joining: the group name goes into the person's Groups, and a new member
                        ' entry gets a priority one above the current highest, e.g. with a maximum
                        ' of 3 the new member gets 4. The group is removed from Gruppi and added
                        ' back under its name after the change.
                        objPerson.Groups.Add(objGroup.Name, objGroup.Name)
                        SchedulerLib.People.Instance.Gruppi.Remove(objGroup.Name)
                        objGroup.Members.Add(New MemberOfGroup(objPerson, objGroup.iGetMaxPriority + 1))
                        SchedulerLib.People.Instance.Gruppi.Add(objGroup.Name, objGroup)
                        ' The priority written to the database is read back from the group, so it
                        ' is the value just assigned; 0 is passed for the source group ID and the
                        ' target group ID second.
                        SchedulerLib.People.Instance.UpdateMembers(conn, 0, objGroup.ID, objPerson.Name, objGroup.GetMember(objPerson.Name).GetPriority)
                    Else
                        ' Leaving: the person drops the group that was selected in the tree, and
                        ' that group drops the member, only when the drop node differs from that
                        ' group and a group was selected.
                        objPerson.Groups.Remove(mSelectedGroup)

                        If objNode.Text <> mSelectedGroup And mSelectedGroup <> String.Empty Then
                            objGroup = People.Instance.Gruppi.Item(mSelectedGroup)
                            SchedulerLib.People.Instance.Gruppi.Remove(objGroup.Name)
                            objGroup.MemberRemove(objPerson)
                            SchedulerLib.People.Instance.Gruppi.Add(objGroup.Name, objGroup)
                            ' Mirror of the join call: the source group ID goes first, 0 for the
                            ' target and 0 for the priority.
                            SchedulerLib.People.Instance.UpdateMembers(conn, objGroup.ID, 0, objPerson.Name, 0)
                        End If
                    End If

                    SchedulerLib.People.Instance.Persone.Add(objPerson.Name, objPerson)
                    ' ListViewRefresh lists every person, then TvRefresh replays the selection of
                    ' the current node, which clears and refills the list for that node.
                    Call ListViewRefresh()
                    Call TvRefresh(Me.TreeView1, New TreeViewEventArgs(Me.TreeView1.SelectedNode))
                End If

                ' Close is also called in Finally; closing an OleDbConnection that is already
                ' closed does nothing.
                conn.Close()

            End If
        Catch ex As Exception
            Call WriteToLogFile(ex)
        Finally
            conn.Close()
        End Try

    End Sub

    Private Sub TreeView1_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        ' Accepting the Link effect that DragStart offers is what lets the DragDrop event fire on
        ' the tree.
        e.Effect = DragDropEffects.Link
    End Sub

    ''' <summary>
    ''' DoDragDrop blocks until the drop ends; it offers only Link, matching the effect the tree
    ''' accepts in DragEnter.
    ''' </summary>
    Private Sub DragStart(sender As Object, e As System.Windows.Forms.ItemDragEventArgs) Handles ListViewContatti.ItemDrag
        ' Set the drag-and-drop effects to Link.
        Dim retCode As Windows.Forms.DragDropEffects = Me.ListViewContatti.DoDragDrop(
            e.Item, Windows.Forms.DragDropEffects.Link)
    End Sub

    ''' <summary>
    ''' AfterSelect handler, also called directly with a built TreeViewEventArgs to refresh the
    ''' current view. A missing node or the root (Level 0) lists every person and disables the group
    ''' buttons; a child node lists that group's members and shows the group in the detail panel.
    ''' The list is cleared first, so no item is selected afterwards and the contact edit and delete
    ''' buttons usually end disabled.
    ''' </summary>
    Private Sub TvRefresh(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            Dim objNode As TreeNode = e.Node
            Dim objGroup As Group

            If Not objNode Is Nothing Then
                ' The root's text is stored too, so mSelectedGroup is not always a Gruppi key.
                mSelectedGroup = objNode.Text
            End If


            Me.ListViewContatti.Items.Clear()
            If e.Node Is Nothing Then
                Call ListViewRefresh()
                Call Clear_Field()
                Me.tsbEditGroup.Enabled = False
                Me.tsbDeleteGroup.Enabled = False

            ElseIf e.Node.Level = 0 Then 'All Group selected 
                Call ListViewRefresh()
                Call Clear_Field()
                Me.tsbEditGroup.Enabled = False
                Me.tsbDeleteGroup.Enabled = False
            ElseIf mSelectedGroup <> String.Empty Then
                objGroup = SchedulerLib.People.Instance.Gruppi.Item(mSelectedGroup)
                ' Setting the sorter makes the list keep its items ordered with MyItemComparer as
                ' they are added.
                Me.ListViewContatti.ListViewItemSorter = New MyItemComparer
                For Each objMemberOfGroup As MemberOfGroup In objGroup.Members
                    Dim tmpPerson As Person = objMemberOfGroup.GetMember
                    ' Phone and email come from the Persone entry found by the member's name, not
                    ' from the member object itself.
                    Dim objPerson As Person = People.Instance.Persone.Item(tmpPerson.Name)

                    ' Both branches build the same row; the fourth column shows the member's
                    ' priority only with UseHierarchy, otherwise "0".
                    If IniConfig.Instance.UseHierarchy Then
                        Dim ListItem As New ListViewItem
                        ListItem.Name = objPerson.Name
                        ListItem.Text = objPerson.Name
                        ListItem.ImageIndex = 1
                        ListItem.SubItems.AddRange(New System.Windows.Forms.ListViewItem.ListViewSubItem() {
                           New System.Windows.Forms.ListViewItem.ListViewSubItem(ListItem, objPerson.Phone),
                           New System.Windows.Forms.ListViewItem.ListViewSubItem(ListItem, objPerson.Email),
                           New System.Windows.Forms.ListViewItem.ListViewSubItem(ListItem, objMemberOfGroup.GetPriority)})
                        Me.ListViewContatti.Items.Add(ListItem)

                    Else
                        Dim ListItem As New ListViewItem
                        ListItem.Name = objPerson.Name
                        ListItem.Text = objPerson.Name
                        ListItem.ImageIndex = 1
                        ListItem.SubItems.AddRange(New System.Windows.Forms.ListViewItem.ListViewSubItem() {
                           New System.Windows.Forms.ListViewItem.ListViewSubItem(ListItem, objPerson.Phone),
                           New System.Windows.Forms.ListViewItem.ListViewSubItem(ListItem, objPerson.Email),
                           New System.Windows.Forms.ListViewItem.ListViewSubItem(ListItem, "0")})
                        Me.ListViewContatti.Items.Add(ListItem)

                    End If

                Next

                ' Clear_Field restores the person layout first; the lines below then hide the
                ' person-only labels and move the description to 42 and the colour to 62 so the
                ' group fields sit just under the name.
                Call Clear_Field()
                Me.Ldescr.Text = objGroup.Description
                Me.LName.Text = objGroup.Name
                Me.Pcolor.BackColor = objGroup.Color
                Me.lblTPhone.Visible = False
                Me.lblTEmail.Visible = False
                Me.lblTCategories.Visible = False
                Me.lblTArea.Visible = False
                Me.Lmail.Visible = False
                Me.Lphone.Visible = False
                Me.LCategories.Visible = False
                Me.lAreas.Visible = False


                Me.lblTDescription.Top = 42
                Me.Ldescr.Top = Me.lblTDescription.Top

                Me.lblTColor.Top = 62
                Me.Pcolor.Top = Me.lblTColor.Top

                Me.tsbEditGroup.Enabled = True
                Me.tsbDeleteGroup.Enabled = True

            End If

            ' Contact buttons stay enabled only while the list has a selected item.
            If Me.ListViewContatti.Items.Count = 0 Or Me.ListViewContatti.SelectedItems.Count = 0 Then
                Me.tsbDeleteContact.Enabled = False
                Me.tsbEditContact.Enabled = False
            Else
                Me.tsbDeleteContact.Enabled = True
                Me.tsbEditContact.Enabled = True
            End If
        Catch ex As Exception
            Call WriteToLogFile(ex)
        End Try
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As System.EventArgs) Handles tsbAddGroup.Click
        ' Adding a group is blocked while the key "" is in mcolFormGroup. On OK, GroupEdit
        ' rebuilds the tree; on Abort the "form_already_open" message is shown; Cancel does
        ' nothing.
        If Not mcolFormGroup.Contains("") Then  'imposta a false  il valore se proviene da una modifica
            mUpdateGroup = False
            Dim objForm As frmCreateGroup = New frmCreateGroup
            objForm.Tag = Me
            Dim res As DialogResult = objForm.ShowDialog()
            Select Case res
                Case Windows.Forms.DialogResult.OK
                    Call GroupEdit(objForm, Nothing)
                Case Windows.Forms.DialogResult.Cancel
                Case Windows.Forms.DialogResult.Abort
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("form_already_open"))
            End Select
        End If
    End Sub

    Private Sub btAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbAddContact.Click
        ' Unlike the group add handler, the flag is reset before the guard is checked.
        mUpdatePerson = False
        If Not mcolFormPerson.Contains("") Then  'imposta a false  il valore se proviene da una modifica
            Dim objForm As FrmCreatePerson = New FrmCreatePerson
            If Not Me.TreeView1.SelectedNode Is Nothing Then
                ' mSelectedGroup is brought up to date from the tree before the dialog opens,
                ' since the dialog gets this form in its Tag and can read SelectedGroup.
                mSelectedGroup = Me.TreeView1.SelectedNode.Text
            End If
            objForm.Tag = Me
            Dim res As DialogResult = objForm.ShowDialog()
            Select Case res
                Case Windows.Forms.DialogResult.OK
                    Call ContactEdit(objForm, Nothing)
                Case Windows.Forms.DialogResult.Cancel
                Case Windows.Forms.DialogResult.Abort
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("form_already_open"))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Lists every person in Persone; the fourth column is always "0" because there is no group to
    ''' take a priority from.
    ''' </summary>
    Private Sub ListViewRefresh()

        ListViewContatti.Items.Clear() 'CleanUp

        Dim ListItem As ListViewItem = Nothing

        Try
            ListViewContatti.ListViewItemSorter = New MyItemComparer

            For Each objPerson As Person In People.Instance.Persone.Values

                ListItem = New ListViewItem()
                ListItem.Name = objPerson.Name
                ListItem.Text = objPerson.Name
                ListItem.ImageIndex = 1
                ListItem.SubItems.AddRange(New System.Windows.Forms.ListViewItem.ListViewSubItem() {
                   New System.Windows.Forms.ListViewItem.ListViewSubItem(ListItem, objPerson.Phone),
                   New System.Windows.Forms.ListViewItem.ListViewSubItem(ListItem, objPerson.Email),
                   New System.Windows.Forms.ListViewItem.ListViewSubItem(ListItem, "0")})
                Me.ListViewContatti.Items.Add(ListItem)

            Next

        Catch ex As Exception
            Call WriteToLogFile(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Selects the first list item whose text begins with the typed text, searching from index 0
    ''' and ignoring subitems; e.g. typing "Ma" picks the first name starting with "Ma". If nothing
    ''' matches the selection is left alone.
    ''' </summary>
    Private Sub FindInlistView(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBFinf.TextChanged
        Try
            If Me.ListViewContatti.Items.Count <> 0 Then
                Dim PersonTextFind As ListViewItem
                PersonTextFind = Me.ListViewContatti.FindItemWithText(TBFinf.Text, False, 0, True)
                If PersonTextFind Is Nothing Then Exit Sub
                Me.ListViewContatti.SelectedItems.Clear()
                Me.ListViewContatti.Select()
                Me.ListViewContatti.Items(PersonTextFind.Index).Selected = True
                Me.ListViewContatti.FocusedItem = PersonTextFind
                ' Setting Selected raises SelectedIndexChanged before FocusedItem is assigned, and
                ' the handler reads FocusedItem, so it is called again here to show the found
                ' person; focus then goes back to the search box so typing can continue.
                lv_ContactSelection_Changed(sender, e)
                Me.TBFinf.Select()
            End If
        Catch ex As Exception
            Call WriteToLogFile(ex)
        End Try
    End Sub

    Private Sub lv_ContactSelection_Changed(sender As Object, e As System.EventArgs) Handles ListViewContatti.SelectedIndexChanged
        'Mostra le proprietà del contatto selezionato
        Dim objPerson As Person

        Try
            ' Clearing first hides the priority panel and disables both priority buttons, so they
            ' are enabled only by the conditions below.
            Call Clear_Field()

            If Not Me.ListViewContatti.FocusedItem Is Nothing Then
                mSelectedPerson = Me.ListViewContatti.FocusedItem.Name
            End If

            If Not Me.ListViewContatti.FocusedItem Is Nothing Then
                Dim tmp As String = Me.ListViewContatti.FocusedItem.Name
                ' The focused item's Name is the Persone key; it is trimmed before the lookup.
                objPerson = SchedulerLib.People.Instance.Persone.Item(Trim(tmp))
                Me.LName.Text = objPerson.Name
                Me.Lphone.Text = objPerson.Phone
                Me.Lmail.Text = objPerson.Email
                Me.Ldescr.Text = objPerson.Description

                ' LogicFilter prefixes the list with the localised OR or AND word, e.g. with
                ' CategoriesFilterLogic True the text is the "logic_or" string, a space, then the
                ' categories.
                Me.LCategories.Text = LogicFilter(objPerson.CategoryToString(), objPerson.CategoriesFilterLogic) + objPerson.CategoryToString()
                Me.lAreas.Text = LogicFilter(objPerson.AreasToString(), objPerson.AreasFilterLogic) + objPerson.AreasToString()
                Me.Pcolor.BackColor = objPerson.Color

                If Not Me.TreeView1.SelectedNode Is Nothing Then

                    ' Priority controls apply only when a group node (Level above 0) is selected;
                    ' the panel is shown only with UseHierarchy, though the buttons are still
                    ' worked out.
                    If Me.TreeView1.SelectedNode.IsSelected AndAlso Me.TreeView1.SelectedNode.Level > 0 Then
                        Me.Panel_PRI.Visible = IniConfig.Instance.UseHierarchy

                        Dim objGroup = People.Instance.Gruppi.Item(Me.TreeView1.SelectedNode.Text)
                        ' Up is enabled above priority 1. Down is enabled below the group's
                        ' highest priority, or at that priority when more than one member shares
                        ' it: with priorities 1, 2, 2 a member at 2 can go down; with 1, 2 the
                        ' member at 2 cannot.
                        Dim objMemberOfGroup = objGroup.GetMember(objPerson.Name)

                        ' Recupera Priority
                        Me.lblPri.Text = objMemberOfGroup.GetPriority

                        ' Enable UP_BT
                        If objMemberOfGroup.GetPriority > 1 Then Me.cbUP.Enabled = True
                        ' Enable DW_BT
                        If objMemberOfGroup.GetPriority < objGroup.iGetMaxPriority Or objMemberOfGroup.GetPriority = objGroup.iGetMaxPriority And objGroup.iCountMembers(objGroup.iGetMaxPriority) > 1 Then Me.cbDw.Enabled = True
                    End If

                End If

                Me.tsbEditContact.Enabled = True
                Me.tsbDeleteContact.Enabled = True

            End If


        Catch ex As Exception
            Call WriteToLogFile(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Raises the focused person's priority in the selected group through the group object, without
    ''' a connection. TvRefresh rebuilds the list, which drops the selection, so the person's row is
    ''' found by Name and selected again; that raises SelectedIndexChanged, which recomputes the
    ''' panel and the up and down buttons for the new priority.
    ''' </summary>
    Private Sub cbUP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUP.Click
        Try
            If Not Me.ListViewContatti.SelectedItems(0) Is Nothing AndAlso Me.TreeView1.SelectedNode.Level > 0 Then
                Dim tmp As String = Me.ListViewContatti.FocusedItem.Name
                Dim objPerson As Person = SchedulerLib.People.Instance.Persone.Item(Trim(tmp))

                Dim objGroup = People.Instance.Gruppi.Item(Me.TreeView1.SelectedNode.Text)
                Dim objMemberOfGroup = objGroup.GetMember(objPerson.Name)
                objGroup.IncreasePriority(objPerson.Name)

                TvRefresh(TreeView1, New TreeViewEventArgs(Me.TreeView1.SelectedNode))
                For Each currentItem As ListViewItem In Me.ListViewContatti.Items
                    If currentItem.Name = objPerson.Name Then
                        Me.ListViewContatti.FocusedItem = currentItem
                        Me.ListViewContatti.Items(currentItem.Index).Selected = True
                    End If
                Next

            End If
        Catch ex As Exception
            Call WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as cbUP_Click, lowering the priority with DecreasePriority.
    ''' </summary>
    Private Sub cbDw_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDw.Click
        Try
            If Not Me.ListViewContatti.SelectedItems(0) Is Nothing AndAlso Me.TreeView1.SelectedNode.Level > 0 Then
                Dim tmp As String = Me.ListViewContatti.FocusedItem.Name
                Dim objPerson As Person = SchedulerLib.People.Instance.Persone.Item(Trim(tmp))

                Dim objGroup = People.Instance.Gruppi.Item(Me.TreeView1.SelectedNode.Text)
                Dim objMemberOfGroup = objGroup.GetMember(objPerson.Name)
                objGroup.DecreasePriority(objPerson.Name)

                TvRefresh(TreeView1, New TreeViewEventArgs(Me.TreeView1.SelectedNode))
                For Each currentItem As ListViewItem In Me.ListViewContatti.Items
                    If currentItem.Name = objPerson.Name Then
                        Me.ListViewContatti.FocusedItem = currentItem
                        Me.ListViewContatti.Items(currentItem.Index).Selected = True
                    End If
                Next

            End If
        Catch ex As Exception
            Call WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty prefix when the list text is the "no_areas" string, otherwise the localised
    ''' "logic_or" or "logic_and" word plus a space, picked by the filter flag.
    ''' </summary>
    Private Function LogicFilter(area As String, filter As Boolean) As String
        Dim logic As String
        If area = "no_areas" Then
            logic = String.Empty
        Else

            If filter Then
                logic = ResourceManagerContainer.Instance.Resourcer.GetString("logic_or") + " "
            Else
                logic = ResourceManagerContainer.Instance.Resourcer.GetString("logic_and") + " "
            End If
        End If
        Return logic
    End Function

    ''' <summary>
    ''' Runs after the person dialog closes with OK: the list is rebuilt for the current node and
    ''' the row keyed by the dialog's name is focused. Items.Item with a string looks the row up by
    ''' Name, which is the person name.
    ''' </summary>
    Private Sub ContactEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Dim tmp As FrmCreatePerson = CType(sender, FrmCreatePerson)
            Call TvRefresh(TreeView1, New TreeViewEventArgs(Me.TreeView1.SelectedNode))
            Me.ListViewContatti.FocusedItem = Me.ListViewContatti.Items.Item(tmp.TBName.Text)
            Call Clear_Field()

        Catch ex As Exception
            Call WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as ContactEdit.
    ''' </summary>
    Private Sub ContactCreate(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Dim tmp As FrmCreatePerson = CType(sender, FrmCreatePerson)
            Call TvRefresh(TreeView1, New TreeViewEventArgs(Me.TreeView1.SelectedNode))
            Me.ListViewContatti.FocusedItem = Me.ListViewContatti.Items.Item(tmp.TBName.Text)
            Call Clear_Field()

        Catch ex As Exception
            Call WriteToLogFile(ex)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Runs after the group dialog closes with OK: the tree is cleared and rebuilt from Gruppi, and
    ''' the new nodes start collapsed.
    ''' </summary>
    Private Sub GroupEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Dim tmp As frmCreateGroup = CType(sender, frmCreateGroup)


            Me.TreeView1.Nodes.Clear()
            PopulateTreeView()

            If Not Me.TreeView1.SelectedNode Is Nothing Then Me.TreeView1.SelectedNode.Text = tmp.TBName.Text
            Call Clear_Field()


        Catch ex As Exception
            Call WriteToLogFile(ex)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as GroupEdit.
    ''' </summary>
    Private Sub GroupCreate(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Dim tmp As frmCreateGroup = CType(sender, frmCreateGroup)

            Me.TreeView1.Nodes.Clear()
            PopulateTreeView()

            If Not Me.TreeView1.SelectedNode Is Nothing Then Me.TreeView1.SelectedNode.Text = tmp.TBName.Text
            Call Clear_Field()

        Catch ex As Exception
            Call WriteToLogFile(ex)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Puts the detail panel back into the person layout: texts emptied, colour transparent, every
    ''' person label visible, priority panel hidden and its buttons disabled, description at 82 and
    ''' colour at 142. TvRefresh's group branch relies on calling this before hiding labels and
    ''' moving them up.
    ''' </summary>
    Private Sub Clear_Field()

        Me.LName.Text = String.Empty
        Me.Lphone.Text = String.Empty
        Me.Lmail.Text = String.Empty
        Me.Ldescr.Text = String.Empty
        Me.LCategories.Text = String.Empty
        Me.lAreas.Text = String.Empty
        Me.Pcolor.BackColor = Color.Transparent

        Me.lblTPhone.Visible = True
        Me.lblTEmail.Visible = True
        Me.lblTCategories.Visible = True
        Me.lblTArea.Visible = True
        Me.Lphone.Visible = True
        Me.Lmail.Visible = True
        Me.LCategories.Visible = True
        Me.lAreas.Visible = True

        Me.Panel_PRI.Visible = False
        Me.cbUP.Enabled = False
        Me.cbDw.Enabled = False


        Me.lblTDescription.Top = 82
        Me.Ldescr.Top = Me.lblTDescription.Top

        Me.lblTColor.Top = 142
        Me.Pcolor.Top = Me.lblTColor.Top

    End Sub

    ''' <summary>
    ''' Handles both the toolbar button and a double click on the list. Opens the person dialog
    ''' filled from the focused person, unless mcolFormPerson already holds that name; on OK,
    ''' ContactEdit rebuilds the list.
    ''' </summary>
    Private Sub UpdatePerson_Click(sender As Object, e As System.EventArgs) Handles tsbEditContact.Click, ListViewContatti.DoubleClick
        Dim objPerson As Person
        Try
            ' The flag is set even when nothing is focused and no dialog opens.
            mUpdatePerson = True
            If (Me.ListViewContatti.FocusedItem Is Nothing) = False Then

                Dim tmp As String = Me.ListViewContatti.FocusedItem.Name
                objPerson = SchedulerLib.People.Instance.Persone.Item(Trim(tmp))
                If Not Me.TreeView1.SelectedNode Is Nothing Then
                    mSelectedGroup = Me.TreeView1.SelectedNode.Text
                End If
                If mcolFormPerson.Contains(objPerson.Name) = False Then
                    Dim objForm As FrmCreatePerson = New FrmCreatePerson
                    objForm.TBName.Text = objPerson.Name
                    ' The name is locked because Persone is keyed by it. ContactEdit finds the
                    ' list item by it afterwards.
                    objForm.TBName.Enabled = False
                    objForm.TBphone.Text = objPerson.Phone
                    objForm.TBemail.Text = objPerson.Email
                    objForm.TBDescription.Text = objPerson.Description
                    objForm.Color = objPerson.Color
                    If mSelectedGroup <> String.Empty Then
                        If (Not Me.TreeView1.SelectedNode Is Nothing) Then
                            mSelectedGroup = Me.TreeView1.SelectedNode.Text
                        End If
                    End If
                    If (Not Me.ListViewContatti.FocusedItem Is Nothing) Then
                        mSelectedPerson = Me.ListViewContatti.FocusedItem.Name
                    End If

                    objForm.Tag = Me
                    Dim res As DialogResult = objForm.ShowDialog()
                    Select Case res
                        Case Windows.Forms.DialogResult.OK
                            Call ContactEdit(objForm, Nothing)
                        Case Windows.Forms.DialogResult.Cancel
                        Case Windows.Forms.DialogResult.Abort
                            MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("form_already_open"))
                    End Select
                End If

            End If
        Catch ex As Exception
            Call WriteToLogFile(ex)

        End Try
    End Sub


    ''' <summary>
    ''' Deletes the focused person. With no node or the root selected the person is removed from the
    ''' database, from Persone and from every group's members; with a group node selected only that
    ''' membership is removed. The in-memory changes are made only when the database call returns
    ''' True.
    ''' </summary>
    Private Sub Remove_Contact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDeleteContact.Click
        Dim objPerson As Person
        Dim conn As New OleDbConnection

        Try
            conn.ConnectionString = IniConfig.Instance.ConnectionRubrica
            ' The connection is opened before the selection is checked; the Exit Sub below still
            ' runs Finally, which closes it.
            conn.Open()


            If Not Me.ListViewContatti.FocusedItem Is Nothing Then
                Dim tmp As String = Me.ListViewContatti.FocusedItem.Name
                If People.Instance.Persone Is Nothing Then Exit Sub

                objPerson = People.Instance.Persone.Item(Trim(tmp))

                If Me.TreeView1.SelectedNode Is Nothing Then
                    ' Remove completly
                    If objPerson.RemovePerson(conn, objPerson.Name) Then
                        SchedulerLib.People.Instance.Persone.Remove(objPerson.Name)
                        For Each objGroup As SchedulerLib.People.Group In SchedulerLib.People.Instance.Gruppi.Values
                            objGroup.MemberRemove(objPerson)
                        Next

                        Call TvRefresh(TreeView1, New TreeViewEventArgs(Me.TreeView1.SelectedNode))
                    End If

                    ' Remove from only selected group
                ElseIf Me.TreeView1.SelectedNode.Level > 0 Then
                    If objPerson.RemovePersonFromGroup(conn, objPerson.Name, Me.TreeView1.SelectedNode.Text) Then
                        Dim objGroup As Group
                        objGroup = People.Instance.Gruppi.Item(Me.TreeView1.SelectedNode.Text)
                        objGroup.MemberRemove(objPerson)
                        objPerson.Groups.Remove(Me.TreeView1.SelectedNode.Text)

                        ' Update local data structure
                        Call TvRefresh(TreeView1, New TreeViewEventArgs(Me.TreeView1.SelectedNode))

                    End If

                Else ' Remove completly
                    If objPerson.RemovePerson(conn, objPerson.Name) Then
                        SchedulerLib.People.Instance.Persone.Remove(objPerson.Name)
                        For Each objGroup As SchedulerLib.People.Group In SchedulerLib.People.Instance.Gruppi.Values
                            objGroup.MemberRemove(objPerson)
                        Next

                        Call TvRefresh(TreeView1, New TreeViewEventArgs(Me.TreeView1.SelectedNode))
                    End If

                End If

            End If
        Catch ex As Exception
            Call WriteToLogFile(ex)
        Finally
            conn.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Deletes the group of the selected node in the database by name and ID. Only when that
    ''' returns True is the group removed from Gruppi, the tree rebuilt, and the list refreshed with
    ''' no node selected, which lists every person and disables the group buttons.
    ''' </summary>
    Private Sub Remove_Group_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDeleteGroup.Click
        Dim objGroup As Group
        Dim conn As New OleDbConnection

        Try
            Dim objPerson As Person = Nothing
            Dim tmp As String

            conn.ConnectionString = IniConfig.Instance.ConnectionRubrica
            conn.Open()


            If Not Me.TreeView1.SelectedNode Is Nothing Then
                tmp = Me.TreeView1.SelectedNode.Text
                objGroup = People.Instance.Gruppi.Item(tmp)

                If objPerson.RemoveGroup(conn, tmp, objGroup.ID) = True Then

                    ' Update data structures
                    SchedulerLib.People.Instance.Gruppi.Remove(tmp)
                    Me.TreeView1.Nodes.Clear()
                    ' With the tree cleared and SelectedNode Nothing, the TvRefresh call below
                    ' takes its no-node branch.
                    Me.TreeView1.SelectedNode = Nothing
                    PopulateTreeView()
                    mSelectedGroup = ResourceManagerContainer.Instance.Resourcer.GetString("kAllGroups")
                    Call TvRefresh(TreeView1, New TreeViewEventArgs(Me.TreeView1.SelectedNode))


                End If
            End If

        Catch ex As Exception
            Call WriteToLogFile(ex)
        Finally
            conn.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Handles the toolbar button and a double click on the tree; only group nodes (Level above 0)
    ''' open the dialog, filled from the group. The name is locked because Gruppi is keyed by it, as
    ''' with persons.
    ''' </summary>
    Private Sub UpdateGroup_Click(sender As Object, e As System.EventArgs) Handles tsbEditGroup.Click, TreeView1.DoubleClick

        Dim objGroup As Group

        Try

            mUpdateGroup = True

            If (Me.TreeView1.SelectedNode Is Nothing) = False AndAlso Me.TreeView1.SelectedNode.Level > 0 Then

                Dim tmp As String = Me.TreeView1.SelectedNode.Text
                objGroup = People.Instance.Gruppi.Item(Trim(tmp))

                If mcolFormGroup.Contains(objGroup.Name) = False Then
                    Dim objForm As frmCreateGroup = New frmCreateGroup
                    objForm.TBName.Text = objGroup.Name
                    objForm.TBName.Enabled = False
                    objForm.TBDescription.Text = objGroup.Description
                    objForm.Color = objGroup.Color
                    objForm.Tag = Me
                    Dim res As DialogResult = objForm.ShowDialog()
                    Select Case res
                        Case Windows.Forms.DialogResult.OK
                            Call GroupEdit(objForm, Nothing)
                        Case Windows.Forms.DialogResult.Cancel
                        Case Windows.Forms.DialogResult.Abort
                            MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("form_already_open"))
                    End Select

                End If
            End If

        Catch ex As Exception
            Call WriteToLogFile(ex)
        End Try

    End Sub


    ''' <summary>
    ''' The Delete key on the list runs the same deletion as the toolbar button; that handler
    ''' ignores its arguments, so Me and Nothing are passed.
    ''' </summary>
    Private Sub listview_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ListViewContatti.KeyUp

        If e.KeyCode = Keys.Delete AndAlso ListViewContatti.SelectedItems.Count > 0 Then
            Me.Remove_Contact_Click(Me, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' The Delete key on the tree runs the group deletion for the selected node.
    ''' </summary>
    Private Sub Tree_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyUp
        If e.KeyCode = Keys.Delete AndAlso TreeView1.SelectedNode IsNot Nothing Then
            Me.Remove_Group_Click(Me, Nothing)
        End If
    End Sub


    Private Sub Help_Click(sender As Object, e As System.EventArgs) Handles tsbHelp.Click
        ' Starts hh.exe from the Windows folder on the help file next to the executable, quoting
        ' the path; Wait is False, so the call returns at once.
        Shell(Environment.GetEnvironmentVariable("windir") & "\hh.exe """ & Application.StartupPath & "\" & SMSServer.HelpFileName & """", AppWinStyle.NormalFocus, False, -1)
    End Sub

    ''' <summary>
    ''' Edit and delete buttons start disabled; the selection handlers enable them.
    ''' </summary>
    Private Sub frmRubrica_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.tsbEditContact.Enabled = False
        Me.tsbDeleteContact.Enabled = False
        Me.tsbEditGroup.Enabled = False
        Me.tsbDeleteGroup.Enabled = False
    End Sub

#Region "Public Methods"

    ''' <summary>
    ''' Expands every top-level node and runs TvRefresh for each child whose text equals strGroup.
    ''' TreeView1.SelectedNode is not changed, so handlers that read it, such as the priority
    ''' buttons and delete, still see the previous node.
    ''' </summary>
    Public Sub SelectGroup(ByVal strGroup As String)
        For Each node As TreeNode In TreeView1.Nodes
            node.Expand()

            For Each subNode As TreeNode In node.Nodes
                If subNode.Text = strGroup Then
                    TvRefresh(TreeView1, New TreeViewEventArgs(subNode))
                End If
            Next

        Next
    End Sub


#End Region

#Region "funzioni ricorsive"

    Public Event NeedRepaint(ByVal sender As Object, ByVal strSelectedNode As String)

#End Region

#Region "Export Personal Notes"

    ''' <summary>
    ''' Asks for a folder and exports only when the dialog returns OK.
    ''' </summary>
    Private Sub Export(sender As Object, e As System.EventArgs)

        Dim folderDialog As New FolderBrowserDialog
        If (folderDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Call ExportPhoneBook(folderDialog.SelectedPath)
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Creates the folder if needed and overwrites Rubrica.xml and Gruppi.xml. Despite the
    ''' extension, each file holds a header comment line, then one comma-separated row per person or
    ''' group with every field in double quotes. Errors are logged and not rethrown.
    ''' </summary>
    Private Sub ExportPhoneBook(strFilePath As String)

        Try
            Dim dir As DirectoryInfo = New DirectoryInfo(strFilePath)

            If Not dir.Exists Then dir.Create()

            Dim file As New FileInfo(Path.Combine(strFilePath, "Rubrica.xml"))

            If file.Exists Then file.Delete()

            Dim writerFile As TextWriter = file.CreateText

            ' Only the {0} placeholder appears in the format, so "1.1" is written and the extra
            ' arguments are ignored by the formatter.
            writerFile.WriteLine("<!-- Northwind SMSServer Rubrica File Version ={0} -->", "1.1", "Name", "Descrizione", "Telefono", "Email", "Color", "Categorie")

            For Each person As Person In People.Instance.Persone.Values
                ' Row order: name, description, phone, email, colour as a signed ARGB integer
                ' (opaque red is -65536), then categories, areas and groups, each joined with ";".
                writerFile.WriteLine("""" + person.Name + """,""" + person.Description + """,""" + person.Phone + """,""" + person.Email + """,""" + CStr(person.Color.ToArgb()) + """,""" + createArrayList(person.Categories) + """,""" + createArrayList(person.Areas) + """,""" + createGroupList(CType(person.Groups, IList)) + """")
            Next

            ' The person file is closed before writerFile is reused for the group file.
            writerFile.Close()

            ' Gruppi

            file = New FileInfo(Path.Combine(strFilePath, "Gruppi.xml"))

            If file.Exists Then file.Delete()

            writerFile = file.CreateText

            writerFile.WriteLine("<!-- Northwind SMSServer Rubrica File Version ={0} -->", "1.1", "Telefono")

            For Each gruppo As Group In People.Instance.Gruppi.Values
                ' Group rows carry name, description and ARGB colour.
                writerFile.WriteLine("""" + gruppo.Name + """,""" + gruppo.Description + """,""" + CStr(gruppo.Color.ToArgb()) + """")
            Next

            writerFile.Close()

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Joins each item's ToString with ";" and drops the trailing separator, e.g. "A" and "B" give
    ''' "A;B"; an empty collection gives an empty string.
    ''' </summary>
    Private Function createArrayList(col As ICollection) As String
        Dim str As String = String.Empty
        For Each myItem In col
            str += myItem.ToString + ";"
        Next

        If str.Length > 0 Then
            str = str.Substring(0, str.Length - 1)
        End If

        Return str
    End Function

    ''' <summary>
    ''' Same joining as createArrayList, reading the items by index through IList.
    ''' </summary>
    Private Function createGroupList(list As IList) As String
        Dim str As String = String.Empty
        For i As Integer = 0 To list.Count - 1
            Dim item = list(i)
            str += item.ToString + ";"
        Next
        If str.Length > 0 Then
            str = str.Substring(0, str.Length - 1)
        End If

        Return str
    End Function

#End Region


    ''' <summary>
    ''' Handles the form's Leave event: logs a "DEMO" entry with this method's and type's names to
    ''' the event log, then reloads the phone book table, then the calendar, then calls
    ''' AggiornaListaReperibili on People.
    ''' </summary>
    Private Sub Rubrica_Load(sender As Object, e As System.EventArgs) Handles MyBase.Leave
        Call WriteToLogFile("DEMO", New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)

        People.Instance.LoadPhoneBookTable()

        Calendar.Instance.LoadCalendar()

        People.Instance.AggiornaListaReperibili()

    End Sub


End Class
