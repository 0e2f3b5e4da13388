''' <summary>
''' One half-hour cell of a MidHourCalendarRecord. It paints its Color and, by its SelectPosition,
''' the selection border. Clicks and keys reach the row through the control's own events.
''' </summary>
Public Class CalendarCell
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Holds the values of SchedulerLib.Calendar.ContactTypeEnum; None is 0 there too.
    ''' </summary>
    Public Enum ContactTypeEnum
        None = 0
    End Enum

    Public Enum SelectPosition
        None
        First
        Middle
        Last
    End Enum

    Private _Color As Color = Color.White
    Private _Position As SelectPosition

    Public Property CellDate() As Date
    Public Property Contact() As String
    Public Property ContactName() As String
    Public Property ContactType() As ContactTypeEnum
    Public Property DrawBorder() As Boolean

    Public Property Color() As Color
        Get
            Return _Color
        End Get
        Set(ByVal value As Color)
            _Color = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The row's RecordDate plus half an hour for each cell before this one, so CalendarCell1 is
    ''' 00:00 and CalendarCell48 is 23:30.
    ''' </summary>
    Public ReadOnly Property RecordDate() As Date
        Get
            Return CType(Me.Parent, MidHourCalendarRecord).RecordDate.AddMinutes(30 * (CInt(Mid(Me.Name, 13)) - 1))
        End Get
    End Property

    Public Sub SelectCell(ByVal enmPosition As SelectPosition)
        _Position = enmPosition
        Me.Invalidate()
    End Sub

    ' A click gives the cell the focus, so that its KeyDown (copy, paste, delete) reaches the row.
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        Me.Focus()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' The next cell covers this one's last column and the row shows only its client height, so
        ' the lines are drawn inside the part that stays visible.
        Dim w As Integer = Me.Width - 2
        Dim h As Integer = Math.Min(Me.Height, Me.Parent.ClientSize.Height - Me.Top) - 1
        e.Graphics.Clear(_Color)
        If DrawBorder Then e.Graphics.DrawRectangle(Pens.Gray, 0, 0, w, h)
        ' A selected interval is framed: top and bottom on every cell, the left side on its first
        ' cell and the right side on its last.
        If _Position <> SelectPosition.None Then
            e.Graphics.DrawLine(Pens.Black, 0, 0, w, 0)
            e.Graphics.DrawLine(Pens.Black, 0, h, w, h)
            If _Position = SelectPosition.First Then e.Graphics.DrawLine(Pens.Black, 0, 0, 0, h)
            If _Position = SelectPosition.Last Then e.Graphics.DrawLine(Pens.Black, w, 0, w, h)
        End If
    End Sub

End Class
