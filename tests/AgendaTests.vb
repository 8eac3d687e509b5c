Imports System.Data.OleDb
Imports System.IO
Imports Newtonsoft.Json.Linq
Imports Xunit

''' <summary>
''' Pantallas de la Agenda que no leen datos ocultos: cita con motivo (frmMotivo), vínculo con el móvil
''' (frmConexionAndroid), terminales (frmConfiguracionAndroid) y avisos pequeños. Cada prueba crea su
''' base de datos, sus bases locales de los móviles (junto al programa), su almacén y su bandeja de salida.
''' </summary>
Public Class AgendaTests

    Private Shared ReadOnly Esquemas() As String = {"002_Utilidades/src/Utilidades.sql", "003_Agenda/src/Agenda.sql"}

    Private Shared Function Conectar() As OleDbConnection
        Dim cn As New OleDbConnection(CadenaJet(CrearBaseDatos("Agenda.mdb", Esquemas)))
        cn.Open()
        Return cn
    End Function

    Private Shared Function CarpetaPropia(ByVal variable As String) As String
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), "enterprise-tests", Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable(variable, carpeta)
        Return carpeta
    End Function

    ''' <summary>Bases de los móviles nuevas junto al programa y almacén propio.</summary>
    Private Shared Function PrepararMoviles() As String
        Dim origen As String = CrearBaseDatos("agenda.bd", {"003_Agenda/src/agenda_bd.sql"})
        File.Copy(origen, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "agenda.bd"), True)
        File.Copy(CrearBaseDatos("conexiones_smartphones.bd", {}, "CREATE TABLE Administradores (id_UUID TEXT PRIMARY KEY, Enviar_SMS INTEGER);"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "conexiones_smartphones.bd"), True)
        Dim hc As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "BD", "hc.FDB"))
        Directory.CreateDirectory(Path.GetDirectoryName(hc))
        File.Copy(CrearBaseDatos("hc.FDB", {"003_Agenda/src/hc.sql"}), hc, True)
        Return CarpetaPropia("FIREBASE_LOCAL_DIR")
    End Function

    Private Shared Function Consultar(ByVal fichero As String, ByVal sql As String) As DataTable
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & fichero)
            cn.Open()
            Dim tabla As New DataTable()
            Using da As New Mono.Data.Sqlite.SqliteDataAdapter(sql, cn)
                da.Fill(tabla)
            End Using
            Return tabla
        End Using
    End Function

    Private Shared Function Almacen(ByVal carpeta As String) As JObject
        Dim fichero As String = Directory.GetFiles(carpeta, "*.json").Single()
        Return JObject.Parse(File.ReadAllText(fichero))
    End Function

    Private Shared Function Hijo(Of T As Control)(ByVal padre As Control, ByVal nombre As String) As T
        Return CType(padre.Controls.Find(nombre, True).First(), T)
    End Function

    Private Shared Function Motivo(ByVal cn As OleDbConnection) As Agenda.frmMotivo
        Dim tam As New Utilidades.Redimensionar(cn, "DISCO1", "PROC1")
        Dim f As New Agenda.frmMotivo(cn, "DISCO1", "PROC1", tam, "es-ES", New Date(2030, 5, 6), 3, "10:00", "10:30", New Point(0, 0), New Size(800, 150))
        f.Show()
        Return f
    End Function

    Private Shared Function Vincular(ByVal email As String) As Agenda.frmConexionAndroid
        Dim f As New Agenda.frmConexionAndroid()
        f.Show()
        Hijo(Of TextBox)(f, "txtEmail").Text = email
        Hijo(Of Button)(f, "btnGuardar").PerformClick()
        Return f
    End Function

    ' La cita con motivo queda en H_CITA (con un color) y el aviso por correo en la bandeja
    <Fact>
    Public Sub CitaConMotivoSeGuardaYAvisaPorCorreo()
        Dim bandeja = CarpetaPropia("OUTBOX_DIR")
        Dim cn = Conectar()
        Dim f = Motivo(cn)
        Hijo(Of TextBox)(f, "txtMotivo").Text = "Revisión, anual"
        Hijo(Of TextBox)(f, "txtEmail").Text = "luis@correo.es"
        Hijo(Of CheckBox)(f, "chkEnviarEmail").Checked = True
        Hijo(Of Button)(f, "cmdAceptarCita").PerformClick()

        Assert.Equal(DialogResult.OK, f.DialogResult)
        Dim cita = New Utilidades.ConexionBD(cn).ConsultaBD_DataTable("SELECT * FROM H_CITA")
        Assert.Equal(1, cita.Rows.Count)
        Assert.Equal(1L, CLng(cita.Rows(0)("NumCita")))
        Assert.Equal(3L, CLng(cita.Rows(0)("_Empleado")))
        Assert.Equal("Revisión, anual Email:luis@correo.es", cita.Rows(0)("Motivo"))
        Assert.Equal("10:00", cita.Rows(0)("Hora"))
        Assert.Equal("10:30", cita.Rows(0)("HoraFinal"))
        Assert.False(IsDBNull(cita.Rows(0)("Color")))
        Dim correo = File.ReadAllText(Directory.GetFiles(bandeja, "*.eml").Single())
        Assert.Contains("To: luis@correo.es", correo)
        Assert.Contains("<agenda@negocio.example>", correo)
    End Sub

    ' Sin motivo no se guarda nada y la ventana sigue abierta
    <Fact>
    Public Sub CitaSinMotivoSeRechaza()
        Dim cn = Conectar()
        Dim f = Motivo(cn)
        ResponderDialogo()
        Hijo(Of Button)(f, "cmdAceptarCita").PerformClick()
        Assert.Equal(DialogResult.None, f.DialogResult)
        Assert.Equal(0, New Utilidades.ConexionBD(cn).ConsultaBD_DataTable("SELECT * FROM H_CITA").Rows.Count)
        Assert.True(f.Visible)
    End Sub

    ' Cerrar devuelve Ignore sin guardar
    <Fact>
    Public Sub CerrarMotivoDevuelveIgnore()
        Dim cn = Conectar()
        Dim f = Motivo(cn)
        Hijo(Of Button)(f, "btnCerrar").PerformClick()
        Assert.Equal(DialogResult.Ignore, f.DialogResult)
        Assert.Equal(0, New Utilidades.ConexionBD(cn).ConsultaBD_DataTable("SELECT * FROM H_CITA").Rows.Count)
    End Sub

    ' Vincular un correo (también de dominio de país, .es) crea la cuenta, muestra el QR y guarda la
    ' sesión en el almacén, en agenda.bd y en Conectados de conexiones_smartphones.bd, con la fecha del QR
    <Fact>
    Public Sub VincularMovilConUnCorreo()
        Dim almacenDir = PrepararMoviles()
        Dim f As Agenda.frmConexionAndroid = Nothing
        ' Un aviso (correo rechazado) se cierra, y las comprobaciones de abajo fallan
        EnDialogos(Sub() f = Vincular("ana@negocio.es"), Sub(aviso) aviso.Close())

        Dim uid As String = Hijo(Of TextBox)(f, "txtIdUsuario").Text
        Assert.Equal(32, uid.Length)
        Assert.NotNull(Hijo(Of PictureBox)(f, "picQr").Image)
        Assert.True(Hijo(Of Panel)(f, "frSesionIniciada").Visible)
        Dim datos = Almacen(almacenDir)
        Assert.Equal(uid, CStr(datos("Cuentas")("ana@negocio,es")("Uid")))
        Assert.Equal("ana@negocio.es", CStr(datos(uid)("Email")("datos")))
        Assert.Equal("DISCO1PROC1", CStr(datos(uid)("UUID_Administrador")("datos")))
        Dim administradores = Consultar(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "agenda.bd"), "SELECT * FROM Administradores")
        Assert.Equal(uid, administradores.Rows.Cast(Of DataRow).Single()("id_UUID"))
        Dim conectado = Consultar(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "conexiones_smartphones.bd"), "SELECT * FROM Conectados").Rows.Cast(Of DataRow).Single()
        Assert.Equal(uid, conectado("id_UUID_Administrador"))
        Assert.Equal("ana@negocio.es", conectado("Email"))
        Assert.Equal(Date.Today.ToShortDateString, conectado("Fecha_Codigo_QR"))
        Assert.Equal(Date.Today.ToShortDateString, Hijo(Of Label)(f, "lblSesion").Text)
    End Sub

    ' Leer del almacén una ruta sin datos devuelve un texto vacío
    <Fact>
    Public Sub LeerRutaSinDatosDevuelveVacio()
        CarpetaPropia("FIREBASE_LOCAL_DIR")
        Assert.Equal("", Agenda.FuncionesFirebase.ObtenerDatos("sin/datos").Result)
    End Sub

    ' Un correo mal escrito se rechaza sin crear cuenta
    <Fact>
    Public Sub CorreoMalEscritoNoVincula()
        Dim almacenDir = PrepararMoviles()
        ResponderDialogo()
        Dim f = Vincular("ana@negocio")
        Assert.Equal("", Hijo(Of TextBox)(f, "txtIdUsuario").Text)
        Assert.False(Directory.Exists(almacenDir) AndAlso Directory.GetFiles(almacenDir).Any())
        Assert.Equal(0, Consultar(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "agenda.bd"), "SELECT * FROM Administradores").Rows.Count)
    End Sub

    ' Vincular dos veces la misma cuenta deja una sola fila
    <Fact>
    Public Sub VincularDosVecesDejaUnaFila()
        PrepararMoviles()
        Dim uid As String = Hijo(Of TextBox)(Vincular("ana@negocio.com"), "txtIdUsuario").Text
        ResponderDialogo(resultado:=DialogResult.Yes)
        Dim segunda = Vincular("ana@negocio.com")
        Assert.Equal(uid, Hijo(Of TextBox)(segunda, "txtIdUsuario").Text)
        Assert.Equal(1, Consultar(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "agenda.bd"), "SELECT * FROM Administradores").Rows.Count)
    End Sub

    ' Enviar datos deja las reservas en la colección de la cuenta; quitar el sincronismo la borra
    <Fact>
    Public Sub EnviarDatosYDesvincularTerminales()
        Dim almacenDir = PrepararMoviles()
        Dim uid As String = Hijo(Of TextBox)(Vincular("ana@negocio.com"), "txtIdUsuario").Text
        Dim errores As New List(Of Exception)
        Dim capturar As Threading.ThreadExceptionEventHandler = Sub(s, e) errores.Add(e.Exception)
        AddHandler Application.ThreadException, capturar
        Try
            Dim f As New Agenda.frmConfiguracionAndroid()
            f.Show()
            Assert.Equal(uid, Hijo(Of Label)(f, "lblsesion2").Text)
            Hijo(Of Button)(f, "Button1").PerformClick()
            Dim datos = Almacen(almacenDir)
            Assert.Equal("[]", CStr(datos(uid)("MovReservas")("datos")))
            Assert.NotNull(datos(uid)("Ult_Actualizacion_Terminales"))

            ' Las sentencias locales del desvínculo fallan en la base y se avisan; los avisos se cierran
            EnDialogos(Sub()
                           Hijo(Of Button)(f, "lblQuitarSincro").PerformClick()
                           Application.DoEvents()
                       End Sub, Sub(aviso) aviso.Close())
            Assert.Null(Almacen(almacenDir)(uid))
        Finally
            RemoveHandler Application.ThreadException, capturar
        End Try
    End Sub

    ' frmBorrarMoviles y frmAvisoProgramar devuelven lo que dice su código
    <Fact>
    Public Sub AvisosDevuelvenSuRespuesta()
        Dim borrar As New Agenda.frmBorrarMoviles()
        borrar.Show()
        Hijo(Of Button)(borrar, "bt_aceptar").PerformClick()
        Assert.Equal(DialogResult.Yes, borrar.DialogResult)

        Dim cn = Conectar()
        Dim programar As New Agenda.frmAvisoProgramar(cn, New Point(0, 0), New Size(400, 200), New Utilidades.Colorear(cn, "DISCO1", "PROC1", "Agenda.frmAvisoProgramar"), New Utilidades.Redimensionar(cn, "DISCO1", "PROC1"), "Español")
        programar.Show()
        Hijo(Of Button)(programar, "cmd_Salir").PerformClick()
        Assert.Equal(DialogResult.No, programar.DialogResult)
    End Sub

    ' frmGrafico_Nube muestra en el visor las filas que recibe
    <Fact>
    Public Sub GraficoMuestraLasFilasRecibidas()
        Dim f As New Agenda.frmGrafico_Nube()
        f.tabla.Add(New Agenda.DatosListados With {.Texto1 = "Ana", .Numerico1 = 3})
        f.tabla.Add(New Agenda.DatosListados With {.Texto1 = "Luis", .Numerico1 = 5})
        f.Show()
        Dim rejilla = Hijo(Of Control)(f, "ReportViewer1").Controls.OfType(Of DataGridView)().Single()
        Assert.Equal(2, rejilla.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
    End Sub

End Class
