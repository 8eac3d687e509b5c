''' <summary>
''' Escrituras en las bases locales de la agenda para los móviles (agenda.bd, conexiones_smartphones.bd),
''' que están junto al programa. Cada llamada abre el fichero indicado, escribe y lo cierra.
''' </summary>
Public Module FuncionesBD

    ''' <summary>
    ''' Builds the connection string from the provider constant, the program's base directory and
    ''' the file name, then opens the connection before wrapping it. The caller owns the open
    ''' connection and must close it through _conexion, as the three methods below do after each
    ''' call.
    ''' </summary>
    Public Function Conexion(Optional ByVal fichero As String = nombre_BD_local) As Utilidades.ConexionBD
        Dim cn As New OleDb.OleDbConnection("Provider=" & proveedor & ";Data Source=" & AppDomain.CurrentDomain.BaseDirectory & "\" & fichero)
        cn.Open()
        Return New Utilidades.ConexionBD(cn)
    End Function

    ''' <summary>
    ''' Opens the chosen file, hands the statement to the wrapper's own GrabacionBD, and returns the
    ''' row count that call reports once the connection is closed.
    ''' </summary>
    Public Function GrabacionBD(ByVal consulta As String, Optional ByVal fichero As String = nombre_BD_local) As Integer
        Dim bd As Utilidades.ConexionBD = Conexion(fichero)
        Dim filas As Integer = bd.GrabacionBD(consulta)
        bd._conexion.Close()
        Return filas
    End Function

    ''' <summary>
    ''' Passes every argument unchanged to the wrapper's method of the same name. fichero only picks
    ''' which local file is opened.
    ''' </summary>
    Public Sub Update_BD_Local(ByVal Tabla As String, ByVal Campos_Valores As String, ByVal tienda As String, ByVal Migracion As Boolean,
                               ByVal condicion As String, ByVal GeneraIncidencia As Boolean, ByVal CodIncidencia As String,
                               ByVal DetalleModificacion As String, ByVal textolibreincidencia As String, ByVal codEmpleado_autor As Long,
                               Optional ByVal fichero As String = nombre_BD_local)
        Dim bd As Utilidades.ConexionBD = Conexion(fichero)
        bd.Update_BD_Local(Tabla, Campos_Valores, tienda, Migracion, condicion, GeneraIncidencia, CodIncidencia, DetalleModificacion, textolibreincidencia, codEmpleado_autor)
        bd._conexion.Close()
    End Sub

    ''' <summary>
    ''' condicion is passed to the wrapper unchanged, whether or not the caller gives it.
    ''' </summary>
    Public Sub Delete_BD_Local(ByVal Tabla As String, ByVal tienda As String, ByVal Migracion As Boolean, Optional ByVal condicion As String = "",
                               Optional ByVal fichero As String = nombre_BD_local)
        Dim bd As Utilidades.ConexionBD = Conexion(fichero)
        bd.Delete_BD_Local(Tabla, tienda, Migracion, condicion)
        bd._conexion.Close()
    End Sub

End Module
