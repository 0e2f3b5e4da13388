''' <summary>
''' Module-wide logging. Both WriteToLogFile overloads take the same module mutex, so only one
''' thread at a time appends to a log file or updates the error window.
''' </summary>
Public Module Module_Log
  Public Enum LogType
    ErrorLog
    EventLog
    ApplicationLog
    MessageLog
    HSLog
    CommunicationLog
    RemoteAssistanceLog
  End Enum

  Private m_objModuleMutex As New Threading.Mutex
  Private m_frmError As FrmError
  Public mstrStartUpPath As String

  ''' <summary>
  ''' This procedure logs exception information in the Log.
  ''' </summary>
  ''' <param name="objException">Exception to log.</param>
  Public Sub WriteToLogFile(ByVal objException As System.Exception)
    Try
      ' WaitOne blocks until this thread owns the mutex, and the Finally block releases it.
      m_objModuleMutex.WaitOne()

      Dim dtsLogDate As DateTime
      Dim strLogName As String

      dtsLogDate = Now()

      ' Month 3 gives a name that starts with "03-", then the four-digit year, then "err.txt".
      ' This makes one error file per month.
      strLogName = CStr(Format(dtsLogDate.Month, "00")) + "-" + CStr(Now.Year) + "err" + ".txt"

      Dim objFile As New System.IO.FileInfo(IniConfig.Instance.PathLog & "\" & strLogName)
      ' AppendText creates the file if it does not exist and otherwise appends to its end.
      Using objSW As System.IO.StreamWriter = objFile.AppendText
        objSW.WriteLine(String.Format(" - {0} : {1}", DateTime.Now, objException.ToString))
        objSW.Close()
      End Using

      ' The same text is also passed to the error window, which only does anything when
      ' EnaFileMgmt is set.
      ShowMessage(String.Format(" - {0} : {1}", DateTime.Now, objException.ToString))

    Catch ex As System.Exception

    Finally
      m_objModuleMutex.ReleaseMutex()
    End Try
  End Sub

  ''' <summary>
  ''' This procedure logs a test message into the log.
  ''' </summary>
  ''' <param name="strMessage">String containing the message to log.</param>
  Public Sub WriteToLogFile(ByVal strMessage As String, _
                                   Optional ByVal strFunction As String = "", _
                                   Optional ByVal strModule As String = "", _
                                   Optional ByVal enmLogType As LogType = LogType.EventLog)

    Dim strLogMessage As String = String.Empty

    Try

      m_objModuleMutex.WaitOne()

      Dim dtsLogDate As DateTime
      Dim strLogName As String

      dtsLogDate = Now()
      ' Events go to a separate monthly file, named like the error file but ending in "evt.txt".
      strLogName = CStr(Format(dtsLogDate.Month, "00")) + "-" + CStr(Now.Year) + "evt" + ".txt"

      Dim objFile As New System.IO.FileInfo(IniConfig.Instance.PathLog & "\" & strLogName)
      Using objSW As System.IO.StreamWriter = objFile.AppendText

      ' ErrorLog entries use the tagged layout. Every other type pads "module in function" to 100
      ' characters with LSet, so the message starts in the same column.
      If enmLogType = LogType.ErrorLog Then
        strLogMessage = FormatMessage(strMessage, strFunction, strModule)
      Else
        strLogMessage = Format(Now, "dd.MM.yyyy HH.mm.ss") & " - " & _
                        LSet(strModule + " in " + strFunction, 100) & _
                        " - " & strMessage
      End If

      objSW.Write(strLogMessage)
      objSW.WriteLine()
      objSW.Close()
      End Using
      ShowMessage(strLogMessage)

    Catch objException As System.Exception
    Finally
      m_objModuleMutex.ReleaseMutex()
    End Try
  End Sub

  ''' <summary>
  ''' EnaFileMgmt turns the window on. HideAppl 0 shows it and 1 hides it. The message is appended
  ''' whether or not the window is visible. With EnaFileMgmt off, any existing window is closed.
  ''' </summary>
  Private Sub ShowMessage(ByVal strMessage As String)
    ' Lines come from any thread; the window is shown and written on its own, since X11 under Mono
    ' takes no calls from two threads at once.
    If m_frmError IsNot Nothing AndAlso m_frmError.InvokeRequired Then m_frmError.BeginInvoke(New Action(Of String)(AddressOf ShowMessage), strMessage) : Return
    If IniConfig.Instance.EnaFileMgmt Then
      If m_frmError Is Nothing Then
        m_frmError = New FrmError
        If IniConfig.Instance.HideAppl = 0 Then m_frmError.Show()
      End If

      If Not m_frmError.Visible And IniConfig.Instance.HideAppl = 0 Then
        Try
          m_frmError.Show()
        Catch ex As Exception
          ' If Show throws, for instance on a form that was already closed and disposed, a new
          ' window replaces it.
          m_frmError = New FrmError
          m_frmError.Show()
        End Try
      End If
      If m_frmError.Visible And IniConfig.Instance.HideAppl = 1 Then
        Try
          m_frmError.Hide()
        Catch ex As Exception

        End Try
      End If
      m_frmError.LogMessage(strMessage + Environment.NewLine + Environment.NewLine)
    Else
      If Not m_frmError Is Nothing Then
        m_frmError.Close()
      End If
    End If
  End Sub

  Private Function FormatMessage(ByVal strMessage As String, ByVal strFunction As String, ByVal strModule As String) As String

    Dim strErrorString As String = String.Empty
    strErrorString &= " - " & Format(Now, "dd.MM.yyyy HH.mm.ss") & " - "
    strErrorString &= "- <TargetModule>  " & strModule & " - "
    strErrorString &= "- <TargetFunction>" & strFunction & " - "
    strErrorString &= "- <Message>       " & strMessage & " - "

    Return strErrorString

  End Function

  ''' <summary>
  ''' A numbered text resource. Its text is not held here, so, like the hidden strings, it gives the
  ''' number as text.
  ''' </summary>
  Public Function getResourceString(ByVal intId As Integer) As String
    Return CStr(intId)
  End Function

  ''' <summary>
  ''' Wraps the public field mstrStartUpPath, so writing either one changes both.
  ''' </summary>
  Public Property ApplicationPath() As String
    Get
      Return Module_Log.mstrStartUpPath
    End Get
    Set(ByVal Value As String)
      Module_Log.mstrStartUpPath = Value
    End Set
  End Property

End Module
