Imports System.Data.OleDb
Imports System.IO
Imports SchedulerLib
Imports Utility
Imports Xunit

''' <summary>
''' The phonebook: People's Store and LoadPhoneBookTable, GetMembers, and frmRubrica with its
''' dialogs. Each test has a new database with group Operators of Carla (1), Alice (2), Bruno (3).
''' The windows run under xvfb-run; their message boxes are answered by a timer.
''' </summary>
<Collection("IniConfig")>
Public Class PhonebookTests
    Implements IDisposable

    Private ReadOnly m_strFolder As String = Path.Combine(Path.GetTempPath(), "BackEndPhone" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        TestEnvironment.InstallComponents()
        ResourceManagerContainer.Instance.Initialize("en")
        Directory.CreateDirectory(m_strFolder)
        IniConfig.Instance.DataSourcePath = m_strFolder
        IniConfig.Instance.PathLog = m_strFolder
        IniConfig.Instance.ConnectionRubrica = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IniConfig.Instance.DataSource
        Rubrica.CreateDatabase()
        Using objConnection As New OleDbConnection(IniConfig.Instance.ConnectionRubrica)
            objConnection.Open()
            Dim objGroup As New People.Group With {.Name = "Operators", .Description = "Night shift", .Color = Color.Red}
            objGroup.Store(objConnection)
            Dim intPriority As Integer = 0
            For Each strName As String In {"Carla", "Alice", "Bruno"}
                Dim objPerson As New People.Person With {.Name = strName, .Phone = "+39333" & strName.Length, .Color = Color.Blue}
                objPerson.Store(objConnection)
                intPriority += 1
                People.Instance.UpdateMembers(objConnection, 0, objGroup.ID, strName, intPriority)
            Next
        End Using
        People.Instance.LoadPhoneBookTable()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IniConfig.Instance.UseHierarchy = 0
        Directory.Delete(m_strFolder, True)
    End Sub

    ''' <summary>
    ''' The members of Operators, as read again from the database, in order of priority.
    ''' </summary>
    Private Shared Function StoredMembers() As String
        People.Instance.LoadPhoneBookTable()
        Return String.Join(" ", People.Instance.Gruppi("Operators").Members.OrderBy(Function(m) m.GetPriority()).Select(Function(m) m.GetMember().Name & m.GetPriority()))
    End Function

    Private Shared Function Find(ByVal objForm As Form, ByVal strName As String) As Object
        Dim objFound() As Control = objForm.Controls.Find(strName, True)
        If objFound.Length > 0 Then Return objFound(0)
        Return CType(objForm.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items(strName)
    End Function

    <Fact>
    Public Sub StoredPersonAndGroup_AreReadBackWithTheirMembersInPriorityOrder()
        Assert.Equal("Carla1 Alice2 Bruno3", StoredMembers())
        Dim objGroup As People.Group = People.Instance.Gruppi("Operators")
        Assert.Equal({"Night shift", "Red"}, {objGroup.Description, objGroup.Color.Name})
        Dim objPerson As People.Person = People.Instance.Persone("Alice")
        Assert.Equal({"+393335", "Blue", "Operators"}, {objPerson.Phone, objPerson.Color.Name, CStr(objPerson.Groups("Operators"))})
    End Sub

    <Fact>
    Public Sub GetMembers_KeepsOnlyThePriorityAsked_WhenUseHierarchyIsOn()
        Dim objGroup As People.Group = People.Instance.Gruppi("Operators")
        IniConfig.Instance.UseHierarchy = 1
        Assert.Equal({"Alice"}, objGroup.GetMembers(2).Keys.Cast(Of String)())
        IniConfig.Instance.UseHierarchy = 0
        Assert.Equal({"Alice", "Bruno", "Carla"}, objGroup.GetMembers(2).Keys.Cast(Of String)())
    End Sub

    ' The contact stays in the phonebook; the members after it move up one.
    <Fact>
    Public Sub DeleteContact_OnAGroup_RemovesThePersonFromThatGroupOnly()
        Using objRubrica As New SMSServerCOM.frmRubrica()
            objRubrica.Show()
            Dim objTree As TreeView = Find(objRubrica, "TreeView1")
            objTree.SelectedNode = objTree.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Operators")
            Dim objList As ListView = Find(objRubrica, "ListViewContatti")
            objList.FocusedItem = objList.Items("Carla")
            OnDialogs(New Queue(Of Action(Of Form))({Sub(objBox) objBox.DialogResult = DialogResult.Yes}))
            Find(objRubrica, "tsbDeleteContact").PerformClick()
        End Using
        Assert.Equal("Alice1 Bruno2", StoredMembers())
        Assert.True(People.Instance.Persone.ContainsKey("Carla"))
    End Sub

    ' RemovePerson closes up the priorities of the person's groups in the database.
    <Fact>
    Public Sub RemovePerson_DeletesThePerson_AndTheMembersAfterItMoveUp()
        OnDialogs(New Queue(Of Action(Of Form))({Sub(objBox) objBox.DialogResult = DialogResult.Yes}))
        Using objConnection As New OleDbConnection(IniConfig.Instance.ConnectionRubrica)
            objConnection.Open()
            Assert.True(People.Instance.Persone("Carla").RemovePerson(objConnection, "Carla"))
        End Using
        Assert.Equal("Alice1 Bruno2", StoredMembers())
        Assert.False(People.Instance.Persone.ContainsKey("Carla"))
    End Sub

    ' The dialog fills its boxes from the stored lists; OK with only the phone changed keeps them.
    <Fact>
    Public Sub EditContact_WithCategoryAndAreaLists_StoresTheNewPhoneAndKeepsTheLists()
        SMSServerCOM.SMSServer.CtApiVersion = 7
        Dim objAlice As People.Person = People.Instance.Persone("Alice")
        objAlice.Categories.Add("1", "1")
        objAlice.Categories.Add("3", "3")
        objAlice.Areas.Add("2", "2")
        Using objConnection As New OleDbConnection(IniConfig.Instance.ConnectionRubrica)
            objConnection.Open()
            People.Instance.UpdateCategory(objConnection, "Alice")
            People.Instance.UpdateAreas(objConnection, "Alice")
        End Using
        People.Instance.LoadPhoneBookTable()
        Using objRubrica As New SMSServerCOM.frmRubrica()
            objRubrica.Show()
            Dim objList As ListView = Find(objRubrica, "ListViewContatti")
            objList.FocusedItem = objList.Items("Alice")
            ' The dialog gets the new phone and OK; a refusal's box, and then the dialog, are closed.
            Dim bTyped As Boolean = False
            Dim bDone As Boolean = False
            Dim Poll As Action = Nothing
            Poll = Sub()
                       Dim objTimer As New Timer With {.Interval = 200}
                       AddHandler objTimer.Tick, Sub()
                                                     objTimer.Dispose()
                                                     If bDone Then Return
                                                     Poll()
                                                     Dim objTop As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                                                     If TypeOf objTop Is SMSServerCOM.frmRubrica Then Return
                                                     If bTyped Then objTop.Close() : Return
                                                     bTyped = True
                                                     Find(objTop, "TBPhone").Text = "+39555"
                                                     Find(objTop, "BtnCreatePerson").PerformClick()
                                                 End Sub
                       objTimer.Start()
                   End Sub
            Poll()
            Find(objRubrica, "tsbEditContact").PerformClick()
            bDone = True
        End Using
        People.Instance.LoadPhoneBookTable()
        Dim objStored As People.Person = People.Instance.Persone("Alice")
        Assert.Equal({"+39555", "1;3", "2"}, {objStored.Phone, objStored.CategoryToString(), objStored.AreasToString()})
    End Sub

    ' A repeated category makes the save fail: the dialog stays open, and the contact stays listed.
    <Fact>
    Public Sub EditContact_WithARepeatedCategory_FailsAndKeepsTheContact()
        Using objRubrica As New SMSServerCOM.frmRubrica()
            objRubrica.Show()
            Dim objList As ListView = Find(objRubrica, "ListViewContatti")
            objList.FocusedItem = objList.Items("Alice")
            OnDialogs(New Queue(Of Action(Of Form))({
                Sub(objDialog)
                    Find(objDialog, "CheckBoxNotifyAllCategories").Checked = False
                    Find(objDialog, "TBNotifyCategories").Text = "1,1"
                    Find(objDialog, "BtnCreatePerson").PerformClick()
                End Sub,
                Sub(objDialog) Find(objDialog, "Button2").PerformClick()}))
            Find(objRubrica, "tsbEditContact").PerformClick()
        End Using
        Assert.True(People.Instance.Persone.ContainsKey("Alice"))
    End Sub

    <Fact>
    Public Sub AddContact_WithANameInUse_IsRefusedAndNothingIsStored()
        Dim strCaption As String = Nothing
        Using objRubrica As New SMSServerCOM.frmRubrica()
            objRubrica.Show()
            OnDialogs(New Queue(Of Action(Of Form))({
                Sub(objDialog)
                    Find(objDialog, "TBName").Text = "Alice"
                    Find(objDialog, "TBPhone").Text = "+39444"
                    Find(objDialog, "BtnCreatePerson").PerformClick()
                End Sub,
                Sub(objBox)
                    strCaption = objBox.Text
                    objBox.Close()
                End Sub,
                Sub(objDialog) Find(objDialog, "Button2").PerformClick()}))
            Find(objRubrica, "tsbAddContact").PerformClick()
        End Using
        Assert.Equal(ResourceManagerContainer.Instance.Resourcer.GetString("msgError"), strCaption)
        Assert.Empty(Directory.GetFiles(m_strFolder, "*err.txt"))
        People.Instance.LoadPhoneBookTable()
        Assert.Equal("+393335", People.Instance.Persone("Alice").Phone)
        Assert.Equal(3, People.Instance.Persone.Count)
    End Sub
End Class
