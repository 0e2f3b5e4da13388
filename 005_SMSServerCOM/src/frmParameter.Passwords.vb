' Part of a settings form that stores and reads secret values in the database named by
' IniConfig.Instance.ConnectionRubrica, checks whether a cluster is queued for removal, and
' chooses the UI language. SalvaPass and ReadPass each open their own OLE DB connection per call,
' so they share no connection state. Both write exceptions to the log with WriteToLogFile instead
' of raising them. SetLanguage is shared and works only on IniConfig and the current thread, so it
' needs no form instance.
Imports Utility
Imports xltnet
Imports System.Data.OleDb
Imports System.Double
Imports System.Globalization
Imports System.Threading
Imports ValvoTro
Imports System.Data.SqlClient

Partial Public Class frmParameter
    Inherits System.Windows.Forms.Form

    Dim clusters As Collection

#Region "Events Definition"
    Public Event OnApply As OnApplyEventHandler
    Public Event LanguageChanged As LanguageChangedEventHandler
    Public Event TestMessage As TestMessageEventHandler
#End Region

    ''' <summary>
    ''' Stores the password encrypted with Cripto.CryptDES in the Password row whose tipo matches,
    ''' where IniConfig reads it, so there is one row per type.
    ''' </summary>
    Public Sub SalvaPass(ByVal password As String, ByVal type As String)
        Try
            'metto il valore in rubrica
            Dim sqlConnectionRubrica As New OleDb.OleDbConnection
            'apro la connessione
            sqlConnectionRubrica.ConnectionString = IniConfig.Instance.ConnectionRubrica
            sqlConnectionRubrica.Open()

            Dim sqlCommand As OleDbCommand = sqlConnectionRubrica.CreateCommand()
            ' The count decides between INSERT and UPDATE, so a type gets a new row only the first
            ' time it is saved and is overwritten afterwards.
            sqlCommand.CommandText = "SELECT COUNT(*) [Conteggio]
                                    FROM [Password]
                                    WHERE [Password].[tipo] = ?"
            sqlCommand.Parameters.AddWithValue("Type", type)
            Dim conteggio As Object = sqlCommand.ExecuteScalar
            ' The same command object is reused, so the Type parameter must be removed or it would
            ' take the first positional placeholder of the next statement.
            sqlCommand.Parameters.Clear()
            If CInt(conteggio) = 0 Then
                sqlCommand.CommandText = "INSERT INTO 
                                            [Password]([Password].[tipo], [Password].[Password])
                                        VALUES(?,?)"
                sqlCommand.Parameters.AddWithValue("Type", type)
                ' Parameters
                ' Cryptare
                sqlCommand.Parameters.AddWithValue("Data", Cripto.CryptDES(password))
            Else
                ' OLE DB binds ? placeholders by position, not by name, so Data must be added
                ' before Type here, the reverse of the INSERT order.
                sqlCommand.CommandText = "UPDATE [Password]
                                    SET [Password].[Password] = ?
                                    WHERE [Password].[tipo] = ?"
                ' Parameters
                ' Cryptare
                sqlCommand.Parameters.AddWithValue("Data", Cripto.CryptDES(password))
                sqlCommand.Parameters.AddWithValue("Type", type)
            End If
            ' ExecuteScalar only runs the INSERT or UPDATE here, and its result is ignored.
            sqlCommand.ExecuteScalar()
            sqlConnectionRubrica.Close()
        Catch ex As Exception
            ' Any failure, including a failed Open, is only logged, so the caller gets no sign
            ' that the save did not happen.
            WriteToLogFile(ex)
        End Try
    End Sub
    Public Function ReadPass(ByVal tipo As String)
        Dim pwd As String = String.Empty

        Dim sqlConnectionRubrica As OleDbConnection = Nothing
        Try
            sqlConnectionRubrica = New OleDb.OleDbConnection
            ' apro la connessione
            sqlConnectionRubrica.ConnectionString = IniConfig.Instance.ConnectionRubrica
            sqlConnectionRubrica.Open()
            Dim da As New OleDb.OleDbDataAdapter
            Dim dt As New DataTable
            da.SelectCommand = sqlConnectionRubrica.CreateCommand()
            ' With LIKE, the tipo argument can carry wildcards. When several rows match, the loop
            ' below keeps only the last one read.
            da.SelectCommand.CommandText = "SELECT [Options].Data
                                    FROM     [Options]
                                    WHERE 1 = 1
                                    AND [Options].[Type] LIKE ?"
            da.SelectCommand.Parameters.AddWithValue("Type", tipo)
            da.Fill(dt)
            For Each dr As DataRow In dt.Rows
                ' The value is returned trimmed, exactly as stored, without passing through
                ' Cripto. pwd stays empty when no row matches or the query fails, so an empty
                ' result is the caller's only sign of either case.
                pwd = Trim(dr("Data"))
            Next

            sqlConnectionRubrica.Close()
        Catch ex As Exception
            WriteToLogFile(ex)
        Finally
            ' This runs on both success and failure. It closes the connection if an exception left
            ' it open, and then disposes it.
            If sqlConnectionRubrica IsNot Nothing Then
                If sqlConnectionRubrica.State = ConnectionState.Open Then sqlConnectionRubrica.Close()
                sqlConnectionRubrica.Dispose()
            End If
        End Try
        Return pwd
    End Function
    Function WasRemoved(ByVal strClusterName As String) As Boolean
        ' Nothing means no removals are pending, so every name counts as not removed.
        If clustersToRemove Is Nothing Then Return False

        For Each clusterItem As Cluster In clustersToRemove
            ' When no name matches, the loop ends and the function returns the Boolean default,
            ' False.
            If clusterItem.Name = strClusterName Then Return True
        Next
    End Function


    Public Shared Sub SetLanguage()
        ' Any value other than de, es, en, fr or it is overwritten with "OS" in the configuration,
        ' so the language then follows the system.
        If Not (Utilities.PulisciStringa(IniConfig.Instance.Language) = "de" Or
           Utilities.PulisciStringa(IniConfig.Instance.Language) = "es" Or
           Utilities.PulisciStringa(IniConfig.Instance.Language) = "en" Or
           Utilities.PulisciStringa(IniConfig.Instance.Language) = "fr" Or
           Utilities.PulisciStringa(IniConfig.Instance.Language) = "it") Then
            IniConfig.Instance.Language = "OS"
        End If

        Dim rm As ResourceManagerContainer = ResourceManagerContainer.Instance
        ' Only the de, es and fr system languages are mapped. Any other system language, for
        ' example Italian, falls back to en, even though "it" is honoured when it is set
        ' explicitly in the configuration.
        If IniConfig.Instance.Language = "OS" Then
            If System.Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName = "de" Then
                System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("de")
                ResourceManagerContainer.Instance.Initialize("de")
            ElseIf System.Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName = "es" Then
                System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("es")
                ResourceManagerContainer.Instance.Initialize("es")
            ElseIf System.Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName = "fr" Then
                System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("fr")
                ResourceManagerContainer.Instance.Initialize("fr")
            Else
                System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")
                ResourceManagerContainer.Instance.Initialize("en")
            End If
        Else
            'cambio il cultura del thread
            System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(IniConfig.Instance.Language)
            ' A configured code uses the same value for both the thread UI culture and the
            ' resource set, so both stay in step.
            ResourceManagerContainer.Instance.Initialize(IniConfig.Instance.Language)
        End If
    End Sub

End Class
