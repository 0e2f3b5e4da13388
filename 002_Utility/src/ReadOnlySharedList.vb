''' <summary>Represents a lock data structure that in a second data structure for the internal management of the sort keys.
''' Read access from any thread is permitted and does not block. Write access is synchronized.
''' Atomic and compound manipulation is manual like on the normal generic List(Of T) except from the add, remove and clear methods.
''' </summary>
''' <typeparam name="Tkey">Represents the KeyType used from the sort algorithm.</typeparam>
''' <typeparam name="TKeyIdentifiable">Key identifiable object type used in the collection.</typeparam>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class ReadOnlySharedList(Of Tkey, TKeyIdentifiable As IKeyIdentifiable(Of Tkey))
  ''' <summary>
  ''' Every member, reads included, waits on m_mutex. Contents change only through the constructor
  ''' or the protected Add, Remove and Clear.
  ''' </summary>
  Private m_lstInternalList As List(Of TKeyIdentifiable)
  ''' <summary>
  ''' A Mutex is reentrant. Add relies on this when it calls ContainsKey while already holding the
  ''' mutex.
  ''' </summary>
  Private m_mutex As New Threading.Mutex
  Private m_blnLocked As Boolean

  ''' <summary>Creatres a new instance of ReadOnlySharedList(Of Tkey, TKeyIdentifiable) from the specified array.</summary>
  ''' <param name="arrKeyIdentifiable">Array that contains the object to store in the new collection.</param>
  Public Sub New(ByVal arrKeyIdentifiable As TKeyIdentifiable())
    If Not arrKeyIdentifiable Is Nothing Then
      ' The array is copied into a new list, so later changes to the array do not reach the
      ' collection. A Nothing array gives an empty list.
      Me.m_lstInternalList = New List(Of TKeyIdentifiable)(arrKeyIdentifiable)
    Else
      Me.m_lstInternalList = New List(Of TKeyIdentifiable)
    End If
  End Sub

  ''' <summary>Gets the number of elements in the collection.</summary>
  ReadOnly Property Count() As Integer
    Get
      Try
        m_mutex.WaitOne()
        Return m_lstInternalList.Count
      Catch ex As Exception
        ' Throw ex restarts the stack trace at this point. Finally still releases the mutex.
        Throw ex
      Finally
        m_mutex.ReleaseMutex()
      End Try
    End Get
  End Property

  ''' <summary>Returns the Nth object in the list.</summary>
  ''' <param name="intIndex">Index of the object to be found.</param>
  ''' <returns>Object found for the specified index.</returns>
  Default ReadOnly Property ItemByIndex(ByVal intIndex As Integer) As TKeyIdentifiable
    Get
      Try
        m_mutex.WaitOne()
        ' An index outside 0 to Count - 1 throws ArgumentOutOfRangeException.
        Return m_lstInternalList(intIndex)
      Catch ex As Exception
        Throw ex
      Finally
        m_mutex.ReleaseMutex()
      End Try
    End Get
  End Property

  ''' <summary>Returns the IKeyIdentifiable(Of T) object in the list selecting the related object key.</summary>
  ''' <param name="objKey">Generic key type used like index for the sort algorithm.</param>
  ''' <returns>Object found for the specifie index.</returns>
  ReadOnly Property ItemByKey(ByVal objKey As Tkey) As TKeyIdentifiable
    Get
      Dim inti As Integer
      Dim objItem As TKeyIdentifiable

      Try
        m_mutex.WaitOne()

        ' Linear search that returns the first match. With no match the getter returns the default
        ' value, which is Nothing for reference types.
        For inti = 0 To m_lstInternalList.Count - 1
          objItem = m_lstInternalList.Item(inti)
          ' A key that is Nothing makes Equals throw NullReferenceException.
          If objItem.Key.Equals(objKey) Then
            Return objItem
          End If
        Next
      Catch ex As Exception
        Throw ex
      Finally
        m_mutex.ReleaseMutex()
      End Try
    End Get
  End Property

  ''' <summary>Gets access control to the resources.</summary>
  ReadOnly Property Mutex() As System.Threading.Mutex
    Get
      ' Callers can wait on this mutex themselves to keep several reads together.
      Return Me.m_mutex
    End Get
  End Property

  ''' <summary>Add an object that implements the IKeyIdentifiable(Of T) interface.</summary>
  ''' <param name="objKeyIdentifiable">Object to be added.</param>
  ''' <remarks>Synchronization method.</remarks>
  Protected Sub Add(ByVal objKeyIdentifiable As TKeyIdentifiable)
    Try
      Me.m_mutex.WaitOne()
      ' An element whose key is already present is ignored without error, so the first one added
      ' stays.
      If Not Me.ContainsKey(objKeyIdentifiable.Key) Then Me.m_lstInternalList.Add(objKeyIdentifiable)
    Catch ex As Exception
      Throw ex
    Finally
      Me.m_mutex.ReleaseMutex()
    End Try
  End Sub

  ''' <summary>Clear all the elements from the collection.</summary>
  ''' <remarks>Synchronization method.</remarks>
  Protected Sub Clear()
    Try
      Me.m_mutex.WaitOne()
      Me.m_lstInternalList.Clear()
    Catch ex As Exception
      Throw ex
    Finally
      Me.m_mutex.ReleaseMutex()
    End Try
  End Sub

  ''' <summary>Removes the specified object from the collection.</summary>
  Protected Sub Remove(ByVal objKeyIdentifiable As TKeyIdentifiable)
    Try
      Me.m_mutex.WaitOne()
      ' Matches by element equality, not by Key. Only the first match is removed, and an absent
      ' element changes nothing.
      Me.m_lstInternalList.Remove(objKeyIdentifiable)
    Catch ex As Exception
      Throw ex
    Finally
      Me.m_mutex.ReleaseMutex()
    End Try
  End Sub

  ''' <summary>Checks if the KeyType is present into the collection.</summary>
  Public Function ContainsKey(ByVal objKey As Tkey) As Boolean
    Try
      Me.m_mutex.WaitOne()

      For Each objItem As TKeyIdentifiable In m_lstInternalList
        If objItem.Key.Equals(objKey) Then
          Return True
        End If
      Next

      Return False
    Catch ex As Exception
      Throw ex
    Finally
      Me.m_mutex.ReleaseMutex()
    End Try
  End Function

#Region "Lock/Unlock Method"
  ''' <summary>Locks Access to the resources</summary>
  Public Sub Lock()

    ' Same probe pattern as MutexHelper.Lock. A repeated Lock from the owning thread releases the
    ' extra acquisition.
    If Not Me.m_mutex.WaitOne(0, False) Then

      'Acquiring lock status (Blocking code) until the object is unbloked.
      Me.m_mutex.WaitOne()
      Me.m_blnLocked = True

    Else
      If Not Me.m_blnLocked Then
        'Locking the resoure.
        Me.m_blnLocked = True
      Else
        Me.m_mutex.ReleaseMutex()
      End If
    End If

  End Sub

  ''' <summary>UnLocks Access to the resources</summary>
  Public Sub Unlock()

    ' The probe adds one acquisition. The first release balances it, and the second gives up the
    ' hold taken by Lock.
    If Not Me.m_mutex.WaitOne(0, False) Then
      Throw New System.Threading.SynchronizationLockException("No previous lock. Object currently locked from Lock current resource locations.")
    End If

    Me.m_mutex.ReleaseMutex()
    'Unlocking the resoure.
    Me.m_blnLocked = False
    'Releasing Lock (Unlock request).
    Me.m_mutex.ReleaseMutex()


  End Sub
#End Region

End Class
