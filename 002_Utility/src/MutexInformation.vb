''' <summary>Contains Mutex information regarding its ownership status.</summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class MutexInformation
  ''' <summary>
  ''' Snapshot returned by MutexHelper.Lock. It is fixed at construction.
  ''' </summary>
  Private m_enmCurrentStatus As MutexStatus
  Private m_enmPreviousStatus As MutexStatus

  Public Sub New(ByVal enmCurrentStatus As MutexStatus, ByVal enmPreviousStatus As MutexStatus)
    m_enmCurrentStatus = enmCurrentStatus
    m_enmPreviousStatus = enmPreviousStatus
  End Sub

  ''' <summary>Check if the status of the Mutex has changed from UnLock to Lock.</summary>
  Public ReadOnly Property Acquired() As Boolean
    Get
      ' True only on the transition into ownership. Lock returns (Owned, 0) for a new lock and
      ' (Owned, Owned) for a repeated one, so only the first reports Acquired.
      If (m_enmPreviousStatus And MutexStatus.Owned) = 0 And (CInt(m_enmCurrentStatus) And MutexStatus.Owned) > 0 Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  ''' <summary>Gets the current Mutex status.</summary>
  Public ReadOnly Property CurrentStatus() As MutexStatus
    Get
      Return m_enmCurrentStatus
    End Get
  End Property

  ''' <summary>Check if the Mutex status is locked for ownership.</summary>
  Public ReadOnly Property Owned() As Boolean
    Get
      ' Tests only the Owned bit, so any other bits in the status do not change the result.
      If (CInt(m_enmCurrentStatus) And MutexStatus.Owned) > 0 Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  ''' <summary>Gets the previous Mutex status.</summary>
  Public ReadOnly Property PreviousStatus() As MutexStatus
    Get
      Return m_enmPreviousStatus
    End Get
  End Property

End Class
