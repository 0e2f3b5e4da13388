' Declares bindings to the native CtApi.dll with its flag and data-type constants, and adds
' managed wrappers that allocate 256-character space-filled buffers, call the native entry point
' and trim the result. ctGetStaticAlarmProperty answers property lookups from the shared
' AlarmDictionary cache. On the first request for an alarm it opens a find on the "Alarm" table,
' and fillDictionary copies that record's indexed custom properties into the cache. Values that
' are empty or begin with "256," are instead read directly through a caller-supplied handle.
' PulisciStringa cuts native strings at the first NUL, and CurrentAlarm formats alarm fields as
' one comma-separated line.
Imports System.Runtime.InteropServices

Public Class CtApi

    ''' <summary>
    ''' These scale, format and open-mode flags are distinct powers of two, so several can be
    ''' combined with Or in a single mode argument.
    ''' </summary>
    Public Const CT_SCALE_RANGE_CHECK As Integer = &H1
    Public Const CT_SCALE_CLAMP_LIMIT As Integer = &H2
    Public Const CT_SCALE_NOISE_FACTOR As Integer = &H4

    Public Const CT_FMT_NO_SCALE As Integer = &H1
    Public Const CT_FMT_NO_FORMAT As Integer = &H2
    Public Const CT_FMT_LAST As Integer = &H4


    Public Const CT_FIND_SCROLL_NEXT As Integer = 1
    Public Const CT_FIND_SCROLL_PREV As Integer = 2
    Public Const CT_FIND_SCROLL_FIRST As Integer = 3
    Public Const CT_FIND_SCROLL_LAST As Integer = 4
    Public Const CT_FIND_SCROLL_ABSOLUTE As Integer = 5
    Public Const CT_FIND_SCROLL_RELATIVE As Integer = 6


    Public Const CT_OPEN_CRYPT As Integer = &H1
    Public Const CT_OPEN_RECONNECT As Integer = &H2
    Public Const CT_OPEN_READ_ONLY As Integer = &H4
    Public Const CT_OPEN_LICENCE As Integer = 8


    Public Const CT_LIST_EVENT As Integer = 1
    Public Const CT_LIST_EVENT_NEW As Integer = 1
    Public Const CT_LIST_EVENT_STATUS As Integer = 2

    ''' <summary>
    ''' DBTYPE codes are passed as dwType to ctGetProperty to choose how the property value is
    ''' returned; the wrappers below request DBTYPE_STR.
    ''' </summary>
    Public Const PROPERTY_NAME_LEN As Integer = 32
    Public Const DBTYPE_EMPTY As Integer = 0
    Public Const DBTYPE_NULL As Integer = 1
    Public Const DBTYPE_I2 As Integer = 2
    Public Const DBTYPE_I4 As Integer = 3
    Public Const DBTYPE_R4 As Integer = 4
    Public Const DBTYPE_R8 As Integer = 5
    Public Const DBTYPE_CY As Integer = 6
    Public Const DBTYPE_DATE As Integer = 7
    Public Const DBTYPE_BSTR As Integer = 8
    Public Const DBTYPE_IDISPATCH As Integer = 9
    Public Const DBTYPE_ERROR As Integer = 10
    Public Const DBTYPE_BOOL As Integer = 11
    Public Const DBTYPE_VARIANT As Integer = 12
    Public Const DBTYPE_IUNKNOWN As Integer = 13
    Public Const DBTYPE_DECIMAL As Integer = 14
    Public Const DBTYPE_UI1 As Integer = 17
    Public Const DBTYPE_STR As Integer = 129 ' Null terminated string

    ''' <summary>
    ''' VBByRefStr passes the VB string's own buffer by reference and copies native changes back.
    ''' That is why the wrappers below pre-size output strings before calling.
    ''' </summary>
    <DllImport("CtApi.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function ctOpen(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef sComputer As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef sUser As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef sPassword As String, ByVal nMode As Integer) As Integer
    End Function

    ' Close an open session
    <DllImport("CtApi.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function ctClose(ByVal hCtApi As Integer) As Integer
    End Function

    ' Execute a Cicode control command 
    <DllImport("CtApi.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function ctCicode(ByVal hCtApi As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef sCmd As String, ByVal hWin As Integer, ByVal nMode As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef sResult As String, ByVal dwLength As Integer, _
                                    ByVal pctOverlapped As String) As Integer
    End Function

    ' List searching
    <DllImport("CtApi.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function ctFindFirst(ByVal hCtApi As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef szTableName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef szFilter As String, ByRef pObjHnd As Integer, _
                                       ByVal dwFlags As Integer) As Integer
    End Function

    ' Information about a List Record
    <DllImport("CtApi.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function ctGetProperty(ByVal hnd As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef szName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef pData As String, ByVal dwBufferLength As Integer, _
                                         ByVal dwResultLength As Integer, ByVal dwType As Integer) As Integer
    End Function

    <DllImport("CtApi.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function ctFindNext(ByVal hnd As Integer, ByRef pObjHnd As Integer) As Integer
    End Function

    <DllImport("CtApi.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function GetLastError() As String
    End Function

    <DllImport("CtApi.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function ctFindPrev(ByVal hnd As Integer, ByRef pObjHnd As Integer) As Integer
    End Function

    <DllImport("CtApi.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function ctFindClose(ByVal hnd As Integer) As Integer
    End Function

    ' Looking at variables
    'int DLLEXPORT WINAPI ctTagWrite(HCTAPI hCtApi, const char CT_FAR *sTag, const char CT_FAR *sValue);

    Declare Function ctTagWrite Lib "CtApi.dll" (ByVal hCtApi As Integer, ByVal sTag As String, ByVal sValue As String) As Integer

    Declare Function ctTagRead Lib "CtApi.dll" (ByVal hCtApi As Integer, ByVal sTag As String, ByVal sValue As String, ByVal dwLength As Integer) As Integer

    'HCTLIST DLLEXPORT WINAPI ctListNew(HCTAPI hCtApi, DWORD dwMode);

    Declare Function ctListNew Lib "CtApi.dll" (ByVal hCtApi As Integer, ByVal dwMode As Integer) As Integer

    'HCTTAG DLLEXPORT WINAPI ctListAdd(HCTLIST hList, const char CT_FAR *sTag);

    Declare Function ctListAdd Lib "CtApi.dll" (ByVal hList As Integer, ByRef sTag As String) As Integer

    'int DLLEXPORT WINAPI ctListDelete(HCTTAG hTag);

    Declare Function ctListDelete Lib "CtApi.dll" (ByVal hTag As Integer) As Integer

    'int DLLEXPORT WINAPI ctListRead(HCTLIST hList, LPOVERLAPPED pctOverlapped);

    Declare Function ctListRead Lib "CtApi.dll" (ByVal hList As Integer, ByVal pctOverlapped As Integer) As Integer

    'int DLLEXPORT WINAPI ctListWrite(HCTTAG hTag, const char CT_FAR *sValue, LPOVERLAPPED pctOverlapped);

    Declare Function ctListWrite Lib "CtApi.dll" (ByVal hTag As Integer, ByRef sValue As String, ByVal pctOverlapped As Integer) As Integer

    'int DLLEXPORT WINAPI ctListData(HCTTAG hTag, char CT_FAR *pBuffer, DWORD dwLength, DWORD dwMode);

    Declare Function ctListData Lib "CtApi.dll" (ByVal hTag As Integer, ByRef pBuffer As String, ByVal dwLength As Integer, ByVal dwMode As Integer) As Integer

    'int DLLEXPORT WINAPI ctListFree(HCTLIST hList);

    Declare Function ctListFree Lib "CtApi.dll" (ByVal hList As Integer) As Integer

    'int DLLEXPORT WINAPI ctListEvent(HCTLIST hList, LPOVERLAPPED pctOverlapped);

    Declare Function ctListEvent Lib "CtApi.dll" (ByVal hList As Integer, ByVal pctOverlapped As Integer) As Integer

    'Quicker data access

    'HCTPOINT CTEXPORT WINAPI ctTagToPoint(HCTAPI hCtApi, const char CT_FAR *sTag, DWORD dwLength, LPOVERLAPPED pctOverlapped);

    Declare Function ctTagToPoint Lib "CtApi.dll" (ByVal hCtApi As Integer, ByRef sTag As String, ByVal dwLength As Integer, ByVal pctOverlapped As Object) As Integer

    'int CTEXPORT WINAPI ctPointRead(HCTAPI hCtApi, HCTPOINT hPoint, void CT_FAR *pData, DWORD dwLength, LPOVERLAPPED pctOverlapped);

    Declare Function ctPointRead Lib "CtApi.dll" (ByVal hCtApi As Integer, ByVal hPoint As Integer, ByRef pData As Integer, ByVal dwLength As Integer, ByVal pctOverlapped As Object) As Integer

    'int CTEXPORT WINAPI ctPointClose(HCTAPI hCtApi, HCTPOINT hPoint);

    Declare Function ctPointClose Lib "CtApi.dll" (ByVal hCtApi As Integer, ByVal hPoint As Integer) As Integer

    'HCTPOINT CTEXPORT WINAPI ctPointCopy(HCTPOINT hPoint);

    Declare Function ctPointCopy Lib "CtApi.dll" (ByVal hPoint As Integer) As Integer

    'int CTEXPORT WINAPI ctPointGetProperty(HCTPOINT hPoint, const char CT_FAR *szName, void CT_FAR *pData, DWORD dwBufferLength, DWORD CT_FAR *dwResultLength, DWORD dwType);

    Declare Function ctPointGetProperty Lib "CtApi.dll" (ByVal hPoint As Integer, ByRef szName As String, ByRef pData As Integer, ByVal dwBufferLength As Integer, ByRef dwResultLength As Integer, ByVal dwType As Integer) As Integer

    'int CTEXPORT WINAPI ctPointDataSize(HCTPOINT hPoint);

    Declare Function ctPointDataSize Lib "CtApi.dll" (ByVal hPoint As Integer) As Integer

    'int CTEXPORT WINAPI ctPointBitShift(HCTPOINT hPoint);

    Declare Function ctPointBitShift Lib "CtApi.dll" (ByVal hPoint As Integer) As Integer

    'int CTEXPORT WINAPI ctPointToStr(HCTPOINT hPoint, void CT_FAR *pRawData, DWORD dwOffset,
    'char CT_FAR *pEngData, DWORD dwLength, DWORD dwMode);

    Declare Function ctPointToStr Lib "CtApi.dll" (ByVal hPoint As Integer, ByRef pRawData As Byte, ByVal dwOffset As Integer, ByRef pEngData As Byte, ByVal dwLength As Integer, _
                                                            ByVal dwMode As Integer) As Integer

    <DllImport("CtApi.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function ctGetNumberOfLicenses(ByVal hCtApi As Integer, ByRef shBuffer As Integer, ByVal RawData As Byte) As Integer
    End Function


    ''' <summary>
    ''' Maps an alarm name to a dictionary of upper-cased custom property names and their values. An
    ''' entry is added once per alarm by fillDictionary and is not removed anywhere here. Readers
    ''' and writers must hold SyncLock on this object.
    ''' </summary>
    Public Shared AlarmDictionary As New Dictionary(Of String, Dictionary(Of String, String))()

    ''' <summary>
    ''' Overload that hides the native buffer handling. It passes a 256-space result buffer with
    ''' window 0, mode 0 and no overlapped argument, then trims the padding. Output longer than
    ''' dwLength (256) cannot come back in full. The native return code is passed through unchanged.
    ''' </summary>
    Public Shared Function ctCicode(hCtApi As Integer, ByVal sCmd As String, ByRef sResult As String) As Integer

        sResult = New String(" "c, 256)

        Dim nMode As Integer = 0

        Dim hWin As Integer = 0
        Dim dwLength As Integer = sResult.Length
        Dim pctOverlapped As String = Nothing

        Dim iRet As Integer = ctCicode(hCtApi, sCmd, hWin, nMode, sResult, dwLength, pctOverlapped)

        ' Trim removes the unused space padding from the buffer tail; characters after an embedded
        ' NUL are not stripped here.
        sResult = sResult.Trim()

        Return iRet
    End Function

    ''' <summary>
    ''' Counts alarms loaded into AlarmDictionary; fillDictionary increments it under the caller's
    ''' lock.
    ''' </summary>
    Public Shared AlarmRetrieveCount As Integer = 0

    ''' <summary>
    ''' Reads one property into a 256-space buffer, passing 0 for dwResultLength. It keeps only the
    ''' text before the first NUL, after trimming. For example, a returned buffer "HIGH" &amp;
    ''' Chr(0) &amp; "   ..." yields "HIGH". The native return code is returned.
    ''' </summary>
    Public Shared Function ctGetProperty(ByVal hnd As Integer, ByVal szName As String, ByRef pData As String, ByVal dwType As Integer) As Integer

        pData = New String(" "c, 256)

        Dim iRet As Integer = ctGetProperty(hnd, szName, pData, pData.Length, 0, dwType)
        pData = PulisciStringa(pData.Trim())
        Return iRet

    End Function

    ''' <summary>
    ''' Always returns 1, whatever the native calls report. The cache is consulted first, and a
    ''' direct ctGetProperty on hnd with the caller's dwType is the fallback. citectHnd is used only
    ''' to search for the alarm when it is not yet cached.
    ''' </summary>
    Public Shared Function ctGetStaticAlarmProperty(citectHnd As Integer, alarmName As String, propertyName As String, ByRef propertyValue As String, hnd As Integer, dwType As Integer) As Integer

        ' Upper-casing matches the keys that fillDictionary stores, so lookups ignore case.
        propertyName = propertyName.ToUpper()

        Dim alarmProperties As Dictionary(Of String, String)
        Dim hAlarm As Integer
        ' Each cluster's pass runs on its own thread: the shared cache is read and filled by one at a
        ' time.
        SyncLock AlarmDictionary
            If Not AlarmDictionary.ContainsKey(alarmName) Then
                ' hAlarm receives the first record matching the name filter and is where
                ' fillDictionary reads properties. The find handle is closed afterwards.
                ' fillDictionary runs whatever the find returns, so the name is cached after one
                ' attempt and later calls skip the search.
                Dim hAlarmList As Integer = ctFindFirst(citectHnd, "Alarm", "Name = '" & alarmName & "'", hAlarm, 0)
                fillDictionary(alarmName, hAlarm)
                ctFindClose(hAlarmList)
            Else
                propertyValue = String.Empty
            End If
            alarmProperties = AlarmDictionary(alarmName)
        End SyncLock
        ' A property that is absent from the cache is treated like an empty value, so it goes to
        ' the direct read below.
        If alarmProperties.ContainsKey(propertyName) Then
            propertyValue = alarmProperties(propertyName)
        Else
            propertyValue = String.Empty
        End If
        ' Cached values that are empty or start with "256," are not trusted and are read again
        ' from hnd. For example, a cached "256,5" triggers a fresh ctGetProperty, which replaces
        ' propertyValue with the trimmed result. The read's return code is ignored.
        If propertyValue = String.Empty Or propertyValue.StartsWith("256,") Then


            ctGetProperty(hnd, propertyName, propertyValue, dwType)
        End If
        Return 1

    End Function


    ''' <summary>
    ''' Walks the record's indexed name list from Name[1] up to Name[50]. Each entry gives a custom
    ''' property name, which is upper-cased, and the property of that name is then read as a string.
    ''' For example, if Name[1] returns "priority", the value of "PRIORITY" is stored under
    ''' "PRIORITY". The walk ends at the first index whose read returns 0. The method takes no lock
    ''' itself, so the caller must hold AlarmDictionary's lock.
    ''' </summary>
    Public Shared Sub fillDictionary(alarmName As String, hObject As Integer)


        Dim tmp As String = New String(" "c, 256)
        Dim alarmProperties As New Dictionary(Of String, String)()

        For n As Integer = 1 To 50
            Dim propName As String = "Name[" & n & "]"
            ' The buffer is re-filled with spaces before each call so text from a previous, longer
            ' value cannot leak into this one.
            tmp = New String(" "c, 256)
            If ctGetProperty(hObject, propName, tmp, tmp.Length, 0, DBTYPE_STR) <> 0 Then
                Dim customProperty As String = PulisciStringa(tmp.Trim().ToUpper())
                tmp = New String(" "c, 256)
                ctGetProperty(hObject, customProperty, tmp, tmp.Length, 0, DBTYPE_STR)
                Dim customPropertyValue As String = PulisciStringa(tmp.Trim())
                ' Dictionary.Add throws ArgumentException if the same property name appears at two
                ' indices.
                alarmProperties.Add(customProperty, customPropertyValue)
            Else
                Exit For
            End If
        Next
        ' Add throws if the alarm name is already present, which is why the only caller checks
        ' ContainsKey inside the same SyncLock first.
        AlarmDictionary.Add(alarmName, alarmProperties)
        AlarmRetrieveCount += 1
        Return
    End Sub


    ''' <summary>
    ''' Copies characters until the first one with code 0, then trims the result. For example, "AB"
    ''' &amp; Chr(0) &amp; "CD" gives "AB". Nothing or an empty string gives String.Empty, and any
    ''' exception also gives String.Empty.
    ''' </summary>
    Public Shared Function PulisciStringa(strText As String) As String
        Dim risultato As String = String.Empty
        Dim ResiduoStringa As String = strText

        Try
            If strText Is Nothing = False AndAlso strText.Length > 0 Then
                Dim countlen As Integer
                For countlen = 0 To Len(strText) - 1
                    ' Left(…, 1) is the next unread character, and ResiduoStringa shrinks by one
                    ' each pass. The loop bound is the original length, so each character is
                    ' examined at most once.
                    If AscW(Left(ResiduoStringa, 1)) <> 0 Then
                        risultato &= Left(ResiduoStringa, 1)
                        ResiduoStringa = Right(ResiduoStringa, Len(ResiduoStringa) - 1)
                    Else
                        Exit For
                    End If
                Next
            End If
            Return Trim(risultato)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function


End Class


Partial Public Class CurrentAlarm
    Inherits Alarm

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(value As String)
            m_Name = value
        End Set
    End Property
    Private m_Name As String

    Public Property OnTime() As DateTime
        Get
            Return m_OnTime
        End Get
        Set(value As DateTime)
            m_OnTime = value
        End Set
    End Property
    Private m_OnTime As DateTime

    Public Property Category() As Integer
        Get
            Return m_Category
        End Get
        Set(value As Integer)
            m_Category = value
        End Set
    End Property
    Private m_Category As Integer

    Public Property Area() As Integer
        Get
            Return m_Area
        End Get
        Set(value As Integer)
            m_Area = value
        End Set
    End Property
    Private m_Area As Integer

    Public Overrides Function ToString() As String
        ' Joins seven values in a fixed order: Name, AlarmStatus, Tag, Description, Cluster,
        ' Category, Area. OnTime is not included. Commas inside a value are not escaped, so a
        ' consumer that splits on commas sees extra fields.
        Return String.Format("{0},{1},{2},{3},{4},{5},{6}", New Object(6) {Name, AlarmStatus, Tag, Description, Me.Cluster, Category, Area})
    End Function


End Class
