''' <summary>
''' Visualizza l'UI "about"
''' </summary>
Public NotInheritable Class AboutDalviTo

    Private Sub AboutDalviTo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Utility.IniConfig.Instance.DemoVersion Then
            LabelProductName.Text = "SMS Server demo"
        Else
            LabelProductName.Text = "SMS Server full"
        End If

        LabelCopyright.Text = AssemblyInfo.Copyright
        LabelVersion.Text = AssemblyInfo.FileVersion

        LabelLicenseType.Text = SMSServer.Instance.getLicense

        Dim objDirInfo As New System.IO.DirectoryInfo(Application.StartupPath)
        Dim objFileInfo As System.IO.FileInfo
        Dim objVersionInfo As System.Diagnostics.FileVersionInfo

        For Each objFileInfo In objDirInfo.GetFiles
            ' metto in lista solo i file exe/dll
            If (objFileInfo.Extension.ToLower = ".exe") Or (objFileInfo.Extension.ToLower = ".dll") Then
                objVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(objFileInfo.FullName)
                ' Each row has two columns: the file name, then the FileVersion string read from
                ' that file's version resource.
                fileList.Items.Add(New ListViewItem(New String() {objFileInfo.Name, objVersionInfo.FileVersion}))
            Else
                ' The full name is compared in lowercase, so "SCLibrary.TXT" also hides the
                ' labels, but any other text file is ignored.
                If objFileInfo.Name.ToLower = "sclibrary.txt" Then
                    ' nascondo la label per i file VB i quali non sono visibili
                    ' nella versione pubblicata di ClickOnce
                    LabelProductWebSite.Visible = False
                    LabelCompanyWebSite.Visible = False
                End If
            End If
        Next

    End Sub

    Private Sub LinkClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub LabelProductWebSite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelProductWebSite.Click
        Dim objProcess As System.Diagnostics.Process = System.Diagnostics.Process.Start("http://" & LabelProductWebSite.Text)
    End Sub
    Private Sub LabelProductWebSite_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelProductWebSite.MouseEnter
        ' Cursor belongs to the form, so the hand is shown until MouseLeave puts back the default.
        Cursor = Cursors.Hand
    End Sub
    Private Sub LabelProductWebSite_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelProductWebSite.MouseLeave
        Cursor = Cursors.Default
    End Sub

    Private Sub LabelCompanyWebSite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelCompanyWebSite.Click
        Dim objProcess As System.Diagnostics.Process = System.Diagnostics.Process.Start("http://" & LabelCompanyWebSite.Text)
    End Sub
    Private Sub LabelCompanyWebSite_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelCompanyWebSite.MouseEnter
        Cursor = Cursors.Hand
    End Sub
    Private Sub LabelCompanyWebSite_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelCompanyWebSite.MouseLeave
        Cursor = Cursors.Default
    End Sub

End Class
