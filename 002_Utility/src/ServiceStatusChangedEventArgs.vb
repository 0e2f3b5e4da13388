Imports System.Runtime.InteropServices

''' <summary>
''' Immutable snapshot of one status change. Both values are full flag sets, so handlers compare
''' individual bits.
''' </summary>
<Guid("AC722D09-0008-4e38-BB8F-3CDAF0602CCA"), _
 ComVisible(True), _
 ClassInterface(ClassInterfaceType.None)> _
Public Class ServiceStatusChangedEventArgs
    Implements IServiceStatusChangedEventArgs

    Private m_enmCurrentStatus As ServiceStatus
    Private m_enmPreviousStatus As ServiceStatus

    Public Sub New(ByVal enmCurrentStatus As ServiceStatus, ByVal enmPreviousStatus As ServiceStatus)
        m_enmCurrentStatus = enmCurrentStatus
        m_enmPreviousStatus = enmPreviousStatus
    End Sub

    Public ReadOnly Property CurrentStatus() As ServiceStatus Implements IServiceStatusChangedEventArgs.CurrentStatus
        Get
            Return m_enmCurrentStatus
        End Get
    End Property

    Public ReadOnly Property PreviousStatus() As ServiceStatus Implements IServiceStatusChangedEventArgs.PreviousStatus
        Get
            Return m_enmPreviousStatus
        End Get
    End Property
End Class
