' Stand-in for System.Data.OleDb with the Jet (Access) provider, which Mono lacks: only the classes and
' members that the code calls. The data sit in an SQLite file (Mono.Data.Sqlite); the Jet SQL that the code
' writes is turned into SQLite's where the two differ, and ? or @name marks take the parameters by position
' (a @name used again takes the same one, as in Jet).
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.OleDb
    Public Class OleDbConnection
        Implements IDisposable
        Friend Sqlite As SqliteConnection

        Public Property ConnectionString As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal strConnection As String)
            ConnectionString = strConnection
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Sqlite Is Nothing, ConnectionState.Closed, Sqlite.State)
            End Get
        End Property

        ' Like Jet, a missing file is an error, not a new database.
        Public Sub Open()
            If Sqlite IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Dim objConnection As New SqliteConnection(New SqliteConnectionStringBuilder() With {.DataSource = DataFile(ConnectionString), .FailIfMissing = True}.ToString())
            objConnection.Open()
            Sqlite = objConnection
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Dispose()
            Sqlite = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand() With {.Connection = Me}
        End Function

        ' The file that a Jet connection string (Provider=…;Data Source=<file>) names; one without a
        ' provider is refused, as the OLE DB provider does.
        Friend Shared Function DataFile(ByVal strConnection As String) As String
            Dim objBuilder As New Common.DbConnectionStringBuilder() With {.ConnectionString = strConnection}
            If Not objBuilder.ContainsKey("Provider") Then Throw New ArgumentException("An OLE DB Provider was not specified in the ConnectionString.")
            Return CStr(objBuilder("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function
    End Class

    Public Class OleDbCommand
        Public Property Connection As OleDbConnection
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Public Function ExecuteNonQuery() As Integer
            Using objCommand As SqliteCommand = ToSqlite()
                Return objCommand.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using objCommand As SqliteCommand = ToSqlite()
                Return objCommand.ExecuteScalar()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        ' Jet SQL to SQLite's; [names] stay as they are. The ? and @name marks outside quotes become ? and take
        ' the parameters in order, as OLE DB binds them, a repeated @name the one of its first use; too few
        ' raise Jet's error, more are left unused.
        Friend Function ToSqlite() As SqliteCommand
            Const W As String = "(?<![\[\w.])({0})(?![\]\w])"
            Dim intMarks As Integer = 0
            Dim lstMarks As New List(Of Integer)
            Dim dicNames As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            Dim objMark As MatchEvaluator = Function(m As Match)
                                                If m.Value.StartsWith("'") OrElse m.Value.StartsWith("[") Then Return m.Value
                                                If m.Value.StartsWith("@@") Then Return "last_insert_rowid()"
                                                If m.Value = "?" OrElse Not dicNames.ContainsKey(m.Value) Then
                                                    If m.Value <> "?" Then dicNames(m.Value) = intMarks
                                                    intMarks += 1
                                                End If
                                                lstMarks.Add(If(m.Value = "?", intMarks - 1, dicNames(m.Value)))
                                                Return "?"
                                            End Function
            Dim strSql As String = Regex.Replace(CommandText, "'[^']*'|\[[^\]]*\]|@@IDENTITY|@\w+|\?", objMark, RegexOptions.IgnoreCase)
            strSql = Regex.Replace(strSql, "\bDELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            strSql = Regex.Replace(strSql, "^\s*SELECT\s+TOP\s+(\d+)\s+(.*?)[\s;]*$", "SELECT $2 LIMIT $1", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            ' An autonumber column becomes SQLite's; the table's own PRIMARY KEY constraint then goes.
            Dim strAuto As String = Regex.Replace(strSql, String.Format(W, "AUTOINCREMENT|COUNTER"), "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
            If strAuto <> strSql Then strSql = Regex.Replace(strAuto, ",\s*CONSTRAINT\s+\w+\s+PRIMARY\s+KEY\s*\([^)]*\)", "", RegexOptions.IgnoreCase)
            ' Jet compares text without regard to case.
            strSql = Regex.Replace(strSql, String.Format(W, "MEMO|TEXT|VARCHAR") & "(\s*\(\s*\d+\s*\))?", "TEXT COLLATE NOCASE", RegexOptions.IgnoreCase)
            strSql = Regex.Replace(strSql, String.Format(W, "TRUE|FALSE"), Function(m As Match) If(m.Value.ToUpper() = "TRUE", "1", "0"), RegexOptions.IgnoreCase)
            ' Jet takes Table.Column in the columns of INSERT and UPDATE; SQLite takes the column alone.
            If Regex.IsMatch(strSql, "^\s*(INSERT|UPDATE)\b", RegexOptions.IgnoreCase) Then strSql = Regex.Replace(strSql, "(\[\w+\]|(?<![\w\]])[A-Za-z_]\w*)\.(?=[\[A-Za-z_])", "")
            If intMarks > Parameters.Count Then Throw New InvalidOperationException("No value given for one or more required parameters.")
            Dim objCommand As New SqliteCommand(strSql, If(Connection Is Nothing, Nothing, Connection.Sqlite))
            For Each intIndex As Integer In lstMarks
                objCommand.Parameters.Add(New SqliteParameter() With {.Value = Parameters(intIndex).Value})
            Next
            Return objCommand
        End Function
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
        Public Property DbType As DbType
        Public Property Direction As ParameterDirection
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim objParameter As New OleDbParameter() With {.ParameterName = parameterName, .Value = value}
            Add(objParameter)
            Return objParameter
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly m_objReader As SqliteDataReader

        Friend Sub New(ByVal objReader As SqliteDataReader)
            m_objReader = objReader
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return m_objReader(name)
            End Get
        End Property

        Public Function Read() As Boolean
            Return m_objReader.Read()
        End Function

        Public Sub Close()
            m_objReader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Using objCommand As SqliteCommand = SelectCommand.ToSqlite(), objAdapter As New SqliteDataAdapter(objCommand)
                Return objAdapter.Fill(dataTable)
            End Using
        End Function

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Using objCommand As SqliteCommand = SelectCommand.ToSqlite(), objAdapter As New SqliteDataAdapter(objCommand)
                Return objAdapter.Fill(dataSet, srcTable)
            End Using
        End Function
    End Class
End Namespace
