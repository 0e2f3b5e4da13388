Imports Xunit

Public Class SMSServerCOMTests

    <Fact>
    Public Sub CreateObject_MakesSMSServerCOM_WhichStaysTheDemo()
        ' The host loads the assembly, then asks for the class by its ProgId.
        Dim objType As Type = GetType(SMSServerCOM.SMSServerCOM)
        Dim obj As Object = CreateObject("SMSServerCOM.SMSServerCOM")
        Assert.IsType(objType, obj)

        Dim objCOM As SMSServerCOM.ISMSServerCOM = CType(obj, SMSServerCOM.ISMSServerCOM)
        objCOM.LicenseType = 1
        objCOM.Key = "ABCD-1234"
        Assert.True(SMSServerCOM.SMSServer.Instance.isDemo())
        Assert.Equal("Demo", SMSServerCOM.SMSServer.Instance.getLicense())
    End Sub

End Class
