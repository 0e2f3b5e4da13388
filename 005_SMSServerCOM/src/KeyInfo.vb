''' <summary>
''' Plain public fields; the constructor gives label a one-element byte array, so it starts
''' non-Nothing.
''' </summary>
Public Class KeyInfo


    Public version As UInteger

    Public serial As String

    Public model As UInteger

    Public flags As UInteger

    Public label As Byte()

    Public status As Integer

    Public i As UInteger

    Public ControlCode As String

    Public Sub New()
        MyBase.New()
        Me.label = New Byte(0) {}
 
    End Sub

End Class
