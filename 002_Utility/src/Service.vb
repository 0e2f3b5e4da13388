Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Threading

''' <summary>
''' Base for a job that runs in repeated cycles on its own background thread. Its state is the
''' ServiceStatus flag set in m_enmStatus. Subclasses supply Run, which does one cycle.
''' </summary>
<ComSourceInterfaces(GetType(IServiceEvents))> _
<ClassInterface(ClassInterfaceType.None)> _
<ComVisible(True), Guid("6B88719E-1B5D-4ffd-BCE0-09A0F23CA538")> _
Public MustInherit Class Service
    Inherits ManagedEntity
    Implements IKeyIdentifiable(Of String), IService

    Public Event ServiceStopped As ServiceStatusChangedEventHandler
    Public Event ServiceStarted As ServiceStatusChangedEventHandler
    Public Event ServicePaused As ServiceStatusChangedEventHandler
    Public Event ServiceResumed As ServiceStatusChangedEventHandler
    Public Event StatusChanged As ServiceStatusChangedEventHandler

    ''' <summary>
    ''' m_Locker serialises StartService. m_Lock guards the pause handshake with the worker thread.
    ''' </summary>
    Private m_Locker As Object = New Object()
    Private m_Lock As MutexHelper = New MutexHelper()
    ''' <summary>
    ''' While paused, the thread that called PauseService holds this mutex. The worker blocks on it
    ''' until ResumeService releases it. Mutex ownership is per thread, so PauseService and
    ''' ResumeService must be called on the same thread.
    ''' </summary>
    Private m_mutStatus As Mutex = New Mutex()
    Private m_blnPaused As Boolean
    ''' <summary>
    ''' The OLE Automation zero date marks a service that has never run a cycle.
    ''' </summary>
    Private m_dateLastRun As Date = Date.FromOADate(0)
    Private m_blnAddedToCollection As Boolean
    Private m_intWaitTime As Integer
    Private m_intTimeout As Integer
    Private m_thrThread As Thread
    Private m_blnPausing As Boolean
    Private m_blnRunning As Boolean
    ''' <summary>
    ''' A new service starts with no flags set. ReadConfiguration then sets or clears Enabled.
    ''' </summary>
    Private m_enmStatus As ServiceStatus = CType(0, ServiceStatus)

    Protected MustOverride Sub Run()

#Region "Constructor"
    Protected Sub New(ByVal strName As String, ByVal strDescription As String)
        MyBase.New(strName, strDescription)
        ' This runs before the derived constructor body. WaitTime and Timeout are still 0 here, so
        ' 0 is the fallback when the INI file has no value.
        ReadConfiguration()
    End Sub
#End Region

#Region "Properties"
    ReadOnly Property Description() As String Implements IService.Description
        Get
            Return MyBase.Description
        End Get
    End Property

    <Description("Enables or disables the service")> _
    <Category("General")> _
    Public Property Enabled() As Boolean Implements IService.Enabled
        Get
            Return CBool(m_enmStatus And ServiceStatus.Enabled)
        End Get

        Set(ByVal value As Boolean)
            Dim enmPrevious As ServiceStatus = m_enmStatus
            If value = True Then
                m_enmStatus = m_enmStatus Or ServiceStatus.Enabled
            Else
                m_enmStatus = m_enmStatus And (Not ServiceStatus.Enabled)
            End If
            ' StatusChanged is raised only when the bit actually flips. Assigning the current
            ' value raises nothing.
            If enmPrevious <> m_enmStatus Then
                OnStatusChanged(m_enmStatus, enmPrevious)
            End If
        End Set
    End Property

    ReadOnly Property Key() As String Implements IKeyIdentifiable(Of String).Key
        Get
            Return Name
        End Get
    End Property

    <Description("Last time the service run")> _
    <Category("Run")> _
    ReadOnly Property LastRun() As Date Implements IService.LastRun
        Get
            Return m_dateLastRun
        End Get
    End Property

    ReadOnly Property Name() As String Implements IService.Name
        Get
            Return MyBase.Name
        End Get
    End Property

    <Browsable(False)> _
    ReadOnly Property Status() As ServiceStatus Implements IService.Status
        Get
            Return m_enmStatus
        End Get
    End Property

    <Description("The time elapsed before the service reach the timeout")> _
    <Category("Run")> _
    Property Timeout() As Integer Implements IService.Timeout
        Get
            Return m_intTimeout
        End Get
        Set(ByVal Value As Integer)
            m_intTimeout = Value
        End Set
    End Property

    <Description("The time to wait beetwen two consecutive cycles")> _
    <Category("Run")> _
    Property WaitTime() As Integer Implements IService.WaitTime
        Get
            Return m_intWaitTime
        End Get

        Set(ByVal value As Integer)
            m_intWaitTime = value
        End Set
    End Property

    ''' <summary>
    ''' Clearing Runnable, or Enabled, ends the worker loop after the current cycle and its sleep.
    ''' </summary>
    Protected WriteOnly Property Runnable() As Boolean
        Set(ByVal value As Boolean)
            Dim enmPrevious As ServiceStatus = m_enmStatus
            If value = True Then
                m_enmStatus = m_enmStatus Or ServiceStatus.Runnable
            Else
                m_enmStatus = m_enmStatus And (Not ServiceStatus.Runnable)
            End If
            If enmPrevious <> m_enmStatus Then
                OnStatusChanged(m_enmStatus, enmPrevious)
            End If
        End Set
    End Property
#End Region

#Region "Methods"
    Public Overridable Sub StartService() Implements IService.StartService
        Try
            SyncLock m_Locker
                ' A second call is ignored while Started or Starting is set. Without both Runnable
                ' and Enabled the call returns and does nothing.
                If (m_enmStatus And ServiceStatus.Started) = 0 And (m_enmStatus And ServiceStatus.Starting) = 0 Then
                    If (m_enmStatus And ServiceStatus.Runnable) > 0 And (m_enmStatus And ServiceStatus.Enabled) > 0 Then
                        ' Registers the service once with the supervising registry. A different
                        ' instance with the same key causes an exception.
                        If m_blnAddedToCollection = False Then
                            Dim objServices As ServiceCollection = ServiceCollection.Instance
                            Dim objService As Service
                            objService = objServices.ItemByKey(Key)
                            If objService Is Nothing Then
                                objServices.Add(Me)
                                m_blnAddedToCollection = True
                            Else
                                If Not objService.Equals(Me) Then
                                    Throw New ApplicationException("A service named " & Name & " is already in the ServiceCollection")
                                End If
                            End If
                        End If

                        m_thrThread = New Thread(New ThreadStart(AddressOf RunThread))
                        m_thrThread.SetApartmentState(ApartmentState.MTA)
                        m_thrThread.Name = Name
                        ' A background thread does not keep the process alive.
                        m_thrThread.IsBackground = True
                        ' Set before Start so that RunThread sees Starting and calls OnStart
                        ' exactly once.
                        m_enmStatus = m_enmStatus Or ServiceStatus.Starting
                        m_thrThread.Start()
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Values are written as text, and ReadConfiguration parses them back.
    ''' </summary>
    Public Overridable Sub WriteConfiguration()
        Dim strEnabled As String
        Dim objIniFile As IniFileManager
        If Enabled = False Then
            strEnabled = "False"
        Else
            strEnabled = "True"
        End If
        objIniFile = New IniFileManager(Environment.GetEnvironmentVariable("SystemRoot") & "\WinSpool.ini")
        objIniFile.SetIniString("Services\Status", "Services\" & Name, "Enabled", strEnabled)
        strEnabled = CStr(m_intWaitTime)
        objIniFile.SetIniString("Services\Status", "Services\" & Name, "WaitTime", strEnabled)
        strEnabled = CStr(m_intTimeout)
        objIniFile.SetIniString("Services\Status", "Services\" & Name, "Timeout", strEnabled)
    End Sub

    Public Sub ReadConfiguration()
        Dim objIniFile As IniFileManager
        objIniFile = New IniFileManager(Environment.GetEnvironmentVariable("SystemRoot") & "\WinSpool.ini")

        ' A missing key counts as enabled. Only the exact text "False" disables, so "false" leaves
        ' the service enabled.
        Dim strInfo As String = objIniFile.GetIniString("Services\" & Name, "Enabled", "True")
        If strInfo.Trim = "False" Then
            m_enmStatus = m_enmStatus And Not ServiceStatus.Enabled
        Else
            m_enmStatus = m_enmStatus Or ServiceStatus.Enabled
        End If

        Dim intResult As Integer
        ' The current value is the default. Text that does not parse leaves the field unchanged.
        strInfo = objIniFile.GetIniString("Services\" & Name, "WaitTime", CStr(WaitTime))
        If Integer.TryParse(strInfo, intResult) Then
            m_intWaitTime = intResult
        End If

        strInfo = objIniFile.GetIniString("Services\" & Name, "Timeout", CStr(Timeout))
        If Integer.TryParse(strInfo, intResult) Then
            m_intTimeout = intResult
        End If
    End Sub

    ''' <summary>
    ''' Sets m_blnPausing, and the worker pauses at the start of its next cycle. The Paused flag is
    ''' set here only once a cycle has completed; otherwise the worker sets it. Errors are logged,
    ''' not thrown.
    ''' </summary>
    Public Overridable Sub PauseService() Implements IService.PauseService
        Dim blnLocked As Boolean
        Try
            blnLocked = m_Lock.Lock().Owned
            Dim enmPrevious As ServiceStatus = m_enmStatus
            If (m_enmStatus And ServiceStatus.Paused) = 0 Then
                m_mutStatus.WaitOne()
                m_blnPausing = True
                If m_blnRunning = True Then
                    m_enmStatus = m_enmStatus Or ServiceStatus.Paused
                    OnStatusChanged(m_enmStatus, enmPrevious)
                    m_blnPaused = True
                End If
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        Finally
            If blnLocked Then
                Call m_Lock.Unlock()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Releasing the mutex lets the blocked worker continue. If called from a thread other than the
    ''' one that paused, ReleaseMutex throws, and that exception is rethrown.
    ''' </summary>
    Public Overridable Sub ResumeService() Implements IService.ResumeService
        Dim blnLocked As Boolean
        Try
            blnLocked = m_Lock.Lock().Owned
            Dim enmPrevious As ServiceStatus = m_enmStatus
            If (m_enmStatus And ServiceStatus.Paused) > 0 Then
                m_mutStatus.ReleaseMutex()
                m_enmStatus = CInt(m_enmStatus) And Not ServiceStatus.Paused
                OnStatusChanged(m_enmStatus, enmPrevious)
                m_blnPaused = False
                m_blnPausing = False
            End If
        Catch E As Exception
            Throw E
        Finally
            If blnLocked Then
                m_Lock.Unlock()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while a worker thread exists. The base OnStop is empty, so what stopping does
    ''' depends on the override. Errors are logged.
    ''' </summary>
    Public Overridable Sub StopService() Implements IService.StopService
        Try
            If m_thrThread IsNot Nothing Then
                OnStop()
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A Timeout of 0 or less turns the check off. Example: the last cycle started at 10:00:00 with
    ''' Timeout 30000. If Running is still set after 10:00:30, the service is stopped. The sleep
    ''' between cycles does not count, because Running is clear then.
    ''' </summary>
    Public Sub CheckTimeout()
        If m_intTimeout > 0 Then
            If (m_enmStatus And ServiceStatus.Running) > 0 Then
                If m_dateLastRun.AddMilliseconds(m_intTimeout) < Now() Then
                    WriteToLogFile("The service " & Name & " was forced to stop because runned more of the time setted", New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)
                    StopService()
                End If
            End If
        End If
    End Sub
#End Region

#Region "Overridable Methods"
    Protected Overridable Sub OnStart()
    End Sub

    Protected Overridable Sub OnStop()
    End Sub

    Protected Overridable Sub OnPause()
    End Sub

    Protected Overridable Sub OnResumePause()
    End Sub

    Protected Sub Sleep(ByVal intSleepTime As Integer)
        Thread.Sleep(intSleepTime)
    End Sub

    ''' <summary>
    ''' Body of the worker thread. It calls OnStart once, then loops Run and Sleep while both
    ''' Runnable and Enabled are set.
    ''' </summary>
    Private Sub RunThread()
        Dim blnIsLocked As Boolean
        Dim blnPausing As Boolean
        Dim enmPrevious As ServiceStatus
        Try
            enmPrevious = m_enmStatus

            'Start the service
            If (m_enmStatus And ServiceStatus.Starting) > 0 Then
                OnStart()
                m_enmStatus = (m_enmStatus And Not ServiceStatus.Starting) Or ServiceStatus.Started
                OnStatusChanged(m_enmStatus, enmPrevious)
            End If

            'Service’s main cycle
            Do While (m_enmStatus And ServiceStatus.Runnable) > 0 And (m_enmStatus And ServiceStatus.Enabled) > 0
                ' Reads the pausing request under the lock. m_blnRunning stays False while a cycle
                ' is in progress, so PauseService leaves the Paused flag to this thread.
                blnIsLocked = m_Lock.Lock().Owned
                blnPausing = m_blnPausing
                enmPrevious = m_enmStatus
                m_blnRunning = False
                Call m_Lock.Unlock()
                blnIsLocked = False

                If blnPausing Then
                    'Pause the service
                    OnPause()
                    m_enmStatus = m_enmStatus Or ServiceStatus.Paused
                    If m_enmStatus <> enmPrevious Then
                        OnStatusChanged(m_enmStatus, enmPrevious)
                    End If

                    'Wait for the resume
                    m_mutStatus.WaitOne()
                    ' Released at once, so the worker never keeps the mutex and a later
                    ' PauseService can take it again.
                    m_mutStatus.ReleaseMutex()
                    enmPrevious = m_enmStatus
                    m_enmStatus = m_enmStatus And Not ServiceStatus.Paused
                    OnStatusChanged(m_enmStatus, enmPrevious)
                    OnResumePause()
                End If

                enmPrevious = m_enmStatus
                ' The cycle start time, used as the reference point by CheckTimeout.
                m_dateLastRun = Now
                m_enmStatus = m_enmStatus Or ServiceStatus.Running
                OnStatusChanged(m_enmStatus, enmPrevious)

                'Run cycle
                Run()

                enmPrevious = m_enmStatus
                m_enmStatus = m_enmStatus And Not ServiceStatus.Running
                OnStatusChanged(m_enmStatus, enmPrevious)
                ' Set after each completed cycle. From then on PauseService can mark the service
                ' Paused itself.
                m_blnRunning = True

                'Sleep until the next cycle
                Thread.Sleep(m_intWaitTime)
            Loop

            ' Clearing Started raises ServiceStopped, and the cleared flags allow StartService to
            ' start a new thread.
            enmPrevious = m_enmStatus
            m_enmStatus = m_enmStatus And Not ServiceStatus.Starting
            m_enmStatus = m_enmStatus And Not ServiceStatus.Started
            m_enmStatus = m_enmStatus And Not ServiceStatus.Running
            m_thrThread = Nothing
            OnStatusChanged(m_enmStatus, enmPrevious)
        Catch ex As ThreadAbortException
            ' StopThread calls ResetAbort, so the abort is not raised again when this handler
            ' ends.
            StopThread()
        Catch ex As Exception
            WriteToLogFile(ex)
        Finally
            If blnIsLocked Then
                Call m_Lock.Unlock()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' StatusChanged is raised first. Then specific events follow from the Paused and Started bit
    ''' transitions. Example: going from Started|Paused to Started raises StatusChanged, then
    ''' ServiceResumed. Handler exceptions are logged and not propagated, so a failing handler does
    ''' not end the worker loop.
    ''' </summary>
    Private Sub OnStatusChanged(ByVal enmCurrentStatus As ServiceStatus, ByVal enmPreviousStatus As ServiceStatus)
        Dim objEventArgs As ServiceStatusChangedEventArgs
        Try
            objEventArgs = New ServiceStatusChangedEventArgs(enmCurrentStatus, enmPreviousStatus)
            RaiseEvent StatusChanged(Me, objEventArgs)
            If (enmCurrentStatus And ServiceStatus.Paused) > 0 And (enmPreviousStatus And ServiceStatus.Paused) = 0 Then
                RaiseEvent ServicePaused(Me, objEventArgs)
            End If
            If (enmCurrentStatus And ServiceStatus.Paused) = 0 And (enmPreviousStatus And ServiceStatus.Paused) > 0 Then
                RaiseEvent ServiceResumed(Me, objEventArgs)
            End If
            If (enmCurrentStatus And ServiceStatus.Started) > 0 And (enmPreviousStatus And ServiceStatus.Started) = 0 Then
                RaiseEvent ServiceStarted(Me, objEventArgs)
            End If
            If (enmCurrentStatus And ServiceStatus.Started) = 0 And (enmPreviousStatus And ServiceStatus.Started) > 0 Then
                RaiseEvent ServiceStopped(Me, objEventArgs)
            End If
        Catch ex As COMException
            ' A COMException with this error code is dropped without being logged.
            If ex.ErrorCode <> &H80010007 Then
                WriteToLogFile(ex)
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    Private Sub StopThread()
        Dim blnLockCreated As Boolean
        Try
            System.Threading.Thread.ResetAbort()
            blnLockCreated = m_Lock.Lock().Owned
            OnStop()
        Catch ex As Exception
            WriteToLogFile(ex)
        Finally
            If blnLockCreated Then
                Call m_Lock.Unlock()
            End If
        End Try
    End Sub

#End Region
End Class
