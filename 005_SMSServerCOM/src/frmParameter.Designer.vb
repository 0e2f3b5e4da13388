Partial Class frmParameter
    Inherits System.Windows.Forms.Form

    'Wichtig: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParameter))
        Me.TabControl_Main = New System.Windows.Forms.TabControl
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox25 = New System.Windows.Forms.GroupBox
        Me.lblArchivePath = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.txtArchivePath = New System.Windows.Forms.TextBox
        Me.lblArchiveDB = New System.Windows.Forms.Label
        Me.lblArchiveFiles = New System.Windows.Forms.Label
        Me.lblArchiveWebServices = New System.Windows.Forms.Label
        Me.lblArchiveLicense = New System.Windows.Forms.Label
        Me.lblArchiveLogBooks = New System.Windows.Forms.Label
        Me.cboArchivePerdiod = New System.Windows.Forms.ComboBox
        Me.chbArchivePeriodMonthSub1 = New System.Windows.Forms.CheckBox
        Me.txtArchivePeriodMonth = New System.Windows.Forms.TextBox
        Me.txtArchivePeriodWeek = New System.Windows.Forms.TextBox
        Me.chbArchivePeriodWeekSub1 = New System.Windows.Forms.CheckBox
        Me.GroupBox21 = New System.Windows.Forms.GroupBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.txtGraphicsScale = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.txtGraphicsWidth = New System.Windows.Forms.TextBox
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chbLog = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.txtLogPath = New System.Windows.Forms.TextBox
        Me.chbLogByDay = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtLogServer = New System.Windows.Forms.TextBox
        Me.chbWebCounterData = New System.Windows.Forms.CheckBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.chbLogSendFiles2 = New System.Windows.Forms.CheckBox
        Me.chbLogCreateFiles2 = New System.Windows.Forms.CheckBox
        Me.chbLogError2 = New System.Windows.Forms.CheckBox
        Me.chbLogReceiveFiles2 = New System.Windows.Forms.CheckBox
        Me.chbLogCreateFiles1 = New System.Windows.Forms.CheckBox
        Me.chbLogError1 = New System.Windows.Forms.CheckBox
        Me.chbLogSendFiles1 = New System.Windows.Forms.CheckBox
        Me.chbLogReceiveFiles1 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.chbLogArchivePeriod = New System.Windows.Forms.CheckBox
        Me.chbLogFuelTanks = New System.Windows.Forms.CheckBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.txtLogArchivePeriod = New System.Windows.Forms.TextBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.chbLogContract = New System.Windows.Forms.CheckBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.txtLogFuelTanks = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.chbLogProcessingCycle = New System.Windows.Forms.CheckBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label28 = New System.Windows.Forms.Label
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.CheckBox10 = New System.Windows.Forms.CheckBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.CheckBox11 = New System.Windows.Forms.CheckBox
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.CheckBox12 = New System.Windows.Forms.CheckBox
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.CheckBox13 = New System.Windows.Forms.CheckBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.CheckBox14 = New System.Windows.Forms.CheckBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.CheckBox15 = New System.Windows.Forms.CheckBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.CheckBox16 = New System.Windows.Forms.CheckBox
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.CheckBox17 = New System.Windows.Forms.CheckBox
        Me.CheckBox18 = New System.Windows.Forms.CheckBox
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.CheckBox19 = New System.Windows.Forms.CheckBox
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.CheckBox20 = New System.Windows.Forms.CheckBox
        Me.TextBox23 = New System.Windows.Forms.TextBox
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.TextBox24 = New System.Windows.Forms.TextBox
        Me.Label73 = New System.Windows.Forms.Label
        Me.CheckBox21 = New System.Windows.Forms.CheckBox
        Me.Label74 = New System.Windows.Forms.Label
        Me.TextBox25 = New System.Windows.Forms.TextBox
        Me.Label75 = New System.Windows.Forms.Label
        Me.TextBox26 = New System.Windows.Forms.TextBox
        Me.Label76 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.TextBox27 = New System.Windows.Forms.TextBox
        Me.Label77 = New System.Windows.Forms.Label
        Me.TextBox28 = New System.Windows.Forms.TextBox
        Me.Label78 = New System.Windows.Forms.Label
        Me.TextBox29 = New System.Windows.Forms.TextBox
        Me.Label79 = New System.Windows.Forms.Label
        Me.TextBox30 = New System.Windows.Forms.TextBox
        Me.Label80 = New System.Windows.Forms.Label
        Me.TextBox31 = New System.Windows.Forms.TextBox
        Me.Label81 = New System.Windows.Forms.Label
        Me.TextBox32 = New System.Windows.Forms.TextBox
        Me.TextBox33 = New System.Windows.Forms.TextBox
        Me.Label82 = New System.Windows.Forms.Label
        Me.CheckBox22 = New System.Windows.Forms.CheckBox
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.ListBox_Header = New System.Windows.Forms.ListBox
        Me.GroupBox_FuelData2CSVSettingsAdd = New System.Windows.Forms.GroupBox
        Me.ListBox_Column = New System.Windows.Forms.ListBox
        Me.Button_FuelData2CSVDeleteTab = New System.Windows.Forms.Button
        Me.Button_FuelData2CSVAddTab = New System.Windows.Forms.Button
        Me.GroupBox22 = New System.Windows.Forms.GroupBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.GroupBox20 = New System.Windows.Forms.GroupBox
        Me.ListBox_Rows = New System.Windows.Forms.ListBox
        Me.GroupBox23 = New System.Windows.Forms.GroupBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Button_FuelData2CSVFollow = New System.Windows.Forms.Button
        Me.Button_FuelData2CSVCancel = New System.Windows.Forms.Button
        Me.Label22 = New System.Windows.Forms.Label
        Me.ImageList_ParameterTabs = New System.Windows.Forms.ImageList(Me.components)
        Me.Label18 = New System.Windows.Forms.Label
        Me.Panel_FuelData2CSVSettings = New System.Windows.Forms.Panel
        Me.ToolStrip_FuelData2CSVSettings = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton_FuelData2CSVSettingsNew = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton_FuelData2CSVSettingsOpen = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton_FuelData2CSVSaveSettings = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton_FuelData2CSVDeleteSettings = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton_FuelData2CVSPrintSettings = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton_FuelData2CVSPrintSample = New System.Windows.Forms.ToolStripButton
        Me.OpenFileDialog_FuelData2CSVSettings = New System.Windows.Forms.OpenFileDialog
        Me.TabControl_Main.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox25.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox_FuelData2CSVSettingsAdd.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.Panel_FuelData2CSVSettings.SuspendLayout()
        Me.ToolStrip_FuelData2CSVSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl_Main
        '
        Me.TabControl_Main.Controls.Add(Me.TabPage2)
        Me.TabControl_Main.Controls.Add(Me.TabPage3)
        Me.TabControl_Main.Controls.Add(Me.TabPage4)
        Me.TabControl_Main.Controls.Add(Me.TabPage5)
        Me.TabControl_Main.Controls.Add(Me.TabPage7)
        Me.TabControl_Main.Controls.Add(Me.TabPage8)
        Me.TabControl_Main.Controls.Add(Me.TabPage6)
        Me.TabControl_Main.ImageList = Me.ImageList_ParameterTabs
        resources.ApplyResources(Me.TabControl_Main, "TabControl_Main")
        Me.TabControl_Main.Name = "TabControl_Main"
        Me.TabControl_Main.SelectedIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox25)
        Me.TabPage2.Controls.Add(Me.GroupBox21)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.lblArchivePath)
        Me.GroupBox25.Controls.Add(Me.Label60)
        Me.GroupBox25.Controls.Add(Me.txtArchivePath)
        Me.GroupBox25.Controls.Add(Me.lblArchiveDB)
        Me.GroupBox25.Controls.Add(Me.lblArchiveFiles)
        Me.GroupBox25.Controls.Add(Me.lblArchiveWebServices)
        Me.GroupBox25.Controls.Add(Me.lblArchiveLicense)
        Me.GroupBox25.Controls.Add(Me.lblArchiveLogBooks)
        Me.GroupBox25.Controls.Add(Me.cboArchivePerdiod)
        Me.GroupBox25.Controls.Add(Me.chbArchivePeriodMonthSub1)
        Me.GroupBox25.Controls.Add(Me.txtArchivePeriodMonth)
        Me.GroupBox25.Controls.Add(Me.txtArchivePeriodWeek)
        Me.GroupBox25.Controls.Add(Me.chbArchivePeriodWeekSub1)
        resources.ApplyResources(Me.GroupBox25, "GroupBox25")
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.TabStop = False
        '
        'lblArchivePath
        '
        resources.ApplyResources(Me.lblArchivePath, "lblArchivePath")
        Me.lblArchivePath.Name = "lblArchivePath"
        '
        'Label60
        '
        resources.ApplyResources(Me.Label60, "Label60")
        Me.Label60.Name = "Label60"
        '
        'txtArchivePath
        '
        resources.ApplyResources(Me.txtArchivePath, "txtArchivePath")
        Me.txtArchivePath.Name = "txtArchivePath"
        '
        'lblArchiveDB
        '
        resources.ApplyResources(Me.lblArchiveDB, "lblArchiveDB")
        Me.lblArchiveDB.Name = "lblArchiveDB"
        '
        'lblArchiveFiles
        '
        resources.ApplyResources(Me.lblArchiveFiles, "lblArchiveFiles")
        Me.lblArchiveFiles.Name = "lblArchiveFiles"
        '
        'lblArchiveWebServices
        '
        resources.ApplyResources(Me.lblArchiveWebServices, "lblArchiveWebServices")
        Me.lblArchiveWebServices.Name = "lblArchiveWebServices"
        '
        'lblArchiveLicense
        '
        resources.ApplyResources(Me.lblArchiveLicense, "lblArchiveLicense")
        Me.lblArchiveLicense.Name = "lblArchiveLicense"
        '
        'lblArchiveLogBooks
        '
        resources.ApplyResources(Me.lblArchiveLogBooks, "lblArchiveLogBooks")
        Me.lblArchiveLogBooks.Name = "lblArchiveLogBooks"
        '
        'cboArchivePerdiod
        '
        Me.cboArchivePerdiod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArchivePerdiod.FormattingEnabled = True
        Me.cboArchivePerdiod.Items.AddRange(New Object() {resources.GetString("cboArchivePerdiod.Items"), resources.GetString("cboArchivePerdiod.Items1"), resources.GetString("cboArchivePerdiod.Items2"), resources.GetString("cboArchivePerdiod.Items3"), resources.GetString("cboArchivePerdiod.Items4")})
        resources.ApplyResources(Me.cboArchivePerdiod, "cboArchivePerdiod")
        Me.cboArchivePerdiod.Name = "cboArchivePerdiod"
        '
        'chbArchivePeriodMonthSub1
        '
        resources.ApplyResources(Me.chbArchivePeriodMonthSub1, "chbArchivePeriodMonthSub1")
        Me.chbArchivePeriodMonthSub1.Name = "chbArchivePeriodMonthSub1"
        Me.chbArchivePeriodMonthSub1.UseVisualStyleBackColor = True
        '
        'txtArchivePeriodMonth
        '
        resources.ApplyResources(Me.txtArchivePeriodMonth, "txtArchivePeriodMonth")
        Me.txtArchivePeriodMonth.Name = "txtArchivePeriodMonth"
        '
        'txtArchivePeriodWeek
        '
        resources.ApplyResources(Me.txtArchivePeriodWeek, "txtArchivePeriodWeek")
        Me.txtArchivePeriodWeek.Name = "txtArchivePeriodWeek"
        '
        'chbArchivePeriodWeekSub1
        '
        resources.ApplyResources(Me.chbArchivePeriodWeekSub1, "chbArchivePeriodWeekSub1")
        Me.chbArchivePeriodWeekSub1.Name = "chbArchivePeriodWeekSub1"
        Me.chbArchivePeriodWeekSub1.UseVisualStyleBackColor = True
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.Label58)
        Me.GroupBox21.Controls.Add(Me.txtGraphicsScale)
        Me.GroupBox21.Controls.Add(Me.Label35)
        Me.GroupBox21.Controls.Add(Me.txtGraphicsWidth)
        Me.GroupBox21.Controls.Add(Me.Label61)
        Me.GroupBox21.Controls.Add(Me.Label62)
        Me.GroupBox21.Controls.Add(Me.TextBox1)
        Me.GroupBox21.Controls.Add(Me.TextBox2)
        resources.ApplyResources(Me.GroupBox21, "GroupBox21")
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.TabStop = False
        '
        'Label58
        '
        resources.ApplyResources(Me.Label58, "Label58")
        Me.Label58.Name = "Label58"
        '
        'txtGraphicsScale
        '
        resources.ApplyResources(Me.txtGraphicsScale, "txtGraphicsScale")
        Me.txtGraphicsScale.Name = "txtGraphicsScale"
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.Name = "Label35"
        '
        'txtGraphicsWidth
        '
        resources.ApplyResources(Me.txtGraphicsWidth, "txtGraphicsWidth")
        Me.txtGraphicsWidth.Name = "txtGraphicsWidth"
        '
        'Label61
        '
        resources.ApplyResources(Me.Label61, "Label61")
        Me.Label61.Name = "Label61"
        '
        'Label62
        '
        resources.ApplyResources(Me.Label62, "Label62")
        Me.Label62.Name = "Label62"
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        '
        'TextBox2
        '
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox2.Name = "TextBox2"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox7)
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        Me.TabPage3.Controls.Add(Me.GroupBox10)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label1)
        Me.GroupBox7.Controls.Add(Me.chbLog)
        Me.GroupBox7.Controls.Add(Me.Label3)
        Me.GroupBox7.Controls.Add(Me.Label4)
        Me.GroupBox7.Controls.Add(Me.Label41)
        Me.GroupBox7.Controls.Add(Me.txtLogPath)
        Me.GroupBox7.Controls.Add(Me.chbLogByDay)
        Me.GroupBox7.Controls.Add(Me.Label5)
        Me.GroupBox7.Controls.Add(Me.Label6)
        Me.GroupBox7.Controls.Add(Me.Label7)
        Me.GroupBox7.Controls.Add(Me.Label8)
        Me.GroupBox7.Controls.Add(Me.Label9)
        Me.GroupBox7.Controls.Add(Me.Label10)
        Me.GroupBox7.Controls.Add(Me.txtLogServer)
        Me.GroupBox7.Controls.Add(Me.chbWebCounterData)
        Me.GroupBox7.Controls.Add(Me.TextBox3)
        Me.GroupBox7.Controls.Add(Me.CheckBox1)
        Me.GroupBox7.Controls.Add(Me.TextBox4)
        Me.GroupBox7.Controls.Add(Me.CheckBox2)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'chbLog
        '
        resources.ApplyResources(Me.chbLog, "chbLog")
        Me.chbLog.Name = "chbLog"
        Me.chbLog.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label41
        '
        resources.ApplyResources(Me.Label41, "Label41")
        Me.Label41.Name = "Label41"
        '
        'txtLogPath
        '
        resources.ApplyResources(Me.txtLogPath, "txtLogPath")
        Me.txtLogPath.Name = "txtLogPath"
        '
        'chbLogByDay
        '
        resources.ApplyResources(Me.chbLogByDay, "chbLogByDay")
        Me.chbLogByDay.Name = "chbLogByDay"
        Me.chbLogByDay.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'txtLogServer
        '
        resources.ApplyResources(Me.txtLogServer, "txtLogServer")
        Me.txtLogServer.Name = "txtLogServer"
        '
        'chbWebCounterData
        '
        resources.ApplyResources(Me.chbWebCounterData, "chbWebCounterData")
        Me.chbWebCounterData.Name = "chbWebCounterData"
        Me.chbWebCounterData.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        Me.TextBox3.Name = "TextBox3"
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        Me.TextBox4.Name = "TextBox4"
        '
        'CheckBox2
        '
        resources.ApplyResources(Me.CheckBox2, "CheckBox2")
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chbLogSendFiles2)
        Me.GroupBox6.Controls.Add(Me.chbLogCreateFiles2)
        Me.GroupBox6.Controls.Add(Me.chbLogError2)
        Me.GroupBox6.Controls.Add(Me.chbLogReceiveFiles2)
        Me.GroupBox6.Controls.Add(Me.chbLogCreateFiles1)
        Me.GroupBox6.Controls.Add(Me.chbLogError1)
        Me.GroupBox6.Controls.Add(Me.chbLogSendFiles1)
        Me.GroupBox6.Controls.Add(Me.chbLogReceiveFiles1)
        Me.GroupBox6.Controls.Add(Me.CheckBox3)
        Me.GroupBox6.Controls.Add(Me.CheckBox4)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'chbLogSendFiles2
        '
        resources.ApplyResources(Me.chbLogSendFiles2, "chbLogSendFiles2")
        Me.chbLogSendFiles2.Name = "chbLogSendFiles2"
        Me.chbLogSendFiles2.UseVisualStyleBackColor = True
        '
        'chbLogCreateFiles2
        '
        resources.ApplyResources(Me.chbLogCreateFiles2, "chbLogCreateFiles2")
        Me.chbLogCreateFiles2.Name = "chbLogCreateFiles2"
        Me.chbLogCreateFiles2.UseVisualStyleBackColor = True
        '
        'chbLogError2
        '
        resources.ApplyResources(Me.chbLogError2, "chbLogError2")
        Me.chbLogError2.Name = "chbLogError2"
        Me.chbLogError2.UseVisualStyleBackColor = True
        '
        'chbLogReceiveFiles2
        '
        resources.ApplyResources(Me.chbLogReceiveFiles2, "chbLogReceiveFiles2")
        Me.chbLogReceiveFiles2.Name = "chbLogReceiveFiles2"
        Me.chbLogReceiveFiles2.UseVisualStyleBackColor = True
        '
        'chbLogCreateFiles1
        '
        resources.ApplyResources(Me.chbLogCreateFiles1, "chbLogCreateFiles1")
        Me.chbLogCreateFiles1.Name = "chbLogCreateFiles1"
        Me.chbLogCreateFiles1.UseVisualStyleBackColor = True
        '
        'chbLogError1
        '
        resources.ApplyResources(Me.chbLogError1, "chbLogError1")
        Me.chbLogError1.Name = "chbLogError1"
        Me.chbLogError1.UseVisualStyleBackColor = True
        '
        'chbLogSendFiles1
        '
        resources.ApplyResources(Me.chbLogSendFiles1, "chbLogSendFiles1")
        Me.chbLogSendFiles1.Name = "chbLogSendFiles1"
        Me.chbLogSendFiles1.UseVisualStyleBackColor = True
        '
        'chbLogReceiveFiles1
        '
        resources.ApplyResources(Me.chbLogReceiveFiles1, "chbLogReceiveFiles1")
        Me.chbLogReceiveFiles1.Name = "chbLogReceiveFiles1"
        Me.chbLogReceiveFiles1.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        resources.ApplyResources(Me.CheckBox3, "CheckBox3")
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        resources.ApplyResources(Me.CheckBox4, "CheckBox4")
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.chbLogArchivePeriod)
        Me.GroupBox10.Controls.Add(Me.chbLogFuelTanks)
        Me.GroupBox10.Controls.Add(Me.Label45)
        Me.GroupBox10.Controls.Add(Me.txtLogArchivePeriod)
        Me.GroupBox10.Controls.Add(Me.Label44)
        Me.GroupBox10.Controls.Add(Me.chbLogContract)
        Me.GroupBox10.Controls.Add(Me.Label43)
        Me.GroupBox10.Controls.Add(Me.txtLogFuelTanks)
        Me.GroupBox10.Controls.Add(Me.Label42)
        Me.GroupBox10.Controls.Add(Me.chbLogProcessingCycle)
        resources.ApplyResources(Me.GroupBox10, "GroupBox10")
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.TabStop = False
        '
        'chbLogArchivePeriod
        '
        resources.ApplyResources(Me.chbLogArchivePeriod, "chbLogArchivePeriod")
        Me.chbLogArchivePeriod.Name = "chbLogArchivePeriod"
        Me.chbLogArchivePeriod.UseVisualStyleBackColor = True
        '
        'chbLogFuelTanks
        '
        resources.ApplyResources(Me.chbLogFuelTanks, "chbLogFuelTanks")
        Me.chbLogFuelTanks.Name = "chbLogFuelTanks"
        Me.chbLogFuelTanks.UseVisualStyleBackColor = True
        '
        'Label45
        '
        resources.ApplyResources(Me.Label45, "Label45")
        Me.Label45.Name = "Label45"
        '
        'txtLogArchivePeriod
        '
        resources.ApplyResources(Me.txtLogArchivePeriod, "txtLogArchivePeriod")
        Me.txtLogArchivePeriod.Name = "txtLogArchivePeriod"
        '
        'Label44
        '
        resources.ApplyResources(Me.Label44, "Label44")
        Me.Label44.Name = "Label44"
        '
        'chbLogContract
        '
        resources.ApplyResources(Me.chbLogContract, "chbLogContract")
        Me.chbLogContract.Name = "chbLogContract"
        Me.chbLogContract.UseVisualStyleBackColor = True
        '
        'Label43
        '
        resources.ApplyResources(Me.Label43, "Label43")
        Me.Label43.Name = "Label43"
        '
        'txtLogFuelTanks
        '
        resources.ApplyResources(Me.txtLogFuelTanks, "txtLogFuelTanks")
        Me.txtLogFuelTanks.Name = "txtLogFuelTanks"
        '
        'Label42
        '
        resources.ApplyResources(Me.Label42, "Label42")
        Me.Label42.Name = "Label42"
        '
        'chbLogProcessingCycle
        '
        resources.ApplyResources(Me.chbLogProcessingCycle, "chbLogProcessingCycle")
        Me.chbLogProcessingCycle.Name = "chbLogProcessingCycle"
        Me.chbLogProcessingCycle.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox11)
        Me.TabPage4.Controls.Add(Me.Button1)
        Me.TabPage4.Controls.Add(Me.Button2)
        Me.TabPage4.Controls.Add(Me.Button3)
        Me.TabPage4.Controls.Add(Me.Label28)
        Me.TabPage4.Controls.Add(Me.ListView1)
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.GroupBox12)
        Me.GroupBox11.Controls.Add(Me.GroupBox13)
        Me.GroupBox11.Controls.Add(Me.CheckBox7)
        Me.GroupBox11.Controls.Add(Me.CheckBox8)
        Me.GroupBox11.Controls.Add(Me.CheckBox9)
        resources.ApplyResources(Me.GroupBox11, "GroupBox11")
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.TabStop = False
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label11)
        Me.GroupBox12.Controls.Add(Me.Label12)
        Me.GroupBox12.Controls.Add(Me.Label13)
        Me.GroupBox12.Controls.Add(Me.TextBox5)
        Me.GroupBox12.Controls.Add(Me.Label14)
        Me.GroupBox12.Controls.Add(Me.Label15)
        Me.GroupBox12.Controls.Add(Me.Label16)
        Me.GroupBox12.Controls.Add(Me.Label17)
        Me.GroupBox12.Controls.Add(Me.TextBox6)
        Me.GroupBox12.Controls.Add(Me.TextBox7)
        Me.GroupBox12.Controls.Add(Me.TextBox8)
        Me.GroupBox12.Controls.Add(Me.TextBox9)
        Me.GroupBox12.Controls.Add(Me.TextBox10)
        Me.GroupBox12.Controls.Add(Me.CheckBox5)
        resources.ApplyResources(Me.GroupBox12, "GroupBox12")
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.TabStop = False
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'TextBox5
        '
        resources.ApplyResources(Me.TextBox5, "TextBox5")
        Me.TextBox5.Name = "TextBox5"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'TextBox6
        '
        resources.ApplyResources(Me.TextBox6, "TextBox6")
        Me.TextBox6.Name = "TextBox6"
        '
        'TextBox7
        '
        resources.ApplyResources(Me.TextBox7, "TextBox7")
        Me.TextBox7.Name = "TextBox7"
        '
        'TextBox8
        '
        resources.ApplyResources(Me.TextBox8, "TextBox8")
        Me.TextBox8.Name = "TextBox8"
        '
        'TextBox9
        '
        resources.ApplyResources(Me.TextBox9, "TextBox9")
        Me.TextBox9.Name = "TextBox9"
        '
        'TextBox10
        '
        resources.ApplyResources(Me.TextBox10, "TextBox10")
        Me.TextBox10.Name = "TextBox10"
        '
        'CheckBox5
        '
        resources.ApplyResources(Me.CheckBox5, "CheckBox5")
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Label20)
        Me.GroupBox13.Controls.Add(Me.TextBox11)
        Me.GroupBox13.Controls.Add(Me.Label21)
        Me.GroupBox13.Controls.Add(Me.Label24)
        Me.GroupBox13.Controls.Add(Me.Label25)
        Me.GroupBox13.Controls.Add(Me.Label26)
        Me.GroupBox13.Controls.Add(Me.Label27)
        Me.GroupBox13.Controls.Add(Me.TextBox12)
        Me.GroupBox13.Controls.Add(Me.TextBox13)
        Me.GroupBox13.Controls.Add(Me.TextBox14)
        Me.GroupBox13.Controls.Add(Me.TextBox15)
        Me.GroupBox13.Controls.Add(Me.TextBox16)
        Me.GroupBox13.Controls.Add(Me.CheckBox6)
        resources.ApplyResources(Me.GroupBox13, "GroupBox13")
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.TabStop = False
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'TextBox11
        '
        resources.ApplyResources(Me.TextBox11, "TextBox11")
        Me.TextBox11.Name = "TextBox11"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        '
        'TextBox12
        '
        resources.ApplyResources(Me.TextBox12, "TextBox12")
        Me.TextBox12.Name = "TextBox12"
        '
        'TextBox13
        '
        resources.ApplyResources(Me.TextBox13, "TextBox13")
        Me.TextBox13.Name = "TextBox13"
        '
        'TextBox14
        '
        resources.ApplyResources(Me.TextBox14, "TextBox14")
        Me.TextBox14.Name = "TextBox14"
        '
        'TextBox15
        '
        resources.ApplyResources(Me.TextBox15, "TextBox15")
        Me.TextBox15.Name = "TextBox15"
        '
        'TextBox16
        '
        resources.ApplyResources(Me.TextBox16, "TextBox16")
        Me.TextBox16.Name = "TextBox16"
        '
        'CheckBox6
        '
        resources.ApplyResources(Me.CheckBox6, "CheckBox6")
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        resources.ApplyResources(Me.CheckBox7, "CheckBox7")
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        resources.ApplyResources(Me.CheckBox8, "CheckBox8")
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        resources.ApplyResources(Me.CheckBox9, "CheckBox9")
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        '
        'ListView1
        '
        Me.ListView1.FullRowSelect = True
        resources.ApplyResources(Me.ListView1, "ListView1")
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowGroups = False
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.List
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox14)
        resources.ApplyResources(Me.TabPage5, "TabPage5")
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Label29)
        Me.GroupBox14.Controls.Add(Me.CheckBox10)
        Me.GroupBox14.Controls.Add(Me.ComboBox1)
        Me.GroupBox14.Controls.Add(Me.Label30)
        Me.GroupBox14.Controls.Add(Me.ComboBox2)
        Me.GroupBox14.Controls.Add(Me.Label31)
        Me.GroupBox14.Controls.Add(Me.ComboBox3)
        Me.GroupBox14.Controls.Add(Me.Label32)
        Me.GroupBox14.Controls.Add(Me.Label33)
        Me.GroupBox14.Controls.Add(Me.ComboBox4)
        Me.GroupBox14.Controls.Add(Me.Label34)
        Me.GroupBox14.Controls.Add(Me.ComboBox5)
        Me.GroupBox14.Controls.Add(Me.Label36)
        Me.GroupBox14.Controls.Add(Me.ComboBox6)
        Me.GroupBox14.Controls.Add(Me.Label37)
        Me.GroupBox14.Controls.Add(Me.CheckBox11)
        resources.ApplyResources(Me.GroupBox14, "GroupBox14")
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.TabStop = False
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        '
        'CheckBox10
        '
        resources.ApplyResources(Me.CheckBox10, "CheckBox10")
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Sorted = True
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {resources.GetString("ComboBox2.Items"), resources.GetString("ComboBox2.Items1"), resources.GetString("ComboBox2.Items2")})
        resources.ApplyResources(Me.ComboBox2, "ComboBox2")
        Me.ComboBox2.Name = "ComboBox2"
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {resources.GetString("ComboBox3.Items"), resources.GetString("ComboBox3.Items1"), resources.GetString("ComboBox3.Items2"), resources.GetString("ComboBox3.Items3"), resources.GetString("ComboBox3.Items4"), resources.GetString("ComboBox3.Items5"), resources.GetString("ComboBox3.Items6"), resources.GetString("ComboBox3.Items7"), resources.GetString("ComboBox3.Items8"), resources.GetString("ComboBox3.Items9"), resources.GetString("ComboBox3.Items10")})
        resources.ApplyResources(Me.ComboBox3, "ComboBox3")
        Me.ComboBox3.Name = "ComboBox3"
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {resources.GetString("ComboBox4.Items"), resources.GetString("ComboBox4.Items1"), resources.GetString("ComboBox4.Items2"), resources.GetString("ComboBox4.Items3"), resources.GetString("ComboBox4.Items4")})
        resources.ApplyResources(Me.ComboBox4, "ComboBox4")
        Me.ComboBox4.Name = "ComboBox4"
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.Name = "Label34"
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Items.AddRange(New Object() {resources.GetString("ComboBox5.Items"), resources.GetString("ComboBox5.Items1"), resources.GetString("ComboBox5.Items2"), resources.GetString("ComboBox5.Items3"), resources.GetString("ComboBox5.Items4")})
        resources.ApplyResources(Me.ComboBox5, "ComboBox5")
        Me.ComboBox5.Name = "ComboBox5"
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.Name = "Label36"
        '
        'ComboBox6
        '
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Items.AddRange(New Object() {resources.GetString("ComboBox6.Items"), resources.GetString("ComboBox6.Items1"), resources.GetString("ComboBox6.Items2"), resources.GetString("ComboBox6.Items3")})
        resources.ApplyResources(Me.ComboBox6, "ComboBox6")
        Me.ComboBox6.Name = "ComboBox6"
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.Name = "Label37"
        '
        'CheckBox11
        '
        resources.ApplyResources(Me.CheckBox11, "CheckBox11")
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.GroupBox15)
        Me.TabPage7.Controls.Add(Me.GroupBox16)
        resources.ApplyResources(Me.TabPage7, "TabPage7")
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Label38)
        Me.GroupBox15.Controls.Add(Me.Label39)
        Me.GroupBox15.Controls.Add(Me.TextBox17)
        Me.GroupBox15.Controls.Add(Me.Label40)
        Me.GroupBox15.Controls.Add(Me.Label46)
        Me.GroupBox15.Controls.Add(Me.TextBox18)
        Me.GroupBox15.Controls.Add(Me.CheckBox12)
        resources.ApplyResources(Me.GroupBox15, "GroupBox15")
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.TabStop = False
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
        'TextBox17
        '
        resources.ApplyResources(Me.TextBox17, "TextBox17")
        Me.TextBox17.Name = "TextBox17"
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
        'TextBox18
        '
        resources.ApplyResources(Me.TextBox18, "TextBox18")
        Me.TextBox18.Name = "TextBox18"
        '
        'CheckBox12
        '
        resources.ApplyResources(Me.CheckBox12, "CheckBox12")
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Label47)
        Me.GroupBox16.Controls.Add(Me.Label48)
        Me.GroupBox16.Controls.Add(Me.CheckBox13)
        Me.GroupBox16.Controls.Add(Me.Label49)
        Me.GroupBox16.Controls.Add(Me.TextBox19)
        Me.GroupBox16.Controls.Add(Me.Label50)
        Me.GroupBox16.Controls.Add(Me.Label52)
        Me.GroupBox16.Controls.Add(Me.CheckBox14)
        Me.GroupBox16.Controls.Add(Me.Label53)
        Me.GroupBox16.Controls.Add(Me.CheckBox15)
        Me.GroupBox16.Controls.Add(Me.Label54)
        Me.GroupBox16.Controls.Add(Me.TextBox20)
        Me.GroupBox16.Controls.Add(Me.Label55)
        Me.GroupBox16.Controls.Add(Me.Label56)
        Me.GroupBox16.Controls.Add(Me.CheckBox16)
        Me.GroupBox16.Controls.Add(Me.Label57)
        Me.GroupBox16.Controls.Add(Me.Label59)
        Me.GroupBox16.Controls.Add(Me.Label63)
        Me.GroupBox16.Controls.Add(Me.Label64)
        Me.GroupBox16.Controls.Add(Me.TextBox21)
        Me.GroupBox16.Controls.Add(Me.CheckBox17)
        Me.GroupBox16.Controls.Add(Me.CheckBox18)
        Me.GroupBox16.Controls.Add(Me.TextBox22)
        Me.GroupBox16.Controls.Add(Me.Label65)
        Me.GroupBox16.Controls.Add(Me.Label66)
        Me.GroupBox16.Controls.Add(Me.CheckBox19)
        resources.ApplyResources(Me.GroupBox16, "GroupBox16")
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.TabStop = False
        '
        'Label47
        '
        resources.ApplyResources(Me.Label47, "Label47")
        Me.Label47.Name = "Label47"
        '
        'Label48
        '
        resources.ApplyResources(Me.Label48, "Label48")
        Me.Label48.Name = "Label48"
        '
        'CheckBox13
        '
        resources.ApplyResources(Me.CheckBox13, "CheckBox13")
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'Label49
        '
        resources.ApplyResources(Me.Label49, "Label49")
        Me.Label49.Name = "Label49"
        '
        'TextBox19
        '
        resources.ApplyResources(Me.TextBox19, "TextBox19")
        Me.TextBox19.Name = "TextBox19"
        '
        'Label50
        '
        resources.ApplyResources(Me.Label50, "Label50")
        Me.Label50.Name = "Label50"
        '
        'Label52
        '
        resources.ApplyResources(Me.Label52, "Label52")
        Me.Label52.Name = "Label52"
        '
        'CheckBox14
        '
        resources.ApplyResources(Me.CheckBox14, "CheckBox14")
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'Label53
        '
        resources.ApplyResources(Me.Label53, "Label53")
        Me.Label53.Name = "Label53"
        '
        'CheckBox15
        '
        resources.ApplyResources(Me.CheckBox15, "CheckBox15")
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'Label54
        '
        resources.ApplyResources(Me.Label54, "Label54")
        Me.Label54.Name = "Label54"
        '
        'TextBox20
        '
        resources.ApplyResources(Me.TextBox20, "TextBox20")
        Me.TextBox20.Name = "TextBox20"
        '
        'Label55
        '
        resources.ApplyResources(Me.Label55, "Label55")
        Me.Label55.Name = "Label55"
        '
        'Label56
        '
        resources.ApplyResources(Me.Label56, "Label56")
        Me.Label56.Name = "Label56"
        '
        'CheckBox16
        '
        resources.ApplyResources(Me.CheckBox16, "CheckBox16")
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.UseVisualStyleBackColor = True
        '
        'Label57
        '
        resources.ApplyResources(Me.Label57, "Label57")
        Me.Label57.Name = "Label57"
        '
        'Label59
        '
        resources.ApplyResources(Me.Label59, "Label59")
        Me.Label59.Name = "Label59"
        '
        'Label63
        '
        resources.ApplyResources(Me.Label63, "Label63")
        Me.Label63.Name = "Label63"
        '
        'Label64
        '
        resources.ApplyResources(Me.Label64, "Label64")
        Me.Label64.Name = "Label64"
        '
        'TextBox21
        '
        resources.ApplyResources(Me.TextBox21, "TextBox21")
        Me.TextBox21.Name = "TextBox21"
        '
        'CheckBox17
        '
        resources.ApplyResources(Me.CheckBox17, "CheckBox17")
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.UseVisualStyleBackColor = True
        '
        'CheckBox18
        '
        resources.ApplyResources(Me.CheckBox18, "CheckBox18")
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.UseVisualStyleBackColor = True
        '
        'TextBox22
        '
        resources.ApplyResources(Me.TextBox22, "TextBox22")
        Me.TextBox22.Name = "TextBox22"
        '
        'Label65
        '
        resources.ApplyResources(Me.Label65, "Label65")
        Me.Label65.Name = "Label65"
        '
        'Label66
        '
        resources.ApplyResources(Me.Label66, "Label66")
        Me.Label66.Name = "Label66"
        '
        'CheckBox19
        '
        resources.ApplyResources(Me.CheckBox19, "CheckBox19")
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.GroupBox17)
        resources.ApplyResources(Me.TabPage8, "TabPage8")
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.Label67)
        Me.GroupBox17.Controls.Add(Me.ComboBox7)
        Me.GroupBox17.Controls.Add(Me.Label68)
        Me.GroupBox17.Controls.Add(Me.Label69)
        Me.GroupBox17.Controls.Add(Me.Label70)
        Me.GroupBox17.Controls.Add(Me.CheckBox20)
        Me.GroupBox17.Controls.Add(Me.TextBox23)
        Me.GroupBox17.Controls.Add(Me.Label71)
        Me.GroupBox17.Controls.Add(Me.Label72)
        Me.GroupBox17.Controls.Add(Me.TextBox24)
        Me.GroupBox17.Controls.Add(Me.Label73)
        Me.GroupBox17.Controls.Add(Me.CheckBox21)
        Me.GroupBox17.Controls.Add(Me.Label74)
        Me.GroupBox17.Controls.Add(Me.TextBox25)
        Me.GroupBox17.Controls.Add(Me.Label75)
        Me.GroupBox17.Controls.Add(Me.TextBox26)
        Me.GroupBox17.Controls.Add(Me.Label76)
        Me.GroupBox17.Controls.Add(Me.Button4)
        Me.GroupBox17.Controls.Add(Me.TextBox27)
        Me.GroupBox17.Controls.Add(Me.Label77)
        Me.GroupBox17.Controls.Add(Me.TextBox28)
        Me.GroupBox17.Controls.Add(Me.Label78)
        Me.GroupBox17.Controls.Add(Me.TextBox29)
        Me.GroupBox17.Controls.Add(Me.Label79)
        Me.GroupBox17.Controls.Add(Me.TextBox30)
        Me.GroupBox17.Controls.Add(Me.Label80)
        Me.GroupBox17.Controls.Add(Me.TextBox31)
        Me.GroupBox17.Controls.Add(Me.Label81)
        Me.GroupBox17.Controls.Add(Me.TextBox32)
        Me.GroupBox17.Controls.Add(Me.TextBox33)
        Me.GroupBox17.Controls.Add(Me.Label82)
        Me.GroupBox17.Controls.Add(Me.CheckBox22)
        resources.ApplyResources(Me.GroupBox17, "GroupBox17")
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.TabStop = False
        '
        'Label67
        '
        resources.ApplyResources(Me.Label67, "Label67")
        Me.Label67.Name = "Label67"
        '
        'ComboBox7
        '
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Items.AddRange(New Object() {resources.GetString("ComboBox7.Items"), resources.GetString("ComboBox7.Items1"), resources.GetString("ComboBox7.Items2"), resources.GetString("ComboBox7.Items3"), resources.GetString("ComboBox7.Items4"), resources.GetString("ComboBox7.Items5"), resources.GetString("ComboBox7.Items6")})
        resources.ApplyResources(Me.ComboBox7, "ComboBox7")
        Me.ComboBox7.Name = "ComboBox7"
        '
        'Label68
        '
        resources.ApplyResources(Me.Label68, "Label68")
        Me.Label68.Name = "Label68"
        '
        'Label69
        '
        resources.ApplyResources(Me.Label69, "Label69")
        Me.Label69.Name = "Label69"
        '
        'Label70
        '
        resources.ApplyResources(Me.Label70, "Label70")
        Me.Label70.Name = "Label70"
        '
        'CheckBox20
        '
        resources.ApplyResources(Me.CheckBox20, "CheckBox20")
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.UseVisualStyleBackColor = True
        '
        'TextBox23
        '
        resources.ApplyResources(Me.TextBox23, "TextBox23")
        Me.TextBox23.Name = "TextBox23"
        '
        'Label71
        '
        resources.ApplyResources(Me.Label71, "Label71")
        Me.Label71.Name = "Label71"
        '
        'Label72
        '
        resources.ApplyResources(Me.Label72, "Label72")
        Me.Label72.Name = "Label72"
        '
        'TextBox24
        '
        resources.ApplyResources(Me.TextBox24, "TextBox24")
        Me.TextBox24.Name = "TextBox24"
        '
        'Label73
        '
        resources.ApplyResources(Me.Label73, "Label73")
        Me.Label73.Name = "Label73"
        '
        'CheckBox21
        '
        resources.ApplyResources(Me.CheckBox21, "CheckBox21")
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.UseVisualStyleBackColor = True
        '
        'Label74
        '
        resources.ApplyResources(Me.Label74, "Label74")
        Me.Label74.Name = "Label74"
        '
        'TextBox25
        '
        resources.ApplyResources(Me.TextBox25, "TextBox25")
        Me.TextBox25.Name = "TextBox25"
        '
        'Label75
        '
        resources.ApplyResources(Me.Label75, "Label75")
        Me.Label75.Name = "Label75"
        '
        'TextBox26
        '
        resources.ApplyResources(Me.TextBox26, "TextBox26")
        Me.TextBox26.Name = "TextBox26"
        '
        'Label76
        '
        resources.ApplyResources(Me.Label76, "Label76")
        Me.Label76.Name = "Label76"
        '
        'Button4
        '
        Me.Button4.Image = Global.SMSServerCOM.My.Resources.Resources.folder
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.Name = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'TextBox27
        '
        resources.ApplyResources(Me.TextBox27, "TextBox27")
        Me.TextBox27.Name = "TextBox27"
        '
        'Label77
        '
        resources.ApplyResources(Me.Label77, "Label77")
        Me.Label77.Name = "Label77"
        '
        'TextBox28
        '
        resources.ApplyResources(Me.TextBox28, "TextBox28")
        Me.TextBox28.Name = "TextBox28"
        '
        'Label78
        '
        resources.ApplyResources(Me.Label78, "Label78")
        Me.Label78.Name = "Label78"
        '
        'TextBox29
        '
        resources.ApplyResources(Me.TextBox29, "TextBox29")
        Me.TextBox29.Name = "TextBox29"
        '
        'Label79
        '
        resources.ApplyResources(Me.Label79, "Label79")
        Me.Label79.Name = "Label79"
        '
        'TextBox30
        '
        resources.ApplyResources(Me.TextBox30, "TextBox30")
        Me.TextBox30.Name = "TextBox30"
        '
        'Label80
        '
        resources.ApplyResources(Me.Label80, "Label80")
        Me.Label80.Name = "Label80"
        '
        'TextBox31
        '
        resources.ApplyResources(Me.TextBox31, "TextBox31")
        Me.TextBox31.Name = "TextBox31"
        '
        'Label81
        '
        resources.ApplyResources(Me.Label81, "Label81")
        Me.Label81.Name = "Label81"
        '
        'TextBox32
        '
        resources.ApplyResources(Me.TextBox32, "TextBox32")
        Me.TextBox32.Name = "TextBox32"
        '
        'TextBox33
        '
        resources.ApplyResources(Me.TextBox33, "TextBox33")
        Me.TextBox33.Name = "TextBox33"
        '
        'Label82
        '
        resources.ApplyResources(Me.Label82, "Label82")
        Me.Label82.Name = "Label82"
        '
        'CheckBox22
        '
        resources.ApplyResources(Me.CheckBox22, "CheckBox22")
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GroupBox18)
        Me.TabPage6.Controls.Add(Me.GroupBox23)
        resources.ApplyResources(Me.TabPage6, "TabPage6")
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.GroupBox19)
        Me.GroupBox18.Controls.Add(Me.GroupBox_FuelData2CSVSettingsAdd)
        Me.GroupBox18.Controls.Add(Me.GroupBox22)
        Me.GroupBox18.Controls.Add(Me.GroupBox20)
        resources.ApplyResources(Me.GroupBox18, "GroupBox18")
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.TabStop = False
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.ListBox_Header)
        resources.ApplyResources(Me.GroupBox19, "GroupBox19")
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.TabStop = False
        '
        'ListBox_Header
        '
        Me.ListBox_Header.FormattingEnabled = True
        resources.ApplyResources(Me.ListBox_Header, "ListBox_Header")
        Me.ListBox_Header.Name = "ListBox_Header"
        Me.ListBox_Header.SelectionMode = System.Windows.Forms.SelectionMode.None
        '
        'GroupBox_FuelData2CSVSettingsAdd
        '
        Me.GroupBox_FuelData2CSVSettingsAdd.Controls.Add(Me.ListBox_Column)
        Me.GroupBox_FuelData2CSVSettingsAdd.Controls.Add(Me.Button_FuelData2CSVDeleteTab)
        Me.GroupBox_FuelData2CSVSettingsAdd.Controls.Add(Me.Button_FuelData2CSVAddTab)
        resources.ApplyResources(Me.GroupBox_FuelData2CSVSettingsAdd, "GroupBox_FuelData2CSVSettingsAdd")
        Me.GroupBox_FuelData2CSVSettingsAdd.Name = "GroupBox_FuelData2CSVSettingsAdd"
        Me.GroupBox_FuelData2CSVSettingsAdd.TabStop = False
        '
        'ListBox_Column
        '
        Me.ListBox_Column.FormattingEnabled = True
        resources.ApplyResources(Me.ListBox_Column, "ListBox_Column")
        Me.ListBox_Column.Name = "ListBox_Column"
        Me.ListBox_Column.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'Button_FuelData2CSVDeleteTab
        '
        resources.ApplyResources(Me.Button_FuelData2CSVDeleteTab, "Button_FuelData2CSVDeleteTab")
        Me.Button_FuelData2CSVDeleteTab.Name = "Button_FuelData2CSVDeleteTab"
        Me.Button_FuelData2CSVDeleteTab.UseVisualStyleBackColor = True
        '
        'Button_FuelData2CSVAddTab
        '
        resources.ApplyResources(Me.Button_FuelData2CSVAddTab, "Button_FuelData2CSVAddTab")
        Me.Button_FuelData2CSVAddTab.Name = "Button_FuelData2CSVAddTab"
        Me.Button_FuelData2CSVAddTab.UseVisualStyleBackColor = True
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.ListBox1)
        Me.GroupBox22.Controls.Add(Me.Button5)
        Me.GroupBox22.Controls.Add(Me.Button6)
        resources.ApplyResources(Me.GroupBox22, "GroupBox22")
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.TabStop = False
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        resources.ApplyResources(Me.ListBox1, "ListBox1")
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        '
        'Button5
        '
        resources.ApplyResources(Me.Button5, "Button5")
        Me.Button5.Name = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        resources.ApplyResources(Me.Button6, "Button6")
        Me.Button6.Name = "Button6"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.ListBox_Rows)
        resources.ApplyResources(Me.GroupBox20, "GroupBox20")
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.TabStop = False
        '
        'ListBox_Rows
        '
        Me.ListBox_Rows.FormattingEnabled = True
        resources.ApplyResources(Me.ListBox_Rows, "ListBox_Rows")
        Me.ListBox_Rows.Name = "ListBox_Rows"
        Me.ListBox_Rows.SelectionMode = System.Windows.Forms.SelectionMode.None
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.Label19)
        Me.GroupBox23.Controls.Add(Me.Button_FuelData2CSVFollow)
        Me.GroupBox23.Controls.Add(Me.Button_FuelData2CSVCancel)
        Me.GroupBox23.Controls.Add(Me.Label22)
        resources.ApplyResources(Me.GroupBox23, "GroupBox23")
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.TabStop = False
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Button_FuelData2CSVFollow
        '
        resources.ApplyResources(Me.Button_FuelData2CSVFollow, "Button_FuelData2CSVFollow")
        Me.Button_FuelData2CSVFollow.Name = "Button_FuelData2CSVFollow"
        Me.Button_FuelData2CSVFollow.UseVisualStyleBackColor = True
        '
        'Button_FuelData2CSVCancel
        '
        resources.ApplyResources(Me.Button_FuelData2CSVCancel, "Button_FuelData2CSVCancel")
        Me.Button_FuelData2CSVCancel.Name = "Button_FuelData2CSVCancel"
        Me.Button_FuelData2CSVCancel.UseVisualStyleBackColor = True
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'ImageList_ParameterTabs
        '
        Me.ImageList_ParameterTabs.ImageStream = CType(resources.GetObject("ImageList_ParameterTabs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_ParameterTabs.TransparentColor = System.Drawing.Color.Teal
        Me.ImageList_ParameterTabs.Images.SetKeyName(0, "")
        Me.ImageList_ParameterTabs.Images.SetKeyName(1, "")
        Me.ImageList_ParameterTabs.Images.SetKeyName(2, "")
        Me.ImageList_ParameterTabs.Images.SetKeyName(3, "")
        Me.ImageList_ParameterTabs.Images.SetKeyName(4, "")
        Me.ImageList_ParameterTabs.Images.SetKeyName(5, "")
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.Label18.Name = "Label18"
        '
        'Panel_FuelData2CSVSettings
        '
        Me.Panel_FuelData2CSVSettings.Controls.Add(Me.ToolStrip_FuelData2CSVSettings)
        resources.ApplyResources(Me.Panel_FuelData2CSVSettings, "Panel_FuelData2CSVSettings")
        Me.Panel_FuelData2CSVSettings.Name = "Panel_FuelData2CSVSettings"
        '
        'ToolStrip_FuelData2CSVSettings
        '
        Me.ToolStrip_FuelData2CSVSettings.BackgroundImage = Global.SMSServerCOM.My.Resources.Resources.at_logo
        resources.ApplyResources(Me.ToolStrip_FuelData2CSVSettings, "ToolStrip_FuelData2CSVSettings")
        Me.ToolStrip_FuelData2CSVSettings.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_FuelData2CSVSettings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton_FuelData2CSVSettingsNew, Me.ToolStripButton_FuelData2CSVSettingsOpen, Me.ToolStripButton_FuelData2CSVSaveSettings, Me.ToolStripSeparator4, Me.ToolStripButton_FuelData2CSVDeleteSettings, Me.ToolStripButton_FuelData2CVSPrintSettings, Me.ToolStripSeparator5, Me.ToolStripButton_FuelData2CVSPrintSample})
        Me.ToolStrip_FuelData2CSVSettings.Name = "ToolStrip_FuelData2CSVSettings"
        Me.ToolStrip_FuelData2CSVSettings.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'ToolStripButton_FuelData2CSVSettingsNew
        '
        Me.ToolStripButton_FuelData2CSVSettingsNew.Image = Global.SMSServerCOM.My.Resources.Resources.neu
        resources.ApplyResources(Me.ToolStripButton_FuelData2CSVSettingsNew, "ToolStripButton_FuelData2CSVSettingsNew")
        Me.ToolStripButton_FuelData2CSVSettingsNew.Name = "ToolStripButton_FuelData2CSVSettingsNew"
        '
        'ToolStripButton_FuelData2CSVSettingsOpen
        '
        resources.ApplyResources(Me.ToolStripButton_FuelData2CSVSettingsOpen, "ToolStripButton_FuelData2CSVSettingsOpen")
        Me.ToolStripButton_FuelData2CSVSettingsOpen.Image = Global.SMSServerCOM.My.Resources.Resources.open
        Me.ToolStripButton_FuelData2CSVSettingsOpen.Name = "ToolStripButton_FuelData2CSVSettingsOpen"
        '
        'ToolStripButton_FuelData2CSVSaveSettings
        '
        resources.ApplyResources(Me.ToolStripButton_FuelData2CSVSaveSettings, "ToolStripButton_FuelData2CSVSaveSettings")
        Me.ToolStripButton_FuelData2CSVSaveSettings.Image = Global.SMSServerCOM.My.Resources.Resources.disc
        Me.ToolStripButton_FuelData2CSVSaveSettings.Name = "ToolStripButton_FuelData2CSVSaveSettings"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'ToolStripButton_FuelData2CSVDeleteSettings
        '
        Me.ToolStripButton_FuelData2CSVDeleteSettings.Image = Global.SMSServerCOM.My.Resources.Resources.Delete
        resources.ApplyResources(Me.ToolStripButton_FuelData2CSVDeleteSettings, "ToolStripButton_FuelData2CSVDeleteSettings")
        Me.ToolStripButton_FuelData2CSVDeleteSettings.Name = "ToolStripButton_FuelData2CSVDeleteSettings"
        '
        'ToolStripButton_FuelData2CVSPrintSettings
        '
        Me.ToolStripButton_FuelData2CVSPrintSettings.Image = Global.SMSServerCOM.My.Resources.Resources.print
        resources.ApplyResources(Me.ToolStripButton_FuelData2CVSPrintSettings, "ToolStripButton_FuelData2CVSPrintSettings")
        Me.ToolStripButton_FuelData2CVSPrintSettings.Name = "ToolStripButton_FuelData2CVSPrintSettings"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'ToolStripButton_FuelData2CVSPrintSample
        '
        Me.ToolStripButton_FuelData2CVSPrintSample.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_FuelData2CVSPrintSample.Image = Global.SMSServerCOM.My.Resources.Resources.B012
        Me.ToolStripButton_FuelData2CVSPrintSample.Name = "ToolStripButton_FuelData2CVSPrintSample"
        resources.ApplyResources(Me.ToolStripButton_FuelData2CVSPrintSample, "ToolStripButton_FuelData2CVSPrintSample")
        '
        'OpenFileDialog_FuelData2CSVSettings
        '
        '
        'frmParameter
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Panel_FuelData2CSVSettings)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TabControl_Main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmParameter"
        Me.ShowInTaskbar = False
        Me.TabControl_Main.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox25.PerformLayout()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox_FuelData2CSVSettingsAdd.ResumeLayout(False)
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        Me.Panel_FuelData2CSVSettings.ResumeLayout(False)
        Me.Panel_FuelData2CSVSettings.PerformLayout()
        Me.ToolStrip_FuelData2CSVSettings.ResumeLayout(False)
        Me.ToolStrip_FuelData2CSVSettings.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl_Main As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox25 As System.Windows.Forms.GroupBox
    Friend WithEvents lblArchivePath As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents txtArchivePath As System.Windows.Forms.TextBox
    Friend WithEvents lblArchiveDB As System.Windows.Forms.Label
    Friend WithEvents lblArchiveFiles As System.Windows.Forms.Label
    Friend WithEvents lblArchiveWebServices As System.Windows.Forms.Label
    Friend WithEvents lblArchiveLicense As System.Windows.Forms.Label
    Friend WithEvents lblArchiveLogBooks As System.Windows.Forms.Label
    Friend WithEvents cboArchivePerdiod As System.Windows.Forms.ComboBox
    Friend WithEvents chbArchivePeriodMonthSub1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtArchivePeriodMonth As System.Windows.Forms.TextBox
    Friend WithEvents txtArchivePeriodWeek As System.Windows.Forms.TextBox
    Friend WithEvents chbArchivePeriodWeekSub1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents txtGraphicsScale As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtGraphicsWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chbLog As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtLogPath As System.Windows.Forms.TextBox
    Friend WithEvents chbLogByDay As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtLogServer As System.Windows.Forms.TextBox
    Friend WithEvents chbWebCounterData As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents chbLogSendFiles2 As System.Windows.Forms.CheckBox
    Friend WithEvents chbLogCreateFiles2 As System.Windows.Forms.CheckBox
    Friend WithEvents chbLogError2 As System.Windows.Forms.CheckBox
    Friend WithEvents chbLogReceiveFiles2 As System.Windows.Forms.CheckBox
    Friend WithEvents chbLogCreateFiles1 As System.Windows.Forms.CheckBox
    Friend WithEvents chbLogError1 As System.Windows.Forms.CheckBox
    Friend WithEvents chbLogSendFiles1 As System.Windows.Forms.CheckBox
    Friend WithEvents chbLogReceiveFiles1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents chbLogArchivePeriod As System.Windows.Forms.CheckBox
    Friend WithEvents chbLogFuelTanks As System.Windows.Forms.CheckBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents txtLogArchivePeriod As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents chbLogContract As System.Windows.Forms.CheckBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtLogFuelTanks As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents chbLogProcessingCycle As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents CheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents CheckBox20 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents CheckBox21 As System.Windows.Forms.CheckBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents CheckBox22 As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox_Header As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox_FuelData2CSVSettingsAdd As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox_Column As System.Windows.Forms.ListBox
    Friend WithEvents Button_FuelData2CSVDeleteTab As System.Windows.Forms.Button
    Friend WithEvents Button_FuelData2CSVAddTab As System.Windows.Forms.Button
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox_Rows As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox23 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Button_FuelData2CSVFollow As System.Windows.Forms.Button
    Friend WithEvents Button_FuelData2CSVCancel As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ImageList_ParameterTabs As System.Windows.Forms.ImageList
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panel_FuelData2CSVSettings As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip_FuelData2CSVSettings As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton_FuelData2CSVSettingsNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_FuelData2CSVSettingsOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_FuelData2CSVSaveSettings As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton_FuelData2CSVDeleteSettings As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_FuelData2CVSPrintSettings As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton_FuelData2CVSPrintSample As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog_FuelData2CSVSettings As System.Windows.Forms.OpenFileDialog

End Class
