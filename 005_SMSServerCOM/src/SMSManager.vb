Imports System.Threading
Imports System.IO.Ports
Imports System.Text
Imports System
Imports System.Windows.Forms
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports Utility

''' <summary>
''' Instance state is the port object and its flags; the busy flag, its lock and the last sender
''' number are Shared, so they are common to every SMSManager in the process.
''' </summary>
<Serializable()> Public Class SMSManager
    Inherits Utility.Service

    ''' <summary>
    ''' Poll limit for most reply loops: they stop once x exceeds it, i.e. after 21 polls, so with
    ''' 200 ms sleeps a silent modem costs at least about 4.2 s before a loop gives up.
    ''' </summary>
    Private Const cintMaxRetry As Integer = 20

    ''' <summary>
    ''' Makes the next Run pass do the modem work without waiting for the 60-second interval; set by
    ''' start and resume, cleared at the end of a modem pass that finished without an exception.
    ''' </summary>
    Protected mblnFirstRun As Boolean
    ''' <summary>
    ''' Keys to drop from Notifier.SMSMessages; filled during a Run pass, including by the
    ''' redundancy hand-off that runs inside that pass, and emptied right after the removals.
    ''' </summary>
    Private mcolSMSTimedOut As Collection
    ''' <summary>
    ''' Text of the latest read, reused by the set-up, send, probe and modem-info routines, which
    ''' run only while the port flag is held.
    ''' </summary>
    Private strBuffer As String
    ''' <summary>
    ''' Busy flag for the serial port, read and changed only inside IsPortBusy under mobjLock; being
    ''' Shared, one holder blocks every instance.
    ''' </summary>
    Private Shared mblnPortBusy As Boolean
    ''' <summary>
    ''' Chosen during set-up from the reply to the mode command: True makes sending use EncodePDU
    ''' and receiving use DecodePDU, False sends plain text and parses the sender number by hand.
    ''' </summary>
    Private bPDUMode As Boolean
    Private mstrMarcaCell As String
    ''' <summary>
    ''' True only after __DoInitPort completed without an exception; every failure path clears it,
    ''' which makes the next due Run pass set the modem up again.
    ''' </summary>
    Private mblnPortInitialized As Boolean
    Private Shared mobjLock As New Object
    ''' <summary>
    ''' Sender of the last received message, exposed through SenderNumber; Shared, so it holds what
    ''' the latest scan by any instance parsed, and it is emptied when a new message starts to be
    ''' parsed.
    ''' </summary>
    Private Shared mstrNumeroMittente As String
    Private enuModemStatus As ModemStatus
    ''' <summary>
    ''' Counts send attempts in demo mode; from the sixth one on, _DoNotifyAlarm shows a notice and
    ''' sends nothing.
    ''' </summary>
    Private mintMessageCounter As Integer
    ''' <summary>
    ''' Unnamed, so it only orders threads inside this process; it is held around set-up, each send,
    ''' the incoming scan, the probe and start/pause, and a thread that owns it may take it again.
    ''' </summary>
    Private mobjMutex As Mutex
    Private mstrLivelloSegnale As String = String.Empty
    ''' <summary>
    ''' Replaced by a fresh object from IniConfig.GetGsmSerialPort after each failure and on start
    ''' and resume; set to Nothing on stop and pause, so code running after those must check for
    ''' Nothing.
    ''' </summary>
    Private WithEvents mCOMPort As Utility.COMPort
    ''' <summary>
    ''' Time of the last Run pass that did the modem work; Date.MinValue after StartService.
    ''' </summary>
    Private mdtmLastTry As Date
    Private mstrBuffer As String
    ''' <summary>
    ''' Set on the first missing-port (Err 57) failure so it is logged once; cleared only after a
    ''' full successful set-up.
    ''' </summary>
    Private mblnComPortNotExisting As Boolean
    ''' <summary>
    ''' Set on the first timeout (Err 5) failure so it is logged once; cleared only after a full
    ''' successful set-up.
    ''' </summary>
    Private mblnComWriteTimeout As Boolean
    ''' <summary>
    ''' Starts as Date.MinValue, so the first RaiseVitality call always raises the event.
    ''' </summary>
    Private lastRaiseVitality As Date

    Public Sub New()
        MyBase.New(v.fr(1478941050), v.fr(1478940937))

        Try
            mobjMutex = New Mutex
            ' Enabled and Runnable both follow AbilitaSms: any non-zero value turns the service
            ' on.
            Me.Enabled = (Utility.IniConfig.Instance.AbilitaSms <> 0)
            Me.Runnable = (Utility.IniConfig.Instance.AbilitaSms <> 0)
            ' One second between queue passes, as the mail service; the modem itself is tried every 60 s (Run).
            Me.WaitTime = 1000
            mcolSMSTimedOut = New Collection
            ' Loads remoting settings from a file next to the assembly, with ensureSecurity False.
            System.Runtime.Remoting.RemotingConfiguration.Configure(System.IO.Path.Combine(AssemblyDirectory, v.fr(1478940989)), False)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Shared, so it reads and writes the last sender for every instance.
    ''' </summary>
    Public Shared Property SenderNumber() As String
        Get
            Return mstrNumeroMittente
        End Get
        Set(ByVal Value As String)
            mstrNumeroMittente = Value
        End Set
    End Property

    Public Property ModemStatus() As ModemStatus
        Get
            Return enuModemStatus
        End Get
        Set(ByVal Value As ModemStatus)
            enuModemStatus = Value
        End Set
    End Property

    Public ReadOnly Property IsComPortOpen() As Boolean
        Get
            Return mblnPortInitialized
        End Get
    End Property

    Public ReadOnly Property GetLivelloSegnale() As String
        Get
            Return mstrLivelloSegnale
        End Get
    End Property

    Public Event ConnectionDown(ByVal sender As Object)
    Public Event ConnectionUp(ByVal sender As Object)
    Public Event BadResponse(ByVal sender As Object, ByVal e As SMSEventArgs)
    Public Event MessageReceived(ByVal sender As Object, ByVal e As SMSEventArgs)
    Public Event PromptInvalid(ByVal sender As Object)
    Public Event SentFailed(ByVal sender As Object)
    Public Event DoVerbose(ByVal sender As Object, ByVal strText As String)
    Public Event MessageSent(ByVal sender As Object, ByVal e As SMSEventArgs)
    Public Event MessageNotSent(ByVal sender As Object, ByVal e As SMSEventArgs)
    Public Event Vitality(ByVal sender As Object)

    ''' <summary>
    ''' Shadows with a setter only, so through an SMSManager reference Runnable can be set but not
    ''' read; the value is kept by the base class.
    ''' </summary>
    Public Shadows WriteOnly Property Runnable() As Boolean
        Set(ByVal Value As Boolean)
            MyBase.Runnable = Value
        End Set
    End Property

    Public ReadOnly Property MobileBrand() As String
        Get
            Return mstrMarcaCell
        End Get
    End Property

    Public ReadOnly Property AssemblyDirectory() As String
        Get
            ' CodeBase is a URI, so its path is escaped; unescaping turns sequences such as %20
            ' back into spaces before the directory is taken.
            Dim u As New UriBuilder(Reflection.Assembly.GetExecutingAssembly().CodeBase)
            Dim strPath As String = Uri.UnescapeDataString(u.Path)
            Return System.IO.Path.GetDirectoryName(strPath)
        End Get
    End Property

    Public Sub onStartService()
        ' Held for the whole start or resume so it cannot overlap a set-up or a send running under
        ' the same mutex on another thread.
        mobjMutex.WaitOne()

        ' Status is a bit set. Only when neither Paused nor Started is set does this start the
        ' service with its port set-up; otherwise it reloads the port and resumes.
        If (Status And Utility.ServiceStatus.Paused) = 0 And (Status And Utility.ServiceStatus.Started) = 0 Then
            StartService()
        Else
            ' Same steps as ResumeService: a fresh port object from config, and mblnFirstRun so
            ' the next Run pass sets it up at once instead of waiting for the 60-second interval.
            mCOMPort = Utility.IniConfig.Instance.GetGsmSerialPort
            Me.mblnFirstRun = True

            Me.Enabled = (Utility.IniConfig.Instance.AbilitaSms <> 0)
            Me.Runnable = (Utility.IniConfig.Instance.AbilitaSms <> 0)

            MyBase.ResumeService()
        End If

        ' Forces the shared port flag free whatever state it was in; the result is ignored.
        If IsPortBusy(PortStatus.Free) Then
            'Do nothing
        End If
        mobjMutex.ReleaseMutex()
    End Sub

    Protected Overrides Sub OnStop()
        Try
            ' Spins until it can take the port flag (IsPortBusy with no argument takes it when
            ' free); DoEvents keeps the message loop running during the wait.
            While IsPortBusy()
                Thread.Sleep(200)
                Application.DoEvents()
            End While
            If mblnPortInitialized Then
                Try
                    If mCOMPort IsNot Nothing Then
                        mCOMPort.AsyncClose()
                    End If
                Catch
                End Try
                mblnPortInitialized = False
                mCOMPort = Nothing
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
        ' Releases the flag taken by the wait loop above.
        If IsPortBusy(PortStatus.Free) Then
            'Do nothing
        End If
        Me.Enabled = False
    End Sub

    Public Overrides Sub PauseService()
        mobjMutex.WaitOne()
        ' Disables the base service before closing, so no new pass starts while the port is being
        ' shut.
        MyBase.Enabled = False
        Try
            ' Takes the port flag, waiting for any running exchange to finish before the port is
            ' closed.
            While IsPortBusy()
                Thread.Sleep(200)
            End While
            If mblnPortInitialized Then
                Try
                    If mCOMPort IsNot Nothing Then
                        mCOMPort.AsyncClose()
                    End If
                Catch
                End Try
                mblnPortInitialized = False
                mCOMPort = Nothing
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
        MyBase.PauseService()
        mobjMutex.ReleaseMutex()
    End Sub

    Public Overrides Sub ResumeService()
        ' Pause set the port to Nothing, so a new object is taken from config; mblnFirstRun makes
        ' the next Run pass set it up immediately.
        mCOMPort = Utility.IniConfig.Instance.GetGsmSerialPort
        Me.mblnFirstRun = True

        Me.Enabled = (Utility.IniConfig.Instance.AbilitaSms <> 0)
        Me.Runnable = (Utility.IniConfig.Instance.AbilitaSms <> 0)

        MyBase.ResumeService()

        If IsPortBusy(PortStatus.Free) Then
            'Do nothing
        End If
    End Sub

    Public Overrides Sub StartService()
        Try
            ' Date.MinValue with mblnFirstRun True means the first Run pass does the modem work
            ' straight away, and mblnPortInitialized False makes that pass open and set up the
            ' port.
            mdtmLastTry = Date.MinValue
            mblnFirstRun = True
            mblnPortInitialized = False
            mCOMPort = Utility.IniConfig.Instance.GetGsmSerialPort

            MyBase.StartService()
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Test-and-set on the shared flag under mobjLock. With no argument it acquires: it returns
    ''' True if another caller holds the port, otherwise it marks the port busy and returns False,
    ''' so While IsPortBusy() with Sleep waits and then owns the port. Busy and Free force the flag
    ''' and return its new value. A caller that acquires must later call
    ''' IsPortBusy(PortStatus.Free).
    ''' </summary>
    Protected Function IsPortBusy(Optional ByVal status As PortStatus = PortStatus.Unchanged) As Boolean
        SyncLock mobjLock
            Select Case status
                Case PortStatus.Busy
                    mblnPortBusy = True
                    Return mblnPortBusy
                Case PortStatus.Free
                    mblnPortBusy = False
                    Return mblnPortBusy
                Case PortStatus.Unchanged
                    If mblnPortBusy Then 'Port is busy and we ask if we can use it
                        Return True
                    Else
                        mblnPortBusy = True
                        Return False
                    End If
            End Select
        End SyncLock
    End Function

    ''' <summary>
    ''' Mutex wrapper so set-up cannot run at the same time as a send or scan taken under the same
    ''' mutex on another thread.
    ''' </summary>
    Private Sub __initPort()
        mobjMutex.WaitOne()
        __DoInitPort()
        mobjMutex.ReleaseMutex()
    End Sub

    ''' <summary>
    ''' Brings the modem up in a fixed order: open the port, probe it, handle the PIN when one is
    ''' configured, choose PDU or text mode, send one more set-up command, read modem info, then
    ''' mark the port ready and put every queued message back to Inactive. Takes the port flag
    ''' itself and releases it in Finally.
    ''' </summary>
    Private Sub __DoInitPort()

        Dim blnPortAcquired As Boolean
        Dim x As Integer
        Dim resp As String = String.Empty

        Try
            While IsPortBusy()
                Threading.Thread.Sleep(200)
            End While
            ' Records that this call owns the flag, so Finally releases it; a path that releases
            ' it early clears this first.
            blnPortAcquired = True

            ' The port is only opened when it is not yet marked ready; the probe that follows runs
            ' in both cases.
            If Not mblnPortInitialized Then
                RaiseEvent DoVerbose(Me, v.fr(1478941127))

                mCOMPort.WriteTimeout = 5000
                mCOMPort.ReadTimeout = 5000
                If mCOMPort IsNot Nothing Then
                    If Not mCOMPort.IsOpen() Then
                        If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, v.fr(1478941154))
                        mCOMPort.Open()
                    End If
                End If
            End If

            If Utility.IniConfig.Instance.m_bDebugComm Then
                RaiseEvent DoVerbose(Me, v.fr(1478941067))
            End If

            ' Probe: polls up to cintMaxRetry times for v.fr(1478941080) or the failure reply
            ' v.fr(1478941103).
            mCOMPort.Write(v.fr(1478941058))
            strBuffer = String.Empty
            x = 0
            Do
                System.Threading.Thread.Sleep(200)
                x = x + 1
                strBuffer = mCOMPort.ReadLine()
            Loop Until InStr(strBuffer, v.fr(1478941080)) Or x > cintMaxRetry Or InStr(strBuffer, v.fr(1478941103)) > 0
            If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, strBuffer)

            ' No answer to the probe: close, release the flag here and clear blnPortAcquired so
            ' Finally does not release it again, then report the connection down.
            If x > cintMaxRetry Then
                Try
                    If mCOMPort IsNot Nothing Then mCOMPort.AsyncClose()
                Catch
                End Try
                IsPortBusy(PortStatus.Free)
                blnPortAcquired = False

                WriteToLogFile(Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478941091)), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                RaiseEvent ConnectionDown(Me)
                Return
            End If

            System.Threading.Thread.Sleep(500)

            ' The PIN comes from config through PulisciStringa; a blank PIN skips the whole PIN
            ' block, including its 3-second pause.
            Dim pin As String = Utility.Utilities.PulisciStringa(Utility.IniConfig.Instance.PINCODE)
            If Trim(pin) <> String.Empty Then
                RaiseEvent DoVerbose(Me, v.fr(1478940239))
                If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, v.fr(1478940241))

                ' Asks for the PIN state and waits for either v.fr(1478940274) or
                ' v.fr(1478940191); the matching reply is kept in resp because strBuffer is reused
                ' below.
                mCOMPort.Write(v.fr(1478940258))
                strBuffer = String.Empty
                x = 0
                Do
                    System.Threading.Thread.Sleep(200)
                    x = x + 1
                    strBuffer = mCOMPort.ReadLine()
                Loop Until InStr(strBuffer, v.fr(1478940274)) Or InStr(strBuffer, v.fr(1478940191)) Or x > cintMaxRetry Or InStr(strBuffer, v.fr(1478941103)) > 0

                resp = strBuffer
                If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, strBuffer)

                ' A timeout here is logged and reported, but the method goes on with the remaining
                ' steps.
                If x > cintMaxRetry Then
                    Dim strMessage As String = Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478940202))
                    WriteToLogFile(strMessage, New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                    RaiseEvent ConnectionDown(Me)
                End If

                ' Drains further lines until v.fr(1478941080) or the failure reply; a read timeout
                ' just ends the drain instead of failing the set-up.
                x = 0
                Do
                    System.Threading.Thread.Sleep(200)
                    x = x + 1
                    Try
                        strBuffer = mCOMPort.ReadLine()
                    Catch ex As TimeoutException
                        Exit Do
                    End Try
                Loop Until InStr(strBuffer, v.fr(1478941080)) Or x > cintMaxRetry Or InStr(strBuffer, v.fr(1478941103)) > 0

                ' The PIN is written only when the saved reply contained v.fr(1478940191);
                ' otherwise this block sends nothing more.
                If InStr(resp, v.fr(1478940191)) Then 'when pin is asked, ask for it
                    RaiseEvent DoVerbose(Me, v.fr(1478940219))
                    System.Threading.Thread.Sleep(500)

                    ' Debug output masks the PIN with one asterisk per character, so a 4-character
                    ' PIN shows as four asterisks.
                    If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, v.fr(1478940354) & New String("*"c, Len(pin)) & v.fr(1478936871))
                    mCOMPort.Write(v.fr(1478940354) & pin & v.fr(1478940370))
                    strBuffer = String.Empty
                    x = 0
                    Do
                        System.Threading.Thread.Sleep(200)
                        x = x + 1
                        strBuffer = mCOMPort.ReadLine()
                    Loop Until InStr(strBuffer, v.fr(1478941080)) Or x > cintMaxRetry Or InStr(strBuffer, v.fr(1478941103)) > 0

                    If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, strBuffer)

                    ' A rejected or unanswered PIN logs and raises ConnectionDown, yet the set-up
                    ' still continues.
                    If x > cintMaxRetry Or InStr(strBuffer, v.fr(1478941103)) > 0 Then
                        Dim strMessage As String = Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478940393))
                        WriteToLogFile(strMessage, New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                        RaiseEvent ConnectionDown(Me)
                    End If

                End If 'when pin is asked, ask for it
                System.Threading.Thread.Sleep(3000)
            End If

            If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, v.fr(1478940408))
            ' The reply to this command sets bPDUMode: success gives PDU mode, a timeout or
            ' failure reply gives text mode. Both outcomes are written to the error log.
            mCOMPort.Write(v.fr(1478940296))
            RaiseEvent DoVerbose(Me, v.fr(1478940311))
            strBuffer = String.Empty
            x = 0
            Do
                System.Threading.Thread.Sleep(100)
                x = x + 1
                strBuffer = mCOMPort.ReadLine()
            Loop Until InStr(strBuffer, v.fr(1478941080)) Or x > cintMaxRetry Or InStr(strBuffer, v.fr(1478941103)) > 0
            If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, strBuffer)
            If x > cintMaxRetry Or InStr(strBuffer, v.fr(1478941103)) > 0 Then
                bPDUMode = False
                RaiseEvent DoVerbose(Me, v.fr(1478940344))
                WriteToLogFile(v.fr(1478940507), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
            Else
                bPDUMode = True
                RaiseEvent DoVerbose(Me, v.fr(1478940518))
                WriteToLogFile(v.fr(1478940426), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
            End If


            RaiseEvent DoVerbose(Me, v.fr(1478940438))
            If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, v.fr(1478940616))
            ' Only chooses which message is logged: the command counts as failed when more than 15
            ' polls were needed, so a reply on poll 17 is logged as a failure.
            mCOMPort.Write(v.fr(1478940651))

            strBuffer = String.Empty
            x = 0
            Do
                Application.DoEvents()
                System.Threading.Thread.Sleep(200)
                x = x + 1
                strBuffer = mCOMPort.ReadLine()
            Loop Until InStr(strBuffer, v.fr(1478941080)) Or x > cintMaxRetry Or InStr(strBuffer, v.fr(1478941103)) > 0
            If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, strBuffer)
            If x > 15 Then
                WriteToLogFile(v.fr(1478940557) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478940545)), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
            Else
                WriteToLogFile(v.fr(1478940557) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478940589)), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
            End If

            RaiseEvent DoVerbose(Me, v.fr(1478940604))

            ' Runs while this method still holds the port flag; GetModemInfo does not take it
            ' itself.
            GetModemInfo()

            WriteToLogFile(v.fr(1478921068) &
                            Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939736)),
                             New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
            ' Reached whenever no exception occurred; the PIN and mode failures above do not
            ' prevent it.
            mblnPortInitialized = True
            ' Clearing these re-arms the once-only logging of timeout and missing-port errors.
            If mblnComPortNotExisting Or mblnComWriteTimeout Then
                mblnComPortNotExisting = False
                mblnComWriteTimeout = False
            End If
            RaiseEvent ConnectionUp(Me)
            ' Every queued message, including ones waiting for an acknowledgement, goes back to
            ' Inactive so the next queue pass sends it over the fresh connection.
            RestoreSMS()

        Catch ex As Exception
            Dim nRes As Integer
            ' Err().Number is filled from the caught exception and picks how it is logged; 5 and
            ' 57 are logged only once until a successful set-up clears their flags.
            nRes = Err().Number
            Select Case nRes
                Case 5 'Timeout
                    If Not mblnComWriteTimeout Then
                        WriteToLogFile(ex)
                        mblnComWriteTimeout = True
                    End If
                    ' On a timeout with the port still open, v.fr(1478939748) is written before
                    ' the port is closed below.
                    If mCOMPort.IsOpen() Then
                        Try
                            mCOMPort.Write(v.fr(1478939748))
                        Catch exw As Exception
                        End Try
                    End If
                Case 57 'Device not usable
                    If Not mblnComPortNotExisting Then
                        WriteToLogFile(ex)
                        mblnComPortNotExisting = True
                    End If
                Case 8005
                    WriteToLogFile(Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939772)), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                Case Else
                    WriteToLogFile(ex)
            End Select
            Try
                If mCOMPort IsNot Nothing Then
                    mCOMPort.AsyncClose()
                End If
            Catch
            End Try
            mblnPortInitialized = False
            RaiseEvent ConnectionDown(Me)
            RaiseEvent DoVerbose(Me, ex.Message)
            'Reset to default
            mCOMPort = Utility.IniConfig.Instance.GetGsmSerialPort
        Finally
            ' Releases the flag only if this call took it and did not already release it on the
            ' probe-timeout path.
            If blnPortAcquired Then IsPortBusy(PortStatus.Free)
        End Try
    End Sub

    ''' <summary>
    ''' Routes a queued message: once Retry is above 0 and redundancy is enabled it goes to the
    ''' remote service, while Retry is 0 the local modem is used. Holds the mutex for the whole
    ''' send.
    ''' </summary>
    Private Sub __DoNotifyAlarm(ByVal e As SMSAlarmInfo)

        mobjMutex.WaitOne()

        Dim sms As SMSAlarmInfo = e

        If sms.Retry > 0 And Utility.IniConfig.Instance.ModemRedundancyEnabled Then
            _DoNotifyAlarmByRedundamcy(e)
        Else
            _DoNotifyAlarm(e)
        End If

        mobjMutex.ReleaseMutex()

    End Sub


    Private Sub _DoNotifyAlarmByRedundamcy(ByVal e As SMSAlarmInfo)

        Try
            Remoting.configureRemoting()
            ' Activator.GetObject only builds a proxy from the formatted address; nothing is
            ' contacted until GenericSend, so connection errors surface there and land in the
            ' Catch.
            Dim proxy As IModemRedundancyService = DirectCast(Activator.GetObject(GetType(IModemRedundancyService), String.Format(v.fr(1478940674), Utility.IniConfig.Instance.ModemRedundancyIP)), IModemRedundancyService)

            If Not proxy Is Nothing Then
                ' Retry is cleared before the call, so if GenericSend throws, e is left Inactive
                ' with Retry 0 and its next attempt goes through the local modem.
                e.Retry = 0
                RaiseEvent DoVerbose(Me, String.Format(v.fr(1478939657), Utility.IniConfig.Instance.ModemRedundancyIP))
                Utility.Module_Log.WriteToLogFile(String.Format(v.fr(1478939657), Utility.IniConfig.Instance.ModemRedundancyIP), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
                proxy.GenericSend(e.Message)
                ' After a hand-off the message counts as done here: marked TimedOut and its key
                ' queued for removal at the end of the current Run pass.
                e.Status = SMSStatus.TimedOut
                mcolSMSTimedOut.Add(e.Key)
                RaiseEvent DoVerbose(Me, String.Format(v.fr(1478939683), Utility.IniConfig.Instance.ModemRedundancyIP))
                Utility.Module_Log.WriteToLogFile(String.Format(v.fr(1478939683), Utility.IniConfig.Instance.ModemRedundancyIP), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
            End If

        Catch ex As Exception
            e.Status = SMSStatus.Inactive
            RaiseEvent DoVerbose(Me, ex.Message)
            Utility.Module_Log.WriteToLogFile(ex.Message, New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
        End Try

    End Sub


    ''' <summary>
    ''' Sends one message through the local modem while holding the port flag. On success it is
    ''' removed from the queue or moved to WaitingAck; on a failed reply its retry count rises, it
    ''' returns to Inactive and a failure event is raised; an exception also closes the port and
    ''' forces a new set-up.
    ''' </summary>
    Private Sub _DoNotifyAlarm(ByVal e As Object)

        Dim blnPortAcquired As Boolean
        Dim strNum As String
        Dim strTmp As List(Of String)
        Dim nPart As Integer
        Dim x As Integer
        Dim sms As SMSAlarmInfo = Nothing

        Try
            sms = DirectCast(e, SMSAlarmInfo)
            ' Not yet due: back to Inactive without touching the port; Finally still runs but
            ' releases nothing.
            If sms.StartSendingTime > Now Then
                RestoreMesssage(sms)
                RaiseEvent DoVerbose(v.fr(1478939874), v.fr(1478940078) & CStr(sms.StartSendingTime))
                Exit Sub
            End If

            ' Demo limit: the counter rises on each call, so the sixth and later calls show the
            ' notice and return without sending.
            If Utility.IniConfig.Instance.DemoVersion Then
                mintMessageCounter += 1
                If mintMessageCounter > 5 Then
                    SMSServer.ShowMessage(v.fr(1478934697), vbInformation, Application.ProductName)
                    Exit Sub
                End If
            End If
            While IsPortBusy()
                Threading.Thread.Sleep(200)
            End While
            blnPortAcquired = True

            ' Without a ready port the Throw below sends the message through the Catch, which
            ' raises its retry count and requeues it.
            If mblnPortInitialized Then
                If sms.Retry = 0 Then
                    RaiseEvent DoVerbose(Me, v.fr(1478939864) & sms.Name & v.fr(1478937620) & sms.Message)
                End If
                strNum = Trim(sms.Number)
                ' Quotes, CR and LF are stripped because the number is embedded in a command line.
                strNum = strNum.Replace("""", String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty)
                If bPDUMode Then
                    strTmp = EncodePDU(strNum, sms.Message, 7, String.Empty)
                    ' EncodePDU returns items in pairs. strTmp(nPart + 1) goes into the
                    ' command line and strTmp(nPart) is written after the prompt, so Step 2
                    ' handles one pair per message part. A list of 4 items sends two parts.
                    For nPart = 0 To strTmp.Count - 1 Step 2
                        If Utility.IniConfig.Instance.m_bDebugComm Then
                            RaiseEvent DoVerbose(v.fr(1478939874), v.fr(1478939892) & strTmp(nPart + 1) & v.fr(1478941009))
                        End If
                        ' Sends the command carrying the second item of the pair and waits up to
                        ' cintMaxRetry polls for the v.fr(1478939781) prompt, using ReadExisting,
                        ' which returns whatever is buffered without waiting for a line end.
                        mCOMPort.Write(v.fr(1478939892) & strTmp(nPart + 1) & v.fr(1478941009))
                        strBuffer = String.Empty
                        x = 0
                        Do
                            System.Threading.Thread.Sleep(200)
                            x = x + 1
                            strBuffer = mCOMPort.ReadExisting
                        Loop Until InStr(strBuffer, v.fr(1478939781)) Or x > cintMaxRetry Or InStr(strBuffer, v.fr(1478941103)) > 0
                        If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, strBuffer)
                        ' No prompt: the port is closed and marked not ready so a later Run pass
                        ' sets it up again, and the message is requeued with one more retry.
                        If x > cintMaxRetry Or InStr(strBuffer, v.fr(1478941103)) > 0 Then
                            Try
                                If mCOMPort IsNot Nothing Then
                                    mCOMPort.AsyncClose()
                                End If
                            Catch
                            End Try

                            WriteToLogFile(v.fr(1478939805) &
                                           Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939793)) &
                                           v.fr(1478939836) & sms.Message &
                                           v.fr(1478939826) & sms.Number, New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)

                            mblnPortInitialized = False
                            Notifier.SMSRetryIncrement(sms.Key)
                            RestoreMesssage(sms)
                            RaiseEvent PromptInvalid(Me)

                            Exit Sub
                        End If

                        If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, strTmp(nPart))
                        ' Writes the encoded part followed by v.fr(1478939748), then waits up to
                        ' 80 polls of 200 ms, about 16 s, for the modem's result.
                        mCOMPort.Write(strTmp(nPart) & v.fr(1478939748))

                        RaiseEvent DoVerbose(Me, v.fr(1478939973) & sms.Message & v.fr(1478939984) & sms.Number & v.fr(1478940004) & strTmp(nPart) & v.fr(1478939748))

                        WriteToLogFile(v.fr(1478940021) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939913)) &
                                       v.fr(1478918762) & sms.Message &
                                       v.fr(1478939924) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939947)) & sms.Name &
                                       v.fr(1478924800) & sms.Number & v.fr(1478920298), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)

                        strBuffer = String.Empty
                        x = 0
                        Do
                            System.Threading.Thread.Sleep(200)
                            x = x + 1
                            strBuffer = mCOMPort.ReadExisting
                        Loop Until InStr(strBuffer, v.fr(1478941080)) Or InStr(strBuffer, v.fr(1478941103)) Or x > 80
                        If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, strBuffer)

                        ' A failure on any part requeues the whole message, so its earlier parts
                        ' are sent again on the next attempt.
                        If x > 80 Or InStr(strBuffer, v.fr(1478941103)) Then
                            Dim strErrore As String = Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939966)) & v.fr(1478937620) & strBuffer
                            Notifier.SMSRetryIncrement(sms.Key)
                            RaiseEvent SentFailed(Me)
                            WriteToLogFile(v.fr(1478939805) & strErrore, New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                            WriteToLogFile(Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478940107)) &
                                           v.fr(1478918762) & sms.Message &
                                           v.fr(1478939924) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939947)) & sms.Name &
                                           v.fr(1478924800) & sms.Number & v.fr(1478920298), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                            RestoreMesssage(sms)
                            Exit Sub
                        End If
                    Next nPart
                Else ' If bPDUMode Then
                    If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(v.fr(1478939874), v.fr(1478939892) & strNum & v.fr(1478941009))
                    ' Text mode: the number goes between v.fr(1478940121) and v.fr(1478940370),
                    ' and the prompt is awaited with a shorter budget of 100 polls of 50 ms, about
                    ' 5 s.
                    mCOMPort.Write(v.fr(1478940121) & strNum & v.fr(1478940370))

                    strBuffer = String.Empty
                    x = 0
                    Do
                        System.Threading.Thread.Sleep(50)
                        x = x + 1
                        strBuffer = mCOMPort.ReadExisting
                    Loop Until InStr(strBuffer, v.fr(1478939781)) Or x > 100 Or InStr(strBuffer, v.fr(1478941103)) > 0

                    If x > 100 Or InStr(strBuffer, v.fr(1478941103)) > 0 Then

                        Dim strErrore As String = Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939793))
                        Utility.Module_Log.WriteToLogFile(v.fr(1478939805) & strErrore, New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)

                        Utility.Module_Log.WriteToLogFile(Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478940107)) &
                                                          v.fr(1478918762) & sms.Message &
                                                          v.fr(1478939924) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939947)) & sms.Name, New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                        Notifier.SMSRetryIncrement(sms.Key)
                        RestoreMesssage(sms)
                        RaiseEvent PromptInvalid(Me)
                        Exit Sub
                    Else
                        ' Writes the plain message text followed by v.fr(1478939748) once the
                        ' prompt arrived.
                        mCOMPort.Write(sms.Message & v.fr(1478939748))
                    End If


                    RaiseEvent DoVerbose(Me, v.fr(1478939973) & sms.Message & v.fr(1478939984) & sms.Number & v.fr(1478940004) & sms.Message & v.fr(1478939748))

                    Utility.Module_Log.WriteToLogFile(v.fr(1478940021) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939913)) &
                                                      v.fr(1478918762) & sms.Message &
                                                      v.fr(1478939924) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939947)) & sms.Name &
                                                      v.fr(1478924800) & sms.Number & v.fr(1478920298), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)

                    strBuffer = String.Empty
                    x = 0
                    Do
                        System.Threading.Thread.Sleep(200)
                        x = x + 1
                        strBuffer = mCOMPort.ReadExisting
                    Loop Until InStr(strBuffer, v.fr(1478941080)) Or InStr(strBuffer, v.fr(1478941103)) Or x > 80

                    If x > 80 Or InStr(strBuffer, v.fr(1478941103)) Then
                        Dim strErrore As String = Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939966)) & v.fr(1478937620) & strBuffer
                        Notifier.SMSRetryIncrement(sms.Key)
                        RaiseEvent SentFailed(Me)
                        Utility.Module_Log.WriteToLogFile(v.fr(1478939805) & strErrore, New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                        Utility.Module_Log.WriteToLogFile(Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478940107)) &
                                                          v.fr(1478918762) & sms.Message &
                                                          v.fr(1478939924) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939947)) & sms.Name &
                                                          v.fr(1478924800) & sms.Number & v.fr(1478920298), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                        RestoreMesssage(sms)
                        Exit Sub
                    End If

                End If ' If bPDUMode Then

                ' With RepeatSend on, a sent message is kept as WaitingAck for a later resend,
                ' unless its text contains v.fr(1478940137), in which case it is removed just as
                ' when RepeatSend is 0.
                If Utility.IniConfig.Instance.RepeatSend <> 0 Then
                    If sms.Message.Contains(v.fr(1478940137)) Then
                        Notifier.RemoveSMSMessage(sms.Key)
                    Else
                        __doSetAck(sms)
                    End If
                Else
                    Notifier.RemoveSMSMessage(sms.Key)
                End If

                ' MessageSent carries the alarm key that Allarmi.GetAlarmKeyFromMessage takes from
                ' the text.
                RaiseEvent MessageSent(Me, New SMSEventArgs(Allarmi.GetAlarmKeyFromMessage(sms.Message), sms.MessageType, sms.Message, sms.Retry, sms.Number, sms.Name))

                Utility.Module_Log.WriteToLogFile(v.fr(1478940021) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478940146)) &
                                                  v.fr(1478918762) & sms.Message &
                                                  v.fr(1478939924) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939947)) & sms.Name &
                                                  v.fr(1478924800) & sms.Number & v.fr(1478920298), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                Exit Sub
            Else ' If mblnPortInitialized Then
                ' Jumps to the Catch so a port that is not ready is handled the same way as a
                ' serial error.
                Throw New Exception(v.fr(1478940032))
            End If

        Catch ex As Exception
            WriteToLogFile(ex)
            RaiseEvent DoVerbose(v.fr(1478939874), ex.Message)
            ' An exception counts as a failed attempt: the retry count rises, the message returns
            ' to Inactive, and the port is closed and rebuilt from config.
            Notifier.SMSRetryIncrement(sms.Key)
            RestoreMesssage(sms)
            Try
                If mCOMPort IsNot Nothing Then
                    mCOMPort.AsyncClose()
                End If
            Catch
            End Try
            mblnPortInitialized = False
            RaiseEvent ConnectionDown(Me)
            RaiseEvent DoVerbose(Me, ex.Message)
            mCOMPort = Utility.IniConfig.Instance.GetGsmSerialPort

        Finally
            ' Runs on every exit, including early Exit Sub: releases the flag only if it was
            ' taken, and may signal Vitality.
            If blnPortAcquired Then IsPortBusy(PortStatus.Free)
            RaiseVitality()
        End Try

    End Sub

    ''' <summary>
    ''' Looks the entry up by Key in Notifier.SMSMessages under Notifier.ObjLock and sets it
    ''' Inactive so the next pass picks it up; every entry with that key is changed. Callers inside
    ''' Run already hold ObjLock, and SyncLock is re-entrant for the same thread, so this does not
    ''' block there.
    ''' </summary>
    Public Shared Sub RestoreMesssage(ByVal objSMS As SMSAlarmInfo)
        Try
            SyncLock Notifier.ObjLock
                Dim sms As SMSAlarmInfo
                For Each sms In Notifier.SMSMessages
                    If sms.Key = objSMS.Key Then
                        sms.Status = SMSStatus.Inactive
                    End If
                Next
            End SyncLock
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup by key as RestoreMesssage, but moves the entries to WaitingAck, which Run
    ''' resends after RepeatTime minutes.
    ''' </summary>
    Private Sub __doSetAck(ByVal e As SMSAlarmInfo)

        Try
            SyncLock Notifier.ObjLock
                Dim sms As SMSAlarmInfo
                For Each sms In Notifier.SMSMessages
                    If sms.Key = e.Key Then
                        sms.Status = SMSStatus.WaitingAck
                    End If
                Next
            End SyncLock
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Closes the port only when it is open and the flag can be taken at that moment, then releases
    ''' the flag; an error is logged and the flag forced free.
    ''' </summary>
    Private Sub __doTerminatePort()

        Try
            If Not mCOMPort Is Nothing Then
                If (Not mCOMPort Is Nothing AndAlso mCOMPort.IsOpen) And Not IsPortBusy() Then
                    If Not mCOMPort Is Nothing Then
                        mCOMPort.AsyncClose()
                    End If
                    IsPortBusy(PortStatus.Free)
                End If
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
            IsPortBusy(PortStatus.Free)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the signal level into mstrLivelloSegnale, exposed by GetLivelloSegnale. Takes the port
    ''' flag itself; a closed or missing port gives an empty level, and an exception also closes the
    ''' port and forces a new set-up.
    ''' </summary>
    Private Sub GetPhoneSignalLevel()
        Dim blnPortAcquired As Boolean
        Dim x As Integer
        Dim asd As String

        Try
            While IsPortBusy()
                Threading.Thread.Sleep(200)
            End While
            blnPortAcquired = True

            If Not mCOMPort Is Nothing AndAlso mCOMPort.IsOpen() Then
                If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, v.fr(1478939208))
                mCOMPort.Write(v.fr(1478939227))

                asd = String.Empty
                x = 0
                Do
                    System.Threading.Thread.Sleep(200)
                    x = x + 1
                    ' Unlike most loops here, replies are appended, so the v.fr(1478939257) line
                    ' is still in asd when the final marker arrives on a later read.
                    asd = asd & mCOMPort.ReadLine()
                Loop Until InStr(asd, v.fr(1478941080)) Or x > cintMaxRetry Or InStr(asd, v.fr(1478941103)) > 0
                If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, asd)

                ' A timeout or failure reply is logged and returns before the level is touched, so
                ' the previous level stays.
                If x > cintMaxRetry Or InStr(asd, v.fr(1478941103)) > 0 Then
                    Dim strErrore As String = v.fr(1478939245)
                    WriteToLogFile(strErrore, New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                    Exit Sub
                End If

                x = InStr(asd, v.fr(1478939257)) 'If signal present show it
                ' Takes three characters starting four after the v.fr(1478939257) match. A match
                ' at position 10 gives characters 14 to 16, trimmed. With no match the level
                ' becomes empty.
                If x > 0 Then
                    mstrLivelloSegnale = Trim(Mid(asd, x + 4, 3))
                Else
                    mstrLivelloSegnale = String.Empty
                End If
            Else
                mstrLivelloSegnale = String.Empty
            End If
        Catch ex As Exception
            Dim nRes As Integer
            nRes = Err().Number
            Select Case nRes
                Case 8005
                    WriteToLogFile(Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939772)), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                Case Else
                    WriteToLogFile(ex)
            End Select
            Try
                If Not mCOMPort Is Nothing Then mCOMPort.AsyncClose()
            Catch
            End Try
            RaiseEvent ConnectionDown(Me)
            RaiseEvent DoVerbose(Me, ex.Message)
            'Reset...
            mblnPortInitialized = False
            mCOMPort = Utility.IniConfig.Instance.GetGsmSerialPort()
            mstrLivelloSegnale = String.Empty
        Finally
            If blnPortAcquired Then IsPortBusy(PortStatus.Free)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a modem identification into mstrMarcaCell, exposed as MobileBrand. It does not take
    ''' the port flag, so it must only be called while the caller holds it, as __DoInitPort does.
    ''' </summary>
    Private Sub GetModemInfo()

        Dim strGSN As String = String.Empty

        Try

            If Not mCOMPort Is Nothing AndAlso mCOMPort.IsOpen Then
                If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, v.fr(1478939150))
                mCOMPort.Write(v.fr(1478939136))

                System.Threading.Thread.Sleep(500)
                strBuffer = String.Empty

                Dim x As Integer = 0
                Do
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(200)
                    x = x + 1
                    strBuffer = mCOMPort.ReadLine()

                    ' Order matters: once a line containing v.fr(1478939150) is stored, the next
                    ' non-blank line replaces it, trimmed. A line with the token followed by
                    ' "ABC123" leaves strGSN as "ABC123", and later lines no longer replace it as
                    ' long as that text lacks the token.
                    If strGSN.ToUpper.Contains(v.fr(1478939150)) And strBuffer.Trim <> String.Empty Then
                        strGSN = strBuffer.Trim
                    End If
                    If strBuffer.ToUpper.Contains(v.fr(1478939150)) Then strGSN = strBuffer

                Loop Until strBuffer.Contains(v.fr(1478941080)) Or x > cintMaxRetry Or InStr(strBuffer, v.fr(1478941103)) > 0
                If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, strBuffer)
                If x > cintMaxRetry Or InStr(strBuffer, v.fr(1478941103)) > 0 Then
                    WriteToLogFile(v.fr(1478940557) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939153)), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                    ' On timeout or failure, and when no line matched, the brand falls back to
                    ' v.fr(1478939193); success stores the captured text in upper case.
                    mstrMarcaCell = v.fr(1478939193)
                Else
                    WriteToLogFile(v.fr(1478940557) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939341)), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                    strBuffer = UCase(strBuffer)
                    If strGSN = String.Empty Then strGSN = v.fr(1478939193)
                    mstrMarcaCell = UCase(strGSN)
                    x = 0
                End If

            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Mutex wrapper for the incoming-message scan so it cannot interleave with a send or set-up on
    ''' another thread.
    ''' </summary>
    Private Sub __CheckANDNotify()
        mobjMutex.WaitOne()
        __DoCheckandNotify()
        mobjMutex.ReleaseMutex()
    End Sub

    ''' <summary>
    ''' Polls indices 1 to 5: for each it sends v.fr(1478939363) with the index and accumulates the
    ''' reply; when the reply looks like a message it extracts text and sender, sends
    ''' v.fr(1478939396) with the same index and raises MessageReceived. Holds the port flag for the
    ''' whole scan; an exception closes the port and forces a new set-up.
    ''' </summary>
    Private Sub __DoCheckandNotify()
        'Checks if a message is waiting and notifies the connected control for an alarm

        Dim bIgnoreMessage As Boolean
        Dim blnPortAcquired As Boolean
        Dim sms As SMSInfo = Nothing

        Dim n As Integer
        Dim strTempo As String
        Dim strSend As String
        Dim strResp As String
        Dim x As Integer
        Dim nPos As Integer
        Dim nChar As Integer
        Dim y As String
        Dim ksearch As String

        Try
            While IsPortBusy()
                Threading.Thread.Sleep(200)
            End While
            blnPortAcquired = True

            If Not mCOMPort Is Nothing Then
                If mCOMPort.IsOpen Then
                    For n = 1 To 5
                        If Utility.IniConfig.Instance.m_bDebugMemoryAlarm Then WriteToLogFile(v.fr(1478939353) & CStr(n), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
                        x = 0
                        Dim aa0 As String = String.Empty
                        Dim aa1 As String = String.Empty
                        y = String.Empty
                        Dim ss1 As String = v.fr(1478941080)
                        Dim ss2 As String = v.fr(1478941103)
                        strSend = v.fr(1478939363) & CStr(n) & v.fr(1478941009)
                        If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, strSend)
                        mCOMPort.Write(strSend)
                        System.Threading.Thread.Sleep(200)
                        Do
                            Application.DoEvents()
                            System.Threading.Thread.Sleep(150)
                            aa0 = aa0 + mCOMPort.ReadLine()
                            ' aa1 keeps the accumulated text from the first poll where it contains
                            ' v.fr(1478939380); it later marks where the message body starts.
                            If aa0.Contains(v.fr(1478939380)) And aa1 = String.Empty Then
                                aa1 = aa0
                            End If
                            x = x + 1
                        Loop Until InStr(aa0, ss1) > 0 Or InStr(aa0, ss2) > 0 Or x > cintMaxRetry Or InStr(strSend, v.fr(1478941103)) > 0
                        If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, aa0)
                        strResp = aa0
                        ' A timeout or failure reply is logged with the index and raises
                        ' BadResponse, and the scan moves on to the next index.
                        If (x > cintMaxRetry Or InStr(strResp, v.fr(1478941103)) > 0) AndAlso Not bIgnoreMessage Then
                            WriteToLogFile(v.fr(1478939805) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939271)) & CStr(n) & v.fr(1478939282), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                            RaiseEvent BadResponse(Me, New SMSEventArgs(String.Empty, SMSMessageType.Generic, v.fr(1478939321), 0, String.Empty, String.Empty))
                        ElseIf InStr(aa0, ss2) <> 0 AndAlso Not bIgnoreMessage Then
                            If n = 5 Then
                                bIgnoreMessage = True
                            End If
                            WriteToLogFile(v.fr(1478939805) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939271)) & CStr(n) & v.fr(1478939459), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                            RaiseEvent BadResponse(Me, New SMSEventArgs(String.Empty, SMSMessageType.Alarm, v.fr(1478939499), 0, String.Empty, String.Empty))
                        ElseIf InStr(aa0, v.fr(1478939510)) <= 0 And 40 < Len(aa0) Then 'There is a message (one line only) and its len is more than 40 chars
                            mstrNumeroMittente = String.Empty
                            nPos = InStr(aa0, v.fr(1478941080)) 'Delete OK from the buffer
                            If nPos > 0 Then
                                ' Drops the v.fr(1478941080) marker and the two characters before
                                ' it: a marker at position 50 keeps characters 1 to 48.
                                aa0 = Left(aa0, nPos - 2)
                                ' The body starts right after the header text aa1. If no header
                                ' was seen, aa1 is empty, InStr returns 1 and the body is the
                                ' whole trimmed reply.
                                y = Mid(aa0, InStr(aa0, aa1) + aa1.Length)
                                ' If the reply starts with a line feed (code 10), the first
                                ' character of the body is dropped.
                                If Asc(aa0) = 10 Then y = Right(y, Len(y) - 1)

                                If bPDUMode Then
                                    ' PDU mode: DecodePDU supplies both the text and the sender
                                    ' number.
                                    sms = DecodePDU(y)
                                    y = sms.Message
                                    mstrNumeroMittente = sms.Number
                                Else
                                    ' Text mode: the number is read one character at a time from
                                    ' two places after the v.fr(1478923771) match, so a match at
                                    ' position 20 starts at 22, until v.fr(1478936871) or the end
                                    ' of the reply.
                                    nChar = InStr(1, aa0, v.fr(1478923771), CompareMethod.Binary) + 2
                                    strTempo = Mid(aa0, nChar, 1)
                                    While strTempo <> v.fr(1478936871) AndAlso strTempo <> String.Empty 'Number ends with VbCr
                                        mstrNumeroMittente = mstrNumeroMittente + strTempo
                                        nChar = nChar + 1
                                        strTempo = Mid(aa0, nChar, 1)
                                    End While
                                End If

                                aa0 = String.Empty

                                ksearch = v.fr(1478941080)

                                If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, v.fr(1478939396) & CStr(n))
                                ' Sends v.fr(1478939396) for the same index and waits for its
                                ' reply before the message is reported.
                                mCOMPort.Write(v.fr(1478939396) & CStr(n) & v.fr(1478941009))
                                System.Threading.Thread.Sleep(100)

                                Do
                                    Application.DoEvents()
                                    System.Threading.Thread.Sleep(150)
                                    aa0 = aa0 + mCOMPort.ReadLine()
                                    x = x + 1
                                Loop Until InStr(aa0, ksearch) > 0 Or x > cintMaxRetry Or InStr(aa0, v.fr(1478941103)) > 0
                                If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, v.fr(1478939396) & CStr(n))
                                aa0 = String.Empty
                                WriteToLogFile(v.fr(1478940557) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939413)) &
                                               v.fr(1478918762) & y &
                                               v.fr(1478939924) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478939427)) & mstrNumeroMittente,
                                               New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)

                                ' MessageReceived carries the body and the sender; the sender also
                                ' stays readable through SenderNumber.
                                RaiseEvent MessageReceived(Me, New SMSEventArgs(String.Empty, SMSMessageType.Alarm, y, 0, mstrNumeroMittente, String.Empty))
                            End If
                        End If

                    Next n
                End If
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
            Try
                If mCOMPort IsNot Nothing Then
                    mCOMPort.AsyncClose()
                End If
            Catch
            End Try
            mblnPortInitialized = False
            RaiseEvent ConnectionDown(Me)
            RaiseEvent DoVerbose(Me, ex.Message)
            mCOMPort = Utility.IniConfig.Instance.GetGsmSerialPort()
        Finally
            If blnPortAcquired Then IsPortBusy(PortStatus.Free)
            RaiseVitality()
        End Try
    End Sub

    ''' <summary>
    ''' Mutex wrapper for the probe in __DoCheckPort.
    ''' </summary>
    Private Sub __CheckPort()
        mobjMutex.WaitOne()
        __DoCheckPort()
        mobjMutex.ReleaseMutex()
    End Sub

    ''' <summary>
    ''' Probes the modem: opens the port if it is not marked ready, sends the same probe as the
    ''' set-up and waits with 300 ms polls. No answer or a failure reply closes the port and reports
    ''' the connection down.
    ''' </summary>
    Private Sub __DoCheckPort()
        Dim blnPortAcquired As Boolean
        Dim x As Integer

        Try
            While IsPortBusy()
                Threading.Thread.Sleep(200)
            End While
            blnPortAcquired = True

            If Not mblnPortInitialized Then
                mCOMPort.Open()
            End If

            If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, v.fr(1478941067))
            mCOMPort.Write(v.fr(1478941058))
            strBuffer = String.Empty
            x = 0
            Do
                Application.DoEvents()
                System.Threading.Thread.Sleep(300)
                x = x + 1
                strBuffer = mCOMPort.ReadLine()
            Loop Until InStr(strBuffer, v.fr(1478941080)) Or x > cintMaxRetry Or InStr(strBuffer, v.fr(1478941103)) > 0
            If Utility.IniConfig.Instance.m_bDebugComm Then RaiseEvent DoVerbose(Me, strBuffer)

            If x > cintMaxRetry Or InStr(strBuffer, v.fr(1478941103)) > 0 Then
                Try
                    If mCOMPort IsNot Nothing Then
                        mCOMPort.AsyncClose()
                    End If
                Catch
                End Try
                RaiseEvent ConnectionDown(Me)
                mblnPortInitialized = False
                WriteToLogFile(v.fr(1478939805) & Utility.ResourceManagerContainer.Instance.Resourcer.GetString(v.fr(1478941091)), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                Exit Sub
            End If

            ' A successful reply with the port found closed reopens it but clears
            ' mblnPortInitialized, so the next due Run pass runs the full set-up.
            If InStr(strBuffer, v.fr(1478941080)) > 0 AndAlso mCOMPort IsNot Nothing AndAlso Not mCOMPort.IsOpen Then
                mCOMPort.Open()
                mblnPortInitialized = False
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
            Try
                If mCOMPort IsNot Nothing Then
                    mCOMPort.AsyncClose()
                End If
            Catch
            End Try
            RaiseEvent ConnectionDown(Me)
            RaiseEvent DoVerbose(Me, ex.Message)
            mblnPortInitialized = False
            mCOMPort = Utility.IniConfig.Instance.GetGsmSerialPort()
        Finally
            If blnPortAcquired Then IsPortBusy(PortStatus.Free)
        End Try
    End Sub

    ''' <summary>
    ''' Puts every queued message back to Inactive whatever its status, under Notifier.ObjLock;
    ''' called after a successful set-up.
    ''' </summary>
    Private Sub RestoreSMS()
        Try
            SyncLock Notifier.ObjLock
                Dim sms As SMSAlarmInfo
                For Each sms In Notifier.SMSMessages
                    sms.Status = SMSStatus.Inactive
                Next
            End SyncLock
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Limits the Vitality event to one per 5 seconds: last raised at 10:00:00, a call at 10:00:03
    ''' does nothing and one at 10:00:06 raises it. Exceptions from handlers are swallowed.
    ''' </summary>
    Protected Sub RaiseVitality()
        Try
            If lastRaiseVitality.AddSeconds(5) < Date.Now Then
                RaiseEvent Vitality(Me)
                lastRaiseVitality = Date.Now
            End If
        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub

    ' Notify the driver that the service needs to execute.
    Protected Overrides Sub Run()
        ' Each pass has two halves: the modem work, done only when due, and the queue pass, done
        ' every time under Notifier.ObjLock.
        Dim blnRun As Boolean = False
        Dim dtmTimer As DateTime
        Dim iTimeout As Integer = 60

        Try
            dtmTimer = Now()
            ' Due on the first pass or when more than 60 s separate now and mdtmLastTry in either
            ' direction, so a clock set back also triggers it: last 10:00:00 and now 10:01:05
            ' gives 65 s, now 09:58:00 gives 120 s the other way.
            If mblnFirstRun Or
                (DateDiff(DateInterval.Second, dtmTimer, mdtmLastTry) > iTimeout Or DateDiff(DateInterval.Second, mdtmLastTry, dtmTimer) > iTimeout) Then
                blnRun = True
            End If
            ' Run is TRUE if enough time has expired.
            If blnRun Then
                ' Set-up is only tried inside a due pass, so after a pass that completes, the next
                ' attempt comes at least 60 s later unless start or resume sets mblnFirstRun.
                If mblnPortInitialized = False Then
                    __initPort()
                End If

                GetPhoneSignalLevel()

                RaiseVitality()

                ' The scan for incoming messages only runs when both AckParameter and AbilitaSms
                ' are positive.
                If Utility.IniConfig.Instance.AckParameter > 0 And Utility.IniConfig.Instance.AbilitaSms > 0 Then
                    Dim dt As Date = Date.Now
                    If Utility.IniConfig.Instance.m_bTimeDebug Then RaiseEvent DoVerbose(Me, v.fr(1478939448))
                    If Utility.IniConfig.Instance.m_bTimeDebug Then WriteToLogFile(v.fr(1478939448), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                    __CheckANDNotify()
                    If Utility.IniConfig.Instance.m_bTimeDebug Then
                        RaiseEvent DoVerbose(Me, String.Format(v.fr(1478939605), Date.Now - dt))
                        WriteToLogFile(String.Format(v.fr(1478939605), Date.Now - dt), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)
                    End If
                End If

                ' Updated only when the modem half finished without an exception; otherwise the
                ' next pass tries again straight away.
                mblnFirstRun = False
                mdtmLastTry = dtmTimer
            End If
            ' Else If Run is FALSE, continue looping.
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        'Deals with acknowledging and sending

        Dim Messaggio As SMSAlarmInfo
        Dim strChiave As String
        Dim dtmOraInizioEsecuzione As Date

        ' Queue half: runs every pass even when the modem half was skipped, and holds
        ' Notifier.ObjLock for the whole loop, so other users of the queue wait while messages are
        ' sent.
        SyncLock Notifier.ObjLock
            Dim intNumMessaggi As Object = Notifier.SMSMessages.Count
            If intNumMessaggi > 0 Then
                dtmOraInizioEsecuzione = Date.Now
                RaiseEvent DoVerbose(Me, v.fr(1478939532) & intNumMessaggi & v.fr(1478939557))
                If Utility.IniConfig.Instance.m_bTimeDebug Then WriteToLogFile(v.fr(1478939532) & intNumMessaggi & v.fr(1478939557), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)

                ' Works on a copy of Count items so entries can be removed by key after the loop
                ' without disturbing the walk.
                Dim messaggi(CInt(intNumMessaggi - 1)) As SMSAlarmInfo
                Notifier.SMSMessages.CopyTo(messaggi, 0)
                For Each Messaggio In messaggi
                    Select Case Messaggio.Status
                        Case SMSStatus.Inactive
                            ' Inactive entries are eligible only within NotifyTimeout minutes of
                            ' OnDate: with 30 minutes and OnDate 10:00, a pass at 10:20 may send
                            ' and one at 10:31 times the entry out. Inside the window a passed
                            ' StopSendingTime, when set, times it out; otherwise it is sent once
                            ' StartSendingTime is past.
                            If DateAdd(DateInterval.Minute, Utility.IniConfig.Instance.NotifyTimeout, Messaggio.OnDate) >= Now Then
                                If Messaggio.StopSendingTime <> Date.MinValue AndAlso Now >= Messaggio.StopSendingTime Then
                                    ' MessageNotSent is raised only for entries whose Retry is
                                    ' above 0.
                                    Messaggio.Status = SMSStatus.TimedOut
                                    If Messaggio.Retry > 0 Then
                                        RaiseEvent MessageNotSent(Me, New SMSEventArgs(Allarmi.GetAlarmKeyFromMessage(Messaggio.Message), Messaggio.MessageType, Messaggio.Message, Messaggio.Retry, Messaggio.Number, Messaggio.Name))
                                    End If
                                    mcolSMSTimedOut.Add(Messaggio.Key)
                                ElseIf Messaggio.StartSendingTime < Now Then
                                    ' Marked Sending before the call; the send itself moves the
                                    ' entry on to removal, WaitingAck or back to Inactive.
                                    Messaggio.Status = SMSStatus.Sending
                                    __DoNotifyAlarm(Messaggio)
                                End If
                            Else
                                Messaggio.Status = SMSStatus.TimedOut
                                If Messaggio.Retry > 0 Then
                                    RaiseEvent MessageNotSent(Me, New SMSEventArgs(Allarmi.GetAlarmKeyFromMessage(Messaggio.Message), Messaggio.MessageType, Messaggio.Message, Messaggio.Retry, Messaggio.Number, Messaggio.Name))
                                End If
                                mcolSMSTimedOut.Add(Messaggio.Key)
                            End If
                        Case SMSStatus.WaitingAck
                            ' Entries waiting for an acknowledgement are acted on only when
                            ' RepeatSend is on; ForceSingleSend or an expired window times them
                            ' out, otherwise they are resent RepeatTime minutes after SendingTime,
                            ' so RepeatTime 5 and SendingTime 10:00 resends from 10:05.
                            If Not Utility.IniConfig.Instance.RepeatSend = 0 Then
                                If Not Messaggio.ForceSingleSend And DateAdd(DateInterval.Minute, Utility.IniConfig.Instance.NotifyTimeout, Messaggio.OnDate) >= Now Then
                                    If Messaggio.StopSendingTime <> Date.MinValue AndAlso Now >= Messaggio.StopSendingTime Then
                                        Messaggio.Status = SMSStatus.TimedOut
                                        mcolSMSTimedOut.Add(Messaggio.Key)
                                    ElseIf DateAdd(DateInterval.Minute, Utility.IniConfig.Instance.RepeatTime, Messaggio.SendingTime) <= Now Then
                                        Messaggio.Status = SMSStatus.Sending
                                        __DoNotifyAlarm(Messaggio)
                                    End If
                                Else
                                    Messaggio.Status = SMSStatus.TimedOut
                                    mcolSMSTimedOut.Add(Messaggio.Key)
                                End If
                            End If
                        Case SMSStatus.TimedOut
                            ' Entries already TimedOut are collected for removal with the rest.
                            mcolSMSTimedOut.Add(Messaggio.Key)
                    End Select
                Next

                'Remove from sms table and release coms
                For Each strChiave In mcolSMSTimedOut
                    ' Removal runs after the loop, so the copy being walked is unaffected.
                    Notifier.RemoveSMSMessage(strChiave)
                Next

                ' Cleared so keys do not carry over into the next pass.
                mcolSMSTimedOut.Clear()

                RaiseEvent DoVerbose(Me, String.Format(v.fr(1478939570), Date.Now - dtmOraInizioEsecuzione))
                If Utility.IniConfig.Instance.m_bTimeDebug Then WriteToLogFile(String.Format(v.fr(1478939570), Date.Now - dtmOraInizioEsecuzione), New StackTrace().GetFrame(0).GetMethod.Name, MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.ErrorLog)

            End If
        End SyncLock
    End Sub
End Class
