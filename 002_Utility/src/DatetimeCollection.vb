' Keeps Date values in an unsorted ArrayList and finds the earliest or latest with one linear
' scan. AddDatetime appends; FindMinimum and FindMaximum read the whole list. Datetimes hands out
' that same list as ICollection, so later additions show through it.
Imports System.Object
Imports System.Collections
Imports System.Collections.ArrayList

<System.Runtime.InteropServices.ComVisible(False)> Public Class DatetimeCollection

    Private cv As New ArrayList

#Region "Public Methods"

    ''' <summary>
    ''' ByRef changes nothing about what is stored: the Date is boxed into the list as a copy.
    ''' </summary>
    Public Sub AddDatetime(ByRef dtmDatetime As Date)

        cv.Add(dtmDatetime)

    End Sub

    Public Function FindMinimum() As Date

        Dim dtmFind As Date
        ' An empty list has no earliest value, so the method throws rather than return a default
        ' Date.
        If Me.cv.Count = 0 Then Throw New ApplicationException("Collection must contain at least 1 item")


        ' The first item seeds the result; the enumerator then visits it again, which cannot
        ' change the outcome.
        dtmFind = CDate(Me.cv(0))

        Dim enumerator As IEnumerator
        enumerator = Me.cv.GetEnumerator

        Dim dtmCurr As Date

        Do While enumerator.MoveNext
            dtmCurr = CDate(enumerator.Current)
            If dtmFind > dtmCurr Then
                dtmFind = dtmCurr
            End If

        Loop

        Return dtmFind

    End Function

    Public Function FindMaximum() As Date

        Dim dtmFind As Date
        If Me.cv.Count = 0 Then Throw New ApplicationException("Collection must contain at least 1 item")


        dtmFind = CDate(Me.cv(0))

        Dim enumerator As IEnumerator
        enumerator = Me.cv.GetEnumerator

        Dim dtmCurr As Date

        Do While enumerator.MoveNext
            dtmCurr = CDate(enumerator.Current)
            If dtmFind < dtmCurr Then
                dtmFind = dtmCurr
            End If

        Loop

        Return dtmFind


    End Function

#End Region

#Region "Public Properties"

    Public ReadOnly Property Datetimes() As ICollection
        Get

            Dim ic As ICollection = Me.cv

            Return ic

        End Get

    End Property

#End Region


End Class
