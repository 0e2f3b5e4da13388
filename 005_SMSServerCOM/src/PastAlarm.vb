Option Explicit On
Option Strict On

Imports System.Diagnostics

Imports Utility.Module_Log

''' <summary>
''' Adds to CurrentAlarm an on/off flag, a limit time and a collection of phone numbers, and can
''' write all of these plus several fields not declared here as one event-log line.
''' </summary>
Public Class PastAlarm
    Inherits CurrentAlarm


    ''' <summary>
    ''' True while the alarm is on; LogAlarm prints it as ON or OFF.
    ''' </summary>
    Protected mblnOnAlarm As Boolean
    ''' <summary>
    ''' The ValidPhones setter stores the caller's Collection reference and the getter returns that
    ''' same object, so changes made through either side are seen by both.
    ''' </summary>
    Protected mcolNumericCell As Collection
    Protected mdtmOraTimeTot As Date

#Region "Public Properties"
    Public Property LimitTime() As Date
        Get
            Return mdtmOraTimeTot
        End Get
        Set(ByVal Value As Date)
            mdtmOraTimeTot = Value
        End Set
    End Property

    Public Property AlarmOn() As Boolean
        Get
            Return mblnOnAlarm
        End Get
        Set(ByVal Value As Boolean)
            mblnOnAlarm = Value
        End Set
    End Property

    Public Property ValidPhones() As Collection
        Get
            Return mcolNumericCell
        End Get
        Set(ByVal Value As Collection)
            mcolNumericCell = Value
        End Set
    End Property
#End Region


#Region "Public methods"


    ''' <summary>
    ''' Writes one tab-separated line prefixed with the counter, e.g. iCount 3 gives "3) " then tag,
    ''' record number, ID, ON/OFF, the limit time and the acknowledged flag.
    ''' </summary>
    Public Sub LogAlarm(ByVal iCount As Integer)
        Dim strDescription As String
        If mblnOnAlarm Then
            strDescription = "ON"
        Else
            strDescription = "OFF"
        End If
        ' The two reflection arguments resolve to this method's name and its declaring class name,
        ' which WriteToLogFile receives as the log source.
        WriteToLogFile(CStr(iCount) & ") " & mstrTag & vbTab & mdblRecNo & vbTab & mstrID & vbTab & _
        strDescription & vbTab & mdtmOraTimeTot & "    acknowledged=" & mblnAcknowledged, New StackTrace().GetFrame(0).GetMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
    End Sub

#End Region
End Class
