''' <summary>
''' A small window that shows one message on top of the others. The key names the message it
''' shows.
''' </summary>
Public Class frmMessage
    Inherits System.Windows.Forms.Form

    Public Enum MessageStyle
        Alert
    End Enum

    Private lblMessage As New Label

    Public Sub New()
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(320, 80)
        Me.TopMost = True
        lblMessage.Dock = DockStyle.Fill
        lblMessage.TextAlign = ContentAlignment.MiddleCenter
        Me.Controls.Add(lblMessage)
    End Sub

    Public Sub DisplayMessage(ByVal strText As String, ByVal enmStyle As MessageStyle, ByVal strKey As String)
        Me.Tag = strKey
        lblMessage.Text = strText
        If enmStyle = MessageStyle.Alert Then lblMessage.ForeColor = Color.Red
        If Not Me.Visible Then Me.Show()
        Me.BringToFront()
    End Sub

End Class
