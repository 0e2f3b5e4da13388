Imports System.Threading
Imports Utility
Imports Utility.Module_Log
Imports Utility.Utilities

''' <summary>
''' Monitors one Citect alarm cluster. It holds one CtAPI connection, to the primary or the
''' standby server, and runs at most one polling pass at a time on a background thread. Each
''' pass rebuilds the current alarms and reconciles them with the past alarms, which drive the
''' notifications and SMS acknowledgement.
''' </summary>
Public Class Cluster
    '
    ' Variabili private
    '
    ' Nome del cluster
    Private msClusterName As String
    ' ID del cluster
    Private msClusterID As String
    ' Server primario sul cluster
    Private m_objPrimaryServer As Server
    ' Server secondario sul cluster
    Private m_objStandByServer As Server
    ' Indica se il cluster ha server ridondati
    Private mblnRedundancyEnabled As Boolean
    ' Indica se rimanere connessi al server attivo
    Private mblnConnectToActiveServer As Boolean
    ' Indica se inviare gli SMS solo da un server attivo
    Private mblnSendOnlyFromActiveServer As Boolean
    ' Collezione degli allarmi correnti
    Private colCurrentAlarms As AlarmCollection
    ' Collezione degli allarmi storici
    Private colPastAlarms As AlarmCollection
    ' Indica se Citect è attivo
    Private mblnCitectActive As Boolean
    ' Indica se il server allarmi è attivo
    Private m_blnServerActive As Boolean
    ' Indica se è in corso un nuovo tentativo di connessione
    Private m_blnRetrying As Boolean
    ' Indica se il server è connesso al primario
    Private m_blnConnectingToPrimary As Boolean
    ' Indirizzo IP del server attivo
    Private m_strActiveServer As String
    ' Utente del server attivo
    Private m_strActiveServerUser As String
    ' Password del server attivo
    Private m_strActiveServerPassword As String
    ' Server usato per la costruzione del messaggio
    Private m_strConnectionServer As String
    ' Rappresenta il formato della data
    Private m_strShortDateFormat As String
    ' Version of Citect
    Private m_iCitectVersion As Integer
    ' Date dell'ultima connessione al server
    Private m_datLastStatusChange As Date
    ' ClusterStatus
    Private m_blnIsBusy As Boolean
    ' Mutex per la sezione critica del cluster
    Private mtxIsBusy As Mutex
    ' thread preposto al controllo degli allarmi
    Private m_thrCheckAlarms As Thread
    ' Handle della ricerca degli allarmi correnti
    Private m_iCurrAlarmRecord As Integer
    ' Handle della connessione a Citect
    Private m_iCtAPI_Found As Integer
    Private m_iHOA_Found As Integer
    ' Record attualmente letto
    Private m_iRecordCurrentAlarm As Integer
    Private m_strCitectErrorMsg As String = New String(" "c, 256)

    ''' <summary>
    ''' All these events are raised on the monitoring thread during a pass; DoAcknowledge raises
    ''' DoVerbose on its caller's thread. Windows Forms handlers must marshal to the UI thread.
    ''' </summary>
    Public Event NotifyAlarm(ByVal sender As Object, ByVal e As AlarmEventArgs)
    Public Event NotifyMessage(ByVal sender As Object, ByVal text As String)
    Public Event Refreshed(ByVal sender As Object)
    Public Event DoVerbose(ByVal sender As Object, ByVal sMessage As String)

    ''' <summary>
    ''' Unchanged tests the flag and claims it if free, Busy forces it set, and Free releases
    ''' it.
    ''' </summary>
    Protected Enum ClusterStatus
        Unchanged
        Busy
        Free
    End Enum

    '
    ' Funzioni pubbliche
    '
    ' Istanza del cluster
    Public Sub New(ByVal strName As String, ByVal strID As String)
        msClusterName = strName
        msClusterID = strID

        colCurrentAlarms = New AlarmCollection
        colPastAlarms = New AlarmCollection
        ' An unnamed mutex, so it only serializes access to this instance's busy flag within
        ' the process.
        mtxIsBusy = New Mutex
    End Sub

    '
    ' Proprietà pubbliche
    '
    ' Nome del cluster
    Public ReadOnly Property Name() As String
        Get
            Return msClusterName
        End Get
    End Property
    ' ID del cluster
    Public ReadOnly Property ID() As String
        Get
            Return msClusterID
        End Get
    End Property
    ' Server primario sul cluster
    Public ReadOnly Property PrimaryServer() As Server
        Get
            Return m_objPrimaryServer
        End Get
    End Property
    ' Server secondario sul cluster
    Public ReadOnly Property StandByServer() As Server
        Get
            Return m_objStandByServer
        End Get
    End Property
    ' Indica se il cluster ha server ridondati
    Public Property RedundancyEnabled() As Boolean
        Get
            Return mblnRedundancyEnabled
        End Get
        Set(ByVal Value As Boolean)
            mblnRedundancyEnabled = Value
        End Set
    End Property
    ' Indica se rimanere connessi al server attivo
    Public Property ConnectToActiveServer() As Boolean
        Get
            Return mblnConnectToActiveServer
        End Get
        Set(ByVal Value As Boolean)
            mblnConnectToActiveServer = Value
        End Set
    End Property
    ' Indica se inviare gli SMS solo da un server attivo
    Public Property SendOnlyFromActiveServer() As Boolean
        Get
            Return mblnSendOnlyFromActiveServer
        End Get
        Set(ByVal Value As Boolean)
            mblnSendOnlyFromActiveServer = Value
        End Set
    End Property
    ' Indirizzo IP del server attivo
    Public ReadOnly Property ActiveServer() As String
        Get
            Return m_strActiveServer
        End Get
    End Property
    ' Indica se Citect è attivo
    Public ReadOnly Property CitectActive() As Boolean
        Get
            Return mblnCitectActive
        End Get
    End Property
    ' Indica se il server è attivo
    Public ReadOnly Property ServerActive() As Boolean
        Get
            Return m_blnServerActive
        End Get
    End Property
    ''' <summary>
    ''' After a connect without redundancy this is always True. With redundancy it tells which
    ''' server the next open will target.
    ''' </summary>
    Public ReadOnly Property ConnectingToPrimary() As Boolean
        Get
            Return m_blnConnectingToPrimary
        End Get
    End Property
    ' Formato data
    Public ReadOnly Property ShortDateFormat() As String
        Get
            ' Read from the server at connect time and empty until then. It is used to decode
            ' every alarm date.
            Return m_strShortDateFormat
        End Get
    End Property

    ''' <summary>
    ''' Acts as a test-and-set lock guarded by mtxIsBusy. With Unchanged it claims a free
    ''' cluster and returns False, meaning the caller now owns the pass. If the cluster is
    ''' already busy it returns True and the caller must back off. Free releases the lock.
    ''' </summary>
    Protected Function IsBusy(Optional ByVal status As ClusterStatus = ClusterStatus.Unchanged) As Boolean
        mtxIsBusy.WaitOne()

        Select Case status
            Case ClusterStatus.Busy
                m_blnIsBusy = True
                IsBusy = m_blnIsBusy
            Case ClusterStatus.Free
                m_blnIsBusy = False
                IsBusy = m_blnIsBusy
                ' Clearing the thread reference on release lets the next CheckAlarms call
                ' start a new worker.
                m_thrCheckAlarms = Nothing
            Case ClusterStatus.Unchanged
                If m_blnIsBusy Then
                    IsBusy = True
                Else
                    m_blnIsBusy = True
                    IsBusy = False
                    ' Starts the 30-minute watchdog window for the pass that has just claimed
                    ' the flag.
                    m_datLastStatusChange = Now
                End If
        End Select

        ' Watchdog. If a pass has held the busy flag for more than 30 minutes without
        ' refreshing m_datLastStatusChange, the worker thread is aborted. Its Finally then
        ' frees the flag. Long loops must keep refreshing the timestamp, or they will be cut
        ' off.
        If IsBusy AndAlso m_datLastStatusChange.AddMinutes(30) < Now AndAlso m_thrCheckAlarms IsNot Nothing Then
            m_thrCheckAlarms.Abort()
            m_thrCheckAlarms = Nothing
        End If

        mtxIsBusy.ReleaseMutex()
    End Function

    ' Imposta i valori dei server primari e secondari
    Public Sub SetServer(ByVal objServer As Server, ByVal blnPrimary As Boolean)
        ' Only the address used by the next ctOpen is reset here. Any connection that is
        ' already open stays open. Setting the primary always forces the next connect to start
        ' from the primary.
        If blnPrimary = False Then
            m_objStandByServer = objServer

            If Not m_blnConnectingToPrimary Then
                m_strActiveServer = String.Empty
            End If
        ElseIf blnPrimary = True Then
            m_objPrimaryServer = objServer
            m_strActiveServer = String.Empty
        End If
    End Sub

    ' Imposta il valore del nome del cluster
    Public Sub SetName(ByVal strName As String)
        msClusterName = strName
    End Sub

    ' Controlla gli allarmi con il citect attivo e senza sovra carico
    Public Sub CheckAlarms()
        ' When this returns False the busy flag is already set. From this point the worker's
        ' Finally owns releasing it, so only one pass per cluster runs at a time.
        If IsBusy(ClusterStatus.Unchanged) = True Then
            Exit Sub
        End If
        ' Spawn a new thread to monitor the one server
        If m_thrCheckAlarms Is Nothing Then
            m_thrCheckAlarms = New Thread(AddressOf CheckAlarmsFromConnectionString)

            ' A background thread does not keep the process alive at shutdown. All events
            ' raised during the pass run on this thread, not on the UI thread.
            m_thrCheckAlarms.IsBackground = True
            m_thrCheckAlarms.Start()
        End If
    End Sub

    ''' <summary>
    ''' One monitoring pass. It first connects if needed, then checks whether the alarm server
    ''' is active and may switch to the other server. If still connected, it rebuilds the
    ''' current alarm snapshot and reconciles it with the past alarms. The pass is always ended
    ''' by IsBusy(Free) in Finally.
    ''' </summary>
    Private Sub CheckAlarmsFromConnectionString()
        Dim blnStarted As Boolean
        Dim ierrorcode As Integer
        Dim itotalcount As Integer
        Dim objPrompt As frmMessage
        Dim strCommand As String
        Dim strCitectMessage As String = New String(" "c, 256)

        Try
            Dim iInAlarmValue As Integer
            Dim iRedundantAlarmValue As Integer
            Dim sCategories As String()

            ' Set as the very first step so that Finally releases the busy flag on any exit
            ' path, including exceptions and thread abort.
            blnStarted = True

            ' If no active server, use the primary
            If m_strActiveServer = String.Empty Then
                ' An empty address always falls back to the primary server. SetServer and a
                ' failed connect both clear the address to force this.
                m_strActiveServer = m_objPrimaryServer.IPAddress
                m_strActiveServerUser = m_objPrimaryServer.User
                m_strActiveServerPassword = m_objPrimaryServer.Password
            End If

            If mblnCitectActive = False Then
                RaiseEvent DoVerbose(Me, "Establishing a connection to the citect : " + m_strActiveServer)

                ' A handle greater than 0 means connected. Every later CtApi call in this
                ' class uses this handle, and it is reset to 0 whenever the connection is
                ' closed.
                m_iCtAPI_Found = CtApi.ctOpen(m_strActiveServer, m_strActiveServerUser, m_strActiveServerPassword, 0)

                WriteToLogFile("Connecting to " + m_strActiveServer, New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)

                If m_iCtAPI_Found > 0 Then
                    WriteToLogFile("Connection to " + ResourceManagerContainer.Instance.Resourcer.GetString("MessageControlSystemFound") + " " + m_strActiveServer, New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)

                    RaiseEvent DoVerbose(Me, "Connection to " + m_strActiveServer + " established")

                    mblnCitectActive = True

                    ierrorcode = CtApi.ctCicode(m_iCtAPI_Found, "GetLastError()", strCitectMessage)

                    If PulisciStringa(strCitectMessage) <> String.Empty Then
                        WriteToLogFile("ctCicode error: " + PulisciStringa(strCitectMessage), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)

                        RaiseEvent DoVerbose(Me, "ctCicode error: " + PulisciStringa(strCitectMessage))
                    End If

                    ' Legge la versione e il formato della data del cluster
                    ierrorcode = CtApi.ctCicode(m_iCtAPI_Found, "Version()", strCitectMessage)
                    ' Integer.Parse throws if the reply is not numeric, and the outer Catch
                    ' then ends the pass. A version reply of 0 selects GetDateFormat(); any
                    ' other value selects GetShortDateFormat().
                    m_iCitectVersion = Integer.Parse(PulisciStringa(strCitectMessage))
                    SMSServer.CtApiVersion = m_iCitectVersion

                    If m_iCitectVersion = 0 Then
                        ierrorcode = CtApi.ctCicode(m_iCtAPI_Found, "GetDateFormat()", strCitectMessage)
                    Else
                        ierrorcode = CtApi.ctCicode(m_iCtAPI_Found, "GetShortDateFormat()", strCitectMessage)
                    End If

                    ' Every later alarm date is decoded with this format, so it must be read
                    ' before any alarms are read.
                    m_strShortDateFormat = PulisciStringa(strCitectMessage)

                    ' Without redundancy the connection always counts as primary. With
                    ' redundancy, the flag follows whichever address was actually opened.
                    If mblnRedundancyEnabled Then
                        If m_strActiveServer = m_objPrimaryServer.IPAddress Then
                            m_blnConnectingToPrimary = True
                        Else
                            m_blnConnectingToPrimary = False
                        End If
                    Else
                        m_blnConnectingToPrimary = True
                    End If

                    If m_blnConnectingToPrimary Then
                        m_strActiveServer = m_objPrimaryServer.IPAddress
                        m_strActiveServerUser = m_objPrimaryServer.User
                        m_strActiveServerPassword = m_objPrimaryServer.Password
                    Else
                        m_strActiveServer = m_objStandByServer.IPAddress
                        m_strActiveServerUser = m_objStandByServer.User
                        m_strActiveServerPassword = m_objStandByServer.Password
                    End If

                    RaiseEvent Refreshed(Me)
                Else
                    mblnCitectActive = False

                    RaiseEvent DoVerbose(Me, "Connection to " + m_strActiveServer + " failed, retrying...")

                    ' Clearing the address makes the next pass start from the primary, unless
                    ' the redundant branch below picks an address from the toggled flag first.
                    m_strActiveServer = String.Empty

                    If mblnRedundancyEnabled Then
                        ' With redundancy each failed open alternates the target, so the pass
                        ' after this one tries the other server.
                        m_blnConnectingToPrimary = Not m_blnConnectingToPrimary
                    End If
                End If
            End If

            '
            ' Debugging only
            '
            If IniConfig.Instance.m_bDebugCitect Then
                WriteToLogFile("****Checking Cluster Status****", New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
            End If

            If IniConfig.Instance.m_bDebugCitect Then
                WriteToLogFile("Redundancy Enabled : " & mblnRedundancyEnabled & " and Citect Active : " & mblnCitectActive, New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
            End If

            '
            ' Check the citect status
            '
            strCommand = String.Format("AlarmServerStatus(""{0}"")", Name)

            ' Pauses between CtAPI calls to throttle the load on the Citect server. The length
            ' comes from IniConfig.SleepTime.
            System.Threading.Thread.Sleep(IniConfig.Instance.SleepTime)

            ' Non-redundant mode. It tries AlarmServerStatus with the cluster name first and,
            ' if that call returns 0, retries it without any argument.
            If mblnRedundancyEnabled = False Then
                ' The alarm mode is non-redundant
                If mblnCitectActive Then
                    ' check if alarm server is active
                    ierrorcode = CtApi.ctCicode(m_iCtAPI_Found, strCommand, strCitectMessage)
                    ' Legacy for older Citect versions
                    If ierrorcode = 0 Then
                        strCommand = "AlarmServerStatus()"
                        ierrorcode = CtApi.ctCicode(m_iCtAPI_Found, strCommand, strCitectMessage)
                    End If

                    If IniConfig.Instance.m_bDebugCitect Then
                        WriteToLogFile("ctCicode return value: " & ierrorcode & ", result: " & strCitectMessage, New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                    End If

                    ' A ctCicode return of 1 means the call itself succeeded. The server
                    ' counts as active only if the text reply parses to exactly 1; any other
                    ' reply marks it inactive.
                    If ierrorcode = 1 Then
                        If Integer.TryParse(strCitectMessage, iInAlarmValue) And iInAlarmValue = 1 Then
                            m_blnServerActive = True
                        Else
                            m_blnServerActive = False
                        End If
                    Else
                        ' Deactivate the entire server
                        CtApi.ctClose(m_iCtAPI_Found)
                        ' The handle is zeroed so that no later call uses a closed connection.
                        m_iCtAPI_Found = 0

                        If mblnCitectActive Then
                            objPrompt = New frmMessage
                            WriteToLogFile("Connection error: " + ResourceManagerContainer.Instance.Resourcer.GetString("MessageControlSystemNotFound"), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                        End If

                        ' Attempt a connection
                        mblnCitectActive = False
                        ' Refreshed fires after every change in connection state, so listeners
                        ' can reread CitectActive and ServerActive.
                        RaiseEvent Refreshed(Me)
                    End If
                Else
                    m_blnServerActive = False

                    If Not m_blnRetrying Then
                        m_blnRetrying = True
                    End If
                End If
            ElseIf mblnCitectActive Then
                ' Controlla sta volta se il cluster è attivo
                itotalcount = CtApi.ctCicode(m_iCtAPI_Found, strCommand, strCitectMessage)

                If IniConfig.Instance.m_bDebugCitect Then
                    WriteToLogFile("ctCicode return value: " & itotalcount & ", result: " & strCitectMessage, New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                End If

                ' Redundant mode. The same status query is sent, but there is no fallback to
                ' the form without arguments.
                If itotalcount = 1 Then
                    If Integer.TryParse(strCitectMessage, iRedundantAlarmValue) And iRedundantAlarmValue = 1 Then
                        m_blnServerActive = True
                    Else
                        m_blnServerActive = False
                    End If

                    ' With ConnectToActiveServer set, a connection to a server that reports
                    ' itself as not active is dropped. The target is then swapped to the other
                    ' server, which the next pass opens because CitectActive becomes False.
                    If mblnConnectToActiveServer And Not m_blnServerActive Then
                        CtApi.ctClose(m_iCtAPI_Found)
                        m_iCtAPI_Found = 0

                        ' Prova a connettersi all'altro server
                        If mblnCitectActive Then
                            WriteToLogFile("Alarms active : " + ResourceManagerContainer.Instance.Resourcer.GetString("MessageComputingAvaliableActiveServer"), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                        End If

                        ' Swaps both the target flag and the credentials, so the next ctOpen
                        ' uses the other server's IP address, user and password.
                        If m_blnConnectingToPrimary Then
                            m_blnConnectingToPrimary = False
                            m_strActiveServer = m_objStandByServer.IPAddress
                            m_strActiveServerUser = m_objStandByServer.User
                            m_strActiveServerPassword = m_objStandByServer.Password
                        Else
                            m_blnConnectingToPrimary = True
                            m_strActiveServer = m_objPrimaryServer.IPAddress
                            m_strActiveServerUser = m_objPrimaryServer.User
                            m_strActiveServerPassword = m_objPrimaryServer.Password
                        End If

                        mblnCitectActive = False
                        RaiseEvent Refreshed(Me)
                    End If
                Else
                    objPrompt = New frmMessage
                    WriteToLogFile("Connection error: " + ResourceManagerContainer.Instance.Resourcer.GetString("MessageControlSystemNotFound"), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)

                    CtApi.ctClose(m_iCtAPI_Found)
                    m_iCtAPI_Found = 0

                    ' Only the target flag flips here. The stored address is left unchanged.
                    If m_blnConnectingToPrimary Then
                        m_blnConnectingToPrimary = False
                    Else
                        m_blnConnectingToPrimary = True
                    End If

                    mblnCitectActive = False
                    RaiseEvent Refreshed(Me)
                End If
            Else
                ' Redundant mode while disconnected. It sets the address and credentials that
                ' the next pass will open, based on the current target flag.
                m_blnServerActive = False

                ' Block to try to connect
                If m_blnConnectingToPrimary Then
                    m_strActiveServer = m_objPrimaryServer.IPAddress
                    m_strActiveServerUser = m_objPrimaryServer.User
                    m_strActiveServerPassword = m_objPrimaryServer.Password
                Else
                    m_strActiveServer = m_objStandByServer.IPAddress
                    m_strActiveServerUser = m_objStandByServer.User
                    m_strActiveServerPassword = m_objStandByServer.Password
                End If

                If Not m_blnRetrying And Not mblnCitectActive Then
                    m_blnRetrying = True
                End If

                ' The loopback address and an empty address are both shown as LocalHost in
                ' alarm messages built by UpdateVerifyQueue.
                If m_strActiveServer = "127.0.0.1" Or m_strActiveServer = String.Empty Then
                    m_strConnectionServer = "LocalHost"
                Else
                    m_strConnectionServer = m_strActiveServer
                End If
            End If

            If IniConfig.Instance.m_bDebugCitect Then
                WriteToLogFile("Stop Checking Cluster...", New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
            End If

            System.Threading.Thread.Sleep(IniConfig.Instance.SleepTime)

            ' Rilegge gli allarmi solo se è funzionante il cluster
            If mblnCitectActive Then
                If IniConfig.Instance.m_bDebug Then
                    WriteToLogFile("Reading Current Alarms ", New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                End If

                ' Only category 0 is scanned. m_iCurrAlarmRecord holds the search handle of
                ' the last category only, and that handle is the one tested and closed below.
                sCategories = New String() {"0"}

                ' The current list is a snapshot that is rebuilt from scratch on every pass.
                ' Past alarms are what persist between passes.
                ClearListCurrentAlarm()

                ' Alarms that are already off are included only when off or acknowledge
                ' notifications or acked-alarm notifications are enabled. Otherwise the query
                ' asks only for ALARMOFF=0.
                For Each s As String In sCategories
                    ' Do this for each category given above
                    If IniConfig.Instance.NotifyAck OrElse IniConfig.Instance.NotifyOff OrElse IniConfig.Instance.NotifiyAckedAlarms Then
                        ' Reads list with active
                        m_iCurrAlarmRecord = CtApi.ctFindFirst(m_iCtAPI_Found, "EVENTCAT(" + s + ")=1", "ALARMPAGE", m_iRecordCurrentAlarm, 0)
                    Else
                        ' No active
                        m_iCurrAlarmRecord = CtApi.ctFindFirst(m_iCtAPI_Found, "EVENTCAT(" + s + ")=1 AND ALARMOFF=0", "ALARMPAGE", m_iRecordCurrentAlarm, 0)
                    End If

                    UpdateListCurrentAlarms(s)
                Next

                ' When ctFindFirst returned no handle, neither the past-alarm reconciliation
                ' nor the notification queue runs in this pass.
                If m_iCurrAlarmRecord <> 0 Then
                    If IniConfig.Instance.m_bDebugMemoryAlarm Then
                        WriteToLogFile("Current Alarms Found (" & m_iCurrAlarmRecord & ")", New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                    End If

                    UpdateListPastAlarms()

                    UpdateVerifyQueue()
                End If

                If IniConfig.Instance.m_bDebug Then
                    WriteToLogFile("Switching alarm client to the managing server...", New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                End If

                ' Closes the search and resets the handle and record, so the next pass starts
                ' a new search.
                CtApi.ctFindClose(m_iCurrAlarmRecord)

                m_iCurrAlarmRecord = 0
                ' reset variabile found
                m_iRecordCurrentAlarm = 0
            End If

        Catch Ex As Exception
            WriteToLogFile(Ex)
        Finally
            If blnStarted Then
                IsBusy(ClusterStatus.Free)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Used for the HMI message 
    ''' </summary>
    ''' <param name="strTag"></param>
    ''' <param name="strValue"></param>
    ''' <remarks></remarks>
    Public Sub TagWrite(ByVal strTag As String, ByVal strValue As String)
        Try
            ' Writes happen only while connected. Comparing a String with Nothing in VB also
            ' treats an empty string as Nothing, so an empty tag is skipped too.
            If mblnCitectActive AndAlso strTag <> Nothing Then
                CtApi.ctTagWrite(m_iCtAPI_Found, strTag, strValue)
            End If
        Catch Ex As Exception
            WriteToLogFile(Ex)
        End Try
    End Sub

    '
    ' Aggiunge un'allarme storico a collezione
    '
    Public Sub InsertPastAlarm(ByVal objCurrentAlarm As CurrentAlarm)
        Dim objPastAlarm As PastAlarm
        Dim blnAddAlarm As Boolean
        Dim iIndex As Integer

        Try
            ' Gets the last past alarm with the same record number, cluster and on-time,
            ' whether that alarm is on or not. A new entry is added only if none exists or the
            ' existing one is no longer on.
            iIndex = FindPastAlarm(objCurrentAlarm, False)
            blnAddAlarm = False

            If iIndex <> -1 Then
                objPastAlarm = CType(colPastAlarms.ItemByIndex(iIndex), PastAlarm)

                If objPastAlarm.AlarmOn = False Then
                    blnAddAlarm = True
                End If
            Else
                blnAddAlarm = True
            End If

            If blnAddAlarm Then
                objPastAlarm = New PastAlarm
                objPastAlarm.RecordNumber = objCurrentAlarm.RecordNumber
                objPastAlarm.Description = PulisciStringa(objCurrentAlarm.Description)
                objPastAlarm.Tag = PulisciStringa(objCurrentAlarm.Tag)
                objPastAlarm.TotTimeOn = objCurrentAlarm.TotTimeOn
                objPastAlarm.AlarmOn = True
                objPastAlarm.OnTime = objCurrentAlarm.OnTime
                ' The phones listed here are the only senders allowed to acknowledge this
                ' alarm by SMS in DoAcknowledge.
                objPastAlarm.ValidPhones = Notifier.ValidCells
                ' Starts the acknowledgement window. DoAcknowledge passes this to
                ' Allarmi.BeforeTimeout.
                objPastAlarm.LimitTime = Now
                objPastAlarm.ID = objCurrentAlarm.ID
                objPastAlarm.Acknowledged = False
                objPastAlarm.Cluster = objCurrentAlarm.Cluster
                objPastAlarm.Name = objCurrentAlarm.Name
                objPastAlarm.Area = objCurrentAlarm.Area
                objPastAlarm.Category = objCurrentAlarm.Category
                objPastAlarm.Comment = objCurrentAlarm.Comment
                colPastAlarms.AddItem(objPastAlarm)
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    Public Sub UpdateStatus(ByVal strActiveServer As String, ByVal blnConnected As Boolean, ByVal blnStatus As Boolean, ByVal blnPrimary As Boolean)
        ' Overwrites the connection state from outside the pass. The CtAPI handle is closed
        ' only when the address is empty and a handle is open. The next pass then acts on
        ' these values; for example, blnConnected = False makes it reopen.
        If strActiveServer = String.Empty AndAlso m_iCtAPI_Found > 0 Then
            CtApi.ctClose(m_iCtAPI_Found)
        End If

        m_strActiveServer = strActiveServer
        mblnCitectActive = blnConnected
        m_blnConnectingToPrimary = blnPrimary
        m_blnServerActive = blnStatus
    End Sub

    Public Sub SetAlarmValidCells(ByVal strKey As String, ByVal colCells As Microsoft.VisualBasic.Collection)
        Dim objAlarm As PastAlarm

        ' Looks up the alarm by its ID key. An unknown key changes nothing and is only logged.
        objAlarm = CType(colPastAlarms.ItemByKey(strKey), PastAlarm)

        If Not objAlarm Is Nothing Then
            objAlarm.ValidPhones = colCells
        Else
            WriteToLogFile("Impossibile impostare nella chiave valida: " & strKey, New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
        End If
    End Sub

    Public Sub ClearListCurrentAlarm()
        colCurrentAlarms.ClearItems()
    End Sub

    Public Sub UpdateListCurrentAlarms(ByVal category As String)
        Dim i As Integer
        Dim tstm As Date = DateTime.Now

        Try
            If IniConfig.Instance.m_bTimeDebug Then
                RaiseEvent DoVerbose(Me, "Starting to add current alarms list")
                WriteToLogFile("Starting to add current alarms list", New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
            End If

            ' ctFindFirst has already positioned on the first record, so that record is
            ' processed here before ctFindNext moves on to the rest.
            UpdateCurrentAlarmTable()

            i = 0

            Do While CtApi.ctFindNext(m_iCurrAlarmRecord, m_iRecordCurrentAlarm) <> 0
                UpdateCurrentAlarmTable()

                i += 1

                ' Update every SleepBlockSize
                If i Mod IniConfig.Instance.SleepBlockSize = 0 Then
                    ' SleepBlockSize must be nonzero. With 0, Mod throws
                    ' DivideByZeroException, which the Catch logs, and the scan stops.
                    System.Threading.Thread.Sleep(IniConfig.Instance.SleepTime)
                End If
            Loop
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        If IniConfig.Instance.m_bTimeDebug Then
            RaiseEvent DoVerbose(Me, String.Format("Finish to add current alarms list {0}", DateTime.Now - tstm))
            WriteToLogFile(String.Format("Finish to add current alarms list {0}", DateTime.Now - tstm), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
        End If
    End Sub

    ''' <summary>
    ''' Aggiorna gli allarmi storici in base agli allarmi correnti
    ''' </summary>
    Public Sub UpdateListPastAlarms()
        Dim i As Integer
        Dim iIndex As Integer
        Dim objPastAlarm As PastAlarm
        Dim tstm As Date = DateTime.Now

        Try
            If IniConfig.Instance.m_bTimeDebug Then
                RaiseEvent DoVerbose(Me, "Starting to add past alarms list")
                WriteToLogFile("Starting to add past alarms list", New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
            End If

            ' The loop walks backwards because entries are removed inside it. Collection
            ' indexes are 1-based.
            If colPastAlarms.Count > 0 Then
                For i = colPastAlarms.Count To 1 Step -1
                    ' Aggiorno l'orario corrente ogni ciclo per evitare che il monitor del cluster faccia ripartire il processo di lettura per timeout
                    m_datLastStatusChange = Now
                    objPastAlarm = CType(colPastAlarms.ItemByIndex(i), PastAlarm)

                    ' A past alarm matches a current one only by record number together with
                    ' the on-time seconds (TotTimeOn). A repeat of the same record at a later
                    ' time counts as a different alarm.
                    iIndex = FindCurrentAlarm(objPastAlarm.RecordNumber, objPastAlarm.TotTimeOn)

                    ' The alarm is no longer on the server. Exactly one of the three branches
                    ' below runs, to catch up on the missing deactivation and/or
                    ' acknowledgement notice. After that the entry is removed.
                    If iIndex = -1 Then
                        ' An entry that is already both off and acknowledged is removed with
                        ' no further notice.
                        If Not (colPastAlarms.ItemByIndex(i).AlarmOff And colPastAlarms.ItemByIndex(i).Acknowledged) Then
                            If colPastAlarms.ItemByIndex(i).Acknowledged And Not colPastAlarms.ItemByIndex(i).AlarmOff Then
                                ' Allarme non più attivo ma già acknowledged
                                colPastAlarms.ItemByIndex(i).AlarmOff = True
                                colPastAlarms.ItemByIndex(i).AlarmStatus = "Deactivated"
                                WriteToLogFile(String.Format("Alarm de-activated : {0}", colPastAlarms.ItemByIndex(i).Tag), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                                RaiseEvent DoVerbose(Me, String.Format("Alarm de-activated : {0}", colPastAlarms.ItemByIndex(i).Tag))

                                Notifier.DeactivatedAlarm(objPastAlarm, IniConfig.Instance.NotifyOff, False)
                            End If

                            ' An alarm that is already off and then vanishes is treated as
                            ' acknowledged.
                            If colPastAlarms.ItemByIndex(i).AlarmOff And Not colPastAlarms.ItemByIndex(i).Acknowledged Then
                                ' Non ancora acknowledged
                                colPastAlarms.ItemByIndex(i).Acknowledged = True
                                colPastAlarms.ItemByIndex(i).AlarmStatus = "Deactivated"
                                WriteToLogFile(String.Format("Alarm acknowledged : {0}", colPastAlarms.ItemByIndex(i).Tag), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                                RaiseEvent DoVerbose(Me, String.Format("Alarm acknowledged : {0}", colPastAlarms.ItemByIndex(i).Tag))

                                Notifier.AcknowledgedAlarm(objPastAlarm, IniConfig.Instance.NotifyAck, IniConfig.Instance.RepeatSend And IniConfig.Instance.StopSendCitectAck)
                            End If

                            ' The alarm disappeared without either transition having been
                            ' seen, so both notices are sent.
                            If Not colPastAlarms.ItemByIndex(i).AlarmOff And Not colPastAlarms.ItemByIndex(i).Acknowledged Then
                                ' Non ancora acknowledged e non ancora spento
                                colPastAlarms.ItemByIndex(i).AlarmOff = True
                                colPastAlarms.ItemByIndex(i).Acknowledged = True
                                colPastAlarms.ItemByIndex(i).AlarmStatus = "Deactivated"
                                WriteToLogFile(String.Format("Alarm de-activated and acknowledged : {0}", colPastAlarms.ItemByIndex(i).Tag), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                                RaiseEvent DoVerbose(Me, String.Format("Alarm de-activated and acknowledged : {0}", colPastAlarms.ItemByIndex(i).Tag))

                                Notifier.DeactivatedAlarm(objPastAlarm, IniConfig.Instance.NotifyOff, False)
                                Notifier.AcknowledgedAlarm(objPastAlarm, IniConfig.Instance.NotifyAck, IniConfig.Instance.RepeatSend And IniConfig.Instance.StopSendCitectAck)
                            End If
                        End If

                        colPastAlarms.RemoveItem(objPastAlarm.ID)
                    Else
                        ' The alarm is still present on the server. Each transition is
                        ' notified only once, because the past alarm's own flag blocks a
                        ' repeat.
                        If colCurrentAlarms.ItemByIndex(iIndex).Acknowledged And Not colPastAlarms.ItemByIndex(i).Acknowledged Then
                            ' acknowledged
                            colPastAlarms.ItemByIndex(i).Acknowledged = True
                            colPastAlarms.ItemByIndex(i).AlarmStatus = "Acknowledged"
                            WriteToLogFile(String.Format("Alarm acknowledged : {0}", colPastAlarms.ItemByIndex(i).Tag), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                            RaiseEvent DoVerbose(Me, String.Format("Alarm acknowledged : {0}", colPastAlarms.ItemByIndex(i).Tag))

                            Notifier.AcknowledgedAlarm(objPastAlarm, IniConfig.Instance.NotifyAck, IniConfig.Instance.RepeatSend And IniConfig.Instance.StopSendCitectAck)
                        End If

                        ' The alarm is still listed on the server but has gone off. This marks
                        ' the deactivation once.
                        If colCurrentAlarms.ItemByIndex(iIndex).AlarmOff And Not colPastAlarms.ItemByIndex(i).AlarmOff Then
                            ' Ancora presente ma de-activated
                            colPastAlarms.ItemByIndex(i).AlarmOff = True
                            colPastAlarms.ItemByIndex(i).AlarmStatus = "Activated"
                            WriteToLogFile(String.Format("Alarm moved to de-activated : {0}", colPastAlarms.ItemByIndex(i).Tag), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                            RaiseEvent DoVerbose(Me, String.Format("Alarm de-activated: {0}", colPastAlarms.ItemByIndex(i).Tag))

                            Notifier.DeactivatedAlarm(objPastAlarm, IniConfig.Instance.NotifyOff, False)
                        End If
                    End If

                    ' Update every SleepBlockSize
                    If i Mod IniConfig.Instance.SleepBlockSize = 0 Then
                        System.Threading.Thread.Sleep(IniConfig.Instance.SleepTime)
                    End If
                Next
            End If

            If IniConfig.Instance.m_bDebugMemoryAlarm Then
                If colPastAlarms.Count > 0 Then
                    WriteToLogFile("Alarms to insert in pool in memory: ", New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                End If

                ' Debug dump only. The timestamp refresh keeps the 30-minute watchdog from
                ' firing during a long dump.
                For i = colPastAlarms.Count To 1 Step -1
                    objPastAlarm = CType(colPastAlarms.ItemByIndex(i), PastAlarm)
                    objPastAlarm.LogAlarm(i)

                    m_datLastStatusChange = Now
                Next
            End If

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        If IniConfig.Instance.m_bTimeDebug Then
            RaiseEvent DoVerbose(Me, String.Format("Finish to add past alarms list {0}", DateTime.Now - tstm))
            WriteToLogFile(String.Format("Finish to add past alarms list {0}", DateTime.Now - tstm), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
        End If
    End Sub

    ''' <summary>
    ''' Reads the alarm record at m_iRecordCurrentAlarm and adds it to the current list, unless
    ''' a filter rejects it. CtAPI properties that start with "#" are treated as unavailable and
    ''' cleared.
    ''' </summary>
    Private Sub UpdateCurrentAlarmTable()
        Dim blnAlarmOff As Boolean
        Dim blnAcknowledged As Boolean
        Dim strTime As String = String.Empty
        Dim strOffTime As String = String.Empty
        Dim strDate As String = String.Empty
        Dim strOffDate As String = String.Empty
        Dim strPaging As String = String.Empty
        Dim strRecordNumber As String = String.Empty
        Dim strCluster As String = String.Empty
        Dim strName As String = String.Empty
        Dim strControllerTag As String = String.Empty
        Dim strDescription As String = String.Empty
        Dim strCategory As String = String.Empty
        Dim strComment As String = String.Empty
        Dim strAckDate As String = String.Empty
        Dim strAckTime As String = String.Empty
        Dim strArea As String = String.Empty
        Dim strAlarmStatus As String = String.Empty
        Dim datTimeOn As Date
        Dim dblTimeOn As Double
        Dim intArea As Integer
        Dim intCategory As Integer
        Dim intRecordNumber As Integer
        Dim strID As String
        Dim strMessageDEBUG As String

        blnAlarmOff = False

        Try
            ' The controller tag is read first because every ctGetStaticAlarmProperty call
            ' below is keyed by it.
            CtApi.ctGetProperty(m_iRecordCurrentAlarm, "CONTROLLERTAG", strControllerTag, 129)
            ' Ricava data e ora di quando è venuto in ON
            CtApi.ctGetProperty(m_iRecordCurrentAlarm, "ALARMTIME", strTime, 129)
            CtApi.ctGetProperty(m_iRecordCurrentAlarm, "ALARMDATE", strDate, 129)
            ' Legge data e ora di disattivazione dell'allarme
            CtApi.ctGetProperty(m_iRecordCurrentAlarm, "OFFTIME", strOffTime, 129)
            CtApi.ctGetProperty(m_iRecordCurrentAlarm, "OFFDATE", strOffDate, 129)
            CtApi.ctGetProperty(m_iRecordCurrentAlarm, "PAGING", strPaging, 129)
            CtApi.ctGetStaticAlarmProperty(m_iCtAPI_Found, strControllerTag, "CLUSTER", strCluster, m_iRecordCurrentAlarm, 129)

            ' Toglie i valori non validi
            If strPaging.StartsWith("#") Then
                strPaging = String.Empty
            End If

            If strTime.StartsWith("#") Then
                strTime = String.Empty
            End If

            If strDate.StartsWith("#") Then
                strDate = String.Empty
            End If

            If strOffTime.StartsWith("#") Then
                strOffTime = String.Empty
            End If

            If strOffDate.StartsWith("#") Then
                strOffDate = String.Empty
            End If

            ' Considera solo gli allarmi di questo cluster
            If Not strCluster.StartsWith("#") AndAlso strCluster <> String.Empty AndAlso Not String.Equals(strCluster, Name, StringComparison.CurrentCultureIgnoreCase) Then
                ' Alarms from another cluster are skipped. A cluster that is empty or starts
                ' with "#" is kept.
                Exit Sub
            End If

            ' When AlarmPaging is on, alarms whose paging property is 0 are never notified.
            If IniConfig.Instance.AlarmPaging AndAlso PulisciStringa(strPaging) = "0" Then
                Exit Sub
            End If

            ' VB evaluates And before Or, so the alarm counts as off when either the off time
            ' or the off date is present and not "0".
            If Not PulisciStringa(strOffTime) = "0" And Not PulisciStringa(strOffTime) = String.Empty Or Not PulisciStringa(strOffDate) = "0" And Not PulisciStringa(strOffDate) = String.Empty Then
                ' Allarme disattivato
                blnAlarmOff = True

                ' An alarm that is off and came on before SMSServer.StartTime is always
                ' skipped, regardless of the NoAlarmsBeforeSMSStart setting.
                If Allarmi.ConvertFromUnixTimestamp(Allarmi.TimeStringToSeconds(PulisciStringa(strTime)) + Allarmi.DateStringToSeconds(PulisciStringa(strDate), ShortDateFormat)) < SMSServer.StartTime Then
                    Exit Sub
                End If
            End If

            ' Considera solo allarmi che sono accaduti dopo l'avvio dell'SMSServer
            If IniConfig.Instance.NoAlarmsBeforeSMSStart AndAlso Allarmi.ConvertFromUnixTimestamp(Allarmi.TimeStringToSeconds(PulisciStringa(strTime)) + Allarmi.DateStringToSeconds(PulisciStringa(strDate), ShortDateFormat)) < SMSServer.StartTime Then
                ' With NoAlarmsBeforeSMSStart set, alarms that are still on and came on before
                ' startup are skipped as well.
                Exit Sub
            End If

            ' A time or date of "0" means the on-time is unknown, so the record is skipped.
            If PulisciStringa(strTime) = "0" Or PulisciStringa(strDate) = "0" Then
                Exit Sub
            End If

            ' These properties are read only for records that have passed the filters above.
            CtApi.ctGetProperty(m_iRecordCurrentAlarm, "RECORDNUMBER", strRecordNumber, 129)
            CtApi.ctGetProperty(m_iRecordCurrentAlarm, "ACKDATE", strAckDate, 129)
            CtApi.ctGetProperty(m_iRecordCurrentAlarm, "ACKTIME", strAckTime, 129)
            CtApi.ctGetProperty(m_iRecordCurrentAlarm, "STATE", strAlarmStatus, 129)
            CtApi.ctGetStaticAlarmProperty(m_iCtAPI_Found, strControllerTag, "AREA", strArea, m_iRecordCurrentAlarm, 129)
            CtApi.ctGetStaticAlarmProperty(m_iCtAPI_Found, strControllerTag, "NAME", strName, m_iRecordCurrentAlarm, 129)
            CtApi.ctGetProperty(m_iRecordCurrentAlarm, "DESC", strDescription, 129)
            CtApi.ctGetStaticAlarmProperty(m_iCtAPI_Found, strControllerTag, "CATEGORY", strCategory, m_iRecordCurrentAlarm, 129)
            CtApi.ctGetStaticAlarmProperty(m_iCtAPI_Found, strControllerTag, "COMMENT", strComment, m_iRecordCurrentAlarm, 129)

            If strComment.StartsWith("#") Then
                strComment = String.Empty
            End If

            If strControllerTag.StartsWith("#") Then
                strControllerTag = String.Empty
            End If

            If strName.StartsWith("#") Then
                strName = String.Empty
            End If

            If strDescription.StartsWith("#") Then
                strDescription = String.Empty
            End If

            If strCategory.StartsWith("#") Then
                strCategory = String.Empty
            End If

            If strAckDate.StartsWith("#") Then
                strAckDate = String.Empty
            End If

            If strAckTime.StartsWith("#") Then
                strAckTime = String.Empty
            End If

            If strArea.StartsWith("#") Then
                strArea = String.Empty
            End If

            If strAlarmStatus.StartsWith("#") Then
                strAlarmStatus = String.Empty
            End If

            If IniConfig.Instance.m_bDebugCitect Then
                strMessageDEBUG = "ControllerTag: " & strControllerTag & ", Name: " & strName & ", Description: " & strDescription & ", Category: " & strCategory & ", Area: " & strArea & ", Paging: " & strPaging & ", Comment: " & strComment & ", Status: " & strAlarmStatus & ", On: " & strDate & " " & strTime & ", Ack: " & strAckDate & " " & strAckTime & ", Off: " & strOffDate & " " & strOffTime
                WriteToLogFile(strMessageDEBUG, New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)

                RaiseEvent DoVerbose(Me, strMessageDEBUG)
            End If

            ' Porta il record number da string a Integer
            Try
                ' A record number is required, because it forms the matching key and the ID. A
                ' record that is empty or not numeric is dropped, and it is logged when not
                ' numeric.
                If PulisciStringa(strRecordNumber) <> String.Empty Then
                    intRecordNumber = CInt(PulisciStringa(strRecordNumber))
                Else
                    Exit Sub
                End If
            Catch ex As Exception
                WriteToLogFile("Unable to convert Alarm Date to Double: " & PulisciStringa(strRecordNumber), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                Exit Sub
            End Try

            ' Porta la categoria da string a Integer
            Try
                ' A missing or unparseable category falls back to 0 instead of dropping the
                ' alarm.
                If PulisciStringa(strCategory) <> String.Empty Then
                    intCategory = CInt(PulisciStringa(strCategory))
                Else
                    intCategory = 0
                End If
            Catch ex As Exception
                WriteToLogFile(ex)
                WriteToLogFile("Unable to convert Acknowledge Date to Double: " & PulisciStringa(strCategory), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                intCategory = 0
            End Try

            ' Porta l'area da string a Integer
            Try
                ' A missing or unparseable area falls back to 0.
                If PulisciStringa(strArea) <> String.Empty Then
                    intArea = CInt(PulisciStringa(strArea))
                Else
                    intArea = 0
                End If
            Catch ex As Exception
                WriteToLogFile(ex)
                WriteToLogFile("Unable to convert Alarm Off Date to Double: " & PulisciStringa(strArea), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                intArea = 0
            End Try

            ' Porta data e ora di attivazione in Date
            dblTimeOn = Allarmi.TimeStringToSeconds(PulisciStringa(strTime)) + Allarmi.DateStringToSeconds(PulisciStringa(strDate), ShortDateFormat)
            ' The time seconds plus the date seconds give a Unix timestamp. The same sum,
            ' stored as dblTimeOn, is the TotTimeOn used for matching.
            datTimeOn = Allarmi.ConvertFromUnixTimestamp(dblTimeOn)

            ' end execution if last notification is too soon
            If datTimeOn.AddMinutes(IniConfig.Instance.NotifyDelay) > DateTime.Now Then
                ' An alarm stays out of the list until it has been on for NotifyDelay minutes.
                ' For example, with NotifyDelay = 5, an alarm that came on at 10:00 is first
                ' picked up by a pass run after 10:05.
                Exit Sub
            End If

            ' DoAcknowledge finds past alarms by this ID, so the same record number and
            ' on-time must always produce the same string.
            strID = BuildId(strRecordNumber, datTimeOn, 2)

            ' Unlike the off test, acknowledgement needs both the ack time and the ack date to
            ' be present and not "0".
            If Not PulisciStringa(strAckTime) = "0" And Not PulisciStringa(strAckTime) = String.Empty And (Not PulisciStringa(strAckDate) = "0" And Not PulisciStringa(strAckDate) = String.Empty) Then
                blnAcknowledged = True
            Else
                blnAcknowledged = False
            End If

            ' If an alarm with the same record number and TotTimeOn is already in the list,
            ' nothing is added.
            InserisciAllarmeCorrente(strID, intRecordNumber, strControllerTag, dblTimeOn, strName, strDescription, datTimeOn, intCategory, blnAcknowledged, blnAlarmOff, strComment, intArea, strAlarmStatus)

            If IniConfig.Instance.m_bDebug Then
                WriteToLogFile("ID: " & strID & " , " & intRecordNumber & " , " & PulisciStringa(strControllerTag) & " , " & datTimeOn.ToLongDateString, New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
            End If

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    '
    ' Genera ID allarmi sia corrente che storico
    '
    Private Function BuildId(ByVal strRecordNumber As String, ByVal datOnTime As Date, ByVal intNumDigits As Integer) As String
        ' Builds the alarm ID from the record number and the on-time. The number of digits
        ' selects the format; this class uses format 2. If any conversion throws, the ID falls
        ' back to the plain form "recordnumber-yyyyMMddHHmmss".
        Dim strReturnValue As String = String.Empty
        Dim daysDifference As TimeSpan

        Try
            Dim startDate As Date = New Date(2012, 1, 1, 0, 0, 0)
            daysDifference = datOnTime.Subtract(startDate)

            Select Case intNumDigits
                Case 1
                    strReturnValue = ConvertToHex(CLng(strRecordNumber), 1) & "-" & ConvertToHex(CLng(datOnTime.ToString("ddMMyyhhmmss")), 1) & "-" & ConvertToHex(CLng(datOnTime.ToString("ffff")), 1)
                Case 2
                    ' Format 2 writes the record number in hex, then a dash, then the 14-digit
                    ' yyyyMMddHHmmss number in hex. For example, record 26 starts as "1A-".
                    strReturnValue = ConvertToHex(CLng(strRecordNumber), 1) & "-" & ConvertToHex(CLng(datOnTime.ToString("yyyyMMddHHmmss")), 1)
                Case 3 ' Record Number + Seconds from data minimum
                    strReturnValue = ConvertToHex(CLng(strRecordNumber), 1) & "-" & CStr(CInt(daysDifference.TotalSeconds))
                Case 4 ' Record Number + Seconds from data minimum in hex
                    strReturnValue = ConvertToHex(CLng(strRecordNumber), 1) & "-" & ConvertToHex(CLng(daysDifference.TotalSeconds), 1)
                Case Else ' Record Number + Day & Time
                    strReturnValue = strRecordNumber & "-" & datOnTime.ToString("yyyyMMddHHmmss")
            End Select
        Catch ex As Exception
            strReturnValue = strRecordNumber & "-" & datOnTime.ToString("yyyyMMddHHmmss")
        Finally
            BuildId = strReturnValue
        End Try
    End Function

    ''' <summary>
    ''' Writes the value in uppercase hex, left-padded with zeros to intDigits. For example, 10
    ''' with 4 digits gives "000A"; with 1 digit no padding is ever added.
    ''' </summary>
    Private Function ConvertToHex(ByVal lngDecimalValue As Long, ByVal intDigits As Integer) As String
        Dim strReturnValue As String = Hex(lngDecimalValue)

        While strReturnValue.Length < intDigits
            strReturnValue = "0" + strReturnValue
        End While

        Return strReturnValue
    End Function

    ''' <summary>
    ''' Decides which current alarms are new and either notifies them or only records them in
    ''' the past list. It then forwards any text waiting in the Citect message tag.
    ''' </summary>
    Private Sub UpdateVerifyQueue()
        Dim i As Integer
        Dim objNewCurrentAlarm As CurrentAlarm
        Dim strText As String
        Dim tstm As Date
        Dim strCitectMessage_Var As String
        Dim strCitectMessage As String = New String(" "c, 256)

        tstm = DateTime.Now

        If IniConfig.Instance.m_bTimeDebug Then
            RaiseEvent DoVerbose(Me, "Starting add to verify queue")
            WriteToLogFile("Starting add to verify queue", New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
        End If

        Try
            ' The loop walks backwards because handled alarms are removed from the list inside
            ' it.
            For i = colCurrentAlarms.Count To 1 Step -1
                objNewCurrentAlarm = CType(colCurrentAlarms.ItemByIndex(i), CurrentAlarm)

                ' aggiorno l'orario corrente
                m_datLastStatusChange = Now

                ' Aggiungo id cluster di appartenenza
                objNewCurrentAlarm.Cluster = msClusterID

                ' The cluster ID must be set first, because FindPastAlarm also compares
                ' Cluster. An alarm is new when it is on and no past alarm with the same key
                ' is still on.
                If Not objNewCurrentAlarm.AlarmOff And FindPastAlarm(objNewCurrentAlarm, True) = -1 Then
                    WriteToLogFile("Alarm on progress : " + ResourceManagerContainer.Instance.Resourcer.GetString("LogAlarmInProgress") + objNewCurrentAlarm.ToString(), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)

                    strText = Allarmi.BuildMessage(objNewCurrentAlarm, msClusterID, m_strConnectionServer)
                    RaiseEvent DoVerbose(Me, String.Format("Add alarm to verify queue {0}", objNewCurrentAlarm.ToString()))

                    ' In this case the alarm only goes into the past list. That happens when
                    ' this server is not the active one, sending is restricted to the active
                    ' server, and either modem redundancy is off or the standby SMS server
                    ' answers.
                    If mblnSendOnlyFromActiveServer AndAlso Not m_blnServerActive AndAlso (IniConfig.Instance.ModemRedundancyEnabled = 0 OrElse Remoting.IsStandbySMSServerAlive()) Then
                        ' Il server non è attivo: l'allarme va solo in storico
                        InsertPastAlarm(objNewCurrentAlarm)
                    Else
                        ' An alarm that is already acknowledged is notified only if NotifyAck
                        ' or NotifiyAckedAlarms is enabled.
                        If IniConfig.Instance.NotifyAck Or Not objNewCurrentAlarm.Acknowledged Or IniConfig.Instance.NotifiyAckedAlarms Then
                            RaiseEvent NotifyAlarm(Me, New AlarmEventArgs(objNewCurrentAlarm, strText))
                        End If
                    End If

                    colCurrentAlarms.RemoveItem(objNewCurrentAlarm.ID)
                Else
                    ' For debugging purposes
                    If IniConfig.Instance.m_bDebug Then
                        WriteToLogFile("Alarm has been moved in past alarm: " & objNewCurrentAlarm.Tag & " " & objNewCurrentAlarm.OnTime & " (or notification parameters are incorrect)", New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                    End If
                End If

                ' Update every SleepBlockSize
                If i Mod IniConfig.Instance.SleepBlockSize = 0 Then
                    System.Threading.Thread.Sleep(IniConfig.Instance.SleepTime)
                End If
            Next

            '
            ' Controlla se Citect ha un messaggio da inviare
            '
            If IniConfig.Instance.NomeMessageTag <> Nothing Then
                ' For CtApiVersion 7 and above the tag is qualified with the cluster name, as
                ' "Cluster\Tag".
                If SMSServer.CtApiVersion < 7 Then
                    strCitectMessage_Var = IniConfig.Instance.NomeMessageTag
                Else
                    strCitectMessage_Var = Name & "\" & IniConfig.Instance.NomeMessageTag
                End If

                CtApi.ctTagRead(m_iCtAPI_Found, strCitectMessage_Var, strCitectMessage, 256)

                If PulisciStringa(strCitectMessage) <> String.Empty Then
                    ' Citect ha inviato un messaggio da notificare
                    RaiseEvent NotifyMessage(Me, PulisciStringa(strCitectMessage))
                    ' The tag is cleared after the event is raised, so each message from
                    ' Citect is forwarded once.
                    CtApi.ctTagWrite(m_iCtAPI_Found, strCitectMessage_Var, String.Empty)
                End If
            End If

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        If IniConfig.Instance.m_bTimeDebug Then
            RaiseEvent DoVerbose(Me, String.Format("Finish to add verify queue {0}", DateTime.Now - tstm))
            WriteToLogFile(String.Format("Finish to add verify queue {0}", DateTime.Now - tstm), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
        End If
    End Sub

    ' Inserisce in collezione allarmi correnti
    Private Sub InserisciAllarmeCorrente(ByVal strID As String, ByVal intRecordNumber As Integer, ByVal strTag As String, ByVal dblTotTimeOn As Double, ByVal strName As String, ByVal strDescription As String, ByVal datOnTime As Date, ByVal intCategory As Integer, ByVal blnAcknowledged As Boolean, ByVal blnAlarmOff As Boolean, ByVal strComment As String, ByVal intArea As Integer, ByVal strAlarmStatus As String)
        Dim objCurrentAlarm As CurrentAlarm

        Try
            ' Duplicates are detected by record number together with TotTimeOn.
            If FindCurrentAlarm(intRecordNumber, dblTotTimeOn) = -1 Then
                ' Not present
                objCurrentAlarm = New CurrentAlarm

                objCurrentAlarm.RecordNumber = intRecordNumber
                objCurrentAlarm.Tag = PulisciStringa(strTag)
                objCurrentAlarm.TotTimeOn = dblTotTimeOn
                objCurrentAlarm.Name = PulisciStringa(strName)
                objCurrentAlarm.Description = PulisciStringa(strDescription)
                objCurrentAlarm.OnTime = datOnTime
                objCurrentAlarm.ID = strID
                objCurrentAlarm.Category = intCategory
                objCurrentAlarm.Acknowledged = blnAcknowledged
                objCurrentAlarm.AlarmOff = blnAlarmOff
                objCurrentAlarm.Comment = PulisciStringa(strComment)
                objCurrentAlarm.Area = intArea
                objCurrentAlarm.AlarmStatus = PulisciStringa(strAlarmStatus)
                colCurrentAlarms.AddItem(objCurrentAlarm)
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ' Funzione di ricerca di un'allarme storico corrispondente a un allarme corrente
    Private Function FindPastAlarm(ByVal objCurrentAlarm As CurrentAlarm, ByVal blnCheckAlarmOn As Boolean) As Integer
        Try
            ' Returns the 1-based index of the last matching past alarm, or -1 if there is
            ' none. A match needs the same record number, cluster and TotTimeOn. With
            ' blnCheckAlarmOn set, only entries with AlarmOn count.
            Dim intReturnValue As Integer = -1
            Dim intTotFollower As Integer = colPastAlarms.Count

            If intTotFollower > 0 Then
                For i As Integer = 1 To colPastAlarms.Count
                    Dim objAlarm As PastAlarm = CType(colPastAlarms.ItemByIndex(i), PastAlarm)

                    If objAlarm.RecordNumber = objCurrentAlarm.RecordNumber And objAlarm.Cluster = objCurrentAlarm.Cluster AndAlso objCurrentAlarm.TotTimeOn = objAlarm.TotTimeOn Then
                        If blnCheckAlarmOn Then
                            If objAlarm.AlarmOn Then
                                intReturnValue = i
                            End If
                        Else
                            intReturnValue = i
                        End If
                    End If

                    If i Mod IniConfig.Instance.SleepBlockSize = 0 Then
                        System.Threading.Thread.Sleep(IniConfig.Instance.SleepTime)
                    End If
                Next
            End If

            FindPastAlarm = intReturnValue
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Function

    ' Funzione di ricerca di un'allarme storico tramite ID
    Private Function FindStorica(ByVal strKey As String, ByVal blnCheckOn As Boolean) As Integer
        ' Returns the 1-based index of the last past alarm whose ID equals strKey, or -1 if
        ' none. With blnCheckOn set, only entries that are on count.
        Dim intReturnValue As Integer = -1
        Dim intCount As Integer = colPastAlarms.Count

        If intCount > 0 Then
            For i As Integer = 1 To colPastAlarms.Count
                Dim objAlarm As PastAlarm = CType(colPastAlarms.ItemByIndex(i), PastAlarm)

                If objAlarm.ID = strKey Then
                    If blnCheckOn Then
                        If objAlarm.AlarmOn Then
                            intReturnValue = i
                        End If
                    Else
                        intReturnValue = i
                    End If
                End If
            Next
        End If

        Return intReturnValue
    End Function

    Private Function FindCurrentAlarm(ByVal iRecordNumber As Integer, ByVal dblTotTimeOn As Double) As Integer
        ' Returns the 1-based index of the first current alarm with the same record number and
        ' TotTimeOn, or -1 if none.
        Dim s As Integer = -1
        Dim intTotFollower As Integer

        intTotFollower = colCurrentAlarms.Count

        If intTotFollower > 0 Then
            For i As Integer = 1 To colCurrentAlarms.Count
                Dim objCurrentAlarm As CurrentAlarm = CType(colCurrentAlarms.ItemByIndex(i), CurrentAlarm)

                If objCurrentAlarm.RecordNumber = iRecordNumber AndAlso objCurrentAlarm.TotTimeOn = dblTotTimeOn Then
                    s = i
                    Exit For
                End If

                If i Mod IniConfig.Instance.SleepBlockSize = 0 Then
                    System.Threading.Thread.Sleep(IniConfig.Instance.SleepTime)
                End If
            Next
        End If

        Return s
    End Function

    ' Funzione che legge un'allarme dalla collezione storica usando il record number
    Private Function ReadPastAlarm(ByVal dblRecordNumber As Double) As String
        ' Returns the description and tag of the last past alarm with this record number. If
        ' no entry matches, it returns the record number as text.
        Dim strReturnValue As String = CStr(dblRecordNumber)
        Dim intTotFollower As Integer = colPastAlarms.Count

        If intTotFollower > 0 Then
            For i As Integer = 1 To intTotFollower
                Dim objAlarm As PastAlarm = CType(colPastAlarms.ItemByIndex(i), PastAlarm)

                If dblRecordNumber = objAlarm.RecordNumber Then
                    strReturnValue = PulisciStringa(objAlarm.Description) & " " & PulisciStringa(objAlarm.Tag)
                End If
            Next
        End If

        Return strReturnValue
    End Function

    ''' <summary>
    ''' Two Cicode calls: the first call's reply is passed as the first argument of
    ''' SetAlarmText. Returns 0 without calling Citect when the text is empty.
    ''' </summary>
    Private Function RegisterAlarmAcknowledgeTime(ByVal dblRecordNumber As Double, ByVal dblTotTimeOn As Double, ByVal strText As String) As Long
        Dim intReturnValue As Integer
        Dim strTempCommand As String = New String(" "c, 256)

        If strText <> String.Empty Then
            intReturnValue = CtApi.ctCicode(m_iCtAPI_Found, "SetAcknowledgeAlarmText(" & CStr(dblRecordNumber) & "," & CStr(dblTotTimeOn) & ")", strTempCommand)

            If intReturnValue > 0 Then
                intReturnValue = CtApi.ctCicode(m_iCtAPI_Found, "SetAlarmText(" & PulisciStringa(strTempCommand) & ",""" & strText & """)", strTempCommand)
            End If
        End If

        Return intReturnValue
    End Function

    ''' <summary>
    ''' Acknowledge alarm
    ''' </summary>
    ''' <param name="sAlarmKey"></param>
    ''' <param name="sDesc"></param>
    ''' <param name="sNumeroMittenteRec"></param>
    ''' <returns></returns>
    Public Function DoAcknowledge(ByVal sAlarmKey As String, ByVal sDesc As String, ByVal sNumeroMittenteRec As String) As Integer
        ' Return codes: -3 means there are no past alarms, -1 means the key is unknown, -4
        ' means the alarm has no authorized phones, -2 means the sender is not authorized
        ' (this includes an alarm that is already acknowledged), and -5 means the
        ' acknowledgement window has expired. Otherwise the AckAlarm reply is returned, where
        ' 0 means acknowledged.
        Dim intReturnValue As Integer
        Dim intResult As Integer
        Dim intCurrIndex As Integer
        Dim intTotalCount As Integer
        Dim objAlarm As PastAlarm
        Dim strInsertNamePerson As String
        Dim blnAlarmFound As Boolean
        Dim blnAuthorized As Boolean
        Dim intCiCodeResult As Integer
        Dim intValidPhones As Integer
        Dim i As Integer
        Dim strReturnValue As String = New String(" "c, 256)
        Dim strCommandLine As String
        Dim strTempCommandLine As String

        Try
            intResult = 0
            strInsertNamePerson = String.Empty
            blnAlarmFound = False
            blnAuthorized = False

            ' Normalizza il numero del mittente in formato internazionale
            If Left(sNumeroMittenteRec, 2) = "00" Then
                ' The sender number is normalized to match the stored phones. For example,
                ' "0044123" becomes "+44123" and "44123" becomes "+44123".
                sNumeroMittenteRec = "+" & Right(sNumeroMittenteRec, Len(sNumeroMittenteRec) - 2)
            Else
                If Left(sNumeroMittenteRec, 1) <> "+" Then
                    sNumeroMittenteRec = "+" & sNumeroMittenteRec
                End If
            End If

            intTotalCount = colPastAlarms.Count

            If intTotalCount > 0 Then
                intCurrIndex = FindStorica(sAlarmKey, False)

                ' FindStorica returns -1 when the key is not found, so any index from here on
                ' is a real 1-based position.
                If intCurrIndex >= 0 Then
                    objAlarm = CType(colPastAlarms.ItemByIndex(intCurrIndex), PastAlarm)

                    If sAlarmKey = objAlarm.ID Then
                        blnAlarmFound = True

                        ' When no description is given, the past alarm's description and tag
                        ' are used; if those give nothing, the key itself is used.
                        If sDesc = String.Empty Then
                            ' If no alarm description passed, then build one using recordnumber
                            sDesc = ReadPastAlarm(objAlarm.RecordNumber)
                        End If

                        If sDesc = String.Empty Then
                            sDesc = sAlarmKey
                        End If

                        intValidPhones = objAlarm.ValidPhones.Count

                        If intValidPhones > 0 Then
                            blnAuthorized = False

                            For i = 1 To objAlarm.ValidPhones.Count
                                ' Once the alarm is acknowledged, no phone can match, and the
                                ' result ends up as -2.
                                If Not objAlarm.Acknowledged Then
                                    If sNumeroMittenteRec = objAlarm.ValidPhones.Item(i) Then
                                        blnAuthorized = True

                                        ' The acknowledgement is sent only while the window
                                        ' that started at LimitTime is still open. Otherwise
                                        ' the loop records -5 and goes on to the remaining
                                        ' phones.
                                        If Allarmi.BeforeTimeout(objAlarm.LimitTime, True) Then
                                            ' From CtApiVersion 7 on, AckAlarm takes the cluster
                                            ' name as a second argument.
                                            strTempCommandLine = CStr(IIf(SMSServer.CtApiVersion >= 7, "AckAlarm({0},""{1}"")", "AckAlarm({0})"))
                                            strCommandLine = String.Format(strTempCommandLine, objAlarm.RecordNumber, Name)
                                            intCiCodeResult = CtApi.ctCicode(m_iCtAPI_Found, strCommandLine, strReturnValue)

                                            ' Riconosciuto questo allarme
                                            If CInt(PulisciStringa(strReturnValue)) = 0 Then
                                                WriteToLogFile(ResourceManagerContainer.Instance.Resourcer.GetString("LogAlarmAcknowledged") + " Key: " + sDesc + " " + ResourceManagerContainer.Instance.Resourcer.GetString("LogOK"), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                                                RaiseEvent DoVerbose(Me, "Acknowledge successful: " + objAlarm.Tag)

                                                ' With InsertName set, the sender's name is written
                                                ' into the alarm text on the server.
                                                If IniConfig.Instance.InsertName Then
                                                    strInsertNamePerson = "operator : " + SchedulerLib.People.Instance.FindPersonByPhone(sNumeroMittenteRec).Name
                                                End If

                                                If strInsertNamePerson <> String.Empty Then
                                                    RegisterAlarmAcknowledgeTime(objAlarm.RecordNumber, objAlarm.TotTimeOn, strInsertNamePerson)
                                                End If

                                                ' Marking the alarm acknowledged here blocks a
                                                ' second SMS acknowledgement. It also stops the next
                                                ' reconciliation pass from reporting this
                                                ' acknowledgement again.
                                                objAlarm.Acknowledged = True
                                            Else
                                                WriteToLogFile(ResourceManagerContainer.Instance.Resourcer.GetString("LogAlarmAcknowledged") + " Key: " + sDesc + " " + ResourceManagerContainer.Instance.Resourcer.GetString("LogFailed"), New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.CommunicationLog)
                                                RaiseEvent DoVerbose(Me, "Acknowledge failed: " + objAlarm.Tag)
                                                objAlarm.Acknowledged = False
                                            End If

                                            ' Returns the Citect reply directly, so the summary
                                            ' log line at the end of this method is not written
                                            ' for this path.
                                            Return CInt(PulisciStringa(strReturnValue))
                                        End If

                                        ' Timeout per l'acknowledge scaduto
                                        intResult = -5
                                    Else
                                        RaiseEvent DoVerbose(Me, "Cell " & sNumeroMittenteRec & " is not authorized to acknowledge " & objAlarm.ValidPhones.Item(i))
                                    End If
                                End If
                            Next

                            If Not blnAuthorized Then
                                ' Not authorized to acknowledge
                                intResult = -2
                            End If
                        Else
                            ' There are no authorized numbers
                            intResult = -4
                        End If
                    End If
                Else
                    ' Alarm not present in collection
                    intResult = -1
                End If
            Else
                intResult = -3
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

        intReturnValue = intResult

        RaiseEvent DoVerbose(Me, "DoAcknowledge return value: " & CStr(intResult))

        Return intReturnValue
    End Function
End Class
