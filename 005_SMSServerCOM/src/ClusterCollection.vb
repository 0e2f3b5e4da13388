' Holds the process-wide set of clusters built from rows of the Server table that have Virtuale
' set to True, keyed by cluster ID in a sorted dictionary. Instance creates the collection lazily
' and runs Init, which reads each row, builds the primary and optional standby Server objects, and
' hands the cluster to AddCluster. AddCluster subscribes to the cluster's events and re-raises
' them as this collection's own events, so callers subscribe once. A Mutex created in Init guards
' every change to the dictionary and every broadcast loop that writes error, signal-level and
' watchdog tags to all clusters. Reload removes every cluster and then runs Init again.
Imports System.Threading
Imports Utility
Imports System.Diagnostics
Imports System.Data.OleDb

Public Class ClusterCollection

#Region "Singleton Pattern"

    ''' <summary>
    ''' Guards only the creation of the singleton; access to the dictionary is serialized by
    ''' m_mtxSynchronize instead.
    ''' </summary>
    Private Shared s_locker As New Object()
    Private Shared s_oSingleton As ClusterCollection

    ''' <summary>
    ''' Protected, so outside code reaches the collection only through Instance.
    ''' </summary>
    Protected Sub New()
        ' this contructor has been left empty on purpose.
    End Sub

    Public Shared ReadOnly Property Instance() As ClusterCollection
        Get
            ' apply locking logic
            SyncLock s_locker
                ' Init runs on the local oNew before it is published, so no thread sees a
                ' half-loaded collection; if Init throws, s_oSingleton stays Nothing and the next
                ' access retries the load.
                If s_oSingleton Is Nothing Then
                    Dim oNew As New ClusterCollection()
                    oNew.Init()
                    s_oSingleton = oNew
                End If
            End SyncLock

            Return s_oSingleton
        End Get
    End Property

#End Region

#Region "#member variables"
    ''' <summary>
    ''' Keys are strings, so clusters are ordered by string comparison: an ID of "10" sorts before
    ''' "9".
    ''' </summary>
    Private m_dCluster As New SortedDictionary(Of String, Cluster)

    ''' <summary>
    ''' A Mutex is owned by the thread that waits on it and may be re-entered by that thread, which
    ''' lets AddCluster wait on it while Init already holds it.
    ''' </summary>
    Private m_mtxSynchronize As Mutex

#End Region

#Region "#Properties"

    ''' <summary>
    ''' Default property, so collection("name") works; it scans every value and returns the first
    ''' match in key order, or Nothing when no cluster has that name.
    ''' </summary>
    Default ReadOnly Property GetClusterByName(ByVal strName As String) As Cluster
        Get
            Dim objCluster As Cluster = Nothing

            For Each objCluster In m_dCluster.Values
                If (objCluster.Name = strName) Then
                    Return objCluster
                End If
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' strID must be numeric text, because it goes through Integer.Parse before the lookup;
    ''' non-numeric text makes Parse throw.
    ''' </summary>
    ReadOnly Property GetClusterByID(ByVal strID As String) As Cluster
        Get
            If m_dCluster.ContainsKey(Integer.Parse(strID)) = False Then
                Return Nothing
            Else
                Return m_dCluster(Integer.Parse(strID))
            End If
        End Get
    End Property


    ''' <summary>
    ''' The loop exits on its first pass, leaving objCluster set to the cluster with the smallest
    ''' key; on an empty collection it is never assigned and Nothing is returned.
    ''' </summary>
    ReadOnly Property GetFirstCluster() As Cluster
        Get
            Dim objCluster As Cluster = Nothing

            For Each objCluster In m_dCluster.Values
                Exit For
            Next
            Return objCluster
        End Get
    End Property


    ''' <summary>
    ''' Returns the dictionary's live value view, typed as Object because there is no As clause.
    ''' </summary>
    ReadOnly Property Clusters()
        Get
            Return m_dCluster.Values
        End Get
    End Property
#End Region

#Region "#Event"

    ''' <summary>
    ''' The sender passed through is the cluster that raised the event, not this collection.
    ''' </summary>
    Event NotifyAlarm(ByVal sender As Object, ByVal e As AlarmEventArgs)
    Event NotifyMessage(ByVal sender As Object, ByVal strText As String)

#End Region

#Region "#methods"

    ''' <summary>
    ''' Dictionary.Add throws on a duplicate ID before any handler is attached, so the existing
    ''' entry keeps its single subscription and the error is only logged.
    ''' </summary>
    Public Sub AddCluster(ByVal objCluster As Cluster)
        Me.m_mtxSynchronize.WaitOne()
        Try
            Me.m_dCluster.Add(objCluster.ID, objCluster)
            AddHandler objCluster.Refreshed, AddressOf Me.clusterRefreshed
            AddHandler objCluster.NotifyAlarm, AddressOf Me.OnNotifyAlarm
            AddHandler objCluster.NotifyMessage, AddressOf Me.OnNotifyMessage
            AddHandler objCluster.DoVerbose, AddressOf Me.OnDoVerbose

            Utility.WriteToLogFile("(aggiunto/modificato cluster: " & objCluster.Name, New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Utility.Module_Log.LogType.EventLog)
        Catch ex As Exception
            Utility.WriteToLogFile(ex)
        Finally
            Me.m_mtxSynchronize.ReleaseMutex()
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the four handlers that AddCluster attached, so a removed cluster no longer reaches
    ''' this collection's events; an unknown ID does nothing.
    ''' </summary>
    Public Sub RemoveCluster(ByVal strID As String)
        If Me.m_dCluster.ContainsKey(strID) Then
            Me.m_mtxSynchronize.WaitOne()
            Try
                RemoveHandler Me.m_dCluster(strID).NotifyAlarm, AddressOf Me.OnNotifyAlarm
                RemoveHandler Me.m_dCluster(strID).NotifyMessage, AddressOf Me.OnNotifyMessage
                RemoveHandler Me.m_dCluster(strID).Refreshed, AddressOf Me.clusterRefreshed
                RemoveHandler Me.m_dCluster(strID).DoVerbose, AddressOf Me.OnDoVerbose
                Me.m_dCluster.Remove(strID)
            Catch ex As Exception
                Utility.WriteToLogFile(ex)
            Finally
                Me.m_mtxSynchronize.ReleaseMutex()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Drops every cluster and reads them again from table Server.
    ''' </summary>
    Public Sub Reload()
        ' The keys are copied first because RemoveCluster changes the dictionary, and enumerating
        ' Keys directly while it changes would throw.
        For Each strID As String In New List(Of String)(Me.m_dCluster.Keys)
            RemoveCluster(strID)
        Next
        Init()
    End Sub

    ''' <summary>
    ''' There is no Catch, so an exception from one cluster skips the remaining clusters and
    ''' propagates; Finally still releases the mutex.
    ''' </summary>
    Public Sub CheckAlarms()
        Dim objCluster As Cluster

        Me.m_mtxSynchronize.WaitOne()
        Try
            For Each objCluster In Me.m_dCluster.Values
                objCluster.CheckAlarms()
            Next
        Finally
            Me.m_mtxSynchronize.ReleaseMutex()
        End Try
    End Sub


    ''' <summary>
    ''' Writes strStatus to each cluster's error tag and resets its signal-level tag to 0.
    ''' </summary>
    Public Sub NotifyConnectionEvent(ByVal strStatus As String)

        Dim pObjCluster As Cluster
        Dim strTag As String
        Dim strTagRSSI As String

        strTag = String.Empty
        strTagRSSI = String.Empty
        Me.m_mtxSynchronize.WaitOne()
        Try
            For Each pObjCluster In Me.m_dCluster.Values()
                ' With version 7 or higher the tag is qualified by the cluster name: a cluster
                ' named North and an error tag Err give "North.Err"; otherwise the bare tag name
                ' is used.
                If SMSServer.CtApiVersion >= 7 Then
                    strTag = pObjCluster.Name & "." & Utility.IniConfig.Instance.NomeErrorTag
                    strTagRSSI = pObjCluster.Name & "." & Utility.IniConfig.Instance.NomeSignalLevelTag
                Else
                    strTag = Utility.IniConfig.Instance.NomeErrorTag
                    strTagRSSI = Utility.IniConfig.Instance.NomeSignalLevelTag
                End If

                pObjCluster.TagWrite(strTag, strStatus)
                pObjCluster.TagWrite(strTagRSSI, 0)
            Next
        Finally
            Me.m_mtxSynchronize.ReleaseMutex()
        End Try
    End Sub

    ''' <summary>
    ''' Only an existing ID is updated and an unknown one is ignored; the three flags are always
    ''' applied, while the name and servers change only when they differ.
    ''' </summary>
    Public Sub UpdateCluster(ByVal strID As String, ByVal strName As String, ByVal boolRedundancy As Boolean, _
        ByVal boolConnectActive As Boolean, ByVal boolSendFromActive As Boolean, _
        ByVal objPrimaryServer As Server, Optional ByVal objStandByServer As Server = Nothing)

        Dim boolServerChanged As Boolean = False

        Me.m_mtxSynchronize.WaitOne()
        Try
            If Me.m_dCluster.ContainsKey(strID) Then
                Me.m_dCluster(strID).RedundancyEnabled = boolRedundancy
                Me.m_dCluster(strID).ConnectToActiveServer = boolConnectActive
                Me.m_dCluster(strID).SendOnlyFromActiveServer = boolSendFromActive

                If Me.m_dCluster(strID).Name <> strName Then
                    Me.m_dCluster(strID).SetName(strName)
                    boolServerChanged = True
                End If

                If Server.Compare(Me.m_dCluster(strID).PrimaryServer, objPrimaryServer) = False Then
                    Me.m_dCluster(strID).SetServer(objPrimaryServer, True)
                    boolServerChanged = True
                End If

                ' objStandByServer defaults to Nothing, and that value is passed to both Compare
                ' and SetServer.
                If Server.Compare(Me.m_dCluster(strID).StandByServer, objStandByServer) = False Then
                    Me.m_dCluster(strID).SetServer(objStandByServer, False)
                    boolServerChanged = True
                End If

                ' The arguments match, by position, what clusterRefreshed passes as ActiveServer,
                ' CitectActive, ServerActive and ConnectingToPrimary: an empty active server, both
                ' flags False and connecting to primary True.
                If boolServerChanged Then
                    'Riavvoi il testosito 
                    Me.m_dCluster(strID).UpdateStatus(String.Empty, False, False, True)
                End If
            End If
        Catch ex As Exception

            Utility.WriteToLogFile(ex)
        Finally
            Me.m_mtxSynchronize.ReleaseMutex()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same cluster-name qualification rule as NotifyConnectionEvent, writing strLevel to
    ''' every cluster.
    ''' </summary>
    Public Sub NotifySignalLevel(ByVal strLevel As String)
        Dim pObjCluster As Cluster

        Me.m_mtxSynchronize.WaitOne()
        Try
            For Each pObjCluster In Me.m_dCluster.Values()
                If SMSServer.CtApiVersion >= 7 Then
                    pObjCluster.TagWrite(pObjCluster.Name & "." & Utility.IniConfig.Instance.NomeSignalLevelTag, strLevel)
                Else
                    pObjCluster.TagWrite(Utility.IniConfig.Instance.NomeSignalLevelTag, strLevel)
                End If

            Next
        Finally
            Me.m_mtxSynchronize.ReleaseMutex()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the fixed text "WatchDog:Ok" to each cluster's watchdog tag, with the same name
    ''' qualification rule.
    ''' </summary>
    Public Sub NotifySMSVitality()
        Dim pObjCluster As Cluster

        Me.m_mtxSynchronize.WaitOne()
        Try
            For Each pObjCluster In Me.m_dCluster.Values()
                If SMSServer.CtApiVersion >= 7 Then
                    pObjCluster.TagWrite(pObjCluster.Name & "." & Utility.IniConfig.Instance.NomeSMSWatchDogTag, "WatchDog:Ok")
                Else
                    pObjCluster.TagWrite(Utility.IniConfig.Instance.NomeSMSWatchDogTag, "WatchDog:Ok")
                End If
            Next
        Finally
            Me.m_mtxSynchronize.ReleaseMutex()
        End Try
    End Sub

    Private Sub OnNotifyAlarm(ByVal sender As Object, ByVal e As AlarmEventArgs)
        RaiseEvent NotifyAlarm(sender, e)
    End Sub

    Private Sub OnNotifyMessage(ByVal sender As Object, ByVal strText As String)
        RaiseEvent NotifyMessage(sender, strText)
    End Sub
#End Region

#Region "#Init"

    ''' <summary>
    ''' Creates a new Mutex on every call, including from Reload, and holds it for the whole load.
    ''' </summary>
    Private Sub Init()
        Dim objCluster As Cluster
        Me.m_mtxSynchronize = New Threading.Mutex()
        Dim objConnection As New OleDbConnection()
        Dim objReader As OleDbDataReader = Nothing
        Me.m_mtxSynchronize.WaitOne()
        Try
            Dim objCommand As OleDbCommand
            Dim objPrimaryServer As Server
            Dim objStandByServer As Server
            Dim byteData() As Byte
            Dim i As Integer
            Dim objArray As Array

            objConnection.ConnectionString = Utility.IniConfig.Instance.ConnectionRubrica

            objConnection.Open()
            objCommand = objConnection.CreateCommand
            ' Rows are read in Nome order, but the dictionary re-sorts them by ID.
            objCommand.CommandText = "SELECT * FROM Server WHERE Virtuale = True ORDER BY Nome ASC"
            objReader = objCommand.ExecuteReader

            While objReader.Read
                objCluster = New Cluster(objReader("Nome"), objReader("ID"))

                ' These columns are assigned to the cluster's properties through late-bound
                ' conversion of the reader values.
                objCluster.ConnectToActiveServer = objReader("ConnectionType")
                objCluster.RedundancyEnabled = objReader("RedundancyEnabled")
                objCluster.SendOnlyFromActiveServer = objReader("SendFromActiveClusterOnly")

                'Carica i due Server in oggetti Server...
                objArray = CType(objReader("PS_Data_IPEndPoint"), Array)
                ' ReDim to Length - 1 gives exactly Length elements; for example, a 16-byte column
                ' fills indices 0 to 15.
                ReDim byteData(objArray.Length - 1)

                For i = 0 To objArray.Length - 1
                    byteData(i) = CType(objArray.GetValue(i), Byte)
                Next

                ' The endpoint bytes are passed through Cripto.DecryptDES before the Server is
                ' built.
                objPrimaryServer = New Server(CType(objReader("PS_Nome"), String), CType(objReader("PS_HostName"), String), Cripto.DecryptDES(byteData))

                objCluster.SetServer(objPrimaryServer, True)

                ' A standby server is optional: when SS_Nome is DBNull, only the primary server is
                ' set.
                If IsDBNull(objReader("SS_Nome")) = False Then
                    objArray = CType(objReader("SS_Data_IPEndPoint"), Array)
                    ReDim byteData(objArray.Length - 1)

                    For i = 0 To objArray.Length - 1
                        byteData(i) = CType(objArray.GetValue(i), Byte)
                    Next
                    objStandByServer = New Server(CType(objReader("SS_Nome"), String), CType(objReader("SS_HostName"), String), Utility.Cripto.DecryptDES(byteData))
                    objCluster.SetServer(objStandByServer, False)
                End If

                ' AddCluster waits on the same mutex, which succeeds because this thread already
                ' owns it.
                Me.AddCluster(objCluster)
            End While

            objReader.Close()
            objConnection.Close()
        Catch ex As Exception
            Utility.WriteToLogFile(ex)
            ' The error is logged and rethrown, so Instance never publishes the collection; during
            ' Reload the clusters added before the failure stay in place.
            Throw ex
        Finally
            Me.m_mtxSynchronize.ReleaseMutex()
            ' These closes also cover the failure path; on success the reader and connection were
            ' already closed just above.
            If objReader IsNot Nothing Then objReader.Close()
            objConnection.Close()
        End Try
    End Sub
#End Region
#Region "#Events"

    ''' <summary>
    ''' Looks the cluster up by its own ID and feeds its current state back into UpdateStatus; no
    ''' mutex is taken here.
    ''' </summary>
    Private Sub clusterRefreshed(ByVal o As Object)

        Dim objCluster As Cluster = CType(o, Cluster)

        Me.m_dCluster(objCluster.ID).UpdateStatus(objCluster.ActiveServer, objCluster.CitectActive, objCluster.ServerActive, objCluster.ConnectingToPrimary)
    End Sub

    ''' <summary>
    ''' Re-raised from each cluster through OnDoVerbose, with the original sender.
    ''' </summary>
    Event DoVerbose(ByVal sender As Object, ByVal sMessage As String)

    Private Sub OnDoVerbose(ByVal sender As Object, ByVal sMessage As String)
        RaiseEvent DoVerbose(sender, sMessage)
    End Sub
#End Region

End Class
