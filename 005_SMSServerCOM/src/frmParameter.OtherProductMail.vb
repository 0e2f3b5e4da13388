' Validates the mail, GSM time-range and attachment settings entered on the parameter form, and
' writes cluster definitions to the database named by IniConfig.Instance.ConnectionRubrica through
' OleDb. Each Validazione function shows a critical message box for every rule that fails and
' returns False, so a caller can check all of them before saving. Three collections drive the bulk
' database work: rows in listCluster are rewritten by ID, rows in listPrimaryCluster are inserted
' and given their new IDs in the list view and in ClusterCollection, and rows in
' listStandbyCluster are deleted. Each database method opens and disposes its own connection, and
' it logs any exception instead of rethrowing it.
Imports SMSServerCOM.SMSServer
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports Utility

Partial Public Class frmParameter
    Inherits Form

    ''' <summary>
    ''' Clusters that already have a row; InsertClusterDB updates each one by its ID.
    ''' </summary>
    Private listCluster As Collection
    ''' <summary>
    ''' Clusters that have no row yet; InsertServerDB inserts each one and then takes its generated
    ''' ID.
    ''' </summary>
    Private listPrimaryCluster As Collection
    ''' <summary>
    ''' Read only by DeleteClusterDB, which deletes one row per element by its ID.
    ''' </summary>
    Private listStandbyCluster As Collection  'Memorizza gli id dei cluster nella configurazione precedente. Saranno cancellati dal db

    ''' <summary>
    ''' Checks the sender addresses and the two SMTP configurations. Failed checks do not return
    ''' early: each one shows its own message and sets the result to False, so several dialogs can
    ''' appear in one call. An exception is logged and the result becomes False.
    ''' </summary>
    Private Function ValidazioneMailReplayTo() As Boolean
        Try
            ValidazioneMailReplayTo = True
            If txtFromServer.Text <> String.Empty Then
                ' checkEmail returning True is what triggers the error here, and the same holds
                ' for every checkEmail call in this file.
                If checkEmail(txtFromServer.Text) Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("str45"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                    ValidazioneMailReplayTo = False
                End If
            End If

            If txtFromClient.Text <> String.Empty Then
                If checkEmail(txtFromClient.Text) Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("str45"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                    ValidazioneMailReplayTo = False
                End If
            End If

            ' All the remaining mail checks run only when CtApiVersion is below 7; otherwise only
            ' the two address checks above apply.
            If CtApiVersion < 7 Then
                If radNextel.Checked = True Then
                    '----Uso del CLient e dell'SMTP Diretto
                    If rdbDirectSmtp.Checked = True And rdbAuthClient.Checked = True Then
                        ' Direct SMTP combined with client authentication is rejected here, and
                        ' again by the next block, which tests the same condition, so this pair of
                        ' settings shows two messages in a row.
                        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("str105"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                        ValidazioneMailReplayTo = False
                    End If

                    If rdbDirectSmtp.Checked = True And rdbAuthClient.Checked = True Then
                        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("str177"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                        ValidazioneMailReplayTo = False
                    End If

                    ' When neither direct SMTP nor client authentication is selected, the two
                    ' server configurations must differ in at least one of server, port, user or
                    ' password. For example, the same host, port 25, user and password in both
                    ' groups are rejected.
                    If rdbDirectSmtp.Checked = False And rdbAuthClient.Checked = False And txtMailServer1.Text = txtMailServer2.Text And txtPort1.Text = txtPort2.Text And txtSMTPUser.Text = txtMailUser.Text And txtSMTPPwd.Text = txtMailPwd.Text Then
                        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("str106"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                        ValidazioneMailReplayTo = False
                    End If

                    ' Every one of the eight server fields, empty ones included, goes through
                    ' checkValidChars, and a single failure is enough to reject the form.
                    If Not checkValidChars(txtMailServer1.Text) Or Not checkValidChars(txtPort1.Text) Or Not checkValidChars(txtSMTPUser.Text) Or Not checkValidChars(txtSMTPPwd.Text) Or Not checkValidChars(txtMailServer2.Text) Or Not checkValidChars(txtPort2.Text) Or Not checkValidChars(txtMailUser.Text) Or Not checkValidChars(txtMailPwd.Text) Then
                        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("str107"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                        ValidazioneMailReplayTo = False
                    End If
                End If

                ' This check sits outside the radNextel test, so server 1 needs host, port, user
                ' and password whenever direct SMTP is off, whatever the selected mode.
                If rdbDirectSmtp.Checked = False Then
                    If txtMailServer1.Text = String.Empty Or txtPort1.Text = String.Empty Or txtSMTPUser.Text = String.Empty Or txtSMTPPwd.Text = String.Empty Then
                        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("str107"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                        ValidazioneMailReplayTo = False
                    End If
                End If

                ' The server-side sender name and address are always required while CtApiVersion
                ' is below 7.
                If txtFromNameServer.Text = String.Empty Or txtFromServer.Text = String.Empty Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("str117"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                    ValidazioneMailReplayTo = False
                End If

                If radNextel.Checked = True Then
                    If rdbAuthClient.Checked = False Then
                        ' Server 2 needs host, port and user unless client authentication is
                        ' chosen. Its password is not among the required fields.
                        If txtMailServer2.Text = String.Empty Or txtPort2.Text = String.Empty Or txtMailUser.Text = String.Empty Then
                            MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("str107"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                            ValidazioneMailReplayTo = False
                        End If
                    End If

                    ' In radNextel mode the client-side sender name and address are required as
                    ' well.
                    If txtFromNameClient.Text = String.Empty Or txtFromClient.Text = String.Empty Then
                        MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("str117"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                        ValidazioneMailReplayTo = False
                    End If
                End If
            End If
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
            ValidazioneMailReplayTo = False
        End Try

    End Function

    ''' <summary>
    ''' The minimum field is required only while the GsmTimeRange box is checked. Its content is not
    ''' checked to be a number.
    ''' </summary>
    Private Function ValidazioneGsmTimeRange() As Boolean
        Try
            ValidazioneGsmTimeRange = True
            If txtGsmTimeRangeMin.Text = String.Empty And GsmTimeRange.Checked Then
                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("str173"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                ValidazioneGsmTimeRange = False
            End If
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
            ValidazioneGsmTimeRange = False
        End Try
    End Function

    Private Function ValidazioneMailInterval() As Boolean
        Try
            ValidazioneMailInterval = True
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
            ValidazioneMailInterval = False
        End Try
    End Function

    ''' <summary>
    ''' Checks the forwarding, copy-address, SMTP-port and default-directory settings. Like the mail
    ''' validation, every failing rule shows its own message, except for the directory check, which
    ''' returns at once.
    ''' </summary>
    Private Function ValidazioneAttachments() As Boolean
        Dim validate As Boolean
        Try
            ValidazioneAttachments = True
            ' A checked forward option needs a non-empty forward address.
            If chkForward.Checked And txtForwardAddress.Text = String.Empty Then
                MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString(""), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                ValidazioneAttachments = False
            End If

            If txtMailCopy.Text <> String.Empty Then
                If checkEmail(txtMailCopy.Text) Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("str45"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                    ValidazioneAttachments = False
                End If
            End If

            ' The SMTP port box is validated only when IniConfig.Instance.Email is greater than
            ' zero.
            If IniConfig.Instance.Email > 0 Then
                ' The pattern requires digits only, so "25" passes while an empty box, "a5" or
                ' "abc" fail.
                If Not Regex.IsMatch(txtSmtpPort.Text, "^\d+$") Then
                    ' The message joins several resource strings with line feeds into a single
                    ' dialog.
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("str238") + vbLf + ResourceManagerContainer.Instance.Resourcer.GetString("str34") + " " + ResourceManagerContainer.Instance.Resourcer.GetString("str210") + vbLf + ResourceManagerContainer.Instance.Resourcer.GetString("str37") + " ", MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                    ValidazioneAttachments = False
                End If
            End If

            If txtDefaultDir.Text <> "" Then
                ' Dir returns the name of the first entry that matches the path, or an empty
                ' string when nothing matches, so the path is accepted only when Dir finds a
                ' match.
                validate = Len(Trim(Dir(txtDefaultDir.Text))) > 0
                If validate = False Then
                    MsgBox(ResourceManagerContainer.Instance.Resourcer.GetString("str231"), MsgBoxStyle.Critical, ResourceManagerContainer.Instance.Resourcer.GetString("str35"))
                    ' Returns at once, so any check placed after this block would not run for an
                    ' unmatched directory.
                    Return False
                End If
            Else
                ' Besides validating, an empty directory box clears FilePathAttach in the shared
                ' configuration.
                IniConfig.Instance.FilePathAttach = String.Empty
            End If
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
            ValidazioneAttachments = False
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the row of every cluster in listCluster by its ID. There is no transaction, so an
    ''' exception stops the loop, leaves the rows already updated in place, and is only logged.
    ''' </summary>
    Private Sub InsertClusterDB()
        Dim oneCluster As Cluster
        Dim myCommand As OleDbCommand = Nothing
        Dim myConnection As OleDbConnection = Nothing
        Try
            myConnection = New System.Data.OleDb.OleDbConnection
            myConnection.ConnectionString = IniConfig.Instance.ConnectionRubrica
            myConnection.Open()

            For Each objCluster As Cluster In listCluster
                oneCluster = objCluster
                myCommand = myConnection.CreateCommand()
                myCommand.Parameters.Clear()
                ' OleDb binds parameters by position, not by name, so the AddWithValue calls below
                ' must follow the order of the placeholders in this statement, ending with @id.
                myCommand.CommandText = "UPDATE [CLUSTER] SET NAME = @name, CONNECT_TO_ACTIVESERVER = @connect, REDUNDANCY_ENABLED = @redundancy, SEND_ONLY_FROM_ACTIVE_SERVER=@onlyFromActive, PRIMARY_IP_ADDRESS = @PrimaryIP, PRIMARY_USER = @PrimaryUser, PRIMARY_PWD = @PrimaryPwd, SECONDARY_IP_ADDRESS = @SecondaryIP, SECONDARY_USER = @SecondaryUser, SECONDARY_PWD = @SecondaryPwd WHERE ID = @id"

                myCommand.Parameters.AddWithValue("@name", oneCluster.Name)
                myCommand.Parameters.AddWithValue("@connect", oneCluster.ConnectToActiveServer)
                myCommand.Parameters.AddWithValue("@redundancy", oneCluster.RedundancyEnabled)
                myCommand.Parameters.AddWithValue("@onlyFromActive", oneCluster.SendOnlyFromActiveServer)
                myCommand.Parameters.AddWithValue("@PrimaryIP", oneCluster.PrimaryServer.IPAddress)
                myCommand.Parameters.AddWithValue("@PrimaryUser", oneCluster.PrimaryServer.User)
                ' Passwords are stored only after going through Utility.Cripto.CryptDES, and the
                ' same holds for every insert and update in this file.
                myCommand.Parameters.AddWithValue("@PrimaryPwd", Utility.Cripto.CryptDES(oneCluster.PrimaryServer.Password))
                If oneCluster.RedundancyEnabled Then
                    myCommand.Parameters.AddWithValue("@SecondaryIP", oneCluster.StandByServer.IPAddress)
                    myCommand.Parameters.AddWithValue("@SecondaryUser", oneCluster.StandByServer.User)
                    myCommand.Parameters.AddWithValue("@SecondaryPwd", Utility.Cripto.CryptDES(oneCluster.StandByServer.Password))
                Else
                    ' When redundancy is off the secondary columns are set to NULL, so a cluster
                    ' that loses its standby server also loses the stored standby data.
                    ' UpdateClusterDB behaves differently and leaves these columns untouched.
                    myCommand.Parameters.AddWithValue("@SecondaryIP", DBNull.Value)
                    myCommand.Parameters.AddWithValue("@SecondaryUser", DBNull.Value)
                    myCommand.Parameters.AddWithValue("@SecondaryPwd", DBNull.Value)
                End If
                myCommand.Parameters.AddWithValue("@id", oneCluster.ID)
                ' ExecuteScalar is used only to run the statement, and its return value is
                ' ignored.
                myCommand.ExecuteScalar()
            Next

        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        Finally
            ' Runs whether or not an exception occurred. The connection may still be closed here
            ' if Open failed.
            If Not myConnection Is Nothing Then
                If (myConnection.State = ConnectionState.Open) Then
                    myConnection.Close()
                End If

                myConnection.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Inserts every cluster in listPrimaryCluster, then propagates each generated ID to the list
    ''' view and to ClusterCollection. As in InsertClusterDB, a failure stops the loop and leaves
    ''' the earlier inserts committed.
    ''' </summary>
    Private Sub InsertServerDB()
        Dim oneCluster As Cluster
        Dim res As Integer
        Dim myCommand As OleDbCommand = Nothing
        Dim myConnection As OleDbConnection = Nothing
        Try
            myConnection = New System.Data.OleDb.OleDbConnection
            myConnection.ConnectionString = IniConfig.Instance.ConnectionRubrica
            myConnection.Open()

            For Each objCluster As Cluster In listPrimaryCluster
                oneCluster = objCluster
                myCommand = myConnection.CreateCommand()

                myCommand.Parameters.Clear()
                If (oneCluster.RedundancyEnabled) Then
                    ' With redundancy the statement carries ten placeholders. Without it the
                    ' secondary columns are left out, which matches the three parameters that are
                    ' added only in the redundant case.
                    myCommand.CommandText = "INSERT INTO CLUSTER(NAME, CONNECT_TO_ACTIVESERVER, REDUNDANCY_ENABLED, SEND_ONLY_FROM_ACTIVE_SERVER, PRIMARY_IP_ADDRESS, PRIMARY_USER, PRIMARY_PWD, SECONDARY_IP_ADDRESS, SECONDARY_USER, SECONDARY_PWD) VALUES(@name,@connect,@redundancy, @onlyFromActive, @PrimaryIP,@PrimaryUser,@PrimaryPwd,@SecondaryIP,@SecondaryUser,@SecondaryPwd)"
                Else
                    myCommand.CommandText = "INSERT INTO CLUSTER(NAME, CONNECT_TO_ACTIVESERVER, REDUNDANCY_ENABLED, SEND_ONLY_FROM_ACTIVE_SERVER, PRIMARY_IP_ADDRESS, PRIMARY_USER, PRIMARY_PWD) VALUES(@name,@connect,@redundancy, @onlyFromActive, @PrimaryIP,@PrimaryUser,@PrimaryPwd)"
                End If

                myCommand.Parameters.AddWithValue("@name", oneCluster.Name)
                myCommand.Parameters.AddWithValue("@connect", oneCluster.ConnectToActiveServer)
                myCommand.Parameters.AddWithValue("@redundancy", oneCluster.RedundancyEnabled)
                myCommand.Parameters.AddWithValue("@onlyFromActive", oneCluster.SendOnlyFromActiveServer)
                myCommand.Parameters.AddWithValue("@PrimaryIP", oneCluster.PrimaryServer.IPAddress)
                myCommand.Parameters.AddWithValue("@PrimaryUser", oneCluster.PrimaryServer.User)
                myCommand.Parameters.AddWithValue("@PrimaryPwd", Utility.Cripto.CryptDES(oneCluster.PrimaryServer.Password))
                If oneCluster.RedundancyEnabled Then
                    myCommand.Parameters.AddWithValue("@SecondaryIP", oneCluster.StandByServer.IPAddress)
                    myCommand.Parameters.AddWithValue("@SecondaryUser", oneCluster.StandByServer.User)
                    myCommand.Parameters.AddWithValue("@SecondaryPwd", Utility.Cripto.CryptDES(oneCluster.StandByServer.Password))
                End If
                myCommand.ExecuteScalar()

                ' @@IDENTITY reports the last identity value generated on the current connection,
                ' so it must be read on this same open connection, right after the insert.
                myCommand = myConnection.CreateCommand()
                myCommand.CommandText = "SELECT @@IDENTITY AS LastID"
                ' For example, if the insert produced ID 42, res is 42 and is used as the string
                ' "42" below.
                res = CInt(myCommand.ExecuteScalar())
                For Each itemClusterList As ListViewItem In lstCluster.Items
                    ' Matching is by display text, so every list item with the same name receives
                    ' the new ID as its ImageKey.
                    If itemClusterList.Text = oneCluster.Name Then
                        itemClusterList.ImageKey = CStr(res)
                    End If
                Next

                ' The new entry is first registered under its name and ID, then UpdateCluster
                ' copies the redundancy flags and both servers into it. The standby server is
                ' passed even when redundancy is off.
                Dim newCluster As New Cluster(oneCluster.Name, CStr(res))
                ClusterCollection.Instance.AddCluster(newCluster)
                ClusterCollection.Instance.UpdateCluster(CStr(res), newCluster.Name, oneCluster.RedundancyEnabled, oneCluster.ConnectToActiveServer, oneCluster.SendOnlyFromActiveServer, oneCluster.PrimaryServer, oneCluster.StandByServer)
            Next

        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        Finally
            If Not myConnection Is Nothing Then
                If (myConnection.State = ConnectionState.Open) Then
                    myConnection.Close()
                End If

                myConnection.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by ID every cluster in listStandbyCluster. Returns 0 when all deletes run and -1
    ''' after a logged exception, and any rows deleted before the failure stay deleted.
    ''' </summary>
    Private Function DeleteClusterDB() As Integer
        Dim res As Integer = 0
        Dim myConnection As OleDbConnection = Nothing
        Try
            myConnection = New System.Data.OleDb.OleDbConnection
            myConnection.ConnectionString = IniConfig.Instance.ConnectionRubrica
            myConnection.Open()

            For Each objCluster As Cluster In listStandbyCluster

                Dim myCommand As OleDbCommand = myConnection.CreateCommand()
                myCommand.Parameters.Clear()
                myCommand.CommandText = "DELETE FROM CLUSTER WHERE ID = @id "
                myCommand.Parameters.AddWithValue("@id", objCluster.ID)
                myCommand.ExecuteScalar()
            Next

        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
            Return -1
        Finally
            If Not myConnection Is Nothing Then
                If (myConnection.State = ConnectionState.Open) Then
                    myConnection.Close()
                End If

                myConnection.Dispose()
            End If
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Inserts a single cluster and returns 0, or -1 after a logged exception. Unlike
    ''' InsertServerDB, it does not read back the generated ID.
    ''' </summary>
    Private Function AddClusterDB(ByVal objCluster As Cluster) As Integer
        Dim res As Integer = 0
        Dim myCommand As OleDbCommand = Nothing
        Dim myConnection As OleDbConnection = Nothing

        Try
            myConnection = New OleDbConnection
            myConnection.ConnectionString = IniConfig.Instance.ConnectionRubrica
            myConnection.Open()
            myCommand = myConnection.CreateCommand

            myCommand.Parameters.Clear()
            ' Picks the statement with secondary columns only when redundancy is on, so the
            ' parameter count always matches the placeholders.
            If (objCluster.RedundancyEnabled) Then
                myCommand.CommandText = "INSERT INTO CLUSTER(NAME, CONNECT_TO_ACTIVESERVER, REDUNDANCY_ENABLED, SEND_ONLY_FROM_ACTIVE_SERVER, PRIMARY_IP_ADDRESS, PRIMARY_USER, PRIMARY_PWD, SECONDARY_IP_ADDRESS, SECONDARY_USER, SECONDARY_PWD) VALUES(@name,@connect,@redundancy, @onlyFromActive, @PrimaryIP,@PrimaryUser,@PrimaryPwd,@SecondaryIP,@SecondaryUser,@SecondaryPwd)"
            Else
                myCommand.CommandText = "INSERT INTO CLUSTER(NAME, CONNECT_TO_ACTIVESERVER, REDUNDANCY_ENABLED, SEND_ONLY_FROM_ACTIVE_SERVER, PRIMARY_IP_ADDRESS, PRIMARY_USER, PRIMARY_PWD) VALUES(@name,@connect,@redundancy, @onlyFromActive, @PrimaryIP,@PrimaryUser,@PrimaryPwd)"
            End If

            myCommand.Parameters.AddWithValue("@name", objCluster.Name)
            myCommand.Parameters.AddWithValue("@connect", objCluster.ConnectToActiveServer)
            myCommand.Parameters.AddWithValue("@redundancy", objCluster.RedundancyEnabled)
            myCommand.Parameters.AddWithValue("@onlyFromActive", objCluster.SendOnlyFromActiveServer)
            myCommand.Parameters.AddWithValue("@PrimaryIP", objCluster.PrimaryServer.IPAddress)
            myCommand.Parameters.AddWithValue("@PrimaryUser", objCluster.PrimaryServer.User)
            myCommand.Parameters.AddWithValue("@PrimaryPwd", Utility.Cripto.CryptDES(objCluster.PrimaryServer.Password))
            If objCluster.RedundancyEnabled Then
                myCommand.Parameters.AddWithValue("@SecondaryIP", objCluster.StandByServer.IPAddress)
                myCommand.Parameters.AddWithValue("@SecondaryUser", objCluster.StandByServer.User)
                myCommand.Parameters.AddWithValue("@SecondaryPwd", Utility.Cripto.CryptDES(objCluster.StandByServer.Password))
            End If
            myCommand.ExecuteScalar()

        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
            Return -1
        Finally
            If Not myConnection Is Nothing Then
                If (myConnection.State = ConnectionState.Open) Then
                    myConnection.Close()
                End If

                myConnection.Dispose()
            End If
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Updates a single cluster by its ID and returns 0, or -1 after a logged exception.
    ''' </summary>
    Private Function UpdateClusterDB(ByVal objCluster As Cluster) As Integer
        Dim res As Integer = 0
        Dim myCommand As OleDbCommand = Nothing
        Dim myConnection As OleDbConnection = Nothing

        Try
            myConnection = New OleDbConnection
            myConnection.ConnectionString = IniConfig.Instance.ConnectionRubrica
            myConnection.Open()
            myCommand = myConnection.CreateCommand

            myCommand.Parameters.Clear()
            If (objCluster.RedundancyEnabled) Then
                myCommand.CommandText = "UPDATE [CLUSTER] SET NAME = @name, CONNECT_TO_ACTIVESERVER = @connect, REDUNDANCY_ENABLED = @redundancy, SEND_ONLY_FROM_ACTIVE_SERVER=@onlyFromActive, PRIMARY_IP_ADDRESS = @PrimaryIP, PRIMARY_USER = @PrimaryUser, PRIMARY_PWD = @PrimaryPwd, SECONDARY_IP_ADDRESS = @SecondaryIP, SECONDARY_USER = @SecondaryUser, SECONDARY_PWD = @SecondaryPwd WHERE ID = @id"
            Else

                ' Without redundancy the secondary columns are not in the statement, so the
                ' standby values already stored stay in the row.
                myCommand.CommandText = "UPDATE CLUSTER SET NAME=@name, CONNECT_TO_ACTIVESERVER=@connect, REDUNDANCY_ENABLED=@redundancy, SEND_ONLY_FROM_ACTIVE_SERVER=@onlyFromActive, PRIMARY_IP_ADDRESS=@PrimaryIP, PRIMARY_USER=@PrimaryUser, PRIMARY_PWD=@PrimaryPwd WHERE ID=@id"
            End If

            myCommand.Parameters.AddWithValue("@name", objCluster.Name)
            myCommand.Parameters.AddWithValue("@connect", objCluster.ConnectToActiveServer)
            myCommand.Parameters.AddWithValue("@redundancy", objCluster.RedundancyEnabled)
            myCommand.Parameters.AddWithValue("@onlyFromActive", objCluster.SendOnlyFromActiveServer)
            myCommand.Parameters.AddWithValue("@PrimaryIP", objCluster.PrimaryServer.IPAddress)
            myCommand.Parameters.AddWithValue("@PrimaryUser", objCluster.PrimaryServer.User)
            myCommand.Parameters.AddWithValue("@PrimaryPwd", Utility.Cripto.CryptDES(objCluster.PrimaryServer.Password))
            If objCluster.RedundancyEnabled Then
                myCommand.Parameters.AddWithValue("@SecondaryIP", objCluster.StandByServer.IPAddress)
                myCommand.Parameters.AddWithValue("@SecondaryUser", objCluster.StandByServer.User)
                myCommand.Parameters.AddWithValue("@SecondaryPwd", Utility.Cripto.CryptDES(objCluster.StandByServer.Password))
            End If
            ' @id is added last because its placeholder comes last in both statements and OleDb
            ' matches parameters by position.
            myCommand.Parameters.AddWithValue("@id", objCluster.ID)
            myCommand.ExecuteScalar()

        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
            Return -1
        Finally
            If Not myConnection Is Nothing Then
                If (myConnection.State = ConnectionState.Open) Then
                    myConnection.Close()
                End If

                myConnection.Dispose()
            End If
        End Try

        Return res
    End Function

End Class
