' Sets up the parameter form: the constructor builds the designer controls, then passes each of
' six tab pages to WatchPage with its own PageModified value, and Dispose releases the designer's
' components container before the base form cleans up.
Option Explicit On

Imports xlt.Util
Imports System.Data.OleDb
Partial Public Class frmParameter
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Dim colLOVID As New Collection
    Dim colLOVItem As New Collection
    Dim colLOV As New Collection
    Dim miOrderLOV As Integer = 0

    Public Sub New()
        InitializeComponent()
        WatchPage(TabPageOptions, PageModified.Program)
        WatchPage(TabPageMessages, PageModified.Messages)
        WatchPage(TabPageAlarmServers, PageModified.AlarmServer)
        WatchPage(TabPageSerialPort, PageModified.SerialPort)
        WatchPage(TabPageSMS, PageModified.SMS)
        WatchPage(TabPageEmail, PageModified.Email)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only on an explicit Dispose call, not when
        ' disposing is False, while the base cleanup runs in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
