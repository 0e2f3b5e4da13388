Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Singleton registry. It is itself a Service, and each cycle (WaitTime 1000 ms) checks the timeout
''' of every other registered service.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
<ComVisible(False)> _
Public NotInheritable Class ServiceCollection
    Inherits Service
    Implements IServiceCollection

    Private Shared m_Locker As Object = New Object()
    Private Shared m_Instance As ServiceCollection
    Private m_colList As SharedList(Of String, Service)

#Region "Constructor"
    Private Sub New()
        MyBase.New("ServiceCollection", "Collection of services")
        Enabled = True
        Runnable = True
        WaitTime = 1000
    End Sub
#End Region

#Region "Properties"

    <Browsable(False)> _
    ReadOnly Property Count() As Integer Implements IServiceCollection.Count
        Get
            Return m_colList.Count
        End Get
    End Property

    <Browsable(False)> _
    Public Shared ReadOnly Property Instance() As ServiceCollection
        Get
            ' The lock makes sure only one instance is created. The list is built after the
            ' constructor returns.
            SyncLock m_Locker
                If m_Instance Is Nothing Then
                    Dim objInstance As New ServiceCollection
                    m_Instance = objInstance
                    m_Instance.CreateServices()
                    m_Instance.StartService()
                End If
                Return m_Instance
            End SyncLock
        End Get
    End Property

    ReadOnly Property ItemByIndex(ByVal intIndex As Integer) As Service
        Get
            Return m_colList.ItemByIndex(intIndex)
        End Get
    End Property

    ReadOnly Property ItemByKey(ByVal strName As String) As Service Implements IServiceCollection.ItemByKey
        Get
            Return m_colList.ItemByKey(strName)
        End Get
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' A null service throws. If the supervisor was disabled, adding a service enables and restarts
    ''' it.
    ''' </summary>
    Public Sub Add(ByVal objService As Service) Implements IServiceCollection.Add
        If objService Is Nothing Then
            Throw New ArgumentNullException("Service", "Specify a valid instance of a Service")
        Else
            m_colList.AddItem(objService)
            'Start the ServiceCollection if it is not enabled yet
            If Not Enabled Then
                Enabled = True
                Runnable = True
                WaitTime = 1000
                StartService()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Matches by key, not by instance. A different object with the same name counts as existing.
    ''' </summary>
    Public Function Exists(ByVal objService As Service) As Boolean Implements IServiceCollection.Exists
        Dim objFoundService As Service
        If objService Is Nothing Then
            Throw New ArgumentNullException("Service", "Specify a valid instance of a Service")
        Else
            objFoundService = m_colList.ItemByKey(objService.Key)
            If objFoundService Is Nothing Then
                Exists = False

            Else
                Exists = True
            End If
        End If
    End Function

    Public Sub Lock()
        m_colList.Lock()
    End Sub

    Public Sub Unlock()
        m_colList.Unlock()
    End Sub
#End Region

#Region "Stuff"

    Protected Overrides Sub Run()
        For intPosition As Integer = 0 To m_colList.Count - 1
            Dim objService As Service = m_colList.ItemByIndex(intPosition)
            ' The registry skips itself, so it never forces its own stop.
            If objService.Equals(Me) = False Then
                objService.CheckTimeout()
            End If
        Next
    End Sub

    Private Sub CreateServices()
        m_colList = New SharedList(Of String, Service)
    End Sub
#End Region

End Class
