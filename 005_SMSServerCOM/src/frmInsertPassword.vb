Imports Utility

''' <summary>
''' Asks for the settings password before the settings are changed, backed up or restored.
''' </summary>
Public Class frmInsertPassword
    Inherits System.Windows.Forms.Form

    Public Enum OutcomeResult
        KO
        OK
    End Enum

    ''' <summary>
    ''' KO unless the password typed is the stored one; closing the window also leaves KO.
    ''' </summary>
    Public outcome As OutcomeResult = OutcomeResult.KO

    Private WithEvents TextPassword As New TextBox
    Private WithEvents ButtonOK As New Button

    Public Sub New()
        Me.Text = "Password"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(220, 70)
        TextPassword.SetBounds(10, 10, 200, 20)
        TextPassword.UseSystemPasswordChar = True
        ButtonOK.SetBounds(135, 38, 75, 23)
        ButtonOK.Text = "OK"
        Me.AcceptButton = ButtonOK
        Me.Controls.AddRange(New Control() {TextPassword, ButtonOK})
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        If TextPassword.Text = IniConfig.Instance.PwdParam Then outcome = OutcomeResult.OK
        Me.Close()
    End Sub
End Class
