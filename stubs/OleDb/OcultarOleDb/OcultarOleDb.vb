' Build step of the OLE DB stand-in: writes a copy of System.Data.dll (args: origen, destino) whose
' System.Data.OleDb types are not public, so the suite's OleDb names bind to stubs/OleDb.
Module OcultarOleDb
    Sub Main(ByVal args() As String)
        Dim temporal As String = args(1) & "." & Guid.NewGuid().ToString("N")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(args(1)))
        Using ensamblado = Mono.Cecil.AssemblyDefinition.ReadAssembly(args(0))
            For Each tipo In ensamblado.MainModule.Types
                If tipo.Namespace = "System.Data.OleDb" Then tipo.IsPublic = False
            Next
            ensamblado.Write(temporal)
        End Using
        IO.File.Copy(temporal, args(1), True)
        IO.File.Delete(temporal)
    End Sub
End Module
