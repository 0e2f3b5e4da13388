Imports System.Runtime.InteropServices

''' -----------------------------------------------------------------------------
''' <summary>
''' A collection class that inherits from ReadOnlySharedList(Of Tkey, TKeyIdentifiable)
''' </summary>
''' <remarks>
''' It enables the opportunity to Add, Remove and Clear Items for different types
''' </remarks>
''' -----------------------------------------------------------------------------
<ComVisible(False)> Public Class SharedList(Of Tkey, TKeyIdentifiable As IKeyIdentifiable(Of Tkey))
    Inherits ReadOnlySharedList(Of Tkey, TKeyIdentifiable)

    ''' <summary>
    ''' These events are raised synchronously on the thread that changed the list.
    ''' </summary>
    Public Event ItemAdded(ByVal objKeyIdentifiable As TKeyIdentifiable)
    Public Event ItemRemoved(ByVal objKeyIdentifiable As TKeyIdentifiable)
    Public Event Cleared()

    Public Sub New()
        MyBase.New(Nothing)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Adds a new item to this collection and raises an event to signal its addition
    ''' </summary>
    ''' <param name="objKeyIdentifiable">The object that implements IKeyIdentifiable to be added to this collection</param>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub AddItem(ByVal objKeyIdentifiable As TKeyIdentifiable)
        ' The event follows the Add call. If Add throws, no ItemAdded is raised.
        Add(objKeyIdentifiable)
        RaiseEvent ItemAdded(objKeyIdentifiable)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Removes all the items in this instance of SharedList and raises an event to 
    ''' signal the cleaning.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub ClearItems()
        ' Cleared is raised only after Clear returns without throwing.
        Clear()
        RaiseEvent Cleared()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Removes an item from this collection and raises an event to signal its removal
    ''' </summary>
    ''' <param name="objKeyIdentifiable">The object that implements IKeyIdentifiable to be removed from this collection</param>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub RemoveItem(ByVal objKeyIdentifiable As TKeyIdentifiable)
        ' ItemRemoved follows the Remove call. If Remove throws, the event is not raised.
        Remove(objKeyIdentifiable)
        RaiseEvent ItemRemoved(objKeyIdentifiable)
    End Sub

End Class
