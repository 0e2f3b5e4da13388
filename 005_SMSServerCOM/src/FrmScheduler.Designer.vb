Imports CalendarControls
Imports Utility
Imports SchedulerLib
Imports ValvoTro
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmScheduler
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmScheduler))
        Me.btnPhonebook = New System.Windows.Forms.Button()
        Me.btnCalendar = New System.Windows.Forms.Button()
        Me.btnSettings = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnStatus = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnVerbose = New System.Windows.Forms.Button()
        Me.btnLog = New System.Windows.Forms.Button()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.lblDemoVersion = New System.Windows.Forms.Label()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnPhonebook
        '
        Me.btnPhonebook.BackColor = System.Drawing.Color.Transparent
        Me.btnPhonebook.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.ImageButton
        resources.ApplyResources(Me.btnPhonebook, "btnPhonebook")
        Me.btnPhonebook.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPhonebook.FlatAppearance.BorderSize = 0
        Me.btnPhonebook.ForeColor = System.Drawing.Color.White
        Me.btnPhonebook.Name = "btnPhonebook"
        Me.btnPhonebook.UseVisualStyleBackColor = False
        '
        'btnCalendar
        '
        Me.btnCalendar.BackColor = System.Drawing.Color.Transparent
        Me.btnCalendar.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.socialButton
        resources.ApplyResources(Me.btnCalendar, "btnCalendar")
        Me.btnCalendar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCalendar.FlatAppearance.BorderSize = 0
        Me.btnCalendar.ForeColor = System.Drawing.Color.White
        Me.btnCalendar.Name = "btnCalendar"
        Me.btnCalendar.UseVisualStyleBackColor = False
        '
        'btnSettings
        '
        Me.btnSettings.BackColor = System.Drawing.Color.Transparent
        Me.btnSettings.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.statusButton1
        resources.ApplyResources(Me.btnSettings, "btnSettings")
        Me.btnSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSettings.FlatAppearance.BorderSize = 0
        Me.btnSettings.ForeColor = System.Drawing.Color.White
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.closeButton1
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnStatus
        '
        Me.btnStatus.BackColor = System.Drawing.Color.Transparent
        Me.btnStatus.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.image1231
        resources.ApplyResources(Me.btnStatus, "btnStatus")
        Me.btnStatus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStatus.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnStatus.FlatAppearance.BorderSize = 0
        Me.btnStatus.ForeColor = System.Drawing.Color.White
        Me.btnStatus.Name = "btnStatus"
        Me.btnStatus.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'btnVerbose
        '
        Me.btnVerbose.BackColor = System.Drawing.Color.Transparent
        Me.btnVerbose.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.tv
        resources.ApplyResources(Me.btnVerbose, "btnVerbose")
        Me.btnVerbose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnVerbose.FlatAppearance.BorderSize = 0
        Me.btnVerbose.ForeColor = System.Drawing.Color.White
        Me.btnVerbose.Name = "btnVerbose"
        Me.btnVerbose.UseVisualStyleBackColor = False
        '
        'btnLog
        '
        Me.btnLog.BackColor = System.Drawing.Color.Transparent
        Me.btnLog.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.image3
        resources.ApplyResources(Me.btnLog, "btnLog")
        Me.btnLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLog.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnLog.FlatAppearance.BorderSize = 0
        Me.btnLog.ForeColor = System.Drawing.Color.White
        Me.btnLog.Name = "btnLog"
        Me.btnLog.UseVisualStyleBackColor = False
        '
        'pbLogo
        '
        Me.pbLogo.BackColor = System.Drawing.Color.Transparent
        Me.pbLogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbLogo.Image = Global.SMSServerCOM.My.Resources.Resources.logo_zaltevan
        resources.ApplyResources(Me.pbLogo, "pbLogo")
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.TabStop = False
        '
        'lblDemoVersion
        '
        Me.lblDemoVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblDemoVersion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.lblDemoVersion, "lblDemoVersion")
        Me.lblDemoVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.lblDemoVersion.Name = "lblDemoVersion"
        '
        'FrmScheduler
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.image1
        Me.Controls.Add(Me.lblDemoVersion)
        Me.Controls.Add(Me.pbLogo)
        Me.Controls.Add(Me.btnLog)
        Me.Controls.Add(Me.btnVerbose)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnSettings)
        Me.Controls.Add(Me.btnStatus)
        Me.Controls.Add(Me.btnCalendar)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnPhonebook)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmScheduler"
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnPhonebook As System.Windows.Forms.Button
    Friend WithEvents btnCalendar As System.Windows.Forms.Button
    Friend WithEvents btnSettings As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnStatus As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnVerbose As System.Windows.Forms.Button
    Friend WithEvents btnLog As System.Windows.Forms.Button
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblDemoVersion As System.Windows.Forms.Label
End Class
