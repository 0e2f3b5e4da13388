Public Class FrmError
    Private mbAtBottom As Boolean = True
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' This is a shared setting. It turns the cross-thread check off for every control in the
        ' process, so LogMessage can be called from a non-UI thread without an exception.
        Control.CheckForIllegalCrossThreadCalls = False
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The text for the textbox in the form
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Message() As String
        Get
            Return Me.tbEvents.Text
        End Get
        Set(ByVal sMessage As String)
            Me.tbEvents.Text = sMessage
        End Set
    End Property

    ''' <summary>
    ''' To be called when a message is logged.
    ''' </summary>
    ''' <param name="sMsg"></param>
    ''' <remarks></remarks>
    Public Sub LogMessage(ByVal sMsg As String)
        ' While logging is stopped, messages are dropped from the log rather than buffered, but
        ' the last-event box still shows each one. No line break is added, so callers supply their
        ' own.
        If mbAtBottom Then Me.tbEvents.AppendText(sMsg)
        Me.tblLastEvent.Text = sMsg
    End Sub

    ''' <summary>
    ''' Closes and hides the form, unless it is a windows close
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmError_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Hiding instead of closing keeps this instance and its log text, so it can be shown
        ' again.
        If e.CloseReason = CloseReason.UserClosing Then
            ' Cancel closing and hide form
            e.Cancel = True
            Me.Hide()
        Else
            ' If Windows is shutting down
            ' or the application called Me.Close
            ' then form is allowed to close
        End If
    End Sub

    Private Sub _stopScrollButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStopLog.Click
        mbAtBottom = False
    End Sub

    Private Sub _startScrollButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStartLog.Click
        mbAtBottom = True
    End Sub

    ''' <summary>
    ''' Clears only the log. The last-event box and the stopped or started state are kept.
    ''' </summary>
    Private Sub _clearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClear.Click
        tbEvents.Text = String.Empty
    End Sub

    Private Sub FrmError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Puts the form in the bottom-right corner of the primary screen's working area. This
        ' takes effect only because StartPosition is Manual.
        Me.Location = New Drawing.Point(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Right - Me.Width, System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Bottom - Me.Height)
    End Sub

End Class
