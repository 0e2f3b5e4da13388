Imports System.Reflection
Imports CalendarControls
Imports SchedulerLib
Imports Xunit

Public Class CalendarTests

    ' SelectionCalendar drops its calendar onto the first parent whose type derives from Form.
    Private Class HostForm
        Inherits Form
    End Class

    Private Shared Sub SetField(ByVal obj As Object, ByVal strName As String, ByVal value As Object)
        obj.GetType().GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(obj, value)
    End Sub

    Private Shared Function CellPixel(ByVal objCalendar As MidHourCalendar, ByVal intRow As Integer, ByVal intCell As Integer) As Color
        Dim objRecord As Control = objCalendar.Controls.Find("MidHourCalendarRecord" & intRow, True)(0)
        Dim objCell As Control = objRecord.Controls.Find("CalendarCell" & intCell, True)(0)
        Using objBitmap As New Bitmap(objCell.Width, objCell.Height)
            objCell.DrawToBitmap(objBitmap, New Rectangle(0, 0, objCell.Width, objCell.Height))
            Return Color.FromArgb(objBitmap.GetPixel(5, 10).ToArgb())
        End Using
    End Function

    <Fact>
    Public Sub ShortDate_StepsOverMonthEnds()
        Dim dtmNext As ShortDate = New ShortDate(31, 1).AddDays(1)
        Assert.Equal({1, 2}, {dtmNext.Day, dtmNext.Month})
        dtmNext = New ShortDate(28, 2).AddDays(1)
        Assert.Equal({29, 2}, {dtmNext.Day, dtmNext.Month})
        dtmNext = New ShortDate(29, 2).AddDays(1)
        Assert.Equal({1, 3}, {dtmNext.Day, dtmNext.Month})
        dtmNext = New ShortDate(1, 5).AddDays(-1)
        Assert.Equal({30, 4}, {dtmNext.Day, dtmNext.Month})
    End Sub

    ' Calendar and People fill their lists only from the database, so the lists are set here.
    <Fact>
    Public Sub MidHourCalendar_PaintsIntervalsInContactColours()
        Dim objPeople As New People()
        Dim objPerson As New People.Person With {.Name = "Anna", .ID = 1, .Color = Color.FromArgb(255, 51, 102, 153)}
        Dim objGroup As New People.Group With {.Name = "Team", .ID = 2, .Color = Color.Orange}
        SetField(objPeople, "_Persone", New SortedList(Of String, People.Person) From {{"Anna", objPerson}})
        SetField(objPeople, "_Gruppi", New SortedList(Of String, People.Group) From {{"Team", objGroup}})
        Dim objCalendar As New Calendar()
        Dim colIntervals As New Collection()
        colIntervals.Add(New Calendar.Interval With {.ID = 1, .ContactId = "1", .ContactType = Calendar.ContactTypeEnum.Person,
                         .StartDate = New Date(Now.Year, 3, 5, 8, 0, 0), .StopDate = New Date(Now.Year, 3, 5, 10, 0, 0)}, "1")
        colIntervals.Add(New Calendar.Interval With {.ID = 2, .ContactId = "2", .ContactType = Calendar.ContactTypeEnum.Group,
                         .StartDate = New Date(Now.Year, 3, 6, 14, 30, 0), .StopDate = New Date(Now.Year, 3, 6, 16, 0, 0)}, "2")
        colIntervals.Add(New Calendar.Interval With {.ID = 3, .ContactId = "1", .ContactType = Calendar.ContactTypeEnum.Person,
                         .StartDate = New Date(Now.Year, 3, 14, 20, 0, 0), .StopDate = New Date(Now.Year, 4, 14, 6, 0, 0)}, "3")
        SetField(objCalendar, "m_Intervals", colIntervals)

        Using objForm As New HostForm(), objDay As New MidHourCalendar()
            objForm.Controls.Add(objDay)
            objForm.Show()
            objDay.Initialize(objCalendar, objPeople, #3/5/2000#)
            ' Row 10 is 5 March; cell n starts at (n - 1) half hours.
            Assert.Equal(objPerson.Color, CellPixel(objDay, 10, 17))
            Assert.Equal(objPerson.Color, CellPixel(objDay, 10, 20))
            Assert.Equal(Color.White.ToArgb(), CellPixel(objDay, 10, 21).ToArgb())
            Assert.Equal(Color.Orange.ToArgb(), CellPixel(objDay, 11, 30).ToArgb())
            Assert.Equal(Color.White.ToArgb(), CellPixel(objDay, 11, 33).ToArgb())
            ' A shift of a month, from 14 March 20:00 to 14 April: from cell 41 of row 19 on.
            Assert.Equal(Color.White.ToArgb(), CellPixel(objDay, 19, 40).ToArgb())
            Assert.Equal(objPerson.Color, CellPixel(objDay, 19, 41))
            Assert.Equal(objPerson.Color, CellPixel(objDay, 20, 1))

            ' The wheel turned up near the scroll bar's minimum (day 10) moves the view to it.
            objDay.Initialize(objCalendar, objPeople, #1/12/2000#)
            objDay.SetScrollBarValue(objDay, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
            Assert.Equal(10, CType(objDay.Controls.Find("VScrollBar1", True)(0), VScrollBar).Value)
        End Using
    End Sub

    <Fact>
    Public Sub SelectionCalendar_RaisesValueChangedWhenADayIsPicked()
        Using objForm As New HostForm(), objSelection As New SelectionCalendar()
            objSelection.SelectedDate = New ShortDate(5, 3)
            objForm.Controls.Add(objSelection)
            objForm.Show()
            Dim intRaised As Integer = 0
            AddHandler objSelection.ValueChanged, Sub(sender, e) intRaised += 1
            DirectCast(objSelection.Controls.Find("btnExpand", True)(0), Button).PerformClick()
            Dim objMonth As MyCalendar = objForm.Controls.OfType(Of MyCalendar)().Single()
            Assert.True(objMonth.Visible)
            objMonth.SetDate(#3/6/2000#)
            Assert.Equal(1, intRaised)
            Assert.Equal({6, 3}, {objSelection.SelectedDate.Day, objSelection.SelectedDate.Month})
        End Using
    End Sub
End Class
