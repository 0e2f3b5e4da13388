Imports System.Threading

''' <summary>This class represents a software object once locked as <I>atomic access pattern.</I></summary>
''' <remarks>Using a MutexHelper simplify lock checking. For thread safe operations don't instantiate direct the Mutex Object.</remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class MutexHelper
  'Internal field delcaration.
  Private m_objMutex As New Mutex
  ''' <summary>
  ''' 0 means the lock is not marked as owned.
  ''' </summary>
  Private m_enmLockStatus As MutexStatus = 0
  Private m_objOwner As System.Threading.Thread

  ''' <summary>Aquiring ownership of the current mutex.</summary>
  Public Function Lock() As MutexInformation
    Dim objCurrentLock As MutexInformation

    ' WaitOne(0) tries to take the mutex without waiting. A Mutex is reentrant, so this succeeds
    ' at once when the calling thread already holds it.
    If Not m_objMutex.WaitOne(0, False) Then
      'Blocking access to the resource.
      m_objMutex.WaitOne()
      'Storing current thread
      m_objOwner = Threading.Thread.CurrentThread
      'Storing current lock status.
      m_enmLockStatus = MutexStatus.Owned
      'Getting lock information.
      objCurrentLock = New MutexInformation(MutexStatus.Owned, 0)

    Else
      ' The mutex was free and is not yet marked owned. Keep the acquisition and record ownership;
      ' previous status 0 makes Acquired True.
      If (m_enmLockStatus And MutexStatus.Owned) = 0 Then
        'Acquiring Lock and storing status (Race condition ownership access).
        m_enmLockStatus = MutexStatus.Owned
        'Getting lock information.
        objCurrentLock = New MutexInformation(MutexStatus.Owned, 0)

      Else
        'Releasing Lock
        m_objMutex.ReleaseMutex()
        'Returning current Lock information
        objCurrentLock = New MutexInformation(MutexStatus.Owned, MutexStatus.Owned)
      End If
    End If

    Return objCurrentLock
  End Function

  ''' <summary>Releasing ownership of the current mutex.</summary>
  Public Sub Unlock()

    ' A successful probe adds one acquisition. The first ReleaseMutex balances that, and the
    ' second releases the hold taken by Lock.
    If Not m_objMutex.WaitOne(0, False) Then
      Throw New System.Threading.SynchronizationLockException("No previous lock. Object currently locked from Lock current resource locations.")
    End If

    'Releasing Lock
    m_objMutex.ReleaseMutex()
    'Setting the mutex status.
    m_enmLockStatus = 0
    'Restoring releasing the thread owner.
    m_objOwner = Nothing
    'Releasing Lock (Unlock request).
    m_objMutex.ReleaseMutex()

  End Sub


End Class
