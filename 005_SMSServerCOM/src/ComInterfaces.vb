Imports System.Runtime.InteropServices

''' <summary>
''' What the host sees of SMSServerCOM: it sets the licence type and the key, and tells when its
''' licence has expired.
''' </summary>
<Guid("2EA84E6A-76C5-459B-B0E7-A9F2F5C4FA84"), ComVisible(True)> _
Public Interface ISMSServerCOM

    <DispId(1)> WriteOnly Property Key As String
    <DispId(2)> WriteOnly Property LicenseType As Integer
    <DispId(100)> Sub LicenseExpired()
End Interface

''' <summary>
''' IDispatch lets scripting hosts receive this event by DispId.
''' </summary>
<ComVisible(True), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("77F31060-7D10-43D3-AD1A-7B1F73BEF205")> _
Public Interface ISMSServerEvents

    <DispId(1)> Sub ApplicationClosing(e As ApplicationClosingEventArgs)
End Interface

<ComVisible(False)> _
Public Delegate Sub ApplicationOnClose(e As ApplicationClosingEventArgs)

<Guid("7E456A23-0C14-42F5-BCB3-70D72DE76979"), ComVisible(True)> _
Public Interface IApplicationClosingEventArgs

    <DispId(1)> ReadOnly Property Action As ApplicationAction
End Interface

<Guid("B37C4052-7DFF-482B-A825-35F1BF6B95E4"), ComVisible(True)> _
Public Enum ApplicationAction As Integer

    Close = 0
End Enum
