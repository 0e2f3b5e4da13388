''' <summary>
''' Keeps alarms in a Visual Basic Collection keyed by their ID. Every member takes the same private
''' lock, so calls from different threads do not interleave. An alarm returned by an indexer is used
''' outside the lock.
''' </summary>
Public Class AlarmCollection

    Protected mcolAlarms As New Collection
    Protected mobjLock As New Object

    Public ReadOnly Property Count() As Integer
        Get
            SyncLock mobjLock
                Return mcolAlarms.Count
            End SyncLock
        End Get
    End Property

    Default Public ReadOnly Property ItemByIndex(ByVal intIndex As Integer) As Alarm
        Get
            SyncLock mobjLock
                ' Collection indices start at 1, not 0.
                Return CType(mcolAlarms.Item(intIndex), Alarm)
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property ItemByKey(ByVal objKey As String) As Alarm
        Get
            SyncLock mobjLock
                Return CType(mcolAlarms.Item(objKey), Alarm)
            End SyncLock
        End Get
    End Property

    Public Function ContainsKey(ByVal objKey As String) As Boolean
        SyncLock mobjLock
            Return mcolAlarms.Contains(objKey)
        End SyncLock
    End Function

    Public Overridable Sub AddItem(ByVal objAlarm As Alarm)
        SyncLock mobjLock
            ' Keys are compared without regard to case. Adding a second alarm whose ID differs
            ' only by case, or not at all, throws ArgumentException.
            mcolAlarms.Add(objAlarm, objAlarm.ID)
        End SyncLock
    End Sub

    Public Overridable Sub ClearItems()
        SyncLock mobjLock
            mcolAlarms.Clear()
        End SyncLock
    End Sub

    Public Overridable Sub RemoveItem(ByVal objKey As String)
        SyncLock mobjLock
            mcolAlarms.Remove(objKey)
        End SyncLock
    End Sub

End Class
