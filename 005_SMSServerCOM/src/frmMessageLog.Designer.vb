<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessageLog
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMessageLog))
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lsvLog = New System.Windows.Forms.ListView()
        Me.Type = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Body = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Receiver = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Retry = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DataTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageListMessagesSent = New System.Windows.Forms.ImageList(Me.components)
        Me.DateTimePickerDate1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePickerDate2 = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ButtonFilter = New System.Windows.Forms.Button()
        Me.ButtonReset = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lsvAck = New System.Windows.Forms.ListView()
        Me.ACK_TYPE = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ACK_BODY = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ACK_SENDER = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ACK_CLUSTER = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ACK_DATE = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageListMessagesReceived = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbViewSent = New System.Windows.Forms.ToolStripButton()
        Me.tsbViewNotSent = New System.Windows.Forms.ToolStripButton()
        Me.tsbViewReceived = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsExportMessages = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHelp = New System.Windows.Forms.ToolStripButton()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lsvNotSent = New System.Windows.Forms.ListView()
        Me.Type_ns = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Body_ns = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Receiver_ns = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Retry_ns = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Date_ns = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageListMessagesUnsent = New System.Windows.Forms.ImageList(Me.components)
        Me.fbdExportMessages = New System.Windows.Forms.FolderBrowserDialog()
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
        'lsvLog
        '
        Me.lsvLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Type, Me.Body, Me.Receiver, Me.Retry, Me.DataTime})
        Me.lsvLog.FullRowSelect = True
        Me.lsvLog.GridLines = True
        resources.ApplyResources(Me.lsvLog, "lsvLog")
        Me.lsvLog.MultiSelect = False
        Me.lsvLog.Name = "lsvLog"
        Me.lsvLog.SmallImageList = Me.ImageListMessagesSent
        Me.lsvLog.UseCompatibleStateImageBehavior = False
        Me.lsvLog.View = System.Windows.Forms.View.Details
        '
        'Type
        '
        resources.ApplyResources(Me.Type, "Type")
        '
        'Body
        '
        resources.ApplyResources(Me.Body, "Body")
        '
        'Receiver
        '
        resources.ApplyResources(Me.Receiver, "Receiver")
        '
        'Retry
        '
        resources.ApplyResources(Me.Retry, "Retry")
        '
        'DataTime
        '
        resources.ApplyResources(Me.DataTime, "DataTime")
        '
        'ImageListMessagesSent
        '
        Me.ImageListMessagesSent.ImageStream = CType(resources.GetObject("ImageListMessagesSent.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListMessagesSent.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListMessagesSent.Images.SetKeyName(0, "img001.gif")
        Me.ImageListMessagesSent.Images.SetKeyName(1, "img003.gif")
        '
        'DateTimePickerDate1
        '
        resources.ApplyResources(Me.DateTimePickerDate1, "DateTimePickerDate1")
        Me.DateTimePickerDate1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerDate1.Name = "DateTimePickerDate1"
        '
        'DateTimePickerDate2
        '
        resources.ApplyResources(Me.DateTimePickerDate2, "DateTimePickerDate2")
        Me.DateTimePickerDate2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerDate2.Name = "DateTimePickerDate2"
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
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'ButtonFilter
        '
        Me.ButtonFilter.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.Filter
        resources.ApplyResources(Me.ButtonFilter, "ButtonFilter")
        Me.ButtonFilter.Name = "ButtonFilter"
        Me.ToolTip1.SetToolTip(Me.ButtonFilter, resources.GetString("ButtonFilter.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.ButtonFilter, resources.GetString("ButtonFilter.ToolTip1"))
        Me.ButtonFilter.UseVisualStyleBackColor = True
        '
        'ButtonReset
        '
        Me.ButtonReset.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.Reload
        resources.ApplyResources(Me.ButtonReset, "ButtonReset")
        Me.ButtonReset.Name = "ButtonReset"
        Me.ToolTip1.SetToolTip(Me.ButtonReset, resources.GetString("ButtonReset.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.ButtonReset, resources.GetString("ButtonReset.ToolTip1"))
        Me.ButtonReset.UseVisualStyleBackColor = True
        '
        'lsvAck
        '
        Me.lsvAck.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ACK_TYPE, Me.ACK_BODY, Me.ACK_SENDER, Me.ACK_CLUSTER, Me.ACK_DATE})
        Me.lsvAck.FullRowSelect = True
        Me.lsvAck.GridLines = True
        resources.ApplyResources(Me.lsvAck, "lsvAck")
        Me.lsvAck.MultiSelect = False
        Me.lsvAck.Name = "lsvAck"
        Me.lsvAck.SmallImageList = Me.ImageListMessagesReceived
        Me.lsvAck.UseCompatibleStateImageBehavior = False
        Me.lsvAck.View = System.Windows.Forms.View.Details
        '
        'ACK_TYPE
        '
        resources.ApplyResources(Me.ACK_TYPE, "ACK_TYPE")
        '
        'ACK_BODY
        '
        resources.ApplyResources(Me.ACK_BODY, "ACK_BODY")
        '
        'ACK_SENDER
        '
        resources.ApplyResources(Me.ACK_SENDER, "ACK_SENDER")
        '
        'ACK_CLUSTER
        '
        resources.ApplyResources(Me.ACK_CLUSTER, "ACK_CLUSTER")
        '
        'ACK_DATE
        '
        resources.ApplyResources(Me.ACK_DATE, "ACK_DATE")
        '
        'ImageListMessagesReceived
        '
        Me.ImageListMessagesReceived.ImageStream = CType(resources.GetObject("ImageListMessagesReceived.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListMessagesReceived.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListMessagesReceived.Images.SetKeyName(0, "img_001.PNG")
        Me.ImageListMessagesReceived.Images.SetKeyName(1, "img_002.PNG")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ToolStrip1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.BackgroundToolBar
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbViewSent, Me.tsbViewNotSent, Me.tsbViewReceived, Me.ToolStripSeparator2, Me.tsExportMessages, Me.ToolStripSeparator1, Me.tsbHelp})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'tsbViewSent
        '
        Me.tsbViewSent.Image = Global.SMSServerCOM.My.Resources.Resources.out
        resources.ApplyResources(Me.tsbViewSent, "tsbViewSent")
        Me.tsbViewSent.Name = "tsbViewSent"
        '
        'tsbViewNotSent
        '
        Me.tsbViewNotSent.Image = Global.SMSServerCOM.My.Resources.Resources.notsent
        resources.ApplyResources(Me.tsbViewNotSent, "tsbViewNotSent")
        Me.tsbViewNotSent.Name = "tsbViewNotSent"
        '
        'tsbViewReceived
        '
        Me.tsbViewReceived.Image = Global.SMSServerCOM.My.Resources.Resources.in_
        resources.ApplyResources(Me.tsbViewReceived, "tsbViewReceived")
        Me.tsbViewReceived.Name = "tsbViewReceived"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsExportMessages
        '
        Me.tsExportMessages.Image = Global.SMSServerCOM.My.Resources.Resources.export1
        resources.ApplyResources(Me.tsExportMessages, "tsExportMessages")
        Me.tsExportMessages.Name = "tsExportMessages"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsbHelp
        '
        Me.tsbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHelp.Image = Global.SMSServerCOM.My.Resources.Resources.help
        Me.tsbHelp.Name = "tsbHelp"
        resources.ApplyResources(Me.tsbHelp, "tsbHelp")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "AckMail-Who.ico")
        Me.ImageList1.Images.SetKeyName(1, "send.gif")
        '
        'lsvNotSent
        '
        Me.lsvNotSent.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Type_ns, Me.Body_ns, Me.Receiver_ns, Me.Retry_ns, Me.Date_ns})
        Me.lsvNotSent.FullRowSelect = True
        Me.lsvNotSent.GridLines = True
        resources.ApplyResources(Me.lsvNotSent, "lsvNotSent")
        Me.lsvNotSent.MultiSelect = False
        Me.lsvNotSent.Name = "lsvNotSent"
        Me.lsvNotSent.SmallImageList = Me.ImageListMessagesUnsent
        Me.lsvNotSent.UseCompatibleStateImageBehavior = False
        Me.lsvNotSent.View = System.Windows.Forms.View.Details
        '
        'Type_ns
        '
        resources.ApplyResources(Me.Type_ns, "Type_ns")
        '
        'Body_ns
        '
        resources.ApplyResources(Me.Body_ns, "Body_ns")
        '
        'Receiver_ns
        '
        resources.ApplyResources(Me.Receiver_ns, "Receiver_ns")
        '
        'Retry_ns
        '
        resources.ApplyResources(Me.Retry_ns, "Retry_ns")
        '
        'Date_ns
        '
        resources.ApplyResources(Me.Date_ns, "Date_ns")
        '
        'ImageListMessagesUnsent
        '
        Me.ImageListMessagesUnsent.ImageStream = CType(resources.GetObject("ImageListMessagesUnsent.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListMessagesUnsent.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListMessagesUnsent.Images.SetKeyName(0, "notsent.ico")
        Me.ImageListMessagesUnsent.Images.SetKeyName(1, "smssending.gif")
        '
        'frmMessageLog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lsvNotSent)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ButtonReset)
        Me.Controls.Add(Me.ButtonFilter)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DateTimePickerDate2)
        Me.Controls.Add(Me.DateTimePickerDate1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lsvLog)
        Me.Controls.Add(Me.lsvAck)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMessageLog"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lsvLog As System.Windows.Forms.ListView
    Friend WithEvents Type As System.Windows.Forms.ColumnHeader
    Friend WithEvents DataTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents Body As System.Windows.Forms.ColumnHeader
    Friend WithEvents Receiver As System.Windows.Forms.ColumnHeader
    Friend WithEvents Retry As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateTimePickerDate1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerDate2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButtonFilter As System.Windows.Forms.Button
    Friend WithEvents ButtonReset As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lsvAck As System.Windows.Forms.ListView
    Friend WithEvents ACK_TYPE As System.Windows.Forms.ColumnHeader
    Friend WithEvents ACK_BODY As System.Windows.Forms.ColumnHeader
    Friend WithEvents ACK_SENDER As System.Windows.Forms.ColumnHeader
    Friend WithEvents ACK_CLUSTER As System.Windows.Forms.ColumnHeader
    Friend WithEvents ACK_DATE As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbViewSent As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbViewReceived As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbViewNotSent As System.Windows.Forms.ToolStripButton
    Friend WithEvents lsvNotSent As System.Windows.Forms.ListView
    Friend WithEvents Type_ns As System.Windows.Forms.ColumnHeader
    Friend WithEvents Body_ns As System.Windows.Forms.ColumnHeader
    Friend WithEvents Receiver_ns As System.Windows.Forms.ColumnHeader
    Friend WithEvents Retry_ns As System.Windows.Forms.ColumnHeader
    Friend WithEvents Date_ns As System.Windows.Forms.ColumnHeader
    Friend WithEvents tsExportMessages As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents fbdExportMessages As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ImageListMessagesSent As System.Windows.Forms.ImageList
    Friend WithEvents ImageListMessagesReceived As System.Windows.Forms.ImageList
    Friend WithEvents ImageListMessagesUnsent As System.Windows.Forms.ImageList

End Class
