' Keeps the phone book in memory as one shared instance: people and groups keyed by name, loaded
' from the OleDb database given by IniConfig.Instance.ConnectionRubrica and written back to it.
' LoadPhoneBookTable must run before any lookup, because the two lists stay Nothing until it
' replaces them. It reads groups, people, memberships, categories and areas in that order, so each
' membership row can resolve both sides by ID. Person and Group are structures, so callers get
' copies. Their lists and the MemberOfGroup objects inside them are reference types shared by
' every copy, which is how membership adds and priority changes reach the stored entries. Group
' priority moves renumber members in memory and persist the new numbers at once, while
' AggiornaListaReperibili picks the current on-call entry from the Calendar intervals.
Imports System.Drawing
Imports Utility

Public Class People

    ''' <summary>
    ''' Sms and Email take the implicit values 1 and 2, so Or-ing both gives 3, which is Both; None
    ''' is 0. AggiornaListaReperibili builds its value this way, so reordering these members would
    ''' change what it produces.
    ''' </summary>
    Public Enum AvailableActions
        None
        Sms
        Email
        Both
    End Enum
    ''' <summary>
    ''' Read-only snapshot of who is on call: a person or group ID and name, with IsGroup telling
    ''' which list the ID belongs to. An ID of 0 stands for nobody on call.
    ''' </summary>
    Public Structure Available
        Private _ID As Integer
        Private _Name As String
        Private _IsGroup As Boolean
        Public Sub New(ByVal intID As Integer, ByVal strName As String, ByVal blnIsGroup As Boolean)
            _Name = strName
            _ID = intID
            _IsGroup = blnIsGroup
        End Sub

        Public ReadOnly Property ID() As Integer
            Get
                Return _ID
            End Get
        End Property
        Public ReadOnly Property Name() As String
            Get
                Return _Name
            End Get
        End Property
        Public ReadOnly Property IsGroup() As Boolean
            Get
                Return _IsGroup
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' Set together with mCurrentAvailable by AggiornaListaReperibili; None when nobody is on call
    ''' or the matching period enables neither channel.
    ''' </summary>
    Public mSendAction As AvailableActions
    Public mCurrentAvailable As Available
    ''' <summary>
    ''' Keyed by person name and Nothing until LoadPhoneBookTable runs. StorePeople writes entries
    ''' back under the same key, so a person's name has to match its key and stay unique, since Add
    ''' throws on a repeated key.
    ''' </summary>
    Private _Persone As SortedList(Of String, Person)
    Private _Gruppi As SortedList(Of String, Group)

    ''' <summary>
    ''' Lazily created single instance handed out by Instance; syncObject guards its creation.
    ''' </summary>
    Private Shared mRubrica As People

    Private Shared syncObject As New Object()

    ''' <summary>
    ''' The list itself is returned, not a copy, so a caller's adds and removals change the shared
    ''' data directly.
    ''' </summary>
    Public ReadOnly Property Persone() As SortedList(Of String, Person)
        Get
            Return _Persone
        End Get
    End Property

    Public ReadOnly Property Gruppi() As SortedList(Of String, Group)
        Get
            Return _Gruppi
        End Get
    End Property

    ''' <summary>
    ''' The lock makes concurrent first calls share one object. Creation does not load anything:
    ''' LoadPhoneBookTable still has to be called before the lists or the Find methods are used.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As People
        Get
            SyncLock (syncObject)
                If (mRubrica Is Nothing) Then
                    Dim temp As New People()
                    mRubrica = temp
                End If

                Return mRubrica
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Returns the entry set by the last AggiornaListaReperibili call; ID 0 when nobody was on call
    ''' then.
    ''' </summary>
    Public ReadOnly Property Reperibile() As Available
        Get
            Return mCurrentAvailable
        End Get
    End Property

    ''' <summary>
    ''' Sets the current on-call entry, and what it is sent, from the calendar period that holds the
    ''' present time. With no such period the entry is empty (ID 0) and nothing is sent.
    ''' </summary>
    Public Sub AggiornaListaReperibili()
        Dim objAvailable As New Available(0, String.Empty, False)
        Dim enmAction As AvailableActions = AvailableActions.None
        ' Taking Now once means every interval is tested against the same moment, even if the loop
        ' runs across a clock tick.
        Dim dtmNow As DateTime = Now
        Try
            If Calendar.Instance.Intervals IsNot Nothing Then
                For Each objInterval As Calendar.Interval In Calendar.Instance.Intervals
                    ' Start is inclusive and stop exclusive, so when one period stops at time T
                    ' and the next starts at T, only the later one matches at T.
                    If objInterval.StartDate <= dtmNow AndAlso dtmNow < objInterval.StopDate Then
                        If objInterval.ContactType = Calendar.ContactTypeEnum.Group Then
                            ' ContactId is trimmed text; CInt throws on a non-numeric value, and
                            ' since no earlier iteration has set anything, the Catch leaves the
                            ' empty entry and None as the result.
                            Dim objGroup As Group = FindGroupById(CInt(Trim(objInterval.ContactId)))
                            ' FindGroupById returns the default structure, with ID 0, when no
                            ' loaded group has that ID; such a period is skipped and the search
                            ' goes on, so the first period whose contact exists wins.
                            If objGroup.ID = 0 Then Continue For
                            objAvailable = New Available(objGroup.ID, objGroup.Name, True)
                        Else
                            Dim objPerson As Person = FindPersonById(CInt(Trim(objInterval.ContactId)))
                            If objPerson.ID = 0 Then Continue For
                            objAvailable = New Available(objPerson.ID, objPerson.Name, False)
                        End If
                        ' Flags are Or-ed onto None: SMS alone gives Sms (1), SMS and email give 1
                        ' Or 2 = 3, which is Both.
                        If objInterval.EnableSMS Then enmAction = enmAction Or AvailableActions.Sms
                        If objInterval.EnableEmail Then enmAction = enmAction Or AvailableActions.Email
                        ' Only the first matching period counts; any later overlapping period is
                        ' ignored.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
        ' Assigned after the Try, so both fields are replaced on every call, also when the loop
        ' failed or Intervals is Nothing.
        mCurrentAvailable = objAvailable
        mSendAction = enmAction
    End Sub

    ''' <summary>
    ''' Rebuilds both in-memory lists from the database. Each Add keys by name and throws on a
    ''' repeated name or key; the Catch logs that and the load ends with the remaining rows unread.
    ''' </summary>
    Public Sub LoadPhoneBookTable()

        Dim objDataSet As DataSet
        Dim objDataAdapter As OleDb.OleDbDataAdapter
        Dim objDataRow As DataRow
        Dim strAreaName As String
        Dim strCategoryName As String
        Dim objConnection As OleDb.OleDbConnection
        Dim objGroup As Group
        Dim objPerson As Person

        Try

            ' Replacing the lists first means a failed load leaves them partly filled rather than
            ' holding the previous contents.
            _Gruppi = New SortedList(Of String, Group)
            _Persone = New SortedList(Of String, Person)

            'If there isn't a PhoneBook.mdb file then we can create it and creates all the tables
            Rubrica.CreateDatabase()

            objConnection = New OleDb.OleDbConnection

            objConnection.ConnectionString = Utility.IniConfig.Instance.ConnectionRubrica
            objConnection.Open()

            objDataAdapter = New OleDb.OleDbDataAdapter
            objDataSet = New DataSet()

            ' One select command serves the groups and a second the people; later tables reuse the
            ' second by changing only its text, and each Fill adds a named table to the same
            ' DataSet.
            objDataAdapter.SelectCommand = objConnection.CreateCommand()

            objGroup.Members = New List(Of MemberOfGroup)

            objDataAdapter.SelectCommand.CommandText = "SELECT * FROM Gruppi"
            objDataAdapter.Fill(objDataSet, "Gruppi")

            ' Groups with an empty name are dropped because the name is their key. A row whose
            ' Load failed before setting the name has Name Nothing, which VB compares equal to an
            ' empty string, so it is dropped too; people below follow the same rule.
            For Each objDataRow In objDataSet.Tables("Gruppi").Rows
                objGroup = New Group
                objGroup.Load(objDataRow)

                If objGroup.Name <> String.Empty Then
                    Gruppi.Add(objGroup.Name, objGroup)
                End If

            Next objDataRow

            objDataAdapter.SelectCommand = objConnection.CreateCommand()

            objDataAdapter.SelectCommand.CommandText = "SELECT * FROM Persone"
            objDataAdapter.Fill(objDataSet, "Persone")

            For Each objDataRow In objDataSet.Tables("Persone").Rows

                objPerson = New Person
                objPerson.Load(objDataRow)

                If objPerson.Name <> String.Empty Then
                    Persone.Add(objPerson.Name, objPerson)
                End If

            Next objDataRow

            ' Memberships are read only after both lists exist, since each row is resolved by
            ' group ID and person ID against them.
            objDataAdapter.SelectCommand.CommandText = "SELECT * FROM GruppoPersona"
            objDataAdapter.Fill(objDataSet, "GruppoPersona")

            For Each objDataRow In objDataSet.Tables("GruppoPersona").Rows

                objGroup = Me.FindGroupById(CType(Trim(CStr(objDataRow(GRUPPOPERSONA_GRUPPO))), Integer))
                objPerson = Me.FindPersonById(CType(Trim(CStr(objDataRow(GRUPPOPERSONA_PERSONA))), Integer))

                ' In VB string comparison Nothing equals an empty string, so this skips rows whose
                ' group or person ID matched no loaded entry; the Find methods then return a
                ' default structure with Name Nothing.
                If objGroup.Name <> Nothing AndAlso objPerson.Name <> Nothing Then
                    ' Item returns a copy of the Group structure, but Members is a shared List, so
                    ' adding through the copy changes the stored group. The priority comes from
                    ' the row as trimmed text converted to Integer.
                    Dim objGroupDB As Group = _Gruppi.Item(objGroup.Name)
                    objGroupDB.Members.Add(New People.MemberOfGroup(objPerson, CType(Trim(CStr(objDataRow(GRUPPOPERSONA_PRIORITA))), Integer)))

                    Dim objPersonDB As People.Person = _Persone.Item(objPerson.Name)
                    ' Groups is a SortedList keyed and valued by group name; a person listed twice
                    ' in the same group makes this Add throw, which ends the load.
                    objPersonDB.Groups.Add(objGroup.Name, objGroup.Name)

                End If

            Next objDataRow


            objDataAdapter.SelectCommand.CommandText = "SELECT * FROM Categoria"
            objDataAdapter.Fill(objDataSet, "Categoria")

            For Each objDataRow In objDataSet.Tables("Categoria").Rows

                ' Category and area rows are joined to people only, by person ID. Names go into a
                ' Collection keyed by the name itself, so a repeated name for one person throws.
                objPerson = Me.FindPersonById(CType(Trim(CStr(objDataRow(CATEGORIA_IDPERSONA))), Integer))
                strCategoryName = Trim(CStr(objDataRow(CATEGORIA_NOME)))

                If objPerson.Name <> String.Empty Then
                    Dim objPersonDB As People.Person = _Persone.Item(objPerson.Name)
                    objPersonDB.Categories.Add(strCategoryName, strCategoryName)
                End If

            Next objDataRow

            objDataAdapter.SelectCommand.CommandText = "SELECT * FROM Area"
            objDataAdapter.Fill(objDataSet, "Area")

            For Each objDataRow In objDataSet.Tables("Area").Rows
                objPerson = Me.FindPersonById(CType(Trim(CStr(objDataRow(AREA_IDPERSONA))), Integer))
                strAreaName = Trim(CStr(objDataRow(AREA_NOME)))
                If objPerson.Name <> String.Empty Then
                    Dim objPersonDB As People.Person = _Persone.Item(objPerson.Name)
                    objPersonDB.Areas.Add(strAreaName, strAreaName)
                End If
            Next objDataRow

            objConnection.Close()

        Catch ex As Exception
            WriteToLogFile(ex)
        Finally
            objDataSet = Nothing
            objDataAdapter = Nothing
            objConnection = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Changes memberships in the database only: a non-zero IdgroupDelete removes the person's row
    ''' for that group, and a non-zero IdgroupInsert adds one with the given priority. Passing 0
    ''' skips that step, so the same call serves a move, a pure add or a pure removal. The in-memory
    ''' lists are not touched.
    ''' </summary>
    Public Sub UpdateMembers(ByVal Connection As OleDb.OleDbConnection, ByVal IdgroupDelete As Integer, ByVal IdgroupInsert As Integer, ByVal NamePerson As String, ByVal Priority As Integer)

        Dim objDataRow As DataRow
        Dim strIDPerson As String

        strIDPerson = String.Empty

        Try

            Dim objDataAdapter As New OleDb.OleDbDataAdapter
            Dim objDataTable As New DataTable

            objDataAdapter.SelectCommand = Connection.CreateCommand()
            objDataAdapter.SelectCommand.CommandText = "SELECT * FROM Persone WHERE Persone.Nome=@Nome"
            objDataAdapter.SelectCommand.Parameters.AddWithValue("@Nome", NamePerson)
            objDataAdapter.Fill(objDataTable)

            ' The person ID is looked up by name; with several rows the last one wins, and with
            ' none it stays an empty string, which is still sent as the ID parameter.
            For Each objDataRow In objDataTable.Rows
                strIDPerson = Trim(CStr(objDataRow(PERSONA_ID)))
            Next objDataRow

            Dim objCommand As OleDb.OleDbCommand

            If IdgroupDelete <> 0 Then
                objCommand = Connection.CreateCommand()
                ' OleDb binds parameters by position, not by name, so the AddWithValue calls must
                ' follow the order of the placeholders in the text.
                objCommand.CommandText = "DELETE FROM GruppoPersona WHERE IDPersona=@IDPersona AND IDGruppo=@IDGruppo"
                objCommand.Parameters.AddWithValue("@IDPersona", strIDPerson)
                objCommand.Parameters.AddWithValue("@IDGruppo", IdgroupDelete)
                ' ExecuteScalar runs a statement that returns no rows here; only its side effect
                ' matters.
                objCommand.ExecuteScalar()
                objCommand.Parameters.Clear()
            End If

            If IdgroupInsert <> 0 Then
                objCommand = Connection.CreateCommand()

                objCommand.CommandText = "INSERT INTO GruppoPersona " & _
                                            "(IDGruppo, IDPersona, Priorita) " & _
                                            "VALUES (@IDGruppo, @IDPersona, @Priorita)"

                objCommand.Parameters.AddWithValue("@IDGruppo", IdgroupInsert)
                objCommand.Parameters.AddWithValue("@IDPersona", strIDPerson)
                objCommand.Parameters.AddWithValue("@Priorita", Priority)

                objCommand.ExecuteScalar()
                objCommand.Parameters.Clear()
            End If

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Rewrites a person's categories in the database from the in-memory Person: every Categoria
    ''' row for the ID is deleted, then one row is inserted per name in Categories. Persone must
    ''' hold NamePerson as a key; Item throws KeyNotFoundException otherwise, and the Catch logs it.
    ''' </summary>
    Public Sub UpdateCategory(ByVal Connection As OleDb.OleDbConnection, ByVal NamePerson As String)

        Dim objDataRow As DataRow
        Dim strIDPerson As String
        Dim objCommand As OleDb.OleDbCommand
        Dim objPersona As Person
        Dim objResult As Object

        strIDPerson = String.Empty

        Try

            Dim objDataAdapter As New OleDb.OleDbDataAdapter
            Dim objDataTable As New DataTable

            objDataAdapter.SelectCommand = Connection.CreateCommand()
            objDataAdapter.SelectCommand.CommandText = "SELECT * FROM Persone WHERE Persone.Nome=@Nome"
            objDataAdapter.SelectCommand.Parameters.AddWithValue("@Nome", NamePerson)
            objDataAdapter.Fill(objDataTable)

            'controllo se la persona è già presente
            For Each objDataRow In objDataTable.Rows
                strIDPerson = Trim(CStr(objDataRow(PERSONA_ID)))
            Next objDataRow

            '-----------------CATEGORIES----------------------------
            objCommand = Connection.CreateCommand()

            objCommand.CommandText = "DELETE FROM Categoria WHERE @IDPersona=IDPersona"
            objCommand.Parameters.AddWithValue("@IDPersona", strIDPerson)
            objResult = objCommand.ExecuteScalar()
            objCommand.Parameters.Clear()


            objPersona = Persone.Item(NamePerson)

            ' The same command object is reused for every insert; clearing the parameters after
            ' each run keeps positional binding to just the two values of the next row.
            For Each strCategoryName As String In objPersona.Categories
                objCommand.CommandText = "INSERT INTO Categoria (IDPersona, Nome) " & _
                        "VALUES (@IDPersona, @Nome)"
                objCommand.Parameters.AddWithValue("@IDPersona", strIDPerson)
                objCommand.Parameters.AddWithValue("@Nome", strCategoryName)
                objCommand.ExecuteScalar()
                objCommand.Parameters.Clear()

            Next

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same delete-then-insert rewrite as UpdateCategory, applied to the Area table and the
    ''' person's Areas collection.
    ''' </summary>
    Public Sub UpdateAreas(ByVal Connection As OleDb.OleDbConnection, ByVal NamePerson As String)

        Dim objDataRow As DataRow
        Dim strIDPerson As String

        strIDPerson = String.Empty

        Try

            Dim objDataAdapter As New OleDb.OleDbDataAdapter
            Dim objDataTable As New DataTable

            objDataAdapter.SelectCommand = Connection.CreateCommand()
            objDataAdapter.SelectCommand.CommandText = "SELECT * FROM Persone WHERE Persone.Nome=@Nome"
            objDataAdapter.SelectCommand.Parameters.AddWithValue("@Nome", NamePerson)
            objDataAdapter.Fill(objDataTable)

            For Each objDataRow In objDataTable.Rows
                strIDPerson = Trim(CStr(objDataRow(PERSONA_ID)))
            Next objDataRow

            '-----------------AREAS----------------------------
            Dim objCommand = Connection.CreateCommand()
            Dim objPersona As Person
            Dim objResult As Object

            objCommand.CommandText = "DELETE FROM Area WHERE @IDPersona=IDPersona"
            objCommand.Parameters.AddWithValue("@IDPersona", strIDPerson)
            objResult = objCommand.ExecuteScalar()
            objCommand.Parameters.Clear()

            objPersona = Persone.Item(NamePerson)

            For Each strAreaName As String In objPersona.Areas
                objCommand.CommandText = "INSERT INTO Area (IDPersona, Nome) " & _
                        "VALUES (@IDPersona, @Nome)"

                objCommand.Parameters.AddWithValue("@IDPersona", strIDPerson)
                objCommand.Parameters.AddWithValue("@Nome", strAreaName)
                objCommand.ExecuteScalar()

                objCommand.Parameters.Clear()

            Next

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Linear scan over the values. When no person has the ID the function falls off its end and
    ''' returns the default structure: ID 0, Name Nothing and every list Nothing; callers test ID or
    ''' Name for that case.
    ''' </summary>
    Public Function FindPersonById(ByVal intID As Integer) As Person
        Dim objPersona As Person

        For Each objPersona In _Persone.Values
            If objPersona.ID = intID Then
                Return objPersona
            End If
        Next

    End Function

    Public Function FindPersonByName(ByVal strName As String) As Person
        Dim objPersona As Person

        For Each objPersona In _Persone.Values
            If objPersona.Name = strName Then
                Return objPersona
            End If
        Next

    End Function

    ''' <summary>
    ''' SortedList values come in key order, so if two people share a phone number the one whose
    ''' name sorts first is returned.
    ''' </summary>
    Public Function FindPersonByPhone(ByVal strPhone As String) As Person
        Dim objPersona As Person

        For Each objPersona In _Persone.Values
            If objPersona.Phone = strPhone Then
                Return objPersona
            End If
        Next

    End Function

    Public Function FindGroupById(ByVal intID As Integer) As Group
        Dim objGroup As Group

        For Each objGroup In _Gruppi.Values
            If objGroup.ID = intID Then
                Return objGroup
            End If
        Next

    End Function

    Public Function FindGroupByName(ByVal Name As String) As Group
        Dim objGroup As Group

        For Each objGroup In _Gruppi.Values
            If objGroup.Name = Name Then
                Return objGroup
            End If
        Next

    End Function

    ''' <summary>
    ''' Saves every person, then every group, through one connection opened from
    ''' IniConfig.Instance.ConnectionRubrica. Memberships, categories and areas are not written
    ''' here; UpdateMembers, UpdateCategory and UpdateAreas handle those.
    ''' </summary>
    Public Sub StorePeople()

        Dim objConnection As OleDb.OleDbConnection
        Dim objPerson As Person
        Dim objGroup As Group

        Try

            objConnection = New OleDb.OleDbConnection
            objConnection.ConnectionString = Utility.IniConfig.Instance.ConnectionRubrica
            objConnection.Open()

            ' Person and Group are Structures: the loops run over copies, and the ID that Store
            ' gives a new entry is written back to the list.
            'Person
            For Each objPerson In New List(Of Person)(_Persone.Values)
                ' The snapshot List is also needed because assigning through the SortedList
                ' indexer while enumerating its own Values would make the enumerator throw. Store
                ' returns True only when it has just assigned a new ID, so only those entries are
                ' written back.
                If objPerson.Store(objConnection) Then _Persone(objPerson.Name) = objPerson
            Next

            'Group
            For Each objGroup In New List(Of Group)(_Gruppi.Values)
                If objGroup.Store(objConnection) Then _Gruppi(objGroup.Name) = objGroup
            Next

            objConnection.Close()
        Catch ex As Exception
            WriteToLogFile(ex)
            Return
        End Try
    End Sub


    ''' <summary>
    ''' A group as loaded from a Gruppi row. Members is a List shared among copies; the priority
    ''' methods change MemberOfGroup objects in it and then persist the numbers with
    ''' UpdateGruppoPersona, which matches on ID, so ID must be loaded first. A lower Priority
    ''' number ranks higher: IncreasePriority subtracts one.
    ''' </summary>
    Public Structure Group
        Public Name As String
        Public Description As String
        Public Color As Color
        Public Members As List(Of MemberOfGroup)
        Public ID As Integer

        'This function stores the group in the Gruppi table
        Public Function Store(ByVal Connection As OleDb.OleDbConnection, Optional ByVal blnEdit As Boolean = False) As Boolean

            'This stores the result and is used for the ID
            Dim objResult As Object
            Dim objCommand As OleDb.OleDbCommand

            ' True only when ID was 0 and a new identity was read back; saving a group that
            ' already has an ID also gives False, so False alone does not mean the save failed.
            Store = False

            Try

                objCommand = Connection.CreateCommand()

                '---Group----
                objCommand.CommandText = "SELECT ID " & _
                                         "FROM Gruppi " & _
                                         "WHERE Gruppi.Nome=@Nome"
                objCommand.Parameters.AddWithValue("@Nome", Name)
                ' ExecuteScalar returns Nothing when no row matches, which is how a new group name
                ' is told from an existing one.
                objResult = objCommand.ExecuteScalar()
                objCommand.Parameters.Clear()

                If objResult Is Nothing Then ' If the group doesn't exists then create it
                    If blnEdit <> True Then
                        objCommand.CommandText = "INSERT INTO Gruppi " & _
                                                    "(Nome, Descrizione, Colore) " & _
                                                    "VALUES (@Nome, @Descrizione, @Colore)"
                        objCommand.Parameters.AddWithValue("@Nome", Name)
                        objCommand.Parameters.AddWithValue("@Descrizione", Description)
                        ' Color.Name gives the known color name, or eight hex digits of the ARGB
                        ' value for other colors; Load turns the stored text back into a Color
                        ' either by name or by hex pairs.
                        objCommand.Parameters.AddWithValue("@Colore", Color.Name)
                    End If
                Else
                    ' Parameters follow the placeholder order of this statement, Descrizione,
                    ' Colore, then Nome for the WHERE clause, because OleDb binds by position.
                    objCommand.CommandText = "UPDATE Gruppi SET Descrizione=@Descrizione, Colore=@Colore " & _
                                             "WHERE Gruppi.Nome=@Nome"
                    objCommand.Parameters.AddWithValue("@Descrizione", Description)
                    objCommand.Parameters.AddWithValue("@Colore", Color.Name)
                    objCommand.Parameters.AddWithValue("@Nome", Name)
                End If

                objCommand.ExecuteScalar()

                If Me.ID = 0 Then

                    ' @@IDENTITY returns the last autonumber created on this connection, so it has
                    ' to run on the same connection right after the INSERT.
                    objCommand.CommandText = "SELECT @@IDENTITY"
                    objResult = objCommand.ExecuteScalar()

                    If objResult IsNot Nothing Then
                        If Not IsDBNull(objResult) Then
                            ' The value comes back as a numeric object; converting through Double
                            ' and then CInt yields the Integer ID.
                            Me.ID = CInt(CDbl(objResult))
                            Store = True
                        End If
                    End If

                End If

            Catch ex As Exception
                WriteToLogFile(ex)
                Store = False
            End Try


        End Function

        ''' <summary>
        ''' Fills the group from a Gruppi row; the ID text is trimmed and converted to Integer
        ''' implicitly. Description and Color stay unset when their column is DBNull. When the row
        ''' reads without error Members ends as an empty list, which LoadPhoneBookTable fills later
        ''' from GruppoPersona.
        ''' </summary>
        Public Sub Load(ByVal Row As DataRow)
            Try


                Me.ID = Trim(CStr(Row(GRUPPI_ID)))
                Me.Name = Trim(CStr(Row(GRUPPI_NOME)))

                If Not IsDBNull(Row(GRUPPI_DESCRIZIONE)) Then
                    Me.Description = Trim(CStr(Row(GRUPPI_DESCRIZIONE)))
                End If

                If Not IsDBNull(Row(GRUPPI_COLORE)) Then
                    ' Text starting with COLORE_ARGB is read as four two-character hex pairs at
                    ' positions 1, 3, 5 and 7, passed as alpha, red, green and blue; pairs ff, 33,
                    ' 66, 99 would give 255, 51, 102, 153. Any other text is looked up as a color
                    ' name.
                    If InStr(CStr(Row(GRUPPI_COLORE)), COLORE_ARGB) = 1 Then   'win32 color
                        Me.Color = System.Drawing.Color.FromArgb( _
                                                Convert.ToInt16(Mid(CStr(Row(GRUPPI_COLORE)), 1, 2), 16), _
                                                Convert.ToInt16(Mid(CStr(Row(GRUPPI_COLORE)), 3, 2), 16), _
                                                Convert.ToInt16(Mid(CStr(Row(GRUPPI_COLORE)), 5, 2), 16), _
                                                Convert.ToInt16(Mid(CStr(Row(GRUPPI_COLORE)), 7, 2), 16))

                    Else
                        Me.Color = System.Drawing.Color.FromName(Trim(CStr(Row(GRUPPI_COLORE))))
                    End If

                End If

                Me.Members = New List(Of People.MemberOfGroup)

            Catch ex As Exception
                WriteToLogFile(ex)
                Return
            End Try

        End Sub


        ''' <summary>
        ''' Highest priority number in Members, which is also the number of the last level; 0 for an
        ''' empty group. Members at 1, 2, 2, 3 give 3.
        ''' </summary>
        Public Function iGetMaxPriority() As Integer

            Dim objSchedule As MemberOfGroup

            iGetMaxPriority = 0

            For Each objSchedule In Members
                If iGetMaxPriority < objSchedule.GetPriority Then
                    iGetMaxPriority = objSchedule.GetPriority
                End If
            Next

        End Function

        ''' <summary>
        ''' Counts members at priority p; the shift routines use a count of 0 to tell that a level
        ''' has become empty.
        ''' </summary>
        Public Function iCountMembers(ByVal p As Integer) As Integer

            Dim objSchedule As MemberOfGroup

            iCountMembers = 0

            For Each objSchedule In Members
                If p = objSchedule.GetPriority Then
                    iCountMembers += 1
                End If
            Next objSchedule

        End Function



        ''' <summary>
        ''' With SetAutomatically = 1 the timeout is split evenly over the priority levels, counting
        ''' at least one level: timeout 60 with levels up to 4 gives 15. CType rounds the Double to
        ''' the nearest Integer, halves to even, so 50 / 3 gives 17 and 10 / 4 gives 2. Any other
        ''' SetAutomatically value returns UserInputedMinutes unchanged.
        ''' </summary>
        Public Function iGetHierarchyInterval(ByVal UserInputedMinutes As Integer, ByVal SetAutomatically As Integer, ByVal NotificationTimeout As Integer) As Integer


            If SetAutomatically = 1 Then
                Dim MaxPriority As Integer = iGetMaxPriority()
                If MaxPriority = 0 Then
                    MaxPriority = 1
                End If
                Return CType(NotificationTimeout / MaxPriority, Integer)
            Else
                Return UserInputedMinutes
            End If

        End Function

        ''' <summary>
        ''' Members are matched by Name, not by ID.
        ''' </summary>
        Public Function MemberExists(ByVal p As Person) As Boolean

            Dim schedule As MemberOfGroup
            Dim objMember As Person

            MemberExists = False

            For Each schedule In Members
                objMember = schedule.GetMember()

                If objMember.Name = p.Name Then
                    MemberExists = True
                    Exit For
                End If
            Next

        End Function


        ''' <summary>
        ''' Returns the MemberOfGroup for the name, or Nothing because it is a class, so callers
        ''' must check the result before use.
        ''' </summary>
        Public Function GetMember(ByVal mName As String) As MemberOfGroup

            Dim schedule As MemberOfGroup
            Dim objMember As Person

            For Each schedule In Members
                objMember = schedule.GetMember()

                If objMember.Name = mName Then
                    Return schedule
                End If
            Next

            Return Nothing

        End Function


        ''' <summary>
        ''' Returns a non-generic SortedList of Person keyed by name. With UseHierarchy 0 or
        ''' Priority 0 every member is included, otherwise only those at exactly that priority; two
        ''' members with the same name make Add throw.
        ''' </summary>
        Public Function GetMembers(ByVal Priority As Integer) As SortedList
            Dim objMember As MemberOfGroup
            Dim objMembers As New SortedList

            For Each objMember In Members
                If (IniConfig.Instance.UseHierarchy = 0 Or Priority = 0 Or objMember.GetPriority = Priority) Then
                    objMembers.Add(objMember.GetMember().Name, objMember.GetMember())
                End If
            Next
            Return objMembers
        End Function


        ''' <summary>
        ''' Removes the member from the in-memory list only, then closes any gap in the numbering
        ''' through LowerPriorities, which writes the renumbered members to the database. The
        ''' removed person's GruppoPersona row is not deleted here.
        ''' </summary>
        Public Sub MemberRemove(ByVal p As Person)

            Dim schedule As MemberOfGroup
            Dim objMember As Person


            For Each schedule In Members
                objMember = schedule.GetMember()

                If objMember.Name = p.Name Then
                    ' Removing inside For Each works only because Exit For follows at once;
                    ' continuing the loop after changing the list would make the enumerator throw.
                    Members.Remove(schedule)
                    ' Raise the priority of all lower priority members of 1
                    LowerPriorities(schedule.GetPriority())
                    Exit For
                End If
            Next

        End Sub


        ''' <summary>
        ''' Moves the named member one level up (number minus one); RaisePriorities then writes it
        ''' and, if its old level is now empty and not the last, pulls every later level up by one.
        ''' Example: A 1, B 2, C 3; raising B gives B 1, level 2 is empty, so C becomes 2: A 1, B 1,
        ''' C 2.
        ''' </summary>
        Public Sub IncreasePriority(ByVal MName As String)

            Dim schedule As MemberOfGroup
            Dim objMember As Person

            For Each schedule In Members
                objMember = schedule.GetMember()

                If objMember.Name = MName Then
                    Dim Priority As Integer = schedule.GetPriority()
                    ' MemberOfGroup is a class, so SetPriority on the loop variable changes the
                    ' object held in Members.
                    schedule.SetPriority(Priority - 1)
                    RaisePriorities(schedule)
                    Exit For
                End If

            Next

        End Sub


        ''' <summary>
        ''' Moves the named member one level down (number plus one); RaisePriority then renumbers.
        ''' If it was alone at its old level, every member above that number drops by one, itself
        ''' included, so it joins the next level: A 1, B 2, C 3 becomes A 1, B 2, C 2. If others
        ''' shared its level only it is written: A 1, B 2, D 2, C 3 becomes A 1, D 2, B 3, C 3.
        ''' </summary>
        Public Sub DecreasePriority(ByVal MName As String)

            Dim schedule As MemberOfGroup
            Dim objMember As Person

            For Each schedule In Members
                objMember = schedule.GetMember()

                If objMember.Name = MName Then
                    Dim Priority As Integer = schedule.GetPriority()
                    schedule.SetPriority(Priority + 1)
                    RaisePriority(schedule)
                    Exit For
                End If

            Next

        End Sub


        ' This function lowers the priority of higher priority members by 1
        Private Sub LowerPriorities(ByVal StartedPriority As Integer)

            Dim schedule As MemberOfGroup
            Dim UpdateMembers As New List(Of MemberOfGroup)
            Dim ToUpdate As Boolean = False

            ' Members move only when the freed level lies below the current maximum and nobody is
            ' left on it; every member above it then drops by one. Removing the only member at 2
            ' from 1, 2, 3 turns the 3 into 2; removing the only member at the last level changes
            ' nothing, as no one is above it.
            If StartedPriority < iGetMaxPriority() Then
                If iCountMembers(StartedPriority) = 0 Then

                    For Each schedule In Members
                        If schedule.GetPriority > StartedPriority Then
                            schedule.SetPriority(schedule.GetPriority - 1)
                            UpdateMembers.Add(schedule)
                            ToUpdate = True
                        End If
                    Next schedule
                    If ToUpdate Then
                        UpdateGruppoPersona(UpdateMembers)
                    End If
                End If
            End If

            Return

        End Sub


        ' This function raises the priority of higher priority members by 1
        Private Sub RaisePriorities(ByVal StartedMember As MemberOfGroup)

            Dim schedule As MemberOfGroup
            Dim UpdateMembers As New List(Of MemberOfGroup)
            ' NewPriority is the member's old level, since IncreasePriority has already subtracted
            ' one. The moved member is written whether or not others shift.
            Dim NewPriority As Integer = StartedMember.GetPriority() + 1

            UpdateMembers.Add(StartedMember)

            ' The maximum is computed after the move, so a member leaving the last level never
            ' triggers a shift.
            If NewPriority < iGetMaxPriority() Then
                If iCountMembers(NewPriority) = 0 Then

                    For Each schedule In Members
                        If schedule.GetPriority > NewPriority Then
                            schedule.SetPriority(schedule.GetPriority - 1)
                            UpdateMembers.Add(schedule)
                        End If
                    Next schedule

                End If
            End If
            UpdateGruppoPersona(UpdateMembers)

            Return

        End Sub

        Private Sub RaisePriority(ByVal StartedMember As MemberOfGroup)

            Dim schedule As MemberOfGroup
            Dim UpdateMembers As New List(Of MemberOfGroup)
            ' NewPriority is the member's old level again, as DecreasePriority has already added
            ' one. The moved member is written in both branches: in the first it is among the
            ' members above NewPriority.
            Dim NewPriority As Integer = StartedMember.GetPriority() - 1

            If iCountMembers(NewPriority) = 0 Then

                For Each schedule In Members
                    If schedule.GetPriority > NewPriority Then
                        schedule.SetPriority(schedule.GetPriority - 1)
                        UpdateMembers.Add(schedule)
                    End If
                Next schedule
            Else
                UpdateMembers.Add(StartedMember)
            End If
            UpdateGruppoPersona(UpdateMembers)

            Return

        End Sub

        ''' <summary>
        ''' Writes each given member's priority to its GruppoPersona row, matched on this group's ID
        ''' and the member's person ID, through a connection of its own. Parameters are added in the
        ''' placeholder order Priorita, IDGruppo, IDPersona, as OleDb binds by position.
        ''' </summary>
        Private Sub UpdateGruppoPersona(ByVal UpdateMembers As List(Of MemberOfGroup))
            Dim objConnection As OleDb.OleDbConnection
            Dim objPersona As Person
            Dim objCommand As OleDb.OleDbCommand

            Try

                objConnection = New OleDb.OleDbConnection
                objConnection.ConnectionString = Utility.IniConfig.Instance.ConnectionRubrica
                objConnection.Open()

                For Each schedule As MemberOfGroup In UpdateMembers
                    objPersona = schedule.GetMember()
                    Dim Priority = schedule.GetPriority()
                    objCommand = objConnection.CreateCommand()
                    objCommand.CommandText = "UPDATE GruppoPersona SET Priorita = @Priorita Where IDGruppo=@IDGruppo AND IDPersona=@IDPersona"
                    objCommand.Parameters.AddWithValue("@Priorita", Priority)
                    objCommand.Parameters.AddWithValue("@IDGruppo", Me.ID)
                    objCommand.Parameters.AddWithValue("@IDPersona", objPersona.ID)
                    objCommand.ExecuteScalar()

                    objCommand.Parameters.Clear()
                Next schedule

                objConnection.Close()

            Catch ex As Exception
                WriteToLogFile(ex)
            End Try
        End Sub
    End Structure

    '  MemberOfGroup continene le informazioni di ogni persona appartenente al gruppo.
    '  Dunque è de facto sia persona sia gruppo. Le persone si possono però cercare senza bisogno di cercare
    '  Una persona bisogna fare fa.pers.GetMember()
    Public Class MemberOfGroup
        ''' <summary>
        ''' Person is a structure, so this field holds a copy taken at construction: later edits to
        ''' the scalar fields of the entry in Persone do not show here, though its lists are shared.
        ''' </summary>
        Dim _Persona As Person
        Dim _priority As Integer

        Public Sub New(ByVal p As Person, ByVal Priority As Integer)
            _Persona = p
            _priority = Priority
        End Sub

        Public Function GetMember() As Person
            Return _Persona
        End Function


        Public Function GetPriority() As Integer
            Return _priority
        End Function

        Public Sub SetPriority(ByVal Priority As Integer)
            _priority = Priority
        End Sub

    End Class


    ''' <summary>
    ''' A person as loaded from a Persone row. Groups holds group names as both key and value;
    ''' Categories and Areas are 1-based Collections keyed by their own values. These three are
    ''' reference types shared between copies of the structure, while the scalar fields are copied.
    ''' </summary>
    Public Structure Person
        Public Name As String
        Public Phone As String
        Public Email As String
        Public Description As String
        Public Color As Color
        Public Groups As SortedList    'Indica i gruppi di appartenenza della persona
        Public ID As Integer
        Public CategoriesFilterLogic As Boolean
        Public AreasFilterLogic As Boolean
        Public Categories As Microsoft.VisualBasic.Collection
        Public Areas As Microsoft.VisualBasic.Collection
        Private mResourceManagerContainer As ResourceManagerContainer

        'this function stores the person in the Persone table
        Public Function Store(ByVal Connection As OleDb.OleDbConnection, Optional ByVal blnEdit As Boolean = False) As Boolean

            'This stores the result and is used for the ID
            Dim objResult As Object
            Dim objCommand As OleDb.OleDbCommand

            ' As in Group.Store, the result is True only when ID was 0 and a new identity was
            ' read; blnEdit = True keeps a name not yet in the table from being inserted.
            Store = False

            Try

                objCommand = Connection.CreateCommand()

                'Person
                objCommand.CommandText = "SELECT ID " & _
                                         "FROM Persone " & _
                                         "WHERE Persone.Nome=@Nome"
                objCommand.Parameters.AddWithValue("@Nome", Name)
                objResult = objCommand.ExecuteScalar()
                objCommand.Parameters.Clear()

                ' The same SELECT by name decides between insert and update, so the name is the
                ' match key in the table as well as in memory.
                If objResult Is Nothing Then ' If the person doesn't exists then create it
                    If blnEdit <> True Then
                        objCommand.CommandText = "INSERT INTO Persone " & _
                                                    "(Nome, Descrizione, Colore, Telefono, Email, Cat_Filter_Logic, Area_Filter_Logic) " & _
                                                    "VALUES (@Nome, @Descrizione, @Colore, @Telefono, @Email, @Cat_Filter_Logic, @Area_Filter_Logic)"
                        objCommand.Parameters.AddWithValue("@Nome", Name)
                        objCommand.Parameters.AddWithValue("@Descrizione", Description)
                        objCommand.Parameters.AddWithValue("@Colore", Color.Name)
                        objCommand.Parameters.AddWithValue("@Telefono", Phone)
                        objCommand.Parameters.AddWithValue("@Email", Email)
                        objCommand.Parameters.AddWithValue("@Cat_Filter_Logic", CategoriesFilterLogic)
                        objCommand.Parameters.AddWithValue("@Area_Filter_Logic", AreasFilterLogic)
                    End If


                Else
                    ' Name is not updated: it is the WHERE key, added last to match its position
                    ' in the statement.
                    objCommand.CommandText = "UPDATE Persone SET Descrizione=@Descrizione, Colore=@Colore, Telefono=@Telefono, Email=@Email, Cat_Filter_Logic=@Cat_Filter_Logic, Area_Filter_Logic=@Area_Filter_Logic " & _
                                             "WHERE Persone.Nome=@Nome"
                    objCommand.Parameters.AddWithValue("@Descrizione", Description)
                    objCommand.Parameters.AddWithValue("@Colore", Color.Name)
                    objCommand.Parameters.AddWithValue("@Telefono", Phone)
                    objCommand.Parameters.AddWithValue("@Email", Email)
                    objCommand.Parameters.AddWithValue("@Cat_Filter_Logic", CategoriesFilterLogic)
                    objCommand.Parameters.AddWithValue("@Area_Filter_Logic", AreasFilterLogic)
                    objCommand.Parameters.AddWithValue("@Nome", Name)

                End If

                Dim cnt As Integer = objCommand.ExecuteNonQuery()

                If Me.ID = 0 Then ' If we have an Autonumber ID then execute the following
                    objCommand.CommandText = "SELECT @@IDENTITY"
                    objResult = objCommand.ExecuteScalar()

                    If objResult IsNot Nothing Then
                        If Not IsDBNull(objResult) Then
                            Me.ID = objResult
                            Store = True
                        End If

                    End If

                End If

            Catch ex As Exception
                WriteToLogFile(ex)
                Store = False
            End Try

        End Function

        ''' <summary>
        ''' Asks the user to confirm; on Yes it deletes every GruppoPersona row for intId and then
        ''' the Gruppi row with that ID, returning True. On No, or if anything throws, the result is
        ''' False. The in-memory lists are not changed.
        ''' </summary>
        Public Function RemoveGroup(ByVal Connection As OleDb.OleDbConnection, ByVal Name As String, ByVal intId As Integer) As Boolean

            Dim objResult As Object
            Dim objAnswer As MsgBoxResult = Nothing
            Dim objCommand As OleDb.OleDbCommand


            Try

                Me.mResourceManagerContainer = ResourceManagerContainer.Instance
                objAnswer = MsgBox(Me.mResourceManagerContainer.Resourcer.GetString("MSG_CONFERMA_ELIMINA_GRUPPO"), MsgBoxStyle.YesNo, Me.mResourceManagerContainer.Resourcer.GetString("MSG_TITLE_INFO"))

                If objAnswer = MsgBoxResult.Yes Then

                    objCommand = Connection.CreateCommand()
                    objCommand.CommandText = "SELECT ID FROM Gruppi WHERE Nome=@Nome"
                    objCommand.Parameters.AddWithValue("@Nome", Name)
                    objResult = objCommand.ExecuteScalar()

                    'Rimuove i membri del gruppo
                    objCommand = Connection.CreateCommand()
                    ' Memberships are deleted before the group so no GruppoPersona row keeps
                    ' pointing at the removed ID.
                    objCommand.CommandText = "DELETE FROM GruppoPersona WHERE IDGruppo=@IDGruppo"
                    objCommand.Parameters.AddWithValue("@IDGruppo", intId)
                    objResult = objCommand.ExecuteScalar()
                    objCommand.Parameters.Clear()

                    'Rimuove il gruppo
                    objCommand.CommandText = "DELETE FROM Gruppi WHERE ID=@ID"
                    objCommand.Parameters.AddWithValue("@ID", intId)
                    objResult = objCommand.ExecuteScalar()

                    RemoveGroup = True

                Else
                    RemoveGroup = False
                End If

            Catch ex As Exception
                WriteToLogFile(ex)
            End Try

        End Function
        'This function remove the person in the Persone table, also from the groups
        Public Function RemovePerson(ByVal Connection As OleDb.OleDbConnection, ByVal NamePerson As String) As Boolean

            ' Asks to confirm, then for the person found by name renumbers priorities in each of
            ' their groups and deletes their Area, Categoria and GruppoPersona rows and finally
            ' the Persone row. True only on that path; a No answer, an unknown name or an
            ' exception give False. Only the database changes; the loaded lists still hold the
            ' person.
            Dim objDataRow As DataRow
            Dim objResult As Object
            Dim objAnswer As MsgBoxResult = Nothing
            ' Starts as "0" so that, when no row matches NamePerson, the later test strIDPerson >
            ' 0 fails; the string is compared as a number.
            Dim strIDPerson As String = 0

            Dim intIdGruppo As Integer = 0
            Dim intPriorita As Integer = 0

            Try

                Me.mResourceManagerContainer = ResourceManagerContainer.Instance
                objAnswer = MsgBox(Me.mResourceManagerContainer.Resourcer.GetString("MSG_CONFERMA_ELIMINA_PERSONA"), MsgBoxStyle.YesNo, Me.mResourceManagerContainer.Resourcer.GetString("MSG_TITLE_INFO"))

                If objAnswer = MsgBoxResult.Yes Then

                    Dim objCommand As OleDb.OleDbCommand

                    objCommand = Connection.CreateCommand()

                    Dim objDataAdapter As New OleDb.OleDbDataAdapter
                    Dim objDataTable As New DataTable

                    objDataAdapter.SelectCommand = Connection.CreateCommand()
                    objDataAdapter.SelectCommand.CommandText = "SELECT * FROM Persone WHERE Persone.Nome=@Nome"
                    objDataAdapter.SelectCommand.Parameters.AddWithValue("@Nome", NamePerson)
                    objDataAdapter.Fill(objDataTable)

                    For Each objDataRow In objDataTable.Rows
                        strIDPerson = Trim(CStr(objDataRow(PERSONA_ID)))
                    Next objDataRow

                    If strIDPerson > 0 Then

                        objCommand = Connection.CreateCommand()
                        objDataAdapter = New OleDb.OleDbDataAdapter
                        objDataTable = New DataTable

                        objDataAdapter.SelectCommand = Connection.CreateCommand()
                        objDataAdapter.SelectCommand.CommandText = "SELECT * FROM GruppoPersona WHERE GruppoPersona.IDPersona=@IDPersona"
                        objDataAdapter.SelectCommand.Parameters.AddWithValue("@IDPersona", strIDPerson)
                        objDataAdapter.Fill(objDataTable)

                        ' Read before the person's rows go: in each of its groups the members below it move
                        ' up one when it was alone at its level, as Group.MemberRemove does in memory.
                        For Each objDataRow In objDataTable.Rows
                            'Risistema i gruppi
                            intIdGruppo = CType(Trim(CStr(objDataRow(GRUPPOPERSONA_GRUPPO))), Integer)
                            intPriorita = CType(Trim(CStr(objDataRow(GRUPPOPERSONA_PRIORITA))), Integer)
                            ' IDGruppo is added before Priorita because that is their order in the
                            ' statement, and OleDb binds by position.
                            objCommand.CommandText = "UPDATE GruppoPersona SET Priorita = (Priorita - 1) Where IDGruppo=@IDGruppo AND Priorita>@Priorita"
                            objCommand.Parameters.AddWithValue("@IDGruppo", intIdGruppo)
                            objCommand.Parameters.AddWithValue("@Priorita", intPriorita)
                            ' The level count comes from the loaded group, so People.Instance must
                            ' be loaded. Example: levels 1, 2, 3 with this person alone at 2 make
                            ' the row at 3 become 2; if another member also sits at 2 the count is
                            ' 2 and nothing moves.
                            If People.Instance.FindGroupById(intIdGruppo).iCountMembers(intPriorita) = 1 Then
                                objResult = objCommand.ExecuteScalar()
                            End If
                            objCommand.Parameters.Clear()
                        Next objDataRow

                        '--------------- AREE---------------------------------------------
                        objCommand.CommandText = "DELETE FROM Area WHERE Area.IDPersona=@IDPersona"
                        objCommand.Parameters.AddWithValue("@IDPersona", strIDPerson)
                        objResult = objCommand.ExecuteScalar()
                        objCommand.Parameters.Clear()

                        '--------------- CATEGORIE---------------------------------------------
                        objCommand.CommandText = "DELETE FROM Categoria WHERE Categoria.IDPersona=@IDPersona"
                        objCommand.Parameters.AddWithValue("@IDPersona", strIDPerson)
                        objResult = objCommand.ExecuteScalar()
                        objCommand.Parameters.Clear()

                        '--------------- GRUPPI---------------------------------------------
                        objCommand.CommandText = "DELETE FROM GruppoPersona WHERE GruppoPersona.IDPersona=@IDPersona"
                        objCommand.Parameters.AddWithValue("@IDPersona", strIDPerson)
                        objResult = objCommand.ExecuteScalar()
                        objCommand.Parameters.Clear()

                        '--------------- PERSONE---------------------------------------------
                        objCommand.CommandText = "DELETE FROM Persone WHERE Persone.ID=@ID"
                        objCommand.Parameters.AddWithValue("@ID", strIDPerson)
                        objResult = objCommand.ExecuteScalar()

                        RemovePerson = True

                    Else
                        RemovePerson = False
                    End If
                Else
                    RemovePerson = False
                End If

            Catch ex As Exception
                WriteToLogFile(ex)
            End Try

        End Function

        ''' <summary>
        ''' Asks to confirm, naming the group, then deletes the membership row linking the person to
        ''' each Gruppi row with that name. Remaining members keep their priorities. With no group
        ''' of that name the loop does nothing and the result is still True; an unknown person, a No
        ''' answer or an exception give False.
        ''' </summary>
        Public Function RemovePersonFromGroup(ByVal Connection As OleDb.OleDbConnection, ByVal NamePerson As String, ByVal NameGroup As String) As Boolean

            Dim objDataRow As DataRow
            Dim objResult As Object
            Dim objAnswer As MsgBoxResult = Nothing
            Dim strIDPerson As String = 0
            Dim strIDGruppo As String = 0
            Dim objCommand As OleDb.OleDbCommand

            Try

                Me.mResourceManagerContainer = ResourceManagerContainer.Instance
                objAnswer = MsgBox(Me.mResourceManagerContainer.Resourcer.GetString("MSG_CONFERMA_ELIMINA_PERSONA_DA_GRUPPO") & NameGroup, MsgBoxStyle.YesNo, Me.mResourceManagerContainer.Resourcer.GetString("MSG_TITLE_INFO"))

                If objAnswer = MsgBoxResult.Yes Then

                    objCommand = Connection.CreateCommand()

                    Dim objDataAdapter As New OleDb.OleDbDataAdapter
                    Dim objDataTable As New DataTable

                    objDataAdapter.SelectCommand = Connection.CreateCommand()
                    objDataAdapter.SelectCommand.CommandText = "SELECT * FROM Persone WHERE Persone.Nome=@Nome"
                    objDataAdapter.SelectCommand.Parameters.AddWithValue("@Nome", NamePerson)
                    objDataAdapter.Fill(objDataTable)

                    For Each objDataRow In objDataTable.Rows
                        strIDPerson = Trim(CStr(objDataRow(PERSONA_ID)))
                    Next objDataRow

                    If strIDPerson > 0 Then

                        objDataAdapter = New OleDb.OleDbDataAdapter
                        objDataTable = New DataTable

                        objDataAdapter.SelectCommand = Connection.CreateCommand()
                        objDataAdapter.SelectCommand.CommandText = "SELECT * FROM Gruppi WHERE Gruppi.Nome=@Nome"
                        objDataAdapter.SelectCommand.Parameters.AddWithValue("@Nome", NameGroup)
                        objDataAdapter.Fill(objDataTable)

                        For Each objDataRow In objDataTable.Rows
                            strIDGruppo = Trim(CStr(objDataRow(GRUPPI_ID)))
                            ' Group IDs are compared as numbers; an ID not above 0 ends the whole
                            ' call with False.
                            If strIDGruppo > 0 Then
                                'Rimuove la persona dal gruppo
                                objCommand.Parameters.Clear()
                                objCommand.CommandText = "DELETE FROM GruppoPersona WHERE IDPersona=@IDPersona AND IDGruppo=@IDGruppo"
                                objCommand.Parameters.AddWithValue("@IDPersona", strIDPerson)
                                objCommand.Parameters.AddWithValue("@IDGruppo", strIDGruppo)
                                objResult = objCommand.ExecuteScalar()
                            Else
                                Return False
                            End If
                        Next objDataRow

                        Return True

                    Else
                        Return False
                    End If
                Else
                    Return False
                End If

            Catch ex As Exception
                WriteToLogFile(ex)
            End Try

        End Function

        ''' <summary>
        ''' Fills the person from a Persone row. Text columns that are DBNull keep their previous
        ''' values, and both filter flags default to True when DBNull. Groups, Categories and Areas
        ''' are reset to empty; LoadPhoneBookTable fills them from GruppoPersona, Categoria and
        ''' Area.
        ''' </summary>
        Public Sub Load(ByVal Row As DataRow)
            Dim ColoreAdd As Object
            Dim AreasFilterLogicAdd As Object
            Dim CategoriesFilterLogicAdd As Object

            Try
                '---Person----
                Me.Name = Trim(CStr(Row(PERSONA_NOME)))
                Me.ID = Trim(CStr(Row(PERSONA_ID)))

                If Not IsDBNull(Row(PERSONA_DESCRIZIONE)) Then
                    Me.Description = Trim(CStr(Row(PERSONA_DESCRIZIONE)))
                End If

                If Not IsDBNull(Row(PERSONA_TELEFONO)) Then
                    Me.Phone = Trim(CStr(Row(PERSONA_TELEFONO)))
                End If

                If Not IsDBNull(Row(PERSONA_EMAIL)) Then
                    Me.Email = Trim(CStr(Row(PERSONA_EMAIL)))
                End If

                CategoriesFilterLogicAdd = If(IsDBNull(Row(PERSONA_CAT_FILTER_LOGIC)), True, Row(PERSONA_CAT_FILTER_LOGIC))
                Me.CategoriesFilterLogic = CategoriesFilterLogicAdd

                AreasFilterLogicAdd = If(IsDBNull(Row(PERSONA_AREA_FILTER_LOGIC)), True, Row(PERSONA_AREA_FILTER_LOGIC))
                Me.AreasFilterLogic = AreasFilterLogicAdd

                If Not IsDBNull(Row(PERSONA_COLORE)) Then

                    ' Same color decoding as Group.Load: hex pairs at positions 1, 3, 5 and 7
                    ' after a COLORE_ARGB prefix, otherwise a color name.
                    If InStr(CStr(Row(PERSONA_COLORE)), COLORE_ARGB) = 1 Then   'win32 color
                        Me.Color = System.Drawing.Color.FromArgb( _
                                                Convert.ToInt16(Mid(CStr(Row(PERSONA_COLORE)), 1, 2), 16), _
                                                Convert.ToInt16(Mid(CStr(Row(PERSONA_COLORE)), 3, 2), 16), _
                                                Convert.ToInt16(Mid(CStr(Row(PERSONA_COLORE)), 5, 2), 16), _
                                                Convert.ToInt16(Mid(CStr(Row(PERSONA_COLORE)), 7, 2), 16))

                    Else
                        Me.Color = System.Drawing.Color.FromName(Trim(CStr(Row(PERSONA_COLORE))))
                    End If

                End If

                Me.Groups = New SortedList
                Me.Categories = New Microsoft.VisualBasic.Collection
                Me.Areas = New Microsoft.VisualBasic.Collection



            Catch ex As Exception
                WriteToLogFile(ex)
                Return
            End Try

        End Sub


        ''' <summary>
        ''' Joins the categories, each converted to Integer, with semicolons; 3 and 5 give 3;5;,
        ''' trimmed below to 3;5. A -1 discards everything gathered so far and stops the loop. With
        ''' Categories Nothing the result is an empty string.
        ''' </summary>
        Public Function CategoryToString() As String
            Dim indexCategory As Integer
            CategoryToString = String.Empty

            If Me.Categories IsNot Nothing Then
                ' "*", every category as FrmCreatePerson stores it, reads "ALL" as Notifier tests it.
                If Me.Categories.Count = 1 AndAlso CStr(Me.Categories(1)) = "*" Then Return "ALL"
                For Each indexCategory In Me.Categories

                    If indexCategory <> -1 Then
                        CategoryToString = CategoryToString + CStr(indexCategory) + ";"
                    Else
                        CategoryToString = "0;"
                        Exit For
                    End If

                Next

                ' Dropping the last character trims the trailing semicolon, so the -1 case "0;"
                ' also becomes 0. Only an empty collection reaches length 0, and it returns 0;
                ' with the semicolon kept.
                If CategoryToString.Length > 1 Then
                    CategoryToString = Mid(CategoryToString, 1, CategoryToString.Length - 1)
                ElseIf CategoryToString.Length = 0 Then
                    CategoryToString = "0;"
                End If

            End If
        End Function


        ''' <summary>
        ''' Same encoding as CategoryToString applied to Areas: 4 gives 4, a -1 gives 0, an empty
        ''' collection gives 0;, and a single "*" gives ALL.
        ''' </summary>
        Public Function AreasToString() As String
            Dim indexArea As Integer
            AreasToString = String.Empty

            If Me.Areas IsNot Nothing Then
                If Me.Areas.Count = 1 AndAlso CStr(Me.Areas(1)) = "*" Then Return "ALL"
                For Each indexArea In Me.Areas

                    If indexArea <> -1 Then
                        AreasToString = AreasToString + CStr(indexArea) + ";"
                    Else
                        AreasToString = "0;"
                        Exit For
                    End If

                Next

                If AreasToString.Length > 1 Then
                    AreasToString = Mid(AreasToString, 1, AreasToString.Length - 1)
                ElseIf AreasToString.Length = 0 Then
                    AreasToString = "0;"
                End If

            End If

        End Function

    End Structure

End Class
