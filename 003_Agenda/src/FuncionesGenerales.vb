Imports System.Data.OleDb
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Funciones comunes de las pantallas de la agenda: rejilla del día (empleados en filas, horas en
''' columnas), consultas de nombres y datos recibidos de los móviles.
''' </summary>
Public Module FuncionesGenerales

    ''' <summary>Ejecuta una consulta con parámetros posicionales (?) y devuelve sus filas.</summary>
    Friend Function Leer(ByVal bd As Utilidades.ConexionBD, ByVal sql As String, ByVal ParamArray valores() As Object) As DataTableReader
        Dim comando As New OleDbCommand(sql, bd._conexion)
        For Each valor As Object In valores
            comando.Parameters.AddWithValue("?", valor)
        Next
        Dim tabla As New DataTable()
        Dim adaptador As New OleDbDataAdapter(comando)
        adaptador.Fill(tabla)
        Return tabla.CreateDataReader()
    End Function

    Friend Function Valor(ByVal bd As Utilidades.ConexionBD, ByVal sql As String, ByVal ParamArray valores() As Object) As String
        Dim dr As DataTableReader = Leer(bd, sql, valores)
        Dim resultado As String = ""
        If dr.Read AndAlso Not IsDBNull(dr(0)) Then resultado = CStr(dr(0))
        dr.Close()
        Return resultado
    End Function

#Region "Rejilla del día"
    ''' <summary>
    ''' Crea la rejilla: una columna por tramo horario (nombre "HH:mm") y una fila por empleado activo
    ''' (Tag de la cabecera = código). Devuelve en minutos la duración de cada tramo.
    ''' </summary>
    Public Sub CargarCabeceraMintervenc(ByVal bd As Utilidades.ConexionBD, ByVal grid As DataGridView, ByRef minutos As Integer)
        Dim horaInicio As Date = CDate("9:30")
        Dim horaFin As Date = CDate("21:30")
        minutos = 15
        Dim dr As DataTableReader = Leer(bd, "SELECT * FROM " & HORARIO_PERSONALIZADO)
        If dr.Read Then
            horaInicio = CDate(dr(HORA_COMIENZO))
            horaFin = CDate(dr(HORA_FIN))
            minutos = CInt(dr(DURACION_CITA))
        End If
        dr.Close()

        grid.Rows.Clear()
        grid.Columns.Clear()
        Dim hora As Date = horaInicio
        While hora < horaFin
            Dim i As Integer = grid.Columns.Add(hora.ToString("HH:mm"), hora.ToString("HH:mm"))
            grid.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            hora = hora.AddMinutes(minutos)
        End While

        dr = Leer(bd, "SELECT ID, Nombre FROM Mapero WHERE Activo = 1 ORDER BY ID")
        While dr.Read
            Dim fila As Integer = grid.Rows.Add()
            grid.Rows(fila).HeaderCell.Value = dr("Nombre").ToString
            grid.Rows(fila).HeaderCell.Tag = dr("ID")
        End While
        dr.Close()
    End Sub

    ''' <summary>Pinta la cabecera de cada empleado con su color.</summary>
    Public Sub ColocarFondoCabeceraCitas(ByVal bd As Utilidades.ConexionBD, ByVal grid As DataGridView)
        grid.EnableHeadersVisualStyles = False
        For Each fila As DataGridViewRow In grid.Rows
            Dim color As String = Valor(bd, "SELECT Color FROM Mapero WHERE ID = ?", fila.HeaderCell.Tag)
            If color.Length > 4 Then fila.HeaderCell.Style.BackColor = Drawing.Color.FromArgb(255, Drawing.Color.FromArgb(CInt(color)))
        Next
    End Sub

    ''' <summary>
    ''' Vacía la rejilla y coloca las citas de la fecha: cada tramo ocupado guarda en su Tag los números
    ''' de cita separados por caracter_ENTER y muestra el cliente.
    ''' </summary>
    Public Sub PintarCuerpoMinVent(ByVal bd As Utilidades.ConexionBD, ByVal grid As DataGridView, ByVal fecha As Date)
        For Each fila As DataGridViewRow In grid.Rows
            For Each celda As DataGridViewCell In fila.Cells
                celda.Tag = Nothing
                celda.Value = Nothing
                celda.Style.BackColor = grid.DefaultCellStyle.BackColor
            Next
        Next
        Dim dr As DataTableReader = Leer(bd, "SELECT citas.num_cita, citas.num_empleado, citas.fecha, citas.hasta, citas.color, clientes.nombre FROM citas LEFT JOIN clientes ON clientes.num_cliente = citas.num_cliente WHERE citas.fecha >= ? AND citas.fecha < ?", fecha.Date, fecha.Date.AddDays(1))
        While dr.Read
            Dim desde As TimeSpan = CDate(dr("fecha")).TimeOfDay
            Dim hasta As TimeSpan = CDate(dr("hasta")).TimeOfDay
            For Each fila As DataGridViewRow In grid.Rows
                If CStr(fila.HeaderCell.Tag) = dr("num_empleado").ToString Then
                    For Each columna As DataGridViewColumn In grid.Columns
                        Dim tramo As TimeSpan = TimeSpan.Parse(columna.Name)
                        If tramo >= desde And tramo < hasta Then
                            Dim celda As DataGridViewCell = fila.Cells(columna.Index)
                            celda.Tag = If(celda.Tag Is Nothing, "", celda.Tag & caracter_ENTER) & dr("num_cita").ToString
                            celda.Value = dr("nombre").ToString
                            If Not IsDBNull(dr("color")) Then celda.Style.BackColor = Drawing.Color.FromArgb(255, Drawing.Color.FromArgb(CInt(dr("color"))))
                        End If
                    Next
                End If
            Next
        End While
        dr.Close()
    End Sub

    ''' <summary>Vuelve a pintar las citas de la fecha.</summary>
    Public Sub ActualizarAgenda(ByVal bd As Utilidades.ConexionBD, ByVal grid As DataGridView, ByVal fecha As Date)
        PintarCuerpoMinVent(bd, grid, fecha)
    End Sub

    ''' <summary>Índice de la columna del tramo en curso (0 si la hora es anterior al primero).</summary>
    Public Function ColocarScrollHora(ByVal grid As DataGridView, ByVal ahora As Date) As Integer
        Dim indice As Integer = 0
        For Each columna As DataGridViewColumn In grid.Columns
            If TimeSpan.Parse(columna.Name) <= ahora.TimeOfDay Then indice = columna.Index
        Next
        Return indice
    End Function

    ''' <summary>Pone de fondo del marco la imagen de la base de datos (Imagenes\NOMBRE.jpg), si existe.</summary>
    Public Sub PintarFondoFrame(ByVal nombreBD As String, ByVal marco As Panel)
        Dim imagen As String = Application.StartupPath & RUTA_IMAGES & nombreBD & ".jpg"
        If File.Exists(imagen) Then
            marco.BackgroundImage = Image.FromFile(imagen)
            marco.BackgroundImageLayout = ImageLayout.Stretch
        End If
    End Sub

    ''' <summary>
    ''' True cuando el tramo (inicio-fin) queda fuera del turno (apertura-cierre), es decir, cuando
    ''' hay que pintarlo como no disponible.
    ''' </summary>
    Public Function Valida_Hora_Apertura(ByVal apertura As TimeSpan, ByVal cierre As TimeSpan, ByVal inicio As TimeSpan, ByVal fin As TimeSpan) As Boolean
        Return Not (inicio >= apertura And fin <= cierre)
    End Function

    ''' <summary>True cuando el empleado trabaja en el tramo (horaInicio-horaFin) del día de la fecha.</summary>
    Public Function EmpleadoEnHorario(ByVal bd As Utilidades.ConexionBD, ByVal fecha As Date, ByVal empleado As Long, ByVal horaInicio As String, ByVal horaFin As String) As Boolean
        Dim diaSemana As Integer = fecha.DayOfWeek
        If diaSemana = DayOfWeek.Sunday Then diaSemana = DOMINGO
        Dim existe As Boolean = False
        Dim dr As DataTableReader = Leer(bd, "SELECT HORAINITURNO, HORAFINTURNO FROM HORASEMPLEADOS WHERE IDEMPLEADO = ? AND DIASEMANA = ?", empleado, diaSemana)
        While dr.Read And Not existe
            If Not IsDBNull(dr("HORAINITURNO")) And Not IsDBNull(dr("HORAFINTURNO")) Then
                existe = Not Valida_Hora_Apertura(CDate(dr("HORAINITURNO")).TimeOfDay, CDate(dr("HORAFINTURNO")).TimeOfDay, TimeSpan.Parse(horaInicio), TimeSpan.Parse(horaFin))
            End If
        End While
        dr.Close()
        Return existe
    End Function

    ''' <summary>Escribe el fichero de mensajes para los dispositivos (ruta_numDispositivos.txt).</summary>
    Public Sub EscribirFicheroMensajes(ByVal ruta As String, ByVal contenido As String, ByVal numDispositivos As Integer)
        Using escritor As New StreamWriter(ruta & "_" & numDispositivos & ".txt", False)
            escritor.Write(contenido)
        End Using
    End Sub
#End Region

#Region "Nombres"
    ''' <summary>Nombre de la familia/subfamilia de servicios con ese código.</summary>
    Public Function devolverNombreFSS(ByVal bd As Utilidades.ConexionBD, ByVal codFSS As Long) As String
        Return Valor(bd, "SELECT Nombre FROM TpvFamSubFamServicio WHERE id = ?", codFSS)
    End Function

    Public Function getNombreEmpleado(ByVal bd As Utilidades.ConexionBD, ByVal id As Long) As String
        Return Valor(bd, "SELECT Nombre FROM Mapero WHERE ID = ?", id)
    End Function

    Public Function getNombreCliente(ByVal bd As Utilidades.ConexionBD, ByVal id As Long) As String
        Return Valor(bd, "SELECT Nombre FROM Clientes WHERE ID = ?", id)
    End Function

    Public Function getTlfCliente(ByVal bd As Utilidades.ConexionBD, ByVal id As Integer) As String
        Return Valor(bd, "SELECT Telefono FROM Clientes WHERE ID = ?", id)
    End Function
#End Region

#Region "Datos de los móviles"
    ''' <summary>True cuando el texto JSON no trae ningún valor ({}, [] o vacío).</summary>
    Public Function EsJSONVacio(ByVal json As String) As Boolean
        If String.IsNullOrWhiteSpace(json) Then Return True
        Return Not JToken.Parse(json).HasValues
    End Function

    ''' <summary>Texto recibido del móvil, que llega codificado como en una URL.</summary>
    Public Function Codificador(ByVal valor As String) As String
        Return Uri.UnescapeDataString(valor)
    End Function

    ''' <summary>Campos de un objeto JSON como pares nombre-valor (vacío si el texto no es un objeto).</summary>
    Public Function ConvertirDatos(ByVal datos As String) As Dictionary(Of String, String)
        Dim valores As New Dictionary(Of String, String)
        Dim objeto As JObject = TryCast(JToken.Parse(datos), JObject)
        If objeto IsNot Nothing Then
            For Each propiedad As JProperty In objeto.Properties
                valores(propiedad.Name) = propiedad.Value.ToString
            Next
        End If
        Return valores
    End Function

    Public Function ExisteRegistro(ByVal bd As Utilidades.ConexionBD, ByVal id As String) As Boolean
        Return Valor(bd, "SELECT COUNT(*) FROM H_CITA WHERE NumCita = ?", CLng(Val(id))) <> "0"
    End Function

    Public Function ObtenerSiguienteId(ByVal bd As Utilidades.ConexionBD) As Long
        Return CLng(Val(Valor(bd, "SELECT MAX(NumCita) FROM H_CITA"))) + 1
    End Function

    ''' <summary>Orden de la nueva cita dentro de su día (citas ya guardadas ese día + 1).</summary>
    Public Function ObtenerOrdenFecha(ByVal bd As Utilidades.ConexionBD, ByVal fecha As Date) As Long
        Return CLng(Valor(bd, "SELECT COUNT(*) FROM H_CITA WHERE Fecha = ?", fecha.ToShortDateString)) + 1
    End Function
#End Region

End Module
