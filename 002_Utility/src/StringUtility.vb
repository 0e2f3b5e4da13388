Imports System.Runtime.InteropServices

<ComVisible(False)> Public Class StringUtility

    ''' <summary>
    ''' True only for ASCII letters, digits and space. It stops at the first other character. An
    ''' empty string returns True.
    ''' </summary>
    Public Shared Function IsAlfanumeric(ByVal strString As String) As Boolean
        Dim strApp As String
        Dim tstalfa As Boolean
        Dim inati As Integer
        tstalfa = True
        For inati = 1 To Len(strString)
            strApp = Mid(strString, inati, 1)
            If Not (Asc(strApp) = 32 Or Asc(strApp) >= 48 And Asc(strApp) <= 57 Or Asc(strApp) >= 65 And Asc(strApp) <= 90 Or Asc(strApp) >= 97 And Asc(strApp) <= 122) Then
                tstalfa = False
                Exit For
            End If
        Next
        IsAlfanumeric = tstalfa
    End Function

    ''' <summary>
    ''' A positive intLen pads on the left and a negative one pads on the right, up to Abs(intLen).
    ''' Example: ("42","0",5) gives "00042" and ("42","0",-5) gives "42000". The result is Nothing
    ''' when strChar is not exactly one character, the buffer is already longer, or intLen is 0.
    ''' </summary>
    Shared Function StrPad(ByVal strBuffer As String, ByVal strChar As String, ByVal intLen As Integer) As String
        If Len(strChar) <> 1 Or Len(strBuffer) > Math.Abs(intLen) Or intLen = 0 Then
            StrPad = Nothing
        Else
            If Len(strBuffer) = intLen Then StrPad = strBuffer
            If intLen >= 0 Then
                Do Until Len(strBuffer) = intLen
                    strBuffer = strChar & strBuffer
                Loop
            End If
            If intLen < 0 Then
                Do Until Len(strBuffer) = Math.Abs(intLen)
                    strBuffer = strBuffer & strChar
                Loop
            End If
            StrPad = strBuffer
        End If
    End Function

    ''' <summary>
    ''' Joins the decimal value of each byte with no separator, so {1,23} gives "123". Each level of
    ''' recursion copies the rest of the array.
    ''' </summary>
    Shared Function GetString(ByVal Array() As Byte) As String
        If Array.Length = 0 Then
            GetString = ""
        ElseIf Array.Length = 1 Then
            GetString = Array(0)
        Else
            Dim ArrayCopy(Array.Length - 2) As Byte
            System.Array.Copy(Array, 1, ArrayCopy, 0, ArrayCopy.Length)
            GetString = CStr(Array(0)) & GetString(ArrayCopy)
        End If
    End Function

End Class
