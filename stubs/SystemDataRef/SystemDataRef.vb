' Build tool, not a stand-in: copies the System.Data reference assembly (first argument) to the second path
' with its public System.Data.OleDb types made internal (other internal types still use them), so that the
' parts see only the stand-in's System.Data.OleDb (stubs/OleDb).
Imports Mono.Cecil

Module SystemDataRef
    Sub Main(ByVal args() As String)
        Dim objResolver As New DefaultAssemblyResolver()
        objResolver.AddSearchDirectory(IO.Path.GetDirectoryName(args(0)))
        Using objModule As ModuleDefinition = ModuleDefinition.ReadModule(args(0), New ReaderParameters() With {.AssemblyResolver = objResolver})
            For Each objType As TypeDefinition In objModule.Types
                If objType.Namespace = "System.Data.OleDb" Then objType.IsPublic = False
            Next
            ' Written whole at the end, so that a failure leaves no half-written file behind.
            Dim objStream As New IO.MemoryStream()
            objModule.Write(objStream)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(args(1)))
            IO.File.WriteAllBytes(args(1), objStream.ToArray())
        End Using
    End Sub
End Module
