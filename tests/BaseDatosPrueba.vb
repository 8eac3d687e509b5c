Imports System.IO

''' <summary>
''' Copias de base de datos para las pruebas: cada prueba crea su propio fichero SQLite (lo que el
''' sustituto de OLE DB abre para una cadena Jet) a partir del esquema SQL que acompaña al módulo.
''' </summary>
Public Module BaseDatosPrueba

    ''' <summary>Ruta del repositorio (la carpeta que tiene Enterprise.sln).</summary>
    Public Function RaizRepositorio() As String
        Dim carpeta As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(carpeta.FullName, "Enterprise.sln"))
            carpeta = carpeta.Parent
        Loop
        Return carpeta.FullName
    End Function

    ''' <summary>Crea un fichero SQLite nuevo ejecutando los esquemas dados (rutas relativas a la raíz) y SQL extra.</summary>
    Public Function CrearBaseDatos(ByVal nombre As String, ByVal esquemas() As String, Optional ByVal sqlExtra As String = "") As String
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), "enterprise-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(carpeta)
        Dim fichero As String = Path.Combine(carpeta, nombre)
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & fichero)
            cn.Open()
            For Each esquema As String In esquemas
                Ejecutar(cn, File.ReadAllText(Path.Combine(RaizRepositorio(), esquema)))
            Next
            If sqlExtra <> "" Then Ejecutar(cn, sqlExtra)
        End Using
        Return fichero
    End Function

    Private Sub Ejecutar(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal sql As String)
        Using cmd = cn.CreateCommand()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Cadena de conexión Jet, como la escriben los módulos, para un fichero.</summary>
    Public Function CadenaJet(ByVal fichero As String) As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fichero & ";Persist Security Info=False"
    End Function

End Module
