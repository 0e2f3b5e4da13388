' Shows the message log in one of three list views: sent, not sent or received. The toolbar
' handlers set msgTypes, show the matching list and call RefreshLog. RefreshLog either refreshes
' at once or starts a BackgroundWorker whose work calls back onto the UI thread with Invoke, so
' the log is read and the list filled on the UI thread. RefreshLogInternal and DataFilter both
' clear the active list, read the log through ReadMessageLog into tableMesaggi and add one
' ListViewItem per row; DataFilter also keeps only the rows whose Date falls between two bounds.
' msgTypes must be set before any refresh, because it chooses both the rows read and the list
' filled.
Imports System.ComponentModel
Imports Utility.MessageLog_mdb
Imports Utility.Module_Log

Public Class frmMessageLog

    ''' <summary>
    ''' Holds the table from the most recent read by either refresh; each read replaces it.
    ''' </summary>
    Private tableMesaggi As DataTable
    ''' <summary>
    ''' Chooses the log kind that is read and which of the three lists is cleared and filled; the
    ''' toolbar handlers change it before refreshing.
    ''' </summary>
    Private msgTypes As MessageLogType = MessageLogType.Sent
    ''' <summary>
    ''' The message log's time column.
    ''' </summary>
    Private Const clmTime As String = "Date"

#Region " Metodi form "

    ''' <summary>
    ''' strColumnOrder goes unchanged to ReadMessageLog, and the empty default keeps the default
    ''' order. With doSync True the refresh runs on the caller's thread.
    ''' </summary>
    Public Sub RefreshLog(Optional ByVal strColumnOrder As String = "", Optional ByVal doSync As Boolean = False)
        Dim bgw As BackgroundWorker
        If doSync = True Then
            RefreshLogInternal(strColumnOrder)
        Else
            ' Until the window has its handle no thread can be handed the refresh (InvokeRequired is
            ' False on every thread), and the lists would be filled twice at once: its Load refreshes.
            If Not Me.IsHandleCreated Then Exit Sub
            ' The worker only calls RefreshLogInternal, which invokes itself back on the UI
            ' thread, so the worker thread just waits while the UI thread does the work; the
            ' worker is not kept in a field.
            bgw = New BackgroundWorker()
            AddHandler bgw.DoWork, _
                Sub(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs)
                    Me.RefreshLogInternal(strColumnOrder)
                End Sub
            bgw.RunWorkerAsync()
        End If
    End Sub

    Private Sub RefreshLogInternal(ByVal strColumnOrder As String)
        ' From any other thread, Invoke blocks until this method has run on the UI thread with the
        ' same order; Exit Sub stops the caller's own pass, so the list is filled once.
        If Me.InvokeRequired = True Then Me.Invoke(New Action(Of String)(AddressOf Me.RefreshLogInternal), strColumnOrder) : Exit Sub

        Dim searchItem As Data.DataRow

        Dim testo As ListViewItem = Nothing
        ' Start of the default range is GiorniFileLog days before now: with 7, at noon on the 10th
        ' it is noon on the 3rd.
        Dim dataInizio As Date = DateAdd(DateInterval.Day, -1 * Utility.IniConfig.Instance.GiorniFileLog, Now)

        Try
            ' Both pickers use the long date pattern of the thread culture, which Load may already
            ' have replaced.
            Me.DateTimePickerDate1.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.LongDatePattern
            Me.DateTimePickerDate1.Format = DateTimePickerFormat.Custom
            ' Each refresh resets only the start picker to the default range; the end picker keeps
            ' its value.
            Me.DateTimePickerDate1.Value = dataInizio

            Me.DateTimePickerDate2.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.LongDatePattern
            Me.DateTimePickerDate2.Format = DateTimePickerFormat.Custom

            ' Only the list for the current kind is cleared; the hidden lists keep their items
            ' until their kind is shown again.
            Select Case msgTypes
                Case MessageLogType.NotSent
                    Me.lsvNotSent.Items.Clear()
                Case MessageLogType.Sent
                    Me.lsvLog.Items.Clear()
                Case MessageLogType.Received
                    Me.lsvAck.Items.Clear()
            End Select

            tableMesaggi = ReadMessageLog(msgTypes, strColumnOrder)

            '' ciclo su tutte le righe
            For Each searchItem In Me.tableMesaggi.Rows
                '' Legge le informazioni del messaggio
                Try
                    ' Any error within one row, such as a null column or a date that won't parse,
                    ' skips only that row; the outer Catch sees only errors from the pickers, the
                    ' clearing or the read.
                    Select Case msgTypes
                        Case MessageLogType.Received
                            ' For received rows the first column becomes an image index: 0 stays
                            ' 0, and any other number becomes 1. Sent and not-sent rows instead
                            ' use the first column's text as an image key.
                            testo = New ListViewItem(String.Empty, CInt(IIf(CInt(searchItem.ItemArray(0)) = 0, 0, 1)))
                        Case MessageLogType.Sent
                            testo = New ListViewItem(String.Empty, CStr(searchItem.ItemArray(0)))
                        Case MessageLogType.NotSent
                            ' Appending an empty string leaves the key unchanged, so this case
                            ' builds the same item as Sent.
                            testo = New ListViewItem(String.Empty, CStr(searchItem.ItemArray(0)) + "")
                    End Select
                    ' Row columns 1 to 3 become subitems in order, after the empty first column
                    ' that carries only the image.
                    testo.SubItems.Add(CStr(searchItem.ItemArray(1)))
                    testo.SubItems.Add(CStr(searchItem.ItemArray(2)))
                    testo.SubItems.Add(CStr(searchItem.ItemArray(3)))
                    ' Dots in the stored time become colons before CDate parses it with the
                    ' current culture, so "14.05.09" reads as 14:05:09; the cell shows the short
                    ' date and the long time.
                    testo.SubItems.Add(CDate(searchItem.ItemArray(4).ToString.Replace("."c, ":"c)).ToShortDateString + " " + CDate(searchItem.ItemArray(4).ToString.Replace("."c, ":"c)).ToLongTimeString)
                    Select Case msgTypes
                        Case MessageLogType.Sent
                            Me.lsvLog.Items.Add(testo)
                        Case MessageLogType.NotSent
                            Me.lsvNotSent.Items.Add(testo)
                        Case MessageLogType.Received
                            Me.lsvAck.Items.Add(testo)
                    End Select
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            ' An error here is written to the log, and the list stays cleared or partly filled.
            WriteToLogFile(ex)

            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's thread without Invoke, so it needs the UI thread, as ButtonFilter_Click
    ''' gives it. It reads the whole log in the default order and keeps rows whose Date lies between
    ''' the bounds, both of them inclusive.
    ''' </summary>
    Public Sub DataFilter(ByVal dataInizio As DateTime, ByVal dataFine As DateTime)
        Dim searchItem As Data.DataRow
        Dim testo As ListViewItem = Nothing

        ' There is no per-row Catch here: one row whose Date won't parse ends the whole loop, and
        ' the list keeps only the rows added before it.
        Try
            '' Cancella gli item per la lista dei messaggi visualizzati
            Select Case msgTypes
                Case MessageLogType.NotSent
                    Me.lsvNotSent.Items.Clear()
                Case MessageLogType.Sent
                    Me.lsvLog.Items.Clear()
                Case MessageLogType.Received
                    Me.lsvAck.Items.Clear()
            End Select

            '' Legge la lista di tutti i messaggi e li inserisce nella lista per i messaggi sent
            tableMesaggi = ReadMessageLog(msgTypes)

            '' ciclo su tutte le righe
            For Each searchItem In Me.tableMesaggi.Rows
                '' Legge le informazioni del messaggio
                If (CDate(searchItem(clmTime).ToString.Replace("."c, ":"c)) >= dataInizio And CDate(searchItem(clmTime).ToString.Replace("."c, ":"c)) <= dataFine) Then
                    Select Case msgTypes
                        Case MessageLogType.Received
                            testo = New ListViewItem(String.Empty, CInt(IIf(CInt(searchItem.ItemArray(0)) = 0, 0, 1)))
                        Case MessageLogType.Sent
                            testo = New ListViewItem(String.Empty, CStr(searchItem.ItemArray(0)))
                        Case MessageLogType.NotSent
                            testo = New ListViewItem(String.Empty, CStr(searchItem.ItemArray(0)) + "")
                    End Select
                    testo.SubItems.Add(CStr(searchItem.ItemArray(1)))
                    testo.SubItems.Add(CStr(searchItem.ItemArray(2)))
                    testo.SubItems.Add(CStr(searchItem.ItemArray(3)))
                    ' Here the time uses ToShortTimeString, so the filtered view drops the seconds
                    ' that RefreshLogInternal shows.
                    testo.SubItems.Add(CDate(searchItem.ItemArray(4).ToString.Replace("."c, ":"c)).ToShortDateString + " " + CDate(searchItem.ItemArray(4).ToString.Replace("."c, ":"c)).ToShortTimeString)
                    Select Case msgTypes
                        Case MessageLogType.Sent
                            Me.lsvLog.Items.Add(testo)
                        Case MessageLogType.NotSent
                            Me.lsvNotSent.Items.Add(testo)
                        Case MessageLogType.Received
                            Me.lsvAck.Items.Add(testo)
                    End Select
                End If
            Next
        Catch ex As Exception
            ' The error is logged, and the list keeps whatever rows had been added.
            WriteToLogFile(ex)

            Exit Sub
        End Try
    End Sub

#End Region

#Region " Gestori degli eventi del form "

    Private Sub frmMessageLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The UI culture chooses the formatting culture for this thread; any other UI culture
        ' keeps the current one. This sets the pickers' date pattern and how CDate parses the
        ' stored dates.
        Select Case System.Threading.Thread.CurrentThread.CurrentUICulture.Name
            Case "en-ZA"
                System.Threading.Thread.CurrentThread.CurrentCulture = New _
                    System.Globalization.CultureInfo("af-ZA")
            Case "it-CH"
                System.Threading.Thread.CurrentThread.CurrentCulture = New _
                    System.Globalization.CultureInfo("de-CH")
            Case "it-IT"
                System.Threading.Thread.CurrentThread.CurrentCulture = New _
                    System.Globalization.CultureInfo("it-IT")
            Case "fr-FR"
                System.Threading.Thread.CurrentThread.CurrentCulture = New _
                    System.Globalization.CultureInfo("fr-BE")
        End Select

        '' Importa i valori dei messaggi
        Me.tsbViewSent_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Only the sent list sorts on a column click. The column index picks the field name sent as
    ''' the order; any other index sends an empty string, which gives the default order.
    ''' </summary>
    Private Sub lsvLog_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvLog.ColumnClick
        Dim strColumnOrder As String = String.Empty

        Select Case e.Column
            Case 0
                strColumnOrder = "MessageType"
            Case 1
                strColumnOrder = "Body"
            Case 2
                strColumnOrder = "Receiver"
            Case 3
                strColumnOrder = "Retry"
            Case 4
                strColumnOrder = "Date"
            Case Else
        End Select

        Call Me.RefreshLog(strColumnOrder)
    End Sub

    Private Sub ButtonFilter_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonFilter.MouseHover
        ' The tooltip sits 10 pixels right of and below the button's location and stays for up to
        ' 15 seconds.
        Me.ToolTip1.Show(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("ButtonFilter.ToolTip"), Me, Me.ButtonFilter.Location.X + 10, ButtonFilter.Location.Y + 10, 15000)
    End Sub

    Private Sub ButtonReset_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonReset.MouseHover
        Me.ToolTip2.Show(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("ButtonReset.ToolTip"), Me, System.Windows.Forms.Cursor.Position.X, System.Windows.Forms.Cursor.Position.Y, 15000)
    End Sub

    Private Sub ButtonReset_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonReset.MouseLeave
        Me.ToolTip2.Hide(Me)
    End Sub

    Private Sub ButtonFilter_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonFilter.MouseLeave
        Me.ToolTip1.Hide(Me)
    End Sub

    ''' <summary>
    ''' The start bound is midnight of the first picked day and the end bound is 23:59:59 of the
    ''' second, so both whole days count; each date plus time string is parsed back with CDate.
    ''' </summary>
    Private Sub ButtonFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonFilter.Click
        '' Applica il filtro
        Me.DataFilter(CDate(CType(DateTimePickerDate1.Value, Date).Date + " 00:00:00"), CDate(CType(DateTimePickerDate2.Value, Date).Date + " 23:59:59"))

        ' DataFilter has already refilled the list, so this only repaints the visible one.
        Select Case msgTypes
            Case MessageLogType.Sent
                Me.lsvLog.Refresh()
            Case MessageLogType.Received
                Me.lsvAck.Refresh()
            Case MessageLogType.NotSent
                Me.lsvNotSent.Refresh()
        End Select
    End Sub

    Private Sub ButtonReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonReset.Click
        ' Restores the same start as RefreshLogInternal and sets the end to today at midnight,
        ' then reloads every row, unfiltered and in the default order.
        Dim temp As Date = DateAdd(DateInterval.Day, -1 * Utility.IniConfig.Instance.GiorniFileLog, Now)
        Me.DateTimePickerDate1.Value = temp
        Me.DateTimePickerDate2.Value = Now.Date

        Me.RefreshLog()
    End Sub

    Private Sub HelpClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHelp.Click
        ' Opens the Aggiornamento.html page of the compiled help file in the Help folder next to
        ' the executable, through hh.exe from the Windows folder; Wait is False, so the call
        ' returns at once.
        Shell( _
            Environment.GetEnvironmentVariable("windir") + "\hh.exe" + " """ + Application.StartupPath + "\Help\" + SMSServer.HelpFileName + "::/Aggiornamento.html""", AppWinStyle.NormalFocus, False, -1)
    End Sub

    ''' <summary>
    ''' Each view handler sets msgTypes before RefreshLog, which reads it to choose the rows and the
    ''' list, and highlights its own button. Load calls this one, so the Sent view comes first.
    ''' </summary>
    Private Sub tsbViewSent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbViewSent.Click
        msgTypes = MessageLogType.Sent
        lsvNotSent.Visible = False
        lsvAck.Visible = False
        lsvLog.Visible = True
        Me.tsbViewSent.BackColor = Color.LightGreen
        Me.tsbViewReceived.BackColor = Color.Transparent
        Me.tsbViewNotSent.BackColor = Color.Transparent
        RefreshLog()
    End Sub

    Private Sub tsbViewNotSent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbViewNotSent.Click
        msgTypes = MessageLogType.NotSent
        lsvNotSent.Visible = True
        lsvAck.Visible = False
        lsvLog.Visible = False
        Me.tsbViewSent.BackColor = Color.Transparent
        Me.tsbViewReceived.BackColor = Color.Transparent
        Me.tsbViewNotSent.BackColor = Color.LightGreen

        RefreshLog()
    End Sub

    Private Sub ViewReceived_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbViewReceived.Click
        msgTypes = MessageLogType.Received
        lsvNotSent.Visible = False
        lsvAck.Visible = True
        lsvLog.Visible = False
        Me.tsbViewSent.BackColor = Color.Transparent
        Me.tsbViewReceived.BackColor = Color.LightGreen
        Me.tsbViewNotSent.BackColor = Color.Transparent

        RefreshLog()
    End Sub

    Private Sub tsExportMessages_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsExportMessages.Click
        ' The Boolean from ExportMessageLog chooses the success or the error message; cancelling
        ' the folder dialog does nothing.
        If Me.fbdExportMessages.ShowDialog = Windows.Forms.DialogResult.OK Then
            If ExportMessageLog(Me.fbdExportMessages.SelectedPath) = True Then
                MsgBox(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("ExportMessageLogOK"))
            Else
                MsgBox(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("ExportMessageLogError"))
            End If
        End If
    End Sub

#End Region


End Class
