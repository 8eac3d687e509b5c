Imports System.Data.OleDb

''' <summary>
''' Tabla Clientes: id, Nombre, Telefono, Email; num_cliente (la clave de las citas) es el mismo id.
''' </summary>
Friend Module DatosClientes

    ''' <summary>
    ''' Graba el cliente. Con id 0 lo da de alta con el siguiente id libre. Devuelve su id.
    ''' </summary>
    Friend Function GrabarCliente(ByVal conexion As OleDbConnection, ByVal id As Long, ByVal nombre As String,
                                  ByVal telefono As String, ByVal email As String) As Long
        If conexion.State <> ConnectionState.Open Then conexion.Open()
        Dim sql As String
        If id = 0 Then
            Using cmdMax As New OleDbCommand("SELECT MAX(id) FROM Clientes", conexion)
                Dim maximo As Object = cmdMax.ExecuteScalar()
                id = If(maximo Is Nothing OrElse IsDBNull(maximo), 0, CLng(maximo)) + 1
            End Using
            sql = "INSERT INTO Clientes (Nombre, Telefono, Email, num_cliente, id) VALUES (?, ?, ?, ?, ?)"
        Else
            sql = "UPDATE Clientes SET Nombre=?, Telefono=?, Email=?, num_cliente=? WHERE id=?"
        End If
        Using cmd As New OleDbCommand(sql, conexion)
            cmd.Parameters.AddWithValue("?", nombre)
            cmd.Parameters.AddWithValue("?", telefono)
            cmd.Parameters.AddWithValue("?", email)
            cmd.Parameters.AddWithValue("?", id)
            cmd.Parameters.AddWithValue("?", id)
            cmd.ExecuteNonQuery()
        End Using
        Return id
    End Function

    ''' <summary>Colorea el formulario y, si el idioma no es el español de los textos, lo traduce.</summary>
    Friend Sub PrepararFormulario(ByVal form As Form, ByVal conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal idioma As String)
        Dim colorear As New Utilidades.Colorear(conexion, disco, proc, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & "." & form.GetType.ToString)
        colorear.ColorearFormulario(form)
        If idioma <> "" AndAlso idioma <> "es-ES" Then
            Dim traducir As New Utilidades.Idiomas
            traducir.TraducirFormulario(conexion, form)
        End If
    End Sub

End Module
