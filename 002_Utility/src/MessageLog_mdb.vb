' Keeps a message log in an OLE DB database whose data file is named by IniConfig.DataSource. Sent
' and not-sent messages share table MessageLog and are told apart by a LogType text; received
' messages go to MessageLogReceived. GenerateTables must run first. It creates the shared
' connection only if the data file exists, and it creates any table that cannot be counted. The
' other routines open and close that same connection inside one shared lock, as does the
' MessageLogCleaner service, which deletes old rows. ExportMessageLog writes both tables to CSV
' files.
Option Explicit On
Option Strict On
Imports System.IO
Imports System.Data.OleDb

Public Module MessageLog_mdb

    ''' <summary>
    ''' The shared connection is assigned only in GenerateTables. Every routine opens it and then
    ''' closes it in its Finally block.
    ''' </summary>
    Private oConn As OleDbConnection

    Public Enum MessageLogType
        Sent
        Received
        NotSent
        BothSentAndNot
    End Enum

    ''' <summary>
    ''' A single lock for all routines, so only one caller uses the shared connection at a time.
    ''' </summary>
    Private mySyncRoot As New Object
    Public Sub GenerateTables()
        Dim datafile As FileInfo
        SyncLock mySyncRoot
            Try
                datafile = New FileInfo(IniConfig.Instance.DataSource)
                If datafile.Exists Then
                    oConn = New OleDbConnection(IniConfig.Instance.ConnectionRubrica)
                    Dim var As Object
                    Dim oComm As OleDbCommand
                    oConn.Open()
                    oComm = oConn.CreateCommand
                    ' The count query is a probe. Any exception from it is taken to mean the table
                    ' is missing, and the Catch creates the table.
                    Try
                        oComm.CommandText = "SELECT COUNT(*) FROM MessageLog;"
                        var = oComm.ExecuteScalar()
                    Catch ex As Exception
                        ' LogType holds "INVIATO" for sent rows and "NON_INVIATO" for not-sent
                        ' rows. The received table has no such column.
                        oComm.CommandText = "CREATE TABLE MessageLog (" & _
                        "    [MessageType]               TEXT (48), " & _
                        "    [Body]                      TEXT (255), " & _
                        "    [Receiver]                  TEXT (255), " & _
                        "    [Retry]                     TEXT (5), " & _
                        "    [Date]                      DateTime, " & _
                        "    [LogType]                   TEXT (10));"
                        oComm.ExecuteNonQuery()
                    End Try
                    oComm = oConn.CreateCommand
                    Try
                        oComm.CommandText = "SELECT COUNT(*) FROM MessageLogReceived;"
                        var = oComm.ExecuteScalar()
                    Catch ex As Exception
                        oComm = oConn.CreateCommand
                        oComm.CommandText = "CREATE TABLE MessageLogReceived (" & _
                        "    [MessageType]               TEXT (48), " & _
                        "    [Body]                      TEXT (255), " & _
                        "    [Receiver]                  TEXT (255), " & _
                        "    [Retry]                     TEXT (5), " & _
                        "    [Date]                      DateTime);"
                        oComm.ExecuteNonQuery()
                    End Try
                    oConn.Close()
                End If
            Catch ex As Exception
                WriteToLogFile(ex)
            Finally
                ' Closes the connection when an error was thrown between Open and Close.
                If oConn IsNot Nothing AndAlso oConn.State <> ConnectionState.Closed Then
                    oConn.Close()
                End If
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' OLE DB binds "?" placeholders by position and ignores parameter names. The AddWithValue
    ''' calls must therefore follow the order of the column list.
    ''' </summary>
    Public Sub WriteMessageLog(ByVal Type As String, ByVal Body As String, ByVal Receiver As String, ByVal Retry As String, ByVal DateTime As DateTime, ByVal enmLogType As MessageLogType)
        SyncLock mySyncRoot
            Try
                oConn.Open()
                Dim objCommand As OleDbCommand
                objCommand = oConn.CreateCommand
                ' BothSentAndNot has no case here. The command is left without text, the error
                ' from ExecuteNonQuery is logged, and no row is written.
                Select Case enmLogType
                    Case MessageLogType.Sent
                        objCommand.CommandText = "INSERT INTO MessageLog " & _
                            "(MessageType,Body,Receiver,Retry,Date,LogType) " & _
                            "VALUES (?,?,?,?,?,?) "
                        objCommand.Parameters.AddWithValue("MessageType", Type)
                        ' Body is cut to 255 characters, the width of its column.
                        objCommand.Parameters.AddWithValue("Body", Left(Body, 255))
                        objCommand.Parameters.AddWithValue("Receiver", Receiver)
                        objCommand.Parameters.AddWithValue("Retry", Retry)
                        ' The date is passed as text: year first, then month, day and 24-hour time
                        ' to the second.
                        objCommand.Parameters.AddWithValue("Date", Format(DateTime, "yyyy-MM-dd HH:mm:ss"))
                        objCommand.Parameters.AddWithValue("LogType", "INVIATO")
                    Case MessageLogType.NotSent
                        objCommand.CommandText = "INSERT INTO MessageLog " & _
                            "(MessageType,Body,Receiver,Retry,Date,LogType) " & _
                            "VALUES (?,?,?,?,?,?) "
                        objCommand.Parameters.AddWithValue("MessageType", Type)
                        objCommand.Parameters.AddWithValue("Body", Left(Body, 255))
                        objCommand.Parameters.AddWithValue("Receiver", Receiver)
                        objCommand.Parameters.AddWithValue("Retry", Retry)
                        objCommand.Parameters.AddWithValue("Date", Format(DateTime, "yyyy-MM-dd HH:mm:ss"))
                        objCommand.Parameters.AddWithValue("LogType", "NON_INVIATO")
                    Case MessageLogType.Received
                        objCommand.CommandText = "INSERT INTO MessageLogReceived " & _
                                                "(MessageType,Body,Receiver,Retry,Date) " & _
                                                "VALUES (?,?,?,?,?) "
                        ' The name "LogType" has no effect. By position, this value fills the
                        ' MessageType placeholder.
                        objCommand.Parameters.AddWithValue("LogType", Type)
                        objCommand.Parameters.AddWithValue("Body", Left(Body, 255))
                        objCommand.Parameters.AddWithValue("Receiver", Receiver)
                        objCommand.Parameters.AddWithValue("Retry", Retry)
                        objCommand.Parameters.AddWithValue("Date", Format(DateTime, "yyyy-MM-dd HH:mm:ss"))
                End Select
                objCommand.ExecuteNonQuery()
            Catch ex As Exception
                WriteToLogFile(ex)
            Finally
                If oConn IsNot Nothing AndAlso oConn.State <> ConnectionState.Closed Then
                    oConn.Close()
                End If
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Returns every column of the matching rows. An empty strOrder leaves the database's own
    ''' order. When no rows match, the table is empty.
    ''' </summary>
    Public Function ReadMessageLog(ByVal enmLogType As MessageLogType, Optional ByVal strOrder As String = "") As DataTable
        SyncLock mySyncRoot
            Dim dgvTable As New DataTable
            Try
                Dim DataSet1Adapter As New OleDbDataAdapter
                oConn.Open()
                DataSet1Adapter.SelectCommand = oConn.CreateCommand
                Select Case enmLogType
                    Case MessageLogType.Sent
                        DataSet1Adapter.SelectCommand.CommandText = "SELECT * FROM MessageLog WHERE LogType = ?"
                        DataSet1Adapter.SelectCommand.Parameters.AddWithValue("LogType", "INVIATO")
                    Case MessageLogType.NotSent
                        DataSet1Adapter.SelectCommand.CommandText = "SELECT * FROM MessageLog WHERE LogType = ?"
                        DataSet1Adapter.SelectCommand.Parameters.AddWithValue("LogType", "NON_INVIATO")
                    Case MessageLogType.BothSentAndNot
                        ' The two positional values cover both the sent and the not-sent rows of
                        ' the shared table.
                        DataSet1Adapter.SelectCommand.CommandText = "SELECT * FROM MessageLog WHERE LogType IN (?,?)"
                        DataSet1Adapter.SelectCommand.Parameters.AddWithValue("LogType1", "INVIATO")
                        DataSet1Adapter.SelectCommand.Parameters.AddWithValue("LogType2", "NON_INVIATO")
                    Case MessageLogType.Received
                        DataSet1Adapter.SelectCommand.CommandText = "SELECT * FROM MessageLogReceived"
                End Select
                ' The order is a column name that the code gives, never a user's text.
                If strOrder <> String.Empty Then DataSet1Adapter.SelectCommand.CommandText &= " ORDER BY [" & strOrder & "]"
                ' On failure the exception goes on to the caller, which logs it.
                DataSet1Adapter.Fill(dgvTable)
            Finally
                If oConn IsNot Nothing AndAlso oConn.State <> ConnectionState.Closed Then
                    oConn.Close()
                End If
            End Try
            Return dgvTable
        End SyncLock
    End Function

    ''' <summary>
    ''' Returns True only if both reads and both CSV writes succeed. The file names are fixed. The
    ''' separator is the current culture's list separator, which is ";" in many cultures that use a
    ''' comma as the decimal mark.
    ''' </summary>
    Public Function ExportMessageLog(ByVal FileFolder As String) As Boolean
        Dim dtt As DataTable
        Try
            dtt = ReadMessageLog(MessageLogType.BothSentAndNot)
            Utilities.DataTable2CSV(dtt, IO.Path.Combine(FileFolder, "MESSAGELOG.CSV"), Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator)
            dtt = ReadMessageLog(MessageLogType.Received)
            Utilities.DataTable2CSV(dtt, IO.Path.Combine(FileFolder, "MESSAGELOGRECEIVED.CSV"), Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator)
            Return True
        Catch ex As Exception
            WriteToLogFile(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Module scope gives this nested service the same connection and lock as the other routines.
    ''' It therefore also relies on GenerateTables having run; otherwise the error is logged.
    ''' </summary>
    Public Class MessageLogCleaner
        Inherits Service
        Public Sub New()
            MyBase.New("MessageLogCleaner", "Deletes the old rows of the message log")
            Runnable = True
            WaitTime = 3600000
        End Sub

        Protected Overrides Sub Run()
            SyncLock mySyncRoot
                Try
                    oConn.Open()

                    Dim oComm As OleDbCommand
                    oComm = oConn.CreateCommand
                    ' Deletes rows whose Date is at or before now minus GiorniFileLog days, to the
                    ' second. With GiorniFileLog 30, every row at least 30 days old is removed.
                    oComm.CommandText = "DELETE * FROM MessageLog WHERE (Date <= (?));"
                    oComm.Parameters.AddWithValue("Date", Format(DateAdd(DateInterval.Day, -1 * IniConfig.Instance.GiorniFileLog, Now()), "yyyy-MM-dd HH:mm:ss"))
                    oComm.ExecuteNonQuery()

                    oComm = oConn.CreateCommand
                    ' The cutoff is computed again for this table, so it can fall a moment later
                    ' than the first one.
                    oComm.CommandText = "DELETE * FROM MessageLogReceived WHERE (Date <= (?));"
                    oComm.Parameters.AddWithValue("Date", Format(DateAdd(DateInterval.Day, -1 * IniConfig.Instance.GiorniFileLog, Now()), "yyyy-MM-dd HH:mm:ss"))
                    oComm.ExecuteNonQuery()
                Catch ex As Exception
                    WriteToLogFile(ex)
                Finally
                    If oConn IsNot Nothing AndAlso oConn.State <> ConnectionState.Closed Then
                        oConn.Close()
                    End If
                End Try
            End SyncLock
        End Sub
    End Class
End Module
