''' <summary>
''' Event data that pairs a CurrentAlarm with a message. Each property except Message reads through
''' to the wrapped alarm at the moment it is accessed. Values therefore reflect any later change to
''' that alarm rather than a snapshot taken when the event was raised. If the alarm passed in is
''' Nothing, only Message can be read safely.
''' </summary>
Public Class AlarmEventArgs
    Private mstrMessage As String
    Private mobjAlarm As CurrentAlarm

    Public Sub New(ByVal objAlarm As CurrentAlarm, ByVal strMessage As String)
        mstrMessage = strMessage
        mobjAlarm = objAlarm
    End Sub

    Public ReadOnly Property ID() As String
        Get
            Return mobjAlarm.ID
        End Get
    End Property

    Public ReadOnly Property RecordNumber() As Double
        Get
            Return mobjAlarm.RecordNumber
        End Get
    End Property

    ''' <summary>
    ''' TimeOn returns the alarm's accumulated TotTimeOn, while OnDate below returns its OnTime.
    ''' </summary>
    Public ReadOnly Property TimeOn() As Double
        Get
            Return mobjAlarm.TotTimeOn
        End Get
    End Property

    Public ReadOnly Property Tag() As String
        Get
            Return mobjAlarm.Tag
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return mobjAlarm.Name
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return mobjAlarm.Description
        End Get
    End Property

    Public ReadOnly Property Category() As Integer
        Get
            Return mobjAlarm.Category
        End Get
    End Property

    Public ReadOnly Property Message() As String
        Get
            Return mstrMessage
        End Get
    End Property

    Public ReadOnly Property OnDate() As Date
        Get
            Return mobjAlarm.OnTime
        End Get
    End Property

    ''' <summary>
    ''' Nome dell'elemento (cluster) attivo nell'allarme
    ''' </summary>
    ''' <returns>Nome dell'elemento (cluster) attivo nell'allarme</returns>
    ''' <remarks>Nome dell'elemento (cluster) attivo nell'allarme</remarks>
    Public ReadOnly Property Cluster() As String
        Get
            Return mobjAlarm.Cluster
        End Get
    End Property

    ''' <summary>
    ''' Raggruppa più cluster
    ''' </summary>
    ''' <returns>Area</returns>
    ''' <remarks>Area</remarks>
    Public ReadOnly Property Area() As Integer
        Get
            Return mobjAlarm.Area
        End Get
    End Property

    Public ReadOnly Property Alarm() As CurrentAlarm
        Get
            ' Hands out the same instance that was wrapped, so a handler that changes it changes
            ' the alarm seen by everyone else.
            Return mobjAlarm
        End Get
    End Property
End Class
