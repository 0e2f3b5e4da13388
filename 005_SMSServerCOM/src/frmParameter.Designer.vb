Partial Class frmParameter
    Inherits System.Windows.Forms.Form

    'Wichtig: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParameter))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPageOptions = New System.Windows.Forms.TabPage
        Me.GroupBoxProgram = New System.Windows.Forms.GroupBox
        Me.LabelLogDays = New System.Windows.Forms.Label
        Me.LabelMessageHistory = New System.Windows.Forms.Label
        Me.TextLogHistory = New System.Windows.Forms.TextBox
        Me.LabelEnableVerbose = New System.Windows.Forms.Label
        Me.LabelPasswordRequired = New System.Windows.Forms.Label
        Me.LabelConfirmPassword = New System.Windows.Forms.Label
        Me.LabelEnterPassword = New System.Windows.Forms.Label
        Me.LabelLanguage = New System.Windows.Forms.Label
        Me.ComboLanguage = New System.Windows.Forms.ComboBox
        Me.CheckVerbose = New System.Windows.Forms.CheckBox
        Me.TextPassword2 = New System.Windows.Forms.TextBox
        Me.TextPassword = New System.Windows.Forms.TextBox
        Me.CheckPassword = New System.Windows.Forms.CheckBox
        Me.GroupBoxVariables = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextTagSMSWatchDog = New System.Windows.Forms.TextBox
        Me.LabelMessageTag = New System.Windows.Forms.Label
        Me.TextTagMessage = New System.Windows.Forms.TextBox
        Me.LabelTagSignal = New System.Windows.Forms.Label
        Me.LabelTagError = New System.Windows.Forms.Label
        Me.TextTagError = New System.Windows.Forms.TextBox
        Me.TextTagSignal = New System.Windows.Forms.TextBox
        Me.TabPageMessages = New System.Windows.Forms.TabPage
        Me.GroupBoxFilters = New System.Windows.Forms.GroupBox
        Me.LabelUsePaging = New System.Windows.Forms.Label
        Me.CheckPaging = New System.Windows.Forms.CheckBox
        Me.LabelUsePagingWarning = New System.Windows.Forms.Label
        Me.LabelOnlyAreas = New System.Windows.Forms.Label
        Me.LabelAllAreas = New System.Windows.Forms.Label
        Me.TextSceltaArea = New System.Windows.Forms.TextBox
        Me.CheckArea = New System.Windows.Forms.CheckBox
        Me.LabelOnlyNames = New System.Windows.Forms.Label
        Me.LabelAllNames = New System.Windows.Forms.Label
        Me.LabelOnlyTags = New System.Windows.Forms.Label
        Me.LabelAllTags = New System.Windows.Forms.Label
        Me.LabelOnlyCategories = New System.Windows.Forms.Label
        Me.LabelAllcategories = New System.Windows.Forms.Label
        Me.TextSceltaName = New System.Windows.Forms.TextBox
        Me.CheckName = New System.Windows.Forms.CheckBox
        Me.TextSceltaTag = New System.Windows.Forms.TextBox
        Me.CheckTag = New System.Windows.Forms.CheckBox
        Me.TextCategories = New System.Windows.Forms.TextBox
        Me.CheckCategories = New System.Windows.Forms.CheckBox
        Me.GroupBoxDetails = New System.Windows.Forms.GroupBox
        Me.CheckBoDettagli9 = New System.Windows.Forms.CheckBox
        Me.CheckBoDettagli8 = New System.Windows.Forms.CheckBox
        Me.CheckBoDettagli7 = New System.Windows.Forms.CheckBox
        Me.CheckBoDettagli6 = New System.Windows.Forms.CheckBox
        Me.CheckBoDettagli5 = New System.Windows.Forms.CheckBox
        Me.CheckBoDettagli4 = New System.Windows.Forms.CheckBox
        Me.CheckBoDettagli3 = New System.Windows.Forms.CheckBox
        Me.CheckBoDettagli1 = New System.Windows.Forms.CheckBox
        Me.CheckBoDettagli2 = New System.Windows.Forms.CheckBox
        Me.CheckBoDettagli0 = New System.Windows.Forms.CheckBox
        Me.GroupBoxAlarms = New System.Windows.Forms.GroupBox
        Me.cbCheckNotifyAckedAlarms = New System.Windows.Forms.CheckBox
        Me.cbIgnoreOldAlarms = New System.Windows.Forms.CheckBox
        Me.LabelDelayMinutes = New System.Windows.Forms.Label
        Me.TextNotifyDelay = New System.Windows.Forms.TextBox
        Me.LabelNotifyDelay = New System.Windows.Forms.Label
        Me.CheckNotifyOff = New System.Windows.Forms.CheckBox
        Me.LabelTimeoutMinutes = New System.Windows.Forms.Label
        Me.TextNotifyTimeout = New System.Windows.Forms.TextBox
        Me.LabelNotifyTimeout = New System.Windows.Forms.Label
        Me.CheckNotifyAck = New System.Windows.Forms.CheckBox
        Me.TabPageAlarmServers = New System.Windows.Forms.TabPage
        Me.GroupBoxRedundancy = New System.Windows.Forms.GroupBox
        Me.GroupBoxStandbyServer = New System.Windows.Forms.GroupBox
        Me.LabelPoint6 = New System.Windows.Forms.Label
        Me.LabelPoint5 = New System.Windows.Forms.Label
        Me.LabelPoint4 = New System.Windows.Forms.Label
        Me.IPStandby4 = New System.Windows.Forms.TextBox
        Me.LabelTCPIPS = New System.Windows.Forms.Label
        Me.LabelCitectPasswordS = New System.Windows.Forms.Label
        Me.LabelCitectUsernameS = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtStandbyPassword = New System.Windows.Forms.TextBox
        Me.txtStandbyUsername = New System.Windows.Forms.TextBox
        Me.IPStandby3 = New System.Windows.Forms.TextBox
        Me.IPStandby2 = New System.Windows.Forms.TextBox
        Me.IPStandby1 = New System.Windows.Forms.TextBox
        Me.CheckStandbyLocal = New System.Windows.Forms.CheckBox
        Me.GroupBoxPrimaryServer = New System.Windows.Forms.GroupBox
        Me.LabelPoint3 = New System.Windows.Forms.Label
        Me.IPPrimary4 = New System.Windows.Forms.TextBox
        Me.LabelPoint2 = New System.Windows.Forms.Label
        Me.LabelPoint1 = New System.Windows.Forms.Label
        Me.LabelCitectPasswordP = New System.Windows.Forms.Label
        Me.LabelCitectUsernameP = New System.Windows.Forms.Label
        Me.LabelTCPIPP = New System.Windows.Forms.Label
        Me.txtPrimaryPassword = New System.Windows.Forms.TextBox
        Me.txtPrimaryUsername = New System.Windows.Forms.TextBox
        Me.IPPrimary3 = New System.Windows.Forms.TextBox
        Me.IPPrimary2 = New System.Windows.Forms.TextBox
        Me.IPPrimary1 = New System.Windows.Forms.TextBox
        Me.CheckPrimaryLocal = New System.Windows.Forms.CheckBox
        Me.CheckSendOnlyFromActive = New System.Windows.Forms.CheckBox
        Me.CheckEnableSwitchBack = New System.Windows.Forms.CheckBox
        Me.CheckEnableRedundancy = New System.Windows.Forms.CheckBox
        Me.ButtonEdit = New System.Windows.Forms.Button
        Me.ButtonRemove = New System.Windows.Forms.Button
        Me.ButtonAdd = New System.Windows.Forms.Button
        Me.LabelClusters = New System.Windows.Forms.Label
        Me.ListViewClusters = New System.Windows.Forms.ListView
        Me.TabPageSerialPort = New System.Windows.Forms.TabPage
        Me.GroupBoxSerial = New System.Windows.Forms.GroupBox
        Me.LabelDTREnable = New System.Windows.Forms.Label
        Me.CheckDTREnable = New System.Windows.Forms.CheckBox
        Me.ComboPort = New System.Windows.Forms.ComboBox
        Me.LabelStopBits = New System.Windows.Forms.Label
        Me.ComboStopBits = New System.Windows.Forms.ComboBox
        Me.LabelBaudRate = New System.Windows.Forms.Label
        Me.ComboBaudRate = New System.Windows.Forms.ComboBox
        Me.LabelPortNumber = New System.Windows.Forms.Label
        Me.LabelParity = New System.Windows.Forms.Label
        Me.ComboParity = New System.Windows.Forms.ComboBox
        Me.LabelDatabits = New System.Windows.Forms.Label
        Me.ComboDataBits = New System.Windows.Forms.ComboBox
        Me.LabelHandshaking = New System.Windows.Forms.Label
        Me.ComboHandShaking = New System.Windows.Forms.ComboBox
        Me.LabelRTSEnable = New System.Windows.Forms.Label
        Me.CheckRTSEnable = New System.Windows.Forms.CheckBox
        Me.TabPageSMS = New System.Windows.Forms.TabPage
        Me.GroupBoxModemRedundancy = New System.Windows.Forms.GroupBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.TextModemRedundancyIP = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.TextModemRedundancyPort = New System.Windows.Forms.TextBox
        Me.CheckModemRedundancy = New System.Windows.Forms.CheckBox
        Me.GroupBoxSMS = New System.Windows.Forms.GroupBox
        Me.LabelOR = New System.Windows.Forms.Label
        Me.LabelStopAckCitect = New System.Windows.Forms.Label
        Me.CheckStopAckCitect = New System.Windows.Forms.CheckBox
        Me.LabelHierm = New System.Windows.Forms.Label
        Me.TextNextLevelTime = New System.Windows.Forms.TextBox
        Me.LabelHierMinutes = New System.Windows.Forms.Label
        Me.LabelHier = New System.Windows.Forms.Label
        Me.CheckHierarchy = New System.Windows.Forms.CheckBox
        Me.LabelSplit = New System.Windows.Forms.Label
        Me.CheckHierarchyTimeSplit = New System.Windows.Forms.CheckBox
        Me.LabelMinutes = New System.Windows.Forms.Label
        Me.TextTimeRepeat = New System.Windows.Forms.TextBox
        Me.LabelRepeatPeriod = New System.Windows.Forms.Label
        Me.LabelRipeti = New System.Windows.Forms.Label
        Me.CheckRipeti = New System.Windows.Forms.CheckBox
        Me.LabelHours = New System.Windows.Forms.Label
        Me.LabelNome = New System.Windows.Forms.Label
        Me.LabelAck = New System.Windows.Forms.Label
        Me.LabelSmsActive = New System.Windows.Forms.Label
        Me.TextTimeout = New System.Windows.Forms.TextBox
        Me.CheckNome = New System.Windows.Forms.CheckBox
        Me.CheckAck = New System.Windows.Forms.CheckBox
        Me.TextPin = New System.Windows.Forms.TextBox
        Me.LabelTimeout = New System.Windows.Forms.Label
        Me.LabelPin = New System.Windows.Forms.Label
        Me.CheckSmsEnable = New System.Windows.Forms.CheckBox
        Me.TabPageEmail = New System.Windows.Forms.TabPage
        Me.GroupBoxEmail = New System.Windows.Forms.GroupBox
        Me.LabelTextEncoding = New System.Windows.Forms.Label
        Me.cbxEncoding = New System.Windows.Forms.ComboBox
        Me.LabelCheckEmail = New System.Windows.Forms.Label
        Me.LabelCheckAutRich = New System.Windows.Forms.Label
        Me.LabelCheckSSL = New System.Windows.Forms.Label
        Me.Check_EnableSSL = New System.Windows.Forms.CheckBox
        Me.TextSmtpPort = New System.Windows.Forms.TextBox
        Me.LabelKB = New System.Windows.Forms.Label
        Me.LabelPort = New System.Windows.Forms.Label
        Me.Text_AuthPassw = New System.Windows.Forms.TextBox
        Me.LabelMailPassword = New System.Windows.Forms.Label
        Me.Check_AuthRich = New System.Windows.Forms.CheckBox
        Me.LabelSenderName = New System.Windows.Forms.Label
        Me.Text_AuthUser = New System.Windows.Forms.TextBox
        Me.LabelMailUser = New System.Windows.Forms.Label
        Me.TextMaxDim = New System.Windows.Forms.TextBox
        Me.LabelMaxAttach = New System.Windows.Forms.Label
        Me.ButtonBrowseAttach = New System.Windows.Forms.Button
        Me.TextAttach = New System.Windows.Forms.TextBox
        Me.LabelAttach = New System.Windows.Forms.Label
        Me.TextOptional2 = New System.Windows.Forms.TextBox
        Me.LabelEndFiled = New System.Windows.Forms.Label
        Me.TextOptional1 = New System.Windows.Forms.TextBox
        Me.LabelTopField = New System.Windows.Forms.Label
        Me.TextObject = New System.Windows.Forms.TextBox
        Me.LabelSenderMail = New System.Windows.Forms.Label
        Me.TextMittente = New System.Windows.Forms.TextBox
        Me.LabelObject = New System.Windows.Forms.Label
        Me.TextNomeMittente = New System.Windows.Forms.TextBox
        Me.TextServer = New System.Windows.Forms.TextBox
        Me.LabelSMTP = New System.Windows.Forms.Label
        Me.CheckEmailEnable = New System.Windows.Forms.CheckBox
        Me.TabPageTest = New System.Windows.Forms.TabPage
        Me.gbFileMgmt = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.LBConfigFiles = New System.Windows.Forms.ListBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.LBOtherFiles = New System.Windows.Forms.ListBox
        Me.cbDelAllOthers = New System.Windows.Forms.Button
        Me.cbDelOtherFile = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LBLogFiles = New System.Windows.Forms.ListBox
        Me.cbDelAllLogs = New System.Windows.Forms.Button
        Me.cbDelLogFile = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.LBHistFiles = New System.Windows.Forms.ListBox
        Me.GroupBoxTest = New System.Windows.Forms.GroupBox
        Me.LabelTestSMS = New System.Windows.Forms.Label
        Me.btnSMSTest = New System.Windows.Forms.Button
        Me.btnEmailTest = New System.Windows.Forms.Button
        Me.Label22 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label18 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbModify = New System.Windows.Forms.ToolStripButton
        Me.tsbApply = New System.Windows.Forms.ToolStripButton
        Me.tsbDiscard = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbExport = New System.Windows.Forms.ToolStripButton
        Me.tsbImport = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbHelp = New System.Windows.Forms.ToolStripButton
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.TabControl1.SuspendLayout()
        Me.TabPageOptions.SuspendLayout()
        Me.GroupBoxProgram.SuspendLayout()
        Me.GroupBoxVariables.SuspendLayout()
        Me.TabPageMessages.SuspendLayout()
        Me.GroupBoxFilters.SuspendLayout()
        Me.GroupBoxDetails.SuspendLayout()
        Me.GroupBoxAlarms.SuspendLayout()
        Me.TabPageAlarmServers.SuspendLayout()
        Me.GroupBoxRedundancy.SuspendLayout()
        Me.GroupBoxStandbyServer.SuspendLayout()
        Me.GroupBoxPrimaryServer.SuspendLayout()
        Me.TabPageSerialPort.SuspendLayout()
        Me.GroupBoxSerial.SuspendLayout()
        Me.TabPageSMS.SuspendLayout()
        Me.GroupBoxModemRedundancy.SuspendLayout()
        Me.GroupBoxSMS.SuspendLayout()
        Me.TabPageEmail.SuspendLayout()
        Me.GroupBoxEmail.SuspendLayout()
        Me.TabPageTest.SuspendLayout()
        Me.gbFileMgmt.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBoxTest.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPageOptions)
        Me.TabControl1.Controls.Add(Me.TabPageMessages)
        Me.TabControl1.Controls.Add(Me.TabPageAlarmServers)
        Me.TabControl1.Controls.Add(Me.TabPageSerialPort)
        Me.TabControl1.Controls.Add(Me.TabPageSMS)
        Me.TabControl1.Controls.Add(Me.TabPageEmail)
        Me.TabControl1.Controls.Add(Me.TabPageTest)
        Me.TabControl1.ImageList = Me.ImageList1
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPageOptions
        '
        Me.TabPageOptions.Controls.Add(Me.GroupBoxProgram)
        Me.TabPageOptions.Controls.Add(Me.GroupBoxVariables)
        resources.ApplyResources(Me.TabPageOptions, "TabPageOptions")
        Me.TabPageOptions.Name = "TabPageOptions"
        Me.TabPageOptions.UseVisualStyleBackColor = True
        '
        'GroupBoxProgram
        '
        Me.GroupBoxProgram.Controls.Add(Me.LabelLogDays)
        Me.GroupBoxProgram.Controls.Add(Me.LabelMessageHistory)
        Me.GroupBoxProgram.Controls.Add(Me.TextLogHistory)
        Me.GroupBoxProgram.Controls.Add(Me.LabelEnableVerbose)
        Me.GroupBoxProgram.Controls.Add(Me.LabelPasswordRequired)
        Me.GroupBoxProgram.Controls.Add(Me.LabelConfirmPassword)
        Me.GroupBoxProgram.Controls.Add(Me.LabelEnterPassword)
        Me.GroupBoxProgram.Controls.Add(Me.LabelLanguage)
        Me.GroupBoxProgram.Controls.Add(Me.ComboLanguage)
        Me.GroupBoxProgram.Controls.Add(Me.CheckVerbose)
        Me.GroupBoxProgram.Controls.Add(Me.TextPassword2)
        Me.GroupBoxProgram.Controls.Add(Me.TextPassword)
        Me.GroupBoxProgram.Controls.Add(Me.CheckPassword)
        resources.ApplyResources(Me.GroupBoxProgram, "GroupBoxProgram")
        Me.GroupBoxProgram.Name = "GroupBoxProgram"
        Me.GroupBoxProgram.TabStop = False
        '
        'LabelLogDays
        '
        resources.ApplyResources(Me.LabelLogDays, "LabelLogDays")
        Me.LabelLogDays.Name = "LabelLogDays"
        '
        'LabelMessageHistory
        '
        resources.ApplyResources(Me.LabelMessageHistory, "LabelMessageHistory")
        Me.LabelMessageHistory.Name = "LabelMessageHistory"
        '
        'TextLogHistory
        '
        resources.ApplyResources(Me.TextLogHistory, "TextLogHistory")
        Me.TextLogHistory.Name = "TextLogHistory"
        '
        'LabelEnableVerbose
        '
        resources.ApplyResources(Me.LabelEnableVerbose, "LabelEnableVerbose")
        Me.LabelEnableVerbose.Name = "LabelEnableVerbose"
        '
        'LabelPasswordRequired
        '
        resources.ApplyResources(Me.LabelPasswordRequired, "LabelPasswordRequired")
        Me.LabelPasswordRequired.Name = "LabelPasswordRequired"
        '
        'LabelConfirmPassword
        '
        resources.ApplyResources(Me.LabelConfirmPassword, "LabelConfirmPassword")
        Me.LabelConfirmPassword.Name = "LabelConfirmPassword"
        '
        'LabelEnterPassword
        '
        resources.ApplyResources(Me.LabelEnterPassword, "LabelEnterPassword")
        Me.LabelEnterPassword.Name = "LabelEnterPassword"
        '
        'LabelLanguage
        '
        resources.ApplyResources(Me.LabelLanguage, "LabelLanguage")
        Me.LabelLanguage.Name = "LabelLanguage"
        '
        'ComboLanguage
        '
        Me.ComboLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboLanguage.FormattingEnabled = True
        Me.ComboLanguage.Items.AddRange(New Object() {resources.GetString("ComboLanguage.Items"), resources.GetString("ComboLanguage.Items1"), resources.GetString("ComboLanguage.Items2"), resources.GetString("ComboLanguage.Items3"), resources.GetString("ComboLanguage.Items4")})
        resources.ApplyResources(Me.ComboLanguage, "ComboLanguage")
        Me.ComboLanguage.Name = "ComboLanguage"
        '
        'CheckVerbose
        '
        resources.ApplyResources(Me.CheckVerbose, "CheckVerbose")
        Me.CheckVerbose.Name = "CheckVerbose"
        Me.CheckVerbose.UseVisualStyleBackColor = True
        '
        'TextPassword2
        '
        resources.ApplyResources(Me.TextPassword2, "TextPassword2")
        Me.TextPassword2.Name = "TextPassword2"
        '
        'TextPassword
        '
        resources.ApplyResources(Me.TextPassword, "TextPassword")
        Me.TextPassword.Name = "TextPassword"
        '
        'CheckPassword
        '
        resources.ApplyResources(Me.CheckPassword, "CheckPassword")
        Me.CheckPassword.Name = "CheckPassword"
        Me.CheckPassword.UseVisualStyleBackColor = True
        '
        'GroupBoxVariables
        '
        Me.GroupBoxVariables.Controls.Add(Me.Label2)
        Me.GroupBoxVariables.Controls.Add(Me.TextTagSMSWatchDog)
        Me.GroupBoxVariables.Controls.Add(Me.LabelMessageTag)
        Me.GroupBoxVariables.Controls.Add(Me.TextTagMessage)
        Me.GroupBoxVariables.Controls.Add(Me.LabelTagSignal)
        Me.GroupBoxVariables.Controls.Add(Me.LabelTagError)
        Me.GroupBoxVariables.Controls.Add(Me.TextTagError)
        Me.GroupBoxVariables.Controls.Add(Me.TextTagSignal)
        resources.ApplyResources(Me.GroupBoxVariables, "GroupBoxVariables")
        Me.GroupBoxVariables.Name = "GroupBoxVariables"
        Me.GroupBoxVariables.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'TextTagSMSWatchDog
        '
        resources.ApplyResources(Me.TextTagSMSWatchDog, "TextTagSMSWatchDog")
        Me.TextTagSMSWatchDog.Name = "TextTagSMSWatchDog"
        '
        'LabelMessageTag
        '
        resources.ApplyResources(Me.LabelMessageTag, "LabelMessageTag")
        Me.LabelMessageTag.Name = "LabelMessageTag"
        '
        'TextTagMessage
        '
        resources.ApplyResources(Me.TextTagMessage, "TextTagMessage")
        Me.TextTagMessage.Name = "TextTagMessage"
        '
        'LabelTagSignal
        '
        resources.ApplyResources(Me.LabelTagSignal, "LabelTagSignal")
        Me.LabelTagSignal.Name = "LabelTagSignal"
        '
        'LabelTagError
        '
        resources.ApplyResources(Me.LabelTagError, "LabelTagError")
        Me.LabelTagError.Name = "LabelTagError"
        '
        'TextTagError
        '
        resources.ApplyResources(Me.TextTagError, "TextTagError")
        Me.TextTagError.Name = "TextTagError"
        '
        'TextTagSignal
        '
        resources.ApplyResources(Me.TextTagSignal, "TextTagSignal")
        Me.TextTagSignal.Name = "TextTagSignal"
        '
        'TabPageMessages
        '
        Me.TabPageMessages.Controls.Add(Me.GroupBoxFilters)
        Me.TabPageMessages.Controls.Add(Me.GroupBoxDetails)
        Me.TabPageMessages.Controls.Add(Me.GroupBoxAlarms)
        resources.ApplyResources(Me.TabPageMessages, "TabPageMessages")
        Me.TabPageMessages.Name = "TabPageMessages"
        Me.TabPageMessages.UseVisualStyleBackColor = True
        '
        'GroupBoxFilters
        '
        Me.GroupBoxFilters.Controls.Add(Me.LabelUsePaging)
        Me.GroupBoxFilters.Controls.Add(Me.CheckPaging)
        Me.GroupBoxFilters.Controls.Add(Me.LabelUsePagingWarning)
        Me.GroupBoxFilters.Controls.Add(Me.LabelOnlyAreas)
        Me.GroupBoxFilters.Controls.Add(Me.LabelAllAreas)
        Me.GroupBoxFilters.Controls.Add(Me.TextSceltaArea)
        Me.GroupBoxFilters.Controls.Add(Me.CheckArea)
        Me.GroupBoxFilters.Controls.Add(Me.LabelOnlyNames)
        Me.GroupBoxFilters.Controls.Add(Me.LabelAllNames)
        Me.GroupBoxFilters.Controls.Add(Me.LabelOnlyTags)
        Me.GroupBoxFilters.Controls.Add(Me.LabelAllTags)
        Me.GroupBoxFilters.Controls.Add(Me.LabelOnlyCategories)
        Me.GroupBoxFilters.Controls.Add(Me.LabelAllcategories)
        Me.GroupBoxFilters.Controls.Add(Me.TextSceltaName)
        Me.GroupBoxFilters.Controls.Add(Me.CheckName)
        Me.GroupBoxFilters.Controls.Add(Me.TextSceltaTag)
        Me.GroupBoxFilters.Controls.Add(Me.CheckTag)
        Me.GroupBoxFilters.Controls.Add(Me.TextCategories)
        Me.GroupBoxFilters.Controls.Add(Me.CheckCategories)
        resources.ApplyResources(Me.GroupBoxFilters, "GroupBoxFilters")
        Me.GroupBoxFilters.Name = "GroupBoxFilters"
        Me.GroupBoxFilters.TabStop = False
        '
        'LabelUsePaging
        '
        resources.ApplyResources(Me.LabelUsePaging, "LabelUsePaging")
        Me.LabelUsePaging.Name = "LabelUsePaging"
        '
        'CheckPaging
        '
        resources.ApplyResources(Me.CheckPaging, "CheckPaging")
        Me.CheckPaging.Name = "CheckPaging"
        Me.CheckPaging.UseVisualStyleBackColor = True
        '
        'LabelUsePagingWarning
        '
        resources.ApplyResources(Me.LabelUsePagingWarning, "LabelUsePagingWarning")
        Me.LabelUsePagingWarning.Name = "LabelUsePagingWarning"
        '
        'LabelOnlyAreas
        '
        resources.ApplyResources(Me.LabelOnlyAreas, "LabelOnlyAreas")
        Me.LabelOnlyAreas.Name = "LabelOnlyAreas"
        '
        'LabelAllAreas
        '
        resources.ApplyResources(Me.LabelAllAreas, "LabelAllAreas")
        Me.LabelAllAreas.Name = "LabelAllAreas"
        '
        'TextSceltaArea
        '
        resources.ApplyResources(Me.TextSceltaArea, "TextSceltaArea")
        Me.TextSceltaArea.Name = "TextSceltaArea"
        '
        'CheckArea
        '
        resources.ApplyResources(Me.CheckArea, "CheckArea")
        Me.CheckArea.Name = "CheckArea"
        Me.CheckArea.UseVisualStyleBackColor = True
        '
        'LabelOnlyNames
        '
        resources.ApplyResources(Me.LabelOnlyNames, "LabelOnlyNames")
        Me.LabelOnlyNames.Name = "LabelOnlyNames"
        '
        'LabelAllNames
        '
        resources.ApplyResources(Me.LabelAllNames, "LabelAllNames")
        Me.LabelAllNames.Name = "LabelAllNames"
        '
        'LabelOnlyTags
        '
        resources.ApplyResources(Me.LabelOnlyTags, "LabelOnlyTags")
        Me.LabelOnlyTags.Name = "LabelOnlyTags"
        '
        'LabelAllTags
        '
        resources.ApplyResources(Me.LabelAllTags, "LabelAllTags")
        Me.LabelAllTags.Name = "LabelAllTags"
        '
        'LabelOnlyCategories
        '
        resources.ApplyResources(Me.LabelOnlyCategories, "LabelOnlyCategories")
        Me.LabelOnlyCategories.Name = "LabelOnlyCategories"
        '
        'LabelAllcategories
        '
        resources.ApplyResources(Me.LabelAllcategories, "LabelAllcategories")
        Me.LabelAllcategories.Name = "LabelAllcategories"
        '
        'TextSceltaName
        '
        resources.ApplyResources(Me.TextSceltaName, "TextSceltaName")
        Me.TextSceltaName.Name = "TextSceltaName"
        '
        'CheckName
        '
        resources.ApplyResources(Me.CheckName, "CheckName")
        Me.CheckName.Name = "CheckName"
        Me.CheckName.UseVisualStyleBackColor = True
        '
        'TextSceltaTag
        '
        resources.ApplyResources(Me.TextSceltaTag, "TextSceltaTag")
        Me.TextSceltaTag.Name = "TextSceltaTag"
        '
        'CheckTag
        '
        resources.ApplyResources(Me.CheckTag, "CheckTag")
        Me.CheckTag.Name = "CheckTag"
        Me.CheckTag.UseVisualStyleBackColor = True
        '
        'TextCategories
        '
        resources.ApplyResources(Me.TextCategories, "TextCategories")
        Me.TextCategories.Name = "TextCategories"
        '
        'CheckCategories
        '
        resources.ApplyResources(Me.CheckCategories, "CheckCategories")
        Me.CheckCategories.Name = "CheckCategories"
        Me.CheckCategories.UseVisualStyleBackColor = True
        '
        'GroupBoxDetails
        '
        Me.GroupBoxDetails.Controls.Add(Me.CheckBoDettagli9)
        Me.GroupBoxDetails.Controls.Add(Me.CheckBoDettagli8)
        Me.GroupBoxDetails.Controls.Add(Me.CheckBoDettagli7)
        Me.GroupBoxDetails.Controls.Add(Me.CheckBoDettagli6)
        Me.GroupBoxDetails.Controls.Add(Me.CheckBoDettagli5)
        Me.GroupBoxDetails.Controls.Add(Me.CheckBoDettagli4)
        Me.GroupBoxDetails.Controls.Add(Me.CheckBoDettagli3)
        Me.GroupBoxDetails.Controls.Add(Me.CheckBoDettagli1)
        Me.GroupBoxDetails.Controls.Add(Me.CheckBoDettagli2)
        Me.GroupBoxDetails.Controls.Add(Me.CheckBoDettagli0)
        resources.ApplyResources(Me.GroupBoxDetails, "GroupBoxDetails")
        Me.GroupBoxDetails.Name = "GroupBoxDetails"
        Me.GroupBoxDetails.TabStop = False
        '
        'CheckBoDettagli9
        '
        resources.ApplyResources(Me.CheckBoDettagli9, "CheckBoDettagli9")
        Me.CheckBoDettagli9.Name = "CheckBoDettagli9"
        Me.CheckBoDettagli9.UseVisualStyleBackColor = True
        '
        'CheckBoDettagli8
        '
        resources.ApplyResources(Me.CheckBoDettagli8, "CheckBoDettagli8")
        Me.CheckBoDettagli8.Name = "CheckBoDettagli8"
        Me.CheckBoDettagli8.UseVisualStyleBackColor = True
        '
        'CheckBoDettagli7
        '
        resources.ApplyResources(Me.CheckBoDettagli7, "CheckBoDettagli7")
        Me.CheckBoDettagli7.Name = "CheckBoDettagli7"
        Me.CheckBoDettagli7.UseVisualStyleBackColor = True
        '
        'CheckBoDettagli6
        '
        resources.ApplyResources(Me.CheckBoDettagli6, "CheckBoDettagli6")
        Me.CheckBoDettagli6.Name = "CheckBoDettagli6"
        Me.CheckBoDettagli6.UseVisualStyleBackColor = True
        '
        'CheckBoDettagli5
        '
        resources.ApplyResources(Me.CheckBoDettagli5, "CheckBoDettagli5")
        Me.CheckBoDettagli5.Name = "CheckBoDettagli5"
        Me.CheckBoDettagli5.UseVisualStyleBackColor = True
        '
        'CheckBoDettagli4
        '
        resources.ApplyResources(Me.CheckBoDettagli4, "CheckBoDettagli4")
        Me.CheckBoDettagli4.Name = "CheckBoDettagli4"
        Me.CheckBoDettagli4.UseVisualStyleBackColor = True
        '
        'CheckBoDettagli3
        '
        resources.ApplyResources(Me.CheckBoDettagli3, "CheckBoDettagli3")
        Me.CheckBoDettagli3.Name = "CheckBoDettagli3"
        Me.CheckBoDettagli3.UseVisualStyleBackColor = True
        '
        'CheckBoDettagli1
        '
        resources.ApplyResources(Me.CheckBoDettagli1, "CheckBoDettagli1")
        Me.CheckBoDettagli1.Name = "CheckBoDettagli1"
        Me.CheckBoDettagli1.UseVisualStyleBackColor = True
        '
        'CheckBoDettagli2
        '
        resources.ApplyResources(Me.CheckBoDettagli2, "CheckBoDettagli2")
        Me.CheckBoDettagli2.Name = "CheckBoDettagli2"
        Me.CheckBoDettagli2.UseVisualStyleBackColor = True
        '
        'CheckBoDettagli0
        '
        resources.ApplyResources(Me.CheckBoDettagli0, "CheckBoDettagli0")
        Me.CheckBoDettagli0.Name = "CheckBoDettagli0"
        Me.CheckBoDettagli0.UseVisualStyleBackColor = True
        '
        'GroupBoxAlarms
        '
        Me.GroupBoxAlarms.Controls.Add(Me.cbCheckNotifyAckedAlarms)
        Me.GroupBoxAlarms.Controls.Add(Me.cbIgnoreOldAlarms)
        Me.GroupBoxAlarms.Controls.Add(Me.LabelDelayMinutes)
        Me.GroupBoxAlarms.Controls.Add(Me.TextNotifyDelay)
        Me.GroupBoxAlarms.Controls.Add(Me.LabelNotifyDelay)
        Me.GroupBoxAlarms.Controls.Add(Me.CheckNotifyOff)
        Me.GroupBoxAlarms.Controls.Add(Me.LabelTimeoutMinutes)
        Me.GroupBoxAlarms.Controls.Add(Me.TextNotifyTimeout)
        Me.GroupBoxAlarms.Controls.Add(Me.LabelNotifyTimeout)
        Me.GroupBoxAlarms.Controls.Add(Me.CheckNotifyAck)
        resources.ApplyResources(Me.GroupBoxAlarms, "GroupBoxAlarms")
        Me.GroupBoxAlarms.Name = "GroupBoxAlarms"
        Me.GroupBoxAlarms.TabStop = False
        '
        'cbCheckNotifyAckedAlarms
        '
        resources.ApplyResources(Me.cbCheckNotifyAckedAlarms, "cbCheckNotifyAckedAlarms")
        Me.cbCheckNotifyAckedAlarms.Name = "cbCheckNotifyAckedAlarms"
        Me.cbCheckNotifyAckedAlarms.UseVisualStyleBackColor = True
        '
        'cbIgnoreOldAlarms
        '
        resources.ApplyResources(Me.cbIgnoreOldAlarms, "cbIgnoreOldAlarms")
        Me.cbIgnoreOldAlarms.Name = "cbIgnoreOldAlarms"
        Me.cbIgnoreOldAlarms.UseVisualStyleBackColor = True
        '
        'LabelDelayMinutes
        '
        resources.ApplyResources(Me.LabelDelayMinutes, "LabelDelayMinutes")
        Me.LabelDelayMinutes.Name = "LabelDelayMinutes"
        '
        'TextNotifyDelay
        '
        resources.ApplyResources(Me.TextNotifyDelay, "TextNotifyDelay")
        Me.TextNotifyDelay.Name = "TextNotifyDelay"
        '
        'LabelNotifyDelay
        '
        resources.ApplyResources(Me.LabelNotifyDelay, "LabelNotifyDelay")
        Me.LabelNotifyDelay.Name = "LabelNotifyDelay"
        '
        'CheckNotifyOff
        '
        resources.ApplyResources(Me.CheckNotifyOff, "CheckNotifyOff")
        Me.CheckNotifyOff.Name = "CheckNotifyOff"
        Me.CheckNotifyOff.UseVisualStyleBackColor = True
        '
        'LabelTimeoutMinutes
        '
        resources.ApplyResources(Me.LabelTimeoutMinutes, "LabelTimeoutMinutes")
        Me.LabelTimeoutMinutes.Name = "LabelTimeoutMinutes"
        '
        'TextNotifyTimeout
        '
        resources.ApplyResources(Me.TextNotifyTimeout, "TextNotifyTimeout")
        Me.TextNotifyTimeout.Name = "TextNotifyTimeout"
        '
        'LabelNotifyTimeout
        '
        resources.ApplyResources(Me.LabelNotifyTimeout, "LabelNotifyTimeout")
        Me.LabelNotifyTimeout.Name = "LabelNotifyTimeout"
        '
        'CheckNotifyAck
        '
        resources.ApplyResources(Me.CheckNotifyAck, "CheckNotifyAck")
        Me.CheckNotifyAck.Name = "CheckNotifyAck"
        Me.CheckNotifyAck.UseVisualStyleBackColor = True
        '
        'TabPageAlarmServers
        '
        Me.TabPageAlarmServers.Controls.Add(Me.GroupBoxRedundancy)
        Me.TabPageAlarmServers.Controls.Add(Me.ButtonEdit)
        Me.TabPageAlarmServers.Controls.Add(Me.ButtonRemove)
        Me.TabPageAlarmServers.Controls.Add(Me.ButtonAdd)
        Me.TabPageAlarmServers.Controls.Add(Me.LabelClusters)
        Me.TabPageAlarmServers.Controls.Add(Me.ListViewClusters)
        resources.ApplyResources(Me.TabPageAlarmServers, "TabPageAlarmServers")
        Me.TabPageAlarmServers.Name = "TabPageAlarmServers"
        Me.TabPageAlarmServers.UseVisualStyleBackColor = True
        '
        'GroupBoxRedundancy
        '
        Me.GroupBoxRedundancy.Controls.Add(Me.GroupBoxStandbyServer)
        Me.GroupBoxRedundancy.Controls.Add(Me.GroupBoxPrimaryServer)
        Me.GroupBoxRedundancy.Controls.Add(Me.CheckSendOnlyFromActive)
        Me.GroupBoxRedundancy.Controls.Add(Me.CheckEnableSwitchBack)
        Me.GroupBoxRedundancy.Controls.Add(Me.CheckEnableRedundancy)
        resources.ApplyResources(Me.GroupBoxRedundancy, "GroupBoxRedundancy")
        Me.GroupBoxRedundancy.Name = "GroupBoxRedundancy"
        Me.GroupBoxRedundancy.TabStop = False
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
        'ButtonEdit
        '
        resources.ApplyResources(Me.ButtonEdit, "ButtonEdit")
        Me.ButtonEdit.Name = "ButtonEdit"
        Me.ButtonEdit.UseVisualStyleBackColor = True
        '
        'ButtonRemove
        '
        resources.ApplyResources(Me.ButtonRemove, "ButtonRemove")
        Me.ButtonRemove.Name = "ButtonRemove"
        Me.ButtonRemove.UseVisualStyleBackColor = True
        '
        'ButtonAdd
        '
        resources.ApplyResources(Me.ButtonAdd, "ButtonAdd")
        Me.ButtonAdd.Name = "ButtonAdd"
        Me.ButtonAdd.UseVisualStyleBackColor = True
        '
        'LabelClusters
        '
        resources.ApplyResources(Me.LabelClusters, "LabelClusters")
        Me.LabelClusters.Name = "LabelClusters"
        '
        'ListViewClusters
        '
        Me.ListViewClusters.FullRowSelect = True
        resources.ApplyResources(Me.ListViewClusters, "ListViewClusters")
        Me.ListViewClusters.MultiSelect = False
        Me.ListViewClusters.Name = "ListViewClusters"
        Me.ListViewClusters.ShowGroups = False
        Me.ListViewClusters.UseCompatibleStateImageBehavior = False
        Me.ListViewClusters.View = System.Windows.Forms.View.List
        '
        'TabPageSerialPort
        '
        Me.TabPageSerialPort.Controls.Add(Me.GroupBoxSerial)
        resources.ApplyResources(Me.TabPageSerialPort, "TabPageSerialPort")
        Me.TabPageSerialPort.Name = "TabPageSerialPort"
        Me.TabPageSerialPort.UseVisualStyleBackColor = True
        '
        'GroupBoxSerial
        '
        Me.GroupBoxSerial.Controls.Add(Me.LabelDTREnable)
        Me.GroupBoxSerial.Controls.Add(Me.CheckDTREnable)
        Me.GroupBoxSerial.Controls.Add(Me.ComboPort)
        Me.GroupBoxSerial.Controls.Add(Me.LabelStopBits)
        Me.GroupBoxSerial.Controls.Add(Me.ComboStopBits)
        Me.GroupBoxSerial.Controls.Add(Me.LabelBaudRate)
        Me.GroupBoxSerial.Controls.Add(Me.ComboBaudRate)
        Me.GroupBoxSerial.Controls.Add(Me.LabelPortNumber)
        Me.GroupBoxSerial.Controls.Add(Me.LabelParity)
        Me.GroupBoxSerial.Controls.Add(Me.ComboParity)
        Me.GroupBoxSerial.Controls.Add(Me.LabelDatabits)
        Me.GroupBoxSerial.Controls.Add(Me.ComboDataBits)
        Me.GroupBoxSerial.Controls.Add(Me.LabelHandshaking)
        Me.GroupBoxSerial.Controls.Add(Me.ComboHandShaking)
        Me.GroupBoxSerial.Controls.Add(Me.LabelRTSEnable)
        Me.GroupBoxSerial.Controls.Add(Me.CheckRTSEnable)
        resources.ApplyResources(Me.GroupBoxSerial, "GroupBoxSerial")
        Me.GroupBoxSerial.Name = "GroupBoxSerial"
        Me.GroupBoxSerial.TabStop = False
        '
        'LabelDTREnable
        '
        resources.ApplyResources(Me.LabelDTREnable, "LabelDTREnable")
        Me.LabelDTREnable.Name = "LabelDTREnable"
        '
        'CheckDTREnable
        '
        resources.ApplyResources(Me.CheckDTREnable, "CheckDTREnable")
        Me.CheckDTREnable.Name = "CheckDTREnable"
        Me.CheckDTREnable.UseVisualStyleBackColor = True
        '
        'ComboPort
        '
        Me.ComboPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboPort, "ComboPort")
        Me.ComboPort.Name = "ComboPort"
        Me.ComboPort.Sorted = True
        '
        'LabelStopBits
        '
        resources.ApplyResources(Me.LabelStopBits, "LabelStopBits")
        Me.LabelStopBits.Name = "LabelStopBits"
        '
        'ComboStopBits
        '
        Me.ComboStopBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboStopBits.FormattingEnabled = True
        Me.ComboStopBits.Items.AddRange(New Object() {resources.GetString("ComboStopBits.Items"), resources.GetString("ComboStopBits.Items1"), resources.GetString("ComboStopBits.Items2")})
        resources.ApplyResources(Me.ComboStopBits, "ComboStopBits")
        Me.ComboStopBits.Name = "ComboStopBits"
        '
        'LabelBaudRate
        '
        resources.ApplyResources(Me.LabelBaudRate, "LabelBaudRate")
        Me.LabelBaudRate.Name = "LabelBaudRate"
        '
        'ComboBaudRate
        '
        Me.ComboBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBaudRate.FormattingEnabled = True
        Me.ComboBaudRate.Items.AddRange(New Object() {resources.GetString("ComboBaudRate.Items"), resources.GetString("ComboBaudRate.Items1"), resources.GetString("ComboBaudRate.Items2"), resources.GetString("ComboBaudRate.Items3"), resources.GetString("ComboBaudRate.Items4"), resources.GetString("ComboBaudRate.Items5"), resources.GetString("ComboBaudRate.Items6"), resources.GetString("ComboBaudRate.Items7"), resources.GetString("ComboBaudRate.Items8"), resources.GetString("ComboBaudRate.Items9"), resources.GetString("ComboBaudRate.Items10")})
        resources.ApplyResources(Me.ComboBaudRate, "ComboBaudRate")
        Me.ComboBaudRate.Name = "ComboBaudRate"
        '
        'LabelPortNumber
        '
        resources.ApplyResources(Me.LabelPortNumber, "LabelPortNumber")
        Me.LabelPortNumber.Name = "LabelPortNumber"
        '
        'LabelParity
        '
        resources.ApplyResources(Me.LabelParity, "LabelParity")
        Me.LabelParity.Name = "LabelParity"
        '
        'ComboParity
        '
        Me.ComboParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboParity.FormattingEnabled = True
        Me.ComboParity.Items.AddRange(New Object() {resources.GetString("ComboParity.Items"), resources.GetString("ComboParity.Items1"), resources.GetString("ComboParity.Items2"), resources.GetString("ComboParity.Items3"), resources.GetString("ComboParity.Items4")})
        resources.ApplyResources(Me.ComboParity, "ComboParity")
        Me.ComboParity.Name = "ComboParity"
        '
        'LabelDatabits
        '
        resources.ApplyResources(Me.LabelDatabits, "LabelDatabits")
        Me.LabelDatabits.Name = "LabelDatabits"
        '
        'ComboDataBits
        '
        Me.ComboDataBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDataBits.FormattingEnabled = True
        Me.ComboDataBits.Items.AddRange(New Object() {resources.GetString("ComboDataBits.Items"), resources.GetString("ComboDataBits.Items1"), resources.GetString("ComboDataBits.Items2"), resources.GetString("ComboDataBits.Items3"), resources.GetString("ComboDataBits.Items4")})
        resources.ApplyResources(Me.ComboDataBits, "ComboDataBits")
        Me.ComboDataBits.Name = "ComboDataBits"
        '
        'LabelHandshaking
        '
        resources.ApplyResources(Me.LabelHandshaking, "LabelHandshaking")
        Me.LabelHandshaking.Name = "LabelHandshaking"
        '
        'ComboHandShaking
        '
        Me.ComboHandShaking.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboHandShaking.FormattingEnabled = True
        Me.ComboHandShaking.Items.AddRange(New Object() {resources.GetString("ComboHandShaking.Items"), resources.GetString("ComboHandShaking.Items1"), resources.GetString("ComboHandShaking.Items2"), resources.GetString("ComboHandShaking.Items3")})
        resources.ApplyResources(Me.ComboHandShaking, "ComboHandShaking")
        Me.ComboHandShaking.Name = "ComboHandShaking"
        '
        'LabelRTSEnable
        '
        resources.ApplyResources(Me.LabelRTSEnable, "LabelRTSEnable")
        Me.LabelRTSEnable.Name = "LabelRTSEnable"
        '
        'CheckRTSEnable
        '
        resources.ApplyResources(Me.CheckRTSEnable, "CheckRTSEnable")
        Me.CheckRTSEnable.Name = "CheckRTSEnable"
        Me.CheckRTSEnable.UseVisualStyleBackColor = True
        '
        'TabPageSMS
        '
        Me.TabPageSMS.Controls.Add(Me.GroupBoxModemRedundancy)
        Me.TabPageSMS.Controls.Add(Me.GroupBoxSMS)
        resources.ApplyResources(Me.TabPageSMS, "TabPageSMS")
        Me.TabPageSMS.Name = "TabPageSMS"
        Me.TabPageSMS.UseVisualStyleBackColor = True
        '
        'GroupBoxModemRedundancy
        '
        Me.GroupBoxModemRedundancy.Controls.Add(Me.Label38)
        Me.GroupBoxModemRedundancy.Controls.Add(Me.Label39)
        Me.GroupBoxModemRedundancy.Controls.Add(Me.TextModemRedundancyIP)
        Me.GroupBoxModemRedundancy.Controls.Add(Me.Label40)
        Me.GroupBoxModemRedundancy.Controls.Add(Me.Label46)
        Me.GroupBoxModemRedundancy.Controls.Add(Me.TextModemRedundancyPort)
        Me.GroupBoxModemRedundancy.Controls.Add(Me.CheckModemRedundancy)
        resources.ApplyResources(Me.GroupBoxModemRedundancy, "GroupBoxModemRedundancy")
        Me.GroupBoxModemRedundancy.Name = "GroupBoxModemRedundancy"
        Me.GroupBoxModemRedundancy.TabStop = False
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.Name = "Label38"
        '
        'Label39
        '
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.Name = "Label39"
        '
        'TextModemRedundancyIP
        '
        resources.ApplyResources(Me.TextModemRedundancyIP, "TextModemRedundancyIP")
        Me.TextModemRedundancyIP.Name = "TextModemRedundancyIP"
        '
        'Label40
        '
        resources.ApplyResources(Me.Label40, "Label40")
        Me.Label40.Name = "Label40"
        '
        'Label46
        '
        resources.ApplyResources(Me.Label46, "Label46")
        Me.Label46.Name = "Label46"
        '
        'TextModemRedundancyPort
        '
        resources.ApplyResources(Me.TextModemRedundancyPort, "TextModemRedundancyPort")
        Me.TextModemRedundancyPort.Name = "TextModemRedundancyPort"
        '
        'CheckModemRedundancy
        '
        resources.ApplyResources(Me.CheckModemRedundancy, "CheckModemRedundancy")
        Me.CheckModemRedundancy.Name = "CheckModemRedundancy"
        Me.CheckModemRedundancy.UseVisualStyleBackColor = True
        '
        'GroupBoxSMS
        '
        Me.GroupBoxSMS.Controls.Add(Me.LabelOR)
        Me.GroupBoxSMS.Controls.Add(Me.LabelStopAckCitect)
        Me.GroupBoxSMS.Controls.Add(Me.CheckStopAckCitect)
        Me.GroupBoxSMS.Controls.Add(Me.LabelHierm)
        Me.GroupBoxSMS.Controls.Add(Me.TextNextLevelTime)
        Me.GroupBoxSMS.Controls.Add(Me.LabelHierMinutes)
        Me.GroupBoxSMS.Controls.Add(Me.LabelHier)
        Me.GroupBoxSMS.Controls.Add(Me.CheckHierarchy)
        Me.GroupBoxSMS.Controls.Add(Me.LabelSplit)
        Me.GroupBoxSMS.Controls.Add(Me.CheckHierarchyTimeSplit)
        Me.GroupBoxSMS.Controls.Add(Me.LabelMinutes)
        Me.GroupBoxSMS.Controls.Add(Me.TextTimeRepeat)
        Me.GroupBoxSMS.Controls.Add(Me.LabelRepeatPeriod)
        Me.GroupBoxSMS.Controls.Add(Me.LabelRipeti)
        Me.GroupBoxSMS.Controls.Add(Me.CheckRipeti)
        Me.GroupBoxSMS.Controls.Add(Me.LabelHours)
        Me.GroupBoxSMS.Controls.Add(Me.LabelNome)
        Me.GroupBoxSMS.Controls.Add(Me.LabelAck)
        Me.GroupBoxSMS.Controls.Add(Me.LabelSmsActive)
        Me.GroupBoxSMS.Controls.Add(Me.TextTimeout)
        Me.GroupBoxSMS.Controls.Add(Me.CheckNome)
        Me.GroupBoxSMS.Controls.Add(Me.CheckAck)
        Me.GroupBoxSMS.Controls.Add(Me.TextPin)
        Me.GroupBoxSMS.Controls.Add(Me.LabelTimeout)
        Me.GroupBoxSMS.Controls.Add(Me.LabelPin)
        Me.GroupBoxSMS.Controls.Add(Me.CheckSmsEnable)
        resources.ApplyResources(Me.GroupBoxSMS, "GroupBoxSMS")
        Me.GroupBoxSMS.Name = "GroupBoxSMS"
        Me.GroupBoxSMS.TabStop = False
        '
        'LabelOR
        '
        resources.ApplyResources(Me.LabelOR, "LabelOR")
        Me.LabelOR.Name = "LabelOR"
        '
        'LabelStopAckCitect
        '
        resources.ApplyResources(Me.LabelStopAckCitect, "LabelStopAckCitect")
        Me.LabelStopAckCitect.Name = "LabelStopAckCitect"
        '
        'CheckStopAckCitect
        '
        resources.ApplyResources(Me.CheckStopAckCitect, "CheckStopAckCitect")
        Me.CheckStopAckCitect.Name = "CheckStopAckCitect"
        Me.CheckStopAckCitect.UseVisualStyleBackColor = True
        '
        'LabelHierm
        '
        resources.ApplyResources(Me.LabelHierm, "LabelHierm")
        Me.LabelHierm.Name = "LabelHierm"
        '
        'TextNextLevelTime
        '
        resources.ApplyResources(Me.TextNextLevelTime, "TextNextLevelTime")
        Me.TextNextLevelTime.Name = "TextNextLevelTime"
        '
        'LabelHierMinutes
        '
        resources.ApplyResources(Me.LabelHierMinutes, "LabelHierMinutes")
        Me.LabelHierMinutes.Name = "LabelHierMinutes"
        '
        'LabelHier
        '
        resources.ApplyResources(Me.LabelHier, "LabelHier")
        Me.LabelHier.Name = "LabelHier"
        '
        'CheckHierarchy
        '
        resources.ApplyResources(Me.CheckHierarchy, "CheckHierarchy")
        Me.CheckHierarchy.Name = "CheckHierarchy"
        Me.CheckHierarchy.UseVisualStyleBackColor = True
        '
        'LabelSplit
        '
        resources.ApplyResources(Me.LabelSplit, "LabelSplit")
        Me.LabelSplit.Name = "LabelSplit"
        '
        'CheckHierarchyTimeSplit
        '
        resources.ApplyResources(Me.CheckHierarchyTimeSplit, "CheckHierarchyTimeSplit")
        Me.CheckHierarchyTimeSplit.Name = "CheckHierarchyTimeSplit"
        Me.CheckHierarchyTimeSplit.UseVisualStyleBackColor = True
        '
        'LabelMinutes
        '
        resources.ApplyResources(Me.LabelMinutes, "LabelMinutes")
        Me.LabelMinutes.Name = "LabelMinutes"
        '
        'TextTimeRepeat
        '
        resources.ApplyResources(Me.TextTimeRepeat, "TextTimeRepeat")
        Me.TextTimeRepeat.Name = "TextTimeRepeat"
        '
        'LabelRepeatPeriod
        '
        resources.ApplyResources(Me.LabelRepeatPeriod, "LabelRepeatPeriod")
        Me.LabelRepeatPeriod.Name = "LabelRepeatPeriod"
        '
        'LabelRipeti
        '
        resources.ApplyResources(Me.LabelRipeti, "LabelRipeti")
        Me.LabelRipeti.Name = "LabelRipeti"
        '
        'CheckRipeti
        '
        resources.ApplyResources(Me.CheckRipeti, "CheckRipeti")
        Me.CheckRipeti.Name = "CheckRipeti"
        Me.CheckRipeti.UseVisualStyleBackColor = True
        '
        'LabelHours
        '
        resources.ApplyResources(Me.LabelHours, "LabelHours")
        Me.LabelHours.Name = "LabelHours"
        '
        'LabelNome
        '
        resources.ApplyResources(Me.LabelNome, "LabelNome")
        Me.LabelNome.Name = "LabelNome"
        '
        'LabelAck
        '
        resources.ApplyResources(Me.LabelAck, "LabelAck")
        Me.LabelAck.Name = "LabelAck"
        '
        'LabelSmsActive
        '
        resources.ApplyResources(Me.LabelSmsActive, "LabelSmsActive")
        Me.LabelSmsActive.Name = "LabelSmsActive"
        '
        'TextTimeout
        '
        resources.ApplyResources(Me.TextTimeout, "TextTimeout")
        Me.TextTimeout.Name = "TextTimeout"
        '
        'CheckNome
        '
        resources.ApplyResources(Me.CheckNome, "CheckNome")
        Me.CheckNome.Name = "CheckNome"
        Me.CheckNome.UseVisualStyleBackColor = True
        '
        'CheckAck
        '
        resources.ApplyResources(Me.CheckAck, "CheckAck")
        Me.CheckAck.Name = "CheckAck"
        Me.CheckAck.UseVisualStyleBackColor = True
        '
        'TextPin
        '
        resources.ApplyResources(Me.TextPin, "TextPin")
        Me.TextPin.Name = "TextPin"
        '
        'LabelTimeout
        '
        resources.ApplyResources(Me.LabelTimeout, "LabelTimeout")
        Me.LabelTimeout.Name = "LabelTimeout"
        '
        'LabelPin
        '
        resources.ApplyResources(Me.LabelPin, "LabelPin")
        Me.LabelPin.Name = "LabelPin"
        '
        'CheckSmsEnable
        '
        resources.ApplyResources(Me.CheckSmsEnable, "CheckSmsEnable")
        Me.CheckSmsEnable.Name = "CheckSmsEnable"
        Me.CheckSmsEnable.UseVisualStyleBackColor = True
        '
        'TabPageEmail
        '
        Me.TabPageEmail.Controls.Add(Me.GroupBoxEmail)
        resources.ApplyResources(Me.TabPageEmail, "TabPageEmail")
        Me.TabPageEmail.Name = "TabPageEmail"
        Me.TabPageEmail.UseVisualStyleBackColor = True
        '
        'GroupBoxEmail
        '
        Me.GroupBoxEmail.Controls.Add(Me.LabelTextEncoding)
        Me.GroupBoxEmail.Controls.Add(Me.cbxEncoding)
        Me.GroupBoxEmail.Controls.Add(Me.LabelCheckEmail)
        Me.GroupBoxEmail.Controls.Add(Me.LabelCheckAutRich)
        Me.GroupBoxEmail.Controls.Add(Me.LabelCheckSSL)
        Me.GroupBoxEmail.Controls.Add(Me.Check_EnableSSL)
        Me.GroupBoxEmail.Controls.Add(Me.TextSmtpPort)
        Me.GroupBoxEmail.Controls.Add(Me.LabelKB)
        Me.GroupBoxEmail.Controls.Add(Me.LabelPort)
        Me.GroupBoxEmail.Controls.Add(Me.Text_AuthPassw)
        Me.GroupBoxEmail.Controls.Add(Me.LabelMailPassword)
        Me.GroupBoxEmail.Controls.Add(Me.Check_AuthRich)
        Me.GroupBoxEmail.Controls.Add(Me.LabelSenderName)
        Me.GroupBoxEmail.Controls.Add(Me.Text_AuthUser)
        Me.GroupBoxEmail.Controls.Add(Me.LabelMailUser)
        Me.GroupBoxEmail.Controls.Add(Me.TextMaxDim)
        Me.GroupBoxEmail.Controls.Add(Me.LabelMaxAttach)
        Me.GroupBoxEmail.Controls.Add(Me.ButtonBrowseAttach)
        Me.GroupBoxEmail.Controls.Add(Me.TextAttach)
        Me.GroupBoxEmail.Controls.Add(Me.LabelAttach)
        Me.GroupBoxEmail.Controls.Add(Me.TextOptional2)
        Me.GroupBoxEmail.Controls.Add(Me.LabelEndFiled)
        Me.GroupBoxEmail.Controls.Add(Me.TextOptional1)
        Me.GroupBoxEmail.Controls.Add(Me.LabelTopField)
        Me.GroupBoxEmail.Controls.Add(Me.TextObject)
        Me.GroupBoxEmail.Controls.Add(Me.LabelSenderMail)
        Me.GroupBoxEmail.Controls.Add(Me.TextMittente)
        Me.GroupBoxEmail.Controls.Add(Me.LabelObject)
        Me.GroupBoxEmail.Controls.Add(Me.TextNomeMittente)
        Me.GroupBoxEmail.Controls.Add(Me.TextServer)
        Me.GroupBoxEmail.Controls.Add(Me.LabelSMTP)
        Me.GroupBoxEmail.Controls.Add(Me.CheckEmailEnable)
        resources.ApplyResources(Me.GroupBoxEmail, "GroupBoxEmail")
        Me.GroupBoxEmail.Name = "GroupBoxEmail"
        Me.GroupBoxEmail.TabStop = False
        '
        'LabelTextEncoding
        '
        resources.ApplyResources(Me.LabelTextEncoding, "LabelTextEncoding")
        Me.LabelTextEncoding.Name = "LabelTextEncoding"
        '
        'cbxEncoding
        '
        Me.cbxEncoding.FormattingEnabled = True
        Me.cbxEncoding.Items.AddRange(New Object() {resources.GetString("cbxEncoding.Items"), resources.GetString("cbxEncoding.Items1"), resources.GetString("cbxEncoding.Items2"), resources.GetString("cbxEncoding.Items3"), resources.GetString("cbxEncoding.Items4"), resources.GetString("cbxEncoding.Items5"), resources.GetString("cbxEncoding.Items6")})
        resources.ApplyResources(Me.cbxEncoding, "cbxEncoding")
        Me.cbxEncoding.Name = "cbxEncoding"
        '
        'LabelCheckEmail
        '
        resources.ApplyResources(Me.LabelCheckEmail, "LabelCheckEmail")
        Me.LabelCheckEmail.Name = "LabelCheckEmail"
        '
        'LabelCheckAutRich
        '
        resources.ApplyResources(Me.LabelCheckAutRich, "LabelCheckAutRich")
        Me.LabelCheckAutRich.Name = "LabelCheckAutRich"
        '
        'LabelCheckSSL
        '
        resources.ApplyResources(Me.LabelCheckSSL, "LabelCheckSSL")
        Me.LabelCheckSSL.Name = "LabelCheckSSL"
        '
        'Check_EnableSSL
        '
        resources.ApplyResources(Me.Check_EnableSSL, "Check_EnableSSL")
        Me.Check_EnableSSL.Name = "Check_EnableSSL"
        Me.Check_EnableSSL.UseVisualStyleBackColor = True
        '
        'TextSmtpPort
        '
        resources.ApplyResources(Me.TextSmtpPort, "TextSmtpPort")
        Me.TextSmtpPort.Name = "TextSmtpPort"
        '
        'LabelKB
        '
        resources.ApplyResources(Me.LabelKB, "LabelKB")
        Me.LabelKB.Name = "LabelKB"
        '
        'LabelPort
        '
        resources.ApplyResources(Me.LabelPort, "LabelPort")
        Me.LabelPort.Name = "LabelPort"
        '
        'Text_AuthPassw
        '
        resources.ApplyResources(Me.Text_AuthPassw, "Text_AuthPassw")
        Me.Text_AuthPassw.Name = "Text_AuthPassw"
        '
        'LabelMailPassword
        '
        resources.ApplyResources(Me.LabelMailPassword, "LabelMailPassword")
        Me.LabelMailPassword.Name = "LabelMailPassword"
        '
        'Check_AuthRich
        '
        resources.ApplyResources(Me.Check_AuthRich, "Check_AuthRich")
        Me.Check_AuthRich.Name = "Check_AuthRich"
        Me.Check_AuthRich.UseVisualStyleBackColor = True
        '
        'LabelSenderName
        '
        resources.ApplyResources(Me.LabelSenderName, "LabelSenderName")
        Me.LabelSenderName.Name = "LabelSenderName"
        '
        'Text_AuthUser
        '
        resources.ApplyResources(Me.Text_AuthUser, "Text_AuthUser")
        Me.Text_AuthUser.Name = "Text_AuthUser"
        '
        'LabelMailUser
        '
        resources.ApplyResources(Me.LabelMailUser, "LabelMailUser")
        Me.LabelMailUser.Name = "LabelMailUser"
        '
        'TextMaxDim
        '
        resources.ApplyResources(Me.TextMaxDim, "TextMaxDim")
        Me.TextMaxDim.Name = "TextMaxDim"
        '
        'LabelMaxAttach
        '
        resources.ApplyResources(Me.LabelMaxAttach, "LabelMaxAttach")
        Me.LabelMaxAttach.Name = "LabelMaxAttach"
        '
        'ButtonBrowseAttach
        '
        Me.ButtonBrowseAttach.Image = Global.SMSServerCOM.My.Resources.Resources.folder
        resources.ApplyResources(Me.ButtonBrowseAttach, "ButtonBrowseAttach")
        Me.ButtonBrowseAttach.Name = "ButtonBrowseAttach"
        Me.ButtonBrowseAttach.UseVisualStyleBackColor = True
        '
        'TextAttach
        '
        resources.ApplyResources(Me.TextAttach, "TextAttach")
        Me.TextAttach.Name = "TextAttach"
        '
        'LabelAttach
        '
        resources.ApplyResources(Me.LabelAttach, "LabelAttach")
        Me.LabelAttach.Name = "LabelAttach"
        '
        'TextOptional2
        '
        resources.ApplyResources(Me.TextOptional2, "TextOptional2")
        Me.TextOptional2.Name = "TextOptional2"
        '
        'LabelEndFiled
        '
        resources.ApplyResources(Me.LabelEndFiled, "LabelEndFiled")
        Me.LabelEndFiled.Name = "LabelEndFiled"
        '
        'TextOptional1
        '
        resources.ApplyResources(Me.TextOptional1, "TextOptional1")
        Me.TextOptional1.Name = "TextOptional1"
        '
        'LabelTopField
        '
        resources.ApplyResources(Me.LabelTopField, "LabelTopField")
        Me.LabelTopField.Name = "LabelTopField"
        '
        'TextObject
        '
        resources.ApplyResources(Me.TextObject, "TextObject")
        Me.TextObject.Name = "TextObject"
        '
        'LabelSenderMail
        '
        resources.ApplyResources(Me.LabelSenderMail, "LabelSenderMail")
        Me.LabelSenderMail.Name = "LabelSenderMail"
        '
        'TextMittente
        '
        resources.ApplyResources(Me.TextMittente, "TextMittente")
        Me.TextMittente.Name = "TextMittente"
        '
        'LabelObject
        '
        resources.ApplyResources(Me.LabelObject, "LabelObject")
        Me.LabelObject.Name = "LabelObject"
        '
        'TextNomeMittente
        '
        resources.ApplyResources(Me.TextNomeMittente, "TextNomeMittente")
        Me.TextNomeMittente.Name = "TextNomeMittente"
        '
        'TextServer
        '
        resources.ApplyResources(Me.TextServer, "TextServer")
        Me.TextServer.Name = "TextServer"
        '
        'LabelSMTP
        '
        resources.ApplyResources(Me.LabelSMTP, "LabelSMTP")
        Me.LabelSMTP.Name = "LabelSMTP"
        '
        'CheckEmailEnable
        '
        resources.ApplyResources(Me.CheckEmailEnable, "CheckEmailEnable")
        Me.CheckEmailEnable.Name = "CheckEmailEnable"
        Me.CheckEmailEnable.UseVisualStyleBackColor = True
        '
        'TabPageTest
        '
        Me.TabPageTest.Controls.Add(Me.gbFileMgmt)
        Me.TabPageTest.Controls.Add(Me.GroupBoxTest)
        resources.ApplyResources(Me.TabPageTest, "TabPageTest")
        Me.TabPageTest.Name = "TabPageTest"
        Me.TabPageTest.UseVisualStyleBackColor = True
        '
        'gbFileMgmt
        '
        Me.gbFileMgmt.Controls.Add(Me.GroupBox2)
        Me.gbFileMgmt.Controls.Add(Me.GroupBox4)
        Me.gbFileMgmt.Controls.Add(Me.GroupBox1)
        Me.gbFileMgmt.Controls.Add(Me.GroupBox3)
        resources.ApplyResources(Me.gbFileMgmt, "gbFileMgmt")
        Me.gbFileMgmt.Name = "gbFileMgmt"
        Me.gbFileMgmt.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LBConfigFiles)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'LBConfigFiles
        '
        Me.LBConfigFiles.FormattingEnabled = True
        resources.ApplyResources(Me.LBConfigFiles, "LBConfigFiles")
        Me.LBConfigFiles.Name = "LBConfigFiles"
        Me.LBConfigFiles.SelectionMode = System.Windows.Forms.SelectionMode.None
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LBOtherFiles)
        Me.GroupBox4.Controls.Add(Me.cbDelAllOthers)
        Me.GroupBox4.Controls.Add(Me.cbDelOtherFile)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'LBOtherFiles
        '
        Me.LBOtherFiles.FormattingEnabled = True
        resources.ApplyResources(Me.LBOtherFiles, "LBOtherFiles")
        Me.LBOtherFiles.Name = "LBOtherFiles"
        Me.LBOtherFiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'cbDelAllOthers
        '
        resources.ApplyResources(Me.cbDelAllOthers, "cbDelAllOthers")
        Me.cbDelAllOthers.Name = "cbDelAllOthers"
        Me.cbDelAllOthers.UseVisualStyleBackColor = True
        '
        'cbDelOtherFile
        '
        resources.ApplyResources(Me.cbDelOtherFile, "cbDelOtherFile")
        Me.cbDelOtherFile.Name = "cbDelOtherFile"
        Me.cbDelOtherFile.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LBLogFiles)
        Me.GroupBox1.Controls.Add(Me.cbDelAllLogs)
        Me.GroupBox1.Controls.Add(Me.cbDelLogFile)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'LBLogFiles
        '
        Me.LBLogFiles.FormattingEnabled = True
        resources.ApplyResources(Me.LBLogFiles, "LBLogFiles")
        Me.LBLogFiles.Name = "LBLogFiles"
        Me.LBLogFiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        '
        'cbDelAllLogs
        '
        resources.ApplyResources(Me.cbDelAllLogs, "cbDelAllLogs")
        Me.cbDelAllLogs.Name = "cbDelAllLogs"
        Me.cbDelAllLogs.UseVisualStyleBackColor = True
        '
        'cbDelLogFile
        '
        resources.ApplyResources(Me.cbDelLogFile, "cbDelLogFile")
        Me.cbDelLogFile.Name = "cbDelLogFile"
        Me.cbDelLogFile.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LBHistFiles)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'LBHistFiles
        '
        Me.LBHistFiles.FormattingEnabled = True
        resources.ApplyResources(Me.LBHistFiles, "LBHistFiles")
        Me.LBHistFiles.Name = "LBHistFiles"
        Me.LBHistFiles.SelectionMode = System.Windows.Forms.SelectionMode.None
        '
        'GroupBoxTest
        '
        Me.GroupBoxTest.Controls.Add(Me.LabelTestSMS)
        Me.GroupBoxTest.Controls.Add(Me.btnSMSTest)
        Me.GroupBoxTest.Controls.Add(Me.btnEmailTest)
        Me.GroupBoxTest.Controls.Add(Me.Label22)
        resources.ApplyResources(Me.GroupBoxTest, "GroupBoxTest")
        Me.GroupBoxTest.Name = "GroupBoxTest"
        Me.GroupBoxTest.TabStop = False
        '
        'LabelTestSMS
        '
        resources.ApplyResources(Me.LabelTestSMS, "LabelTestSMS")
        Me.LabelTestSMS.Name = "LabelTestSMS"
        '
        'btnSMSTest
        '
        resources.ApplyResources(Me.btnSMSTest, "btnSMSTest")
        Me.btnSMSTest.Name = "btnSMSTest"
        Me.btnSMSTest.UseVisualStyleBackColor = True
        '
        'btnEmailTest
        '
        resources.ApplyResources(Me.btnEmailTest, "btnEmailTest")
        Me.btnEmailTest.Name = "btnEmailTest"
        Me.btnEmailTest.UseVisualStyleBackColor = True
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Teal
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.Label18.Name = "Label18"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ToolStrip1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.at_logo
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbModify, Me.tsbApply, Me.tsbDiscard, Me.ToolStripSeparator1, Me.tsbExport, Me.tsbImport, Me.ToolStripSeparator2, Me.tsbHelp})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'tsbModify
        '
        Me.tsbModify.Image = Global.SMSServerCOM.My.Resources.Resources.neu
        resources.ApplyResources(Me.tsbModify, "tsbModify")
        Me.tsbModify.Name = "tsbModify"
        '
        'tsbApply
        '
        resources.ApplyResources(Me.tsbApply, "tsbApply")
        Me.tsbApply.Image = Global.SMSServerCOM.My.Resources.Resources.open
        Me.tsbApply.Name = "tsbApply"
        '
        'tsbDiscard
        '
        resources.ApplyResources(Me.tsbDiscard, "tsbDiscard")
        Me.tsbDiscard.Image = Global.SMSServerCOM.My.Resources.Resources.disc
        Me.tsbDiscard.Name = "tsbDiscard"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsbExport
        '
        Me.tsbExport.Image = Global.SMSServerCOM.My.Resources.Resources.Delete
        resources.ApplyResources(Me.tsbExport, "tsbExport")
        Me.tsbExport.Name = "tsbExport"
        '
        'tsbImport
        '
        Me.tsbImport.Image = Global.SMSServerCOM.My.Resources.Resources.print
        resources.ApplyResources(Me.tsbImport, "tsbImport")
        Me.tsbImport.Name = "tsbImport"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsbHelp
        '
        Me.tsbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHelp.Image = Global.SMSServerCOM.My.Resources.Resources.B012
        Me.tsbHelp.Name = "tsbHelp"
        resources.ApplyResources(Me.tsbHelp, "tsbHelp")
        '
        'OpenFileDialog
        '
        '
        'frmParameter
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmParameter"
        Me.ShowInTaskbar = False
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageOptions.ResumeLayout(False)
        Me.GroupBoxProgram.ResumeLayout(False)
        Me.GroupBoxProgram.PerformLayout()
        Me.GroupBoxVariables.ResumeLayout(False)
        Me.GroupBoxVariables.PerformLayout()
        Me.TabPageMessages.ResumeLayout(False)
        Me.GroupBoxFilters.ResumeLayout(False)
        Me.GroupBoxFilters.PerformLayout()
        Me.GroupBoxDetails.ResumeLayout(False)
        Me.GroupBoxDetails.PerformLayout()
        Me.GroupBoxAlarms.ResumeLayout(False)
        Me.GroupBoxAlarms.PerformLayout()
        Me.TabPageAlarmServers.ResumeLayout(False)
        Me.TabPageAlarmServers.PerformLayout()
        Me.GroupBoxRedundancy.ResumeLayout(False)
        Me.GroupBoxRedundancy.PerformLayout()
        Me.GroupBoxStandbyServer.ResumeLayout(False)
        Me.GroupBoxStandbyServer.PerformLayout()
        Me.GroupBoxPrimaryServer.ResumeLayout(False)
        Me.GroupBoxPrimaryServer.PerformLayout()
        Me.TabPageSerialPort.ResumeLayout(False)
        Me.GroupBoxSerial.ResumeLayout(False)
        Me.GroupBoxSerial.PerformLayout()
        Me.TabPageSMS.ResumeLayout(False)
        Me.GroupBoxModemRedundancy.ResumeLayout(False)
        Me.GroupBoxModemRedundancy.PerformLayout()
        Me.GroupBoxSMS.ResumeLayout(False)
        Me.GroupBoxSMS.PerformLayout()
        Me.TabPageEmail.ResumeLayout(False)
        Me.GroupBoxEmail.ResumeLayout(False)
        Me.GroupBoxEmail.PerformLayout()
        Me.TabPageTest.ResumeLayout(False)
        Me.gbFileMgmt.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBoxTest.ResumeLayout(False)
        Me.GroupBoxTest.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label

End Class
