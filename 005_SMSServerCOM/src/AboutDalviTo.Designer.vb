<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutDalviTo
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
    Friend WithEvents LabelProductName As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents LabelCompanyWebSite As System.Windows.Forms.Label
    Friend WithEvents LabelProductWebSite As System.Windows.Forms.Label
    Friend WithEvents fileList As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutDalviTo))
        Me.LabelProductWebSite = New System.Windows.Forms.Label
        Me.LabelProductName = New System.Windows.Forms.Label
        Me.LabelVersion = New System.Windows.Forms.Label
        Me.LabelCopyright = New System.Windows.Forms.Label
        Me.LabelCompanyWebSite = New System.Windows.Forms.Label
        Me.fileList = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox
        Me.LabelLicense = New System.Windows.Forms.Label
        Me.LabelLicenseType = New System.Windows.Forms.Label
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelProductWebSite
        '
        resources.ApplyResources(Me.LabelProductWebSite, "LabelProductWebSite")
        Me.LabelProductWebSite.ForeColor = System.Drawing.Color.Blue
        Me.LabelProductWebSite.Name = "LabelProductWebSite"
        '
        'LabelProductName
        '
        resources.ApplyResources(Me.LabelProductName, "LabelProductName")
        Me.LabelProductName.Name = "LabelProductName"
        '
        'LabelVersion
        '
        resources.ApplyResources(Me.LabelVersion, "LabelVersion")
        Me.LabelVersion.Name = "LabelVersion"
        '
        'LabelCopyright
        '
        resources.ApplyResources(Me.LabelCopyright, "LabelCopyright")
        Me.LabelCopyright.Name = "LabelCopyright"
        '
        'LabelCompanyWebSite
        '
        resources.ApplyResources(Me.LabelCompanyWebSite, "LabelCompanyWebSite")
        Me.LabelCompanyWebSite.ForeColor = System.Drawing.Color.Blue
        Me.LabelCompanyWebSite.Name = "LabelCompanyWebSite"
        '
        'fileList
        '
        resources.ApplyResources(Me.fileList, "fileList")
        Me.fileList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.fileList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.fileList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.fileList.Name = "fileList"
        Me.fileList.UseCompatibleStateImageBehavior = False
        Me.fileList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.ErrorImage = Global.SMSServerCOM.My.Resources.Resources.SMSImageSmall
        resources.ApplyResources(Me.LogoPictureBox, "LogoPictureBox")
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.TabStop = False
        '
        'LabelLicense
        '
        resources.ApplyResources(Me.LabelLicense, "LabelLicense")
        Me.LabelLicense.Name = "LabelLicense"
        '
        'LabelLicenseType
        '
        resources.ApplyResources(Me.LabelLicenseType, "LabelLicenseType")
        Me.LabelLicenseType.Name = "LabelLicenseType"
        '
        'AboutDalviTo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.LabelLicenseType)
        Me.Controls.Add(Me.LabelLicense)
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.LabelProductName)
        Me.Controls.Add(Me.LabelCopyright)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.LabelProductWebSite)
        Me.Controls.Add(Me.fileList)
        Me.Controls.Add(Me.LabelCompanyWebSite)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutDalviTo"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents LabelLicense As System.Windows.Forms.Label
    Friend WithEvents LabelLicenseType As System.Windows.Forms.Label

End Class
