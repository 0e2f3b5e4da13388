<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class  MidHourCalendarRecord
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DateText = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.CalendarCell48 = New CalendarCell
        Me.CalendarCell47 = New CalendarCell
        Me.CalendarCell46 = New CalendarCell
        Me.CalendarCell45 = New CalendarCell
        Me.CalendarCell44 = New CalendarCell
        Me.CalendarCell43 = New CalendarCell
        Me.CalendarCell42 = New CalendarCell
        Me.CalendarCell41 = New CalendarCell
        Me.CalendarCell40 = New CalendarCell
        Me.CalendarCell39 = New CalendarCell
        Me.CalendarCell38 = New CalendarCell
        Me.CalendarCell37 = New CalendarCell
        Me.CalendarCell36 = New CalendarCell
        Me.CalendarCell35 = New CalendarCell
        Me.CalendarCell34 = New CalendarCell
        Me.CalendarCell33 = New CalendarCell
        Me.CalendarCell32 = New CalendarCell
        Me.CalendarCell31 = New CalendarCell
        Me.CalendarCell30 = New CalendarCell
        Me.CalendarCell29 = New CalendarCell
        Me.CalendarCell28 = New CalendarCell
        Me.CalendarCell27 = New CalendarCell
        Me.CalendarCell26 = New CalendarCell
        Me.CalendarCell25 = New CalendarCell
        Me.CalendarCell24 = New CalendarCell
        Me.CalendarCell23 = New CalendarCell
        Me.CalendarCell22 = New CalendarCell
        Me.CalendarCell21 = New CalendarCell
        Me.CalendarCell20 = New CalendarCell
        Me.CalendarCell19 = New CalendarCell
        Me.CalendarCell18 = New CalendarCell
        Me.CalendarCell17 = New CalendarCell
        Me.CalendarCell16 = New CalendarCell
        Me.CalendarCell15 = New CalendarCell
        Me.CalendarCell14 = New CalendarCell
        Me.CalendarCell13 = New CalendarCell
        Me.CalendarCell12 = New CalendarCell
        Me.CalendarCell11 = New CalendarCell
        Me.CalendarCell10 = New CalendarCell
        Me.CalendarCell9 = New CalendarCell
        Me.CalendarCell8 = New CalendarCell
        Me.CalendarCell7 = New CalendarCell
        Me.CalendarCell6 = New CalendarCell
        Me.CalendarCell5 = New CalendarCell
        Me.CalendarCell4 = New CalendarCell
        Me.CalendarCell3 = New CalendarCell
        Me.CalendarCell2 = New CalendarCell
        Me.CalendarCell1 = New CalendarCell
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DateText
        '
        Me.DateText.BackColor = System.Drawing.Color.Silver
        Me.DateText.Location = New System.Drawing.Point(2, -1)
        Me.DateText.Name = "DateText"
        Me.DateText.ReadOnly = True
        Me.DateText.Size = New System.Drawing.Size(92, 20)
        Me.DateText.TabIndex = 19
        Me.DateText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.CalendarControls.My.Resources.Resources.TimeClock23
        Me.PictureBox1.Location = New System.Drawing.Point(4, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 68
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'CalendarCell48
        '
        Me.CalendarCell48.BackColor = System.Drawing.Color.White
        Me.CalendarCell48.CellDate = New Date(CType(0, Long))
        Me.CalendarCell48.Color = System.Drawing.Color.White
        Me.CalendarCell48.Contact = String.Empty
        Me.CalendarCell48.ContactName = Nothing
        Me.CalendarCell48.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell48.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell48.DrawBorder = False
        Me.CalendarCell48.Location = New System.Drawing.Point(566, 0)
        Me.CalendarCell48.Name = "CalendarCell48"
        Me.CalendarCell48.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell48.TabIndex = 67
        '
        'CalendarCell47
        '
        Me.CalendarCell47.BackColor = System.Drawing.Color.White
        Me.CalendarCell47.CellDate = New Date(CType(0, Long))
        Me.CalendarCell47.Color = System.Drawing.Color.White
        Me.CalendarCell47.Contact = String.Empty
        Me.CalendarCell47.ContactName = Nothing
        Me.CalendarCell47.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell47.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell47.DrawBorder = False
        Me.CalendarCell47.Location = New System.Drawing.Point(556, 0)
        Me.CalendarCell47.Name = "CalendarCell47"
        Me.CalendarCell47.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell47.TabIndex = 66
        '
        'CalendarCell46
        '
        Me.CalendarCell46.BackColor = System.Drawing.Color.White
        Me.CalendarCell46.CellDate = New Date(CType(0, Long))
        Me.CalendarCell46.Color = System.Drawing.Color.White
        Me.CalendarCell46.Contact = String.Empty
        Me.CalendarCell46.ContactName = Nothing
        Me.CalendarCell46.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell46.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell46.DrawBorder = False
        Me.CalendarCell46.Location = New System.Drawing.Point(546, 0)
        Me.CalendarCell46.Name = "CalendarCell46"
        Me.CalendarCell46.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell46.TabIndex = 65
        '
        'CalendarCell45
        '
        Me.CalendarCell45.BackColor = System.Drawing.Color.White
        Me.CalendarCell45.CellDate = New Date(CType(0, Long))
        Me.CalendarCell45.Color = System.Drawing.Color.White
        Me.CalendarCell45.Contact = String.Empty
        Me.CalendarCell45.ContactName = Nothing
        Me.CalendarCell45.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell45.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell45.DrawBorder = False
        Me.CalendarCell45.Location = New System.Drawing.Point(536, 0)
        Me.CalendarCell45.Name = "CalendarCell45"
        Me.CalendarCell45.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell45.TabIndex = 64
        '
        'CalendarCell44
        '
        Me.CalendarCell44.BackColor = System.Drawing.Color.White
        Me.CalendarCell44.CellDate = New Date(CType(0, Long))
        Me.CalendarCell44.Color = System.Drawing.Color.White
        Me.CalendarCell44.Contact = String.Empty
        Me.CalendarCell44.ContactName = Nothing
        Me.CalendarCell44.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell44.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell44.DrawBorder = False
        Me.CalendarCell44.Location = New System.Drawing.Point(526, 0)
        Me.CalendarCell44.Name = "CalendarCell44"
        Me.CalendarCell44.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell44.TabIndex = 63
        '
        'CalendarCell43
        '
        Me.CalendarCell43.BackColor = System.Drawing.Color.White
        Me.CalendarCell43.CellDate = New Date(CType(0, Long))
        Me.CalendarCell43.Color = System.Drawing.Color.White
        Me.CalendarCell43.Contact = String.Empty
        Me.CalendarCell43.ContactName = Nothing
        Me.CalendarCell43.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell43.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell43.DrawBorder = False
        Me.CalendarCell43.Location = New System.Drawing.Point(516, 0)
        Me.CalendarCell43.Name = "CalendarCell43"
        Me.CalendarCell43.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell43.TabIndex = 62
        '
        'CalendarCell42
        '
        Me.CalendarCell42.BackColor = System.Drawing.Color.White
        Me.CalendarCell42.CellDate = New Date(CType(0, Long))
        Me.CalendarCell42.Color = System.Drawing.Color.White
        Me.CalendarCell42.Contact = String.Empty
        Me.CalendarCell42.ContactName = Nothing
        Me.CalendarCell42.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell42.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell42.DrawBorder = False
        Me.CalendarCell42.Location = New System.Drawing.Point(506, 0)
        Me.CalendarCell42.Name = "CalendarCell42"
        Me.CalendarCell42.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell42.TabIndex = 61
        '
        'CalendarCell41
        '
        Me.CalendarCell41.BackColor = System.Drawing.Color.White
        Me.CalendarCell41.CellDate = New Date(CType(0, Long))
        Me.CalendarCell41.Color = System.Drawing.Color.White
        Me.CalendarCell41.Contact = String.Empty
        Me.CalendarCell41.ContactName = Nothing
        Me.CalendarCell41.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell41.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell41.DrawBorder = False
        Me.CalendarCell41.Location = New System.Drawing.Point(496, 0)
        Me.CalendarCell41.Name = "CalendarCell41"
        Me.CalendarCell41.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell41.TabIndex = 60
        '
        'CalendarCell40
        '
        Me.CalendarCell40.BackColor = System.Drawing.Color.White
        Me.CalendarCell40.CellDate = New Date(CType(0, Long))
        Me.CalendarCell40.Color = System.Drawing.Color.White
        Me.CalendarCell40.Contact = String.Empty
        Me.CalendarCell40.ContactName = Nothing
        Me.CalendarCell40.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell40.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell40.DrawBorder = False
        Me.CalendarCell40.Location = New System.Drawing.Point(486, 0)
        Me.CalendarCell40.Name = "CalendarCell40"
        Me.CalendarCell40.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell40.TabIndex = 59
        '
        'CalendarCell39
        '
        Me.CalendarCell39.BackColor = System.Drawing.Color.White
        Me.CalendarCell39.CellDate = New Date(CType(0, Long))
        Me.CalendarCell39.Color = System.Drawing.Color.White
        Me.CalendarCell39.Contact = String.Empty
        Me.CalendarCell39.ContactName = Nothing
        Me.CalendarCell39.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell39.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell39.DrawBorder = False
        Me.CalendarCell39.Location = New System.Drawing.Point(476, 0)
        Me.CalendarCell39.Name = "CalendarCell39"
        Me.CalendarCell39.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell39.TabIndex = 58
        '
        'CalendarCell38
        '
        Me.CalendarCell38.BackColor = System.Drawing.Color.White
        Me.CalendarCell38.CellDate = New Date(CType(0, Long))
        Me.CalendarCell38.Color = System.Drawing.Color.White
        Me.CalendarCell38.Contact = String.Empty
        Me.CalendarCell38.ContactName = Nothing
        Me.CalendarCell38.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell38.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell38.DrawBorder = False
        Me.CalendarCell38.Location = New System.Drawing.Point(466, 0)
        Me.CalendarCell38.Name = "CalendarCell38"
        Me.CalendarCell38.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell38.TabIndex = 57
        '
        'CalendarCell37
        '
        Me.CalendarCell37.BackColor = System.Drawing.Color.White
        Me.CalendarCell37.CellDate = New Date(CType(0, Long))
        Me.CalendarCell37.Color = System.Drawing.Color.White
        Me.CalendarCell37.Contact = String.Empty
        Me.CalendarCell37.ContactName = Nothing
        Me.CalendarCell37.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell37.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell37.DrawBorder = False
        Me.CalendarCell37.Location = New System.Drawing.Point(456, 0)
        Me.CalendarCell37.Name = "CalendarCell37"
        Me.CalendarCell37.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell37.TabIndex = 56
        '
        'CalendarCell36
        '
        Me.CalendarCell36.BackColor = System.Drawing.Color.White
        Me.CalendarCell36.CellDate = New Date(CType(0, Long))
        Me.CalendarCell36.Color = System.Drawing.Color.White
        Me.CalendarCell36.Contact = String.Empty
        Me.CalendarCell36.ContactName = Nothing
        Me.CalendarCell36.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell36.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell36.DrawBorder = True
        Me.CalendarCell36.Location = New System.Drawing.Point(446, 0)
        Me.CalendarCell36.Name = "CalendarCell36"
        Me.CalendarCell36.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell36.TabIndex = 55
        '
        'CalendarCell35
        '
        Me.CalendarCell35.BackColor = System.Drawing.Color.White
        Me.CalendarCell35.CellDate = New Date(CType(0, Long))
        Me.CalendarCell35.Color = System.Drawing.Color.White
        Me.CalendarCell35.Contact = String.Empty
        Me.CalendarCell35.ContactName = Nothing
        Me.CalendarCell35.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell35.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell35.DrawBorder = False
        Me.CalendarCell35.Location = New System.Drawing.Point(436, 0)
        Me.CalendarCell35.Name = "CalendarCell35"
        Me.CalendarCell35.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell35.TabIndex = 54
        '
        'CalendarCell34
        '
        Me.CalendarCell34.BackColor = System.Drawing.Color.White
        Me.CalendarCell34.CellDate = New Date(CType(0, Long))
        Me.CalendarCell34.Color = System.Drawing.Color.White
        Me.CalendarCell34.Contact = String.Empty
        Me.CalendarCell34.ContactName = Nothing
        Me.CalendarCell34.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell34.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell34.DrawBorder = False
        Me.CalendarCell34.Location = New System.Drawing.Point(426, 0)
        Me.CalendarCell34.Name = "CalendarCell34"
        Me.CalendarCell34.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell34.TabIndex = 53
        '
        'CalendarCell33
        '
        Me.CalendarCell33.BackColor = System.Drawing.Color.White
        Me.CalendarCell33.CellDate = New Date(CType(0, Long))
        Me.CalendarCell33.Color = System.Drawing.Color.White
        Me.CalendarCell33.Contact = String.Empty
        Me.CalendarCell33.ContactName = Nothing
        Me.CalendarCell33.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell33.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell33.DrawBorder = False
        Me.CalendarCell33.Location = New System.Drawing.Point(416, 0)
        Me.CalendarCell33.Name = "CalendarCell33"
        Me.CalendarCell33.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell33.TabIndex = 52
        '
        'CalendarCell32
        '
        Me.CalendarCell32.BackColor = System.Drawing.Color.White
        Me.CalendarCell32.CellDate = New Date(CType(0, Long))
        Me.CalendarCell32.Color = System.Drawing.Color.White
        Me.CalendarCell32.Contact = String.Empty
        Me.CalendarCell32.ContactName = Nothing
        Me.CalendarCell32.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell32.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell32.DrawBorder = False
        Me.CalendarCell32.Location = New System.Drawing.Point(406, 0)
        Me.CalendarCell32.Name = "CalendarCell32"
        Me.CalendarCell32.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell32.TabIndex = 51
        '
        'CalendarCell31
        '
        Me.CalendarCell31.BackColor = System.Drawing.Color.White
        Me.CalendarCell31.CellDate = New Date(CType(0, Long))
        Me.CalendarCell31.Color = System.Drawing.Color.White
        Me.CalendarCell31.Contact = String.Empty
        Me.CalendarCell31.ContactName = Nothing
        Me.CalendarCell31.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell31.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell31.DrawBorder = False
        Me.CalendarCell31.Location = New System.Drawing.Point(396, 0)
        Me.CalendarCell31.Name = "CalendarCell31"
        Me.CalendarCell31.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell31.TabIndex = 50
        '
        'CalendarCell30
        '
        Me.CalendarCell30.BackColor = System.Drawing.Color.White
        Me.CalendarCell30.CellDate = New Date(CType(0, Long))
        Me.CalendarCell30.Color = System.Drawing.Color.White
        Me.CalendarCell30.Contact = String.Empty
        Me.CalendarCell30.ContactName = Nothing
        Me.CalendarCell30.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell30.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell30.DrawBorder = False
        Me.CalendarCell30.Location = New System.Drawing.Point(386, 0)
        Me.CalendarCell30.Name = "CalendarCell30"
        Me.CalendarCell30.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell30.TabIndex = 49
        '
        'CalendarCell29
        '
        Me.CalendarCell29.BackColor = System.Drawing.Color.White
        Me.CalendarCell29.CellDate = New Date(CType(0, Long))
        Me.CalendarCell29.Color = System.Drawing.Color.White
        Me.CalendarCell29.Contact = String.Empty
        Me.CalendarCell29.ContactName = Nothing
        Me.CalendarCell29.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell29.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell29.DrawBorder = False
        Me.CalendarCell29.Location = New System.Drawing.Point(376, 0)
        Me.CalendarCell29.Name = "CalendarCell29"
        Me.CalendarCell29.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell29.TabIndex = 48
        '
        'CalendarCell28
        '
        Me.CalendarCell28.BackColor = System.Drawing.Color.White
        Me.CalendarCell28.CellDate = New Date(CType(0, Long))
        Me.CalendarCell28.Color = System.Drawing.Color.White
        Me.CalendarCell28.Contact = String.Empty
        Me.CalendarCell28.ContactName = Nothing
        Me.CalendarCell28.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell28.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell28.DrawBorder = False
        Me.CalendarCell28.Location = New System.Drawing.Point(366, 0)
        Me.CalendarCell28.Name = "CalendarCell28"
        Me.CalendarCell28.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell28.TabIndex = 47
        '
        'CalendarCell27
        '
        Me.CalendarCell27.BackColor = System.Drawing.Color.White
        Me.CalendarCell27.CellDate = New Date(CType(0, Long))
        Me.CalendarCell27.Color = System.Drawing.Color.White
        Me.CalendarCell27.Contact = String.Empty
        Me.CalendarCell27.ContactName = Nothing
        Me.CalendarCell27.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell27.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell27.DrawBorder = False
        Me.CalendarCell27.Location = New System.Drawing.Point(356, 0)
        Me.CalendarCell27.Name = "CalendarCell27"
        Me.CalendarCell27.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell27.TabIndex = 46
        '
        'CalendarCell26
        '
        Me.CalendarCell26.BackColor = System.Drawing.Color.White
        Me.CalendarCell26.CellDate = New Date(CType(0, Long))
        Me.CalendarCell26.Color = System.Drawing.Color.White
        Me.CalendarCell26.Contact = String.Empty
        Me.CalendarCell26.ContactName = Nothing
        Me.CalendarCell26.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell26.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell26.DrawBorder = False
        Me.CalendarCell26.Location = New System.Drawing.Point(346, 0)
        Me.CalendarCell26.Name = "CalendarCell26"
        Me.CalendarCell26.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell26.TabIndex = 45
        '
        'CalendarCell25
        '
        Me.CalendarCell25.BackColor = System.Drawing.Color.White
        Me.CalendarCell25.CellDate = New Date(CType(0, Long))
        Me.CalendarCell25.Color = System.Drawing.Color.White
        Me.CalendarCell25.Contact = String.Empty
        Me.CalendarCell25.ContactName = Nothing
        Me.CalendarCell25.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell25.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell25.DrawBorder = False
        Me.CalendarCell25.Location = New System.Drawing.Point(336, 0)
        Me.CalendarCell25.Name = "CalendarCell25"
        Me.CalendarCell25.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell25.TabIndex = 44
        '
        'CalendarCell24
        '
        Me.CalendarCell24.BackColor = System.Drawing.Color.White
        Me.CalendarCell24.CellDate = New Date(CType(0, Long))
        Me.CalendarCell24.Color = System.Drawing.Color.White
        Me.CalendarCell24.Contact = String.Empty
        Me.CalendarCell24.ContactName = Nothing
        Me.CalendarCell24.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell24.DrawBorder = True
        Me.CalendarCell24.Location = New System.Drawing.Point(326, 0)
        Me.CalendarCell24.Name = "CalendarCell24"
        Me.CalendarCell24.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell24.TabIndex = 43
        '
        'CalendarCell23
        '
        Me.CalendarCell23.BackColor = System.Drawing.Color.White
        Me.CalendarCell23.CellDate = New Date(CType(0, Long))
        Me.CalendarCell23.Color = System.Drawing.Color.White
        Me.CalendarCell23.Contact = String.Empty
        Me.CalendarCell23.ContactName = Nothing
        Me.CalendarCell23.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell23.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell23.DrawBorder = False
        Me.CalendarCell23.Location = New System.Drawing.Point(316, 0)
        Me.CalendarCell23.Name = "CalendarCell23"
        Me.CalendarCell23.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell23.TabIndex = 42
        '
        'CalendarCell22
        '
        Me.CalendarCell22.BackColor = System.Drawing.Color.White
        Me.CalendarCell22.CellDate = New Date(CType(0, Long))
        Me.CalendarCell22.Color = System.Drawing.Color.White
        Me.CalendarCell22.Contact = String.Empty
        Me.CalendarCell22.ContactName = Nothing
        Me.CalendarCell22.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell22.DrawBorder = False
        Me.CalendarCell22.Location = New System.Drawing.Point(306, 0)
        Me.CalendarCell22.Name = "CalendarCell22"
        Me.CalendarCell22.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell22.TabIndex = 41
        '
        'CalendarCell21
        '
        Me.CalendarCell21.BackColor = System.Drawing.Color.White
        Me.CalendarCell21.CellDate = New Date(CType(0, Long))
        Me.CalendarCell21.Color = System.Drawing.Color.White
        Me.CalendarCell21.Contact = String.Empty
        Me.CalendarCell21.ContactName = Nothing
        Me.CalendarCell21.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell21.DrawBorder = False
        Me.CalendarCell21.Location = New System.Drawing.Point(296, 0)
        Me.CalendarCell21.Name = "CalendarCell21"
        Me.CalendarCell21.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell21.TabIndex = 40
        '
        'CalendarCell20
        '
        Me.CalendarCell20.BackColor = System.Drawing.Color.White
        Me.CalendarCell20.CellDate = New Date(CType(0, Long))
        Me.CalendarCell20.Color = System.Drawing.Color.White
        Me.CalendarCell20.Contact = String.Empty
        Me.CalendarCell20.ContactName = Nothing
        Me.CalendarCell20.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell20.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell20.DrawBorder = False
        Me.CalendarCell20.Location = New System.Drawing.Point(286, 0)
        Me.CalendarCell20.Name = "CalendarCell20"
        Me.CalendarCell20.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell20.TabIndex = 39
        '
        'CalendarCell19
        '
        Me.CalendarCell19.BackColor = System.Drawing.Color.White
        Me.CalendarCell19.CellDate = New Date(CType(0, Long))
        Me.CalendarCell19.Color = System.Drawing.Color.White
        Me.CalendarCell19.Contact = String.Empty
        Me.CalendarCell19.ContactName = Nothing
        Me.CalendarCell19.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell19.DrawBorder = False
        Me.CalendarCell19.Location = New System.Drawing.Point(276, 0)
        Me.CalendarCell19.Name = "CalendarCell19"
        Me.CalendarCell19.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell19.TabIndex = 38
        '
        'CalendarCell18
        '
        Me.CalendarCell18.BackColor = System.Drawing.Color.White
        Me.CalendarCell18.CellDate = New Date(CType(0, Long))
        Me.CalendarCell18.Color = System.Drawing.Color.White
        Me.CalendarCell18.Contact = String.Empty
        Me.CalendarCell18.ContactName = Nothing
        Me.CalendarCell18.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell18.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell18.DrawBorder = False
        Me.CalendarCell18.Location = New System.Drawing.Point(266, 0)
        Me.CalendarCell18.Name = "CalendarCell18"
        Me.CalendarCell18.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell18.TabIndex = 37
        '
        'CalendarCell17
        '
        Me.CalendarCell17.BackColor = System.Drawing.Color.White
        Me.CalendarCell17.CellDate = New Date(CType(0, Long))
        Me.CalendarCell17.Color = System.Drawing.Color.White
        Me.CalendarCell17.Contact = String.Empty
        Me.CalendarCell17.ContactName = Nothing
        Me.CalendarCell17.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell17.DrawBorder = False
        Me.CalendarCell17.Location = New System.Drawing.Point(256, 0)
        Me.CalendarCell17.Name = "CalendarCell17"
        Me.CalendarCell17.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell17.TabIndex = 36
        '
        'CalendarCell16
        '
        Me.CalendarCell16.BackColor = System.Drawing.Color.White
        Me.CalendarCell16.CellDate = New Date(CType(0, Long))
        Me.CalendarCell16.Color = System.Drawing.Color.White
        Me.CalendarCell16.Contact = String.Empty
        Me.CalendarCell16.ContactName = Nothing
        Me.CalendarCell16.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell16.DrawBorder = False
        Me.CalendarCell16.Location = New System.Drawing.Point(246, 0)
        Me.CalendarCell16.Name = "CalendarCell16"
        Me.CalendarCell16.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell16.TabIndex = 35
        '
        'CalendarCell15
        '
        Me.CalendarCell15.BackColor = System.Drawing.Color.White
        Me.CalendarCell15.CellDate = New Date(CType(0, Long))
        Me.CalendarCell15.Color = System.Drawing.Color.White
        Me.CalendarCell15.Contact = String.Empty
        Me.CalendarCell15.ContactName = Nothing
        Me.CalendarCell15.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell15.DrawBorder = False
        Me.CalendarCell15.Location = New System.Drawing.Point(236, 0)
        Me.CalendarCell15.Name = "CalendarCell15"
        Me.CalendarCell15.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell15.TabIndex = 34
        '
        'CalendarCell14
        '
        Me.CalendarCell14.BackColor = System.Drawing.Color.White
        Me.CalendarCell14.CellDate = New Date(CType(0, Long))
        Me.CalendarCell14.Color = System.Drawing.Color.White
        Me.CalendarCell14.Contact = String.Empty
        Me.CalendarCell14.ContactName = Nothing
        Me.CalendarCell14.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell14.DrawBorder = False
        Me.CalendarCell14.Location = New System.Drawing.Point(226, 0)
        Me.CalendarCell14.Name = "CalendarCell14"
        Me.CalendarCell14.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell14.TabIndex = 33
        '
        'CalendarCell13
        '
        Me.CalendarCell13.BackColor = System.Drawing.Color.White
        Me.CalendarCell13.CellDate = New Date(CType(0, Long))
        Me.CalendarCell13.Color = System.Drawing.Color.White
        Me.CalendarCell13.Contact = String.Empty
        Me.CalendarCell13.ContactName = Nothing
        Me.CalendarCell13.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell13.DrawBorder = False
        Me.CalendarCell13.Location = New System.Drawing.Point(216, 0)
        Me.CalendarCell13.Name = "CalendarCell13"
        Me.CalendarCell13.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell13.TabIndex = 32
        '
        'CalendarCell12
        '
        Me.CalendarCell12.BackColor = System.Drawing.Color.White
        Me.CalendarCell12.CellDate = New Date(CType(0, Long))
        Me.CalendarCell12.Color = System.Drawing.Color.White
        Me.CalendarCell12.Contact = String.Empty
        Me.CalendarCell12.ContactName = Nothing
        Me.CalendarCell12.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell12.DrawBorder = True
        Me.CalendarCell12.Location = New System.Drawing.Point(206, 0)
        Me.CalendarCell12.Name = "CalendarCell12"
        Me.CalendarCell12.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell12.TabIndex = 31
        '
        'CalendarCell11
        '
        Me.CalendarCell11.BackColor = System.Drawing.Color.White
        Me.CalendarCell11.CellDate = New Date(CType(0, Long))
        Me.CalendarCell11.Color = System.Drawing.Color.White
        Me.CalendarCell11.Contact = String.Empty
        Me.CalendarCell11.ContactName = Nothing
        Me.CalendarCell11.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell11.DrawBorder = False
        Me.CalendarCell11.Location = New System.Drawing.Point(196, 0)
        Me.CalendarCell11.Name = "CalendarCell11"
        Me.CalendarCell11.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell11.TabIndex = 30
        '
        'CalendarCell10
        '
        Me.CalendarCell10.BackColor = System.Drawing.Color.White
        Me.CalendarCell10.CellDate = New Date(CType(0, Long))
        Me.CalendarCell10.Color = System.Drawing.Color.White
        Me.CalendarCell10.Contact = String.Empty
        Me.CalendarCell10.ContactName = Nothing
        Me.CalendarCell10.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell10.DrawBorder = False
        Me.CalendarCell10.Location = New System.Drawing.Point(186, 0)
        Me.CalendarCell10.Name = "CalendarCell10"
        Me.CalendarCell10.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell10.TabIndex = 29
        '
        'CalendarCell9
        '
        Me.CalendarCell9.BackColor = System.Drawing.Color.White
        Me.CalendarCell9.CellDate = New Date(CType(0, Long))
        Me.CalendarCell9.Color = System.Drawing.Color.White
        Me.CalendarCell9.Contact = String.Empty
        Me.CalendarCell9.ContactName = Nothing
        Me.CalendarCell9.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell9.DrawBorder = False
        Me.CalendarCell9.Location = New System.Drawing.Point(176, 0)
        Me.CalendarCell9.Name = "CalendarCell9"
        Me.CalendarCell9.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell9.TabIndex = 28
        '
        'CalendarCell8
        '
        Me.CalendarCell8.BackColor = System.Drawing.Color.White
        Me.CalendarCell8.CellDate = New Date(CType(0, Long))
        Me.CalendarCell8.Color = System.Drawing.Color.White
        Me.CalendarCell8.Contact = String.Empty
        Me.CalendarCell8.ContactName = Nothing
        Me.CalendarCell8.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell8.DrawBorder = False
        Me.CalendarCell8.Location = New System.Drawing.Point(166, 0)
        Me.CalendarCell8.Name = "CalendarCell8"
        Me.CalendarCell8.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell8.TabIndex = 27
        '
        'CalendarCell7
        '
        Me.CalendarCell7.BackColor = System.Drawing.Color.White
        Me.CalendarCell7.CellDate = New Date(CType(0, Long))
        Me.CalendarCell7.Color = System.Drawing.Color.White
        Me.CalendarCell7.Contact = String.Empty
        Me.CalendarCell7.ContactName = Nothing
        Me.CalendarCell7.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell7.DrawBorder = False
        Me.CalendarCell7.Location = New System.Drawing.Point(156, 0)
        Me.CalendarCell7.Name = "CalendarCell7"
        Me.CalendarCell7.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell7.TabIndex = 26
        '
        'CalendarCell6
        '
        Me.CalendarCell6.BackColor = System.Drawing.Color.White
        Me.CalendarCell6.CellDate = New Date(CType(0, Long))
        Me.CalendarCell6.Color = System.Drawing.Color.White
        Me.CalendarCell6.Contact = String.Empty
        Me.CalendarCell6.ContactName = Nothing
        Me.CalendarCell6.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell6.DrawBorder = False
        Me.CalendarCell6.Location = New System.Drawing.Point(146, 0)
        Me.CalendarCell6.Name = "CalendarCell6"
        Me.CalendarCell6.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell6.TabIndex = 25
        '
        'CalendarCell5
        '
        Me.CalendarCell5.BackColor = System.Drawing.Color.White
        Me.CalendarCell5.CellDate = New Date(CType(0, Long))
        Me.CalendarCell5.Color = System.Drawing.Color.White
        Me.CalendarCell5.Contact = String.Empty
        Me.CalendarCell5.ContactName = Nothing
        Me.CalendarCell5.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell5.DrawBorder = False
        Me.CalendarCell5.Location = New System.Drawing.Point(136, 0)
        Me.CalendarCell5.Name = "CalendarCell5"
        Me.CalendarCell5.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell5.TabIndex = 24
        '
        'CalendarCell4
        '
        Me.CalendarCell4.BackColor = System.Drawing.Color.White
        Me.CalendarCell4.CellDate = New Date(CType(0, Long))
        Me.CalendarCell4.Color = System.Drawing.Color.White
        Me.CalendarCell4.Contact = String.Empty
        Me.CalendarCell4.ContactName = Nothing
        Me.CalendarCell4.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell4.DrawBorder = False
        Me.CalendarCell4.Location = New System.Drawing.Point(126, 0)
        Me.CalendarCell4.Name = "CalendarCell4"
        Me.CalendarCell4.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell4.TabIndex = 23
        '
        'CalendarCell3
        '
        Me.CalendarCell3.BackColor = System.Drawing.Color.White
        Me.CalendarCell3.CellDate = New Date(CType(0, Long))
        Me.CalendarCell3.Color = System.Drawing.Color.White
        Me.CalendarCell3.Contact = String.Empty
        Me.CalendarCell3.ContactName = Nothing
        Me.CalendarCell3.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell3.DrawBorder = False
        Me.CalendarCell3.Location = New System.Drawing.Point(116, 0)
        Me.CalendarCell3.Name = "CalendarCell3"
        Me.CalendarCell3.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell3.TabIndex = 22
        '
        'CalendarCell2
        '
        Me.CalendarCell2.BackColor = System.Drawing.Color.White
        Me.CalendarCell2.CellDate = New Date(CType(0, Long))
        Me.CalendarCell2.Color = System.Drawing.Color.White
        Me.CalendarCell2.Contact = String.Empty
        Me.CalendarCell2.ContactName = Nothing
        Me.CalendarCell2.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell2.DrawBorder = False
        Me.CalendarCell2.Location = New System.Drawing.Point(106, 0)
        Me.CalendarCell2.Name = "CalendarCell2"
        Me.CalendarCell2.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell2.TabIndex = 21
        '
        'CalendarCell1
        '
        Me.CalendarCell1.BackColor = System.Drawing.Color.White
        Me.CalendarCell1.CellDate = New Date(CType(0, Long))
        Me.CalendarCell1.Color = System.Drawing.Color.White
        Me.CalendarCell1.Contact = String.Empty
        Me.CalendarCell1.ContactName = Nothing
        Me.CalendarCell1.ContactType = CalendarCell.ContactTypeEnum.None
        Me.CalendarCell1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalendarCell1.DrawBorder = False
        Me.CalendarCell1.Location = New System.Drawing.Point(96, 0)
        Me.CalendarCell1.Name = "CalendarCell1"
        Me.CalendarCell1.Size = New System.Drawing.Size(11, 20)
        Me.CalendarCell1.TabIndex = 20
        '
        'MidHourCalendarRecord
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.CalendarCell48)
        Me.Controls.Add(Me.CalendarCell47)
        Me.Controls.Add(Me.CalendarCell46)
        Me.Controls.Add(Me.CalendarCell45)
        Me.Controls.Add(Me.CalendarCell44)
        Me.Controls.Add(Me.CalendarCell43)
        Me.Controls.Add(Me.CalendarCell42)
        Me.Controls.Add(Me.CalendarCell41)
        Me.Controls.Add(Me.CalendarCell40)
        Me.Controls.Add(Me.CalendarCell39)
        Me.Controls.Add(Me.CalendarCell38)
        Me.Controls.Add(Me.CalendarCell37)
        Me.Controls.Add(Me.CalendarCell36)
        Me.Controls.Add(Me.CalendarCell35)
        Me.Controls.Add(Me.CalendarCell34)
        Me.Controls.Add(Me.CalendarCell33)
        Me.Controls.Add(Me.CalendarCell32)
        Me.Controls.Add(Me.CalendarCell31)
        Me.Controls.Add(Me.CalendarCell30)
        Me.Controls.Add(Me.CalendarCell29)
        Me.Controls.Add(Me.CalendarCell28)
        Me.Controls.Add(Me.CalendarCell27)
        Me.Controls.Add(Me.CalendarCell26)
        Me.Controls.Add(Me.CalendarCell25)
        Me.Controls.Add(Me.CalendarCell24)
        Me.Controls.Add(Me.CalendarCell23)
        Me.Controls.Add(Me.CalendarCell22)
        Me.Controls.Add(Me.CalendarCell21)
        Me.Controls.Add(Me.CalendarCell20)
        Me.Controls.Add(Me.CalendarCell19)
        Me.Controls.Add(Me.CalendarCell18)
        Me.Controls.Add(Me.CalendarCell17)
        Me.Controls.Add(Me.CalendarCell16)
        Me.Controls.Add(Me.CalendarCell15)
        Me.Controls.Add(Me.CalendarCell14)
        Me.Controls.Add(Me.CalendarCell13)
        Me.Controls.Add(Me.CalendarCell12)
        Me.Controls.Add(Me.CalendarCell11)
        Me.Controls.Add(Me.CalendarCell10)
        Me.Controls.Add(Me.CalendarCell9)
        Me.Controls.Add(Me.CalendarCell8)
        Me.Controls.Add(Me.CalendarCell7)
        Me.Controls.Add(Me.CalendarCell6)
        Me.Controls.Add(Me.CalendarCell5)
        Me.Controls.Add(Me.CalendarCell4)
        Me.Controls.Add(Me.CalendarCell3)
        Me.Controls.Add(Me.CalendarCell2)
        Me.Controls.Add(Me.CalendarCell1)
        Me.Controls.Add(Me.DateText)
        Me.Name = "MidHourCalendarRecord"
        Me.Size = New System.Drawing.Size(579, 20)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DateText As System.Windows.Forms.TextBox
    Friend WithEvents CalendarCell1 As CalendarCell
    Friend WithEvents CalendarCell2 As CalendarCell
    Friend WithEvents CalendarCell3 As CalendarCell
    Friend WithEvents CalendarCell4 As CalendarCell
    Friend WithEvents CalendarCell5 As CalendarCell
    Friend WithEvents CalendarCell6 As CalendarCell
    Friend WithEvents CalendarCell7 As CalendarCell
    Friend WithEvents CalendarCell8 As CalendarCell
    Friend WithEvents CalendarCell9 As CalendarCell
    Friend WithEvents CalendarCell10 As CalendarCell
    Friend WithEvents CalendarCell11 As CalendarCell
    Friend WithEvents CalendarCell12 As CalendarCell
    Friend WithEvents CalendarCell13 As CalendarCell
    Friend WithEvents CalendarCell14 As CalendarCell
    Friend WithEvents CalendarCell15 As CalendarCell
    Friend WithEvents CalendarCell16 As CalendarCell
    Friend WithEvents CalendarCell17 As CalendarCell
    Friend WithEvents CalendarCell18 As CalendarCell
    Friend WithEvents CalendarCell19 As CalendarCell
    Friend WithEvents CalendarCell20 As CalendarCell
    Friend WithEvents CalendarCell21 As CalendarCell
    Friend WithEvents CalendarCell22 As CalendarCell
    Friend WithEvents CalendarCell23 As CalendarCell
    Friend WithEvents CalendarCell24 As CalendarCell
    Friend WithEvents CalendarCell25 As CalendarCell
    Friend WithEvents CalendarCell26 As CalendarCell
    Friend WithEvents CalendarCell27 As CalendarCell
    Friend WithEvents CalendarCell28 As CalendarCell
    Friend WithEvents CalendarCell29 As CalendarCell
    Friend WithEvents CalendarCell30 As CalendarCell
    Friend WithEvents CalendarCell31 As CalendarCell
    Friend WithEvents CalendarCell32 As CalendarCell
    Friend WithEvents CalendarCell33 As CalendarCell
    Friend WithEvents CalendarCell34 As CalendarCell
    Friend WithEvents CalendarCell35 As CalendarCell
    Friend WithEvents CalendarCell36 As CalendarCell
    Friend WithEvents CalendarCell37 As CalendarCell
    Friend WithEvents CalendarCell38 As CalendarCell
    Friend WithEvents CalendarCell39 As CalendarCell
    Friend WithEvents CalendarCell40 As CalendarCell
    Friend WithEvents CalendarCell41 As CalendarCell
    Friend WithEvents CalendarCell42 As CalendarCell
    Friend WithEvents CalendarCell43 As CalendarCell
    Friend WithEvents CalendarCell44 As CalendarCell
    Friend WithEvents CalendarCell45 As CalendarCell
    Friend WithEvents CalendarCell46 As CalendarCell
    Friend WithEvents CalendarCell47 As CalendarCell
    Friend WithEvents CalendarCell48 As CalendarCell
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

End Class
