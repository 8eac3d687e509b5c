''' <summary>
''' Búsqueda de empleados activos (tabla empleados). Devuelve la marca "empleados", el código y el nombre
''' separados por Utilidades1.CONCATENADOR, o "-1" si no se elige ninguno.
''' </summary>
Public Class Empleados

    Public Function Buscar(ByVal conexion As OleDb.OleDbConnection) As String
        Using frm As New frmBuscar(conexion, "Buscar empleados", "SELECT * FROM empleados WHERE activo IS NULL OR activo<>? ORDER BY nombre", False)
            If frm.ShowDialog() = DialogResult.OK Then Return DatosEmpleado(frm.FilaElegida)
        End Using
        Return "-1"
    End Function

    Friend Shared Function DatosEmpleado(ByVal fila As DataRow) As String
        Return "empleados" & Utilidades.Utilidades1.CONCATENADOR & Convert.ToString(fila("codigo")) & Utilidades.Utilidades1.CONCATENADOR & Convert.ToString(fila("nombre"))
    End Function

End Class

''' <summary>
''' Búsqueda de secciones activas (tabla secciones). Devuelve código y codID separados por
''' Utilidades1.CONCATENADOR, o "-1" si no se elige ninguna.
''' </summary>
Public Class Secciones

    Public Function Buscar(ByVal conexion As OleDb.OleDbConnection) As String
        Using frm As New frmBuscar(conexion, "Buscar secciones", "SELECT * FROM secciones WHERE activo IS NULL OR activo<>? ORDER BY nombre", False)
            If frm.ShowDialog() = DialogResult.OK Then
                Return Convert.ToString(frm.FilaElegida("codigo")) & Utilidades.Utilidades1.CONCATENADOR & Convert.ToString(frm.FilaElegida("codID"))
            End If
        End Using
        Return "-1"
    End Function

End Class

''' <summary>
''' Búsqueda de clientes (tabla Clientes). Devuelve "id-Nombre", "Nuevo cliente" si se pide dar uno de
''' alta, o "No seleccionado".
''' </summary>
Public Class Clientes

    Public Function Buscar(ByVal conexion As OleDb.OleDbConnection) As String
        Using frm As New frmBuscar(conexion, "Buscar clientes", "SELECT * FROM Clientes ORDER BY Nombre")
            frm.PermitirNuevo = True
            Select Case frm.ShowDialog()
                Case DialogResult.OK
                    Return Convert.ToString(frm.FilaElegida("id")) & "-" & Convert.ToString(frm.FilaElegida("Nombre"))
                Case DialogResult.Yes
                    Return "Nuevo cliente"
            End Select
        End Using
        Return "No seleccionado"
    End Function

End Class

''' <summary>
''' Búsqueda de servicios (tabla Servicios). Devuelve "id-Nombre" o "No seleccionado".
''' </summary>
Public Class Servicios

    Public Function Buscar(ByVal conexion As OleDb.OleDbConnection) As String
        Using frm As New frmBuscar(conexion, "Buscar servicios", "SELECT * FROM Servicios ORDER BY Nombre")
            If frm.ShowDialog() = DialogResult.OK Then
                Return Convert.ToString(frm.FilaElegida("id")) & "-" & Convert.ToString(frm.FilaElegida("Nombre"))
            End If
        End Using
        Return "No seleccionado"
    End Function

End Class
