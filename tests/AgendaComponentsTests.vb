Imports System.Data.OleDb
Imports System.IO
Imports Xunit

''' <summary>
''' Ensamblados que usa la Agenda: Clientes, SMS, EnvioMensajes, ServicioCorreos, Ticket y Listados.
''' La bandeja de salida (OUTBOX_DIR) de cada prueba es una carpeta propia.
''' </summary>
Public Class AgendaComponentsTests

    ''' <summary>
    ''' The shared starting data: two clients, with Luis (id 2) holding a spaced phone and no email,
    ''' and appointment 10 belonging to Luis. P_PROVEEDOR starts empty, so each test inserts the
    ''' provider row it needs.
    ''' </summary>
    Private Const TABLAS As String =
        "CREATE TABLE Parametros (TermID TEXT);" &
        "CREATE TABLE clientes (id INTEGER, num_cliente INTEGER, Nombre TEXT, Telefono TEXT, Email TEXT);" &
        "INSERT INTO clientes VALUES (1, 1, 'Ana', '600111222', 'ana@correo.es'), (2, 2, 'Luis', '611 22 33 44', NULL);" &
        "CREATE TABLE citas (num_cita INTEGER, num_cliente INTEGER, fecha DATETIME, estado INTEGER);" &
        "INSERT INTO citas VALUES (10, 2, '2000-01-01 10:00:00', 0);" &
        "CREATE TABLE P_PROVEEDOR (nomComercial TEXT, E_Email TEXT);"

    ''' <summary>
    ''' Each call builds a new SQLite file, so tests never share rows. The extra sql runs after
    ''' TABLAS, which lets a test add provider or appointment rows on top of the common data.
    ''' </summary>
    Private Shared Function Conectar(Optional ByVal sql As String = "") As OleDbConnection
        Dim cn As New OleDbConnection(CadenaJet(CrearBaseDatos("Agenda.mdb", {}, TABLAS & sql)))
        cn.Open()
        Return cn
    End Function

    ''' <summary>
    ''' Gives each test its own outbox through OUTBOX_DIR. The folder is only named, not created, so
    ''' a test that expects nothing to be sent can check that it doesn't exist. The variable is
    ''' process-wide, so it must be set before the code that writes mail runs.
    ''' </summary>
    Private Shared Function Bandeja() As String
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), "enterprise-tests", Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("OUTBOX_DIR", carpeta)
        Return carpeta
    End Function

    ''' <summary>
    ''' Searches the whole control tree, because the second argument is True, and takes the first
    ''' match. First throws when no control has that name, so a renamed control fails the test at
    ''' lookup.
    ''' </summary>
    Private Shared Function Hijo(Of T As Control)(ByVal padre As Control, ByVal nombre As String) As T
        Return CType(padre.Controls.Find(nombre, True).First(), T)
    End Function

    ' El aviso por correo queda en la bandeja con el remitente del proveedor
    <Fact>
    Public Sub CorreoQuedaEnLaBandejaConElRemitenteDelProveedor()
        Dim carpeta = Bandeja()
        Dim bd As New Utilidades.ConexionBD(Conectar("INSERT INTO P_PROVEEDOR VALUES ('Peluquería Ana', 'citas@peluqueria.es');"))
        Dim envio As New ServicioCorreos.EnviarCorreo(bd, "Peluquería Ana", "Confirmación cita", "Su cita es el <parametro1>", "luis@correo.es", Nothing, "lunes", "<parametro2>")

        ' 202 is the accepted result here; the next test expects 400 when the provider has no
        ' address.
        Assert.Equal(202, envio.EnviarSendGrid())

        Dim texto = File.ReadAllText(Directory.GetFiles(carpeta, "*.eml").Single())
        Assert.Contains("<citas@peluqueria.es>", texto)
        Assert.Contains("To: luis@correo.es", texto)
        ' The body starts at the first blank line (CRLF CRLF) of the .eml. The expected text shows
        ' the template's <parametro1> replaced by "lunes".
        Assert.Equal("Su cita es el lunes", texto.Substring(texto.IndexOf(vbCrLf & vbCrLf)).Trim())
    End Sub

    ' Sin dirección del proveedor el servicio no acepta el correo y nada sale
    <Fact>
    Public Sub CorreoSinRemitenteNoSeEnvia()
        Dim carpeta = Bandeja()
        Dim bd As New Utilidades.ConexionBD(Conectar("INSERT INTO P_PROVEEDOR VALUES ('Peluquería Ana', NULL);"))
        Dim envio As New ServicioCorreos.EnviarCorreo(bd, "Peluquería Ana", "Cita", "Texto", "luis@correo.es", Nothing, "", "")
        Assert.Equal(400, envio.EnviarSendGrid())
        ' Passes when the outbox was never created or is empty.
        Assert.False(Directory.Exists(carpeta) AndAlso Directory.GetFiles(carpeta).Any())
    End Sub

    ' Alta de cliente desde la cita; el nombre es obligatorio
    <Fact>
    Public Sub AltaDeClienteGrabaYDevuelveSuId()
        Dim cn = Conectar()
        Using frm As New Clientes.frmAltaClientesCaja(cn, "", "", New Utilidades.Redimensionar(cn, "", ""), New Size(500, 300), "es-ES", 0, "", New Point(10, 20))
            frm.Show()
            ResponderDialogo()
            ' The first click has an empty name, so the form must stay open and Valor must stay 0.
            Hijo(Of Button)(frm, "cmdAceptar").PerformClick()
            Assert.False(frm.IsDisposed)
            Assert.Equal(0L, frm.Valor)

            Hijo(Of TextBox)(frm, "txtNombre").Text = "Eva"
            Hijo(Of TextBox)(frm, "txtTeléfono").Text = "622000111"
            Hijo(Of Button)(frm, "cmdAceptar").PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            ' Two clients already exist, so the new client gets id 3, and num_cliente also gets 3.
            Assert.Equal(3L, frm.Valor)
        End Using
        Dim fila = New Utilidades.ConexionBD(cn).ConsultaBD_DataTable("SELECT Nombre, Telefono, num_cliente FROM Clientes WHERE id=3").Rows(0)
        Assert.Equal({"Eva", "622000111", "3"}, {fila("Nombre"), fila("Telefono"), fila("num_cliente").ToString})
    End Sub

    ' La ficha del cliente pedido se modifica, y Nuevo da de alta otro
    <Fact>
    Public Sub FichaDeClienteModificaYDaDeAlta()
        Dim cn = Conectar()
        ' The last argument, 2, selects Luis's record, which the form loads into txtNombre.
        Using frm As New Clientes.frm_Principal(cn, "", "", Nothing, "es-ES", 2)
            frm.Show()
            Assert.Equal("Luis", Hijo(Of TextBox)(frm, "txtNombre").Text)
            Hijo(Of TextBox)(frm, "txtEmail").Text = "luis@correo.es"
            Hijo(Of Button)(frm, "cmdGuardar").PerformClick()
            ' Nuevo after a save starts a blank record; saving it adds a third row.
            Hijo(Of Button)(frm, "cmdNuevo").PerformClick()
            Hijo(Of TextBox)(frm, "txtNombre").Text = "Eva"
            Hijo(Of Button)(frm, "cmdGuardar").PerformClick()
        End Using
        Dim tabla = New Utilidades.ConexionBD(cn).ConsultaBD_DataTable("SELECT id, Nombre, Email FROM Clientes ORDER BY id")
        ' The rows are ordered by id, so index 1 is Luis (id 2) and index 2 is the new client.
        Assert.Equal("luis@correo.es", tabla.Rows(1)("Email"))
        Assert.Equal({"3", "Eva"}, {tabla.Rows(2)("id").ToString, tabla.Rows(2)("Nombre")})
    End Sub

    ' WhatsApp y SMS al teléfono del cliente de la cita, a la bandeja de salida
    <Fact>
    Public Sub MensajesAlTelefonoDelClienteDeLaCita()
        Dim carpeta = Bandeja()
        Dim cn = Conectar()
        ' 10 is the appointment number. Appointment 10 belongs to client 2, so the phone shown is
        ' Luis's.
        Using frm As New EnvioMensajes.frmMensaje(cn, "", "", Nothing, "es-ES", 10, "Le recordamos su cita")
            frm.Show()
            Assert.Equal("611 22 33 44", Hijo(Of TextBox)(frm, "txtTelefono").Text)
            Hijo(Of Button)(frm, "cmdEnviar").PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Dim whatsapp = File.ReadAllText(Directory.GetFiles(carpeta, "WhatsApp_*").Single())
        ' The wa.me link carries the phone with its spaces removed and the message URL-encoded,
        ' with %20 for each space.
        Assert.Contains("https://wa.me/611223344?text=Le%20recordamos%20su%20cita", whatsapp)

        ' The SMS form writes to the same outbox. Each file pattern (WhatsApp_*, SMS_*) must
        ' therefore match exactly one file.
        Dim frmSMS = SMS.frmPrincipal.Instance(cn, "", "", Nothing, "es-ES", 10, "Cita mañana")
        frmSMS.Show()
        Hijo(Of Button)(frmSMS, "cmdEnviar").PerformClick()
        Dim texto = File.ReadAllText(Directory.GetFiles(carpeta, "SMS_*").Single())
        Assert.Contains("611 22 33 44", texto)
        Assert.EndsWith("Cita mañana", texto)
    End Sub

    ' Citas perdidas (pasadas y sin aceptar) y pendientes (desde ahora) entre dos fechas; las anuladas no salen
    <Fact>
    Public Sub ListadoDeCitasPerdidasYPendientes()
        ' Dates are relative to today, so "ayer" is always past and "mañana" always ahead.
        ' Appointment 10, dated 2000, falls outside the ±7-day range.
        Dim ayer = Date.Today.AddDays(-1).ToString("yyyy-MM-dd")
        Dim mañana = Date.Today.AddDays(1).ToString("yyyy-MM-dd")
        Dim cn = Conectar("INSERT INTO citas VALUES (1, 1, '" & ayer & " 10:00:00', 0), (2, 2, '" & ayer & " 11:00:00', 1), (3, 1, '" & mañana & " 09:30:00', NULL)," &
                          " (4, 1, '" & mañana & " 12:00:00', 2), (5, 2, '" & ayer & " 12:00:00', NULL);")
        Dim lista As New Listados_Estadisticas_Stock_Agenda_Bonos.Listados_Agenda_Bonos(cn, Nothing, Point.Empty, Size.Empty, New Utilidades.Colorear(cn, "", "", "prueba"), Nothing, "es-ES", "Agenda", False)

        ' Lost appointments are the past ones with estado 0 or NULL, which are 1 and 5;
        ' appointment 2 has estado 1 and is left out. Among the pending ones, 4 has estado 2 and
        ' is excluded, leaving only 3.
        Assert.Equal({1L, 5L}, CitasListadas(Sub() lista.CrearListadoCitas(Listados_Estadisticas_Stock_Agenda_Bonos.Listados_Agenda_Bonos.CITAS_PERDIDAS, Date.Today.AddDays(-7), Date.Today.AddDays(7), 0)))
        Assert.Equal({3L}, CitasListadas(Sub() lista.CrearListadoCitas(Listados_Estadisticas_Stock_Agenda_Bonos.Listados_Agenda_Bonos.CITAS_PENDIENTES, Date.Today.AddDays(-7), Date.Today.AddDays(7), 1)))
        Assert.Empty(CitasListadas(Sub() lista.CrearListadoCitas(Listados_Estadisticas_Stock_Agenda_Bonos.Listados_Agenda_Bonos.CITAS_PENDIENTES, Date.Today.AddDays(-7), Date.Today.AddDays(7), 2)))
    End Sub

    ''' <summary>
    ''' Runs the listing, takes the newest open form titled "Listado de citas" and reads the Cita
    ''' column of its viewer's first data source. Closing the window keeps the next call's Last
    ''' lookup from finding it again.
    ''' </summary>
    Private Shared Function CitasListadas(ByVal crear As Action) As Long()
        crear()
        Dim ventana = Application.OpenForms.Cast(Of Form).Last(Function(f) f.Text = "Listado de citas")
        Dim visor = Hijo(Of Microsoft.Reporting.WinForms.ReportViewer)(ventana, "ReportViewer1")
        ' The data source must be a DataTable; any other value fails this cast.
        Dim filas = CType(visor.LocalReport.DataSources(0).Value, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CLng(r("Cita"))).ToArray()
        ventana.Close()
        Return filas
    End Function

    ' El ticket de una cita, exportado como texto: proveedor, número y el texto de la cita
    <Fact>
    Public Sub TicketDeCitaExportado()
        Dim carpeta = Bandeja()
        Dim cn = Conectar("INSERT INTO P_PROVEEDOR VALUES ('Peluquería Ana', NULL);")
        ' ImprimirCita writes the ticket as a text file into the given folder.
        Dim ticket As New Ticket.Imprimir(New Utilidades.ConexionBD(cn), "disco-proc", 0)
        ticket.ImprimirCita("Ana 14/12/2026" & vbCrLf & "10:30 Corte (Eva)" & vbCrLf, 1, 5, carpeta)
        Dim lineas = File.ReadAllLines(Path.Combine(carpeta, "Cita_5.txt"))
        Assert.Equal("Peluquería Ana", lineas(0))
        Assert.StartsWith("CITA Nº 5 ", lineas(1))
        Assert.Equal({"Ana 14/12/2026", "10:30 Corte (Eva)"}, lineas.Skip(3))
    End Sub

End Class
