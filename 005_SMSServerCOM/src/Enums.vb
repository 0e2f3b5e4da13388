''' <summary>
''' Kind of an SMS: an alarm notice, a plain message, a generic notice, or a reply received.
''' </summary>
Public Enum SMSMessageType
    Alarm
    Message
    Generic
    received
End Enum

''' <summary>
''' Where an SMS is in its sending. A new one is Inactive, which puts it in line for the next
''' pass.
''' </summary>
Public Enum SMSStatus
    Inactive
    Sending
    WaitingAck
    TimedOut
End Enum

''' <summary>
''' Unchanged tests the port flag and claims it if free, Busy forces it set, and Free releases
''' it.
''' </summary>
Public Enum PortStatus
    Unchanged
    Busy
    Free
End Enum

Public Enum ModemStatus
    Disconnected
    Connected
End Enum

''' <summary>
''' Bits of People.mSendAction, whose values are People.AvailableActions: Sms (1) and Email (2),
''' Both (3) holding the two.
''' </summary>
<Flags()> _
Public Enum SendAction
    NOTIFY_ON = SchedulerLib.People.AvailableActions.Sms
    EMAIL_ON = SchedulerLib.People.AvailableActions.Email
End Enum

''' <summary>
''' Passed to Group.GetMembers as its priority: 0 returns every member.
''' </summary>
Public Enum InstanceType
    Person = 0
End Enum

''' <summary>
''' How FrmScheduler opens: as a window of its own or inside the host's window.
''' </summary>
Public Enum SchedulerOpenMode
    Normal
    ClientWindow
End Enum

''' <summary>
''' The SCADA API versions that change what the program does: from 7 on, alarms carry areas
''' and clusters are named.
''' </summary>
Public Enum APIVersion
    AreaVersion = 7
End Enum
