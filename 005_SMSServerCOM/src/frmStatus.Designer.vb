<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatus
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStatus))
        Me.lblSignalLevel = New System.Windows.Forms.Label
        Me.lblSignalStatus = New System.Windows.Forms.Label
        Me.lblSMSStatus = New System.Windows.Forms.Label
        Me.lsvClusters = New System.Windows.Forms.ListView
        Me.Cluster = New System.Windows.Forms.ColumnHeader
        Me.Connection = New System.Windows.Forms.ColumnHeader
        Me.AlarmServer = New System.Windows.Forms.ColumnHeader
        Me.ServerStatus = New System.Windows.Forms.ColumnHeader
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblCitectStatus = New System.Windows.Forms.Label
        Me.lblServerName = New System.Windows.Forms.Label
        Me.lblServerStatus = New System.Windows.Forms.Label
        Me.lblConn = New System.Windows.Forms.Label
        Me.lblServer = New System.Windows.Forms.Label
        Me.lblSrvStatus = New System.Windows.Forms.Label
        Me.lblSMSSent = New System.Windows.Forms.Label
        Me.lblSMSToday = New System.Windows.Forms.Label
        Me.grpSMS = New System.Windows.Forms.GroupBox
        Me.lblMobileBrand = New System.Windows.Forms.Label
        Me.PictureSMS = New System.Windows.Forms.PictureBox
        Me.barLevel = New ValvoTro.AnalogicBar
        Me.CounterToday = New ValvoTro.Counter
        Me.CounterSent = New ValvoTro.Counter
        Me.grpCitect = New System.Windows.Forms.GroupBox
        Me.PictureLocal = New System.Windows.Forms.PictureBox
        Me.PictureServer = New System.Windows.Forms.PictureBox
        Me.PictureConn = New System.Windows.Forms.PictureBox
        Me.grpMails = New System.Windows.Forms.GroupBox
        Me.CounterMailToday = New ValvoTro.Counter
        Me.CounterMailSent = New ValvoTro.Counter
        Me.lblMailToday = New System.Windows.Forms.Label
        Me.lblMailSent = New System.Windows.Forms.Label
        Me.ImageListCitect = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListLocRem = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListStatus = New System.Windows.Forms.ImageList(Me.components)
        Me.grpSMS.SuspendLayout()
        CType(Me.PictureSMS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCitect.SuspendLayout()
        CType(Me.PictureLocal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureConn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMails.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSignalLevel
        '
        resources.ApplyResources(Me.lblSignalLevel, "lblSignalLevel")
        Me.lblSignalLevel.Name = "lblSignalLevel"
        '
        'lblSignalStatus
        '
        resources.ApplyResources(Me.lblSignalStatus, "lblSignalStatus")
        Me.lblSignalStatus.Name = "lblSignalStatus"
        '
        'lblSMSStatus
        '
        resources.ApplyResources(Me.lblSMSStatus, "lblSMSStatus")
        Me.lblSMSStatus.Name = "lblSMSStatus"
        '
        'lsvClusters
        '
        Me.lsvClusters.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Cluster, Me.Connection, Me.AlarmServer, Me.ServerStatus})
        Me.lsvClusters.GridLines = True
        Me.lsvClusters.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        resources.ApplyResources(Me.lsvClusters, "lsvClusters")
        Me.lsvClusters.MultiSelect = False
        Me.lsvClusters.Name = "lsvClusters"
        Me.lsvClusters.UseCompatibleStateImageBehavior = False
        Me.lsvClusters.View = System.Windows.Forms.View.Details
        '
        'Cluster
        '
        resources.ApplyResources(Me.Cluster, "Cluster")
        '
        'Connection
        '
        resources.ApplyResources(Me.Connection, "Connection")
        '
        'AlarmServer
        '
        resources.ApplyResources(Me.AlarmServer, "AlarmServer")
        '
        'ServerStatus
        '
        resources.ApplyResources(Me.ServerStatus, "ServerStatus")
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.Label1.Name = "Label1"
        '
        'lblCitectStatus
        '
        resources.ApplyResources(Me.lblCitectStatus, "lblCitectStatus")
        Me.lblCitectStatus.Name = "lblCitectStatus"
        '
        'lblServerName
        '
        resources.ApplyResources(Me.lblServerName, "lblServerName")
        Me.lblServerName.Name = "lblServerName"
        '
        'lblServerStatus
        '
        resources.ApplyResources(Me.lblServerStatus, "lblServerStatus")
        Me.lblServerStatus.Name = "lblServerStatus"
        '
        'lblConn
        '
        resources.ApplyResources(Me.lblConn, "lblConn")
        Me.lblConn.Name = "lblConn"
        '
        'lblServer
        '
        resources.ApplyResources(Me.lblServer, "lblServer")
        Me.lblServer.Name = "lblServer"
        '
        'lblSrvStatus
        '
        resources.ApplyResources(Me.lblSrvStatus, "lblSrvStatus")
        Me.lblSrvStatus.Name = "lblSrvStatus"
        '
        'lblSMSSent
        '
        resources.ApplyResources(Me.lblSMSSent, "lblSMSSent")
        Me.lblSMSSent.Name = "lblSMSSent"
        '
        'lblSMSToday
        '
        resources.ApplyResources(Me.lblSMSToday, "lblSMSToday")
        Me.lblSMSToday.Name = "lblSMSToday"
        '
        'grpSMS
        '
        Me.grpSMS.BackColor = System.Drawing.Color.Transparent
        Me.grpSMS.Controls.Add(Me.lblMobileBrand)
        Me.grpSMS.Controls.Add(Me.PictureSMS)
        Me.grpSMS.Controls.Add(Me.lblSMSStatus)
        Me.grpSMS.Controls.Add(Me.barLevel)
        Me.grpSMS.Controls.Add(Me.lblSignalLevel)
        Me.grpSMS.Controls.Add(Me.CounterToday)
        Me.grpSMS.Controls.Add(Me.lblSignalStatus)
        Me.grpSMS.Controls.Add(Me.CounterSent)
        Me.grpSMS.Controls.Add(Me.lblSMSToday)
        Me.grpSMS.Controls.Add(Me.lblSMSSent)
        resources.ApplyResources(Me.grpSMS, "grpSMS")
        Me.grpSMS.Name = "grpSMS"
        Me.grpSMS.TabStop = False
        '
        'lblMobileBrand
        '
        resources.ApplyResources(Me.lblMobileBrand, "lblMobileBrand")
        Me.lblMobileBrand.Name = "lblMobileBrand"
        '
        'PictureSMS
        '
        Me.PictureSMS.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PictureSMS, "PictureSMS")
        Me.PictureSMS.Name = "PictureSMS"
        Me.PictureSMS.TabStop = False
        '
        'barLevel
        '
        Me.barLevel.BackColor = System.Drawing.Color.Transparent
        Me.barLevel.BarColor = System.Drawing.Color.LimeGreen
        Me.barLevel.BarColorLow = System.Drawing.Color.Red
        Me.barLevel.BarColorMedium = System.Drawing.Color.Yellow
        resources.ApplyResources(Me.barLevel, "barLevel")
        Me.barLevel.MaxValue = 31
        Me.barLevel.Name = "barLevel"
        Me.barLevel.Value = 0
        '
        'CounterToday
        '
        Me.CounterToday.BackColor = System.Drawing.Color.Silver
        Me.CounterToday.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CounterToday.ForeColor = System.Drawing.Color.LimeGreen
        resources.ApplyResources(Me.CounterToday, "CounterToday")
        Me.CounterToday.Name = "CounterToday"
        Me.CounterToday.Value = 0
        '
        'CounterSent
        '
        Me.CounterSent.BackColor = System.Drawing.Color.Silver
        Me.CounterSent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CounterSent.ForeColor = System.Drawing.Color.LimeGreen
        resources.ApplyResources(Me.CounterSent, "CounterSent")
        Me.CounterSent.Name = "CounterSent"
        Me.CounterSent.Value = 0
        '
        'grpCitect
        '
        Me.grpCitect.BackColor = System.Drawing.Color.Transparent
        Me.grpCitect.Controls.Add(Me.PictureLocal)
        Me.grpCitect.Controls.Add(Me.PictureServer)
        Me.grpCitect.Controls.Add(Me.PictureConn)
        Me.grpCitect.Controls.Add(Me.lblConn)
        Me.grpCitect.Controls.Add(Me.lblCitectStatus)
        Me.grpCitect.Controls.Add(Me.lblSrvStatus)
        Me.grpCitect.Controls.Add(Me.lblServerName)
        Me.grpCitect.Controls.Add(Me.lblServer)
        Me.grpCitect.Controls.Add(Me.lblServerStatus)
        Me.grpCitect.Controls.Add(Me.lsvClusters)
        resources.ApplyResources(Me.grpCitect, "grpCitect")
        Me.grpCitect.Name = "grpCitect"
        Me.grpCitect.TabStop = False
        '
        'PictureLocal
        '
        Me.PictureLocal.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PictureLocal, "PictureLocal")
        Me.PictureLocal.Name = "PictureLocal"
        Me.PictureLocal.TabStop = False
        '
        'PictureServer
        '
        Me.PictureServer.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PictureServer, "PictureServer")
        Me.PictureServer.Name = "PictureServer"
        Me.PictureServer.TabStop = False
        '
        'PictureConn
        '
        Me.PictureConn.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PictureConn, "PictureConn")
        Me.PictureConn.Name = "PictureConn"
        Me.PictureConn.TabStop = False
        '
        'grpMails
        '
        Me.grpMails.Controls.Add(Me.CounterMailToday)
        Me.grpMails.Controls.Add(Me.CounterMailSent)
        Me.grpMails.Controls.Add(Me.lblMailToday)
        Me.grpMails.Controls.Add(Me.lblMailSent)
        resources.ApplyResources(Me.grpMails, "grpMails")
        Me.grpMails.Name = "grpMails"
        Me.grpMails.TabStop = False
        '
        'CounterMailToday
        '
        Me.CounterMailToday.BackColor = System.Drawing.Color.Silver
        Me.CounterMailToday.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CounterMailToday.ForeColor = System.Drawing.Color.LimeGreen
        resources.ApplyResources(Me.CounterMailToday, "CounterMailToday")
        Me.CounterMailToday.Name = "CounterMailToday"
        Me.CounterMailToday.Value = 0
        '
        'CounterMailSent
        '
        Me.CounterMailSent.BackColor = System.Drawing.Color.Silver
        Me.CounterMailSent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CounterMailSent.ForeColor = System.Drawing.Color.LimeGreen
        resources.ApplyResources(Me.CounterMailSent, "CounterMailSent")
        Me.CounterMailSent.Name = "CounterMailSent"
        Me.CounterMailSent.Value = 0
        '
        'lblMailToday
        '
        resources.ApplyResources(Me.lblMailToday, "lblMailToday")
        Me.lblMailToday.Name = "lblMailToday"
        '
        'lblMailSent
        '
        resources.ApplyResources(Me.lblMailSent, "lblMailSent")
        Me.lblMailSent.Name = "lblMailSent"
        '
        'ImageListCitect
        '
        Me.ImageListCitect.ImageStream = CType(resources.GetObject("ImageListCitect.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListCitect.TransparentColor = System.Drawing.Color.Teal
        Me.ImageListCitect.Images.SetKeyName(0, "citect_clu.ico")
        Me.ImageListCitect.Images.SetKeyName(1, "ctnks20Small.ico")
        Me.ImageListCitect.Images.SetKeyName(2, "ctnks15Small.ico")
        '
        'ImageListLocRem
        '
        Me.ImageListLocRem.ImageStream = CType(resources.GetObject("ImageListLocRem.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListLocRem.TransparentColor = System.Drawing.Color.Teal
        Me.ImageListLocRem.Images.SetKeyName(0, "CellTower.ico")
        Me.ImageListLocRem.Images.SetKeyName(1, "1_dialup.ico")
        '
        'ImageListStatus
        '
        Me.ImageListStatus.ImageStream = CType(resources.GetObject("ImageListStatus.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListStatus.TransparentColor = System.Drawing.Color.Teal
        Me.ImageListStatus.Images.SetKeyName(0, "trafficlightgreen32.bmp")
        Me.ImageListStatus.Images.SetKeyName(1, "trafficlightred32.bmp")
        Me.ImageListStatus.Images.SetKeyName(2, "Connected.ico")
        '
        'frmStatus
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.grpMails)
        Me.Controls.Add(Me.grpCitect)
        Me.Controls.Add(Me.grpSMS)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStatus"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.grpSMS.ResumeLayout(False)
        Me.grpSMS.PerformLayout()
        CType(Me.PictureSMS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCitect.ResumeLayout(False)
        Me.grpCitect.PerformLayout()
        CType(Me.PictureLocal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureConn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMails.ResumeLayout(False)
        Me.grpMails.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSignalLevel As System.Windows.Forms.Label
    Friend WithEvents lblSignalStatus As System.Windows.Forms.Label
    Friend WithEvents lblSMSStatus As System.Windows.Forms.Label
    Friend WithEvents lsvClusters As System.Windows.Forms.ListView
    Friend WithEvents Cluster As System.Windows.Forms.ColumnHeader
    Friend WithEvents Connection As System.Windows.Forms.ColumnHeader
    Friend WithEvents AlarmServer As System.Windows.Forms.ColumnHeader
    Friend WithEvents ServerStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCitectStatus As System.Windows.Forms.Label
    Friend WithEvents lblServerName As System.Windows.Forms.Label
    Friend WithEvents lblServerStatus As System.Windows.Forms.Label
    Friend WithEvents lblConn As System.Windows.Forms.Label
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents lblSrvStatus As System.Windows.Forms.Label
    Friend WithEvents lblSMSSent As System.Windows.Forms.Label
    Friend WithEvents lblSMSToday As System.Windows.Forms.Label
    Friend WithEvents CounterSent As ValvoTro.Counter
    Friend WithEvents CounterToday As ValvoTro.Counter
    Friend WithEvents barLevel As ValvoTro.AnalogicBar
    Friend WithEvents grpSMS As System.Windows.Forms.GroupBox
    Friend WithEvents grpCitect As System.Windows.Forms.GroupBox
    Friend WithEvents PictureServer As System.Windows.Forms.PictureBox
    Friend WithEvents PictureConn As System.Windows.Forms.PictureBox
    Friend WithEvents PictureSMS As System.Windows.Forms.PictureBox
    Friend WithEvents PictureLocal As System.Windows.Forms.PictureBox
    Friend WithEvents grpMails As System.Windows.Forms.GroupBox
    Friend WithEvents lblMailToday As System.Windows.Forms.Label
    Friend WithEvents lblMailSent As System.Windows.Forms.Label
    Friend WithEvents CounterMailToday As ValvoTro.Counter
    Friend WithEvents CounterMailSent As ValvoTro.Counter
    Friend WithEvents lblMobileBrand As System.Windows.Forms.Label
    Friend WithEvents ImageListCitect As System.Windows.Forms.ImageList
    Friend WithEvents ImageListLocRem As System.Windows.Forms.ImageList
    Friend WithEvents ImageListStatus As System.Windows.Forms.ImageList
End Class
