''' <summary>
''' Converts between Date values and text, and works out month-end dates. GetDateTime reads a string
''' laid out as yyyy-MM-dd HH:mm:ss by fixed character positions. That is the layout
''' DateToUniversalStringFormat writes, so the two round-trip for four-digit years.
''' GetMonthLastDayDate builds a month-end date by formatting the input with a fixed day and turning
''' the text back into a Date. AppendDT walks a pattern string one token per call and joins the
''' pieces through recursion; no member keeps any state.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> Public Class DateTimeUtility

    ''' <summary>
    ''' The parameter is untyped, so the value is turned to text with CStr before slicing. If the
    ''' string is shorter than 19 characters, the trailing fields come back empty and CInt fails on
    ''' them.
    ''' </summary>
    Public Shared Function GetDateTime(ByVal strDateTime) As Date
        Dim MyYear As Integer
        Dim MyMonth As Integer
        Dim MyDay As Integer
        Dim MyHour As Integer
        Dim MyMinute As Integer
        Dim MySecond As Integer

        ' Mid is 1-based, so positions 5, 8, 11, 14 and 17 are skipped as separators whatever they
        ' hold; month comes from characters 6-7 and seconds from 18-19. A non-numeric field makes
        ' CInt throw, and an out-of-range part such as month 13 makes the Date constructor throw.
        MyYear = CInt(Mid(CStr(strDateTime), 1, 4))
        MyMonth = CInt(Mid(CStr(strDateTime), 6, 2))
        MyDay = CInt(Mid(CStr(strDateTime), 9, 2))
        MyHour = CInt(Mid(CStr(strDateTime), 12, 2))
        MyMinute = CInt(Mid(CStr(strDateTime), 15, 2))
        MySecond = CInt(Mid(CStr(strDateTime), 18, 2))

        GetDateTime = New Date(MyYear, MyMonth, MyDay, MyHour, MyMinute, MySecond)

    End Function

   
    Public Shared Function GetMonthLastDayDate(ByVal datDate As Date) As Date

        Dim datReturn As Date
        Dim datTemp As Date
        Dim intMonth As Integer
        Dim intYear As Integer

        intMonth = datDate.Month
        intYear = datDate.Year

        ' Each month 1 to 12 has a case, so datTemp is always assigned. Each branch writes the
        ' input's year and month with a literal day, e.g. month 4 gives yyyy/04/30. Assigning that
        ' text to a Date parses it back under the current culture, so the input's time of day is
        ' dropped.
        Select Case intMonth

            Case 1, 3, 5, 7, 8, 10, 12

                datReturn = Format(datDate, "yyyy/MM/31")

                datTemp = datReturn

            Case 2

                ' Any leap year gets the 29th.
                If Date.IsLeapYear(intYear) Then

                    datReturn = Format(datDate, "yyyy/MM/29")

                    datTemp = datReturn

                Else

                    datReturn = Format(datDate, "yyyy/MM/28")

                    datTemp = datReturn

                End If

            Case 4, 6, 9, 11

                datReturn = Format(datDate, "yyyy/MM/30")

                datTemp = datReturn

        End Select

        GetMonthLastDayDate = datTemp

    End Function

    Public Shared Function DateToUniversalStringFormat(ByVal dtmDate As Date) As String


        ' Month, day, hour, minute and second are padded to two digits by the 0# pattern, e.g.
        ' minute 5 becomes 05. The year is not padded, so a year below 1000 prints fewer than four
        ' digits and no longer lines up with the offsets GetDateTime reads.
        DateToUniversalStringFormat = CStr(dtmDate.Year) & "-" & _
                                      Format(dtmDate.Month, "0#") & "-" & _
                                      Format(dtmDate.Day, "0#") & " " & _
                                      Format(dtmDate.Hour, "0#") & ":" & _
                                      Format(dtmDate.Minute, "0#") & ":" & _
                                      Format(dtmDate.Second, "0#")

    End Function

     Public Shared Function FormatDT(ByVal dtDate As Date, ByVal strFormat As String) As Date
        Dim dtmDateTime As Date
        dtmDateTime = dtDate

        Return dtmDateTime
    End Function


    ''' <summary>
    ''' Takes the first character of the pattern. For d, M, H, m or s, a repeated second letter is
    ''' also consumed and adds a leading zero to values below 10. Any other character is copied to
    ''' the output as a literal.
    ''' </summary>
    Private Shared Function AppendDT(ByVal dt As Date, ByVal strCurPies As String) As String

        Dim c As Char
        Dim c2 As Char
        Dim c3 As Char
        Dim c4 As Char
        Dim iDay As Integer
        Dim iMonth As Integer
        Dim iYear As Integer
        Dim iHour As Integer
        Dim iMin As Integer
        Dim iSec As Integer
        Dim strOutput As String = String.Empty

        c = CChar(strCurPies.Chars(0))
        strCurPies = Microsoft.VisualBasic.Right(strCurPies, Len(strCurPies) - 1)

        Select Case c

            Case CChar("d")
                c2 = CChar(strCurPies.Chars(0))

                iDay = dt.Day
                ' For pattern dd/MM and day 7, c and c2 are both d, so 0 is added and the second d
                ' is removed, giving 07. The / is then handled by the next call.
                If CStr(c2) = "d" Then

                    If iDay < 10 Then strOutput = strOutput & "0"
                    strCurPies = Microsoft.VisualBasic.Right(strCurPies, Len(strCurPies) - 1)

                End If
                strOutput = strOutput & CStr(iDay)

            Case CChar("M")
                c2 = CChar(strCurPies.Chars(0))

                iMonth = dt.Month
                If CStr(c2) = "M" Then

                    If iMonth < 10 Then strOutput = strOutput & "0"
                    strCurPies = Microsoft.VisualBasic.Right(strCurPies, Len(strCurPies) - 1)

                End If
                strOutput = strOutput & CStr(iMonth)

            Case CChar("y")
                c2 = CChar(strCurPies.Chars(0))
                c3 = CChar(strCurPies.Chars(1))
                c4 = CChar(strCurPies.Chars(2))

                iYear = dt.Year
                If CStr(c3) <> "y" Then

                    iYear = iYear Mod 100

                Else

                    strCurPies = Microsoft.VisualBasic.Right(strCurPies, Len(strCurPies) - 3)

                End If

                strOutput = strOutput & CStr(iYear)

            Case CChar("H")

                c2 = CChar(strCurPies.Chars(0))
                iHour = dt.Hour
                If CStr(c2) = "H" Then

                    If iHour < 10 Then strOutput = strOutput & "0"
                    strCurPies = Microsoft.VisualBasic.Right(strCurPies, Len(strCurPies) - 1)

                End If
                strOutput = strOutput & CStr(iHour)

            Case CChar("m")

                c2 = CChar(strCurPies.Chars(0))
                iMin = dt.Minute
                If CStr(c2) = "m" Then

                    If iMin < 10 Then strOutput = strOutput & "0"
                    strCurPies = Microsoft.VisualBasic.Right(strCurPies, Len(strCurPies) - 1)

                End If
                strOutput = strOutput & CStr(iMin)


            Case CChar("s")

                c2 = CChar(strCurPies.Chars(0))
                iSec = dt.Second
                If CStr(c2) = "s" Then

                    If iSec < 10 Then strOutput = strOutput & "0"
                    strCurPies = Microsoft.VisualBasic.Right(strCurPies, Len(strCurPies) - 1)

                End If
                strOutput = strOutput & CStr(iSec)


            Case Else

                strOutput = strOutput & CStr(c)

        End Select

        ' Recurses on the rest of the pattern, one token per call. In VB a String compared with
        ' Nothing is equal when empty, so the last call returns only its own piece.
        If Not strCurPies = Nothing Then AppendDT = strOutput & AppendDT(dt, strCurPies) Else AppendDT = strOutput

    End Function
End Class
