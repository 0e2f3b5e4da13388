''' <summary>
''' Abstract base that holds the common data of an alarm and exposes each value through a read/write
''' property. Fields are Protected, so subclasses can set them directly without going through the
''' properties. The two flags, Acknowledged and AlarmOff, are kept in Double fields and converted on
''' every access. RecordNumber is also stored as Double and converted back to Integer when read.
''' </summary>
Public MustInherit Class Alarm

    Protected mstrID As String
    Protected mdblRecNo As Double
    Protected mstrTag As String
    Protected mstrDesc As String
    Protected mdblOnTimeTot As Double
    ''' <summary>
    ''' A Boolean held as Double: the setter stores -1 for True and 0 for False, and the getter
    ''' treats any nonzero value as True.
    ''' </summary>
    Protected mblnAcknowledged As Double
    Protected mstrComment As String
    Protected mstrClusterName As String
    Protected mblnAlarmOff As Double
    Protected mstrAlarmStatus As String

    Public Property ID() As String
        Get
            Return mstrID
        End Get
        Set(ByVal Value As String)
            mstrID = Value
        End Set
    End Property

    Public Property RecordNumber() As Integer
        Get
            ' CInt rounds half to even (2.5 gives 2, 3.5 gives 4) and throws OverflowException
            ' outside the Integer range. Through the setter alone the field only ever holds whole
            ' numbers.
            Return CInt(mdblRecNo)
        End Get
        Set(ByVal Value As Integer)
            mdblRecNo = Value
        End Set
    End Property

    Public Property Tag() As String
        Get
            Return mstrTag
        End Get
        Set(ByVal Value As String)
            mstrTag = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mstrDesc
        End Get
        Set(ByVal Value As String)
            mstrDesc = Value
        End Set
    End Property

    Public Property TotTimeOn() As Double
        Get
            Return mdblOnTimeTot
        End Get
        Set(ByVal Value As Double)
            mdblOnTimeTot = Value
        End Set
    End Property

    Public Property Acknowledged() As Boolean
        Get
            Return CBool(mblnAcknowledged)
        End Get
        Set(ByVal Value As Boolean)
            ' CDbl(True) is -1, so a subclass reading the field directly sees -1, not 1.
            mblnAcknowledged = CDbl(Value)
        End Set
    End Property

    Public Property Comment() As String
        Get
            Return mstrComment
        End Get
        Set(ByVal Value As String)
            mstrComment = Value
        End Set
    End Property

    ''' <summary>
    ''' Nome dell'elemento (cluster) attivo nell'allarme
    ''' </summary>
    ''' <returns>Nome dell'elemento (cluster) attivo nell'allarme</returns>
    ''' <remarks>Nome dell'elemento (cluster) attivo nell'allarme</remarks>
    Public Property Cluster() As String
        Get
            Return mstrClusterName
        End Get
        Set(ByVal value As String)
            mstrClusterName = value
        End Set
    End Property

    Public Property AlarmOff() As Boolean
        Get
            Return CBool(mblnAlarmOff)
        End Get
        Set(ByVal Value As Boolean)
            mblnAlarmOff = CDbl(Value)
        End Set
    End Property

    Public Property AlarmStatus() As String
        Get
            Return mstrAlarmStatus
        End Get
        Set(ByVal Value As String)
            mstrAlarmStatus = Value
        End Set
    End Property

End Class
