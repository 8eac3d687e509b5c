''' <summary>
''' Shared session values: the program's database (its file name in StartupPath) and the connection opened
''' on it, and the database that holds the authority's parameters.
''' </summary>
Public Module Usuario
    Public _conexion As Utilidades.ConexionBD
    Public _baseDeDatos As OleDb.OleDbConnection
    Public _tipoPrograma As String = ""
    Public s_BaseSeguridad As String = ""
End Module
