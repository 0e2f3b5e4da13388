<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditCluster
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditCluster))
        Me.GroupBoxRedundancy = New System.Windows.Forms.GroupBox()
        Me.TextBoxClusterName = New System.Windows.Forms.TextBox()
        Me.LabelClusterName = New System.Windows.Forms.Label()
        Me.GroupBoxStandbyServer = New System.Windows.Forms.GroupBox()
        Me.LabelPoint6 = New System.Windows.Forms.Label()
        Me.LabelPoint5 = New System.Windows.Forms.Label()
        Me.LabelPoint4 = New System.Windows.Forms.Label()
        Me.IPStandby4 = New System.Windows.Forms.TextBox()
        Me.LabelTCPIPS = New System.Windows.Forms.Label()
        Me.LabelCitectPasswordS = New System.Windows.Forms.Label()
        Me.LabelCitectUsernameS = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtStandbyPassword = New System.Windows.Forms.TextBox()
        Me.txtStandbyUsername = New System.Windows.Forms.TextBox()
        Me.IPStandby3 = New System.Windows.Forms.TextBox()
        Me.IPStandby2 = New System.Windows.Forms.TextBox()
        Me.IPStandby1 = New System.Windows.Forms.TextBox()
        Me.CheckStandbyLocal = New System.Windows.Forms.CheckBox()
        Me.GroupBoxPrimaryServer = New System.Windows.Forms.GroupBox()
        Me.LabelPoint3 = New System.Windows.Forms.Label()
        Me.IPPrimary4 = New System.Windows.Forms.TextBox()
        Me.LabelPoint2 = New System.Windows.Forms.Label()
        Me.LabelPoint1 = New System.Windows.Forms.Label()
        Me.LabelCitectPasswordP = New System.Windows.Forms.Label()
        Me.LabelCitectUsernameP = New System.Windows.Forms.Label()
        Me.LabelTCPIPP = New System.Windows.Forms.Label()
        Me.txtPrimaryPassword = New System.Windows.Forms.TextBox()
        Me.txtPrimaryUsername = New System.Windows.Forms.TextBox()
        Me.IPPrimary3 = New System.Windows.Forms.TextBox()
        Me.IPPrimary2 = New System.Windows.Forms.TextBox()
        Me.IPPrimary1 = New System.Windows.Forms.TextBox()
        Me.CheckPrimaryLocal = New System.Windows.Forms.CheckBox()
        Me.CheckSendOnlyFromActive = New System.Windows.Forms.CheckBox()
        Me.CheckEnableSwitchBack = New System.Windows.Forms.CheckBox()
        Me.CheckEnableRedundancy = New System.Windows.Forms.CheckBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupBoxRedundancy.SuspendLayout()
        Me.GroupBoxStandbyServer.SuspendLayout()
        Me.GroupBoxPrimaryServer.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxRedundancy
        '
        Me.GroupBoxRedundancy.Controls.Add(Me.TextBoxClusterName)
        Me.GroupBoxRedundancy.Controls.Add(Me.LabelClusterName)
        Me.GroupBoxRedundancy.Controls.Add(Me.GroupBoxStandbyServer)
        Me.GroupBoxRedundancy.Controls.Add(Me.GroupBoxPrimaryServer)
        Me.GroupBoxRedundancy.Controls.Add(Me.CheckSendOnlyFromActive)
        Me.GroupBoxRedundancy.Controls.Add(Me.CheckEnableSwitchBack)
        Me.GroupBoxRedundancy.Controls.Add(Me.CheckEnableRedundancy)
        resources.ApplyResources(Me.GroupBoxRedundancy, "GroupBoxRedundancy")
        Me.GroupBoxRedundancy.Name = "GroupBoxRedundancy"
        Me.GroupBoxRedundancy.TabStop = False
        '
        'TextBoxClusterName
        '
        resources.ApplyResources(Me.TextBoxClusterName, "TextBoxClusterName")
        Me.TextBoxClusterName.Name = "TextBoxClusterName"
        '
        'LabelClusterName
        '
        resources.ApplyResources(Me.LabelClusterName, "LabelClusterName")
        Me.LabelClusterName.Name = "LabelClusterName"
        '
        'GroupBoxStandbyServer
        '
        Me.GroupBoxStandbyServer.Controls.Add(Me.LabelPoint6)
        Me.GroupBoxStandbyServer.Controls.Add(Me.LabelPoint5)
        Me.GroupBoxStandbyServer.Controls.Add(Me.LabelPoint4)
        Me.GroupBoxStandbyServer.Controls.Add(Me.IPStandby4)
        Me.GroupBoxStandbyServer.Controls.Add(Me.LabelTCPIPS)
        Me.GroupBoxStandbyServer.Controls.Add(Me.LabelCitectPasswordS)
        Me.GroupBoxStandbyServer.Controls.Add(Me.LabelCitectUsernameS)
        Me.GroupBoxStandbyServer.Controls.Add(Me.Label23)
        Me.GroupBoxStandbyServer.Controls.Add(Me.txtStandbyPassword)
        Me.GroupBoxStandbyServer.Controls.Add(Me.txtStandbyUsername)
        Me.GroupBoxStandbyServer.Controls.Add(Me.IPStandby3)
        Me.GroupBoxStandbyServer.Controls.Add(Me.IPStandby2)
        Me.GroupBoxStandbyServer.Controls.Add(Me.IPStandby1)
        Me.GroupBoxStandbyServer.Controls.Add(Me.CheckStandbyLocal)
        resources.ApplyResources(Me.GroupBoxStandbyServer, "GroupBoxStandbyServer")
        Me.GroupBoxStandbyServer.Name = "GroupBoxStandbyServer"
        Me.GroupBoxStandbyServer.TabStop = False
        '
        'LabelPoint6
        '
        resources.ApplyResources(Me.LabelPoint6, "LabelPoint6")
        Me.LabelPoint6.Name = "LabelPoint6"
        '
        'LabelPoint5
        '
        resources.ApplyResources(Me.LabelPoint5, "LabelPoint5")
        Me.LabelPoint5.Name = "LabelPoint5"
        '
        'LabelPoint4
        '
        resources.ApplyResources(Me.LabelPoint4, "LabelPoint4")
        Me.LabelPoint4.Name = "LabelPoint4"
        '
        'IPStandby4
        '
        resources.ApplyResources(Me.IPStandby4, "IPStandby4")
        Me.IPStandby4.Name = "IPStandby4"
        '
        'LabelTCPIPS
        '
        resources.ApplyResources(Me.LabelTCPIPS, "LabelTCPIPS")
        Me.LabelTCPIPS.Name = "LabelTCPIPS"
        '
        'LabelCitectPasswordS
        '
        resources.ApplyResources(Me.LabelCitectPasswordS, "LabelCitectPasswordS")
        Me.LabelCitectPasswordS.Name = "LabelCitectPasswordS"
        '
        'LabelCitectUsernameS
        '
        resources.ApplyResources(Me.LabelCitectUsernameS, "LabelCitectUsernameS")
        Me.LabelCitectUsernameS.Name = "LabelCitectUsernameS"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'txtStandbyPassword
        '
        resources.ApplyResources(Me.txtStandbyPassword, "txtStandbyPassword")
        Me.txtStandbyPassword.Name = "txtStandbyPassword"
        '
        'txtStandbyUsername
        '
        resources.ApplyResources(Me.txtStandbyUsername, "txtStandbyUsername")
        Me.txtStandbyUsername.Name = "txtStandbyUsername"
        '
        'IPStandby3
        '
        resources.ApplyResources(Me.IPStandby3, "IPStandby3")
        Me.IPStandby3.Name = "IPStandby3"
        '
        'IPStandby2
        '
        resources.ApplyResources(Me.IPStandby2, "IPStandby2")
        Me.IPStandby2.Name = "IPStandby2"
        '
        'IPStandby1
        '
        resources.ApplyResources(Me.IPStandby1, "IPStandby1")
        Me.IPStandby1.Name = "IPStandby1"
        '
        'CheckStandbyLocal
        '
        resources.ApplyResources(Me.CheckStandbyLocal, "CheckStandbyLocal")
        Me.CheckStandbyLocal.Name = "CheckStandbyLocal"
        Me.CheckStandbyLocal.UseVisualStyleBackColor = True
        '
        'GroupBoxPrimaryServer
        '
        Me.GroupBoxPrimaryServer.Controls.Add(Me.LabelPoint3)
        Me.GroupBoxPrimaryServer.Controls.Add(Me.IPPrimary4)
        Me.GroupBoxPrimaryServer.Controls.Add(Me.LabelPoint2)
        Me.GroupBoxPrimaryServer.Controls.Add(Me.LabelPoint1)
        Me.GroupBoxPrimaryServer.Controls.Add(Me.LabelCitectPasswordP)
        Me.GroupBoxPrimaryServer.Controls.Add(Me.LabelCitectUsernameP)
        Me.GroupBoxPrimaryServer.Controls.Add(Me.LabelTCPIPP)
        Me.GroupBoxPrimaryServer.Controls.Add(Me.txtPrimaryPassword)
        Me.GroupBoxPrimaryServer.Controls.Add(Me.txtPrimaryUsername)
        Me.GroupBoxPrimaryServer.Controls.Add(Me.IPPrimary3)
        Me.GroupBoxPrimaryServer.Controls.Add(Me.IPPrimary2)
        Me.GroupBoxPrimaryServer.Controls.Add(Me.IPPrimary1)
        Me.GroupBoxPrimaryServer.Controls.Add(Me.CheckPrimaryLocal)
        resources.ApplyResources(Me.GroupBoxPrimaryServer, "GroupBoxPrimaryServer")
        Me.GroupBoxPrimaryServer.Name = "GroupBoxPrimaryServer"
        Me.GroupBoxPrimaryServer.TabStop = False
        '
        'LabelPoint3
        '
        resources.ApplyResources(Me.LabelPoint3, "LabelPoint3")
        Me.LabelPoint3.Name = "LabelPoint3"
        '
        'IPPrimary4
        '
        resources.ApplyResources(Me.IPPrimary4, "IPPrimary4")
        Me.IPPrimary4.Name = "IPPrimary4"
        '
        'LabelPoint2
        '
        resources.ApplyResources(Me.LabelPoint2, "LabelPoint2")
        Me.LabelPoint2.Name = "LabelPoint2"
        '
        'LabelPoint1
        '
        resources.ApplyResources(Me.LabelPoint1, "LabelPoint1")
        Me.LabelPoint1.Name = "LabelPoint1"
        '
        'LabelCitectPasswordP
        '
        resources.ApplyResources(Me.LabelCitectPasswordP, "LabelCitectPasswordP")
        Me.LabelCitectPasswordP.Name = "LabelCitectPasswordP"
        '
        'LabelCitectUsernameP
        '
        resources.ApplyResources(Me.LabelCitectUsernameP, "LabelCitectUsernameP")
        Me.LabelCitectUsernameP.Name = "LabelCitectUsernameP"
        '
        'LabelTCPIPP
        '
        resources.ApplyResources(Me.LabelTCPIPP, "LabelTCPIPP")
        Me.LabelTCPIPP.Name = "LabelTCPIPP"
        '
        'txtPrimaryPassword
        '
        resources.ApplyResources(Me.txtPrimaryPassword, "txtPrimaryPassword")
        Me.txtPrimaryPassword.Name = "txtPrimaryPassword"
        '
        'txtPrimaryUsername
        '
        resources.ApplyResources(Me.txtPrimaryUsername, "txtPrimaryUsername")
        Me.txtPrimaryUsername.Name = "txtPrimaryUsername"
        '
        'IPPrimary3
        '
        resources.ApplyResources(Me.IPPrimary3, "IPPrimary3")
        Me.IPPrimary3.Name = "IPPrimary3"
        '
        'IPPrimary2
        '
        resources.ApplyResources(Me.IPPrimary2, "IPPrimary2")
        Me.IPPrimary2.Name = "IPPrimary2"
        '
        'IPPrimary1
        '
        resources.ApplyResources(Me.IPPrimary1, "IPPrimary1")
        Me.IPPrimary1.Name = "IPPrimary1"
        '
        'CheckPrimaryLocal
        '
        resources.ApplyResources(Me.CheckPrimaryLocal, "CheckPrimaryLocal")
        Me.CheckPrimaryLocal.Name = "CheckPrimaryLocal"
        Me.CheckPrimaryLocal.UseVisualStyleBackColor = True
        '
        'CheckSendOnlyFromActive
        '
        resources.ApplyResources(Me.CheckSendOnlyFromActive, "CheckSendOnlyFromActive")
        Me.CheckSendOnlyFromActive.Name = "CheckSendOnlyFromActive"
        Me.CheckSendOnlyFromActive.UseVisualStyleBackColor = True
        '
        'CheckEnableSwitchBack
        '
        resources.ApplyResources(Me.CheckEnableSwitchBack, "CheckEnableSwitchBack")
        Me.CheckEnableSwitchBack.Name = "CheckEnableSwitchBack"
        Me.CheckEnableSwitchBack.UseVisualStyleBackColor = True
        '
        'CheckEnableRedundancy
        '
        resources.ApplyResources(Me.CheckEnableRedundancy, "CheckEnableRedundancy")
        Me.CheckEnableRedundancy.Name = "CheckEnableRedundancy"
        Me.CheckEnableRedundancy.UseVisualStyleBackColor = True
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
        'frmEditCluster
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.GroupBoxRedundancy)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditCluster"
        Me.ShowInTaskbar = False
        Me.GroupBoxRedundancy.ResumeLayout(False)
        Me.GroupBoxRedundancy.PerformLayout()
        Me.GroupBoxStandbyServer.ResumeLayout(False)
        Me.GroupBoxStandbyServer.PerformLayout()
        Me.GroupBoxPrimaryServer.ResumeLayout(False)
        Me.GroupBoxPrimaryServer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxRedundancy As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxStandbyServer As System.Windows.Forms.GroupBox
    Friend WithEvents LabelPoint6 As System.Windows.Forms.Label
    Friend WithEvents LabelPoint5 As System.Windows.Forms.Label
    Friend WithEvents LabelPoint4 As System.Windows.Forms.Label
    Friend WithEvents IPStandby4 As System.Windows.Forms.TextBox
    Friend WithEvents LabelTCPIPS As System.Windows.Forms.Label
    Friend WithEvents LabelCitectPasswordS As System.Windows.Forms.Label
    Friend WithEvents LabelCitectUsernameS As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtStandbyPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtStandbyUsername As System.Windows.Forms.TextBox
    Friend WithEvents IPStandby3 As System.Windows.Forms.TextBox
    Friend WithEvents IPStandby2 As System.Windows.Forms.TextBox
    Friend WithEvents IPStandby1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckStandbyLocal As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxPrimaryServer As System.Windows.Forms.GroupBox
    Friend WithEvents LabelPoint3 As System.Windows.Forms.Label
    Friend WithEvents IPPrimary4 As System.Windows.Forms.TextBox
    Friend WithEvents LabelPoint2 As System.Windows.Forms.Label
    Friend WithEvents LabelPoint1 As System.Windows.Forms.Label
    Friend WithEvents LabelCitectPasswordP As System.Windows.Forms.Label
    Friend WithEvents LabelCitectUsernameP As System.Windows.Forms.Label
    Friend WithEvents LabelTCPIPP As System.Windows.Forms.Label
    Friend WithEvents txtPrimaryPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtPrimaryUsername As System.Windows.Forms.TextBox
    Friend WithEvents IPPrimary3 As System.Windows.Forms.TextBox
    Friend WithEvents IPPrimary2 As System.Windows.Forms.TextBox
    Friend WithEvents IPPrimary1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckPrimaryLocal As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSendOnlyFromActive As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEnableSwitchBack As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEnableRedundancy As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents LabelClusterName As System.Windows.Forms.Label
    Friend WithEvents TextBoxClusterName As System.Windows.Forms.TextBox
End Class
