' Reads and writes string values in a Windows INI file through the kernel32 private-profile API.
' The constructor stores the file path, then reads the read-buffer size from key MaxLen in section
' Main, with 256 as the default. Later calls to GetIniString use that size. GetIniString returns
' the trimmed value, or Nothing when the API copies no characters. SetIniString and
' SetIniStringMaxLen write to the path stored by the constructor.
Option Explicit On
Option Infer Off
Option Strict On
Option Compare Binary
Imports System.Runtime.InteropServices

<ComVisible(False)>
Public Class IniFileManager


    Private Declare Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    ' The strings are plain in-parameters (LPStr): a Nothing value deletes the key, as the API says.
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpApplicationName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpString As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String) As Long

    Private _strFilename As String
    Private _Len As Integer


    Public Sub New(ByVal strFileName As String)
        If String.IsNullOrEmpty(strFileName) Then _
        Throw New ArgumentNullException("strFileName", "strFileName cannot be null or empty.")
        Dim sf As New System.IO.FileInfo(strFileName)
        _strFilename = strFileName
        ' The default 256 is passed as text because the API takes its default value as a string.
        ' CInt then turns the text that comes back into the buffer size.
        _Len = CInt(GetIniString("Main", "MaxLen", CType(256, String)))
    End Sub
    Public Function GetIniString(ByVal strSection As String, ByVal strKey As String, ByVal strDefault As String) As String
        Dim buf As New System.Text.StringBuilder(_Len)
        ' The API returns how many characters it copied, not counting the terminating null. The
        ' builder's capacity is passed as the buffer size.
        Dim intAns As Integer = GetPrivateProfileString(strSection, strKey, strDefault, buf, buf.Capacity, _strFilename)
        Dim strAns As String
        If intAns > 0 Then
            strAns = buf.ToString
            ' Keeps only as many characters as the API reported copying.
            If Len(strAns) > intAns Then strAns = strAns.Substring(0, intAns)
            strAns = strAns.Trim
        Else
            ' A zero count yields Nothing, not an empty string. This happens for an empty value,
            ' or for a missing key whose default is empty.
            strAns = Nothing
        End If
        Return strAns
    End Function

    ''' <summary>
    ''' Writes the current buffer size back under Main/MaxLen, so a later instance reads the same
    ''' size.
    ''' </summary>
    Public Function SetIniStringMaxLen(ByVal strFilename As String) As Long
        Return SetIniString(strFilename, "Main", "MaxLen", CType(_Len, String))
    End Function
    Public Function SetIniString(ByVal strFilename As String, ByVal Section As String, ByVal Key As String, ByVal Val As String) As Long
        Return WritePrivateProfileString(Section, Key, Val, _strFilename)
    End Function
End Class
