<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmError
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmError))
        Me.tbEvents = New System.Windows.Forms.TextBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbStopLog = New System.Windows.Forms.ToolStripButton
        Me.tsbStartLog = New System.Windows.Forms.ToolStripButton
        Me.tsbClear = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.tblLastEvent = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbEvents
        '
        Me.tbEvents.BackColor = System.Drawing.Color.Black
        Me.tbEvents.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbEvents.ForeColor = System.Drawing.Color.White
        Me.tbEvents.Location = New System.Drawing.Point(3, 31)
        Me.tbEvents.Multiline = True
        Me.tbEvents.Name = "tbEvents"
        Me.tbEvents.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbEvents.Size = New System.Drawing.Size(1008, 237)
        Me.tbEvents.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbStopLog, Me.tsbStartLog, Me.tsbClear, Me.ToolStripSeparator2, Me.ToolStripLabel1, Me.tblLastEvent})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(1014, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbStopLog
        '
        Me.tsbStopLog.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbStopLog.Image = CType(resources.GetObject("tsbStopLog.Image"), System.Drawing.Image)
        Me.tsbStopLog.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.tsbStopLog.Name = "tsbStopLog"
        Me.tsbStopLog.Size = New System.Drawing.Size(23, 22)
        Me.tsbStopLog.Text = "Stop"
        Me.tsbStopLog.ToolTipText = "Stop Logging"
        '
        'tsbStartLog
        '
        Me.tsbStartLog.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbStartLog.Image = CType(resources.GetObject("tsbStartLog.Image"), System.Drawing.Image)
        Me.tsbStartLog.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStartLog.Name = "tsbStartLog"
        Me.tsbStartLog.Size = New System.Drawing.Size(23, 22)
        Me.tsbStartLog.Text = "Start"
        Me.tsbStartLog.ToolTipText = "Start Logging"
        '
        'tsbClear
        '
        Me.tsbClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbClear.Image = CType(resources.GetObject("tsbClear.Image"), System.Drawing.Image)
        Me.tsbClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClear.Name = "tsbClear"
        Me.tsbClear.Size = New System.Drawing.Size(23, 22)
        Me.tsbClear.Text = "Clear"
        Me.tsbClear.ToolTipText = "Clear Logging Panel"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.BackColor = System.Drawing.Color.Gray
        Me.ToolStripLabel1.ForeColor = System.Drawing.Color.White
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(61, 22)
        Me.ToolStripLabel1.Text = "LAST LOG: "
        '
        'tblLastEvent
        '
        Me.tblLastEvent.AutoSize = False
        Me.tblLastEvent.Name = "tblLastEvent"
        Me.tblLastEvent.Size = New System.Drawing.Size(868, 21)
        Me.tblLastEvent.Text = "-"
        '
        'FrmError
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(1014, 271)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.tbEvents)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmError"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Statistics and Event Log"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbEvents As System.Windows.Forms.TextBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbStopLog As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbStartLog As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tblLastEvent As System.Windows.Forms.ToolStripTextBox
End Class
