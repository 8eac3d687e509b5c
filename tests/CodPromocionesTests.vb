Imports System.Data.OleDb
Imports System.IO
Imports CodPromociones
Imports Xunit

''' <summary>
''' ComprobarPromocion y ComprobarActualizacion como las llama la suite (conexión abierta e identidad
''' del terminal DISCO1 + PROC1), sobre una copia propia de la base de CodPromociones.sql.
''' </summary>
Public Class CodPromocionesTests

    ''' <summary>
    ''' Builds a fresh database file from CodPromociones.sql plus any seed statements and returns it
    ''' already open, because the classes under test are handed an open connection. Every test calls
    ''' this, so no test sees another test's rows.
    ''' </summary>
    Private Shared Function Abrir(Optional ByVal sqlExtra As String = "") As OleDbConnection
        Dim cn As New OleDbConnection(CadenaJet(CrearBaseDatos("CodPromociones.mdb", {"005_CodPromociones/src/CodPromociones.sql"}, sqlExtra)))
        cn.Open()
        Return cn
    End Function

    ''' <summary>
    ''' Reads the first column of the first row. The Assert on Read fails the test when the query
    ''' returns no rows, instead of handing back Nothing. Counts and integer columns come back as
    ''' Long, so callers compare with 0L, 1L and so on.
    ''' </summary>
    Private Shared Function Valor(ByVal cn As OleDbConnection, ByVal sql As String) As Object
        Dim dr = New ConexionNet(cn).ConsultaBD_DataTableReader(sql)
        Assert.True(dr.Read)
        Return dr(0)
    End Function

    ' Ejecuta la acción; cuando se abre el diálogo modal, anota los textos (y colores, tamaño) que se piden y lo cierra.
    Private Shared Function LeerDialogo(ByVal accion As Action, ByVal ParamArray controles() As String) As Dictionary(Of String, Object)
        ' The callback fills this dictionary while the modal form is still open, because
        ' EnDialogos closes the form right after the callback returns. If no modal form ever
        ' opens, the dictionary stays empty and later lookups throw KeyNotFoundException.
        Dim leido As New Dictionary(Of String, Object)
        EnDialogos(accion, Sub(f)
                               leido("Form") = f
                               leido("Width") = f.Width
                               For Each nombre As String In controles
                                   ' Find searches nested containers too. Indexing (0) throws when
                                   ' no control has that name, so a misspelt name fails the test
                                   ' at once.
                                   leido(nombre) = f.Controls.Find(nombre, True)(0)
                                   leido(nombre & ".Text") = CType(leido(nombre), Control).Text
                               Next
                           End Sub)
        Return leido
    End Function

    ' Oferta SINSOLICITUD creada hace "dias" días para el usuario 7 (el número que lleva su observación).
    Private Shared Function ConPromocion(ByVal dias As Integer) As OleDbConnection
        ' The terminal key 'DISCO1PROC1' is the disk and process names joined, just as the tests
        ' pass them to the constructors. The creation time is relative to Now, so the discount
        ' window and the countdown depend on when the test runs.
        Return Abrir("INSERT INTO PROMOCION VALUES (-1, 'DISCO1PROC1', 'SINSOLICITUD', '" & Now.AddDays(-dias).ToString("yyyy-MM-dd HH:mm:ss") & "', 'DESCUENTO: 7');" &
                     "INSERT INTO USUARIO VALUES (7, 'DISCO1PROC1', 0);")
    End Function

    ''' <summary>
    ''' Only 27 May counts as a promotion day for the given date. The checks on the written row show
    ''' that inicio_promo and fin_promo follow the run date (Today), not the date passed in.
    ''' </summary>
    <Fact>
    Public Sub DiaDePromocionGrabaLaPromocionDelDiscoYUnDiaNormalNo()
        Dim cn = Abrir()
        Dim promo As New ComprobarPromocion(cn, "DISCO1", "PROC1", "28/05")
        Assert.False(promo.EsDiaPromocion(New Date(2024, 5, 26)))
        ' A False result writes nothing, so the PROMOCIONES row only appears on a True call.
        Assert.Equal(0L, Valor(cn, "SELECT COUNT(*) FROM PROMOCIONES WHERE disco_num = 'DISCO1PROC1'"))
        Assert.True(promo.EsDiaPromocion(New Date(2024, 5, 27)))
        Dim dr = New ConexionNet(cn).ConsultaBD_DataTableReader("SELECT * FROM PROMOCIONES WHERE disco_num = 'DISCO1PROC1'")
        Assert.True(dr.Read)
        Assert.Equal(20.0, dr("descuento_promo"))
        Assert.Equal(1L, dr("tipo_promo"))
        Assert.Equal(2L, dr("orden"))
        Assert.Equal(Today, dr("inicio_promo"))
        Assert.Equal(Today.AddDays(1), dr("fin_promo"))
        ' Together with inicio_promo, this 48-hour limit is what HayPromocionActiva checks.
        Assert.Equal(48L, dr("horas_limite"))
    End Sub

    ' Al día siguiente la promoción anterior se sustituye; BorrarPromocion la quita. Otro disco no se toca.
    <Fact>
    Public Sub LaNuevaPromocionSustituyeALaAnteriorYBorrarPromocionLaQuita()
        ' This row for another terminal proves that replacing and deleting only touch rows whose
        ' disco_num matches this terminal.
        Dim cn = Abrir("INSERT INTO PROMOCIONES (disco_num) VALUES ('DISCO2PROC2');")
        Dim promo As New ComprobarPromocion(cn, "DISCO1", "PROC1", "28/05")
        Assert.True(promo.EsDiaPromocion(New Date(2024, 5, 27)))
        Assert.True(promo.EsDiaPromocion(New Date(2024, 5, 28)))
        ' After two True calls on consecutive days there is still one row, so the second call
        ' replaced the first row instead of adding one.
        Assert.Equal(1L, Valor(cn, "SELECT COUNT(*) FROM PROMOCIONES WHERE disco_num = 'DISCO1PROC1'"))
        promo.BorrarPromocion()
        Assert.Equal(0L, Valor(cn, "SELECT COUNT(*) FROM PROMOCIONES WHERE disco_num = 'DISCO1PROC1'"))
        ' The total of one is the DISCO2PROC2 row, which BorrarPromocion left in place.
        Assert.Equal(1L, Valor(cn, "SELECT COUNT(*) FROM PROMOCIONES"))
    End Sub

    ' La promoción grabada está activa mientras no pasen sus horas límite desde las 10:00 del día de inicio.
    <Fact>
    Public Sub HayPromocionActivaMientrasNoPasanLasHorasLimite()
        Dim cn = Abrir()
        Dim promo As New ComprobarPromocion(cn, "DISCO1", "PROC1", "28/05")
        ' With no row for the terminal yet, nothing is active.
        Assert.False(promo.HayPromocionActiva())
        Assert.True(promo.EsDiaPromocion(New Date(2024, 5, 27)))
        Dim bd As New ConexionNet(cn)
        ' This UPDATE changes every row in the table. Start yesterday at 10:00 plus 48 hours ends
        ' tomorrow at 10:00, which is still ahead, so the promotion is active. Start three days
        ' ago ends yesterday at 10:00, which has passed, so it is not.
        bd.GrabacionBD("UPDATE PROMOCIONES SET inicio_promo = " & Now.AddDays(-1).ToString("yyyyMMdd"))
        Assert.True(promo.HayPromocionActiva())
        bd.GrabacionBD("UPDATE PROMOCIONES SET inicio_promo = " & Now.AddDays(-3).ToString("yyyyMMdd"))
        Assert.False(promo.HayPromocionActiva())
    End Sub

    <Fact>
    Public Sub DialogoMuestraDescuentoYCuentaAtrasYMarcaAlUsuario()
        Dim cn = ConPromocion(1)
        ' The Call keyword lets an expression that begins with New run as a statement. Both
        ' MostrarPromocion arguments are Nothing here.
        Dim d = LeerDialogo(Sub() Call New ComprobarPromocion(cn, "DISCO1", "PROC1", "28/05").MostrarPromocion(Nothing, Nothing),
                            "lblDescuento", "Label13", "lblHoras")
        Assert.IsType(Of frmPromocion)(d("Form"))
        ' A one-day-old SINSOLICITUD offer shows 15%. Label13 repeats the fourth constructor
        ' argument after "Válido hasta: ".
        Assert.Equal("15%", d("lblDescuento.Text"))
        Assert.Equal("Válido hasta: 28/05", d("Label13.Text"))
        ' The pattern checks only the hh:mm:ss shape, so the remaining time, which depends on the
        ' clock, is not pinned.
        Assert.Matches("^-?\d{2,}:-?\d{2}:-?\d{2}$", CStr(d("lblHoras.Text")))
        ' Showing the offer moves the user whose number is in the observation from state 0 to 1.
        Assert.Equal(1L, Valor(cn, "SELECT USR_ESTADO FROM USUARIO WHERE USR_Codigo = 7"))
    End Sub

    ' Cada semana se abre otra ventana de 72 horas con su descuento; pasados 38 días ya no hay oferta.
    <Theory>
    <InlineData(8, "10%")>
    <InlineData(15, "5%")>
    <InlineData(22, "10%")>
    <InlineData(29, "20%")>
    <InlineData(36, "30%")>
    <InlineData(40, Nothing)>
    Public Sub DescuentoSegunDiasDesdeLaCreacion(ByVal dias As Integer, ByVal descuento As String)
        ' The theory's day counts are 1 plus a multiple of 7, so each falls one day into a weekly
        ' window. Day 40 lies beyond the 38-day limit.
        Dim cn = ConPromocion(dias)
        Dim d = LeerDialogo(Sub() Call New ComprobarPromocion(cn, "DISCO1", "PROC1", "").MostrarPromocion(Nothing, Nothing),
                            "lblDescuento", "lblHoras")
        If descuento Is Nothing Then
            ' The test takes the unchanged text LblHoras as the sign that no countdown was
            ' written. It also checks that the user was not marked.
            Assert.Equal("LblHoras", d("lblHoras.Text"))
            Assert.Equal(0L, Valor(cn, "SELECT USR_ESTADO FROM USUARIO WHERE USR_Codigo = 7"))
        Else
            Assert.Equal(descuento, d("lblDescuento.Text"))
            ' Only a change in the label is checked, because its value depends on the clock.
            Assert.NotEqual("LblHoras", d("lblHoras.Text"))
        End If
    End Sub

    ' Oferta de otro tipo: el descuento son los días desde la fila de estado 2 y las horas las da la de estado 3.
    <Fact>
    Public Sub OfertaDeOtroTipoTomaDescuentoYHorasDeSusFilas()
        ' The -1 row carries the observation with user 7. Row 2 was created three days ago, which
        ' yields the 3% discount. Row 3, created one day ago, is the one the countdown is taken
        ' from.
        Dim cn = Abrir("INSERT INTO PROMOCION VALUES (-1, 'DISCO1PROC1', 'CONSOLICITUD', '" & Now.AddDays(-1).ToString("yyyy-MM-dd HH:mm:ss") & "', 'DESCUENTO: 7');" &
                       "INSERT INTO PROMOCION VALUES (2, 'DISCO1PROC1', 'CONSOLICITUD', '" & Now.AddDays(-3).ToString("yyyy-MM-dd HH:mm:ss") & "', '');" &
                       "INSERT INTO PROMOCION VALUES (3, 'DISCO1PROC1', '72', '" & Now.AddDays(-1).ToString("yyyy-MM-dd HH:mm:ss") & "', '');" &
                       "INSERT INTO USUARIO VALUES (7, 'DISCO1PROC1', 0);")
        Dim d = LeerDialogo(Sub() Call New ComprobarPromocion(cn, "DISCO1", "PROC1", "28/05").MostrarPromocion(Nothing, Nothing),
                            "lblDescuento", "lblHoras")
        Assert.Equal("3%", d("lblDescuento.Text"))
        Assert.NotEqual("LblHoras", d("lblHoras.Text"))
        ' The user is marked for this offer type too.
        Assert.Equal(1L, Valor(cn, "SELECT USR_ESTADO FROM USUARIO WHERE USR_Codigo = 7"))
    End Sub

    <Fact>
    Public Sub TrasNoventaDiasOfreceLaActualizacionTresDiasYVuelveACero()
        ' This seeds a row for company 90 whose counter has already reached 90 and whose stored
        ' day is today.
        Dim cn = Abrir("INSERT INTO EstadisticasMayoristas VALUES (90, 90, '" & Now.ToString("yyyyMMdd") & "', 0, 2);")
        Dim act As New ComprobarActualizacion(cn, "DISCO1", "PROC1")
        Assert.True(act.EsDiaDeActualizacion())
        ' A True result sets Dia_Actualiza to 3.
        Assert.Equal(3L, Valor(cn, "SELECT Dia_Actualiza FROM EstadisticasMayoristas"))
        Dim d = LeerDialogo(Sub() act.MostrarActualizcion(New Point(10, 10), New Size(502, 212)), "lblWeb")
        Assert.IsType(Of frmActualizacion)(d("Form"))
        Assert.Equal("https://www.telterex.example/contact/", d("lblWeb.Text"))

        ' A second call on the same day returns False, puts Dia_Actualiza back to 0 and moves
        ' Dia_Actualizacion to tomorrow.
        Assert.False(act.EsDiaDeActualizacion())
        Assert.Equal(0L, Valor(cn, "SELECT Dia_Actualiza FROM EstadisticasMayoristas"))
        Assert.Equal(Now.AddDays(1).ToString("yyyyMMdd"), Valor(cn, "SELECT Dia_Actualizacion FROM EstadisticasMayoristas"))
    End Sub

    <Fact>
    Public Sub LaCuentaDeDiasAvanzaDesdeElDiaGuardado()
        Dim cn = Abrir()
        Dim act As New ComprobarActualizacion(cn, "DISCO1", "PROC1")
        Assert.False(act.EsDiaDeActualizacion())
        ' After the first call, company 90's stored day is tomorrow.
        Assert.Equal(Now.AddDays(1).ToString("yyyyMMdd"), Valor(cn, "SELECT Dia_Actualizacion FROM EstadisticasMayoristas WHERE Compañia = 90"))
        Assert.False(act.EsDiaDeActualizacion())
        ' After two calls the running total is 1.
        Assert.Equal(1L, Valor(cn, "SELECT Dias_Totales FROM EstadisticasMayoristas"))

        Call New ConexionNet(cn).GrabacionBD("UPDATE EstadisticasMayoristas SET Dias_Totales = 89, Dia_Actualizacion = '" & Now.ToString("yyyyMMdd") & "'")
        Assert.False(act.EsDiaDeActualizacion())
        Assert.Equal(90L, Valor(cn, "SELECT Dias_Totales FROM EstadisticasMayoristas"))
        ' Going from 89 to 90 returns False. Only the next call, with the total already at 90,
        ' returns True.
        Assert.True(act.EsDiaDeActualizacion())

        ' Un día en que no se abrió el programa: la cuenta sigue al abrirlo después
        Call New ConexionNet(cn).GrabacionBD("UPDATE EstadisticasMayoristas SET Dias_Totales = 5, Dia_Actualizacion = '" & Now.AddDays(-2).ToString("yyyyMMdd") & "'")
        ' The stored day was two days back, yet the total only goes from 5 to 6: a missed day adds
        ' one, not the days that passed. The stored day again becomes tomorrow.
        Assert.False(act.EsDiaDeActualizacion())
        Assert.Equal(6L, Valor(cn, "SELECT Dias_Totales FROM EstadisticasMayoristas"))
        Assert.Equal(Now.AddDays(1).ToString("yyyyMMdd"), Valor(cn, "SELECT Dia_Actualizacion FROM EstadisticasMayoristas"))
    End Sub

    <Fact>
    Public Sub ElDialogoTomaLosColoresDelEsquemaYElTamañoPedido()
        ' The colour triples are stored as hyphen-separated text. orden gives the panel colour and
        ' clave gives the exit button colour.
        Dim cn = Abrir("INSERT INTO un_usuario (idUsuario1, orden, clave) VALUES (1, '10-20-30', '40-50-60');")
        Dim d = LeerDialogo(Sub() Call New ComprobarActualizacion(cn, "DISCO1", "PROC1").MostrarActualizcion(New Point(10, 10), New Size(251, 106)),
                            "PromoPanel", "cmdSalir")
        ' The form takes the requested width of 251, and PromoPanel ends up one pixel narrower, at
        ' 250.
        Assert.Equal(251, d("Width"))
        Assert.Equal(250, CType(d("PromoPanel"), Control).Width)
        Assert.Equal(Color.FromArgb(10, 20, 30), CType(d("PromoPanel"), Control).BackColor)
        Assert.Equal(Color.FromArgb(40, 50, 60), CType(d("cmdSalir"), Control).BackColor)
    End Sub

    ' pic_Logo, en el formulario o dentro de un panel, carga el logo del cliente (Imagen_Cliente.imagen, en StartupPath\data).
    ' Se mira el fichero que pide (ImageLocation): el GDI+ de Mono no abre la ruta con "\" del código.
    <Fact>
    Public Sub ElLogoDelClienteSeCargaEnElFormularioYEnUnPanel()
        ' A random file name keeps leftovers from earlier runs from being mistaken for this logo.
        Dim nombre As String = Guid.NewGuid().ToString("N") & ".png"
        Dim carpeta As String = Path.Combine(Application.StartupPath, "data")
        ' The test remembers whether the data folder already existed, so the cleanup removes only
        ' a folder it created.
        Dim carpetaNueva As Boolean = Not Directory.Exists(carpeta)
        Directory.CreateDirectory(carpeta)
        ' Disposing the bitmap after saving releases the PNG file so it can be deleted later.
        Using imagen As New Bitmap(4, 4)
            imagen.Save(Path.Combine(carpeta, nombre), Imaging.ImageFormat.Png)
        End Using
        Try
            Dim cn = Abrir("INSERT INTO Imagen_Cliente VALUES ('" & nombre & "');")
            ' The same check runs with the picture box directly on the form and inside a panel.
            For Each enPanel As Boolean In {False, True}
                Dim f As New Form With {.Name = "frmPrueba"}
                Dim logo As New PictureBox With {.Name = "pic_Logo"}
                If enPanel Then
                    Dim panel As New Panel With {.Name = "Panel1"}
                    panel.Controls.Add(logo)
                    f.Controls.Add(panel)
                Else
                    f.Controls.Add(logo)
                End If
                Call New ColorearNet(cn, "DISCO1", "PROC1", "Prueba").ColorearFormulario(f)
                Assert.Equal(Application.StartupPath & "\data\" & nombre, logo.ImageLocation)
            Next
        Finally
            ' The PNG is deleted whether or not the asserts passed.
            File.Delete(Path.Combine(carpeta, nombre))
            If carpetaNueva Then Directory.Delete(carpeta)
        End Try
    End Sub

    <Fact>
    Public Sub AumentarIndicecolGuardaElSiguienteEsquemaDelTerminal()
        Dim cn = Abrir("INSERT INTO un_usuario (nombreusu, idUsuario1) VALUES ('DISCO1PROC1', 1);" &
                       "INSERT INTO un_usuario (nombreusu, idUsuario1) VALUES ('OTRO', 2);")
        ' This terminal's orden starts null, and the call stores the text "2" in that row only.
        Call New ColorearNet(cn, "DISCO1", "PROC1", "Prueba").AumentarIndicecol()
        Assert.Equal("2", Valor(cn, "SELECT orden FROM un_usuario WHERE nombreusu = 'DISCO1PROC1'"))
        ' The other terminal's row keeps a null orden.
        Assert.Equal(DBNull.Value, Valor(cn, "SELECT orden FROM un_usuario WHERE nombreusu = 'OTRO'"))
    End Sub

    ' Update_BD_Local con incidencia anota el valor anterior y el nuevo del campo pedido, también si es el último de la lista,
    ' y nada si el valor no cambia (un decimal escrito con coma en una cultura de coma decimal).
    <Fact>
    Public Sub LaIncidenciaAnotaSoloLosCambiosRealesDelCampo()
        Dim cn = Abrir("INSERT INTO PROMOCIONES (disco_num, estado_promo_ok, tipo_promo, descuento_promo) VALUES ('DISCO1PROC1', 'viejo', 1, 2.5);")
        Dim bd As New ConexionNet(cn)
        ' Both fields are updated, but only estado_promo_ok is listed for the incidence, even
        ' though it is last in the field list. It is logged as "field : OLD : NEW" with the values
        ' in upper case.
        bd.Update_BD_Local("PROMOCIONES", "tipo_promo[+]3;estado_promo_ok[+]nuevo;", "", False, "disco_num = 'DISCO1PROC1'", True, "5", "estado_promo_ok;;")
        Assert.Equal("nuevo", Valor(cn, "SELECT estado_promo_ok FROM PROMOCIONES"))
        Assert.Equal("estado_promo_ok : VIEJO : NUEVO", Valor(cn, "SELECT CAMPO1 FROM incidencias_secundaria"))

        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        ' With es-ES, the comma is the decimal separator, so "2,5" equals the stored 2.5 and the
        ' field does not really change.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            Call New ConexionNet(cn).Update_BD_Local("PROMOCIONES", "descuento_promo[+]2,5;", "", False, "disco_num = 'DISCO1PROC1'", True, "5", "descuento_promo;;")
        Finally
            ' The culture is restored in Finally so the following tests run with the original
            ' culture.
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
        ' The count stays at the one incidence written by the first update.
        Assert.Equal(1L, Valor(cn, "SELECT COUNT(*) FROM incidencias_secundaria"))
    End Sub

    ' Con migración, la sentencia se añade al fichero de traza junto a CodPromociones.dll (sem_17.sql).
    <Fact>
    Public Sub ConMigracionLaSentenciaQuedaEnElFicheroDeTraza()
        ' The trace file sits next to the assembly that holds ConexionNet. Deleting it first means
        ' ReadAllLines sees only this test's statement.
        Dim traza As String = Path.Combine(Path.GetDirectoryName(GetType(ConexionNet).Assembly.Location), "sem_17.sql")
        File.Delete(traza)
        Try
            Dim cn = Abrir()
            Call New ConexionNet(cn).Insert_BD_Local("PROMOCIONES", "disco_num[+]DISCO2PROC2;", "", True)
            Assert.Equal(1L, Valor(cn, "SELECT COUNT(*) FROM PROMOCIONES WHERE disco_num = 'DISCO2PROC2'"))
            ' The test compares the exact text of the generated statement, which is the only line
            ' in the file.
            Assert.Equal({"INSERT INTO PROMOCIONES (disco_num) values (DISCO2PROC2)"}, File.ReadAllLines(traza))
        Finally
            File.Delete(traza)
        End Try
    End Sub

    ' Una sentencia que la base rechaza se avisa (MsgBox), en Access y en PostgreSQL, en vez de devolver vacío sin más.
    <Fact>
    Public Sub UnaSentenciaQueFallaSeAvisa()
        Dim bd As New ConexionNet(Abrir())
        ' Each call is expected to raise exactly one message box for the missing table.
        Assert.Single(CerrandoAvisos(Sub() bd.ConsultaBD("SELECT * FROM no_existe")))
        Assert.Single(CerrandoAvisos(Sub() bd.ConsultaBD_DataTable("SELECT * FROM no_existe")))
        Assert.Single(CerrandoAvisos(Sub() bd.GrabacionBD("UPDATE no_existe SET n = 1")))
        Dim pg As New OleDbConnection("Provider=PostgreSQL OLE DB Provider;Server=servidor-bd.example;Port=5432;Database=bd_principal;User Id=x;Password=x;")
        pg.Open()
        ' On the PostgreSQL connection the reader comes back as Nothing, and the single notice
        ' names the table.
        Dim avisosPg = CerrandoAvisos(Sub() Assert.Null(New ConexionNet(pg).ConsultaBD_DataTableReader("SELECT * FROM no_existe")))
        Assert.Contains("no_existe", Assert.Single(avisosPg))
    End Sub

End Class
