''' <summary>
''' Holds exception details that the shared FormatException slices out of a System.Exception's stack
''' trace text, and exposes them through read-only properties and two string renderings.
''' FormatException picks its marker words by the current culture's two-letter language code, then
''' cuts the application, module, function, file and line by position. A Nothing input, or any
''' failure while parsing, gives Nothing instead of an object. The Protected fields are only filled
''' inside FormatException.
''' </summary>
Public Class MyException
#Region "Member Variable"
  Protected m_strApplication As String
  Protected m_strFunction As String
  Protected m_strModule As String
  Protected m_strMessage As String
  Protected m_intLine As Integer
  Protected m_dtmDate As DateTime
  Protected m_strTrace As String
  Protected m_strFile As String
  Protected m_strSource As String
#End Region

#Region "Properties"
  ReadOnly Property File() As String
    Get
      Return m_strFile
    End Get
  End Property

  ReadOnly Property Line() As Integer
    Get
      Return m_intLine
    End Get
  End Property

  ReadOnly Property ExceptionDate() As DateTime
    Get
      Return m_dtmDate
    End Get
  End Property


  ReadOnly Property Application() As String
    Get
      Return m_strApplication
    End Get
  End Property

  ReadOnly Property TargetModule() As String
    Get
      Return m_strModule
    End Get
  End Property

  ReadOnly Property TargetFunction() As String
    Get
      Return m_strFunction
    End Get
  End Property

  ReadOnly Property Trace() As String
    Get
      Return m_strTrace
    End Get
  End Property

  ReadOnly Property Message() As String
    Get
      Return m_strMessage
    End Get
  End Property

  ''' <summary>
  ''' Uses the same " - &lt;Tag&gt; value - " layout as Module_Log's FormatMessage, with
  ''' application, line, source and trace added.
  ''' </summary>
  ReadOnly Property FormattedMessage() As String
    Get
      Dim strErrorString As String = String.Empty
      strErrorString &= " - " & Format(m_dtmDate, "dd.MM.yyyy HH.mm.ss") & " - "
      strErrorString &= "- <Application>   " & m_strApplication & " - "
      strErrorString &= "- <TargetModule>  " & m_strModule & " - "
      strErrorString &= "- <TargetFunction>" & m_strFunction & " - "
      strErrorString &= "- <Line>          " & m_intLine & " - "
      strErrorString &= "- <Source>        " & m_strSource & " - "
      strErrorString &= "- <Message>       " & m_strMessage & " - "
      strErrorString &= "- <Trace>         " & m_strTrace & " - "
      FormattedMessage = strErrorString
    End Get
  End Property

  ''' <summary>
  ''' Joins the date and every field with nothing between them.
  ''' </summary>
  ReadOnly Property FormattedHTML() As String
    Get
      Dim strHTMLString As String = ""
      strHTMLString &= "" & Format(m_dtmDate, "dd.MM.yyyy HH.mm.ss") & ""
      strHTMLString &= "" & m_strApplication & ""
      strHTMLString &= "" & m_strModule & ""
      strHTMLString &= "" & m_strFunction & ""
      strHTMLString &= "" & m_intLine & ""
      strHTMLString &= "" & m_strSource & ""
      strHTMLString &= "" & m_strMessage & ""
      strHTMLString &= "" & m_strTrace & ""
      strHTMLString &= ""
      FormattedHTML = strHTMLString
    End Get
  End Property
#End Region

#Region "Functions"
  Public Shared Function FormatException(ByVal objException As System.Exception) As MyException
    Try
      If Not objException Is Nothing Then
        Dim Result As New MyException
        Dim strMessage As String = objException.StackTrace
        Dim i As Integer
        ' Each pass restarts the text at the dash of the next " - ", so only the text from the
        ' last " - " onward is kept; with none, the whole trace stays.
        i = InStr(strMessage, " - ")
        If i > 0 Then
          Do While i > 0
            strMessage = Mid(strMessage, i + 1)
            i = InStr(strMessage, " - ")
          Loop
        End If
        With Result
          .m_dtmDate = Now
          Dim strLen As String = Mid(System.Globalization.CultureInfo.CurrentCulture.Name, 1, 2)
          Dim intBeginPos As Integer
          ' For any language other than "it" or "en", intBeginPos stays 0, Mid raises on a start
          ' of 0, and the Catch returns Nothing.
          Select Case strLen
            Case "it"
              ' InStr gives 0 when the word is absent, so the start falls back to position 3.
              intBeginPos = InStr(strMessage, "posizione") + 3
            Case "en"
              intBeginPos = InStr(strMessage, "line") + 3
          End Select
          Dim intEndPos As Integer = InStr(strMessage, " in ")
          .m_strApplication = Mid(strMessage, intBeginPos, intEndPos - intBeginPos)
          intBeginPos = intEndPos + 1
          ' The module search runs on the text after the first " in ", so intEndPos is relative to
          ' that rest and is added back to intBeginPos below.
          intEndPos = InStr(Mid(strMessage, intBeginPos), " in ")
          .m_strModule = Mid(Mid(strMessage, intBeginPos), 1, intEndPos - 1)
          intBeginPos = intEndPos + intBeginPos
          intEndPos = InStr(strMessage, ": ")
          .m_strFunction = Mid(strMessage, intBeginPos, intEndPos - intBeginPos)
          Select Case strLen
            Case "it"
              intBeginPos = InStr(strMessage, "line") + 3
              intEndPos = InStr(strMessage, ".vb:riga ")
              .m_strFile = Mid(strMessage, intBeginPos, intEndPos - intBeginPos)
            Case "en"
              ' For "en" the file and line positions are counted within the text from its 8th
              ' character on.
              intBeginPos = InStr(Mid(strMessage, 8), "line") + 3
              intEndPos = InStr(Mid(strMessage, 8), ".vb:line ")
              .m_strFile = Mid(Mid(strMessage, 8), intBeginPos, intEndPos - intBeginPos)
          End Select
          intBeginPos = intEndPos
          ' ".vb:line " is 9 characters long, so a match at position 20 puts the digits at 29;
          ' text that CInt cannot convert ends in Nothing.
          .m_intLine = CInt(Mid(Mid(strMessage, 8), intBeginPos + 9))
          .m_strMessage = objException.Message
          .m_strTrace = objException.StackTrace
          ' An exception whose TargetSite is Nothing also lands in the Catch and yields Nothing.
          .m_strSource = objException.TargetSite.ReflectedType.Name
        End With
        Return Result
      Else
        Return Nothing
      End If
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

#End Region

End Class
