' Keeps a calendar of availability periods for people and groups, stored in an Interval table
' reached through OleDb, with one shared Calendar instance holding them in memory. LoadCalendar
' opens a connection from IniConfig and sets missing email flags. It then reads every row into the
' Intervals collection, keyed by the row id as text. The Interval structure writes one period
' back: Store asks the user when it finds overlaps, then merges, trims, splits or deletes the
' overlapping rows before inserting or updating its own row, and Delete removes its row.
' DeletePersonIntervals and DeleteGroupIntervals only drop a contact's entries from the in-memory
' collection.
Imports Utility
Imports System.Data.OleDb

Public Class Calendar

#Region "Variables"
    ''' <summary>
    ''' Holds boxed Interval values keyed by ID.ToString(). It stays Nothing until LoadCalendar
    ''' runs, and each load replaces it rather than clearing it.
    ''' </summary>
    Private m_Intervals As Collection
    ''' <summary>
    ''' Created on the first read of Instance, under m_SyncRoot, and kept from then on.
    ''' </summary>
    Private Shared _Instance As Calendar
    ''' <summary>
    ''' Refreshed from ResourceManagerContainer.Instance at the start of LoadCalendar and
    ''' DeleteIntervals, and used for the localized message box texts.
    ''' </summary>
    Private Resource As ResourceManagerContainer
    Private Shared m_SyncRoot As Object = New Object()
#End Region

#Region "Public Enumerations"
    ''' <summary>
    ''' Its values match the 0 and 1 that Interval.Store returns as an Integer.
    ''' </summary>
    Public Enum StoreResult
        NoSuccess = 0
        Success = 1
    End Enum

    ''' <summary>
    ''' Stored in the contactType column as its number. DeleteIntervals maps Person to 1 and Group
    ''' to 2, and leaves None as 0.
    ''' </summary>
    Public Enum ContactTypeEnum
        None = 0
        Person = 1
        Group = 2
    End Enum
#End Region

#Region "Structures"
    ''' <summary>
    ''' One period of a person or group, mirroring a row of the Interval table, with ID as the row
    ''' key. Because this is a value type, Store changes ID on the variable it is called on. The
    ''' copies held in Calendar.Intervals are separate values that Store never updates.
    ''' </summary>
    Public Structure Interval
        Public ContactId As String
        Public ContactType As ContactTypeEnum
        Public StartDate As DateTime
        Public StopDate As DateTime
        Public ID As Long
        Public EnableSMS As Boolean
        Public EnableEmail As Boolean
        ''' <summary>
        ''' Set by Store from ResourceManagerContainer.Instance for its confirmation prompt.
        ''' </summary>
        Private Resource As ResourceManagerContainer

        ''' <summary>
        ''' Returns 1 when it runs to the end, and 0 when the user declines to store over conflicts
        ''' or when an exception is caught and logged. GoLoadData stays True until an existing row
        ''' absorbs this period. From then on, ID holds that row's id and the period is not written
        ''' as its own row. In edit mode the original record is deleted once, at the first
        ''' absorption. Every DataTable is filled before the writes that use it, so later passes see
        ''' rows as they were read, not as earlier passes changed them.
        ''' </summary>
        Public Function Store(ByVal Connection As OleDbConnection, Optional ByVal editMode As Boolean = False) As Integer
            Dim GoLoadData As Boolean = True
            Dim Answer As MsgBoxResult
            Dim ConflictingIntervals As DataTable
            Dim IntervalsToDelete As DataTable
            Dim DuplicatedIntervals As DataTable
            Dim StraddlingIntervals As DataTable
            Dim Command As OleDbCommand
            Dim Adapter As OleDbDataAdapter
            Dim row As DataRow
            Dim ConflictingIntervalsId As Long
            Dim ConflictingFounds As Integer = 0
            Dim Result As Integer
            Dim Parameter As OleDbParameter
            Try
                With Me
                    Resource = ResourceManagerContainer.Instance
                    ' seleziono tutti gli appuntamenti che hanno periodo coincidente con quello dell' appuntamento che voglio inserire e stessa persona o gruppo
                    ' caso A: l appuntamento che voglio inserire si trova completamente a cavallo di un appuntamento, compresi gli estremi
                    ' caso B: l appuntamento che voglio inserire ha solo una data in comune con un'altro appuntamento
                    Adapter = New OleDbDataAdapter()     ' creo l'adapter
                    StraddlingIntervals = New DataTable()      ' creo la tabella che conterrà gli appuntamenti cercati
                    ConflictingIntervals = New DataTable()
                    IntervalsToDelete = New DataTable()
                    DuplicatedIntervals = New DataTable()
                    Adapter.SelectCommand = Connection.CreateCommand()
                    ' Rows of any contact whose span overlaps this period by more than a shared
                    ' end point. The strict comparisons leave out a row that only touches the
                    ' period, such as 10:00-12:00 against a new 12:00-14:00. ID <> @ID keeps the
                    ' record being edited out of its own conflicts.
                    Adapter.SelectCommand.CommandText = "SELECT * FROM Interval WHERE startDate < @stopDate AND stopDate > @startDate AND ID <> @ID"
                    Adapter.SelectCommand.Parameters.AddWithValue("@stopDate", StopDate)
                    Adapter.SelectCommand.Parameters.AddWithValue("@startDate", StartDate)
                    Adapter.SelectCommand.Parameters.AddWithValue("@id", ID)
                    Adapter.Fill(StraddlingIntervals)
                    Command = Connection.CreateCommand()
                    ' caso C: l'intervento che voglio inserire non è contenuto completamente in un'altro ma può replicarsi anche negli estremi
                    Adapter.SelectCommand.Parameters.Clear()
                    ' A wider set that also takes rows touching an end point and leaves out
                    ' zero-length rows. Example for a new 12:00-14:00: a row 14:00-16:00 matches
                    ' the first clause, a row 10:00-12:00 matches the second, and 11:00-15:00
                    ' matches the third.
                    Adapter.SelectCommand.CommandText = "SELECT * FROM Interval WHERE (startDate > @startDate AND startDate <= @stopDate OR stopDate >= @startDate AND stopDate < @stopDate OR startDate <= @startDate AND stopDate >= @stopDate) AND ID <> @ID AND startDate <> stopDate"
                    Adapter.SelectCommand.Parameters.AddWithValue("@startDate", StartDate)
                    Adapter.SelectCommand.Parameters.AddWithValue("@stopDate", StopDate)
                    Adapter.SelectCommand.Parameters.AddWithValue("@id", ID)
                    Adapter.Fill(ConflictingIntervals)
                    Command = Connection.CreateCommand()
                    Adapter.SelectCommand.Parameters.Clear()
                    ' A row in either set counts as a conflict and the user decides. With no
                    ' conflicts, the three passes below are skipped and only the exact-stop and
                    ' exact-start checks further down can merge the period into an existing row.
                    If StraddlingIntervals.Rows.Count > 0 Or ConflictingIntervals.Rows.Count > 0 Then
                        Answer = Nothing
                        Answer = MsgBox(Resource.Resourcer.GetString("Conflicts found. Do you want to store?"), MsgBoxStyle.YesNo, Resource.Resourcer.GetString("Warning"))
                        If Answer = MsgBoxResult.Yes Then
                            ' This first pass looks only at rows of the same contact and type. A
                            ' row reaching into the period from the left takes StopDate as its
                            ' end, and a row starting inside it takes StartDate as its start.
                            ' Either row becomes the kept row that stands for this period.
                            For Each row In StraddlingIntervals.Rows
                                ' controllo se il mio intervallo sia incluso tra due gia presenti, compresi gli estremi
                                If row("startDate") < StartDate And row("stopDate") >= StartDate And row("contactId") = ContactId And row("contactType") = ContactType Then
                                    ' devo fare si che quest'ultimo allinei la sua data
                                    Command = Connection.CreateCommand()
                                    Command.Parameters.Clear()
                                    ' Example: a same-contact row 10:00-13:00 with a new
                                    ' 12:00-14:00 becomes 10:00-14:00. The end is set to StopDate
                                    ' whatever the row's own end was.
                                    Command.CommandText = "UPDATE Interval SET stopDate = @stopDate WHERE id = @id"
                                    ConflictingIntervalsId = CLng(Trim(row("id")))
                                    Command.Parameters.AddWithValue("@StopDate", StopDate)
                                    Command.Parameters.AddWithValue("@id", CInt(ConflictingIntervalsId))
                                    Command.ExecuteScalar()
                                    ' In edit mode the edited record is deleted, because its
                                    ' period now lives in the row it was merged into. Only at the
                                    ' first merge: after it, ID names a kept row, not the record.
                                    If editMode = True And GoLoadData Then
                                        Command = Connection.CreateCommand()
                                        Command.Parameters.Clear()
                                        Command.CommandText = "DELETE FROM Interval WHERE id = @id"
                                        Command.Parameters.AddWithValue("@id", ID)
                                        Command.ExecuteScalar()
                                    End If
                                    ' Later passes and the final queries use this id to skip the
                                    ' kept row. When several rows match, the last match wins.
                                    ID = ConflictingIntervalsId
                                    GoLoadData = False
                                End If
                                ' controllo se l' intervallo non ha contatto ma è incluso , anche estremi, tra 2
                                If row("startDate") > StartDate And row("startDate") <= StopDate And row("contactId") = ContactId And row("contactType") = ContactType Then
                                    'devo recuperarmi l'id dell'interval in conflitto
                                    Command = Connection.CreateCommand()
                                    Command.Parameters.Clear()
                                    Command.CommandText = "UPDATE Interval SET StartDate = @StartDate WHERE id = @id"
                                    ConflictingIntervalsId = CLng(Trim(row("id")))
                                    Command.Parameters.AddWithValue("@StartDate", StartDate)
                                    Command.Parameters.AddWithValue("@id", ConflictingIntervalsId)
                                    Command.ExecuteScalar()
                                    If editMode = True And GoLoadData Then
                                        Command = Connection.CreateCommand()
                                        Command.Parameters.Clear()
                                        Command.CommandText = "DELETE FROM Interval WHERE id = @id"
                                        Command.Parameters.AddWithValue("@id", ID)
                                        Command.ExecuteScalar()
                                    End If
                                    ID = ConflictingIntervalsId
                                    GoLoadData = False
                                End If
                            Next row
                            ' STRADDLING INTERVALS
                            For Each row In StraddlingIntervals.Rows
                                ' The row the first pass merged this period into is the kept one.
                                If Not GoLoadData AndAlso CLng(Trim(row("id"))) = ID Then Continue For
                                If row("StopDate") = StopDate And row("StartDate") = StartDate Then
                                    ' devo cancellare l'appuntamento perchè verrebbe annullato o diviso in due tronconi di 0 minuti
                                    ConflictingFounds = 1
                                    Command = Connection.CreateCommand()
                                    Command.Parameters.Clear()
                                    Command.CommandText = "DELETE FROM Interval WHERE id = @id"
                                    ConflictingIntervalsId = CLng(Trim(row("id")))
                                    Command.Parameters.AddWithValue("@id", ConflictingIntervalsId)
                                    Command.ExecuteScalar()
                                ElseIf row("StopDate") > StopDate Then
                                    ConflictingFounds = 1
                                    Command = Connection.CreateCommand()
                                    Command.Parameters.Clear()
                                    Command.CommandText = "DELETE FROM Interval WHERE id = @id"
                                    ConflictingIntervalsId = CLng(Trim(row("id")))
                                    Command.Parameters.AddWithValue("@id", ConflictingIntervalsId)
                                    Command.ExecuteScalar()

                                    ' inserisco quello che c'è a sinistra
                                    If row("startDate") < StartDate Then
                                        Command = Connection.CreateCommand()
                                        ' The left piece keeps the row's own start and ends at
                                        ' StartDate. Neither DataTable holds the new rows, so no
                                        ' later pass revisits them.
                                        Command.CommandText = "INSERT INTO Interval (startDate, stopDate, contactId, contactType, enableSMS, enableEmail) VALUES(@StartDate, @StopDate, @contactId, @contactType, @enableSMS, @enableEmail)"
                                        Command.Parameters.AddWithValue("@StartDate", row("startDate"))
                                        Command.Parameters.AddWithValue("@StopDate", StartDate)
                                        Command.Parameters.AddWithValue("@contactId", row("contactId"))
                                        Command.Parameters.AddWithValue("@contactType", row("contactType"))
                                        Command.Parameters.AddWithValue("@enableSMS", row("enableSMS"))
                                        Command.Parameters.AddWithValue("@enableEmail", row("enableEmail"))
                                        Command.ExecuteScalar()
                                        Command.Parameters.Clear()
                                    End If

                                    ' inserisco quello che c'è a destra
                                    Command = Connection.CreateCommand()
                                    Command.CommandText = "INSERT INTO Interval (startDate, stopDate, contactId, contactType, enableSMS, enableEmail) VALUES(@StartDate, @StopDate, @contactId, @contactType, @enableSMS, @enableEmail)"
                                    Command.Parameters.AddWithValue("@StartDate", StopDate)
                                    Command.Parameters.AddWithValue("@StopDate", row("stopDate"))
                                    Command.Parameters.AddWithValue("@contactId", row("contactId"))
                                    Command.Parameters.AddWithValue("@contactType", row("contactType"))
                                    Command.Parameters.AddWithValue("@enableSMS", row("enableSMS"))
                                    Command.Parameters.AddWithValue("@enableEmail", row("enableEmail"))
                                    Command.ExecuteScalar()
                                Else
                                    ConflictingFounds = 1
                                    Command.Parameters.Clear()
                                    Command = Connection.CreateCommand()
                                    ConflictingIntervalsId = CLng(Trim(row("id")))
                                    Command.CommandText = "UPDATE Interval SET stopDate = @stopDate WHERE id = @id"
                                    Command.Parameters.AddWithValue("@StopDate", StartDate)
                                    Command.Parameters.AddWithValue("@id", ConflictingIntervalsId)
                                    Command.ExecuteScalar()
                                End If
                            Next row

                            ' The third pass runs over the wider set, which also holds rows that
                            ' only touch the period's ends.
                            For Each row In ConflictingIntervals.Rows
                                ' The row an earlier pass merged this period into is the kept one.
                                If Not GoLoadData AndAlso CLng(Trim(row("id"))) = ID Then Continue For
                                ' A row of the same contact has its start pulled back to StartDate and
                                ' becomes the kept one.
                                If row("startDate") > StartDate And row("startDate") <= StopDate And row("stopDate") >= StopDate And row("contactId") = ContactId And row("contactType") = ContactType Then
                                    Command = Connection.CreateCommand()
                                    Command.Parameters.Clear()
                                    Command.CommandText = "UPDATE Interval SET StartDate = @StartDate WHERE id = @id"
                                    ConflictingIntervalsId = CLng(Trim(row("id")))
                                    Command.Parameters.AddWithValue("@StartDate", StartDate)
                                    Command.Parameters.AddWithValue("@id", ConflictingIntervalsId)
                                    Command.ExecuteScalar()
                                    If editMode = True And GoLoadData Then
                                        Command = Connection.CreateCommand()
                                        Command.Parameters.Clear()
                                        Command.CommandText = "DELETE FROM Interval WHERE id = @id"
                                        Command.Parameters.AddWithValue("@id", ID)
                                        Command.ExecuteScalar()
                                    End If
                                    ID = ConflictingIntervalsId
                                    GoLoadData = False
                                    Continue For
                                End If
                                ' A row ending before StopDate lies inside this period and is
                                ' deleted. Otherwise, a row with a different start keeps only the
                                ' part after StopDate. Example: existing 13:00-18:00 and new
                                ' 12:00-14:00 leave 14:00-18:00.
                                ' A row that starts before this period only touches it or was cut
                                ' back by the second pass: it stays.
                                If row("startDate") < StartDate Then Continue For
                                If row("StopDate") < StopDate Then
                                    ConflictingFounds = 1
                                    Command = Connection.CreateCommand()
                                    Command.Parameters.Clear()
                                    Command.CommandText = "DELETE FROM Interval WHERE id = @id"
                                    ConflictingIntervalsId = CLng(Trim(row("id")))
                                    Command.Parameters.AddWithValue("@id", CInt(ConflictingIntervalsId))
                                    Command.ExecuteScalar()
                                ElseIf CDate(Trim(row("startDate"))) <> StartDate Then
                                    ConflictingFounds = 1
                                    Command.Parameters.Clear()
                                    Command = Connection.CreateCommand()
                                    ConflictingIntervalsId = CLng(Trim(row("id")))
                                    Command.CommandText = "UPDATE Interval SET StartDate = @StartDate WHERE id = @id"
                                    Command.Parameters.AddWithValue("@StartDate", StopDate)
                                    Command.Parameters.AddWithValue("@id", ConflictingIntervalsId)
                                    Command.ExecuteScalar()
                                End If
                            Next row
                        Else
                            ' Declining returns 0 before anything has been written.
                            Result = 0
                            Return Result
                        End If
                    End If
                    ' This runs whether or not conflicts were found, while no row has absorbed this
                    ' period. A row of the same contact and type with exactly the same stop date takes
                    ' this period's start and becomes the kept row.
                    Adapter.SelectCommand = Connection.CreateCommand()
                    Command.Parameters.Clear()
                    Adapter.SelectCommand.CommandText = "SELECT * FROM Interval WHERE stopDate = @stopDate AND contactId = @contactId AND contactType = @contactType AND id <> @id"
                    Adapter.SelectCommand.Parameters.AddWithValue("@StopDate", StopDate)
                    Adapter.SelectCommand.Parameters.AddWithValue("@contactId", ContactId)
                    Adapter.SelectCommand.Parameters.AddWithValue("@contactType", ContactType)
                    Adapter.SelectCommand.Parameters.AddWithValue("@id", ID)
                    Adapter.Fill(DuplicatedIntervals)
                    ' GoLoadData is tested once, before the loop, so every matching row gets the
                    ' new start. The edited record is deleted only for the first match, because
                    ' GoLoadData turns False after it.
                    If DuplicatedIntervals.Rows.Count > 0 And GoLoadData Then
                        For Each row In DuplicatedIntervals.Rows
                            Command.Parameters.Clear()
                            Command = Connection.CreateCommand()
                            Command.CommandText = "UPDATE Interval SET StartDate = @StartDate WHERE id = @id"
                            Command.Parameters.AddWithValue("@StartDate", StartDate)
                            Command.Parameters.AddWithValue("@id", Trim(row("id")))
                            Command.ExecuteScalar()
                            If editMode = True And GoLoadData Then
                                Command = Connection.CreateCommand()
                                Command.Parameters.Clear()
                                Command.CommandText = "DELETE FROM Interval WHERE id = @id"
                                Command.Parameters.AddWithValue("@id", ID)
                                Command.ExecuteScalar()
                            End If
                            ID = CLng(Trim(row("id")))
                            GoLoadData = False
                        Next row
                    End If
                    ' Likewise, while none has, a row with the same start date takes this period's
                    ' stop date. The last matching row sets ID.
                    Adapter.SelectCommand = Connection.CreateCommand()
                    Command.Parameters.Clear()
                    ' Filtered with ID as the block above may have changed it. This block only
                    ' writes when the stop-date block matched nothing, since GoLoadData is tested
                    ' again.
                    Adapter.SelectCommand.CommandText = "SELECT * FROM Interval WHERE startDate = @startDate AND contactId = @contactId AND contactType = @contactType AND id <> @id"
                    Adapter.SelectCommand.Parameters.AddWithValue("@startDate", StartDate)
                    Adapter.SelectCommand.Parameters.AddWithValue("@contactId", ContactId)
                    Adapter.SelectCommand.Parameters.AddWithValue("@contactType", ContactType)
                    Adapter.SelectCommand.Parameters.AddWithValue("@id", ID)
                    Adapter.Fill(IntervalsToDelete)
                    If IntervalsToDelete.Rows.Count > 0 And GoLoadData Then
                        For Each row In IntervalsToDelete.Rows
                            Command.Parameters.Clear()
                            Command = Connection.CreateCommand()
                            Command.CommandText = "UPDATE Interval SET stopDate = @stopDate WHERE id = @id"
                            Command.Parameters.AddWithValue("@StopDate", StopDate)
                            Command.Parameters.AddWithValue("@id", Trim(row("id")))
                            Command.ExecuteScalar()
                            If editMode = True And GoLoadData Then
                                Command = Connection.CreateCommand()
                                Command.Parameters.Clear()
                                Command.CommandText = "DELETE FROM Interval WHERE id = @id"
                                Command.Parameters.AddWithValue("@id", ID)
                                Command.ExecuteScalar()
                            End If
                            ID = CLng(Trim(row("id")))
                            GoLoadData = False
                        Next row
                    End If
                    ' No row absorbed this period, so it is saved as its own row.
                    If GoLoadData = True Then
                        ' Edit mode overwrites every field of the record keyed by ID. The
                        ' parameters are added in the order the statement uses them, which is what
                        ' OleDb matches them by.
                        If editMode = True Then
                            Command = Connection.CreateCommand()
                            Command.Parameters.Clear()
                            Command.CommandText = "UPDATE Interval SET startDate = @startDate, stopDate = @stopDate, contactId = @contactId, contactType = @contactType, enableSMS = @enableSMS, enableEmail = @enableEmail WHERE id = @id"
                            Parameter = New OleDbParameter()
                            Parameter.Direction = ParameterDirection.Input
                            Parameter.DbType = DbType.DateTime
                            Parameter.ParameterName = "@StartDate"
                            Parameter.Value = StartDate
                            Command.Parameters.Add(Parameter)
                            Parameter = New OleDbParameter()
                            Parameter.Direction = ParameterDirection.Input
                            Parameter.DbType = DbType.DateTime
                            Parameter.ParameterName = "@StopDate"
                            Parameter.Value = StopDate
                            Command.Parameters.Add(Parameter)
                            Parameter = New OleDbParameter()
                            Parameter.Direction = ParameterDirection.Input
                            Parameter.DbType = DbType.Int32
                            Parameter.ParameterName = "@contactId"
                            Parameter.Value = ContactId
                            Command.Parameters.Add(Parameter)
                            Parameter = New OleDbParameter()
                            Parameter.Direction = ParameterDirection.Input
                            Parameter.DbType = DbType.Int16
                            Parameter.ParameterName = "@contactType"
                            Parameter.Value = ContactType
                            Command.Parameters.Add(Parameter)
                            Parameter = New OleDbParameter()
                            Parameter.Direction = ParameterDirection.Input
                            Parameter.DbType = DbType.Boolean
                            Parameter.ParameterName = "@enableSMS"
                            Parameter.Value = EnableSMS
                            Command.Parameters.Add(Parameter)
                            Parameter = New OleDbParameter()
                            Parameter.Direction = ParameterDirection.Input
                            Parameter.DbType = DbType.Boolean
                            Parameter.ParameterName = "@enableEmail"
                            Parameter.Value = EnableEmail
                            Command.Parameters.Add(Parameter)
                            Parameter = New OleDbParameter()
                            Parameter.Direction = ParameterDirection.Input
                            Parameter.DbType = DbType.Int32
                            Parameter.ParameterName = "@id"
                            Parameter.Value = ID
                            Command.Parameters.Add(Parameter)
                            Command.ExecuteScalar()
                        Else
                            ' A new period is inserted with typed parameters in statement order.
                            Command = Connection.CreateCommand()
                            Command.Parameters.Clear()
                            Command.CommandText = "INSERT INTO Interval (startDate, stopDate, contactId, contactType, enableSMS, enableEmail) VALUES(@StartDate, @StopDate, @contactId, @contactType, @enableSMS, @enableEmail)"
                            Parameter = New OleDbParameter()
                            Parameter.Direction = ParameterDirection.Input
                            Parameter.DbType = DbType.DateTime
                            Parameter.ParameterName = "@StartDate"
                            Parameter.Value = StartDate
                            Command.Parameters.Add(Parameter)
                            Parameter = New OleDbParameter()
                            Parameter.Direction = ParameterDirection.Input
                            Parameter.DbType = DbType.DateTime
                            Parameter.ParameterName = "@StopDate"
                            Parameter.Value = StopDate
                            Command.Parameters.Add(Parameter)
                            Parameter = New OleDbParameter()
                            Parameter.Direction = ParameterDirection.Input
                            Parameter.DbType = DbType.Int32
                            Parameter.ParameterName = "@contactId"
                            Parameter.Value = ContactId
                            Command.Parameters.Add(Parameter)
                            Parameter = New OleDbParameter()
                            Parameter.Direction = ParameterDirection.Input
                            Parameter.DbType = DbType.Int16
                            Parameter.ParameterName = "@contactType"
                            Parameter.Value = ContactType
                            Command.Parameters.Add(Parameter)
                            Parameter = New OleDbParameter()
                            Parameter.Direction = ParameterDirection.Input
                            Parameter.DbType = DbType.Boolean
                            Parameter.ParameterName = "@enableSMS"
                            Parameter.Value = EnableSMS
                            Command.Parameters.Add(Parameter)
                            Parameter = New OleDbParameter()
                            Parameter.Direction = ParameterDirection.Input
                            Parameter.DbType = DbType.Boolean
                            Parameter.ParameterName = "@enableEmail"
                            Parameter.Value = EnableEmail
                            Command.Parameters.Add(Parameter)
                            Command.ExecuteScalar()
                            'serve a recuperargli l'id che gli è stato assterito dopo la query di insert
                            Command = Connection.CreateCommand()
                            ' Read on the same connection right after the insert to get the key it
                            ' generated. ID then names the new row on the caller's variable.
                            Command.CommandText = "SELECT @@IDENTITY"
                            Dim lastId As Integer
                            lastId = Command.ExecuteScalar()
                            ID = lastId
                        End If
                    End If
                    'se è andato tutto bene , sia se ho inserito un nuovo intervallo o no , restituisco 1
                    Result = 1
                End With
            Catch ex As Exception
                ' Any failure is logged and reported as 0.
                WriteToLogFile(ex)
                Result = 0
            End Try
            Return Result
        End Function

        ''' <summary>
        ''' Deletes the row keyed by ID and leaves any entry in Calendar.Intervals untouched. Errors
        ''' are only logged.
        ''' </summary>
        Public Sub Delete(ByVal Connection As OleDbConnection)
            Dim Command As OleDbCommand
            Try
                With Me
                    Command = Connection.CreateCommand()
                    Command.CommandText = "DELETE FROM Interval WHERE id = @intervalId"
                    Command.Parameters.AddWithValue("@intervalId", ID)
                    Command.ExecuteScalar()
                End With
            Catch ex As Exception
                WriteToLogFile(ex)
            End Try

        End Sub
    End Structure
#End Region

#Region "Properties"
    ''' <summary>
    ''' Returns Nothing until LoadCalendar has run. Its keys are row ids as text, the form
    ''' DeleteIntervals removes by.
    ''' </summary>
    Public ReadOnly Property Intervals() As Collection
        Get
            Return m_Intervals
        End Get
    End Property

    ''' <summary>
    ''' Lazy creation under m_SyncRoot makes concurrent first reads share one instance. Every read
    ''' takes the lock, not only the first.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As Calendar
        Get
            SyncLock m_SyncRoot
                If _Instance Is Nothing Then
                    _Instance = New Calendar()
                End If
                Return _Instance
            End SyncLock
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Rebuilds Intervals from every row of the Interval table on a connection it opens itself,
    ''' closing it after a full read.
    ''' </summary>
    Public Sub LoadCalendar()
        Dim IntervalsData As DataSet
        Dim rowConfig As DataRow
        Dim FromDate As DateTime
        Dim ToDate As DateTime
        Dim Connection As OleDbConnection
        Dim Adapter As OleDbDataAdapter
        Dim RecordNumber As Integer
        Dim Interval As Interval

        'apro la connessione
        Resource = ResourceManagerContainer.Instance
        ' If the connection fails, the user is told, the error is logged, and Intervals is left as
        ' it was.
        Try
            Connection = New OleDbConnection()
            Connection.ConnectionString = IniConfig.Instance.ConnectionRubrica
            Connection.Open()
        Catch Exc As Exception
            MsgBox(IniConfig.Instance.DataSource & " " & Resource.Resourcer.GetString("each of them doesn't answer, calendar aborting..."), MsgBoxStyle.Critical, Resource.Resourcer.GetString("Warning"))
            WriteToLogFile(Exc)
            Return
        End Try

        'carico gli intervalli
        Try
            Adapter = New OleDbDataAdapter()
            Adapter.SelectCommand = Connection.CreateCommand()
            ' Runs before the select so that every enableEmail read below is a Boolean. Assigning
            ' a DBNull to the Boolean field would throw and end the load.
            CheckEmail(Connection)
            IntervalsData = New DataSet()
            Adapter.SelectCommand.CommandText = "SELECT * FROM Interval"
            Adapter.Fill(IntervalsData, "Interval")
            ' Replaced before any row is read, so a failure inside the loop leaves a partly filled
            ' collection.
            m_Intervals = New Collection()
            'valori di partenza del ciclo 
            RecordNumber = -1
            For Each rowConfig In IntervalsData.Tables("Interval").Rows
                Interval = New Interval()
                Interval.ID = CLng(Trim(rowConfig("id")))
                FromDate = rowConfig("startDate")
                ToDate = rowConfig("stopDate")
                Interval.ContactId = rowConfig("contactId")
                Interval.ContactType = rowConfig("contactType")
                Interval.EnableSMS = rowConfig("enableSMS")
                Interval.EnableEmail = rowConfig("enableEmail")
                ' Month, day, hour and minute are kept and the year is replaced by the current
                ' one, and seconds are dropped. Example: a row starting 5 March 2019 at 09:30
                ' loads as 5 March of this year at 09:30.
                Dim p1 As String = "#" & FromDate.Month & "/" & FromDate.Day & "/" & Now.Year & " " & FromDate.Hour & ":" & FromDate.Minute & "#"
                Dim p2 As String = "#" & ToDate.Month & "/" & ToDate.Day & "/" & Now.Year & " " & ToDate.Hour & ":" & ToDate.Minute & "#"
                ' An end that doesn't exist this year, such as 29 February outside a leap year,
                ' falls back to 1 January of this year at midnight. When neither end is a valid
                ' date, the row is skipped.
                If IsDate(p1) And IsDate(p2) Then
                    Interval.StartDate = CDate(p1)
                    Interval.StopDate = CDate(p2)
                    ' Adding a key already in the collection throws. The catch logs it and the
                    ' load stops there.
                    Intervals.Add(Interval, Interval.ID.ToString(), , )
                ElseIf IsDate(p1) Then
                    Interval.StartDate = CDate(p1)
                    Interval.StopDate = CDate(Now().Year & "/1/1")
                    Intervals.Add(Interval, Interval.ID.ToString(), , )
                ElseIf IsDate(p2) Then
                    Interval.StartDate = CDate(Now().Year & "/1/1")
                    Interval.StopDate = CDate(p2)
                    Intervals.Add(Interval, Interval.ID.ToString(), , )
                End If
            Next
            Connection.Close()
        Catch Exc As Exception
            WriteToLogFile(Exc)
            Return
        Finally
            IntervalsData = Nothing
            Adapter = Nothing
            Connection = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Removes a person's periods from the in-memory collection only.
    ''' </summary>
    Public Sub DeletePersonIntervals(ByVal personId As Integer)
        DeleteIntervals(personId, ContactTypeEnum.Person)
    End Sub

    ''' <summary>
    ''' Removes a group's periods from the in-memory collection only.
    ''' </summary>
    Public Sub DeleteGroupIntervals(ByVal groupId As Integer)
        DeleteIntervals(groupId, ContactTypeEnum.Group)
    End Sub

    ''' <summary>
    ''' Reads the ids of the contact's rows in start order and removes each entry from the shared
    ''' Intervals collection by its key. The table rows themselves are not deleted here. A
    ''' contactType of None leaves finalContactType at 0.
    ''' </summary>
    Private Sub DeleteIntervals(ByVal contactId As Integer, ByVal contactType As ContactTypeEnum)
        Dim finalContactType As Integer
        Dim Connection As OleDbConnection
        If contactType = ContactTypeEnum.Person Then
            finalContactType = 1
        End If
        If contactType = ContactTypeEnum.Group Then
            finalContactType = 2
        End If
        Resource = ResourceManagerContainer.Instance
        Dim Intervals As DataSet
        Dim rowConfig As DataRow
        Dim RecordNumber As Integer
        Dim IntervalId As Long
        Dim Command As OleDbCommand
        Dim Adapter As OleDbDataAdapter
        'apro la connessione
        Try
            Connection = New OleDbConnection()
            Connection.ConnectionString = IniConfig.Instance.ConnectionRubrica
            Connection.Open()
        Catch ex As Exception
            MsgBox(IniConfig.Instance.DataSource & " " & Resource.Resourcer.GetString("each of them doesn't answer, calendar aborting..."), MsgBoxStyle.Critical, Resource.Resourcer.GetString("Warning"))
            WriteToLogFile(ex)
            Return
        End Try

        'carico gli intervalli
        Try
            Command = Connection.CreateCommand()
            Command.CommandText = "SELECT * FROM Interval WHERE contactId = @contactId AND contactType = @contactType ORDER BY startDate ASC"
            Command.Parameters.AddWithValue("@contactId", contactId)
            Command.Parameters.AddWithValue("@contactType", finalContactType)
            Adapter = New OleDbDataAdapter()
            Adapter.SelectCommand = Command
            Intervals = New DataSet()
            Adapter.Fill(Intervals, "Interval")
            'valori di partenza del ciclo
            RecordNumber = -1
            For Each rowConfig In Intervals.Tables("Interval").Rows
                IntervalId = CLng(Trim(rowConfig("id")))
                ' Me is needed because the local DataSet named Intervals hides the property. A key
                ' missing from the collection, or a collection never loaded, makes this throw. The
                ' catch logs it and the remaining rows are not removed.
                Me.Intervals.Remove(IntervalId.ToString())
            Next
            Connection.Close()
        Catch ex As Exception
            WriteToLogFile(ex)
            Return
        Finally
            Intervals = Nothing
            Adapter = Nothing
            Connection = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Sets every null enableEmail to True so LoadCalendar can read the flag as a Boolean. A
    ''' failure is logged and loading continues.
    ''' </summary>
    Private Sub CheckEmail(ByVal cxn As OleDbConnection)
        Dim command As OleDbCommand
        Try
            command = cxn.CreateCommand()
            command.CommandText = "UPDATE Interval SET enableEmail=True WHERE enableEmail IS NULL"
            command.ExecuteNonQuery()
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub
#End Region

End Class
