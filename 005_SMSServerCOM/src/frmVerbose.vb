Imports System.Text
Imports System.IO
Imports System.Threading
Imports Microsoft.Win32


''' <summary>
''' Damit werden alle Nachrichten (die mitgeteilt werden) angezeigt.
''' </summary>
''' <remarks>Wichtig wäre, dass die Anzahl Maximal anzeigbarer Nachrichten eingestellt bzw. geändert werden 
''' kann. Jetzt ist zwar eine Maximale Anzahl Nachrichten Konfigurierbar, welche erst bei neuem Hinzufügen abgeschnitten werden.
''' Da die ApplendStat Methode ihrerseits ihre Max. Nachrichtenanzahl steuert, sollte mit dem Timer zusätzlich an der Anzahl Feile  
''' weitergearbeitet werden.
''' Wie sieht es aus dass Messages beim Appenden bereits im Formt festgelegt werden?</remarks>
Public Class frmVerbose

#Region " Eigene Deklarationen "

    ''' <summary>
    ''' Once the list holds this many items, the next append trims it first. A value of zero or less
    ''' turns trimming off.
    ''' </summary>
    Private m_intMaxMessage As Integer = 300
    ''' <summary>
    ''' Trimming keeps this many items. For example, at 300 items, indexes 299 down to 275 are
    ''' removed, leaving 275, and the new message makes 276.
    ''' </summary>
    Private m_intMaxCutMessage As Integer = 275

    ''' <summary>
    ''' True while logging is paused. AppendText throws messages away in that state; they are not
    ''' kept for later.
    ''' </summary>
    Private blnFlag As Boolean

    ''' <summary>
    ''' Every access to the list items takes this lock, so appends, clears and exports cannot
    ''' interleave.
    ''' </summary>
    Private objLock As New Object

    '''<summary>
    ''' Sendet eine Testmessage, die die Unterscheidung zwischen einer managed oder unmanged Application schafft.
    ''' </summary>
    ''' <param name="sender">Die Form, welche hier verwendet wird.</param>
    ''' <param name="e">System.String</param>
    ''' <remarks>Wird gebraucht um zu evt. einen Modem zu klaren, welche die COMPort Verbindung sonst stört.</remarks>
    Public Event TestMessage(ByVal sender As Object, ByVal e As String)


#End Region

    Private Declare Unicode Function FindWindow Lib "user32" Alias "FindWindowW" _
(ByVal ThisLib As String, ByVal lpWindowName As String) As IntPtr



#Region "Form-ListView"

    '''<summary>
    ''' Exportiert den Inhalt des Listviews in ein File.
    ''' </summary>
    ''' <param name="lstview">ListView</param>
    ''' <param name="fname">String (Filename)</param>
    Public Function ExportListview(ByVal lstview As System.Windows.Forms.ListView, ByVal fname As String) As Boolean
        Dim strbExport As New Text.StringBuilder()
        Dim strLine As String = String.Empty

        ' Only the text is built under the lock. The file is written after the lock is released,
        ' so disk work does not hold up appends.
        SyncLock Me.objLock
            ' Die SpaltenÜberschriften holen
            For i As Integer = 0 To lstview.Columns.Count - 1

                ' Each column adds one formatted piece. After the loop the last character of the
                ' joined line is cut off, which needs at least one column.
                strLine &= String.Format(My.Resources.strfTab, _
                                         lstview.Columns(i).Text)

            Next i
            ' Content zufügen.
            strbExport.AppendLine(strLine.Substring(0, strLine.Length - 1))
            strLine = String.Empty
            ' SubItems includes the item's own text, so a row is never empty and cutting its last
            ' character is always possible.
            For Each items As ListViewItem In lstview.Items

                For Each sub_item As ListViewItem.ListViewSubItem In items.SubItems

                    strLine &= String.Format(My.Resources.strfTab, _
                                             sub_item.Text)

                Next
                strbExport.AppendLine(strLine.Substring(0, strLine.Length - 1))
                strLine = String.Empty
            Next items
        End SyncLock

        ' In File streamen.
        Dim strwExport As New System.IO.StreamWriter(fname)
        Try
            ' The StreamWriter replaces any existing file, and WriteLine adds one more line break
            ' after the last row.
            strwExport.WriteLine(strbExport.ToString())
            strwExport.Flush()
        Finally
            strwExport.Dispose()
        End Try

    End Function

#End Region

    '''<summary>
    ''' Anzeige öffnen und einrichten.
    ''' </summary>
    ''' <param name="now">String (Zeitpunkt)</param>
    ''' <param name="strText">String (Entspricht Format)</param>
    ''' <remarks>Evtl. besteht auch die Möglichkeit das Format im Vorfeld bereits wunschgemäss und normgemäss einzurichten.</remarks>
    Public Sub AppendText(ByVal now As String, ByVal strText As String)
        If Not Me.lvVerbose Is Nothing Then
            ' SyncLock Statement
            SyncLock Me.objLock
                Try
                    ' Every path, including an exception, reaches ResumeLayout in Finally.
                    Me.lvVerbose.SuspendLayout() ' Lock ListView controle
                    ' Nothing is added while paused, when verbose output is off in the
                    ' configuration, or when the message is empty.
                    If Not blnFlag And Utility.IniConfig.Instance.Verbose > 0 And strText <> String.Empty Then
                        ' Check maximum text size and truncate text if necessary.
                        If (m_intMaxMessage > 0) And (Me.lvVerbose.Items.Count >= m_intMaxMessage) Then

                            ' Removing from the highest index down keeps the remaining indexes
                            ' valid. New lines go in at the top, so the tail holds the oldest.
                            For n As Integer = CInt(Me.lvVerbose.Items.Count - 1) To m_intMaxCutMessage Step -1

                                Me.lvVerbose.Items.RemoveAt(n)
                            Next

                        End If


                        Dim lvItem As New ListViewItem
                        lvItem.Text = now
                        Dim SubItems() As ListViewItem.ListViewSubItem = New ListViewItem.ListViewSubItem() {New ListViewItem.ListViewSubItem(lvItem, strText)}
                        lvItem.SubItems.AddRange(SubItems)
                        Me.lvVerbose.Items.Insert(0, lvItem)

                        ' Column widths are refitted to the content on every append.
                        Me.lvVerbose.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
                    End If
                Catch ex As Exception
                Finally
                    Me.lvVerbose.ResumeLayout() ' Reactivate List View Control.
                End Try
            End SyncLock
        End If
    End Sub

#Region " Nachrichtengenerierung "

    Private Sub LogForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load

        Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False

        'Clear List View Control.
        SyncLock objLock
            ' Each load starts with an empty list.
            Me.lvVerbose.Items.Clear()
        End SyncLock


        ' Tool Bar initialisieren.
        Select Case blnFlag
            ' Exactly one of Stop and Start is enabled, matching the pause state.
            Case False
                Me.tsbStopLog.Enabled = True
                Me.tsbStartLog.Enabled = False
            Case True
                Me.tsbStopLog.Enabled = False
                Me.tsbStartLog.Enabled = True
        End Select

        Me.Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("frmLog.Text")
        Me.tsbCopy.Text = Utility.ResourceManagerContainer.Instance.Resourcer.GetString("mnuClearLog.Text")
    End Sub

    Private Sub tsbCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbCopy.Click

        ' The same file in the log folder is overwritten on every export.
        Dim fname As String = "LogFile.txt"
        fname = Path.Combine(Utility.IniConfig.Instance.PathLog, fname)

        ' The export finishes before Notepad starts, so Notepad opens the complete file.
        ExportListview(Me.lvVerbose, fname)
        ' Anzeige
        Try
            System.Diagnostics.Process.Start("Notepad", fname)
        Catch ex As Exception
            Utility.Module_Log.WriteToLogFile(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Verbose Stop
    ''' </summary>
    Private Sub tsbStopLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbStopLog.Click
        blnFlag = True
        Me.tsbStopLog.Enabled = False
        Me.tsbStartLog.Enabled = True
    End Sub

    ''' <summary>
    ''' Vebose Start
    ''' </summary>
    Private Sub tsbStartLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbStartLog.Click
        blnFlag = False
        Me.tsbStopLog.Enabled = True
        Me.tsbStartLog.Enabled = False
    End Sub

#End Region

    Private Sub tsbHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHelp.Click
        ' Opens the help file in the Windows HTML Help viewer from the Windows folder.
        Shell(System.Environment.GetEnvironmentVariable("windir") & _
        "\hh.exe """ & System.Windows.Forms.Application.StartupPath & "\" & SMSServer.HelpFileName & """", AppWinStyle.NormalFocus)
    End Sub

    Private Sub tsbClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbClear.Click
        SyncLock objLock
            Me.lvVerbose.Items.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Enter sends the test field's text as a reply, as if it had come in by SMS.
    ''' </summary>
    Private Sub txtTest_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTest.KeyDown
        If e.KeyCode = Keys.Enter And txtTest.Text <> String.Empty Then RaiseEvent TestMessage(Me, txtTest.Text)
    End Sub

    Private Sub Parent_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Parent Is Nothing Then
            ' This form must sit inside a container whose parent is a Form; anything else fails
            ' the cast.
            Dim parentForm As System.Windows.Forms.Form = CType(Me.Parent.Parent, System.Windows.Forms.Form)

            If Me.Visible Then
                ' The outer form stays on top only while this log is visible.
                parentForm.TopMost = True

            Else
                parentForm.TopMost = False
            End If

        End If
    End Sub
End Class
