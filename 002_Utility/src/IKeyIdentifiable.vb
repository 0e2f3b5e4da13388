''' <summary>
''' Identifies an object that provides the Key property of generic type
''' used to sort a collection of such elements.
''' <example>This example shows how to declare a class that implements
''' the IKeyIdentifiable interface. It implements the Key property and
''' defines the interface for key type  and value using the Integer type.
''' See also the <seealso cref="ReadOnlySharedList"></seealso> class that use this interface as
''' a constraint on the type parameter.
''' <code>Public Class Variable
'''   Implements IKeyIdentifiable(Of Integer)
'''   Public ReadOnly Property Key() As Integer Implements IKeyIdentifiable(Of Integer).Key
'''     Get
'''       Return MyBase.GetHashCode()
'''     End Get
'''   End Property
''' End Class</code>
''' </example>
''' </summary>
''' <typeparam name="TKey">Specifies the type of the key used to identify each element</typeparam>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Interface IKeyIdentifiable(Of TKey)

  ''' <summary>
  ''' Gets the value of the key identifying the current element.
  ''' </summary>
  ReadOnly Property Key() As TKey

End Interface
