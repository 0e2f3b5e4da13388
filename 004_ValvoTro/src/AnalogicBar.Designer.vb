<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnalogicBar
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlLevel = New System.Windows.Forms.Panel
        Me.pnlBack = New System.Windows.Forms.Panel
        Me.lblValue = New System.Windows.Forms.Label
        Me.pnlBack.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLevel
        '
        Me.pnlLevel.BackColor = System.Drawing.Color.DarkGray
        Me.pnlLevel.Location = New System.Drawing.Point(0, 0)
        Me.pnlLevel.Name = "pnlLevel"
        Me.pnlLevel.Size = New System.Drawing.Size(187, 22)
        Me.pnlLevel.TabIndex = 0
        '
        'pnlBack
        '
        Me.pnlBack.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pnlBack.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBack.Controls.Add(Me.pnlLevel)
        Me.pnlBack.Location = New System.Drawing.Point(0, 0)
        Me.pnlBack.Name = "pnlBack"
        Me.pnlBack.Size = New System.Drawing.Size(300, 24)
        Me.pnlBack.TabIndex = 2
        '
        'lblValue
        '
        Me.lblValue.AutoSize = True
        Me.lblValue.BackColor = System.Drawing.Color.Transparent
        Me.lblValue.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValue.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.lblValue.Location = New System.Drawing.Point(308, 4)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(45, 13)
        Me.lblValue.TabIndex = 1
        Me.lblValue.Text = "Label1"
        '
        'AnalogicBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlBack)
        Me.Controls.Add(Me.lblValue)
        Me.Name = "AnalogicBar"
        Me.Size = New System.Drawing.Size(355, 24)
        Me.pnlBack.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected Friend WithEvents pnlLevel As System.Windows.Forms.Panel
    Protected Friend WithEvents lblValue As System.Windows.Forms.Label
    Protected Friend WithEvents pnlBack As System.Windows.Forms.Panel

End Class
