<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateInterval
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateInterval))
        Dim ShortDate1 As CalendarControls.ShortDate = New CalendarControls.ShortDate
        Dim ShortDate2 As CalendarControls.ShortDate = New CalendarControls.ShortDate
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.SelectionCalendarStopDate = New CalendarControls.SelectionCalendar
        Me.SelectionCalendarStartDate = New CalendarControls.SelectionCalendar
        Me.ColorArea = New System.Windows.Forms.Label
        Me.DateTimePickerStopTime = New System.Windows.Forms.DateTimePicker
        Me.DateTimePickerStartTime = New System.Windows.Forms.DateTimePicker
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CheckBoxEmail = New System.Windows.Forms.CheckBox
        Me.CheckBoxSMS = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBoxContacts = New System.Windows.Forms.ComboBox
        Me.RadioButtonGroup = New System.Windows.Forms.RadioButton
        Me.RadioButtonPerson = New System.Windows.Forms.RadioButton
        Me.LabelContact = New System.Windows.Forms.Label
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.SelectionCalendarStopDate)
        Me.GroupBox1.Controls.Add(Me.SelectionCalendarStartDate)
        Me.GroupBox1.Controls.Add(Me.ColorArea)
        Me.GroupBox1.Controls.Add(Me.DateTimePickerStopTime)
        Me.GroupBox1.Controls.Add(Me.DateTimePickerStartTime)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ComboBoxContacts)
        Me.GroupBox1.Controls.Add(Me.RadioButtonGroup)
        Me.GroupBox1.Controls.Add(Me.RadioButtonPerson)
        Me.GroupBox1.Controls.Add(Me.LabelContact)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'SelectionCalendarStopDate
        '
        Me.SelectionCalendarStopDate.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.SelectionCalendarStopDate, "SelectionCalendarStopDate")
        Me.SelectionCalendarStopDate.Name = "SelectionCalendarStopDate"
        Me.SelectionCalendarStopDate.SelectedDate = ShortDate1
        '
        'SelectionCalendarStartDate
        '
        Me.SelectionCalendarStartDate.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.SelectionCalendarStartDate, "SelectionCalendarStartDate")
        Me.SelectionCalendarStartDate.Name = "SelectionCalendarStartDate"
        Me.SelectionCalendarStartDate.SelectedDate = ShortDate2
        '
        'ColorArea
        '
        Me.ColorArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ColorArea.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.ColorArea, "ColorArea")
        Me.ColorArea.Name = "ColorArea"
        '
        'DateTimePickerStopTime
        '
        resources.ApplyResources(Me.DateTimePickerStopTime, "DateTimePickerStopTime")
        Me.DateTimePickerStopTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerStopTime.Name = "DateTimePickerStopTime"
        Me.DateTimePickerStopTime.ShowUpDown = True
        Me.DateTimePickerStopTime.Value = New Date(2008, 7, 30, 9, 6, 0, 0)
        '
        'DateTimePickerStartTime
        '
        resources.ApplyResources(Me.DateTimePickerStartTime, "DateTimePickerStartTime")
        Me.DateTimePickerStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerStartTime.Name = "DateTimePickerStartTime"
        Me.DateTimePickerStartTime.ShowUpDown = True
        Me.DateTimePickerStartTime.Value = New Date(2008, 7, 30, 9, 6, 0, 0)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBoxEmail)
        Me.GroupBox2.Controls.Add(Me.CheckBoxSMS)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'CheckBoxEmail
        '
        resources.ApplyResources(Me.CheckBoxEmail, "CheckBoxEmail")
        Me.CheckBoxEmail.Checked = True
        Me.CheckBoxEmail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxEmail.Name = "CheckBoxEmail"
        Me.CheckBoxEmail.UseVisualStyleBackColor = True
        '
        'CheckBoxSMS
        '
        resources.ApplyResources(Me.CheckBoxSMS, "CheckBoxSMS")
        Me.CheckBoxSMS.Checked = True
        Me.CheckBoxSMS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSMS.Name = "CheckBoxSMS"
        Me.CheckBoxSMS.UseVisualStyleBackColor = True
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
        'ComboBoxContacts
        '
        Me.ComboBoxContacts.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBoxContacts, "ComboBoxContacts")
        Me.ComboBoxContacts.Name = "ComboBoxContacts"
        Me.ComboBoxContacts.Sorted = True
        '
        'RadioButtonGroup
        '
        resources.ApplyResources(Me.RadioButtonGroup, "RadioButtonGroup")
        Me.RadioButtonGroup.Name = "RadioButtonGroup"
        Me.RadioButtonGroup.UseVisualStyleBackColor = True
        '
        'RadioButtonPerson
        '
        resources.ApplyResources(Me.RadioButtonPerson, "RadioButtonPerson")
        Me.RadioButtonPerson.Checked = True
        Me.RadioButtonPerson.Name = "RadioButtonPerson"
        Me.RadioButtonPerson.TabStop = True
        Me.RadioButtonPerson.UseVisualStyleBackColor = True
        '
        'LabelContact
        '
        resources.ApplyResources(Me.LabelContact, "LabelContact")
        Me.LabelContact.Name = "LabelContact"
        '
        'ButtonOK
        '
        resources.ApplyResources(Me.ButtonOK, "ButtonOK")
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'frmCreateInterval
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateInterval"
        Me.ShowInTaskbar = False
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxContacts As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButtonGroup As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonPerson As System.Windows.Forms.RadioButton
    Friend WithEvents LabelContact As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents CheckBoxEmail As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSMS As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePickerStopTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents ColorArea As System.Windows.Forms.Label
    Friend WithEvents SelectionCalendarStartDate As CalendarControls.SelectionCalendar
    Friend WithEvents SelectionCalendarStopDate As CalendarControls.SelectionCalendar
End Class
