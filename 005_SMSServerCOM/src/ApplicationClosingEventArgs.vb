' Holds an ApplicationAction fixed at construction and exposes it read-only to COM clients through
' IApplicationClosingEventArgs.
Imports System.Runtime.InteropServices

''' <summary>
''' ClassInterfaceType.None makes COM callers reach Action only through the interface.
''' </summary>
<ClassInterface(ClassInterfaceType.None), Guid("12D7B518-6A11-4f1a-86FC-14DAFCAFA394"), ComVisible(True)> Public Class ApplicationClosingEventArgs
  Implements IApplicationClosingEventArgs

  Private m_enmAction As ApplicationAction

  Public Sub New(ByVal enmAction As ApplicationAction)
    m_enmAction = enmAction
  End Sub

  Public ReadOnly Property Action() As ApplicationAction Implements IApplicationClosingEventArgs.Action
    Get
      Return m_enmAction
    End Get
  End Property
End Class
