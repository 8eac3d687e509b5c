Imports System.Data.OleDb
Imports Microsoft.Reporting.WinForms

''' <summary>
''' Listados de la agenda. CrearListadoCitas abre la ventana del listado de citas perdidas (ya pasadas
''' y aún pendientes, sin aceptar) o pendientes (de ahora en adelante) entre dos fechas, de un cliente
''' o de todos. Las anuladas no salen.
''' </summary>
Public Class Listados_Agenda_Bonos

    ''' <summary>
    ''' Values of tipo. Any value other than CITAS_PERDIDAS gets the pending title. A tipo outside 1
    ''' and 2 applies only the date, cancelled and client filters.
    ''' </summary>
    Public Const CITAS_PERDIDAS As Integer = 1
    Public Const CITAS_PENDIENTES As Integer = 2
    ' Estado de la cita (citas.estado), como en la Agenda: 0 pendiente, 1 aceptada, 2 anulada.
    Private Const ESTADO_PENDIENTE As Integer = 0
    ''' <summary>
    ''' Cancelled appointments are left out of both listings.
    ''' </summary>
    Private Const ESTADO_ANULADA As Integer = 2

    Private ReadOnly conexion As OleDbConnection
    Private ReadOnly posicion As Point
    Private ReadOnly tamaño As Size
    Private ReadOnly colorear As Utilidades.Colorear
    Private ReadOnly idioma As String
    Private ReadOnly nombreBD As String

    Public Sub New(ByVal conexion As OleDbConnection, ByVal conexionInformes As OleDbConnection, ByVal posicion As Point, ByVal tamaño As Size,
                   ByVal colorear As Utilidades.Colorear, ByVal redimensionar As Utilidades.Redimensionar, ByVal idioma As String,
                   ByVal nombreBD As String, ByVal migracion As Boolean)
        Me.conexion = conexion
        Me.posicion = posicion
        Me.tamaño = tamaño
        Me.colorear = colorear
        Me.idioma = idioma
        Me.nombreBD = nombreBD
    End Sub

    ''' <summary>cliente: id del cliente (Clientes.id), o 0 para todos.</summary>
    Public Sub CrearListadoCitas(ByVal tipo As Integer, ByVal desde As Date, ByVal hasta As Date, ByVal cliente As Long)
        ' The rows are built before the viewer and window so they can be bound.
        Dim filas As DataTable = ListadoCitas(tipo, desde, hasta, cliente)

        Dim visor As New ReportViewer With {.Dock = DockStyle.Fill, .Name = "ReportViewer1"}
        visor.LocalReport.ReportEmbeddedResource = If(tipo = CITAS_PERDIDAS, "Citas perdidas", "Citas pendientes") &
            " del " & desde.ToShortDateString & " al " & hasta.ToShortDateString & " (" & nombreBD & ")"
        ' The data source name "Citas" matches the name of the DataTable built by ListadoCitas.
        visor.LocalReport.DataSources.Add(New ReportDataSource("Citas", filas))

        ' The window is at least 800 x 600; for example, a tamaño of 640 x 480 gives 800 x 600.
        Dim ventana As New Form With {.Text = "Listado de citas", .StartPosition = FormStartPosition.Manual, .Location = posicion,
                                      .Size = New Size(Math.Max(tamaño.Width, 800), Math.Max(tamaño.Height, 600))}
        ventana.Controls.Add(visor)
        ' Colouring and translation run after the viewer is added so they reach it.
        colorear.ColorearFormulario(ventana)
        If idioma <> "" AndAlso idioma <> "es-ES" Then
            Dim traducir As New Utilidades.Idiomas
            traducir.TraducirFormulario(conexion, ventana)
        End If
        ' The report is rendered on Load. Show is non-modal, so the method returns at once.
        AddHandler ventana.Load, Sub() visor.RefreshReport()
        ventana.Show()
    End Sub

    ''' <summary>Las citas del listado, por fecha y hora (citas.fecha lleva las dos).</summary>
    Private Function ListadoCitas(ByVal tipo As Integer, ByVal desde As Date, ByVal hasta As Date, ByVal cliente As Long) As DataTable
        Dim bd As New Utilidades.ConexionBD(conexion)
        ' All appointments are read and filtered in memory. The LEFT OUTER JOIN keeps appointments
        ' without a client, with id_cliente and Nombre null.
        Dim citas As DataTable = bd.ConsultaBD_DataTable("SELECT citas.num_cita, citas.fecha, citas.estado, clientes.id AS id_cliente, clientes.Nombre " &
                                                          "FROM citas LEFT OUTER JOIN clientes ON clientes.num_cliente = citas.num_cliente ORDER BY citas.fecha")
        Dim listado As New DataTable("Citas")
        listado.Columns.Add("Cita", GetType(Long))
        listado.Columns.Add("Fecha", GetType(String))
        listado.Columns.Add("Hora", GetType(String))
        listado.Columns.Add("Cliente", GetType(String))

        ' Taken once so every appointment is compared against the same instant.
        Dim ahora As Date = DateTime.Now
        For Each cita As DataRow In citas.Rows
            Dim fecha As Date = CDate(cita("fecha"))
            ' A null state counts as pending.
            Dim estado As Integer = If(IsDBNull(cita("estado")), ESTADO_PENDIENTE, CInt(cita("estado")))
            ' The range is inclusive by whole days. For example, with hasta on a given date, an
            ' appointment at 18:30 that day is included.
            If fecha.Date < desde.Date OrElse fecha.Date > hasta.Date OrElse estado = ESTADO_ANULADA Then Continue For
            ' With a client filter, appointments that have no client are skipped.
            If cliente <> 0 AndAlso (IsDBNull(cita("id_cliente")) OrElse CLng(cita("id_cliente")) <> cliente) Then Continue For
            ' Lost appointments are those before now and still pending. For example, at 11:00 a
            ' pending appointment at 09:00 today is listed, but an accepted one is not.
            If tipo = CITAS_PERDIDAS And (fecha >= ahora OrElse estado <> ESTADO_PENDIENTE) Then Continue For
            ' Pending appointments are those from now on, in any state except cancelled, including
            ' accepted ones.
            If tipo = CITAS_PENDIENTES And fecha < ahora Then Continue For
            ' A null Nombre becomes "" through ToString.
            listado.Rows.Add(cita("num_cita"), fecha.ToShortDateString, fecha.ToShortTimeString, cita("Nombre").ToString)
        Next
        Return listado
    End Function

End Class
