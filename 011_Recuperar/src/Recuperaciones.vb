''' <summary>
''' Lista los registros dados de baja (activo falso), vuelve a activar el elegido y lo devuelve.
''' </summary>
Friend Module Recuperacion

    Friend Function Elegir(ByVal conexion As OleDb.OleDbConnection, ByVal titulo As String, ByVal tabla As String) As DataRow
        Using frm As New Buscar.frmBuscar(conexion, titulo, "SELECT * FROM " & tabla & " WHERE activo=? ORDER BY nombre", False)
            If frm.ShowDialog() <> DialogResult.OK Then Return Nothing
            Reactivar(conexion, tabla, frm.FilaElegida("codigo"))
            Return frm.FilaElegida
        End Using
    End Function

    Private Sub Reactivar(ByVal conexion As OleDb.OleDbConnection, ByVal tabla As String, ByVal codigo As Object)
        Dim abierta As Boolean = conexion.State = ConnectionState.Open
        If Not abierta Then conexion.Open()
        Using comando As New OleDb.OleDbCommand("UPDATE " & tabla & " SET activo=? WHERE codigo=?", conexion)
            comando.Parameters.AddWithValue("?", True)
            comando.Parameters.AddWithValue("?", codigo)
            comando.ExecuteNonQuery()
        End Using
        If Not abierta Then conexion.Close()
    End Sub

End Module

''' <summary>
''' Recupera un empleado dado de baja (tabla empleados). Lo devuelve como Buscar.Empleados (marca, código y
''' nombre separados por Utilidades1.CONCATENADOR), o "-1" si no se recupera ninguno.
''' </summary>
Public Class Empleados

    Public Function Recuperar(ByVal conexion As OleDb.OleDbConnection) As String
        Dim fila As DataRow = Recuperacion.Elegir(conexion, "Recuperar empleados", "empleados")
        If fila Is Nothing Then Return "-1"
        Return Buscar.Empleados.DatosEmpleado(fila)
    End Function

End Class

''' <summary>
''' Recupera una sección dada de baja (tabla secciones). Devuelve su código y su nombre separados por
''' CHR_tab, o campo.BuleanoFalse si no se recupera ninguna.
''' </summary>
Public Class Secciones

    Public Function Recuperar(ByVal conexion As OleDb.OleDbConnection) As String
        Dim fila As DataRow = Recuperacion.Elegir(conexion, "Recuperar secciones", "secciones")
        If fila Is Nothing Then Return Utilidades.General.campo.BuleanoFalse
        Return Convert.ToString(fila("codigo")) & Utilidades.General.CHR_tab & Convert.ToString(fila("nombre"))
    End Function

End Class
