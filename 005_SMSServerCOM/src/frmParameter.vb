Imports CalendarControls
Imports SchedulerLib
Imports Utility
Imports ValvoTro
Imports xltnet

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmParameter

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reference fields start as Nothing, so this container stays Nothing until the designer code
    ''' assigns it, and any code that disposes it has to allow for that.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Each control is declared WithEvents so that methods can bind to it with a Handles clause.
    ''' Assigning a different instance to one of these fields moves those handlers from the old
    ''' control to the new one. Renaming a field means renaming it in every Handles clause that
    ''' names it, or the project no longer builds.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' A TabPage appears in a TabControl only after it is added to that control's TabPages
    ''' collection. The pages show in the order of that collection, not the order these fields are
    ''' declared in.
    ''' </summary>
    Friend WithEvents TabPageOptions As System.Windows.Forms.TabPage
    Friend WithEvents TabPageMessages As System.Windows.Forms.TabPage
    Friend WithEvents TabPageAlarmServers As System.Windows.Forms.TabPage
    Friend WithEvents TabPageSerialPort As System.Windows.Forms.TabPage
    Friend WithEvents TabPageSMS As System.Windows.Forms.TabPage
    Friend WithEvents TabPageEmail As System.Windows.Forms.TabPage
    ''' <summary>
    ''' These fields are Friend, so any code in the same assembly can read or replace the controls,
    ''' not only this form.
    ''' </summary>
    Friend WithEvents ButtonRemove As System.Windows.Forms.Button
    ''' <summary>
    ''' The order of these declarations has no effect on layout, tab order or z-order. Those come
    ''' from the properties and Controls collections that are set when the form is built.
    ''' </summary>
    Friend WithEvents ButtonAdd As System.Windows.Forms.Button
    Friend WithEvents LabelClusters As System.Windows.Forms.Label
    ''' <summary>
    ''' A ListView's SelectedItems collection is empty, not Nothing, when no row is selected. Code
    ''' that reads SelectedItems(0) without first checking Count throws an
    ''' ArgumentOutOfRangeException when the selection is empty.
    ''' </summary>
    Friend WithEvents ListViewClusters As System.Windows.Forms.ListView
    Friend WithEvents ButtonEdit As System.Windows.Forms.Button
    Friend WithEvents GroupBoxEmail As System.Windows.Forms.GroupBox
    Friend WithEvents LabelSenderName As System.Windows.Forms.Label
    ''' <summary>
    ''' Text returns an empty String, not Nothing, once the box exists and the user has typed
    ''' nothing, so an unfilled user name reaches callers as "".
    ''' </summary>
    Friend WithEvents Text_AuthUser As System.Windows.Forms.TextBox
    Friend WithEvents LabelMailUser As System.Windows.Forms.Label
    ''' <summary>
    ''' Text is a String, so any numeric use of this size has to parse it. Integer.TryParse on "" or
    ''' "12a" returns False and yields 0, while CInt("12a") throws an InvalidCastException.
    ''' </summary>
    Friend WithEvents TextMaxDim As System.Windows.Forms.TextBox
    Friend WithEvents LabelMaxAttach As System.Windows.Forms.Label
    Friend WithEvents ButtonBrowseAttach As System.Windows.Forms.Button
    ''' <summary>
    ''' A path typed or pasted here is only a string. A TextBox does not check that the file exists,
    ''' so code that opens it has to handle a missing or moved file.
    ''' </summary>
    Friend WithEvents TextAttach As System.Windows.Forms.TextBox
    Friend WithEvents LabelAttach As System.Windows.Forms.Label
    Friend WithEvents TextOptional2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelEndFiled As System.Windows.Forms.Label
    Friend WithEvents TextOptional1 As System.Windows.Forms.TextBox
    Friend WithEvents LabelTopField As System.Windows.Forms.Label
    Friend WithEvents TextObject As System.Windows.Forms.TextBox
    Friend WithEvents LabelSenderMail As System.Windows.Forms.Label
    Friend WithEvents TextMittente As System.Windows.Forms.TextBox
    Friend WithEvents LabelObject As System.Windows.Forms.Label
    Friend WithEvents TextNomeMittente As System.Windows.Forms.TextBox
    Friend WithEvents TextServer As System.Windows.Forms.TextBox
    Friend WithEvents LabelSMTP As System.Windows.Forms.Label
    ''' <summary>
    ''' If ThreeState is on and CheckState is Indeterminate, Checked still returns True. Code that
    ''' needs to tell the three states apart must read CheckState instead.
    ''' </summary>
    Friend WithEvents CheckEmailEnable As System.Windows.Forms.CheckBox
    Friend WithEvents Check_AuthRich As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A TextBox masks its characters only when PasswordChar or UseSystemPasswordChar is set, and
    ''' Text hands back the unmasked string either way.
    ''' </summary>
    Friend WithEvents Text_AuthPassw As System.Windows.Forms.TextBox
    Friend WithEvents LabelMailPassword As System.Windows.Forms.Label
    ''' <summary>
    ''' When a GroupBox has Enabled set to False, each control inside it also reports Enabled as
    ''' False, even if its own Enabled property was last set to True.
    ''' </summary>
    Friend WithEvents GroupBoxSMS As System.Windows.Forms.GroupBox
    Friend WithEvents LabelTimeout As System.Windows.Forms.Label
    Friend WithEvents LabelPin As System.Windows.Forms.Label
    Friend WithEvents CheckSmsEnable As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A timeout kept as text has to be parsed before use. An empty box gives "", which
    ''' Integer.TryParse turns into 0, and a 0 timeout may not mean what a caller expects.
    ''' </summary>
    Friend WithEvents TextTimeout As System.Windows.Forms.TextBox
    Friend WithEvents CheckNome As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAck As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Kept as text, a PIN such as "0123" keeps its leading zero. Converting it with CInt would
    ''' turn it into 123.
    ''' </summary>
    Friend WithEvents TextPin As System.Windows.Forms.TextBox
    ''' <summary>
    ''' With nothing chosen, SelectedIndex is -1 and SelectedItem is Nothing. If DropDownStyle
    ''' allows typing, Text can hold a value that is not one of the Items.
    ''' </summary>
    Friend WithEvents ComboBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents LabelHandshaking As System.Windows.Forms.Label
    Friend WithEvents LabelParity As System.Windows.Forms.Label
    Friend WithEvents LabelStopBits As System.Windows.Forms.Label
    Friend WithEvents LabelDatabits As System.Windows.Forms.Label
    Friend WithEvents LabelPortNumber As System.Windows.Forms.Label
    Friend WithEvents LabelBaudRate As System.Windows.Forms.Label
    ''' <summary>
    ''' Checked is a Boolean, so this box gives only on or off for its serial-line setting. The
    ''' ThreeState case described for the e-mail checkbox applies here as well.
    ''' </summary>
    Friend WithEvents CheckRTSEnable As System.Windows.Forms.CheckBox
    Friend WithEvents ComboHandShaking As System.Windows.Forms.ComboBox
    Friend WithEvents ComboParity As System.Windows.Forms.ComboBox
    Friend WithEvents ComboStopBits As System.Windows.Forms.ComboBox
    Friend WithEvents ComboDataBits As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxFilters As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxDetails As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' CheckBoDettagli0 through CheckBoDettagli9 are ten separate fields, not an array. Code that
    ''' treats them as a set has to name each one or build its own list, and adding an eleventh
    ''' means updating every such place.
    ''' </summary>
    Friend WithEvents CheckBoDettagli5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoDettagli4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoDettagli3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoDettagli1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoDettagli2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoDettagli0 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxAlarms As System.Windows.Forms.GroupBox
    Friend WithEvents CheckNotifyAck As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A TextBox holds a single line unless Multiline is set. Any list entered here is one string
    ''' that its readers have to split themselves.
    ''' </summary>
    Friend WithEvents TextSceltaName As System.Windows.Forms.TextBox
    Friend WithEvents CheckName As System.Windows.Forms.CheckBox
    Friend WithEvents TextSceltaTag As System.Windows.Forms.TextBox
    Friend WithEvents CheckTag As System.Windows.Forms.CheckBox
    Friend WithEvents TextCategories As System.Windows.Forms.TextBox
    Friend WithEvents CheckCategories As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxProgram As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxVariables As System.Windows.Forms.GroupBox
    Friend WithEvents TextTagError As System.Windows.Forms.TextBox
    Friend WithEvents CheckVerbose As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' With the default Option Compare Binary, comparing this box's Text with TextPassword.Text
    ''' using = is case-sensitive, so "Abc" and "abc" count as different.
    ''' </summary>
    Friend WithEvents TextPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents TextPassword As System.Windows.Forms.TextBox
    Friend WithEvents CheckPassword As System.Windows.Forms.CheckBox
    Friend WithEvents TextTagSignal As System.Windows.Forms.TextBox
    ''' <summary>
    ''' SelectedItem is typed Object, so the chosen language has to be cast or converted before it
    ''' can be used as a specific type.
    ''' </summary>
    Friend WithEvents ComboLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxRedundancy As System.Windows.Forms.GroupBox
    Friend WithEvents CheckSendOnlyFromActive As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEnableSwitchBack As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEnableRedundancy As System.Windows.Forms.CheckBox
    Friend WithEvents LabelHours As System.Windows.Forms.Label
    Friend WithEvents GroupBoxSerial As System.Windows.Forms.GroupBox
    Friend WithEvents LabelOnlyNames As System.Windows.Forms.Label
    Friend WithEvents LabelAllNames As System.Windows.Forms.Label
    Friend WithEvents LabelOnlyTags As System.Windows.Forms.Label
    Friend WithEvents LabelAllTags As System.Windows.Forms.Label
    Friend WithEvents LabelOnlyCategories As System.Windows.Forms.Label
    Friend WithEvents LabelAllcategories As System.Windows.Forms.Label
    Friend WithEvents LabelConfirmPassword As System.Windows.Forms.Label
    Friend WithEvents LabelEnterPassword As System.Windows.Forms.Label
    Friend WithEvents LabelTagSignal As System.Windows.Forms.Label
    Friend WithEvents LabelTagError As System.Windows.Forms.Label
    Friend WithEvents LabelLanguage As System.Windows.Forms.Label
    Friend WithEvents LabelNome As System.Windows.Forms.Label
    Friend WithEvents LabelAck As System.Windows.Forms.Label
    Friend WithEvents LabelSmsActive As System.Windows.Forms.Label
    Friend WithEvents CheckBoDettagli7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoDettagli6 As System.Windows.Forms.CheckBox
    Friend WithEvents LabelKB As System.Windows.Forms.Label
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
    ''' <summary>
    ''' IPStandby1 holds the first of the four parts, and IPStandby4 holds the last.
    ''' </summary>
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
    ''' <summary>
    ''' This is the same four-box pattern as the standby address. IPPrimary1 is the first part, and
    ''' each part arrives as unchecked text.
    ''' </summary>
    Friend WithEvents IPPrimary1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckPrimaryLocal As System.Windows.Forms.CheckBox
    Friend WithEvents LabelTimeoutMinutes As System.Windows.Forms.Label
    ''' <summary>
    ''' Like the other numeric boxes, this one gives a String. A blank entry parses to nothing
    ''' usable unless the reading code supplies a default.
    ''' </summary>
    Friend WithEvents TextNotifyTimeout As System.Windows.Forms.TextBox
    Friend WithEvents LabelNotifyTimeout As System.Windows.Forms.Label
    Friend WithEvents LabelPort As System.Windows.Forms.Label
    Friend WithEvents Check_EnableSSL As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A TCP port must be from 0 to 65535. A value such as "70000" parses as an Integer without
    ''' error, yet it is out of range and needs its own check.
    ''' </summary>
    Friend WithEvents TextSmtpPort As System.Windows.Forms.TextBox
    Friend WithEvents LabelMessageTag As System.Windows.Forms.Label
    Friend WithEvents TextTagMessage As System.Windows.Forms.TextBox
    Friend WithEvents LabelEnableVerbose As System.Windows.Forms.Label
    Friend WithEvents LabelPasswordRequired As System.Windows.Forms.Label
    Friend WithEvents LabelCheckEmail As System.Windows.Forms.Label
    Friend WithEvents LabelCheckAutRich As System.Windows.Forms.Label
    Friend WithEvents LabelCheckSSL As System.Windows.Forms.Label
    Friend WithEvents LabelRipeti As System.Windows.Forms.Label
    Friend WithEvents CheckRipeti As System.Windows.Forms.CheckBox
    Friend WithEvents LabelMinutes As System.Windows.Forms.Label
    Friend WithEvents TextTimeRepeat As System.Windows.Forms.TextBox
    Friend WithEvents LabelRepeatPeriod As System.Windows.Forms.Label
    Friend WithEvents LabelLogDays As System.Windows.Forms.Label
    Friend WithEvents LabelMessageHistory As System.Windows.Forms.Label
    ''' <summary>
    ''' A number of days typed here arrives as text, so a negative or non-numeric entry is only
    ''' caught if the reading code checks for it.
    ''' </summary>
    Friend WithEvents TextLogHistory As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelRTSEnable As System.Windows.Forms.Label
    ''' <summary>
    ''' Controls placed on a TabPage are still created and still hold their values while another
    ''' page is showing, so their fields can be read whichever tab is selected.
    ''' </summary>
    Friend WithEvents TabPageTest As System.Windows.Forms.TabPage
    Friend WithEvents btnEmailTest As System.Windows.Forms.Button
    Friend WithEvents LabelTestSMS As System.Windows.Forms.Label
    Friend WithEvents btnSMSTest As System.Windows.Forms.Button
    Friend WithEvents GroupBoxTest As System.Windows.Forms.GroupBox
    Friend WithEvents ComboPort As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' ImageList images are indexed from 0, and an ImageIndex of -1 on a control that uses this
    ''' list means no image.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents LabelOnlyAreas As System.Windows.Forms.Label
    Friend WithEvents LabelAllAreas As System.Windows.Forms.Label
    Friend WithEvents TextSceltaArea As System.Windows.Forms.TextBox
    Friend WithEvents CheckArea As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextTagSMSWatchDog As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxModemRedundancy As System.Windows.Forms.GroupBox
    Friend WithEvents TextModemRedundancyIP As System.Windows.Forms.TextBox
    Friend WithEvents CheckModemRedundancy As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' This port is held as text too. The 0 to 65535 range check noted for the SMTP port applies
    ''' here as well.
    ''' </summary>
    Friend WithEvents TextModemRedundancyPort As System.Windows.Forms.TextBox
    Friend WithEvents LabelStopAckCitect As System.Windows.Forms.Label
    Friend WithEvents CheckStopAckCitect As System.Windows.Forms.CheckBox
    Friend WithEvents LabelHierm As System.Windows.Forms.Label
    ''' <summary>
    ''' A time entered here is plain text. Code that reads it has to parse it and handle an empty
    ''' value.
    ''' </summary>
    Friend WithEvents TextNextLevelTime As System.Windows.Forms.TextBox
    Friend WithEvents LabelHierMinutes As System.Windows.Forms.Label
    Friend WithEvents LabelHier As System.Windows.Forms.Label
    Friend WithEvents CheckHierarchy As System.Windows.Forms.CheckBox
    Friend WithEvents LabelSplit As System.Windows.Forms.Label
    Friend WithEvents CheckHierarchyTimeSplit As System.Windows.Forms.CheckBox
    Friend WithEvents LabelOR As System.Windows.Forms.Label
    Friend WithEvents gbFileMgmt As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A ListBox reports SelectedIndex as -1 and SelectedItem as Nothing when no entry is chosen.
    ''' Code acting on the selected file has to test for that first.
    ''' </summary>
    Friend WithEvents LBConfigFiles As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents LBOtherFiles As System.Windows.Forms.ListBox
    ''' <summary>
    ''' A Button raises Click both for a mouse press and for keyboard activation while it has focus,
    ''' so its handler runs whichever way the button is triggered.
    ''' </summary>
    Friend WithEvents cbDelAllOthers As System.Windows.Forms.Button
    Friend WithEvents cbDelOtherFile As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LBLogFiles As System.Windows.Forms.ListBox
    Friend WithEvents cbDelAllLogs As System.Windows.Forms.Button
    Friend WithEvents cbDelLogFile As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents LBHistFiles As System.Windows.Forms.ListBox
    Friend WithEvents LabelTextEncoding As System.Windows.Forms.Label
    ''' <summary>
    ''' SelectedItem here is an Object as well. Whatever text encoding is chosen has to be turned
    ''' into the type its user needs, and a SelectedIndex of -1 still has to be handled.
    ''' </summary>
    Friend WithEvents cbxEncoding As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoDettagli8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckNotifyOff As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPaging As System.Windows.Forms.CheckBox
    Friend WithEvents LabelUsePaging As System.Windows.Forms.Label
    Friend WithEvents LabelUsePagingWarning As System.Windows.Forms.Label
    ''' <summary>
    ''' Inside this class, the bare name OpenFileDialog refers to this field. Creating another
    ''' dialog needs the fully qualified type name, as used in this declaration.
    ''' </summary>
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LabelDTREnable As System.Windows.Forms.Label
    Friend WithEvents CheckDTREnable As System.Windows.Forms.CheckBox
    Friend WithEvents LabelDelayMinutes As System.Windows.Forms.Label
    ''' <summary>
    ''' A delay typed here is plain text. A blank or non-numeric value gives no usable number unless
    ''' the reading code supplies one.
    ''' </summary>
    Friend WithEvents TextNotifyDelay As System.Windows.Forms.TextBox
    Friend WithEvents LabelNotifyDelay As System.Windows.Forms.Label
    Friend WithEvents cbIgnoreOldAlarms As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' ToolStripButton is a component, not a Control. These buttons live in ToolStrip1.Items, not
    ''' in the form's Controls collection, so code that walks Controls does not reach them.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Being WithEvents lets a method bind to this button's Click with Handles tsbModify.Click, in
    ''' the same way as the other controls.
    ''' </summary>
    Friend WithEvents tsbModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbApply As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDiscard As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents CheckBoDettagli9 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCheckNotifyAckedAlarms As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' This field is Private and lacks WithEvents, so no Handles clause can bind to it, and only
    ''' code in this class can assign it.
    ''' </summary>
    Private pageChanged As PageModified
    ''' <summary>
    ''' This is a plain Public field, not a property, so any caller can write it directly and no
    ''' code runs when its value changes.
    ''' </summary>
    Public modifyMode As Boolean
    ''' <summary>
    ''' These three fields start as Nothing, so each must be assigned before an item is read from it
    ''' or added to it.
    ''' </summary>
    Private clusterNames As Collection
    ''' <summary>
    ''' These collections are separate from the controls that show data. Adding an item to one of
    ''' them does not by itself update any list on the form.
    ''' </summary>
    Private serialPorts As Collection
    Private serverNames As Collection
    ''' <summary>
    ''' An Integer field starts at 0 until it is assigned.
    ''' </summary>
    Private maxPage As Integer

End Class
