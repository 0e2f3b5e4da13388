<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalendar
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalendar))
        Dim ShortDate1 As CalendarControls.ShortDate = New CalendarControls.ShortDate
        Me.PanelDetails = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.LabelDetailStopValue = New System.Windows.Forms.Label
        Me.LabelDetailStop = New System.Windows.Forms.Label
        Me.LabelDetailStartValue = New System.Windows.Forms.Label
        Me.LabelDetailStart = New System.Windows.Forms.Label
        Me.LabelDetailsContactValue = New System.Windows.Forms.Label
        Me.LabelDetailContact = New System.Windows.Forms.Label
        Me.LabelDetails = New System.Windows.Forms.Label
        Me.PanelTools = New System.Windows.Forms.Panel
        Me.SelectionCalendar1 = New CalendarControls.SelectionCalendar
        Me.ToolStripCalendar = New System.Windows.Forms.ToolStrip
        Me.StripButtonNew = New System.Windows.Forms.ToolStripButton
        Me.StripButtonEdit = New System.Windows.Forms.ToolStripButton
        Me.StripButtonDelete = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.StripButtonCopy = New System.Windows.Forms.ToolStripButton
        Me.StripButtonPaste = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonSetCalendar = New System.Windows.Forms.ToolStripButton
        Me.tsbImportCalendar = New System.Windows.Forms.ToolStripButton
        Me.tsbExportCalendar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonSetAA = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.StripButtonHelp = New System.Windows.Forms.ToolStripButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.MidHourCalendar1 = New CalendarControls.MidHourCalendar
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.fbdExportCsv = New System.Windows.Forms.FolderBrowserDialog
        Me.ofdImportCSV = New System.Windows.Forms.OpenFileDialog
        Me.PanelDetails.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTools.SuspendLayout()
        Me.ToolStripCalendar.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelDetails
        '
        Me.PanelDetails.BackColor = System.Drawing.SystemColors.Info
        Me.PanelDetails.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelDetails.Controls.Add(Me.PictureBox1)
        Me.PanelDetails.Controls.Add(Me.LabelDetailStopValue)
        Me.PanelDetails.Controls.Add(Me.LabelDetailStop)
        Me.PanelDetails.Controls.Add(Me.LabelDetailStartValue)
        Me.PanelDetails.Controls.Add(Me.LabelDetailStart)
        Me.PanelDetails.Controls.Add(Me.LabelDetailsContactValue)
        Me.PanelDetails.Controls.Add(Me.LabelDetailContact)
        Me.PanelDetails.Controls.Add(Me.LabelDetails)
        resources.ApplyResources(Me.PanelDetails, "Panel1")
        Me.PanelDetails.Name = "Panel1"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(105, Byte), Integer))
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'LabelDetailStopValue
        '
        resources.ApplyResources(Me.LabelDetailStopValue, "LabelDetailStopValue")
        Me.LabelDetailStopValue.Name = "LabelDetailStopValue"
        '
        'LabelDetailStop
        '
        resources.ApplyResources(Me.LabelDetailStop, "LabelDetailStop")
        Me.LabelDetailStop.Name = "LabelDetailStop"
        '
        'LabelDetailStartValue
        '
        resources.ApplyResources(Me.LabelDetailStartValue, "LabelDetailStartValue")
        Me.LabelDetailStartValue.Name = "LabelDetailStartValue"
        '
        'LabelDetailStart
        '
        resources.ApplyResources(Me.LabelDetailStart, "LabelDetailStart")
        Me.LabelDetailStart.Name = "LabelDetailStart"
        '
        'LabelDetailsContactValue
        '
        resources.ApplyResources(Me.LabelDetailsContactValue, "LabelDetailsContactValue")
        Me.LabelDetailsContactValue.Name = "LabelDetailsContactValue"
        '
        'LabelDetailContact
        '
        resources.ApplyResources(Me.LabelDetailContact, "LabelDetailContact")
        Me.LabelDetailContact.Name = "LabelDetailContact"
        '
        'LabelDetails
        '
        resources.ApplyResources(Me.LabelDetails, "LabelDetails")
        Me.LabelDetails.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.LabelDetails.Name = "LabelDetails"
        '
        'PanelTools
        '
        Me.PanelTools.Controls.Add(Me.SelectionCalendar1)
        Me.PanelTools.Controls.Add(Me.ToolStripCalendar)
        resources.ApplyResources(Me.PanelTools, "Panel2")
        Me.PanelTools.Name = "Panel2"
        '
        'SelectionCalendar1
        '
        Me.SelectionCalendar1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.SelectionCalendar1, "SelectionCalendar1")
        Me.SelectionCalendar1.Name = "SelectionCalendar1"
        Me.SelectionCalendar1.SelectedDate = ShortDate1
        '
        'ToolStripCalendar
        '
        resources.ApplyResources(Me.ToolStripCalendar, "ToolStripCalendar")
        Me.ToolStripCalendar.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.BlueApple
        Me.ToolStripCalendar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripCalendar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StripButtonNew, Me.StripButtonEdit, Me.StripButtonDelete, Me.ToolStripSeparator2, Me.StripButtonCopy, Me.StripButtonPaste, Me.ToolStripSeparator1, Me.ToolStripButtonSetCalendar, Me.tsbImportCalendar, Me.tsbExportCalendar, Me.ToolStripSeparator4, Me.ToolStripButtonSetAA, Me.ToolStripSeparator3, Me.StripButtonHelp})
        Me.ToolStripCalendar.Name = "ToolStripCalendar"
        Me.ToolStripCalendar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'StripButtonNew
        '
        Me.StripButtonNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StripButtonNew.Image = Global.SMSServerCOM.My.Resources.Resources.Write
        resources.ApplyResources(Me.StripButtonNew, "StripButtonNew")
        Me.StripButtonNew.Name = "StripButtonNew"
        '
        'StripButtonEdit
        '
        Me.StripButtonEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StripButtonEdit.Image = Global.SMSServerCOM.My.Resources.Resources.Page_spanish
        resources.ApplyResources(Me.StripButtonEdit, "StripButtonEdit")
        Me.StripButtonEdit.Name = "StripButtonEdit"
        '
        'StripButtonDelete
        '
        Me.StripButtonDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StripButtonDelete.Image = Global.SMSServerCOM.My.Resources.Resources.Draw
        resources.ApplyResources(Me.StripButtonDelete, "StripButtonDelete")
        Me.StripButtonDelete.Name = "StripButtonDelete"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'StripButtonCopy
        '
        Me.StripButtonCopy.BackColor = System.Drawing.Color.Transparent
        Me.StripButtonCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StripButtonCopy.Image = Global.SMSServerCOM.My.Resources.Resources.Copy
        resources.ApplyResources(Me.StripButtonCopy, "StripButtonCopy")
        Me.StripButtonCopy.Name = "StripButtonCopy"
        '
        'StripButtonPaste
        '
        Me.StripButtonPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StripButtonPaste.Image = Global.SMSServerCOM.My.Resources.Resources.PasteHS
        resources.ApplyResources(Me.StripButtonPaste, "StripButtonPaste")
        Me.StripButtonPaste.Name = "StripButtonPaste"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripButtonSetCalendar
        '
        Me.ToolStripButtonSetCalendar.Image = Global.SMSServerCOM.My.Resources.Resources.Dates
        resources.ApplyResources(Me.ToolStripButtonSetCalendar, "ToolStripButtonSetCalendar")
        Me.ToolStripButtonSetCalendar.Name = "ToolStripButtonSetCalendar"
        '
        'tsbImportCalendar
        '
        Me.tsbImportCalendar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbImportCalendar.Image = Global.SMSServerCOM.My.Resources.Resources.Import
        resources.ApplyResources(Me.tsbImportCalendar, "tsbImportCalendar")
        Me.tsbImportCalendar.Name = "tsbImportCalendar"
        '
        'tsbExportCalendar
        '
        Me.tsbExportCalendar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExportCalendar.Image = Global.SMSServerCOM.My.Resources.Resources.Export
        resources.ApplyResources(Me.tsbExportCalendar, "tsbExportCalendar")
        Me.tsbExportCalendar.Name = "tsbExportCalendar"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'ToolStripButtonSetAA
        '
        Me.ToolStripButtonSetAA.Image = Global.SMSServerCOM.My.Resources.Resources.Reload
        resources.ApplyResources(Me.ToolStripButtonSetAA, "ToolStripButtonSetAA")
        Me.ToolStripButtonSetAA.Name = "ToolStripButtonSetAA"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'StripButtonHelp
        '
        Me.StripButtonHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StripButtonHelp.Image = Global.SMSServerCOM.My.Resources.Resources.Magnifier
        resources.ApplyResources(Me.StripButtonHelp, "StripButtonHelp")
        Me.StripButtonHelp.Name = "StripButtonHelp"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.Label1.Name = "Label1"
        '
        'MidHourCalendar1
        '
        resources.ApplyResources(Me.MidHourCalendar1, "MidHourCalendar1")
        Me.MidHourCalendar1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MidHourCalendar1.DateMiddle = New Date(CType(0, Long))
        Me.MidHourCalendar1.Name = "MidHourCalendar1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Name = "Label4"
        '
        'fbdExportCsv
        '
        resources.ApplyResources(Me.fbdExportCsv, "fbdExportCsv")
        '
        'ofdImportCSV
        '
        Me.ofdImportCSV.DefaultExt = "CSV"
        Me.ofdImportCSV.FileName = "schedule.csv"
        resources.ApplyResources(Me.ofdImportCSV, "ofdImportCSV")
        '
        'frmCalendar
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PanelTools)
        Me.Controls.Add(Me.PanelDetails)
        Me.Controls.Add(Me.MidHourCalendar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCalendar"
        Me.PanelDetails.ResumeLayout(False)
        Me.PanelDetails.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTools.ResumeLayout(False)
        Me.ToolStripCalendar.ResumeLayout(False)
        Me.ToolStripCalendar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MidHourCalendar1 As CalendarControls.MidHourCalendar
    Friend WithEvents PanelDetails As System.Windows.Forms.Panel
    Friend WithEvents LabelDetailStopValue As System.Windows.Forms.Label
    Friend WithEvents LabelDetailStop As System.Windows.Forms.Label
    Friend WithEvents LabelDetailStartValue As System.Windows.Forms.Label
    Friend WithEvents LabelDetailStart As System.Windows.Forms.Label
    Friend WithEvents LabelDetailsContactValue As System.Windows.Forms.Label
    Friend WithEvents LabelDetailContact As System.Windows.Forms.Label
    Friend WithEvents LabelDetails As System.Windows.Forms.Label
    Friend WithEvents PanelTools As System.Windows.Forms.Panel
    Friend WithEvents ToolStripCalendar As System.Windows.Forms.ToolStrip
    Friend WithEvents StripButtonNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents StripButtonEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents StripButtonDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StripButtonCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents StripButtonPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StripButtonHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripButtonSetCalendar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonSetAA As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SelectionCalendar1 As CalendarControls.SelectionCalendar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tsbImportCalendar As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbExportCalendar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents fbdExportCsv As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ofdImportCSV As System.Windows.Forms.OpenFileDialog
End Class
