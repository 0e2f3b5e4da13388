' Deletes old .log files from the configured log folder and logs each deletion. It runs as a
' Service that is runnable at construction and has a WaitTime of 3600000.
Option Compare Binary
Option Explicit On
Option Strict On
Option Infer Off
Imports System.IO
Imports System.Runtime.InteropServices

<ComVisible(False)>
Public Class LogCleaner
    Inherits Service
    Public Sub New()
        MyBase.New("LogCleaner", "Deletes the old log files")
        Runnable = True
        WaitTime = 3600000
    End Sub

    Protected Overrides Sub Run()
        Dim objDirectory As New DirectoryInfo(IniConfig.Instance.PathLog)
        For Each objFile As FileInfo In objDirectory.GetFiles
            ' Option Compare Binary makes this match case-sensitive, so a file ending in ".LOG" is
            ' kept.
            If objFile.Extension = ".log" Then
                ' DateDiff in days counts the calendar-day boundaries crossed. With LogMemoryDays
                ' 7, a file written eight days ago is deleted and one written seven days ago is
                ' kept.
                If DateDiff(DateInterval.Day, objFile.LastWriteTime, Now) > IniConfig.Instance.LogMemoryDays Then
                    objFile.Delete()
                    WriteToLogFile("Cancellato file log: " & objFile.FullName, New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Module_Log.LogType.EventLog)

                End If
            End If
        Next
    End Sub
End Class
