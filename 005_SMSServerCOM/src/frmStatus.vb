' Shows a live status window for the SMS server: the connection state of each cluster, the GSM
' modem link, the signal level and the counters of sent messages and mails. Load picks one of two
' layouts from the API version, either a cluster list or a set of single-cluster labels, and fills
' it once. After Init, a thread-pool timer queues UpdateStatus onto the window's thread every 2.5
' seconds. UpdateStatus reads the shared cluster collection, the configuration and the server
' counters and writes them into the controls. A mutex taken by both UpdateStatus and dispose_me
' keeps a refresh and disposal from overlapping.
Imports SchedulerLib
Imports System.Threading
Imports Utility

Public Class frmStatus
    ''' <summary>
    ''' Periodic refresh timer; it is Nothing until Init runs.
    ''' </summary>
    Dim m_TimerState As Threading.Timer
    ''' <summary>
    ''' Held for the whole of each refresh and around Dispose, so a refresh on one thread and
    ''' disposal on another wait for each other.
    ''' </summary>
    Dim myMutex As New Mutex
    Private Sub frmStatus_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Stops the timer so no further refresh runs against the disposed controls. Only Init starts it.
        If Me.m_TimerState IsNot Nothing Then Me.m_TimerState.Dispose()
    End Sub
    'Aggiorna lo stato del trasmettitore
    Public Sub Init()
        ' The timer fires on a thread-pool thread and Timer_ChangeUpdate hands each refresh to the
        ' window's thread. This shared setting stays as the program's other windows expect it.
        Control.CheckForIllegalCrossThreadCalls = False
        ' A due time of 0 fires the first tick at once and a period of 2500 ms repeats it. A tick
        ' that comes before the handle exists does nothing.
        Me.m_TimerState = New Threading.Timer(New Threading.TimerCallback(AddressOf Timer_ChangeUpdate), Nothing, 0, 2500)
    End Sub
    Private Sub frmStatus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Makes number and date formatting on this thread follow the UI language for the four
        ' listed cultures. Any other UI culture leaves CurrentCulture as it was.
        Select Case Threading.Thread.CurrentThread.CurrentUICulture.Name
            Case "it-IT"
                System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("it-IT")
            Case "en-US"
                System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            Case "es-ES"
                System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("es-ES")
            Case "de-DE"
                System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE")
        End Select

        Me.Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Status")

        ' Version 7 or later uses the multi-cluster list and hides every single-cluster label and
        ' picture. Below 7 only the list is hidden. UpdateStatus later chooses its branch from
        ' lsvClusters.Visible.
        If SMSServer.CtApiVersion >= 7 Then
            lblCitectStatus.Visible = False
            lblConn.Visible = False
            lblServer.Visible = False
            lblServerName.Visible = False
            lblServerStatus.Visible = False
            lblSrvStatus.Visible = False
            PictureConn.Visible = False
            PictureLocal.Visible = False
            PictureServer.Visible = False
        Else
            lsvClusters.Visible = False
        End If
        ' Fills the window at once instead of waiting for the first timer tick to reach it.
        UpdateStatus()
    End Sub
    Private Sub Timer_ChangeUpdate(ByVal State As Object)
        ' The refresh runs on the window's own thread, since X11 under Mono takes no calls from two
        ' threads at once; until the window has its handle, Load makes the refresh.
        Try
            ' BeginInvoke only queues the call and returns. An exception, for example a handle
            ' destroyed between the check and the call, is logged, and the timer keeps running.
            If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(AddressOf Me.UpdateStatus))
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Turns the signal reading string into the bar value. Anything non-numeric, at most 0 or above
    ''' 31 shows as 0. For example "18" gives 18, while "99" and "abc" give 0, and "18.6" rounds
    ''' through CInt to 19.
    ''' </summary>
    Private Sub Update_Level(ByVal level As String)

        Dim Level_val As Double
        Dim Level_tmp As Integer

        Try
            If IsNumeric(level) Then
                Level_tmp = CInt(level)
            Else
                Level_tmp = 0
            End If
            If Level_tmp > 0 And Level_tmp <= 31 Then
                Level_val = Level_tmp
            Else
                Level_val = 0
            End If

            barLevel.Value = Level_val
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        End Try
    End Sub

    Private Sub UpdateStatus()
        ' Starts as Nothing so the label branch can tell when the collection is empty.
        Dim cl As Cluster = Nothing
        Dim i As Integer
        myMutex.WaitOne()
        Try
            If lsvClusters.Visible = True Then
                ' An empty list means this is the first fill. Each cluster gets a row keyed by its
                ' name, with columns for the name, the connection state, the server and the server
                ' state. Later passes only rewrite columns 1 to 3 of existing rows. A cluster
                ' whose name has no row makes the lookup fail, and the exception is logged, which
                ' skips the rest of that refresh.
                If lsvClusters.Items.Count = 0 Then
                    For Each cl In ClusterCollection.Instance.Clusters
                        ' Key and text are both the cluster name, with image index 0. The later
                        ' lookups by name return the first row with that key, so two clusters with
                        ' the same name would write into one row.
                        lsvClusters.Items.Add(cl.Name, cl.Name, 0)

                        If (cl.CitectActive) Then
                            lsvClusters.Items(cl.Name).SubItems.Add(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Connected"))
                            lsvClusters.Items(cl.Name).SubItems(1).ForeColor = Color.Lime

                        Else
                            lsvClusters.Items(cl.Name).SubItems.Add(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Disconnected"))
                            lsvClusters.Items(cl.Name).SubItems(1).ForeColor = Color.Red
                        End If

                        ' With redundancy on, the server column joins the localized "Primary" or
                        ' "Standby" text directly to the server string, with no separator.
                        If (cl.RedundancyEnabled) Then
                            If (cl.ConnectingToPrimary) Then
                                lsvClusters.Items(cl.Name).SubItems.Add(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Primary") + GetActiveServerString(cl))
                            Else
                                lsvClusters.Items(cl.Name).SubItems.Add(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Standby") + GetActiveServerString(cl))
                            End If


                        Else
                            lsvClusters.Items(cl.Name).SubItems.Add(GetActiveServerString(cl))
                        End If

                        If (cl.ServerActive) Then
                            lsvClusters.Items(cl.Name).SubItems.Add(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Connected"))
                            lsvClusters.Items(cl.Name).SubItems(3).ForeColor = Color.Lime
                        Else
                            lsvClusters.Items(cl.Name).SubItems.Add(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Disconnected"))
                            lsvClusters.Items(cl.Name).SubItems(3).ForeColor = Color.Red
                        End If

                    Next

                Else
                    For Each cl In ClusterCollection.Instance.Clusters
                        i = Me.lsvClusters.Items.IndexOfKey(cl.Name)
                        If (cl.CitectActive) Then
                            lsvClusters.Items(cl.Name).SubItems(1).Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Connected")
                            lsvClusters.Items(cl.Name).SubItems(1).ForeColor = Color.Lime
                        Else
                            lsvClusters.Items(cl.Name).SubItems(1).Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Disconnected")
                            lsvClusters.Items(cl.Name).SubItems(1).ForeColor = Color.Red
                        End If

                        If (cl.RedundancyEnabled) Then
                            If (cl.ConnectingToPrimary) Then
                                lsvClusters.Items(cl.Name).SubItems(2).Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Primary") + GetActiveServerString(cl)
                            Else
                                lsvClusters.Items(cl.Name).SubItems(2).Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Standby") + GetActiveServerString(cl)
                            End If


                        Else
                            lsvClusters.Items(cl.Name).SubItems(2).Text = GetActiveServerString(cl)
                        End If

                        If (cl.ServerActive) Then
                            lsvClusters.Items(cl.Name).SubItems(3).Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Connected")
                            lsvClusters.Items(cl.Name).SubItems(3).ForeColor = Color.Lime
                        Else
                            lsvClusters.Items(cl.Name).SubItems(3).Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Disconnected")
                            lsvClusters.Items(cl.Name).SubItems(3).ForeColor = Color.Red
                        End If


                    Next
                End If
            Else
                ' Exits at once, which leaves cl holding the first cluster. If the collection is
                ' empty, cl stays Nothing and every label keeps its old contents.
                For Each cl In ClusterCollection.Instance.Clusters
                    Exit For
                Next
                If Not cl Is Nothing Then
                    lblServer.Text = GetActiveServerString(cl)
                    ' Compares against the localized "Unknown" text, which GetActiveServerString
                    ' returns when no active server is known. In that case the tower icon is shown
                    ' instead of the dial-up icon.
                    If lblServer.Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Unknown") Then
                        PictureLocal.Image = ImageListLocRem.Images("CellTower.ico")
                    Else
                        PictureLocal.Image = ImageListLocRem.Images("1_dialup.ico")
                    End If

                    If cl.ServerActive Then
                        lblSrvStatus.Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Connected")
                        PictureServer.Image = ImageListStatus.Images("trafficlightgreen32.bmp")
                        lblSrvStatus.ForeColor = Color.LimeGreen

                    Else
                        lblSrvStatus.Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Disconnected")
                        PictureServer.Image = ImageListStatus.Images("trafficlightred32.bmp")
                        lblSrvStatus.ForeColor = Color.Red
                    End If

                    If cl.CitectActive Then
                        lblConn.Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Connected")
                        PictureConn.Image = ImageListCitect.Images("citect_clu.ico")
                        lblConn.ForeColor = Color.LimeGreen

                    Else
                        lblConn.Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Disconnected")
                        PictureConn.Image = ImageListCitect.Images("ctnks20Small.ico")

                        lblConn.ForeColor = Color.Red
                    End If
                End If
            End If

            ' Only a setting of exactly 1 polls the GSM modem. Any other value shows the sender as
            ' not active and clears the brand.
            If IniConfig.Instance.AbilitaSms = 1 Then
                If SMSServer.Instance.IsGSMActive() Then
                    lblSMSStatus.Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Connected")
                    PictureSMS.Image = ImageListStatus.Images("trafficlightgreen32.bmp")
                    lblSMSStatus.ForeColor = Color.LimeGreen
                    lblSMSStatus.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                    lblMobileBrand.Text = SMSServer.Instance.GetMobileBrand()
                Else
                    lblSMSStatus.Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Disconnected")
                    PictureSMS.Image = ImageListStatus.Images("trafficlightred32.bmp")
                    lblSMSStatus.ForeColor = Color.Red
                    lblSMSStatus.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                    lblMobileBrand.Text = String.Empty
                End If
            Else
                lblSMSStatus.Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("SMSSenderNotActive")
                PictureSMS.Image = ImageListStatus.Images("Connected.ico")
                lblSMSStatus.ForeColor = Color.Black
                lblSMSStatus.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                lblMobileBrand.Text = String.Empty
                Update_Level("0")
            End If

            ' Copies the shared counters on every tick, so the window reflects them within one
            ' timer period.
            CounterSent.Value = SMSServer.SMSSent
            CounterToday.Value = SMSServer.SMSSentToday
            CounterMailSent.Value = SMSServer.EmailSent
            CounterMailToday.Value = SMSServer.EmailSentToday
            ' Runs on every pass, including when SMS is disabled, and the clamp in Update_Level
            ' decides the bar value.
            Update_Level(SMSServer.Instance.GetLivelloSegnale())
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        Finally
            ' Runs even after a logged exception, so a failed refresh never keeps the mutex. The
            ' same thread that waited releases it, which Mutex requires.
            myMutex.ReleaseMutex()
        End Try

    End Sub

    ''' <summary>
    ''' An empty ActiveServer or the value "2" gives the localized "Unknown" text, and any other
    ''' value is returned as it is. For example "" gives "Unknown" and "SRV1" gives "SRV1".
    ''' </summary>
    Private Function GetActiveServerString(ByVal cl As Cluster) As String
        If cl.ActiveServer = "2" Or cl.ActiveServer = String.Empty Then
            Return Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Unknown")
        Else
            Return cl.ActiveServer
        End If
    End Function

    Private Sub frmStatus_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
    End Sub
    ''' <summary>
    ''' Waits for any running refresh to finish before disposing. Dispose raises the Disposed
    ''' handler, which stops the timer.
    ''' </summary>
    Public Sub dispose_me()
        myMutex.WaitOne()
        Try
            Me.Dispose()
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        Finally
            myMutex.ReleaseMutex()
        End Try
    End Sub
End Class
