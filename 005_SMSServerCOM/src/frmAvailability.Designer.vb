<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvailability
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvailability))
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.RadioButtonPerson = New System.Windows.Forms.RadioButton()
        Me.RadioButtonGroup = New System.Windows.Forms.RadioButton()
        Me.ComboBoxPerson = New System.Windows.Forms.ComboBox()
        Me.ComboBoxGroup = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonSave
        '
        resources.ApplyResources(Me.ButtonSave, "ButtonSave")
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'RadioButtonPerson
        '
        resources.ApplyResources(Me.RadioButtonPerson, "RadioButtonPerson")
        Me.RadioButtonPerson.Image = Global.SMSServerCOM.My.Resources.Resources.user
        Me.RadioButtonPerson.Name = "RadioButtonPerson"
        Me.RadioButtonPerson.TabStop = True
        Me.RadioButtonPerson.UseVisualStyleBackColor = True
        '
        'RadioButtonGroup
        '
        resources.ApplyResources(Me.RadioButtonGroup, "RadioButtonGroup")
        Me.RadioButtonGroup.Image = Global.SMSServerCOM.My.Resources.Resources.user_group
        Me.RadioButtonGroup.Name = "RadioButtonGroup"
        Me.RadioButtonGroup.TabStop = True
        Me.RadioButtonGroup.UseVisualStyleBackColor = True
        '
        'ComboBoxPerson
        '
        Me.ComboBoxPerson.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBoxPerson.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxPerson.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBoxPerson, "ComboBoxPerson")
        Me.ComboBoxPerson.Name = "ComboBoxPerson"
        Me.ComboBoxPerson.Sorted = True
        '
        'ComboBoxGroup
        '
        Me.ComboBoxGroup.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBoxGroup.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxGroup.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBoxGroup, "ComboBoxGroup")
        Me.ComboBoxGroup.Name = "ComboBoxGroup"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboBoxGroup)
        Me.GroupBox1.Controls.Add(Me.RadioButtonPerson)
        Me.GroupBox1.Controls.Add(Me.RadioButtonGroup)
        Me.GroupBox1.Controls.Add(Me.ComboBoxPerson)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'frmAvailability
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAvailability"
        Me.ShowInTaskbar = False
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ComboBoxGroup As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxPerson As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButtonGroup As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonPerson As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
