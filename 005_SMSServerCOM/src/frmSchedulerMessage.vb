''' <summary>
''' When the form closes with CheckBoxShow ticked, sets HideMessage to 1 on the shared IniConfig
''' instance and saves it through ScriviFileIni; otherwise closing writes nothing.
''' </summary>
Public Class frmSchedulerMessage

    Private Sub frmSchedulerMessage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim c As Utility.IniConfig = Utility.IniConfig.Instance
        If Me.CheckBoxShow.Checked = True Then
            c.HideMessage = 1
            c.ScriviFileIni()
        End If
    End Sub

    Private Sub CheckBoxShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxShow.CheckedChanged

    End Sub

End Class
