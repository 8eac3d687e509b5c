Imports System.Data.OleDb
Imports Agenda.FuncionesGenerales

''' <summary>
''' Lectores de los textos y números guardados en los recursos incrustados de Agenda. Esos recursos no
''' forman parte de esta versión: cada lectura lanza NotSupportedException, y el camino que la pide se
''' detiene ahí.
''' </summary>
Namespace Global.EmbeddedData

    Public NotInheritable Class StringTable
        Private Sub New()
        End Sub

        Public Shared Function GetString(ByVal posicion As Integer) As String
            Throw New NotSupportedException("El texto incrustado " & posicion & " de Agenda no forma parte de esta versión.")
        End Function
    End Class

    Public NotInheritable Class EmbeddedDataReader
        Private Sub New()
        End Sub

        Public Shared Function ReadInt32(ByVal posicion As Integer) As Integer
            Throw New NotSupportedException("El número incrustado " & posicion & " de Agenda no forma parte de esta versión.")
        End Function

        Public Shared Function ReadSingle(ByVal posicion As Integer) As Single
            Throw New NotSupportedException("El número incrustado " & posicion & " de Agenda no forma parte de esta versión.")
        End Function

        Public Shared Function ReadDouble(ByVal posicion As Integer) As Double
            Throw New NotSupportedException("El número incrustado " & posicion & " de Agenda no forma parte de esta versión.")
        End Function
    End Class

    ''' <summary>Tipo cuyos recursos lee el diseñador de frm_General.</summary>
    Public NotInheritable Class FormResourceTypes
        Private Sub New()
        End Sub

        Public Shared Function GetTypeHandle() As RuntimeTypeHandle
            Return GetType(Agenda.frm_General).TypeHandle
        End Function
    End Class

    ''' <summary>Listas de elementos de los combos del diseñador.</summary>
    Public NotInheritable Class ObjectArrays
        Private Sub New()
        End Sub

        Public Shared Function CreateArray(ByVal elementos As Integer) As Object()
            Return New Object(elementos - 1) {}
        End Function
    End Class

    Public NotInheritable Class Captions
        Private Sub New()
        End Sub

        ''' <summary>Texto vacío: título de aviso sin texto y valor de celda nula.</summary>
        Public Const NullValue As String = ""
    End Class

    Public NotInheritable Class StatusValues
        Private Sub New()
        End Sub

        ''' <summary>Ninguna ventana abierta.</summary>
        Public Const Ninguno As Object = Nothing
    End Class

    ''' <summary>
    ''' Consultas de la agenda que usan las pantallas de citas.
    ''' </summary>
    Public NotInheritable Class AppointmentQueries
        Private Sub New()
        End Sub

        ''' <summary>
        ''' True cuando el tramo horaInicio-horaFin de la fecha cae dentro de un turno del empleado
        ''' para ese día de la semana.
        ''' </summary>
        Public Shared Function Con_Horarios_Autorizados(ByVal bd As Utilidades.ConexionBD, ByVal fecha As Date, ByVal empleado As String, ByVal horaInicio As String, ByVal horaFin As String) As Boolean
            Dim diaSemana As Integer = fecha.DayOfWeek
            If diaSemana = DayOfWeek.Sunday Then diaSemana = Agenda.Constantes.DOMINGO
            Dim desde As TimeSpan = CDate(horaInicio).TimeOfDay
            Dim hasta As TimeSpan = CDate(horaFin).TimeOfDay
            Dim autorizado As Boolean = False
            Dim dr As DataTableReader = Leer(bd, "SELECT hora_inicio, hora_fin FROM horarios WHERE id_doctor = ? AND dia_semana = ?", CLng(Val(empleado)), diaSemana)
            While dr.Read And Not autorizado
                If Not IsDBNull(dr("hora_inicio")) And Not IsDBNull(dr("hora_fin")) Then
                    autorizado = desde >= CDate(dr("hora_inicio")).TimeOfDay And hasta <= CDate(dr("hora_fin")).TimeOfDay
                End If
            End While
            dr.Close()
            Return autorizado
        End Function

        ''' <summary>Id del día de la agenda de turnos para la fecha; lo crea si no existe.</summary>
        Public Shared Function ConsultaID_AgendaTurnos(ByVal bd As Utilidades.ConexionBD, ByVal fecha As Date) As Long
            Dim id As String = Valor(bd, "SELECT Id FROM AgendaTurnos WHERE Fecha = ?", fecha.Date)
            If id = "" Then
                Dim comando As New OleDbCommand("INSERT INTO AgendaTurnos (Fecha) VALUES (?)", bd._conexion)
                comando.Parameters.AddWithValue("?", fecha.Date)
                comando.ExecuteNonQuery()
                id = Valor(bd, "SELECT Id FROM AgendaTurnos WHERE Fecha = ?", fecha.Date)
            End If
            Return CLng(id)
        End Function

        ''' <summary>Nombre y apellidos del empleado (operador) con ese código.</summary>
        Public Shared Function ObtenerOperador(ByVal bd As Utilidades.ConexionBD, ByVal codigo As Long) As String
            Dim dr As DataTableReader = Leer(bd, "SELECT nombre, apellidos FROM doctores WHERE id_doctor = ?", codigo)
            Dim operador As String = ""
            If dr.Read Then operador = Trim(dr("nombre").ToString & " " & dr("apellidos").ToString)
            dr.Close()
            Return operador
        End Function

        ''' <summary>Nombre del cliente con ese número.</summary>
        Public Shared Function DameNombreCliente(ByVal bd As Utilidades.ConexionBD, ByVal numCliente As Long) As String
            Return Valor(bd, "SELECT nombre FROM clientes WHERE num_cliente = ?", numCliente)
        End Function

        ''' <summary>Correo del cliente de la cita.</summary>
        Public Shared Function GetClientEmail(ByVal bd As Utilidades.ConexionBD, ByVal idCita As Long) As String
            Return Valor(bd, "SELECT clientes.email FROM clientes INNER JOIN citas ON clientes.num_cliente = citas.num_cliente WHERE citas.num_cita = ?", idCita)
        End Function

        ''' <summary>Llena la rejilla con las citas del día: una fila por cita, con hora, empleado, cliente y servicio.</summary>
        Public Shared Sub rellenarAgendaConsulta(ByVal bd As Utilidades.ConexionBD, ByVal grid As DataGridView, ByVal fecha As Date)
            Dim tabla As New DataTable()
            Dim comando As New OleDbCommand("SELECT Cita.ID, Cita.Hora, Cita.Empleado, Cita.Cliente, Cita.Servicio, Cita.Duracion FROM Cita WHERE Cita.Fecha = ? ORDER BY Cita.Hora", bd._conexion)
            comando.Parameters.AddWithValue("?", fecha.Date)
            Dim adaptador As New OleDbDataAdapter(comando)
            adaptador.Fill(tabla)
            grid.DataSource = tabla
        End Sub

        ''' <summary>Nombre del cliente con ese código.</summary>
        Public Shared Function cargar_nombre_cliente(ByVal bd As Utilidades.ConexionBD, ByVal codigo As Long) As String
            Return Valor(bd, "SELECT Nombre FROM Clientes WHERE ID = ?", codigo)
        End Function

        ''' <summary>Teléfono del cliente con ese código.</summary>
        Public Shared Function cargar_telefono_cliente(ByVal bd As Utilidades.ConexionBD, ByVal codigo As Integer) As String
            Return Valor(bd, "SELECT Telefono FROM Clientes WHERE ID = ?", codigo)
        End Function
    End Class

End Namespace
