' Holds the application's settings in one shared instance that is created on first use.
' LeggiFileIni first moves Data.DB, SMSCVS.INI and log files into the SMSCVS folder under the
' user's application data, but only when that folder does not exist yet. It then reads each
' section of SMSCVS.INI there into the fields, builds the OLE DB connection string for Data.DB,
' and decrypts two passwords kept in that database's Password table. Callers then read or change
' values through the properties, and ScriviFileIni writes most of them back to the same INI file.
' GetGsmSerialPort turns the COM fields into a configured COMPort, so its values come from the
' file only after LeggiFileIni has run.
Imports System.IO
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.IO.Ports
' ----------------------------------------------------------------------------------------------------------------------------
' Singleton.
''' <summary>
''' Single shared settings holder. LeggiFileIni fills the fields from the INI file and the password
''' table, and ScriviFileIni writes most of them back. The public debug flags are set only by
''' LeggiFileIni within this class.
''' </summary>
Public Class IniConfig
    ' Constants
    Public Const cintMaxDemoMessages As Integer = 5

    Private strIniFileLocation As String

    ' Config file INI content
    Public m_bDebug As Boolean
    Public m_bTimeDebug As Boolean  ' Enables/disables time debug.
    Public m_bDebugComm As Boolean
    Public m_bDebugMemoryAlarm As Boolean
    Public m_bDebugParsingDateTime As Boolean
    Public m_bDebugScheduler As Boolean
    Public m_bDebugCitect As Boolean
    ''' <summary>
    ''' True only when General/CPDebug reads the text yes. The raw text is kept in
    ''' m_strCPInternalDebug, unlike the other public debug flags, which LeggiFileIni sets from keys
    ''' holding 1 or 0.
    ''' </summary>
    Public m_bDebugCP As Boolean
    ''' <summary>
    ''' Read-only from outside. LeggiFileIni sets these two from General/SleepBlockSize (default
    ''' 300) and General/SleepTime (default 10), and ScriviFileIni writes both back.
    ''' </summary>
    Private m_iSleepBlockSize As Integer
    Private m_iSleepTime As Integer
    ''' <summary>
    ''' Comes from General/EnableFilesManagement (default 0). It is read-only from outside, and
    ''' ScriviFileIni does not write it back.
    ''' </summary>
    Private m_iEnaFileMgmt As Integer
    ''' <summary>
    ''' Folder that holds Data.DB. LeggiFileIni points it at the SMSCVS folder under application
    ''' data, and both DataSource and the connection string are built from it.
    ''' </summary>
    Private m_strDatasourcePath As String
    ''' <summary>
    ''' Not read from the INI. Only SetDemoMode sets it, and nothing in this class clears it again.
    ''' </summary>
    Private m_bDemoVersion As Boolean
    Private m_Flag As String
    ''' <summary>
    ''' Jet OLE DB connection string over DataSource. LeggiFileIni builds it once, and
    ''' ReadParamPasswords opens every connection with it.
    ''' </summary>
    Private m_ConnectionRubrica As String

    ' -- comport config --
    Private m_iComPortNumber As Integer
    ''' <summary>
    ''' Stored as Long, while the ComPortBaudRate property reads and writes it as Integer, so values
    ''' passing through the property are limited to the Integer range.
    ''' </summary>
    Private m_ComPortBaudRate As Long
    Private m_iComPortDataBits As Integer
    Private m_iComPortStopBits As Integer
    Private m_iComPortHandshaking As Integer
    Private m_iComPortRSTEnable As Integer
    Private m_iComPortDTREnable As Integer
    ''' <summary>
    ''' Parity is kept as text. GetGsmSerialPort parses it as an integer, and ComPortSettings uses
    ''' only its first character.
    ''' </summary>
    Private m_ComPortParity As String
    ''' <summary>
    ''' Derived, not read: LeggiFileIni joins baud rate, first parity character, data bits and stop
    ''' bits with commas. When every COM key falls back to its default, the result is 9600,0,8,1.
    ''' </summary>
    Private m_ComPortSettings As String
    ' -- comport config --

    Private m_strNomeErrorTag As String
    Private m_strNomeSignalLevelTag As String
    ''' <summary>
    ''' Detail numbers separated by DetailsListDelimiter. When the VBASE key is missing,
    ''' LeggiFileIni stores *.*.* instead.
    ''' </summary>
    Private m_strDetailsList As String
    ''' <summary>
    ''' Separates the detail numbers in DetailsList (the settings screen writes it, and its readers
    ''' split it).
    ''' </summary>
    Public Const DetailsListDelimiter As String = ","
    ''' <summary>
    ''' Read from VBASE/NotifyAck (default 0). NotifyOff uses the value just read here as its own
    ''' default, so NotifyAck must be read first.
    ''' </summary>
    Private m_iNotifyAck As Integer
    Private m_iNotifyOff As Integer
    Private m_strNomeMessageTag As String
    Private m_strNomeSMSWatchDogTag As String

    ' -- config INI file params --> VBASE
    Private m_iNotifyTimeout As Integer
    Private m_iNotifyDelay As Integer
    Private m_iNoAlarmsBeforeSMSStart As Integer
    Private m_iNotifiyAckedAlarms As Integer

    ''' <summary>
    ''' The raw list texts sit beside the integer keys AlarmCategories and AlarmAreas, which both
    ''' default to 1 when missing from VBASE.
    ''' </summary>
    Private m_strCategoriesList As String
    Private m_strAreasList As String

    Private m_strAlarmNameFilterString As String
    Private m_strAlarmTagFilterString As String

    Private m_iAlarmCategories As Integer
    Private m_iAlarmNameFilter As Integer
    Private m_iAlarmTagFilter As Integer
    Private m_iAlarmAreas As Integer
    Private m_iAlarmPaging As Integer

    Private m_strNomePG As String

    ''' <summary>
    ''' Read from and written to General/PINCODE as plain INI text.
    ''' </summary>
    Private m_strPINCODE As String

    ''' <summary>
    ''' Read from and written to General/Debugg (default 0), but no property exposes it.
    ''' </summary>
    Private m_iDebugg As Integer

    ''' <summary>
    ''' Integer field behind the String TextLength property. It defaults to 160 when
    ''' General/TextLength is missing.
    ''' </summary>
    Private m_TextLength As Integer

    Private m_iAbilitaSms As Integer

    Private m_iRepeatSend As Integer
    Private m_iStopSendCitectAck As Integer

    Private m_iScanTime As Integer

    ' -- config INI file params <-- VBASE

    ' -- config INI file params --> GENERALE
    Private m_strFilePathDataSource As String
    Private m_strFilePathAttach As String
    Private m_iFileMaxDim As Integer
    Private m_iEnableSSL As Integer
    Private m_iServerPort As Integer
    Private m_iEncoding As Integer
    Private m_iVerbose As Integer
    Private m_iHideAppl As Integer
    ''' <summary>
    ''' Read from General/LogMemoryDays, defaulting to 30, and saved back by ScriviFileIni.
    ''' </summary>
    Private m_iLogMemoryDays As Integer

    ' -- ini file password params --
    Private m_iEnablePassword As Integer
    ''' <summary>
    ''' Not in the INI. LeggiFileIni fills it by decrypting the bytes of the Password table row
    ''' whose tipo is pwd_param, and leaves it unchanged if no bytes come back.
    ''' </summary>
    Private m_strPwdParam As String
    ' -- ini file password params --

    Private m_iOpenScheduler As Integer
    Private m_iHideMessage As Integer

    ''' <summary>
    ''' Defaults to ITALIANO when General/Language is missing.
    ''' </summary>
    Private m_strLanguage As String
    ' -- config INI file params <-- GENERALE

    ' -- config INI file params --> EMAIL
    Private m_strServerMail As String
    Private m_strAddressMittente As String
    Private m_strNameMittente As String
    Private m_strAuthUser As String
    ' -- ini file password params --
    Private m_strAuthPassword As String
    ' -- ini file password params --

    Private m_strObjectMail As String

    Private m_strComment1 As String
    Private m_strComment2 As String

    Private m_iEmail As Integer
    Private m_iAut_Rich As Integer

    Private m_iSempreRep As Integer
    Private m_iSmtpTimeout As Integer

    ' -- config INI file params <-- EMAIL

    ' -- config INI file params --> LOG
    Private m_strPathMessageLog As String
    ''' <summary>
    ''' Both log paths are set to the SMSCVS application data folder by LeggiFileIni. ScriviFileIni
    ''' does not save either of them.
    ''' </summary>
    Private m_strPathLog As String
    ''' <summary>
    ''' Read from General/GiorniFileLog, with a default of 60.
    ''' </summary>
    Private m_iGiorniFileLog As Integer
    ' -- config INI file params <-- LOG

    Private m_iRepeatTime As Integer

    Private m_iUseHierarchy As Integer
    Private m_iHierarchyTimeSplit As Integer
    Private m_iHierarchyInterval As Integer

    ' -- redundancy --
    Private m_iModemRedundancyEnabled As Integer
    Private m_strModemRedundancyIP As String
    ''' <summary>
    ''' Integer field behind the String ModemRedundancyPort property. It defaults to 5002 when
    ''' General/ModemRedundancyPort is missing.
    ''' </summary>
    Private m_strModemRedundancyPort As Integer
    ' -- redundancy --

    Private m_iAckParameter As Integer
    Private m_iInsertName As Integer
    ''' <summary>
    ''' Read from DlgParameters/OreTimeout (default 48), and it seeds the default of MinutiTimeout
    ''' as hours times 60. Only MinutiTimeout is written back.
    ''' </summary>
    Private m_iOreTimeout As Integer
    Private m_iMinutiTimeout As Integer
    ''' <summary>
    ''' Raw text of General/CPDebug. m_bDebugCP is derived from it by an exact comparison with yes.
    ''' </summary>
    Private m_strCPInternalDebug As String

    ' ----------------------------------------------------------------------------------------------------------------------------
    ' Singleton stuffs
    Private Shared m_Instance As IniConfig

    ' Constructor
    Private Sub New()
        ' Only Encoding is set here. Every other field keeps its type default until LeggiFileIni
        ' runs, so reading a property earlier gives Nothing, 0 or False.
        m_iEncoding = 0
    End Sub

    ''' <summary>
    ''' Creates the object on the first access and returns that same object on every later one.
    ''' LeggiFileIni has to be called on it before the fields hold file values.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As IniConfig
        Get
            If (m_Instance Is Nothing) Then
                m_Instance = New IniConfig
            End If
            Return m_Instance
        End Get
    End Property
    ' ----------------------------------------------------------------------------------------------------------------------------

    Public ReadOnly Property DataSource() As String
        Get
            ' Appends \Data.DB to the folder, so a folder ending in \SMSCVS gives
            ' ...\SMSCVS\Data.DB. While the folder is Nothing, VB's & treats it as empty and the
            ' result is just \Data.DB.
            Return m_strDatasourcePath & "\Data.DB"
        End Get
    End Property


    ''' <summary>
    ''' Changing the folder here changes DataSource at once, but not ConnectionRubrica. LeggiFileIni
    ''' built that string once from the value the folder had then.
    ''' </summary>
    Public Property DataSourcePath() As String
        Get
            Return m_strDatasourcePath
        End Get
        Set(value As String)
            m_strDatasourcePath = value
        End Set
    End Property

    Public Property Flag() As String
        Get
            Return m_Flag
        End Get
        Set(value As String)
            m_Flag = value
        End Set
    End Property

    ''' <summary>
    ''' A string set here replaces the one LeggiFileIni built. ReadParamPasswords connects with
    ''' whichever string is current, until the next LeggiFileIni rebuilds it.
    ''' </summary>
    Public Property ConnectionRubrica() As String
        Get
            Return m_ConnectionRubrica
        End Get
        Set(value As String)
            m_ConnectionRubrica = value
        End Set
    End Property


    Public Property GiorniFileLog() As Integer
        Get
            Return m_iGiorniFileLog
        End Get
        Set(value As Integer)
            m_iGiorniFileLog = value
        End Set
    End Property


    Public Property CitectScanTime() As Integer
        Get
            Return m_iScanTime
        End Get
        Set(value As Integer)
            m_iScanTime = value
        End Set
    End Property

    Public Property CPInternalDebug() As String
        Get
            Return m_strCPInternalDebug
        End Get
        Set(value As String)
            m_strCPInternalDebug = value
        End Set
    End Property

    '///////////////////////////////////////////////////////////////////////

    Public ReadOnly Property DemoVersion() As Boolean
        Get
            Return m_bDemoVersion
        End Get
    End Property

    '// i parametri della porta comm
    '// che sono inseriti sul file INI

    Public Property ComPortNumber() As Integer
        Get
            Return m_iComPortNumber
        End Get
        Set(value As Integer)
            m_iComPortNumber = value
        End Set
    End Property

    Public Property ComPortBaudRate() As Integer
        Get
            Return m_ComPortBaudRate
        End Get
        Set(value As Integer)
            m_ComPortBaudRate = value
        End Set
    End Property

    Public Property ComPortDataBits() As Integer
        Get
            Return m_iComPortDataBits
        End Get
        Set(value As Integer)
            m_iComPortDataBits = value
        End Set
    End Property

    Public Property ComPortStopBits() As Integer
        Get
            Return m_iComPortStopBits
        End Get
        Set(value As Integer)
            m_iComPortStopBits = value
        End Set
    End Property

    Public Property ComPortHandshaking() As Integer
        Get
            Return m_iComPortHandshaking
        End Get
        Set(value As Integer)
            m_iComPortHandshaking = value
        End Set
    End Property

    Public Property ComPortRSTEnable() As Integer
        Get
            Return m_iComPortRSTEnable
        End Get
        Set(value As Integer)
            m_iComPortRSTEnable = value
        End Set
    End Property

    Public Property ComPortDTREnable() As Integer
        Get
            Return m_iComPortDTREnable
        End Get
        Set(value As Integer)
            m_iComPortDTREnable = value
        End Set
    End Property

    Public Property ComPortParity() As String
        Get
            Return m_ComPortParity
        End Get
        Set(value As String)
            m_ComPortParity = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this does not change the separate COM fields. The next LeggiFileIni rebuilds it from
    ''' them, and ScriviFileIni does not save it.
    ''' </summary>
    Public Property ComPortSettings() As String
        Get
            Return m_ComPortSettings
        End Get
        Set(value As String)
            m_ComPortSettings = value
        End Set
    End Property

    '// fine sezione comport

    Public Property ServerMail() As String
        Get
            Return m_strServerMail
        End Get
        Set(value As String)
            m_strServerMail = value
        End Set
    End Property

    Public Property AddressMittente() As String
        Get
            Return m_strAddressMittente
        End Get
        Set(value As String)
            m_strAddressMittente = value
        End Set
    End Property

    Public Property NameMittente() As String
        Get
            Return m_strNameMittente
        End Get
        Set(value As String)
            m_strNameMittente = value
        End Set
    End Property

    Public Property AuthUser() As String
        Get
            Return m_strAuthUser
        End Get
        Set(value As String)
            m_strAuthUser = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the text decrypted from the Password table row whose tipo is AuthPassword.
    ''' ScriviFileIni does not save it to the INI.
    ''' </summary>
    Public Property AuthPassword() As String
        Get
            Return m_strAuthPassword
        End Get
        Set(value As String)
            m_strAuthPassword = value
        End Set
    End Property

    Public Property ObjectMail() As String
        Get
            Return m_strObjectMail
        End Get
        Set(value As String)
            m_strObjectMail = value
        End Set
    End Property

    Public Property Comment1() As String
        Get
            Return m_strComment1
        End Get
        Set(value As String)
            m_strComment1 = value
        End Set
    End Property

    Public Property Comment2() As String
        Get
            Return m_strComment2
        End Get
        Set(value As String)
            m_strComment2 = value
        End Set
    End Property

    Public Property Email() As Integer
        Get
            Return m_iEmail
        End Get
        Set(value As Integer)
            m_iEmail = value
        End Set
    End Property

    Public Property Aut_Rich() As Integer
        Get
            Return m_iAut_Rich
        End Get
        Set(value As Integer)
            m_iAut_Rich = value
        End Set
    End Property

    Public Property SempreRep() As Integer
        Get
            Return m_iSempreRep
        End Get
        Set(value As Integer)
            m_iSempreRep = value
        End Set
    End Property

    Public Property SmtpTimeout() As Integer
        Get
            Return m_iSmtpTimeout
        End Get
        Set(value As Integer)
            m_iSmtpTimeout = value
        End Set
    End Property

    Public Property FilePathAttach() As String
        Get
            Return m_strFilePathAttach
        End Get
        Set(value As String)
            m_strFilePathAttach = value
        End Set
    End Property

    Public Property FilePathDataSource() As String
        Get
            Return m_strFilePathDataSource
        End Get
        Set(value As String)
            m_strFilePathDataSource = value
        End Set
    End Property

    Public Property FileMaxDim() As Integer
        Get
            Return m_iFileMaxDim
        End Get
        Set(value As Integer)
            m_iFileMaxDim = value
        End Set
    End Property

    Public Property EnableSSL() As Integer
        Get
            Return m_iEnableSSL
        End Get
        Set(value As Integer)
            m_iEnableSSL = value
        End Set
    End Property

    Public Property ServerPort() As Integer
        Get
            Return m_iServerPort
        End Get
        Set(value As Integer)
            m_iServerPort = value
        End Set
    End Property

    Public Property Encoding() As Integer
        Get
            Return m_iEncoding
        End Get
        Set(value As Integer)
            m_iEncoding = value
        End Set
    End Property

    Public Property Verbose() As Integer
        Get
            Return m_iVerbose
        End Get
        Set(value As Integer)
            m_iVerbose = value
        End Set
    End Property

    Public Property HideAppl() As Integer
        Get
            Return m_iHideAppl
        End Get
        Set(value As Integer)
            m_iHideAppl = value
        End Set
    End Property

    Public Property LogMemoryDays() As Integer
        Get
            Return m_iLogMemoryDays
        End Get
        Set(value As Integer)
            m_iLogMemoryDays = value
        End Set
    End Property

    Public Property EnablePassword() As Integer
        Get
            Return m_iEnablePassword
        End Get
        Set(value As Integer)
            m_iEnablePassword = value
        End Set
    End Property

    ''' <summary>
    ''' Filled from the pwd_param row of the Password table, not from the INI. ScriviFileIni saves
    ''' only EnablePassword, never this text.
    ''' </summary>
    Public Property PwdParam() As String
        Get
            Return m_strPwdParam
        End Get
        Set(value As String)
            m_strPwdParam = value
        End Set
    End Property

    Public Property OpenScheduler() As Integer
        Get
            Return m_iOpenScheduler
        End Get
        Set(value As Integer)
            m_iOpenScheduler = value
        End Set
    End Property

    Public Property HideMessage() As Integer
        Get
            Return m_iHideMessage
        End Get
        Set(value As Integer)
            m_iHideMessage = value
        End Set
    End Property

    Public Property Language() As String
        Get
            Return m_strLanguage
        End Get
        Set(value As String)
            m_strLanguage = value
        End Set
    End Property

    Public Property PathMessageLog() As String
        Get
            Return m_strPathMessageLog
        End Get
        Set(value As String)
            m_strPathMessageLog = value
        End Set
    End Property

    Public Property PathLog() As String
        Get
            Return m_strPathLog
        End Get
        Set(value As String)
            m_strPathLog = value
        End Set
    End Property

    Public ReadOnly Property SleepBlockSize() As Integer
        Get
            Return m_iSleepBlockSize
        End Get
    End Property

    Public ReadOnly Property SleepTime() As Integer
        Get
            Return m_iSleepTime
        End Get
    End Property

    Public ReadOnly Property EnaFileMgmt() As Integer
        Get
            Return m_iEnaFileMgmt
        End Get
    End Property

    '//i nomi dei tag da leggere
    '//mancano quelli degli accessi

    Public Property NomeErrorTag() As String
        Get
            Return m_strNomeErrorTag
        End Get
        Set(value As String)
            m_strNomeErrorTag = value
        End Set
    End Property

    Public Property NomeSignalLevelTag() As String
        Get
            Return m_strNomeSignalLevelTag
        End Get
        Set(value As String)
            m_strNomeSignalLevelTag = value
        End Set
    End Property

    Public Property DetailsList() As String
        Get
            Return m_strDetailsList
        End Get
        Set(value As String)
            m_strDetailsList = value
        End Set
    End Property

    Public Property NotifyAck() As Integer
        Get
            Return m_iNotifyAck
        End Get
        Set(value As Integer)
            m_iNotifyAck = value
        End Set
    End Property

    Public Property NotifyOff() As Integer
        Get
            Return m_iNotifyOff
        End Get
        Set(value As Integer)
            m_iNotifyOff = value
        End Set
    End Property

    Public Property NomeMessageTag() As String
        Get
            Return m_strNomeMessageTag
        End Get
        Set(value As String)
            m_strNomeMessageTag = value
        End Set
    End Property

    Public Property NomeSMSWatchDogTag() As String
        Get
            Return m_strNomeSMSWatchDogTag
        End Get
        Set(value As String)
            m_strNomeSMSWatchDogTag = value
        End Set
    End Property

    ' -- config INI file params --> VBASE

    Public Property NotifyTimeout() As Integer
        Get
            Return m_iNotifyTimeout
        End Get
        Set(value As Integer)
            m_iNotifyTimeout = value
        End Set
    End Property

    Public Property NotifyDelay() As Integer
        Get
            Return m_iNotifyDelay
        End Get
        Set(value As Integer)
            m_iNotifyDelay = value
        End Set
    End Property

    Public Property NoAlarmsBeforeSMSStart() As Integer
        Get
            Return m_iNoAlarmsBeforeSMSStart
        End Get
        Set(value As Integer)
            m_iNoAlarmsBeforeSMSStart = value
        End Set
    End Property

    Public Property NotifiyAckedAlarms() As Integer
        Get
            Return m_iNotifiyAckedAlarms
        End Get
        Set(value As Integer)
            m_iNotifiyAckedAlarms = value
        End Set
    End Property

    Public Property CategoriesList() As String
        Get
            Return m_strCategoriesList
        End Get
        Set(value As String)
            m_strCategoriesList = value
        End Set
    End Property

    Public Property AreasList() As String
        Get
            Return m_strAreasList
        End Get
        Set(value As String)
            m_strAreasList = value
        End Set
    End Property

    Public Property AlarmNameFilterString() As String
        Get
            Return m_strAlarmNameFilterString
        End Get
        Set(value As String)
            m_strAlarmNameFilterString = value
        End Set
    End Property

    Public Property AlarmTagFilterString() As String
        Get
            Return m_strAlarmTagFilterString
        End Get
        Set(value As String)
            m_strAlarmTagFilterString = value
        End Set
    End Property

    Public Property AlarmCategories() As Integer
        Get
            Return m_iAlarmCategories
        End Get
        Set(value As Integer)
            m_iAlarmCategories = value
        End Set
    End Property

    Public Property AlarmNameFilter() As Integer
        Get
            Return m_iAlarmNameFilter
        End Get
        Set(value As Integer)
            m_iAlarmNameFilter = value
        End Set
    End Property

    Public Property AlarmTagFilter() As Integer
        Get
            Return m_iAlarmTagFilter
        End Get
        Set(value As Integer)
            m_iAlarmTagFilter = value
        End Set
    End Property

    Public Property AlarmAreas() As Integer
        Get
            Return m_iAlarmAreas
        End Get
        Set(value As Integer)
            m_iAlarmAreas = value
        End Set
    End Property

    Public Property AlarmPaging() As Integer
        Get
            Return m_iAlarmPaging
        End Get
        Set(value As Integer)
            m_iAlarmPaging = value
        End Set
    End Property

    Public Property NomePG() As String
        Get
            Return m_strNomePG
        End Get
        Set(value As String)
            m_strNomePG = value
        End Set
    End Property

    Public Property PINCODE() As String
        Get
            Return m_strPINCODE
        End Get
        Set(value As String)
            m_strPINCODE = value
        End Set
    End Property

    ''' <summary>
    ''' String property over an Integer field, so the getter returns the number as text, for example
    ''' 160 as "160". A value set here is converted to Integer, and non-numeric text raises
    ''' InvalidCastException.
    ''' </summary>
    Public Property TextLength() As String
        Get
            Return m_TextLength
        End Get
        Set(value As String)
            m_TextLength = value
        End Set
    End Property

    Public Property AbilitaSms() As Integer
        Get
            Return m_iAbilitaSms
        End Get
        Set(value As Integer)
            m_iAbilitaSms = value
        End Set
    End Property

    ' -- config INI file params <-- VBASE

    ' -- config INI file params --> GENERALE

    Public Property RepeatSend() As Integer
        Get
            Return m_iRepeatSend
        End Get
        Set(value As Integer)
            m_iRepeatSend = value
        End Set
    End Property

    Public Property StopSendCitectAck() As Integer
        Get
            Return m_iStopSendCitectAck
        End Get
        Set(value As Integer)
            m_iStopSendCitectAck = value
        End Set
    End Property

    Public Property RepeatTime() As Integer
        Get
            Return m_iRepeatTime
        End Get
        Set(value As Integer)
            m_iRepeatTime = value
        End Set
    End Property

    '// i parametri della gerarchia
    Public Property UseHierarchy() As Integer
        Get
            Return m_iUseHierarchy
        End Get
        Set(value As Integer)
            m_iUseHierarchy = value
        End Set
    End Property

    Public Property HierarchyTimeSplit() As Integer
        Get
            Return m_iHierarchyTimeSplit
        End Get
        Set(value As Integer)
            m_iHierarchyTimeSplit = value
        End Set
    End Property

    Public Property HierarchyInterval() As Integer
        Get
            Return m_iHierarchyInterval
        End Get
        Set(value As Integer)
            m_iHierarchyInterval = value
        End Set
    End Property

    ' -- redundancy --
    Public Property ModemRedundancyEnabled() As Integer
        Get
            Return m_iModemRedundancyEnabled
        End Get
        Set(value As Integer)
            m_iModemRedundancyEnabled = value
        End Set
    End Property

    Public Property ModemRedundancyIP() As String
        Get
            Return m_strModemRedundancyIP
        End Get
        Set(value As String)
            m_strModemRedundancyIP = value
        End Set
    End Property

    ''' <summary>
    ''' Same String-over-Integer conversion as TextLength: the getter turns 5002 into "5002", and
    ''' the setter accepts only numeric text.
    ''' </summary>
    Public Property ModemRedundancyPort() As String
        Get
            Return m_strModemRedundancyPort
        End Get
        Set(value As String)
            m_strModemRedundancyPort = value
        End Set
    End Property
    ' -- redundancy --

    Public Property AckParameter() As Integer
        Get
            Return m_iAckParameter
        End Get
        Set(value As Integer)
            m_iAckParameter = value
        End Set
    End Property

    Public Property InsertName() As Integer
        Get
            Return m_iInsertName
        End Get
        Set(value As Integer)
            m_iInsertName = value
        End Set
    End Property

    ''' <summary>
    ''' ScriviFileIni does not save this value, so a change made here is replaced on the next
    ''' LeggiFileIni by the file value or by 48.
    ''' </summary>
    Public Property OreTimeout() As Integer
        Get
            Return m_iOreTimeout
        End Get
        Set(value As Integer)
            m_iOreTimeout = value
        End Set
    End Property

    Public Property MinutiTimeout() As Integer
        Get
            Return m_iMinutiTimeout
        End Get
        Set(value As Integer)
            m_iMinutiTimeout = value
        End Set
    End Property

    ''' <summary>
    ''' Moves older files into strPathDestinazione, but only on the call that creates that folder;
    ''' once the folder exists, the method does nothing. From strPathRicerca it moves Data.DB and
    ''' SMSCVS.INI when Data.DB is there. From strPathSorgente, when a Data.DB exists there, it
    ''' moves files matching *.log, Log and Option, and leaves that Data.DB where it is.
    ''' </summary>
    Private Sub MoveFileOnNewLocation(strPathDestinazione As String,
                                      strPathSorgente As String,
                                      strPathRicerca As String)
        Dim di As System.IO.DirectoryInfo
        Dim str As String
        Dim arrFile() As System.IO.FileInfo
        Dim fi As System.IO.FileInfo
        ' Eleven slots of patterns. Each loop stops at the first empty slot, and an unfilled slot
        ' is Nothing, which equals String.Empty in a VB string comparison.
        Dim arrEstensioni(10) As String

        ' The folder is created before anything moves. If a move fails partway, the folder still
        ' exists, so later calls skip the whole block and the move is not tried again.
        If System.IO.Directory.Exists(strPathDestinazione) = False Then
            System.IO.Directory.CreateDirectory(strPathDestinazione)

            '// se è presente il file nella vecchia dir allora lo sposto nella dir applicativo
            Try
                ' The search folder is moved only if it holds Data.DB. Then the database and the
                ' settings file go across, and no other file of that folder.
                If System.IO.File.Exists(strPathRicerca + "\Data.DB") = True Then
                    arrEstensioni(0) = "Data.DB"
                    arrEstensioni(1) = "SMSCVS.INI"
                    di = New System.IO.DirectoryInfo(strPathRicerca)
                    For Each str In arrEstensioni
                        ' In this first pass slot 2 is still Nothing, so the loop ends after
                        ' Data.DB and SMSCVS.INI.
                        If str = String.Empty Then
                            Exit For
                        End If
                        arrFile = di.GetFiles(str)
                        For Each fi In arrFile
                            ' File.Move throws if the destination already holds a file of that
                            ' name. That exception lands in the empty Catch, which ends all
                            ' remaining moves without any report.
                            System.IO.File.Move(strPathRicerca + "\" + fi.Name, strPathDestinazione + "\" + fi.Name)
                        Next
                    Next
                End If

                ' Data.DB in the startup folder only decides whether this pass runs; it is not
                ' among the patterns moved. Slots 0 and 1 are overwritten and slot 2 is filled, so
                ' slot 3 ends this loop.
                If System.IO.File.Exists(strPathSorgente + "\Data.DB") = True Then
                    arrEstensioni(0) = "*.log"
                    arrEstensioni(1) = "Log"
                    arrEstensioni(2) = "Option"
                    di = New System.IO.DirectoryInfo(strPathSorgente)
                    For Each str In arrEstensioni
                        If str = String.Empty Then
                            Exit For
                        End If
                        ' *.log takes every file with that extension. Log and Option have no
                        ' wildcard and match files by those names.
                        arrFile = di.GetFiles(str)
                        For Each fi In arrFile
                            System.IO.File.Move(strPathSorgente + "\" + fi.Name, strPathDestinazione + "\" + fi.Name)
                        Next
                    Next
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills the fields from SMSCVS.INI and from the Password table, using the default given in
    ''' each call for a missing key. The order matters: files are moved into the application data
    ''' folder before any key is read, the data folder is set before ConnectionRubrica is built, and
    ''' that string exists before ReadParamPasswords needs it.
    ''' </summary>
    Public Sub LeggiFileIni()
        Dim iDemoValue As Integer
        Dim oIni As IniFileManager
        Dim bytPwd() As Byte

        ' All three folders come from the environment: the SMSCVS folder under roaming application
        ' data, the folder of the executable, and the user profile folder.
        Dim strPathIniDirectory As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\SMSCVS"
        Dim strPathIniSorgentePrimaVersione As String = Application.StartupPath
        Dim strPathIniRicerca As String = Environment.GetEnvironmentVariable("userprofile")

        ' Runs before the IniFileManager is created, so an INI moved here from the profile folder
        ' is the one whose keys are read.
        MoveFileOnNewLocation(strPathIniDirectory, strPathIniSorgentePrimaVersione, strPathIniRicerca)

        ' Both variables start empty, so each If below takes its first branch and both become the
        ' SMSCVS folder. They end up as the message log path and the log path.
        Dim strIniFileLocationPrimoUtente As String = String.Empty
        Dim strIniFileLocationSecondoTentativo As String = String.Empty

        oIni = New IniFileManager(strPathIniDirectory + "\SMSCVS.INI")

        If strIniFileLocationPrimoUtente = String.Empty Then
            strIniFileLocationPrimoUtente = strPathIniDirectory
        Else
            strIniFileLocationPrimoUtente = Left(strIniFileLocationPrimoUtente, Len(strIniFileLocationPrimoUtente) - 14)
        End If

        If strIniFileLocationSecondoTentativo = String.Empty Then
            strIniFileLocationSecondoTentativo = strPathIniDirectory
        Else
            strIniFileLocationSecondoTentativo = Left(strIniFileLocationSecondoTentativo, Len(strIniFileLocationSecondoTentativo) - 14)
        End If


        ' -- inizio parametri generali --
        m_strDatasourcePath = strPathIniDirectory

        ' -- File.Log gestione
        m_strFilePathAttach = oIni.GetIniString("EMAIL", "filepathAttach", String.Empty)

        ' When General has no Flag key, the literal default given here is stored as it stands.
        m_Flag = oIni.GetIniString("General", "Flag", "wwwW")

        ' Built from DataSource, so it depends on the data folder having been set just above. With
        ' that folder it points the Jet 4.0 provider at Data.DB inside SMSCVS.
        m_ConnectionRubrica = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DataSource

        ' ---------------------------------

        ' -- parametri comport --
        m_iComPortNumber = oIni.GetIniString("COM", "ComPortNumber", 1)
        m_ComPortBaudRate = oIni.GetIniString("COM", "ComPortBaudRate", 9600)
        m_iComPortDataBits = oIni.GetIniString("COM", "ComPortDataBits", 8)
        m_iComPortStopBits = oIni.GetIniString("COM", "ComPortStopBits", 1)
        m_ComPortParity = oIni.GetIniString("COM", "ComPortParity", 0)
        m_iComPortHandshaking = oIni.GetIniString("COM", "ComPortHandshaking", 0)
        m_iComPortRSTEnable = oIni.GetIniString("COM", "ComPortRSTEnable", 0)
        m_iComPortDTREnable = oIni.GetIniString("COM", "ComPortDTREnable", 0)

        ' Left keeps only the first character of the parity text. A stored parity of 2 with the
        ' other defaults gives 9600,2,8,1.
        m_ComPortSettings = m_ComPortBaudRate & "," & Left(m_ComPortParity, 1) & "," & m_iComPortDataBits & "," & m_iComPortStopBits

        ' -- fine parametri comport --

        m_strNomeErrorTag = oIni.GetIniString("config", "NomeErrorTag", String.Empty)
        m_strNomeSignalLevelTag = oIni.GetIniString("config", "NomeSignalLevelTag", String.Empty)
        m_strNomeMessageTag = oIni.GetIniString("config", "NomeMessageTag", String.Empty)
        m_strNomeSMSWatchDogTag = oIni.GetIniString("config", "NomeSMSWatchDogTag", String.Empty)

        ' -- config INI file params --> VBASE
        m_iNotifyAck = oIni.GetIniString("VBASE", "NotifyAck", 0)
        ' With no NotifyOff key, it copies NotifyAck: NotifyAck=1 and no NotifyOff gives 1 for
        ' both.
        m_iNotifyOff = oIni.GetIniString("VBASE", "NotifyOff", m_iNotifyAck)
        m_strDetailsList = oIni.GetIniString("VBASE", "DetailsList", "*.*.*")

        m_iAlarmCategories = oIni.GetIniString("VBASE", "AlarmCategories", 1)
        m_strCategoriesList = oIni.GetIniString("VBASE", "CategoriesList", String.Empty)
        m_iAlarmTagFilter = oIni.GetIniString("VBASE", "AlarmTagFilter", 1)
        m_strAlarmTagFilterString = oIni.GetIniString("VBASE", "AlarmTagFilterString", String.Empty)
        m_iAlarmNameFilter = oIni.GetIniString("VBASE", "AlarmNameFilter", 1)
        m_strAlarmNameFilterString = oIni.GetIniString("VBASE", "AlarmNameFilterString", String.Empty)

        ' A missing NotifyTimeout yields -1, so VBASE/OreTimeout is read and multiplied by 60; for
        ' example, OreTimeout=2 gives 120. If that key is missing too, 60 * -1 = -60, which the
        ' next check replaces with 10. An explicit NotifyTimeout of -1 is treated the same as a
        ' missing key.
        m_iNotifyTimeout = oIni.GetIniString("VBASE", "NotifyTimeout", -1)
        If m_iNotifyTimeout = -1 Then
            m_iNotifyTimeout = 60 * oIni.GetIniString("VBASE", "OreTimeout", -1)
        End If
        ' Any negative result, from either key, becomes 10. Zero is kept as it is.
        If m_iNotifyTimeout < 0 Then
            m_iNotifyTimeout = 10
        End If

        m_iNotifyDelay = oIni.GetIniString("VBASE", "NotifyDelay", 0)
        m_iNoAlarmsBeforeSMSStart = oIni.GetIniString("VBASE", "NoAlarmsBeforeSMSStart", 0)
        m_iNotifiyAckedAlarms = oIni.GetIniString("VBASE", "NotifiyAckedAlarms", 0)

        m_strAreasList = oIni.GetIniString("VBASE", "AreasList", String.Empty)
        m_iAlarmAreas = oIni.GetIniString("VBASE", "AlarmAreas", 1)

        m_iAlarmPaging = oIni.GetIniString("VBASE", "AlarmPaging", 0)
        ' -- config INI file params <-- VBASE

        m_iAbilitaSms = oIni.GetIniString("General", "AbilitaSms", 0)

        m_iOpenScheduler = oIni.GetIniString("General", "OpenScheduler", 1)

        m_iHideMessage = oIni.GetIniString("General", "HideMessage", 0)
        m_strLanguage = oIni.GetIniString("General", "Language", "ITALIANO")

        m_iLogMemoryDays = oIni.GetIniString("General", "LogMemoryDays", 30)

        m_iVerbose = oIni.GetIniString("General", "Verbose", 0)
        ' -- config INI file params <-- GENERALE

        m_strPINCODE = oIni.GetIniString("General", "PINCODE", String.Empty)
        ' -- log setup --
        m_strPathMessageLog = strIniFileLocationSecondoTentativo
        ' Both log paths equal the SMSCVS folder, because the two location variables were never
        ' changed from it.
        m_strPathLog = strIniFileLocationPrimoUtente

        m_iDebugg = oIni.GetIniString("General", "Debugg", 0)
        m_TextLength = oIni.GetIniString("General", "TextLength", 160)

        ' -- stats --
        m_iGiorniFileLog = oIni.GetIniString("General", "GiorniFileLog", 60)

        ' -- scan e attesa elaborazione messaggio --
        m_iScanTime = oIni.GetIniString("General", "ScanTime", 1000)
        ' Defaults are 1000 for ScanTime, 300 for SleepBlockSize and 10 for SleepTime. All three
        ' are saved by ScriviFileIni.
        m_iSleepBlockSize = oIni.GetIniString("General", "SleepBlockSize", 300)
        m_iSleepTime = oIni.GetIniString("General", "SleepTime", 10)

        '// sezione redundancy
        m_iModemRedundancyEnabled = oIni.GetIniString("General", "ModemRedundancyEnabled", 0)
        m_strModemRedundancyIP = oIni.GetIniString("General", "ModemRedundancyIP", String.Empty)
        ' The default 5002 is stored in the Integer field, and the String property converts it to
        ' text.
        m_strModemRedundancyPort = oIni.GetIniString("General", "ModemRedundancyPort", 5002)

        '//sezione gestione file di appoggio
        m_iEnaFileMgmt = oIni.GetIniString("General", "EnableFilesManagement", 0)

        '// le dlg parameters
        m_iAckParameter = oIni.GetIniString("DlgParameters", "AckParameter", 0)
        m_iInsertName = oIni.GetIniString("DlgParameters", "InsertName", 0)

        ' Read from DlgParameters, a different section from the VBASE/OreTimeout key used above
        ' for NotifyTimeout.
        m_iOreTimeout = oIni.GetIniString("DlgParameters", "OreTimeout", 48)
        ' With no MinutiTimeout key, the default is the hours just read times 60: 48 gives 2880,
        ' and OreTimeout=3 gives 180.
        m_iMinutiTimeout = oIni.GetIniString("DlgParameters", "MinutiTimeout", m_iOreTimeout * 60)

        m_iRepeatSend = oIni.GetIniString("DlgParameters", "RepeatSend", 0)
        m_iStopSendCitectAck = oIni.GetIniString("DlgParameters", "StopSendCitectAck", 0)

        m_iRepeatTime = oIni.GetIniString("DlgParameters", "RepeatTime", 5)
        m_iUseHierarchy = oIni.GetIniString("DlgParameters", "UseHierarchy", 0)
        m_iHierarchyTimeSplit = oIni.GetIniString("DlgParameters", "HierarchyTimeSplit", 0)
        m_iHierarchyInterval = oIni.GetIniString("DlgParameters", "HierarchyInterval", 10)

        '// echo home password
        m_iEnablePassword = oIni.GetIniString("General", "EnablePassword", 0)

        ' Runs after ConnectionRubrica is built, because ReadParamPasswords connects with it. When
        ' no bytes come back, the field keeps its earlier value, which is Nothing on the first
        ' read.
        bytPwd = ReadParamPasswords("pwd_param")
        If Not bytPwd Is Nothing Then
            m_strPwdParam = Cripto.DecryptDES(bytPwd)
        End If

        ' The same lookup for the row whose tipo is AuthPassword. The mail password is taken from
        ' the database, not from the EMAIL section.
        bytPwd = ReadParamPasswords("AuthPassword")
        If Not bytPwd Is Nothing Then
            m_strAuthPassword = Cripto.DecryptDES(bytPwd)
        End If

        '// le email parameters
        m_iEmail = oIni.GetIniString("EMAIL", "Email", 0)

        m_iAut_Rich = oIni.GetIniString("EMAIL", "Aut_Rich", 0)
        m_strNameMittente = oIni.GetIniString("EMAIL", "NameMittente", String.Empty)
        m_strAddressMittente = oIni.GetIniString("EMAIL", "AddressMittente", String.Empty)

        m_strServerMail = oIni.GetIniString("EMAIL", "ServerMail", String.Empty)
        m_strObjectMail = oIni.GetIniString("EMAIL", "ObjectMail", String.Empty)

        m_strComment1 = oIni.GetIniString("EMAIL", "Comment1", String.Empty)
        m_strComment2 = oIni.GetIniString("EMAIL", "Comment2", String.Empty)

        ' Overwrites the 0 the constructor set, using EMAIL/Encoding with a default of 0.
        m_iEncoding = oIni.GetIniString("EMAIL", "Encoding", 0)

        m_strAuthUser = oIni.GetIniString("EMAIL", "AuthUser", String.Empty)

        m_iFileMaxDim = oIni.GetIniString("EMAIL", "FileMaxDim", 1024)

        ' Defaults are 30000 for SmtpTimeout, then 0 for EnableSSL and 25 for ServerPort.
        m_iSmtpTimeout = oIni.GetIniString("EMAIL", "SmtpTimeout", 30000)

        m_iEnableSSL = oIni.GetIniString("EMAIL", "EnableSSL", 0)
        m_iServerPort = oIni.GetIniString("EMAIL", "ServerPort", 25)

        '// sempre rep
        m_iSempreRep = oIni.GetIniString("General", "SempreRep", 0)

        '//watch dog
        m_strNomePG = oIni.GetIniString("General", "NomePG", String.Empty)

        ' Each debug flag becomes True only when its key reads exactly 1; 0, 2 or a missing key
        ' all give False. iDemoValue is reused for every one of these keys.
        iDemoValue = oIni.GetIniString("General", "Debug", 0)
        If iDemoValue = 1 Then
            m_bDebug = True
        Else
            m_bDebug = False
        End If

        iDemoValue = oIni.GetIniString("General", "DebugTime", 0)
        If iDemoValue = 1 Then
            m_bTimeDebug = True
        Else
            m_bTimeDebug = False
        End If

        iDemoValue = oIni.GetIniString("General", "DebugMemoryAlarm", 0)
        If iDemoValue = 1 Then
            m_bDebugMemoryAlarm = True
        Else
            m_bDebugMemoryAlarm = False
        End If

        iDemoValue = oIni.GetIniString("General", "DebugParsingDateTime", 0)
        If iDemoValue = 1 Then
            m_bDebugParsingDateTime = True
        Else
            m_bDebugParsingDateTime = False
        End If

        iDemoValue = oIni.GetIniString("General", "DebugComm", 0)
        If iDemoValue = 1 Then
            m_bDebugComm = True
        Else
            m_bDebugComm = False
        End If

        iDemoValue = oIni.GetIniString("General", "DebugScheduler", 0)
        If iDemoValue = 1 Then
            m_bDebugScheduler = True
        Else
            m_bDebugScheduler = False
        End If

        iDemoValue = oIni.GetIniString("General", "DebugCitect", 0)
        If iDemoValue = 1 Then
            m_bDebugCitect = True
        Else
            m_bDebugCitect = False
        End If

        m_strCPInternalDebug = oIni.GetIniString("General", "CPDebug", String.Empty)
        ' Only the exact text yes turns m_bDebugCP on. Any other text, including the empty
        ' default, leaves it False.
        If m_strCPInternalDebug = "yes" Then
            m_bDebugCP = True
        Else
            m_bDebugCP = False
        End If
    End Sub

    ''' <summary>
    ''' Writes the fields back to SMSCVS.INI in the same application data folder that LeggiFileIni
    ''' reads, without moving files first. It skips the debug flags, CPDebug, EnableFilesManagement,
    ''' both OreTimeout keys, the log paths and both passwords, so those keep whatever the file or
    ''' the Password table already holds.
    ''' </summary>
    Public Sub ScriviFileIni()
        Dim lngRetVal As Long
        Dim oIni As IniFileManager

        oIni = New IniFileManager(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\SMSCVS\SMSCVS.INI")
        ' Called before any key is written, with the same first argument that every SetIniString
        ' call below receives.
        lngRetVal = oIni.SetIniStringMaxLen("Data/Ora/Camp")
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "Verbose", m_iVerbose)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "PINCODE", m_strPINCODE)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "EnablePassword", m_iEnablePassword)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "LogMemoryDays", m_iLogMemoryDays)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "Language", m_strLanguage)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "OpenScheduler", m_iOpenScheduler)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "HideMessage", m_iHideMessage)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "Debugg", m_iDebugg)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "TextLength", m_TextLength)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "GiorniFileLog", m_iGiorniFileLog)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "AbilitaSms", m_iAbilitaSms)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "Flag", m_Flag)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "ScanTime", m_iScanTime)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "SleepBlockSize", m_iSleepBlockSize)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "SleepTime", m_iSleepTime)

        '// redundancy
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "ModemRedundancyEnabled", m_iModemRedundancyEnabled)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "ModemRedundancyIP", m_strModemRedundancyIP)
        ' The Integer field is written here, so a port set through the String property is saved as
        ' its number.
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "ModemRedundancyPort", m_strModemRedundancyPort)

        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "SempreRep", m_iSempreRep)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "General", "NomePG", m_strNomePG)

        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "COM", "ComPortNumber", m_iComPortNumber)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "COM", "ComPortBaudRate", m_ComPortBaudRate)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "COM", "ComPortDataBits", m_iComPortDataBits)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "COM", "ComPortStopBits", m_iComPortStopBits)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "COM", "ComPortParity", m_ComPortParity)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "COM", "ComPortHandshaking", m_iComPortHandshaking)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "COM", "ComPortRSTEnable", m_iComPortRSTEnable)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "COM", "ComPortDTREnable", m_iComPortDTREnable)

        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "config", "NomeErrorTag", m_strNomeErrorTag)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "config", "NomeSignalLevelTag", m_strNomeSignalLevelTag)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "config", "NomeMessageTag", m_strNomeMessageTag)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "config", "NomeSMSWatchDogTag", m_strNomeSMSWatchDogTag)

        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "NotifyAck", m_iNotifyAck)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "NotifyOff", m_iNotifyOff)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "DetailsList", m_strDetailsList)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "CategoriesList", m_strCategoriesList)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "AlarmCategories", m_iAlarmCategories)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "AlarmTagFilterString", m_strAlarmTagFilterString)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "AlarmTagFilter", m_iAlarmTagFilter)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "AlarmNameFilterString", m_strAlarmNameFilterString)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "AlarmNameFilter", m_iAlarmNameFilter)
        ' The resolved timeout is written. After one save the key exists, and the OreTimeout
        ' fallback in LeggiFileIni no longer applies.
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "NotifyTimeout", m_iNotifyTimeout)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "NotifyDelay", m_iNotifyDelay)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "NoAlarmsBeforeSMSStart", m_iNoAlarmsBeforeSMSStart)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "NotifiyAckedAlarms", m_iNotifiyAckedAlarms)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "AreasList", m_strAreasList)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "AlarmAreas", m_iAlarmAreas)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "VBASE", "AlarmPaging", m_iAlarmPaging)

        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "DlgParameters", "AckParameter", m_iAckParameter)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "DlgParameters", "InsertName", m_iInsertName)
        ' Only MinutiTimeout is saved here. On the next read, OreTimeout comes back from whatever
        ' the file already held, or 48.
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "DlgParameters", "MinutiTimeout", m_iMinutiTimeout)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "DlgParameters", "RepeatSend", m_iRepeatSend)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "DlgParameters", "StopSendCitectAck", m_iStopSendCitectAck)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "DlgParameters", "RepeatTime", m_iRepeatTime)

        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "DlgParameters", "UseHierarchy", m_iUseHierarchy)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "DlgParameters", "HierarchyTimeSplit", m_iHierarchyTimeSplit)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "DlgParameters", "HierarchyInterval", m_iHierarchyInterval)

        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "Email", m_iEmail)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "ServerMail", m_strServerMail)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "AddressMittente", m_strAddressMittente)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "NameMittente", m_strNameMittente)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "AuthUser", m_strAuthUser)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "Aut_Rich", m_iAut_Rich)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "EnableSSL", m_iEnableSSL)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "ServerPort", m_iServerPort)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "SmtpTimeout", m_iSmtpTimeout)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "ObjectMail", m_strObjectMail)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "Comment1", m_strComment1)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "Comment2", m_strComment2)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "Encoding", m_iEncoding)
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "FileMaxDim", m_iFileMaxDim)
        ' The key name matches the one LeggiFileIni reads from EMAIL, so the attachment path
        ' written here comes back on the next read.
        lngRetVal = oIni.SetIniString("Data/Ora/Camp", "EMAIL", "filepathAttach", m_strFilePathAttach)
    End Sub

    ''' <summary>
    ''' Returns the text after the last backslash by scanning back from the end. C:\Dati\log.txt
    ''' gives log.txt. A path with no backslash comes back whole, a path ending in a backslash gives
    ''' an empty string, and an empty input returns String.Empty. Forward slashes are not treated as
    ''' separators.
    ''' </summary>
    Public Function EstraiNomeFileDaNomeCompleto(sPathFile As String) As String
        Dim strRet As String = String.Empty
        Dim strCarattere As String
        Dim iPosizione As Integer

        If sPathFile <> String.Empty Then
            iPosizione = Len(sPathFile)
            strCarattere = Mid(sPathFile, iPosizione, 1)
            ' Mid is 1-based. Characters are put in front of strRet until a backslash is met or
            ' position 1 has been taken.
            Do While strCarattere <> "\"
                strRet = strCarattere + strRet
                iPosizione = iPosizione - 1
                If iPosizione = 0 Then
                    Exit Do
                End If
                strCarattere = Mid(sPathFile, iPosizione, 1)
            Loop
        End If

        EstraiNomeFileDaNomeCompleto = strRet
    End Function

    ' //Recupera le impostazioni della porta seriale del GSM
    Public Function GetGsmSerialPort() As COMPort
        ' Builds a new COMPort on each call from the current COM fields, so changes made through
        ' the properties apply to the next call. Port number 3, for example, gives the name COM3.
        Dim GsmCommPort As New COMPort

        GsmCommPort.PortName = "COM" & m_iComPortNumber

        GsmCommPort.DataBits = m_iComPortDataBits
        GsmCommPort.BaudRate = m_ComPortBaudRate
        GsmCommPort.Handshake = m_iComPortHandshaking

        ' //per leggere correttamente la porta
        '//devo aprirla con RtsEnabled = True
        GsmCommPort.RtsEnable = (m_iComPortRSTEnable > 0)
        GsmCommPort.StopBits = m_iComPortStopBits
        ' Any value above 0 turns DTR on, as the RTS assignment does for RTS; 0 or a negative
        ' value leaves the line off.
        GsmCommPort.DTREnable = (m_iComPortDTREnable > 0)

        ' Used to Timeout the serial port if no char arrives
        GsmCommPort.ReadTimeout = 10000
        ' Used to Timeout the serial port if no char is sent
        GsmCommPort.WriteTimeout = 5000

        With GsmCommPort
            Dim iParity As Integer = .Parity
            ' If the parity text is an integer, that number is applied. If it is not, TryParse
            ' sets iParity to 0 and parity 0 is applied.
            Int32.TryParse(m_ComPortParity, iParity)
            .Parity = iParity
        End With

        Return GsmCommPort
    End Function

    ''' <summary>
    ''' Returns, as bytes, the Password column of the Password table row whose tipo equals the
    ''' argument, and calls Utility.Rubrica.CreateDatabase before every lookup. It connects with the
    ''' shared instance's ConnectionRubrica, so LeggiFileIni must have built that string first. With
    ''' no matching row, ExecuteScalar gives Nothing, and so does this function.
    ''' </summary>
    Public Function ReadParamPasswords(tipo As String) As Byte()
        Dim cmd As OleDbCommand
        Dim conn As OleDbConnection
        Dim pwd() As Byte = Nothing

        Try
            Utility.Rubrica.CreateDatabase()

            conn = New OleDbConnection()
            conn.ConnectionString = IniConfig.Instance.ConnectionRubrica
            conn.Open()

            cmd = conn.CreateCommand()
            With cmd
                ' OLE DB binds parameters by position, so the single @tipo placeholder takes the
                ' one value added next.
                .CommandText = "SELECT Password  FROM Password WHERE tipo = @tipo"
                .Parameters.AddWithValue("@tipo", tipo)
                ' A NULL Password comes back as DBNull, which the cast to Byte() rejects. That
                ' exception goes to the Catch, and the result stays Nothing.
                pwd = CType(.ExecuteScalar(), Byte())
            End With

            conn.Close()
        Catch ex As Exception
            ' On any exception the error is logged and pwd is returned as it stood: Nothing if the
            ' query never assigned it.
            WriteToLogFile(ex)
        End Try

        Return pwd
    End Function

    Public Sub SetDemoMode()
        ' One-way switch: DemoVersion reports True from here on for this shared instance, and the
        ' INI is not consulted.
        m_bDemoVersion = True
    End Sub
End Class
