' The SCADA client's part, and no more: it creates the program as a COM object, hands it the
' licence type and the key from the command line, and keeps a message loop until the program
' closes. Usage: Host.exe <licence type> <key>
Module Program

    <STAThread()>
    Sub Main(ByVal args() As String)
        ' There is no COM here: CreateObject finds the class by its name once its assembly is loaded.
        Dim objAssembly As Reflection.Assembly = GetType(SMSServerCOM.SMSServerCOM).Assembly
        Dim objServer As Object = CreateObject("SMSServerCOM.SMSServerCOM")
        AddHandler CType(objServer, SMSServerCOM.SMSServerCOM).ApplicationClosing, Sub(e) Application.ExitThread()
        objServer.LicenseType = CInt(If(args.Length > 0, args(0), "0"))
        objServer.Key = If(args.Length > 1, args(1), String.Empty)
        Application.Run()
    End Sub

End Module
