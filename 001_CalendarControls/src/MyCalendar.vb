''' <summary>
''' The month calendar that SelectionCalendar drops down under its text box. The calendar has no
''' year, so it shows year 2000, a leap year, where every day and month exists.
''' </summary>
Public Class MyCalendar
    Inherits System.Windows.Forms.MonthCalendar

    Private m_blnSetting As Boolean

    ''' <summary>
    ''' Raised when the user picks another day, not when SelectedDate is set.
    ''' </summary>
    Public Event SelectedDayChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        Me.MaxSelectionCount = 1
    End Sub

    Public Property SelectedDate() As ShortDate
        Get
            Return New ShortDate(Me.SelectionStart)
        End Get
        Set(ByVal value As ShortDate)
            m_blnSetting = True
            Me.SetDate(New Date(2000, value.Month, value.Day))
            m_blnSetting = False
        End Set
    End Property

    Protected Overrides Sub OnDateChanged(ByVal drevent As DateRangeEventArgs)
        MyBase.OnDateChanged(drevent)
        If Not m_blnSetting Then RaiseEvent SelectedDayChanged(Me, drevent)
    End Sub

End Class
