<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRubrica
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRubrica))
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.ListViewContatti = New System.Windows.Forms.ListView
        Me.ContactName = New System.Windows.Forms.ColumnHeader
        Me.ContactPhone = New System.Windows.Forms.ColumnHeader
        Me.ContactEmail = New System.Windows.Forms.ColumnHeader
        Me.ContactPriority = New System.Windows.Forms.ColumnHeader
        Me.ImageListRubrica = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel_PRI = New System.Windows.Forms.Panel
        Me.cbDw = New System.Windows.Forms.Button
        Me.cbUP = New System.Windows.Forms.Button
        Me.lblTPri = New System.Windows.Forms.Label
        Me.lblPri = New System.Windows.Forms.Label
        Me.lAreas = New System.Windows.Forms.Label
        Me.lblTArea = New System.Windows.Forms.Label
        Me.LCategories = New System.Windows.Forms.Label
        Me.lblTCategories = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Ldescr = New System.Windows.Forms.Label
        Me.Lmail = New System.Windows.Forms.Label
        Me.Lphone = New System.Windows.Forms.Label
        Me.Pcolor = New System.Windows.Forms.Panel
        Me.lblTDescription = New System.Windows.Forms.Label
        Me.lblTColor = New System.Windows.Forms.Label
        Me.lblTEmail = New System.Windows.Forms.Label
        Me.lblTPhone = New System.Windows.Forms.Label
        Me.LName = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.TBFinf = New System.Windows.Forms.TextBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.tsbAddContact = New System.Windows.Forms.ToolStripButton
        Me.tsbEditContact = New System.Windows.Forms.ToolStripButton
        Me.tsbDeleteContact = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.tsbAddGroup = New System.Windows.Forms.ToolStripButton
        Me.tsbEditGroup = New System.Windows.Forms.ToolStripButton
        Me.tsbDeleteGroup = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbHelp = New System.Windows.Forms.ToolStripButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.Panel_PRI.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.ListViewContatti)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.SystemColors.Info
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel_PRI)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lAreas)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblTArea)
        Me.SplitContainer2.Panel2.Controls.Add(Me.LCategories)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblTCategories)
        Me.SplitContainer2.Panel2.Controls.Add(Me.PictureBox1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Ldescr)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Lmail)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Lphone)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Pcolor)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblTDescription)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblTColor)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblTEmail)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblTPhone)
        Me.SplitContainer2.Panel2.Controls.Add(Me.LName)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.SplitContainer2.Panel2, "SplitContainer2.Panel2")
        '
        'ListViewContatti
        '
        Me.ListViewContatti.BackColor = System.Drawing.Color.White
        Me.ListViewContatti.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewContatti.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ContactName, Me.ContactPhone, Me.ContactEmail, Me.ContactPriority})
        resources.ApplyResources(Me.ListViewContatti, "ListViewContatti")
        Me.ListViewContatti.FullRowSelect = True
        Me.ListViewContatti.HideSelection = False
        Me.ListViewContatti.Items.AddRange(New System.Windows.Forms.ListViewItem() {CType(resources.GetObject("ListViewContatti.Items"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("ListViewContatti.Items1"), System.Windows.Forms.ListViewItem)})
        Me.ListViewContatti.MultiSelect = False
        Me.ListViewContatti.Name = "ListViewContatti"
        Me.ListViewContatti.SmallImageList = Me.ImageListRubrica
        Me.ListViewContatti.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewContatti.UseCompatibleStateImageBehavior = False
        Me.ListViewContatti.View = System.Windows.Forms.View.Details
        '
        'ContactName
        '
        resources.ApplyResources(Me.ContactName, "ContactName")
        '
        'ContactPhone
        '
        resources.ApplyResources(Me.ContactPhone, "ContactPhone")
        '
        'ContactEmail
        '
        resources.ApplyResources(Me.ContactEmail, "ContactEmail")
        '
        'ContactPriority
        '
        resources.ApplyResources(Me.ContactPriority, "ContactPriority")
        '
        'ImageListRubrica
        '
        Me.ImageListRubrica.ImageStream = CType(resources.GetObject("ImageListRubrica.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListRubrica.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListRubrica.Images.SetKeyName(0, "")
        Me.ImageListRubrica.Images.SetKeyName(1, "person_2.ico")
        '
        'Panel_PRI
        '
        Me.Panel_PRI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_PRI.Controls.Add(Me.cbDw)
        Me.Panel_PRI.Controls.Add(Me.cbUP)
        Me.Panel_PRI.Controls.Add(Me.lblTPri)
        Me.Panel_PRI.Controls.Add(Me.lblPri)
        resources.ApplyResources(Me.Panel_PRI, "Panel_PRI")
        Me.Panel_PRI.Name = "Panel_PRI"
        '
        'cbDw
        '
        Me.cbDw.BackColor = System.Drawing.SystemColors.Info
        Me.cbDw.ForeColor = System.Drawing.SystemColors.Info
        Me.cbDw.Image = Global.SMSServerCOM.My.Resources.Resources.arrow_down
        resources.ApplyResources(Me.cbDw, "cbDw")
        Me.cbDw.Name = "cbDw"
        Me.cbDw.UseVisualStyleBackColor = False
        '
        'cbUP
        '
        Me.cbUP.BackColor = System.Drawing.SystemColors.Info
        Me.cbUP.ForeColor = System.Drawing.Color.White
        Me.cbUP.Image = Global.SMSServerCOM.My.Resources.Resources.arrow_up
        resources.ApplyResources(Me.cbUP, "cbUP")
        Me.cbUP.Name = "cbUP"
        Me.cbUP.UseVisualStyleBackColor = False
        '
        'lblTPri
        '
        resources.ApplyResources(Me.lblTPri, "lblTPri")
        Me.lblTPri.Name = "lblTPri"
        '
        'lblPri
        '
        resources.ApplyResources(Me.lblPri, "lblPri")
        Me.lblPri.Name = "lblPri"
        '
        'lAreas
        '
        resources.ApplyResources(Me.lAreas, "lAreas")
        Me.lAreas.Name = "lAreas"
        '
        'lblTArea
        '
        resources.ApplyResources(Me.lblTArea, "lblTArea")
        Me.lblTArea.Name = "lblTArea"
        '
        'LCategories
        '
        resources.ApplyResources(Me.LCategories, "LCategories")
        Me.LCategories.Name = "LCategories"
        '
        'lblTCategories
        '
        resources.ApplyResources(Me.lblTCategories, "lblTCategories")
        Me.lblTCategories.Name = "lblTCategories"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(105, Byte), Integer))
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Ldescr
        '
        resources.ApplyResources(Me.Ldescr, "Ldescr")
        Me.Ldescr.Name = "Ldescr"
        '
        'Lmail
        '
        resources.ApplyResources(Me.Lmail, "Lmail")
        Me.Lmail.Name = "Lmail"
        '
        'Lphone
        '
        resources.ApplyResources(Me.Lphone, "Lphone")
        Me.Lphone.Name = "Lphone"
        '
        'Pcolor
        '
        Me.Pcolor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Pcolor, "Pcolor")
        Me.Pcolor.Name = "Pcolor"
        '
        'lblTDescription
        '
        resources.ApplyResources(Me.lblTDescription, "lblTDescription")
        Me.lblTDescription.Name = "lblTDescription"
        '
        'lblTColor
        '
        resources.ApplyResources(Me.lblTColor, "lblTColor")
        Me.lblTColor.Name = "lblTColor"
        '
        'lblTEmail
        '
        resources.ApplyResources(Me.lblTEmail, "lblTEmail")
        Me.lblTEmail.Name = "lblTEmail"
        '
        'lblTPhone
        '
        resources.ApplyResources(Me.lblTPhone, "lblTPhone")
        Me.lblTPhone.ForeColor = System.Drawing.Color.Black
        Me.lblTPhone.Name = "lblTPhone"
        '
        'LName
        '
        resources.ApplyResources(Me.LName, "LName")
        Me.LName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.LName.Name = "LName"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.Label3.Name = "Label3"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "person_2.ico")
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeView1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        resources.ApplyResources(Me.TreeView1, "TreeView1")
        Me.TreeView1.HideSelection = False
        Me.TreeView1.ImageList = Me.ImageListRubrica
        Me.TreeView1.Name = "TreeView1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.TBFinf)
        Me.Panel1.Controls.Add(Me.ToolStrip1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Image = Global.SMSServerCOM.My.Resources.Resources.find
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'TBFinf
        '
        resources.ApplyResources(Me.TBFinf, "TBFinf")
        Me.TBFinf.Name = "TBFinf"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources._14940578
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tsbAddContact, Me.tsbEditContact, Me.tsbDeleteContact, Me.ToolStripSeparator1, Me.ToolStripLabel2, Me.tsbAddGroup, Me.tsbEditGroup, Me.tsbDeleteGroup, Me.ToolStripSeparator2, Me.tsbHelp})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'ToolStripLabel1
        '
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        Me.ToolStripLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripLabel1.Image = Global.SMSServerCOM.My.Resources.Resources.aged_actor_group
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        '
        'tsbAddContact
        '
        Me.tsbAddContact.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddContact.Image = Global.SMSServerCOM.My.Resources.Resources.add
        resources.ApplyResources(Me.tsbAddContact, "tsbAddContact")
        Me.tsbAddContact.Name = "tsbAddContact"
        '
        'tsbEditContact
        '
        Me.tsbEditContact.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEditContact.Image = Global.SMSServerCOM.My.Resources.Resources.edit
        resources.ApplyResources(Me.tsbEditContact, "tsbEditContact")
        Me.tsbEditContact.Name = "tsbEditContact"
        '
        'tsbDeleteContact
        '
        Me.tsbDeleteContact.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeleteContact.Image = Global.SMSServerCOM.My.Resources.Resources.delete
        resources.ApplyResources(Me.tsbDeleteContact, "tsbDeleteContact")
        Me.tsbDeleteContact.Name = "tsbDeleteContact"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripLabel2
        '
        resources.ApplyResources(Me.ToolStripLabel2, "ToolStripLabel2")
        Me.ToolStripLabel2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripLabel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripLabel2.Image = Global.SMSServerCOM.My.Resources.Resources.user_male
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        '
        'tsbAddGroup
        '
        Me.tsbAddGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddGroup.Image = Global.SMSServerCOM.My.Resources.Resources.add
        resources.ApplyResources(Me.tsbAddGroup, "tsbAddGroup")
        Me.tsbAddGroup.Name = "tsbAddGroup"
        '
        'tsbEditGroup
        '
        Me.tsbEditGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEditGroup.Image = Global.SMSServerCOM.My.Resources.Resources.edit
        resources.ApplyResources(Me.tsbEditGroup, "tsbEditGroup")
        Me.tsbEditGroup.Name = "tsbEditGroup"
        '
        'tsbDeleteGroup
        '
        Me.tsbDeleteGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeleteGroup.Image = Global.SMSServerCOM.My.Resources.Resources.delete
        resources.ApplyResources(Me.tsbDeleteGroup, "tsbDeleteGroup")
        Me.tsbDeleteGroup.Name = "tsbDeleteGroup"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsbHelp
        '
        Me.tsbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHelp.Image = Global.SMSServerCOM.My.Resources.Resources.help_book_icon
        Me.tsbHelp.Name = "tsbHelp"
        resources.ApplyResources(Me.tsbHelp, "tsbHelp")
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.Label8.Name = "Label8"
        '
        'frmRubrica
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRubrica"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        Me.Panel_PRI.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ListViewContatti As System.Windows.Forms.ListView
    Friend WithEvents ContactName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContactPhone As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContactEmail As System.Windows.Forms.ColumnHeader
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbAddContact As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAddGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbEditContact As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbDeleteContact As System.Windows.Forms.ToolStripButton
    Friend WithEvents TBFinf As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTEmail As System.Windows.Forms.Label
    Friend WithEvents lblTPhone As System.Windows.Forms.Label
    Friend WithEvents LName As System.Windows.Forms.Label
    Friend WithEvents lblTDescription As System.Windows.Forms.Label
    Friend WithEvents lblTColor As System.Windows.Forms.Label
    Friend WithEvents Lmail As System.Windows.Forms.Label
    Friend WithEvents Lphone As System.Windows.Forms.Label
    Friend WithEvents Pcolor As System.Windows.Forms.Panel
    Friend WithEvents Ldescr As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents tsbEditGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeleteGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LCategories As System.Windows.Forms.Label
    Friend WithEvents lblTCategories As System.Windows.Forms.Label
    Friend WithEvents lblTArea As System.Windows.Forms.Label
    Friend WithEvents lAreas As System.Windows.Forms.Label
    Friend WithEvents cbDw As System.Windows.Forms.Button
    Friend WithEvents cbUP As System.Windows.Forms.Button
    Friend WithEvents lblPri As System.Windows.Forms.Label
    Friend WithEvents lblTPri As System.Windows.Forms.Label
    Friend WithEvents Panel_PRI As System.Windows.Forms.Panel
    Friend WithEvents ContactPriority As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ImageListRubrica As System.Windows.Forms.ImageList
End Class
