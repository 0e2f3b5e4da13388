' Creates or edits a contact. On load it lists the rows of the Gruppi table, read from the
' database named by IniConfig.Instance.ConnectionRubrica. When the caller's Tag says an existing
' contact is being updated, it also fills the fields from that contact's entry in
' SchedulerLib.People.Instance.Persone. On save it validates the name, phone, email and the
' comma-separated category and area lists, then builds a fresh Person and swaps it into Persone
' under its name. It stores the Person over one OleDb connection, then reconciles group
' membership, categories and areas in the database. Everything about areas runs only when
' SMSServer.CtApiVersion is at least APIVersion.AreaVersion.
Imports SchedulerLib.People
Imports Utility
Imports System.Data.OleDb
Public Class FrmCreatePerson
    ''' <summary>
    ''' Backing field for Color; writing the field directly skips the Panel1 repaint that the
    ''' property setter performs, and the save handler reads this field as the contact's color.
    ''' </summary>
    Public m_Color As Color

    Public Property Color() As Color
        Get
            Return m_Color
        End Get
        Set(ByVal Value As Color)
            m_Color = Value
            Panel1.BackColor = m_Color

        End Set
    End Property

    ''' <summary>
    ''' Validates the form in a fixed order, stopping at the first failure with a localized message:
    ''' name, at least one of phone or email, phone and email formats, then the category and area
    ''' lists. Only after every check passes does it open the connection and write anything.
    ''' </summary>
    Private Sub BtnCreatePerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCreatePerson.Click
        Dim oConn As OleDbConnection = Nothing
        Dim oRemoved As SchedulerLib.People.Person = Nothing
        Try
            If TBName.Text = String.Empty Then
                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgNameNotNull"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("msgError"))
                Exit Sub

            ElseIf TBPhone.Text = String.Empty And TBEmail.Text = String.Empty Then
                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgOneCommunicationType"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("msgError"))
                Exit Sub

            ElseIf TBPhone.Text <> String.Empty AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(TBPhone.Text, ValvoTro.SMSControl._regExMatchNumeroCT6) Then
                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgPhoneNumberNotValid"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("msgError"))
                Exit Sub

            ElseIf Not TBEmail.Text = String.Empty AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(TBEmail.Text, "^[-a-zA-Z0-9][-.a-zA-Z0-9]*@[-.a-zA-Z0-9]+(\.[-.a-zA-Z0-9]+)*\.(com|edu|info|gov|int|mil|net|org|biz|name|museum|coop|aero|pro|tv|[a-zA-Z]{2})$") Then
                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgEmailAddressNotValid"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("msgError"))
                Exit Sub
            End If

            ' A custom category list is rejected if it starts or ends with a comma, contains NOT,
            ' or is empty; IsCategoriesContentValid then allows only digits and commas.
            If Not Me.CheckBoxNotifyAllCategories.Checked Then
                If Strings.Left(Me.TBNotifyCategories.Text, 1) = "," Or InStr(Me.TBNotifyCategories.Text, "NOT") <> 0 Or Strings.Right(Me.TBNotifyCategories.Text, 1) = "," Or Me.TBNotifyCategories.Text = String.Empty Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgInvalidSymbol"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("msgError"))
                    Exit Sub
                ElseIf IsCategoriesContentValid(Me.TBNotifyCategories.Text) = False Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgInvalidSymbol"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("msgError"))
                    Exit Sub
                End If
            End If

            ' Areas get the same checks as categories, with their own message, but only on API
            ' versions that support areas.
            If SMSServer.CtApiVersion >= APIVersion.AreaVersion Then
                If Not Me.CheckBoxNotifyAllAreas.Checked Then
                    If Strings.Left(Me.TBNotifyAreas.Text, 1) = "," Or InStr(Me.TBNotifyAreas.Text, "NOT") <> 0 Or Strings.Right(Me.TBNotifyAreas.Text, 1) = "," Or Me.TBNotifyAreas.Text = String.Empty Then
                        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgAreaInvalidSymbol"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("msgError"))
                        Exit Sub
                    ElseIf IsCategoriesContentValid(Me.TBNotifyAreas.Text) = False Then
                        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgAreaInvalidSymbol"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("msgError"))
                        Exit Sub
                    End If
                End If
            End If

            ' Opened after validation; from here on, every exit, including the duplicate-name Exit
            ' Sub below, passes through the Finally that closes it.
            oConn = New OleDbConnection
            oConn.ConnectionString = IniConfig.Instance.ConnectionRubrica
            oConn.Open()

            Dim p As New SchedulerLib.People.Person
            Dim np As SchedulerLib.People.Person
            Dim g As New SchedulerLib.People.Group

            p.Name = TBName.Text
            p.Description = TBDescription.Text
            p.Color = m_Color
            p.Phone = TBPhone.Text
            p.Email = TBEmail.Text
            p.CategoriesFilterLogic = Me.rbCategoriesFilterLogicPos.Checked
            p.AreasFilterLogic = Me.rbAreasFilterLogicPos.Checked
            ' When editing, the new Person keeps the database ID of the entry currently stored
            ' under the name in the text box.
            If Me.Tag.UpdatePerson = True Then 'sono in modifica. Salvo l'id
                np = SchedulerLib.People.Instance.Persone(Me.TBName.Text)
                p.ID = np.ID
            End If
            ' On create, a name already present in Persone is refused; on update the same name is
            ' expected.
            If ((SchedulerLib.People.Instance.Persone.ContainsKey(p.Name)) And (Me.Tag.UpdatePerson = False)) Then
                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("msgNameAlreadyInUse"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("msgError"))
                Exit Sub
            End If
            If Me.ListBoxGroups.Text <> String.Empty Then
                g = SchedulerLib.People.Instance.Gruppi(Trim(Me.ListBoxGroups.Text))
            End If
            ' The old entry is taken out of Persone and kept in oRemoved so the Catch block can
            ' put it back if a later step throws.
            If SchedulerLib.People.Instance.Persone.ContainsKey(p.Name) Then
                oRemoved = SchedulerLib.People.Instance.Persone(TBName.Text)
                SchedulerLib.People.Instance.Persone.Remove(TBName.Text)
            End If
            If g.Name <> Nothing Then
                g = SchedulerLib.People.Instance.Gruppi(g.Name)
            End If

            'Codice per associazione persona-gruppo
            If p.Groups IsNot Nothing Then
                p.Groups.Clear()
            End If
            ' Fresh collections mean the saved Person carries only what the form currently shows,
            ' not leftovers from the old entry.
            p.Groups = New SortedList
            p.Categories = New Collection
            p.Areas = New Collection
            Dim iGroup As Integer
            ' Each group in the list is looked up by its text, and the selected ones are recorded
            ' in p.Groups keyed by group name.
            For iGroup = 0 To ListBoxGroups.Items.Count - 1
                g = SchedulerLib.People.Instance.Gruppi(ListBoxGroups.Items(iGroup).ToString)
                If ListBoxGroups.SelectedItems.Contains(ListBoxGroups.Items(iGroup)) Then
                    p.Groups.Add(g.Name, g.Name)
                End If
            Next

            'Salvo le categorie
            If Me.CheckBoxNotifyAllCategories.Checked = False Then
                'sono separate da virgole
                Dim NotifCat As String = Me.TBNotifyCategories.Text
                Dim salpaCategorie() As String
                ' Example: "3,12,7" becomes three entries "3", "12" and "7", each added with
                ' itself as key. A repeated number such as "3,3" reuses a key, which
                ' Collection.Add rejects with an exception that lands in the Catch block.
                salpaCategorie = NotifCat.Split(",")
                Dim iCat As Integer
                For iCat = 0 To UBound(salpaCategorie)
                    p.Categories.Add(salpaCategorie(iCat), CStr(salpaCategorie(iCat)))
                Next
            Else
                ' A single "*" entry stands for every category when the all-categories box is
                ' ticked.
                p.Categories.Add("*")
            End If

            If SMSServer.CtApiVersion >= APIVersion.AreaVersion Then
                'Salvo le aree top
                If Me.CheckBoxNotifyAllAreas.Checked = False Then
                    'sono separate da virgole
                    Dim NotifAreas As String = Me.TBNotifyAreas.Text
                    Dim salpaAree() As String
                    salpaAree = NotifAreas.Split(",")
                    Dim iArea As Integer
                    For iArea = 0 To UBound(salpaAree)
                        p.Areas.Add(salpaAree(iArea), CStr(salpaAree(iArea)))
                    Next
                Else
                    ' Same convention for areas: "*" means every area.
                    p.Areas.Add("*")
                End If
            End If

            ' The person row is stored first, and the group membership updates below follow it on
            ' the same connection.
            p.Store(oConn, Me.Tag.UpdatePerson)
            ' Reconciles each group against the list selection. A group that is unselected but
            ' still contains the person loses the member. A group that is selected but lacks the
            ' person gains the member at one above the group's highest priority, so a group whose
            ' maximum is 4 adds the person at 5.
            For iGroup = 0 To ListBoxGroups.Items.Count - 1
                g = SchedulerLib.People.Instance.Gruppi(ListBoxGroups.Items(iGroup).ToString)
                If Not ListBoxGroups.SelectedItems.Contains(ListBoxGroups.Items(iGroup)) Then
                    If g.MemberExists(p) Then
                        g.MemberRemove(p)
                        SchedulerLib.People.Instance.UpdateMembers(oConn, g.ID, 0, p.Name, 0)
                    End If
                Else
                    If Not g.MemberExists(p) Then
                        g.Members.Add(New SchedulerLib.People.MemberOfGroup(p, g.iGetMaxPriority + 1))
                        SchedulerLib.People.Instance.UpdateMembers(oConn, 0, g.ID, p.Name, g.GetMember(p.Name).GetPriority)
                    End If
                End If
            Next


            ' The new Person goes back into Persone before the category and area updates, which
            ' are given only the name.
            SchedulerLib.People.Instance.Persone.Add(p.Name, p)
            SchedulerLib.People.Instance.UpdateCategory(oConn, p.Name)
            If SMSServer.CtApiVersion >= APIVersion.AreaVersion Then
                SchedulerLib.People.Instance.UpdateAreas(oConn, p.Name)
            End If
            oConn.Close()

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' Restores the removed entry only if nothing has been re-added under that name, so a
            ' failure after the Add above does not create a second entry.
            If oRemoved.Name IsNot Nothing AndAlso Not SchedulerLib.People.Instance.Persone.ContainsKey(TBName.Text) Then
                SchedulerLib.People.Instance.Persone.Add(TBName.Text, oRemoved)
            End If
            WriteToLogFile(ex)
        Finally
            If oConn IsNot Nothing Then
                oConn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Panel1 is repainted from m_Color whether or not the dialog was confirmed, so cancelling
    ''' simply redraws the previous color.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim c As New ColorDialog
        If c.ShowDialog = DialogResult.OK Then
            m_Color = c.Color
        End If
        Panel1.BackColor = m_Color
    End Sub

    ''' <summary>
    ''' Prepares the dialog from the Tag's flags. An update shows the stored contact's groups,
    ''' filter logic and lists, while a new contact starts with all categories and areas and with
    ''' the caller's selected group preselected.
    ''' </summary>
    Private Sub FrmCreatePerson_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oDs As System.Data.DataSet
        Dim oDr As System.Data.DataRow
        Dim b As System.Data.OleDb.OleDbDataAdapter
        Dim c As System.Data.OleDb.OleDbConnection
        Dim g As String = String.Empty
        Try
            ' Without area support the GroupBox4 controls are hidden, matching the save handler,
            ' which then skips every area step.
            If SMSServer.CtApiVersion < APIVersion.AreaVersion Then
                GroupBox4.Visible = False
            End If

            c = New System.Data.OleDb.OleDbConnection
            c.ConnectionString = IniConfig.Instance.ConnectionRubrica
            c.Open()

            b = New System.Data.OleDb.OleDbDataAdapter
            oDs = New System.Data.DataSet
            b.SelectCommand = c.CreateCommand
            Dim p As New SchedulerLib.People.Person
            b.SelectCommand.CommandText = "SELECT * FROM Gruppi"
            b.Fill(oDs, "Gruppi")
            ' The group list holds the Nome column of each Gruppi row; the save handler later
            ' looks these names up in SchedulerLib.People.Instance.Gruppi.
            For Each oDr In oDs.Tables("Gruppi").Rows
                ListBoxGroups.Items.Add(oDr("Nome"))
            Next

            'se sono in update, aggiusto la view dei valori
            If Me.Tag.UpdatePerson = True Then
                Dim np As SchedulerLib.People.Person
                Dim sGruppo As String

                ' Tag is frmRubrica, whose UpdatePerson, SelectedPerson and SelectedGroup are read
                ' late-bound here and in the save handler.
                np = SchedulerLib.People.Instance.Persone(Me.Tag.SelectedPerson)
                p = np
                ' Each group stored on the contact is selected in the list by name, so the save
                ' handler sees the same membership unless the user changes it.
                For Each sGruppo In p.Groups.Values
                    Me.ListBoxGroups.SelectedItem = sGruppo
                Next

                ' The two radio buttons mirror one Boolean: True ticks the positive button and
                ' False the negative one, and the save handler reads only the positive button.
                Me.rbCategoriesFilterLogicNeg.Checked = Not p.CategoriesFilterLogic
                Me.rbCategoriesFilterLogicPos.Checked = p.CategoriesFilterLogic

                ' The box takes the list as the check above and the save read it, with commas; a
                ' contact with no list receives every category, as Notifier reads it.
                If p.CategoryToString = "ALL" Or p.Categories.Count = 0 Then
                    Me.CheckBoxNotifyAllCategories.Checked = True
                Else
                    Me.TBNotifyCategories.Text = Replace(p.CategoryToString, ";", ",")
                End If

                Me.rbAreasFilterLogicNeg.Checked = Not p.AreasFilterLogic
                Me.rbAreasFilterLogicPos.Checked = p.AreasFilterLogic

                g = String.Empty
                ' Areas follow the same rule as categories: "ALL" or an empty list ticks the
                ' all-areas box; otherwise semicolons become commas.
                If p.AreasToString = "ALL" Or p.Areas.Count = 0 Then
                    Me.CheckBoxNotifyAllAreas.Checked = True
                Else
                    Me.TBNotifyAreas.Text = Replace(p.AreasToString, ";", ",")
                End If

            Else
                Me.CheckBoxNotifyAllCategories.Checked = True
                Me.CheckBoxNotifyAllAreas.Checked = True

                If Me.Tag.SelectedGroup <> String.Empty Then
                    Me.ListBoxGroups.SelectedItem = Me.Tag.SelectedGroup
                End If
            End If

            'Settaggi cosmetici
            If Me.Panel1.BackColor = Color.White Then
                Me.Panel1.BackColor = Drawing.Color.Gray
                m_Color = Color.Gray
            End If

            If Me.Tag.UpdatePerson = True Then
                'Stato dialogo per la modifica
                Me.Text = ResourceManagerContainer.Instance.Resourcer.GetString("formEditContact")
            End If

        Catch ex As Exception
            WriteToLogFile(ex)
        Finally
            ' Runs even when opening or filling failed, so the connection is closed on every path
            ' that created it.
            If c IsNot Nothing Then
                c.Close()
            End If
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Ticking "all" disables the list and its filter-logic buttons. Unticking it re-enables them
    ''' and, if the box is empty, seeds it with IniConfig.Instance.CategoriesList so the non-empty
    ''' check on save can pass.
    ''' </summary>
    Private Sub CheckBoxNotifyAllCategories_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxNotifyAllCategories.CheckedChanged
        If Me.CheckBoxNotifyAllCategories.Checked = True Then
            'disabilita e in grigio il text box Categorie
            Me.TBNotifyCategories.Enabled = False
            Me.rbCategoriesFilterLogicPos.Enabled = False
            Me.rbCategoriesFilterLogicNeg.Enabled = False
        Else
            Me.TBNotifyCategories.Enabled = True
            Me.rbCategoriesFilterLogicPos.Enabled = True
            Me.rbCategoriesFilterLogicNeg.Enabled = True
            If Me.TBNotifyCategories.Text = String.Empty Then
                Me.TBNotifyCategories.Text = IniConfig.Instance.CategoriesList
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the first character and then drops it, once per character of the original text,
    ''' because the For bound is fixed on entry. Example: "12,3" consumes 1, 2, comma and 3 and
    ''' returns True, while "1a" returns False at "a". An empty string skips the loop and returns
    ''' True, which is why callers reject empty text first.
    ''' </summary>
    Function IsCategoriesContentValid(ByVal strElenco As String) As Boolean
        Dim i As Integer
        For i = 1 To Len(strElenco)
            If Not IsNumeric(Strings.Left(strElenco, 1)) Then
                If Strings.Left(strElenco, 1) <> "," Then
                    Return False
                Else
                    strElenco = Strings.Right(strElenco, Len(strElenco) - 1)
                End If
            Else
                strElenco = Strings.Right(strElenco, Len(strElenco) - 1)
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Shows the localized category hint for 15 seconds at the cursor position; MouseLeave hides it
    ''' early.
    ''' </summary>
    Private Sub TBNotifyCategories_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBNotifyCategories.MouseHover
        ToolTip1.Show(ResourceManagerContainer.Instance.Resourcer.GetString("tipCategories"), Me, Cursor.Position.X, Cursor.Position.Y, 15000)
    End Sub

    Private Sub TBNotifyCategories_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBNotifyCategories.MouseLeave
        ToolTip1.Hide(Me)
    End Sub

    ''' <summary>
    ''' Filters keys for a numeric list: Backspace always passes, and any Shift combination is
    ''' suppressed. After that, the plus keys, top-row and numpad digits, Delete, the arrows, Home
    ''' and End pass, and everything else is suppressed.
    ''' </summary>
    Private Sub TBCategories_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Back
                Exit Sub

        End Select

        If e.Shift = True Then
            e.SuppressKeyPress = True
        End If

        ' Shift suppression has already run, so Shift with a plus key stays suppressed even though
        ' this exits early.
        If (e.KeyCode = Keys.Add) Or (e.KeyCode = Keys.Oemplus) Then
            Exit Sub

        End If

        If ((e.KeyValue < Keys.D0 Or e.KeyValue > Keys.D9) And e.KeyCode <> Keys.Delete And e.KeyCode <> Keys.Back _
         And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Down And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Home And e.KeyCode <> Keys.End _
         And ((e.KeyCode < Keys.NumPad0) Or (e.KeyCode > Keys.NumPad9))) Then 'controllo che non sia un numero
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the category checkbox for areas, seeding an empty box from
    ''' IniConfig.Instance.AreasList when custom areas are turned on.
    ''' </summary>
    Private Sub CheckBoxNotifyAllAreas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxNotifyAllAreas.CheckedChanged
        If Me.CheckBoxNotifyAllAreas.Checked = True Then
            'diabilita e in grigio il text box Area
            Me.TBNotifyAreas.Enabled = False
            Me.rbAreasFilterLogicPos.Enabled = False
            Me.rbAreasFilterLogicNeg.Enabled = False
        Else
            Me.TBNotifyAreas.Enabled = True
            Me.rbAreasFilterLogicPos.Enabled = True
            Me.rbAreasFilterLogicNeg.Enabled = True
            If Me.TBNotifyAreas.Text = String.Empty Then
                Me.TBNotifyAreas.Text = IniConfig.Instance.AreasList
            End If
        End If
    End Sub

    Private Sub rbCategoriesFilterLogicNeg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCategoriesFilterLogicNeg.CheckedChanged

    End Sub
End Class
