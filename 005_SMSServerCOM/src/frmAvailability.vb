' Lets the user pick one person or one group to be always represented, and saves that choice in
' IniConfig and in the INI file. Load fills both combo boxes from People.Instance and restores the
' last choice from IniConfig.SempreRep. Save checks that the chosen name is present in the
' matching People dictionary before anything is written. It then sets IniConfig, writes both keys,
' sets OK and closes the form. The two radio handlers keep only the combo box of the checked radio
' enabled.
Imports CalendarControls
Imports Utility
Imports ValvoTro
Imports SchedulerLib


Public Class frmAvailability

    ''' <summary>
    ''' The choice is written to the settings file that IniConfig reads, under the profile's
    ''' application data, in section General as SempreRep and NomePG. SetIniString takes the
    ''' section second; its first argument is not used.
    ''' </summary>
    Private Const DATA_DIR As String = "\AppData\Roaming\SMSCVS\SMSCVS.INI"
    Private Const SECTION_APP As String = "General"
    Private Const APPLICATION_NAME As String = "General"
    Private Const KEY_ALWAYS_REPRESENTED As String = "SempreRep"
    Private Const KEY_PG_NAME As String = "NomePG"

    ''' <summary>
    ''' OK is reset to False on load and set to True only after both keys are written, so the caller
    ''' reads it after the form closes to learn whether the choice was saved.
    ''' </summary>
    Public OK As Boolean

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        ' The values 1 (person) and 2 (group) match the SempreRep values stored for each choice.
        Dim IdChk As Integer
        Dim Risp As Long

        Dim inif As New Utility.IniFileManager(System.Environment.GetEnvironmentVariable("USERPROFILE") & DATA_DIR)

        ' Only the combo box of the checked radio is tested, so text left in the other one is
        ' ignored.
        If (RadioButtonPerson.Checked = True And ComboBoxPerson.Text = String.Empty) Or (RadioButtonGroup.Checked = True And ComboBoxGroup.Text = String.Empty) Then
            MsgBox(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Availability-FieldEmpty"), MsgBoxStyle.Critical, Utility.ResourceManagerContainer.Instance.Resourcer.GetString("RemindersDialog-FieldEmpty"))
            IdChk = 0
            Exit Sub
        End If

        ' Any state other than the person radio being checked is treated as a group choice.
        If RadioButtonPerson.Checked = True Then
            IdChk = 1
        Else
            IdChk = 2
        End If

        If IdChk = 1 Then
            Try
                Dim PG As People.Person
                ' The lookup only checks that the typed name is known; a KeyNotFoundException stops
                ' the save before anything is written.
                PG = People.Instance.Persone(ComboBoxPerson.Text)
            Catch ex As KeyNotFoundException
                MsgBox(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Availability-PersonUnavailable"), MsgBoxStyle.Critical, Utility.ResourceManagerContainer.Instance.Resourcer.GetString("RemindersDialog-FieldEmpty"))
                IdChk = 0
                Exit Sub
            End Try
            ' IniConfig is updated in memory first, and the file writes below read their values
            ' back from it.
            IniConfig.Instance.NomePG = ComboBoxPerson.Text
            IniConfig.Instance.SempreRep = 1
        End If

        If IdChk = 2 Then
            Try
                ' Indexing Gruppi only confirms the group name exists, and a miss leaves both
                ' IniConfig and the file unchanged.
                Dim GP As People.Group = People.Instance.Gruppi(ComboBoxGroup.Text)
            Catch ex As KeyNotFoundException
                MsgBox(Utility.ResourceManagerContainer.Instance.Resourcer.GetString("Availability-GroupUnavailable"), MsgBoxStyle.Critical, Utility.ResourceManagerContainer.Instance.Resourcer.GetString("RemindersDialog-FieldEmpty"))
                IdChk = 0
                Exit Sub
            End Try
            IniConfig.Instance.NomePG = ComboBoxGroup.Text
            IniConfig.Instance.SempreRep = 2
        End If

        ' CStr stores SempreRep as the text "1" or "2", which Load compares against on the next
        ' opening.
        Risp = inif.SetIniString(SECTION_APP, APPLICATION_NAME, KEY_ALWAYS_REPRESENTED, CStr(IniConfig.Instance.SempreRep))
        Risp = inif.SetIniString(SECTION_APP, APPLICATION_NAME, KEY_PG_NAME, IniConfig.Instance.NomePG)

        OK = True
        Me.Close()

    End Sub

    Private Sub frmAvailability_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Pers As People.Person
        OK = False

        ' Each combo box lists the Name of every dictionary value. The first entry is preselected
        ' when the list is not empty, so a default save has a name to check.
        For Each Pers In People.Instance.Persone.Values
            ComboBoxPerson.Items.Add(Pers.Name)
        Next
        If ComboBoxPerson.Items.Count > 0 Then
            ComboBoxPerson.SelectedItem = ComboBoxPerson.Items(0)
        End If

        Dim Gr As People.Group
        For Each Gr In People.Instance.Gruppi.Values
            ComboBoxGroup.Items.Add(Gr.Name)
        Next
        If ComboBoxGroup.Items.Count > 0 Then
            ComboBoxGroup.SelectedItem = ComboBoxGroup.Items(0)
        End If
        ' A value of 0 means nothing was stored yet, so the person radio stays with its first name
        ' selected. Values 1 and 2 select their radio and set the stored name as combo text, even
        ' if that name is no longer listed.
        If IniConfig.Instance.SempreRep = 0 Then
            RadioButtonPerson.Checked = True
        Else
            If IniConfig.Instance.SempreRep = 1 Then
                RadioButtonPerson.Checked = True
                ComboBoxPerson.Text = IniConfig.Instance.NomePG
            End If
            If IniConfig.Instance.SempreRep = 2 Then
                RadioButtonGroup.Checked = True
                ComboBoxGroup.Text = IniConfig.Instance.NomePG
            End If
        End If

    End Sub

    ''' <summary>
    ''' The group handler mirrors this one, so both leave the same combo box enabled when the
    ''' selection switches.
    ''' </summary>
    Private Sub RadioButtonPerson_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonPerson.CheckedChanged
        If RadioButtonPerson.Checked Then
            ComboBoxPerson.Enabled = True
            ComboBoxGroup.Enabled = False
        Else
            ComboBoxPerson.Enabled = False
            ComboBoxGroup.Enabled = True
        End If
    End Sub

    Private Sub RadioButtonGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonGroup.CheckedChanged
        If RadioButtonGroup.Checked Then
            ComboBoxGroup.Enabled = True
            ComboBoxPerson.Enabled = False
        Else
            ComboBoxGroup.Enabled = False
            ComboBoxPerson.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Cancel closes without touching IniConfig or the file, so OK keeps the False value set at
    ''' load.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub
End Class
