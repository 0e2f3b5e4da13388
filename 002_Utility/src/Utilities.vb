' Gathers small helpers for text cleanup, date formatting, IPv4 packing and table export, and
' declares the COM-facing enums, interfaces and delegate of a service model. The module functions
' share no state and can be called in any order. PulisciStringa and ConvertIPToAddress catch
' errors, pass them to WriteToLogFile and return a fallback value. FormatDT and DataTable2CSV let
' exceptions reach the caller. The declarations carry fixed GUIDs and DispIds so that late-bound
' COM clients can reach services, their status values and their status-change events.
Option Explicit On
Option Strict On

Imports System.IO
Imports System.Threading
Imports System.Data
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Text
Imports System.ComponentModel
Imports System.Runtime.InteropServices

'********************************************************************************************************************************************
'
' DESCRIPTION... : Codice con utility varie
'
'********************************************************************************************************************************************
Public Module Utilities
    ''' <summary>
    ''' Copies characters from the front of the input until the first NUL (code 0) or the end, then
    ''' trims surrounding spaces, e.g. "ab " followed by a NUL and "xyz" gives "ab". Null or empty
    ''' input gives String.Empty. Any exception is logged and also yields String.Empty.
    ''' </summary>
    Public Function PulisciStringa(strText As String) As String
        Dim intCount As Integer
        Dim strText2 As String
        Dim strTextToShow As String = String.Empty

        strText2 = strText
        Try
            If (strText IsNot Nothing AndAlso strText.Length > 0) Then
                ' The counter only bounds the loop. Each pass takes the first character of
                ' strText2 and shortens strText2 by one.
                For intCount = 0 To Len(strText) - 1
                    If (AscW(Left(strText2, 1)) <> 0) Then
                        strTextToShow &= Left(strText2, 1)
                        strText2 = Right(strText2, Len(strText2) - 1)
                    Else
                        Exit For
                    End If
                Next
            End If
            PulisciStringa = Trim(strTextToShow)
        Catch oExc As Exception
            PulisciStringa = String.Empty
            WriteToLogFile(oExc)
        End Try
    End Function

    ''' <summary>
    ''' Renders the date by consuming one field or literal from the front of the pattern, then
    ''' recursing on what remains and appending that result.
    ''' </summary>
    Public Function FormatDT(dtDate As Date, strFormat As String) As String
        Dim strCharacter As Char
        Dim strChar1 As Char
        Dim strChar2 As Char
        Dim strChar3 As Char
        Dim strOutput As String
        Dim strNextFormat = String.Empty
        Dim intTemp As Integer
        Dim intHours As Integer
        Dim intMinutes As Integer
        Dim intMonth As Integer
        Dim intSeconds As Integer
        Dim intYear As Integer

        strOutput = String.Empty
        ' Requires a non-empty pattern, since Chars(0) throws on an empty string.
        strCharacter = strFormat.Chars(0)
        strNextFormat = Right(strFormat, Len(strFormat) - 1)
        Select Case strCharacter
            Case "d"c
                ' Each field letter reads the next character, so d, M, H, m and s must not be the
                ' last character of the pattern. A doubled letter zero-pads and consumes the
                ' second letter, while a single letter prints the bare number.
                strChar1 = strFormat.Chars(1)
                intTemp = dtDate.Day
                If (strChar1 = "d") Then
                    If (intTemp < 10) Then
                        strOutput &= "0"
                    End If
                    strNextFormat = Right(strNextFormat, Len(strNextFormat) - 1)
                End If
                strOutput &= intTemp
            Case "M"c
                strChar1 = strFormat.Chars(1)
                intMonth = dtDate.Month
                If (strChar1 = "M") Then
                    If (intMonth < 10) Then
                        strOutput &= "0"
                    End If
                    strNextFormat = Right(strNextFormat, Len(strNextFormat) - 1)
                End If
                strOutput &= intMonth
            Case "y"c
                ' A y must be followed by at least three characters, because Chars(1) to Chars(3)
                ' are all read.
                strChar1 = strFormat.Chars(1)
                strChar2 = strFormat.Chars(2)
                strChar3 = strFormat.Chars(3)
                intYear = dtDate.Year
                ' Only "yyyy" writes the full year and consumes all four letters, e.g. 2024;
                ' otherwise the year is taken Mod 100, and "yy" consumes both letters and
                ' zero-pads, e.g. 05.
                If (strChar2 <> "y") Then
                    intYear = intYear Mod 100
                    If (strChar1 = "y") Then
                        If (intYear < 10) Then
                            strOutput &= "0"
                        End If
                        strNextFormat = Right(strNextFormat, Len(strNextFormat) - 1)
                    End If
                Else
                    strNextFormat = Right(strNextFormat, Len(strNextFormat) - 3)
                End If
                strOutput &= intYear
            Case "H"c
                strChar1 = strFormat.Chars(1)
                intHours = dtDate.Hour
                If (strChar1 = "H") Then
                    If (intHours < 10) Then
                        strOutput &= "0"
                    End If
                    strNextFormat = Right(strNextFormat, Len(strNextFormat) - 1)
                End If
                strOutput &= intHours
            Case "m"c
                strChar1 = strFormat.Chars(1)
                intMinutes = dtDate.Minute
                If (strChar1 = "m") Then
                    If (intMinutes < 10) Then
                        strOutput &= "0"
                    End If
                    strNextFormat = Right(strNextFormat, Len(strNextFormat) - 1)
                End If
                strOutput &= intMinutes
            Case "s"c
                strChar1 = strFormat.Chars(1)
                intSeconds = dtDate.Second
                If (strChar1 = "s") Then
                    If (intSeconds < 10) Then
                        strOutput &= "0"
                    End If
                    strNextFormat = Right(strNextFormat, Len(strNextFormat) - 1)
                End If
                strOutput &= intSeconds
            ' Any other character, such as / or :, is copied as a literal.
            Case Else
                strOutput &= strCharacter
        End Select
        ' Visual Basic compares Nothing as an empty string, so recursion stops once the pattern is
        ' used up. Example: 5 March 14:07 with "dd/MM HH:mm" yields 05, /, 03, space, 14, :, 07,
        ' giving "05/03 14:07".
        If (strNextFormat <> Nothing) Then
            FormatDT = strOutput & FormatDT(dtDate, strNextFormat)
        Else
            FormatDT = strOutput
        End If
    End Function

    ''' <summary>
    ''' Packs a dotted four-part IPv4 string into a number by turning each octet into two hex
    ''' digits.
    ''' </summary>
    Public Function ConvertIPToAddress(strIPAddress As String) As Int64
        Dim intDivider As Integer
        Dim strHexIP As String
        Dim strCurrentString As String

        Try
            intDivider = InStr(strIPAddress, ".")
            strHexIP = Right("0" & Hex(CInt(Left(strIPAddress, intDivider - 1))), 2)
            strCurrentString = Mid(strIPAddress, intDivider + 1)
            intDivider = InStr(strCurrentString, ".")
            strHexIP = Right("0" & Hex(Left(strCurrentString, intDivider - 1)), 2) & strHexIP
            strCurrentString = Mid(strCurrentString, intDivider + 1)
            intDivider = InStr(strCurrentString, ".")
            strHexIP = Right("0" & Hex(Left(strCurrentString, intDivider - 1)), 2) & strHexIP
            strCurrentString = Mid(strCurrentString, intDivider + 1)
            strHexIP = Right("0" & Hex(strCurrentString), 2) & strHexIP
            Dim longValue As Int64 = Convert.ToInt64(strHexIP, 16)
            ConvertIPToAddress = longValue
        Catch oExc As Exception
            WriteToLogFile(oExc)
            ' The failure value 0x100000000 (4294967296) lies just above every 32-bit result, so
            ' callers can tell it apart from a parsed address.
            ConvertIPToAddress = Convert.ToInt64("100000000", 16)
        End Try
    End Function

    ''' <summary>
    ''' Writes a header line of column names, then one line per row, with values joined by sepChar.
    ''' </summary>
    Public Sub DataTable2CSV(table As DataTable, filename As String, sepChar As String)
        Dim writer As System.IO.StreamWriter = Nothing
        Try
            ' A StreamWriter opened from a path alone overwrites any existing file.
            writer = New System.IO.StreamWriter(filename)

            ' first write a line with the columns name
            Dim sep As String = String.Empty
            Dim builder As New System.Text.StringBuilder()
            For Each col As DataColumn In table.Columns
                builder.Append(sep).Append(col.ColumnName)
                ' The separator is assigned only after the first column. It therefore falls
                ' between values and never before the first or after the last.
                sep = sepChar
            Next
            writer.WriteLine(builder.ToString())

            ' then write all the rows
            For Each row As DataRow In table.Rows
                sep = String.Empty
                builder = New System.Text.StringBuilder()

                For Each col As DataColumn In table.Columns
                    builder.Append(sep).Append(row(col.ColumnName))
                    sep = sepChar
                Next
                ' Line breaks inside values are flattened so that each DataRow stays on one output
                ' line. CRLF becomes a space first, then any remaining lone CR becomes a dash.
                writer.WriteLine(builder.ToString().Replace(vbCrLf, " ").Replace(ControlChars.Cr, "-"c))
            Next
        Finally
            ' Close runs in Finally even when a write throws. With no Catch, the exception still
            ' reaches the caller.
            If writer IsNot Nothing Then
                writer.Close()
            End If
        End Try
    End Sub
End Module


<ComVisible(False)> _
Public Enum MutexStatus As Byte

    Owned = 1
End Enum

<ComVisible(False)> _
Public Enum RPCErrors As Integer

    ServerDied = &H80010007
End Enum

<Guid("CED9BB65-E699-4639-AA7C-7794D0BFDE2A"), ComVisible(True)> _
Public Enum ServiceConfiguratorOptions As Integer

    Modal = 0
    Modeless = 1
    TopMost = 2
End Enum

<ComVisible(True), Guid("0C6871DE-98FB-4475-AF16-BEDECD3164C8")> _
Public Enum ServiceStatus As Integer

    Enabled = 1
    Runnable = 2
    Starting = 4
    Started = 8
    Running = 16
    Paused = 32
End Enum

<ComVisible(False)> _
Public Interface IServiceCollection

    <DispId(1)> ReadOnly Property Count As Integer
    ReadOnly Property ItemByKey(strName As String) As Service
    <DispId(100)> Sub Add(objService As Service)
    <DispId(101)> Function Exists(objService As Service) As Boolean
End Interface

''' <summary>
''' The fixed GUID and DispIds (1 to 7 for properties, 100 to 103 for commands) keep late-bound COM
''' callers bound to the same members.
''' </summary>
<Guid("21F2DA1C-D896-4fb9-AABD-84FB06B67DD9"), ComVisible(True)> _
Public Interface IService

    <DispId(1)> ReadOnly Property Description As String
    <DispId(2)> Property Enabled As Boolean
    <DispId(3)> ReadOnly Property LastRun As Date
    <DispId(4)> ReadOnly Property Name As String
    <DispId(5)> ReadOnly Property Status As ServiceStatus
    <DispId(6)> Property Timeout As Integer
    <DispId(7)> Property WaitTime As Integer
    <DispId(100)> Sub StartService()
    <DispId(101)> Sub StopService()
    <DispId(102)> Sub PauseService()
    <DispId(103)> Sub ResumeService()
End Interface

''' <summary>
''' The signature matches every IServiceEvents method, so one handler type fits each status event.
''' </summary>
<ComVisible(False)> _
Public Delegate Sub ServiceStatusChangedEventHandler(objService As Service, objServiceStatusChangedEventArgs As ServiceStatusChangedEventArgs)

''' <summary>
''' Declared as a pure IDispatch interface, so COM clients receive these calls by DispId rather than
''' through a vtable.
''' </summary>
<ComVisible(True), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("4A9DFA7F-7522-47cb-B2AF-492002AD9052")> _
Public Interface IServiceEvents

    <DispId(1)> Sub ServicePaused(objService As Service, objServiceStatusChangedEventArgs As ServiceStatusChangedEventArgs)
    <DispId(2)> Sub ServiceResumed(objService As Service, objServiceStatusChangedEventArgs As ServiceStatusChangedEventArgs)
    <DispId(3)> Sub ServiceStarted(objService As Service, objServiceStatusChangedEventArgs As ServiceStatusChangedEventArgs)
    <DispId(4)> Sub ServiceStopped(objService As Service, objServiceStatusChangedEventArgs As ServiceStatusChangedEventArgs)
    <DispId(5)> Sub StatusChanged(objService As Service, objServiceStatusChangedEventArgs As ServiceStatusChangedEventArgs)
End Interface

''' <summary>
''' Exposes both the old and the new status, so a handler can tell which transition happened.
''' </summary>
<Guid("2ABEC56A-1DF1-403e-8F77-7B443186494F"), ComVisible(True)> _
Public Interface IServiceStatusChangedEventArgs

    <DispId(1)> ReadOnly Property CurrentStatus As ServiceStatus
    <DispId(2)> ReadOnly Property PreviousStatus As ServiceStatus
End Interface
