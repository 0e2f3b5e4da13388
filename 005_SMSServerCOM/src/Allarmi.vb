Imports Utility

Public Module Allarmi

    Public Const iMaxCTN As Integer = 255

    Private m_ColCategory As Collection
    Private m_ColTagLista As Collection
    Private m_ColAlarmName As Collection
    Private m_ColTagExpanded As Collection
    Private m_ColAreas As Collection

    ''' <summary>
    ''' Keys are the number's text form, as loaded by RiempiListaCategorie. Before the list is
    ''' loaded the result is False.
    ''' </summary>
    Public Function CategoriesContains(ByVal iCategory As Integer) As Boolean
        If Not m_ColCategory Is Nothing Then
            Return m_ColCategory.Contains(CStr(iCategory))
        Else
            Return False
        End If
    End Function

    Public Function AreasContains(ByVal iArea As Integer) As Boolean
        If Not m_ColAreas Is Nothing Then
            Return m_ColAreas.Contains(CStr(iArea))
        Else
            Return False
        End If
    End Function

    Public Function TagsContains(ByVal sTag As String) As Boolean

        Dim bRet As Boolean = False

        If Not m_ColTagLista Is Nothing Then
            bRet = m_ColTagLista.Contains(sTag)
        End If

        ' Every pattern is tested even after a match. The result is True if the exact list or any
        ' pattern matches.
        If Not m_ColTagExpanded Is Nothing Then
            For Each item As String In m_ColTagExpanded
                If isTagExpanded(item, sTag) Then
                    bRet = True
                End If
            Next
        End If

        Return bRet

    End Function

    ''' <summary>
    ''' Matches a tag against a filter that holds the marker; a filter without the marker gives
    ''' False. With the marker written as M, "AAM" means the tag starts with AA and "MBB" means it
    ''' ends with BB. "MAAMBB" means AA appears anywhere and the rest of the tag is then checked
    ''' against "MBB". "AAMBB" means the tag starts with AA and the rest is checked against "MBB".
    ''' Any exception is logged and counts as no match.
    ''' </summary>
    Private Function isTagExpanded(ByVal strFilterTag As String, ByVal strCurrentTag As String) As Boolean

        Dim iPos As Integer = 0
        Dim iPos2 As Integer = 0
        Dim bRet As Boolean = False
        Dim bPrimaParteTrovata As Boolean = False
        Dim strPrimaParte As String = String.Empty
        Dim strRestoFiltro As String = String.Empty
        Dim iPos3 As Integer = 0
        Dim strRestoTag As String = String.Empty
        Try
            iPos = InStr(strFilterTag, v.fr(1478922046))

            If iPos > 0 Then
                If strFilterTag.Length = 1 Then
                    'solo il marker, il filtro e' true
                    Return True
                Else
                    iPos2 = InStr(iPos + 1, strFilterTag, v.fr(1478922046)) 'e' presente un secondo marker?
                    If iPos = 1 Then 'sono sicuro che c'e' un secondo marker, il primo e' il primo carattere
                        If iPos2 > 0 Then 'espressione booleana
                            strPrimaParte = strFilterTag.Substring(1, iPos2 - 2) 'l'espressione len e' fino al primo marker escluso
                            iPos3 = InStr(strCurrentTag, strPrimaParte)
                            If iPos3 > 0 Then
                                bPrimaParteTrovata = True 'solo se e' true bPrimaParteTrovata, posso testare il seguito in base alle condizioni
                            End If
                            strRestoFiltro = Mid(strFilterTag, iPos2) 'resto del filtro, comprende il marker

                            ' When the found text ends at the tag's last character, the remainder
                            ' is empty, so any later pattern part is matched against an empty tag.
                            If strCurrentTag.Length < iPos3 + strPrimaParte.Length Then
                                strRestoTag = String.Empty
                            Else
                                strRestoTag = Mid(strCurrentTag, iPos3 + strPrimaParte.Length) 'resto del Tag, comprende il marker
                            End If
                        Else 'semplice substring contained
                            strPrimaParte = strFilterTag.Substring(1)
                            iPos3 = InStrRev(strCurrentTag, strPrimaParte)
                            If iPos3 > 0 AndAlso iPos3 = strCurrentTag.Length - strPrimaParte.Length + 1 Then 'devono essere alla fine
                                bPrimaParteTrovata = True 'solo se e' true bPrimaParteTrovata, posso testare il seguito in base alle condizioni
                            End If
                        End If
                    ElseIf iPos = strFilterTag.Length Then 'starts with
                        strPrimaParte = strFilterTag.Remove(iPos - 1)
                        iPos3 = InStr(strCurrentTag, strPrimaParte)
                        If iPos3 = 1 Then 'deve essere all'inizio
                            bPrimaParteTrovata = True 'solo se e' true bPrimaParteTrovata, posso testare il seguito in base alle condizioni
                        End If
                    Else 'l'espressione che preceda il marker e' sicuramente presente
                        strPrimaParte = Left(strFilterTag, iPos - 1)
                        iPos3 = InStr(strCurrentTag, strPrimaParte)
                        If iPos3 = 1 Then bPrimaParteTrovata = True
                        strRestoFiltro = Mid(strFilterTag, iPos)
                        strRestoTag = Mid(strCurrentTag, iPos3 + strPrimaParte.Length)
                    End If

                    ' The remaining filter always begins with the marker, so the recursive call
                    ' takes the branch where the marker is the first character. If the first part
                    ' is not found, the recursion stops there.
                    If bPrimaParteTrovata And strRestoFiltro.Length > 0 Then
                        'si riparte con il resto
                        bRet = bPrimaParteTrovata And isTagExpanded(strRestoFiltro, strRestoTag)
                    Else
                        bRet = bPrimaParteTrovata
                    End If
                    Return bRet
                End If
            End If
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Collection keys compare without regard to case, so lookups here and in the other Contains
    ''' functions ignore case.
    ''' </summary>
    Public Function NameContains(ByVal sName As String) As Boolean
        If Not m_ColAlarmName Is Nothing Then
            Return m_ColAlarmName.Contains(sName)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' builds the notification text from the alarm details selected in the configuration
    ''' </summary>
    Public Function BuildMessage(ByVal myAlarm As CurrentAlarm, ByVal strClusterID As String, Optional ByVal alarmServer As String = "") As String
        Dim aDetails(9) As String
        Dim strMessage As String = String.Empty
        Dim strAck As String = String.Empty
        Try
            If SMSServer.CtApiVersion >= 7 Then
                Dim myCluster As Cluster = ClusterCollection.Instance.GetClusterByID(strClusterID)
                If Not myCluster Is Nothing Then
                    If myCluster.Name <> String.Empty Then
                        aDetails(7) = v.fr(1478922038) & myCluster.Name & v.fr(1478922182)
                    End If
                    ' The server name is added only for clusters with redundancy and only when a
                    ' server was passed.
                    If ClusterCollection.Instance.GetClusterByID(strClusterID).RedundancyEnabled And Not alarmServer = String.Empty Then
                        aDetails(6) = v.fr(1478922205) & alarmServer & v.fr(1478922182)
                    End If
                End If
            Else
                If ClusterCollection.Instance.GetClusterByID(strClusterID).RedundancyEnabled And Not alarmServer = String.Empty Then
                    aDetails(6) = v.fr(1478922205) & alarmServer & v.fr(1478922182)
                End If
            End If

            aDetails(0) = myAlarm.OnTime.ToShortDateString & v.fr(1478922215) & myAlarm.OnTime.ToLongTimeString & v.fr(1478922182)
            If myAlarm.Description <> String.Empty Then
                aDetails(1) = myAlarm.Description & v.fr(1478922182)
            Else
                aDetails(1) = String.Empty
            End If
            If myAlarm.Tag <> String.Empty Then
                aDetails(2) = v.fr(1478922239) & myAlarm.Tag & v.fr(1478922182)
            End If
            If myAlarm.Name <> String.Empty Then
                aDetails(3) = v.fr(1478922227) & myAlarm.Name & v.fr(1478922182)
            End If
            ' CStr of a number is never empty, so only a zero category is left out.
            If Not CStr(myAlarm.Category) = String.Empty And Not myAlarm.Category = 0 Then
                aDetails(4) = v.fr(1478922118) & CStr(myAlarm.Category) & v.fr(1478922182)
            End If
            If myAlarm.Comment <> String.Empty Then
                aDetails(5) = v.fr(1478922138) & myAlarm.Comment & v.fr(1478922182)
            End If
            If myAlarm.AlarmStatus <> String.Empty Then
                aDetails(8) = v.fr(1478922154) & myAlarm.AlarmStatus & v.fr(1478922182)
            End If
            If Not CStr(myAlarm.Area) = String.Empty And Not myAlarm.Area = 0 Then
                aDetails(9) = v.fr(1478922171) & CStr(myAlarm.Area) & v.fr(1478922182)
            End If

            If IniConfig.Instance.AckParameter = 1 Then
                ' The ack suffix carries the alarm ID and the cluster id formatted as a number.
                ' GetAlarmKeyFromMessage and GetClusterIDFromMessage read these back, so both
                ' markers must stay in step with them. A non-numeric cluster id makes CInt throw,
                ' and the whole message comes back empty.
                strAck = v.fr(1478921294) & myAlarm.ID & v.fr(1478921281) & CInt(strClusterID).ToString(v.fr(1478921305))
            End If

            Dim iIndex As Integer
            For iIndex = 0 To UBound(aDetails)
                ' And binds tighter than OrElse, so the status (index 8) is appended whenever ack
                ' or off notifications are enabled, even if it is not listed. Otherwise entry i is
                ' used when i+1 is one of the comma-separated entries of the cleaned DetailsList; for
                ' example "1,3" selects the date and time (0) and the tag (2). A Nothing entry
                ' adds no text.
                If Array.IndexOf(Utilities.PulisciStringa(IniConfig.Instance.DetailsList).Split(IniConfig.DetailsListDelimiter), CStr(iIndex + 1)) >= 0 And Not aDetails(iIndex) Is Nothing OrElse iIndex = 8 AndAlso (IniConfig.Instance.NotifyAck <> 0 OrElse IniConfig.Instance.NotifyOff <> 0) Then
                    strMessage &= aDetails(iIndex)
                End If
            Next

            If Trim(strMessage) = String.Empty Then
                strMessage = v.fr(1478921296)
            End If
            If strAck <> String.Empty Then
                strMessage = strMessage & v.fr(1478922182) & strAck
            End If
            ' A leading character equal to the one placed between date and time is removed.
            If Left(strMessage, 1) = v.fr(1478922215) Then
                strMessage = Right(strMessage, Len(strMessage) - 1)
            End If
            Return strMessage
        Catch ex As Exception
            Module_Log.WriteToLogFile(ex)
            Return String.Empty
        End Try
    End Function

    Public Function GetAlarmKeyFromMessage(ByVal strMessage As String) As String
        Dim iPos As Integer = InStr(strMessage, v.fr(1478921294))
        If iPos > 0 Then
            ' The key runs from six characters past the start of the ack marker to the end of the
            ' message. "0" means no marker was found.
            Return Mid(strMessage, iPos + 6)
        Else
            Return CStr(0)
        End If
    End Function

    ''' <summary>
    ''' used when processing incoming SOAP xml-format notification messages. The cluster id
    ''' is embedded into the alarm key message.
    ''' </summary>
    Public Function GetClusterIDFromMessage(ByVal strMessage As String) As String
        Dim iPos As Integer
        ' LastIndexOf is zero-based while Mid is one-based, so iPos + 2 starts one character past
        ' the separator's first character. A separator at index 0 is treated as absent.
        iPos = strMessage.LastIndexOf(v.fr(1478921281))
        ' Below API version 7 the message is not parsed, and the first cluster is always returned.
        If SMSServer.CtApiVersion < 7 Then Return ClusterCollection.Instance.GetFirstCluster.ID
        If iPos > 0 Then
            'acquisizione della key dell'allarme
            Dim strID As String = Mid(strMessage, iPos + 2)

            ' Trailing characters are dropped until the rest is numeric, so "12abc" gives "12". If
            ' nothing numeric is left, the first cluster is returned.
            While strID.Length > 0 AndAlso Not IsNumeric(strID)
                strID = Left(strID, strID.Length - 1)
            End While
            If strID = String.Empty Then Return ClusterCollection.Instance.GetFirstCluster.ID
            Return strID
        Else
            'non dovrebbe mai accadere!!!
            Return ClusterCollection.Instance.GetFirstCluster.ID
        End If
    End Function

    ''' <summary>
    ''' check if the alarm is to sms still valid against time interval beetwen
    ''' last occurence on server and current time.
    ''' </summary>
    Public Function BeforeTimeout(ByVal dDataOraTimeout As DateTime, Optional ByVal bPrintDeltaTime As Boolean = True) As Boolean
        Dim deltaTime As Integer

        'determina la differenza in minuti tra l'ultimo allarme ricevuto dallo SMS e quello attuale
        deltaTime = CInt(DateDiff(DateInterval.Minute, dDataOraTimeout, Now))
        If bPrintDeltaTime Then
            WriteToLogFile(v.fr(1478921244) & deltaTime & v.fr(1478921248), New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
        End If
        'verifica della differenza tra i due allarmi
        'se l'SMS server e' down, interrompe il processo
        If IniConfig.Instance.MinutiTimeout > 0 Then
            If deltaTime < IniConfig.Instance.MinutiTimeout Then
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' return the difference between two times in hours
    ''' </summary>
    Public Function TimeDiff(ByVal LesserTime As DateTime, ByVal LesserDate As DateTime, _
                             ByVal GreaterTime As DateTime, ByVal GreaterDate As DateTime) As Integer
        Dim d1 As Integer
        Dim h1 As Integer
        Dim m2 As Integer
        Dim d2 As Integer
        Dim m1 As Integer
        Dim h2 As Integer

        Dim n As Integer = 0
        m1 = DateAndTime.Hour(LesserTime)
        m2 = DateAndTime.Minute(LesserTime)
        h2 = DateAndTime.Hour(GreaterTime)
        d2 = DateAndTime.Minute(GreaterTime)

        d1 = DateDiff(v.fr(1478921265), LesserDate, GreaterDate)

        ' Each unit of d1 adds 24 hours. One is taken back when the lesser time of day is later,
        ' since that partial day is counted by the 24 - m1 + h2 step.
        If d1 > 0 Then
            'dates are different
            If LesserTime > GreaterTime Then d1 = d1 - 1
            For h1 = 1 To d1
                n = n + 24
            Next h1
        End If

        If GreaterTime > LesserTime Then n = n + h2 - m1
        If GreaterTime < LesserTime Then n = n + 24 - m1 + h2

        If m2 > d2 Then n = n - 1
        Return n
    End Function

    ''' <summary>
    ''' converts HH:mm:ss string to number seconds this function is used to check if running image is
    ''' obsolete.
    ''' </summary>
    ''' <returns>negative in case of error</returns>
    Public Function TimeStringToSeconds(ByVal sTime As String) As Double
        Try

            ' Shorter strings are rejected, so "9:05:00" is the shortest form accepted.
            If Len(sTime) < 7 Then Return -1

            Dim dTime As Date
            Dim lgOre As Long
            dTime = CDate(Format(CDate(sTime), v.fr(1478921417))) 'ignore eventual AM or PM in sTime string
            lgOre = CLng(DateAndTime.Hour(dTime))
            Dim lgMin As Long = CLng(DateAndTime.Minute(dTime))
            Dim lgSec As Long = CLng(DateAndTime.Second(dTime))

            Dim lgResult As Double

            ' "13:05:20" gives 20 + 5 * 60 + 13 * 3600 = 47120.
            lgResult = lgSec + lgMin * 60 + lgOre * 60 * 60

            Return lgResult
        Catch ex As Exception
            WriteToLogFile(ex)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' converts given short formatted DateTime string to number seconds the Unix Epoch based (1970)
    ''' </summary>
    ''' <returns>negative in case of error </returns>
    Public Function DateStringToSeconds(ByVal sDate As String, ByVal strShortDateFormat As String) As Double
        ' Returns seconds from 1970-01-01 to midnight of sDate, shifted by the current UTC offset.
        ' With "MM/dd/yyyy", "02/03/1971" gives 365 + 31 + 2 = 398 days, which is 34,387,200 s
        ' before the offset. Passing Nothing as provider parses with the current culture. A string
        ' that does not fit the format throws and is logged.
        Try
            Dim iYear As Long = 365 'days die to years
            Dim lgYearStart As Long = 1970
            Dim lgMonthStart As Long = 1
            Dim lgDayStart As Long = 1
            Dim dDateTime As DateTime
            Dim day As Long
            Dim month As Long
            Dim year As Long

            'from year,month and day number calculates elapsed seconds
            'minimal length "MM/dd/yyyy"
            If Len(sDate) < 8 Then Return -1

            dDateTime = DateTime.ParseExact(sDate, strShortDateFormat, Nothing)
            If IniConfig.Instance.m_bDebugParsingDateTime Then WriteToLogFile(v.fr(1478921433) & dDateTime, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
            day = dDateTime.Day
            If IniConfig.Instance.m_bDebugParsingDateTime Then WriteToLogFile(v.fr(1478921451) & day, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
            month = dDateTime.Month
            If IniConfig.Instance.m_bDebugParsingDateTime Then WriteToLogFile(v.fr(1478921470) & month, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
            year = dDateTime.Year
            If IniConfig.Instance.m_bDebugParsingDateTime Then WriteToLogFile(v.fr(1478921359) & year, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)

            Dim lgSeconds As Double = 0.0#

            'iterate on year
            While lgYearStart < year
                If IniConfig.Instance.m_bDebugParsingDateTime Then

                    WriteToLogFile(v.fr(1478921345) & lgYearStart, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
                End If
                If IsBisestile(lgYearStart) Then
                    iYear = 366
                Else
                    iYear = 365
                End If
                If IniConfig.Instance.m_bDebugParsingDateTime Then
                    WriteToLogFile(v.fr(1478921360) & iYear, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
                End If
                ' iYear is Long, so the product is Long and does not overflow Integer.
                lgSeconds += iYear * 24 * 60 * 60
                If IniConfig.Instance.m_bDebugParsingDateTime Then
                    WriteToLogFile(v.fr(1478921376) & lgSeconds, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
                End If
                lgYearStart += 1
            End While

            'iterate on months and days inside last year
            While lgMonthStart < month

                If IniConfig.Instance.m_bDebugParsingDateTime Then
                    WriteToLogFile(v.fr(1478921394) & lgMonthStart, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
                End If

                Select Case lgMonthStart
                    Case 4, 6, 9, 11
                        iYear = 30
                    Case 2
                        ' After the year loop lgYearStart equals the target year, so February's
                        ' length follows the year being converted.
                        If IsBisestile(lgYearStart) Then
                            iYear = 29
                        Else
                            iYear = 28
                        End If
                    Case Else
                        iYear = 31
                End Select

                If IniConfig.Instance.m_bDebugParsingDateTime Then
                    WriteToLogFile(v.fr(1478921360) & iYear, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
                End If

                lgSeconds += iYear * 24 * 60 * 60

                If IniConfig.Instance.m_bDebugParsingDateTime Then
                    WriteToLogFile(v.fr(1478921376) & lgSeconds, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
                End If

                lgMonthStart += 1
            End While

            ' Only day - 1 days are added, because the first of the month counts as day zero.
            While lgDayStart < day
                If IniConfig.Instance.m_bDebugParsingDateTime Then
                    WriteToLogFile(v.fr(1478921536) & lgDayStart, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
                End If
                lgSeconds += 24 * 60 * 60
                If IniConfig.Instance.m_bDebugParsingDateTime Then
                    WriteToLogFile(v.fr(1478921376) & lgSeconds, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
                End If
                lgDayStart += 1
            End While

            'calculates and subtract the number of seconds elapsed due to the offset from UTC
            Dim iOffset As Integer = CInt(DateDiff(DateInterval.Minute, DateTime.UtcNow, DateTime.Now) / 30) 'offset from UTC in half hours
            If iOffset <> 0 Then
                If IniConfig.Instance.m_bDebugParsingDateTime Then
                    WriteToLogFile(v.fr(1478921552) & iOffset, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
                End If
                lgSeconds -= iOffset * 1800
                If IniConfig.Instance.m_bDebugParsingDateTime Then
                    WriteToLogFile(v.fr(1478921376) & lgSeconds, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
                End If
            End If

            Return lgSeconds
        Catch ex As Exception
            WriteToLogFile(ex)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' fill the script alarm filter category filter collection
    ''' </summary>
    Public Sub RiempiListaCategorie()
        Try
            Dim ListaCategorie() As String
            Dim tmpCat As String

            ' The collection is rebuilt on every call, so the previous filter is replaced. A
            ' repeated entry is added only once.
            m_ColCategory = New Collection
            ListaCategorie = Utilities.PulisciStringa(IniConfig.Instance.CategoriesList).Split(New Char() {","c})

            For Each tmpCat In ListaCategorie
                If tmpCat <> String.Empty AndAlso Not m_ColCategory.Contains(tmpCat) Then m_ColCategory.Add(tmpCat, tmpCat)
            Next

        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' fill the script alarm filter area name filter collection
    ''' </summary>
    Public Sub RiempiListaAree()
        Try
            Dim ListaAree() As String
            Dim tmpArea As String

            m_ColAreas = New Collection
            ListaAree = Utilities.PulisciStringa(IniConfig.Instance.AreasList).Split(New Char() {","c})

            For Each tmpArea In ListaAree
                If tmpArea <> String.Empty AndAlso Not m_ColAreas.Contains(tmpArea) Then m_ColAreas.Add(tmpArea, tmpArea)
            Next
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' fill the script alarm filter alarm tag filter collections
    ''' </summary>
    Public Sub RiempiListaTags()
        Try
            Dim aTagList() As String
            Dim tmpTagname As String

            m_ColTagLista = New Collection
            m_ColTagExpanded = New Collection
            aTagList = Utilities.PulisciStringa(IniConfig.Instance.AlarmTagFilterString).Split(New Char() {","c})

            For Each tmpTagname In aTagList
                If tmpTagname <> String.Empty Then
                    ' Entries holding the marker go to the pattern list; all others are exact
                    ' tags. Trimming is applied after the empty check.
                    If tmpTagname.Contains(v.fr(1478922046)) Then 'supporto per tag flessibili
                        If Not m_ColTagExpanded.Contains(Trim(tmpTagname)) Then m_ColTagExpanded.Add(Trim(tmpTagname), Trim(tmpTagname))
                    Else
                        If Not m_ColTagLista.Contains(Trim(tmpTagname)) Then m_ColTagLista.Add(Trim(tmpTagname), Trim(tmpTagname))
                    End If
                End If
            Next
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' fill the script alarm filter alarm name filter collection
    ''' </summary>
    Public Sub RiempiListaNames()
        Try
            Dim aNamelist() As String
            Dim tmpAlarmName As String

            m_ColAlarmName = New Collection
            aNamelist = Utilities.PulisciStringa(IniConfig.Instance.AlarmNameFilterString).Split(New Char() {","c})

            For Each tmpAlarmName In aNamelist
                If tmpAlarmName <> String.Empty AndAlso Not m_ColAlarmName.Contains(tmpAlarmName) Then m_ColAlarmName.Add(tmpAlarmName, tmpAlarmName)
            Next
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the Gregorian rule, so 1900 is not a leap year and 2000 is.
    ''' </summary>
    Public Function IsBisestile(ByVal anno As Long) As Boolean
        Dim bRet As Boolean = False

        If anno Mod 4 = 0 Then bRet = True

        If anno Mod 100 = 0 Then
            If anno Mod 400 = 0 Then
                bRet = True
            Else
                bRet = False
            End If
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' convert processing timestamp value to DateTime Local
    ''' </summary>
    Public Function ConvertFromUnixTimestamp(ByVal timestamp As Double) As DateTime
        ' Unix timestamp is seconds past epoch
        Dim dtResult As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, 0)
        dtResult = dtResult.AddSeconds(timestamp)
        Dim iOffset As Integer
        iOffset = CInt(DateDiff(DateInterval.Minute, DateTime.UtcNow, DateTime.Now) / 30) 'offset from UTC in half hours
        If iOffset <> 0 Then
            If IniConfig.Instance.m_bDebugParsingDateTime Then
                WriteToLogFile(v.fr(1478921552) & iOffset, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
            End If
            dtResult = dtResult.AddSeconds(iOffset * 1800)
            If IniConfig.Instance.m_bDebugParsingDateTime Then
                WriteToLogFile(v.fr(1478921376) & dtResult.ToLocalTime, New StackTrace().GetFrame(0).GetMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, LogType.EventLog)
            End If
        End If

        Return dtResult
    End Function

End Module
