' Creates the phonebook database on first run, or upgrades an existing one in place. When the file
' named by the configured data source is missing, ADOX creates it from the phonebook connection
' string. DDL commands sent over an OleDb connection then build tblRubrica, add its later columns
' and create the remaining tables. When the file exists, some of the later tblRubrica columns are
' probed with a SELECT, and a failed query leads to adding the missing columns. Errors are written
' to the log file and are not rethrown.
Imports ADOX
Imports System.Data.OleDb
Public Module Rubrica
    Public Sub CreateDatabase()
        Dim objCatalog As ADOX.Catalog = Nothing
        Try
            ' check whether the database file already exists
            Dim objFile As System.IO.FileInfo = New System.IO.FileInfo(IniConfig.Instance.DataSource)
            ' The existence of the file alone decides between creating and upgrading.
            If Not objFile.Exists Then

                ' instantiate catalog
                objCatalog = New ADOX.Catalog()
                ' create a new database file
                objCatalog.ActiveConnection = objCatalog.Create(IniConfig.Instance.ConnectionRubrica)

                ' The tables are built over a separate OleDb connection with the same connection
                ' string, opened only once the file exists.
                Dim objConnection As System.Data.OleDb.OleDbConnection = New OleDbConnection(IniConfig.Instance.ConnectionRubrica)
                objConnection.Open()
                Dim objCommand = objConnection.CreateCommand()
                ' AUTOINCREMENT makes id a counter, and the PrimaryKey constraint makes it the
                ' table's key.
                objCommand.CommandText = "CREATE TABLE tblRubrica ([id] AUTOINCREMENT, [name] TEXT(50), [surname] TEXT(50), [address] TEXT(255), [zipCode] TEXT(10), [administration] TEXT(2)," _
                                    & "[city] TEXT(50), [province] VARCHAR(2), " _
                                                 & "[phoneNumber] TEXT(15), [mobileNumber] TEXT(15), [faxNumber] TEXT(15), " _
                                                 & "[emailAddress] TEXT(100), [signature] MEMO, CONSTRAINT PrimaryKey PRIMARY KEY([id]))"

                ' Each statement runs as soon as it is set. If one fails, control jumps to the
                ' outer handler, and the columns created so far stay in the file, so the next run
                ' takes the upgrade path.
                objCommand.ExecuteNonQuery()
                objCommand = objConnection.CreateCommand()
                ' Later columns are added with ALTER TABLE after the CREATE. The upgrade branch
                ' probes for some of these same columns (parent, ragionesociale, workeraddress) in
                ' older files.
                objCommand.CommandText = "ALTER TABLE tblRubrica ADD COLUMN [faxCountryPrefix] VARCHAR(2)"
                objCommand.ExecuteNonQuery()
                objCommand = objConnection.CreateCommand()
                objCommand.CommandText = "ALTER TABLE tblRubrica ADD COLUMN [mobileCountryPrefix] VARCHAR(2)"
                objCommand.ExecuteNonQuery()
                objCommand = objConnection.CreateCommand()
                objCommand.CommandText = "ALTER TABLE tblRubrica ADD COLUMN [phoneCountryPrefix] VARCHAR(2)"
                objCommand.ExecuteNonQuery()

                'Nuovo campo inserito per gestire la tabella multi-referente sotto quella storica
                objCommand = objConnection.CreateCommand()
                objCommand.CommandText = "ALTER TABLE tblRubrica ADD COLUMN [parent] TEXT(50)"
                objCommand.ExecuteNonQuery()
                objCommand = objConnection.CreateCommand()
                objCommand.CommandText = "ALTER TABLE tblRubrica ADD COLUMN [ragionesociale] TEXT(70)"
                objCommand.ExecuteNonQuery()
                'Nuovi campi anagrafica destinatari
                objCommand = objConnection.CreateCommand()
                objCommand.CommandText = "ALTER TABLE tblRubrica ADD COLUMN [workeraddress] TEXT(255)"
                objCommand.ExecuteNonQuery()
                objCommand = objConnection.CreateCommand()
                objCommand.CommandText = "ALTER TABLE tblRubrica ADD COLUMN [workercity] TEXT(50)"
                objCommand.ExecuteNonQuery()
                objCommand = objConnection.CreateCommand()
                objCommand.CommandText = "ALTER TABLE tblRubrica ADD COLUMN [workerzipcode] TEXT(10)"
                objCommand.ExecuteNonQuery()

                ' The tables of the phonebook (People), the calendar (Calendar), the passwords (IniConfig,
                ' frmParameter) and the clusters (ClusterCollection, frmParameter).
                For Each strTable As String In New String() {
                    "CREATE TABLE Gruppi ([ID] COUNTER, [Nome] TEXT(50), [Descrizione] TEXT(255), [Colore] TEXT(50), CONSTRAINT PrimaryKey PRIMARY KEY([ID]))",
                    "CREATE TABLE Persone ([ID] COUNTER, [Nome] TEXT(50), [Descrizione] TEXT(255), [Colore] TEXT(50), [Telefono] TEXT(50), [Email] TEXT(255), " _
                        & "[Cat_Filter_Logic] YESNO, [Area_Filter_Logic] YESNO, CONSTRAINT PrimaryKey PRIMARY KEY([ID]))",
                    "CREATE TABLE GruppoPersona ([IDGruppo] LONG, [IDPersona] LONG, [Priorita] LONG)",
                    "CREATE TABLE Categoria ([IDPersona] LONG, [Nome] TEXT(50))",
                    "CREATE TABLE Area ([IDPersona] LONG, [Nome] TEXT(50))",
                    "CREATE TABLE [Interval] ([id] COUNTER, [startDate] DATETIME, [stopDate] DATETIME, [contactId] LONG, [contactType] LONG, " _
                        & "[enableSMS] YESNO, [enableEmail] YESNO, CONSTRAINT PrimaryKey PRIMARY KEY([id]))",
                    "CREATE TABLE [Password] ([tipo] TEXT(50), [Password] LONGBINARY)",
                    "CREATE TABLE [Server] ([ID] COUNTER, [Nome] TEXT(50), [Virtuale] YESNO, [ConnectionType] YESNO, [RedundancyEnabled] YESNO, " _
                        & "[SendFromActiveClusterOnly] YESNO, [PS_Nome] TEXT(255), [PS_HostName] TEXT(255), [PS_Data_IPEndPoint] LONGBINARY, " _
                        & "[SS_Nome] TEXT(255), [SS_HostName] TEXT(255), [SS_Data_IPEndPoint] LONGBINARY, CONSTRAINT PrimaryKey PRIMARY KEY([ID]))"}
                    objCommand = objConnection.CreateCommand()
                    objCommand.CommandText = strTable
                    objCommand.ExecuteNonQuery()
                Next

                objConnection.Close()

                ' Clearing ActiveConnection releases the ADO connection that the catalog opened on
                ' the new file.
                objCatalog.ActiveConnection = Nothing
                ' clean up
                objCatalog = Nothing

            Else
                ' On the upgrade path, the outer Try/Finally closes the connection however the
                ' probes end.
                Dim objConnection As System.Data.OleDb.OleDbConnection = New OleDbConnection(IniConfig.Instance.ConnectionRubrica)
                objConnection.Open()
                Dim objCommand = objConnection.CreateCommand()
                Dim objResult
                Try
                Try
                    ' This is a probe: if zipCode is missing, the SELECT throws and the catch adds
                    ' the column. The value returned by ExecuteScalar is not used.
                    objCommand.CommandText = "SELECT [zipCode] FROM [tblRubrica]"
                    objResult = objCommand.ExecuteScalar()
                Catch ex As Exception
                    objCommand.CommandText = "ALTER TABLE [tblRubrica] ADD COLUMN [zipCode] TEXT(10)"
                    objCommand.ExecuteNonQuery()
                End Try

                Try
                    objCommand.CommandText = "SELECT [administration] FROM [tblRubrica]"
                    objResult = objCommand.ExecuteScalar()

                Catch ex As Exception
                    objCommand.CommandText = "ALTER TABLE [tblRubrica] ADD COLUMN [administration] Text(2)"
                    objCommand.ExecuteNonQuery()
                End Try
                ' A missing parent column is taken to mean that ragionesociale is missing too, so
                ' both are added together.
                Try
                    objCommand = objConnection.CreateCommand()
                    objCommand.CommandText = "SELECT [parent] FROM [tblRubrica]"
                    objResult = objCommand.ExecuteScalar()
                Catch ex As Exception
                    objCommand = objConnection.CreateCommand()
                    objCommand.CommandText = "ALTER TABLE [tblRubrica] ADD COLUMN [parent] TEXT(50)"
                    objCommand.ExecuteNonQuery()
                    objCommand = objConnection.CreateCommand()
                    objCommand.CommandText = "ALTER TABLE [tblRubrica] ADD COLUMN [ragionesociale] TEXT(70)"
                    objCommand.ExecuteNonQuery()
                End Try

                ' A failed probe on workerAddress widens city to 255 characters and adds
                ' workeraddress. Jet column names are not case-sensitive, so workerAddress and
                ' workeraddress name the same column.
                Try
                    objCommand = objConnection.CreateCommand()
                    objCommand.CommandText = "SELECT [workerAddress] FROM [tblRubrica]"
                    Dim n = objCommand.ExecuteNonQuery()
                Catch ex As Exception
                    objCommand = objConnection.CreateCommand()
                    objCommand.CommandText = "ALTER TABLE [tblRubrica] ALTER COLUMN [city] TEXT(255)"
                    objCommand.ExecuteNonQuery()

                    'Nuovi campi anagrafica destinatari
                    objCommand = objConnection.CreateCommand()
                    objCommand.CommandText = "ALTER TABLE tblRubrica ADD COLUMN [workeraddress] TEXT(255)"
                    objCommand.ExecuteNonQuery()
                End Try


                Finally
                    objConnection.Close()
                End Try
            End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

End Module
