' Hosts several child forms (calendar, phonebook, settings, status, message log, verbose output)
' inside Panel1 and shows one at a time. Each child is created on first use as a non-top-level
' form parented to the panel. A button handler sets mVisibleControl, HideControl hides every other
' existing child, and then the chosen one is shown. Events from the children are re-raised as this
' form's own events, so the owner does the reloads and restarts. Verbose text can arrive from any
' thread through DoVerbose and is posted to the UI thread.
Imports CalendarControls
Imports Utility
Imports SchedulerLib
Imports System.ComponentModel

Partial Public Class FrmScheduler

    ''' <summary>
    ''' WithEvents fields attach their Handles-clause handlers when a form is assigned and detach
    ''' them when the field is set to Nothing.
    ''' </summary>
    Private WithEvents mfrmRubrica As frmRubrica

    Private WithEvents mfrmCalendar As frmCalendar

    Private WithEvents mfrmParameters As frmParameter
    Private WithEvents mfrmVerbose As frmVerbose
    Private WithEvents mfrmMessageLog As frmMessageLog

    ''' <summary>
    ''' Names the one child that HideControl leaves alone. Set it before calling HideControl.
    ''' </summary>
    Private mVisibleControl As VisibleControl

    Private Enum VisibleControl
        calendar = 0
        phonebook = 1
        parameters = 2
        status = 3
        log = 4
        verbose = 5
        none = 6
    End Enum

    ''' <summary>
    ''' Not declared WithEvents, so no events from the status form are handled here.
    ''' </summary>
    Private frmStatus1 As frmStatus

    Public Event OnLanguageChanged()

    ''' <summary>
    ''' Normal gives a centred fixed dialog. ClientWindow gives a borderless window placed at (x, y)
    ''' only when both are positive: (0, 200) keeps the default start position. The status form is
    ''' built here so it exists before Shown selects it.
    ''' </summary>
    Public Sub Init(ByVal enmMode As SchedulerOpenMode, ByVal x As Integer, ByVal y As Integer)
        Control.CheckForIllegalCrossThreadCalls = False
        Select Case enmMode
            Case SchedulerOpenMode.Normal
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
                Me.StartPosition = FormStartPosition.CenterScreen
            Case SchedulerOpenMode.ClientWindow
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                If x > 0 And y > 0 Then
                    Me.Location = New Point(x, y)
                    Me.StartPosition = FormStartPosition.Manual
                End If
        End Select

        ' btnStatus_Click holds the same creation block, and this guard keeps the two from
        ' building a second status form.
        If frmStatus1 Is Nothing Then
            frmStatus1 = New frmStatus()
            frmStatus1.TopLevel = False
            frmStatus1.Parent = Me.Panel1
            frmStatus1.Init()
        End If
    End Sub

    Private Sub btnParameters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        If mfrmParameters Is Nothing Then
            mfrmParameters = New frmParameter()
            mfrmParameters.TopLevel = False
            mfrmParameters.Parent = Me.Panel1
        End If
        ' Set before HideControl so the parameters form is not among those hidden.
        mVisibleControl = VisibleControl.parameters
        HideControl()
        mfrmParameters.Show()
    End Sub

    ''' <summary>
    ''' Also called by HandlerRepaintContacts, with a String group name as sender.
    ''' </summary>
    Private Sub btnContacts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPhonebook.Click
        If mfrmRubrica Is Nothing Then
            mfrmRubrica = New frmRubrica()
            mfrmRubrica.TopLevel = False
            mfrmRubrica.Parent = Me.Panel1
        End If

        ' Show comes before HideControl here, unlike the other buttons. HideControl skips the
        ' phonebook, so the outcome is the same.
        mfrmRubrica.Show()
        mVisibleControl = VisibleControl.phonebook
        HideControl()
        ' Only an exact String sender selects a group, so a button click skips it. sender must not
        ' be Nothing, because GetType is called on it.
        If GetType(String) Is sender.GetType Then
            mfrmRubrica.SelectGroup(sender.ToString)
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, SMSServer.StartUpPath & My.Resources.helpFileName)
    End Sub

    ''' <summary>
    ''' Hides every created child except the one named by mVisibleControl. Children never created
    ''' are skipped, and nothing is shown here.
    ''' </summary>
    Private Sub HideControl()

        If mVisibleControl <> VisibleControl.calendar Then
            If Not (Me.mfrmCalendar Is Nothing) Then
                Me.mfrmCalendar.Hide()
            End If
        End If

        If mVisibleControl <> VisibleControl.parameters Then
            If Not (Me.mfrmParameters Is Nothing) Then
                Me.mfrmParameters.Hide()
            End If
        End If


        If mVisibleControl <> VisibleControl.phonebook Then
            If Not (Me.mfrmRubrica Is Nothing) Then
                Me.mfrmRubrica.Hide()
            End If
        End If

        If mVisibleControl <> VisibleControl.status Then
            If Not (Me.frmStatus1 Is Nothing) Then
                Me.frmStatus1.Hide()
            End If
        End If

        If mVisibleControl <> VisibleControl.log Then
            If Not (Me.mfrmMessageLog Is Nothing) Then
                Me.mfrmMessageLog.Hide()
            End If
        End If

        If mVisibleControl <> VisibleControl.verbose Then
            If Not (Me.mfrmVerbose Is Nothing) Then
                Me.mfrmVerbose.Hide()
            End If
        End If

    End Sub

    ''' <summary>
    ''' FormStatusChanged(Closed) is raised on every close attempt, including ones that end up
    ''' cancelled.
    ''' </summary>
    Private Sub FrmScheduler_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If IniConfig.Instance.HideMessage = False Then
            Dim frm As New frmSchedulerMessage
            ' Dropping TopMost keeps this window from covering the modal message.
            Me.TopMost = False
            frm.ShowDialog()
        End If
        RaiseEvent FormStatusChanged(Me, FormStatus.Closed)
        ' A user close is cancelled and the window only hidden, so the child forms and their state
        ' survive. Other close reasons let the form close.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        Else
            e = e
        End If
    End Sub

    Public Enum FormStatus
        Closed
        Opened
    End Enum

    ''' <summary>
    ''' Shown fires only the first time the form is displayed, so Opened is not raised again when a
    ''' hidden window is reshown.
    ''' </summary>
    Private Sub FrmScheduler_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        RaiseEvent FormStatusChanged(Me, FormStatus.Opened)

        ' The first view depends on the setting. A positive Verbose value builds the verbose panel
        ' and opens it, otherwise the status panel opens.
        If IniConfig.Instance.Verbose > 0 Then
            mfrmVerbose = New frmVerbose()

            mfrmVerbose.TopLevel = False
            mfrmVerbose.Parent = Me.Panel1
            ' The button starts hidden and shows while the verbose panel exists.
            btnVerbose.Visible = True
            btnVerbose_Click(sender, e)

        Else
            btnStatus_Click(sender, e)
        End If

        ' The label is also refreshed on every visibility change.
        Me.lblDemoVersion.Visible = SMSServer.Instance.isDemo()

    End Sub

    ''' <summary>
    ''' The calendar is disposed when the language changes, so this block rebuilds it with the new
    ''' language on the next click.
    ''' </summary>
    Private Sub btnCalendar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCalendar.Click

        If mfrmCalendar Is Nothing Then
            mfrmCalendar = New frmCalendar()
            ' Bound to the shared Calendar and People instances once, at creation.
            mfrmCalendar.MidHourCalendar1.Initialize(Calendar.Instance, People.Instance)
            mfrmCalendar.TopLevel = False
            mfrmCalendar.Parent = Me.Panel1
        End If

        mVisibleControl = VisibleControl.calendar
        HideControl()

        mfrmCalendar.Show()

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Hiding raises VisibleChanged, which records the hidden state. FormStatusChanged is not
        ' raised here.
        Me.Hide()
    End Sub

    Private Sub btnStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStatus.Click
        If frmStatus1 Is Nothing Then
            frmStatus1 = New frmStatus()
            frmStatus1.TopLevel = False
            frmStatus1.Parent = Me.Panel1
            frmStatus1.Init()
        End If
        mVisibleControl = VisibleControl.status
        HideControl()
        frmStatus1.Show()
    End Sub

    ''' <summary>
    ''' Expects mfrmVerbose to exist. The button is visible only while the panel exists (Shown and
    ''' OnApplyParameters keep them in step).
    ''' </summary>
    Private Sub btnVerbose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVerbose.Click
        mVisibleControl = VisibleControl.verbose
        HideControl()
        mfrmVerbose.Show()
    End Sub

    ''' <summary>
    ''' The timestamp is taken on the calling thread, so it records the call time rather than when
    ''' the text is appended. It uses a 24-hour clock, day first.
    ''' </summary>
    Public Sub DoVerbose(ByVal strText As String)
        Dim dtNow As Date = Now
        Dim l As New List(Of String)
        l.Add(dtNow.ToString("dd/MM/yyyy HH:mm:ss"))
        l.Add(strText)
        ' BeginInvoke needs a window handle, so text sent before the handle exists is dropped.
        If Not Me.IsHandleCreated Then Return
        ' DoWorkEventHandler serves only as a delegate whose signature matches AppendVerbose. The
        ' list travels inside DoWorkEventArgs, and BeginInvoke returns without waiting.
        Me.BeginInvoke(New DoWorkEventHandler(AddressOf AppendVerbose), Me, New DoWorkEventArgs(l))
    End Sub

    ''' <summary>
    ''' The list holds the timestamp at index 0 and the text at index 1. It runs on the UI thread,
    ''' since X11 under Mono takes no calls from two threads at once. Errors are written to the log
    ''' file instead of being thrown.
    ''' </summary>
    Private Sub AppendVerbose(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim d As List(Of String) = CType(e.Argument, List(Of String))
        Try
            ' The panel can be disposed between posting and running (see OnApplyParameters), hence
            ' the check.
            If Not (Me.mfrmVerbose Is Nothing) Then
                Me.mfrmVerbose.AppendText(d(0), d(1))
            End If
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A verbose-panel TestMessage leaves this form as TestAck.
    ''' </summary>
    Private Sub HandlerTestAck(ByVal sender As Object, ByVal e As String) Handles mfrmVerbose.TestMessage
        RaiseEvent TestAck(sender, e)
    End Sub

    Public Event TestAck(ByVal sender As Object, ByVal e As String)

    Public Event TestMessage(ByVal sender As Object, ByVal e As TestMessageEventArgs)

#Region "Eventi propagati"

    ''' <summary>
    ''' Buttons and the parameters form are relabelled in place. Calendar and log are disposed and
    ''' cleared so their next button click rebuilds them. The phonebook, status and verbose panels
    ''' are relabelled only if they exist.
    ''' </summary>
    Private Sub ChangedLanguage() Handles mfrmParameters.LanguageChanged
        ' Fa la refresh localization dei controls
        ResourceManagerContainer.RefreshControlsLanguage(Me.btnPhonebook, GetType(FrmScheduler), Nothing)
        ResourceManagerContainer.RefreshControlsLanguage(Me.btnCalendar, GetType(FrmScheduler), Nothing)
        ResourceManagerContainer.RefreshControlsLanguage(Me.btnSettings, GetType(FrmScheduler), Nothing)
        ResourceManagerContainer.RefreshControlsLanguage(Me.btnClose, GetType(FrmScheduler), Nothing)
        ResourceManagerContainer.RefreshControlsLanguage(Me.btnStatus, GetType(FrmScheduler), Nothing)
        ResourceManagerContainer.RefreshControlsLanguage(Me.btnVerbose, GetType(FrmScheduler), Nothing)
        ResourceManagerContainer.RefreshControlsLanguage(Me.btnLog, GetType(FrmScheduler), Nothing)
        ResourceManagerContainer.RefreshControlsLanguage(Me.mfrmParameters, GetType(frmParameter), Nothing)
        If Not (mfrmCalendar Is Nothing) Then
            mfrmCalendar.Dispose()
            mfrmCalendar = Nothing
        End If
        If Not (mfrmMessageLog Is Nothing) Then
            mfrmMessageLog.Dispose()
            mfrmMessageLog = Nothing
        End If

        If Not (mfrmRubrica Is Nothing) Then
            ResourceManagerContainer.RefreshControlsLanguage(Me.mfrmRubrica, GetType(frmRubrica), Nothing)
        End If

        If Not (Me.frmStatus1 Is Nothing) Then
            ResourceManagerContainer.RefreshControlsLanguage(Me.frmStatus1, GetType(frmStatus), Nothing)
        End If
        If Not (Me.mfrmVerbose Is Nothing) Then
            ResourceManagerContainer.RefreshControlsLanguage(Me.mfrmVerbose, GetType(frmVerbose), Nothing)
        End If
        RaiseEvent OnLanguageChanged()
    End Sub

    ''' <summary>
    ''' e is a set of flags. Each bit is tested with And and handled on its own, in this order, so
    ''' one apply can raise several events.
    ''' </summary>
    Private Sub OnApplyParameters(ByVal sender As Object, ByVal e As frmParameter.PageModified) Handles mfrmParameters.OnApply

        ' Se è cambiata la cartella di importazione dell'agenda ricarica l'agenda
        If (e And frmParameter.PageModified.parameter_agenda) > 0 Then
            RaiseEvent LoadAgenda()
        End If

        ' Se è cambiato il numero degli smstdservice o smstdclient lo aggiorna
        If (e And frmParameter.PageModified.parameter_cluster) > 0 Then
            RaiseEvent LoadAgenda()
            RaiseEvent RestartClusters()
            If Not frmStatus1 Is Nothing Then
                frmStatus1.dispose_me()
            End If

            ' The replacement status form is created but not shown. It appears on the next Status
            ' click.
            frmStatus1 = New frmStatus()
            frmStatus1.Init()
            frmStatus1.TopLevel = False
            frmStatus1.Parent = Me.Panel1
        End If

        If (e And frmParameter.PageModified.parameter_vbserver) > 0 Then
            RaiseEvent RestartClusters()
            If Not frmStatus1 Is Nothing Then
                frmStatus1.dispose_me()
            End If
            frmStatus1 = New frmStatus()
            frmStatus1.Init()
            frmStatus1.TopLevel = False
            frmStatus1.Parent = Me.Panel1
        End If

        ' A change to either the modems or the devices raises RestartSMS.
        If (e And frmParameter.PageModified.parameter_modem) > 0 Or (e And frmParameter.PageModified.parameter_device) > 0 Then
            ' Se sono cambiati i modem o i telefoni riavvio 
            RaiseEvent RestartSMS()
        End If

        ' Turning verbose on builds the panel and shows its button without switching to it, and
        ' btnVerbose.Visible guards against a second panel. Turning it off hides the button and
        ' disposes the panel.
        If IniConfig.Instance.Verbose Then

            If Not btnVerbose.Visible Then
                btnVerbose.Visible = True

                mfrmVerbose = New frmVerbose()
                mfrmVerbose.TopLevel = False
                mfrmVerbose.Parent = Me.Panel1
            End If

        Else

            If btnVerbose.Visible Then
                btnVerbose.Visible = False
                If Not (Me.mfrmVerbose Is Nothing) Then
                    Me.mfrmVerbose.Dispose()
                    mfrmVerbose = Nothing
                End If
            End If

        End If

        ' A recipient change raises LoadFilters.
        If (e And frmParameter.PageModified.parameter_recipient) > 0 Then
            RaiseEvent LoadFilters()
        End If
    End Sub

    Public Event LoadAgenda()
    Public Event RestartSMS()
    Public Event RestartClusters()
    Public Event FormStatusChanged(ByVal sender As Object, ByVal e As FormStatus)
    Public Event LoadFilters()
#End Region

    ''' <summary>
    ''' Any calendar edit asks the owner to reload the agenda.
    ''' </summary>
    Private Sub HandlerRepaintCalendar() Handles mfrmCalendar.Modified
        RaiseEvent LoadAgenda()
    End Sub

    Private Sub HandlerRepaintContacts(ByVal sender As Object, ByVal e As String) Handles mfrmRubrica.NeedRepaint
        ' Clearing the field first makes btnContacts_Click take its creation branch. Passing the
        ' String e as sender reselects that group in the rebuilt phonebook.
        mfrmRubrica.Dispose()
        mfrmRubrica = Nothing
        btnContacts_Click(e, Nothing)
    End Sub

    Private Sub btnLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLog.Click

        If mfrmMessageLog Is Nothing Then
            mfrmMessageLog = New frmMessageLog()
            mfrmMessageLog.TopLevel = False
            mfrmMessageLog.Parent = Me.Panel1
        End If
        ' The log is reloaded every time it is opened, not only on first creation.
        mfrmMessageLog.RefreshLog(String.Empty, False)
        mVisibleControl = VisibleControl.log
        HideControl()
        mfrmMessageLog.Show()
    End Sub

    ''' <summary>
    ''' Aggiorna il log dei messaggi
    ''' </summary>
    ''' <remarks>Funzione chiamada da Startin Form quando viene gestito un messaggio ricevuto 
    ''' perchè il form dello scheduler non ha prorpiatà di proprietà per sapere se è aperto </remarks>
    Public Sub MessageLogRefresh()
        ' Nothing to refresh until the log has been opened once.
        If Not (Me.mfrmMessageLog Is Nothing) Then
            Me.mfrmMessageLog.RefreshLog(String.Empty, False)
        End If
    End Sub

    Private Sub HandlerTestMessage(ByVal sender As Object, ByVal e As TestMessageEventArgs) Handles mfrmParameters.TestMessage
        RaiseEvent TestMessage(sender, e)
    End Sub

    Private Sub force_repaint(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not (Me.mfrmCalendar Is Nothing) Then
            If mfrmCalendar.Visible Then
                Me.mfrmCalendar.MidHourCalendar1.SetScrollBarValue(sender, e)
                Me.mfrmCalendar.MidHourCalendar1.UpdateCalendarControl()
            End If
        End If
    End Sub
    Private Sub FrmScheduler_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Me.lblDemoVersion.Visible = SMSServer.Instance.isDemo()
        If Me.Visible Then
            ' HideAppl records visibility as 0 for shown and 1 for hidden. The log entry names
            ' this handler and class through the stack frame and reflection.
            IniConfig.Instance.HideAppl = 0
            Utility.Module_Log.WriteToLogFile(Utility.Module_Log.getResourceString(830), New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Utility.Module_Log.LogType.ApplicationLog)

        Else
            IniConfig.Instance.HideAppl = 1
            Utility.Module_Log.WriteToLogFile(Utility.Module_Log.getResourceString(831), New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Utility.Module_Log.LogType.ApplicationLog)
        End If
    End Sub

    ''' <summary>
    ''' Process.Start opens the page in the default handler. Demo builds pick the page by whether
    ''' the UI language is Italian, and any failure goes to the log file.
    ''' </summary>
    Private Sub pbLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbLogo.Click
        Try
            If SMSServer.Instance.isDemo Then
                If Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName = "it" Then
                    Process.Start("http://www.vendor.example/it/prodotti/justsms")
                Else
                    Process.Start("http://www.vendor.example/en/prodotti/justsms")
                End If
            Else
                Process.Start("http://www.vendor.example")
            End If
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        End Try
    End Sub

End Class
