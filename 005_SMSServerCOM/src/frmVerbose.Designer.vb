<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVerbose
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVerbose))
        Me.Label8 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbStopLog = New System.Windows.Forms.ToolStripButton
        Me.tsbStartLog = New System.Windows.Forms.ToolStripButton
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton
        Me.tsbClear = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbHelp = New System.Windows.Forms.ToolStripButton
        Me.lvVerbose = New System.Windows.Forms.ListView
        Me.DateTime = New System.Windows.Forms.ColumnHeader
        Me.Message = New System.Windows.Forms.ColumnHeader
        Me.lblTest = New System.Windows.Forms.Label
        Me.txtTest = New System.Windows.Forms.TextBox
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.Label8.Name = "Label8"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ToolStrip1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.BackgroundToolStrip
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbStopLog, Me.tsbStartLog, Me.tsbCopy, Me.tsbClear, Me.ToolStripSeparator2, Me.tsbHelp})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'tsbStopLog
        '
        Me.tsbStopLog.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbStopLog.Image = Global.SMSServerCOM.My.Resources.Resources.StopLog
        resources.ApplyResources(Me.tsbStopLog, "tsbStopLog")
        Me.tsbStopLog.Name = "tsbStopLog"
        '
        'tsbStartLog
        '
        Me.tsbStartLog.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbStartLog.Image = Global.SMSServerCOM.My.Resources.Resources.start_rover
        resources.ApplyResources(Me.tsbStartLog, "tsbStartLog")
        Me.tsbStartLog.Name = "tsbStartLog"
        '
        'tsbCopy
        '
        Me.tsbCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCopy.Image = Global.SMSServerCOM.My.Resources.Resources.Copy
        resources.ApplyResources(Me.tsbCopy, "tsbCopy")
        Me.tsbCopy.Name = "tsbCopy"
        '
        'tsbClear
        '
        Me.tsbClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbClear, "tsbClear")
        Me.tsbClear.Name = "tsbClear"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsbHelp
        '
        Me.tsbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHelp.Image = Global.SMSServerCOM.My.Resources.Resources.Help
        Me.tsbHelp.Name = "tsbHelp"
        resources.ApplyResources(Me.tsbHelp, "tsbHelp")
        '
        'lvVerbose
        '
        Me.lvVerbose.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvVerbose.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.DateTime, Me.Message})
        Me.lvVerbose.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        resources.ApplyResources(Me.lvVerbose, "lvVerbose")
        Me.lvVerbose.MultiSelect = False
        Me.lvVerbose.Name = "lvVerbose"
        Me.lvVerbose.UseCompatibleStateImageBehavior = False
        Me.lvVerbose.View = System.Windows.Forms.View.Details
        '
        'DateTime
        '
        resources.ApplyResources(Me.DateTime, "DateTime")
        '
        'Message
        '
        resources.ApplyResources(Me.Message, "Message")
        '
        'lblTest
        '
        resources.ApplyResources(Me.lblTest, "lblTest")
        Me.lblTest.Name = "lblTest"
        '
        'txtTest
        '
        resources.ApplyResources(Me.txtTest, "txtTest")
        Me.txtTest.Name = "txtTest"
        '
        'frmVerbose
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lvVerbose)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblTest)
        Me.Controls.Add(Me.txtTest)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VerboseWindow"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbStopLog As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbStartLog As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblTest As System.Windows.Forms.Label
    Friend WithEvents txtTest As System.Windows.Forms.TextBox
    Friend WithEvents lvVerbose As System.Windows.Forms.ListView
    Friend WithEvents DateTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents Message As System.Windows.Forms.ColumnHeader
End Class
