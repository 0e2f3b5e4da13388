<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCreatePerson
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCreatePerson))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TBPhone = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TBEmail = New System.Windows.Forms.TextBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TBDescription = New System.Windows.Forms.TextBox
        Me.TBName = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CheckBoxNotifyAllCategories = New System.Windows.Forms.CheckBox
        Me.BtnCreatePerson = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.TBNotifyCategories = New System.Windows.Forms.TextBox
        Me.ListBoxGroups = New System.Windows.Forms.ListBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.rbCategoriesFilterLogicNeg = New System.Windows.Forms.RadioButton
        Me.rbCategoriesFilterLogicPos = New System.Windows.Forms.RadioButton
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.rbAreasFilterLogicNeg = New System.Windows.Forms.RadioButton
        Me.rbAreasFilterLogicPos = New System.Windows.Forms.RadioButton
        Me.CheckBoxNotifyAllAreas = New System.Windows.Forms.CheckBox
        Me.TBNotifyAreas = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.TBPhone)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TBEmail)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TBDescription)
        Me.GroupBox1.Controls.Add(Me.TBName)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'TBPhone
        '
        resources.ApplyResources(Me.TBPhone, "TBPhone")
        Me.TBPhone.Name = "TBPhone"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'TBEmail
        '
        resources.ApplyResources(Me.TBEmail, "TBEmail")
        Me.TBEmail.Name = "TBEmail"
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TBDescription
        '
        resources.ApplyResources(Me.TBDescription, "TBDescription")
        Me.TBDescription.Name = "TBDescription"
        '
        'TBName
        '
        resources.ApplyResources(Me.TBName, "TBName")
        Me.TBName.Name = "TBName"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'CheckBoxNotifyAllCategories
        '
        resources.ApplyResources(Me.CheckBoxNotifyAllCategories, "CheckBoxNotifyAllCategories")
        Me.CheckBoxNotifyAllCategories.Name = "CheckBoxNotifyAllCategories"
        Me.CheckBoxNotifyAllCategories.UseVisualStyleBackColor = True
        '
        'BtnCreatePerson
        '
        resources.ApplyResources(Me.BtnCreatePerson, "BtnCreatePerson")
        Me.BtnCreatePerson.Name = "BtnCreatePerson"
        Me.BtnCreatePerson.UseVisualStyleBackColor = True
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TBNotifyCategories
        '
        resources.ApplyResources(Me.TBNotifyCategories, "TBNotifyCategories")
        Me.TBNotifyCategories.Name = "TBNotifyCategories"
        '
        'ListBoxGroups
        '
        Me.ListBoxGroups.FormattingEnabled = True
        resources.ApplyResources(Me.ListBoxGroups, "ListBoxGroups")
        Me.ListBoxGroups.Name = "ListBoxGroups"
        Me.ListBoxGroups.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        '
        'ToolTip1
        '
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.ListBoxGroups)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbCategoriesFilterLogicNeg)
        Me.GroupBox3.Controls.Add(Me.rbCategoriesFilterLogicPos)
        Me.GroupBox3.Controls.Add(Me.CheckBoxNotifyAllCategories)
        Me.GroupBox3.Controls.Add(Me.TBNotifyCategories)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'rbCategoriesFilterLogicNeg
        '
        resources.ApplyResources(Me.rbCategoriesFilterLogicNeg, "rbCategoriesFilterLogicNeg")
        Me.rbCategoriesFilterLogicNeg.Name = "rbCategoriesFilterLogicNeg"
        Me.rbCategoriesFilterLogicNeg.UseVisualStyleBackColor = True
        '
        'rbCategoriesFilterLogicPos
        '
        resources.ApplyResources(Me.rbCategoriesFilterLogicPos, "rbCategoriesFilterLogicPos")
        Me.rbCategoriesFilterLogicPos.Checked = True
        Me.rbCategoriesFilterLogicPos.Name = "rbCategoriesFilterLogicPos"
        Me.rbCategoriesFilterLogicPos.TabStop = True
        Me.rbCategoriesFilterLogicPos.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.Transparent
        Me.TabPage3.Controls.Add(Me.GroupBox4)
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rbAreasFilterLogicNeg)
        Me.GroupBox4.Controls.Add(Me.rbAreasFilterLogicPos)
        Me.GroupBox4.Controls.Add(Me.CheckBoxNotifyAllAreas)
        Me.GroupBox4.Controls.Add(Me.TBNotifyAreas)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'rbAreasFilterLogicNeg
        '
        resources.ApplyResources(Me.rbAreasFilterLogicNeg, "rbAreasFilterLogicNeg")
        Me.rbAreasFilterLogicNeg.Name = "rbAreasFilterLogicNeg"
        Me.rbAreasFilterLogicNeg.UseVisualStyleBackColor = True
        '
        'rbAreasFilterLogicPos
        '
        resources.ApplyResources(Me.rbAreasFilterLogicPos, "rbAreasFilterLogicPos")
        Me.rbAreasFilterLogicPos.Checked = True
        Me.rbAreasFilterLogicPos.Name = "rbAreasFilterLogicPos"
        Me.rbAreasFilterLogicPos.TabStop = True
        Me.rbAreasFilterLogicPos.UseVisualStyleBackColor = True
        '
        'CheckBoxNotifyAllAreas
        '
        resources.ApplyResources(Me.CheckBoxNotifyAllAreas, "CheckBoxNotifyAllAreas")
        Me.CheckBoxNotifyAllAreas.Name = "CheckBoxNotifyAllAreas"
        Me.CheckBoxNotifyAllAreas.UseVisualStyleBackColor = True
        '
        'TBNotifyAreas
        '
        resources.ApplyResources(Me.TBNotifyAreas, "TBNotifyAreas")
        Me.TBNotifyAreas.Name = "TBNotifyAreas"
        '
        'FrmCreatePerson
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.BtnCreatePerson)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCreatePerson"
        Me.ShowInTaskbar = False
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TBDescription As System.Windows.Forms.TextBox
    Friend WithEvents TBName As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TBEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxNotifyAllCategories As System.Windows.Forms.CheckBox
    Friend WithEvents BtnCreatePerson As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TBNotifyCategories As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ListBoxGroups As System.Windows.Forms.ListBox
    Friend WithEvents TBPhone As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxNotifyAllAreas As System.Windows.Forms.CheckBox
    Friend WithEvents TBNotifyAreas As System.Windows.Forms.TextBox
    Friend WithEvents rbCategoriesFilterLogicNeg As System.Windows.Forms.RadioButton
    Friend WithEvents rbCategoriesFilterLogicPos As System.Windows.Forms.RadioButton
    Friend WithEvents rbAreasFilterLogicNeg As System.Windows.Forms.RadioButton
    Friend WithEvents rbAreasFilterLogicPos As System.Windows.Forms.RadioButton
End Class
