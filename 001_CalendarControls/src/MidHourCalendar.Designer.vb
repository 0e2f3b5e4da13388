<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MidHourCalendar
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata utilizzando l'opportuna procedura. Non modificarla mediante
    'l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MidHourCalendar))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.MidHourCalendarRecord20 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord19 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord18 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord17 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord16 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord15 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord14 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord13 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord12 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord11 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord10 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord9 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord8 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord7 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord6 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord5 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord4 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord3 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord2 = New CalendarControls.MidHourCalendarRecord()
        Me.MidHourCalendarRecord1 = New CalendarControls.MidHourCalendarRecord()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightBlue
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord20)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord19)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord18)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord17)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord16)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord15)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord14)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord13)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord12)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord11)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord10)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord9)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord8)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord7)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord6)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord5)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord4)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord3)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord2)
        Me.Panel1.Controls.Add(Me.MidHourCalendarRecord1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'MidHourCalendarRecord20
        '
        Me.MidHourCalendarRecord20.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord20, "MidHourCalendarRecord20")
        Me.MidHourCalendarRecord20.Name = "MidHourCalendarRecord20"
        Me.MidHourCalendarRecord20.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord19
        '
        Me.MidHourCalendarRecord19.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord19, "MidHourCalendarRecord19")
        Me.MidHourCalendarRecord19.Name = "MidHourCalendarRecord19"
        Me.MidHourCalendarRecord19.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord18
        '
        Me.MidHourCalendarRecord18.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord18, "MidHourCalendarRecord18")
        Me.MidHourCalendarRecord18.Name = "MidHourCalendarRecord18"
        Me.MidHourCalendarRecord18.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord17
        '
        Me.MidHourCalendarRecord17.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord17, "MidHourCalendarRecord17")
        Me.MidHourCalendarRecord17.Name = "MidHourCalendarRecord17"
        Me.MidHourCalendarRecord17.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord16
        '
        Me.MidHourCalendarRecord16.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord16, "MidHourCalendarRecord16")
        Me.MidHourCalendarRecord16.Name = "MidHourCalendarRecord16"
        Me.MidHourCalendarRecord16.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord15
        '
        Me.MidHourCalendarRecord15.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord15, "MidHourCalendarRecord15")
        Me.MidHourCalendarRecord15.Name = "MidHourCalendarRecord15"
        Me.MidHourCalendarRecord15.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord14
        '
        Me.MidHourCalendarRecord14.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord14, "MidHourCalendarRecord14")
        Me.MidHourCalendarRecord14.Name = "MidHourCalendarRecord14"
        Me.MidHourCalendarRecord14.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord13
        '
        Me.MidHourCalendarRecord13.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord13, "MidHourCalendarRecord13")
        Me.MidHourCalendarRecord13.Name = "MidHourCalendarRecord13"
        Me.MidHourCalendarRecord13.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord12
        '
        Me.MidHourCalendarRecord12.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord12, "MidHourCalendarRecord12")
        Me.MidHourCalendarRecord12.Name = "MidHourCalendarRecord12"
        Me.MidHourCalendarRecord12.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord11
        '
        Me.MidHourCalendarRecord11.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord11, "MidHourCalendarRecord11")
        Me.MidHourCalendarRecord11.Name = "MidHourCalendarRecord11"
        Me.MidHourCalendarRecord11.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord10
        '
        Me.MidHourCalendarRecord10.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord10, "MidHourCalendarRecord10")
        Me.MidHourCalendarRecord10.Name = "MidHourCalendarRecord10"
        Me.MidHourCalendarRecord10.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord9
        '
        Me.MidHourCalendarRecord9.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord9, "MidHourCalendarRecord9")
        Me.MidHourCalendarRecord9.Name = "MidHourCalendarRecord9"
        Me.MidHourCalendarRecord9.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord8
        '
        Me.MidHourCalendarRecord8.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord8, "MidHourCalendarRecord8")
        Me.MidHourCalendarRecord8.Name = "MidHourCalendarRecord8"
        Me.MidHourCalendarRecord8.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord7
        '
        Me.MidHourCalendarRecord7.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord7, "MidHourCalendarRecord7")
        Me.MidHourCalendarRecord7.Name = "MidHourCalendarRecord7"
        Me.MidHourCalendarRecord7.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord6
        '
        Me.MidHourCalendarRecord6.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord6, "MidHourCalendarRecord6")
        Me.MidHourCalendarRecord6.Name = "MidHourCalendarRecord6"
        Me.MidHourCalendarRecord6.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord5
        '
        Me.MidHourCalendarRecord5.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord5, "MidHourCalendarRecord5")
        Me.MidHourCalendarRecord5.Name = "MidHourCalendarRecord5"
        Me.MidHourCalendarRecord5.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord4
        '
        Me.MidHourCalendarRecord4.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord4, "MidHourCalendarRecord4")
        Me.MidHourCalendarRecord4.Name = "MidHourCalendarRecord4"
        Me.MidHourCalendarRecord4.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord3
        '
        Me.MidHourCalendarRecord3.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord3, "MidHourCalendarRecord3")
        Me.MidHourCalendarRecord3.Name = "MidHourCalendarRecord3"
        Me.MidHourCalendarRecord3.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord2
        '
        Me.MidHourCalendarRecord2.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord2, "MidHourCalendarRecord2")
        Me.MidHourCalendarRecord2.Name = "MidHourCalendarRecord2"
        Me.MidHourCalendarRecord2.RecordDate = New Date(CType(0, Long))
        '
        'MidHourCalendarRecord1
        '
        Me.MidHourCalendarRecord1.BackColor = System.Drawing.Color.Transparent
        Me.MidHourCalendarRecord1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MidHourCalendarRecord1, "MidHourCalendarRecord1")
        Me.MidHourCalendarRecord1.Name = "MidHourCalendarRecord1"
        Me.MidHourCalendarRecord1.RecordDate = New Date(CType(0, Long))
        '
        'VScrollBar1
        '
        resources.ApplyResources(Me.VScrollBar1, "VScrollBar1")
        Me.VScrollBar1.Maximum = 366
        Me.VScrollBar1.Minimum = 10
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Value = 20
        '
        'MidHourCalendar
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.VScrollBar1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "MidHourCalendar"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents MidHourCalendarRecord2 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord1 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord14 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord13 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord12 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord11 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord10 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord9 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord8 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord7 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord6 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord5 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord4 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord3 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord20 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord19 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord18 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord17 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord16 As CalendarControls.MidHourCalendarRecord
    Friend WithEvents MidHourCalendarRecord15 As CalendarControls.MidHourCalendarRecord

End Class
