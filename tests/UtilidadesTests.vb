Imports System.Data.OleDb
Imports System.IO
Imports Xunit

Public Class UtilidadesTests

    Private Const DISCO As String = "1234"
    Private Const PROC As String = "ABCD"

    Private Shared Function Conectar(Optional ByVal sql As String = "") As OleDbConnection
        Dim cn As New OleDbConnection(CadenaJet(CrearBaseDatos("Datos.mdb", {"002_Utilidades/src/Utilidades.sql"}, sql)))
        cn.Open()
        Return cn
    End Function

    Private Shared Function Abrir(Optional ByVal sql As String = "") As Utilidades.ConexionBD
        Return New Utilidades.ConexionBD(Conectar(sql))
    End Function

    ' Un registro escrito, cambiado, leído y borrado desde listas "campo=valor,"
    <Fact>
    Public Sub EscribeLeeYBorraFilasDesdeListasCampoValor()
        Dim bd = Abrir("CREATE TABLE clientes (codigo INT, nombre TEXT, saldo DOUBLE, activo BOOLEAN);")
        bd.Insert_BD_Local("clientes", "codigo=7,nombre=Ana,saldo=2.5,activo=True,", "", False)
        bd.Update_BD_Local("clientes", "nombre=Ana Mª,", "", False, "codigo=7")
        Dim dr = bd.ConsultaBD_DataTableReader("SELECT nombre, saldo, activo FROM clientes WHERE codigo=7")
        Assert.True(dr.Read)
        Assert.Equal("Ana Mª", dr("nombre"))
        Assert.Equal(2.5, dr("saldo"))
        Assert.True(dr("activo"))
        bd.Delete_BD_Local("clientes", "", False, "codigo=7")
        Assert.False(bd.ConsultaBD_DataTableReader("SELECT * FROM clientes").Read)
    End Sub

    ' Reglas de Insert/Update: cada tipo de columna que distingue el código, el decimal con el separador de la cultura
    <Fact>
    Public Sub InsertaYActualizaCadaTipoDeColumna()
        Dim bd = Abrir("CREATE TABLE t (c16 SMALLINT, c32 INT, c64 INTEGER, b TINYINT, d DECIMAL, f DOUBLE, fecha DATETIME, si BOOLEAN, txt TEXT);")
        Dim separador As String = Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator
        bd.Insert_BD_Local("t", "c16=1,c32=2,c64=3,b=4,d=5" & separador & "25,f=0.5,fecha=2026-12-14 10:30:00,si=False,txt=O'Brien,", "", False)
        Dim dr = bd.ConsultaBD_DataTableReader("SELECT * FROM t")
        Assert.True(dr.Read)
        Assert.Equal({1L, 2L, 3L, 4L}, {CLng(dr("c16")), CLng(dr("c32")), CLng(dr("c64")), CLng(dr("b"))})
        Assert.Equal(5.25D, CDec(dr("d")))
        Assert.Equal(0.5, CDbl(dr("f")))
        Assert.Equal(New Date(2026, 12, 14, 10, 30, 0), CDate(dr("fecha")))
        Assert.False(dr("si"))
        Assert.Equal("O'Brien", dr("txt"))

        bd.Update_BD_Local("t", "c32=20,f=1.5,si=True,txt=Ana,", "", False, "c16=1")
        dr = bd.ConsultaBD_DataTableReader("SELECT c32, f, si, txt FROM t WHERE c16=1")
        Assert.True(dr.Read)
        Assert.Equal(20L, CLng(dr("c32")))
        Assert.Equal(1.5, CDbl(dr("f")))
        Assert.True(dr("si"))
        Assert.Equal("Ana", dr("txt"))
    End Sub

    ' Listas "campo=valor,": un número vacío se escribe como 0 y una coma en el último valor no pierde la fila
    <Fact>
    Public Sub EscribeNumeroVacioYComaEnElUltimoValor()
        Dim bd = Abrir("CREATE TABLE empleados (codigo INT, nombre TEXT, saldo DOUBLE);")
        bd.Insert_BD_Local("empleados", "codigo=7,nombre=Ana,saldo=,", "", False)
        bd.Insert_BD_Local("empleados", "codigo=8,nombre=Pérez, Ana,", "", False)
        Dim dr = bd.ConsultaBD_DataTableReader("SELECT saldo FROM empleados WHERE codigo=7")
        Assert.True(dr.Read)
        Assert.Equal(0.0, CDbl(dr("saldo")))
        Assert.True(bd.ConsultaBD_DataTableReader("SELECT * FROM empleados WHERE codigo=8").Read)

        bd.Update_BD_Local("empleados", "saldo=3,", "", False, "codigo=8")
        bd.Update_BD_Local("empleados", "saldo=,", "", False, "codigo=8")
        dr = bd.ConsultaBD_DataTableReader("SELECT saldo FROM empleados WHERE codigo=8")
        Assert.True(dr.Read)
        Assert.Equal(0.0, CDbl(dr("saldo")))
    End Sub

    ' Listas "campo=valor," con la coma decimal de la cultura, comas o un "=" en un texto, espacio tras la
    ' coma y una condición de actualización con join
    <Fact>
    Public Sub EscribeValoresConComasYActualizaConJoin()
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            Dim bd = Abrir("CREATE TABLE empleados (codigo INT, nombre TEXT, d DECIMAL, f DOUBLE, obs TEXT);" &
                           "CREATE TABLE altas (codigo INT);INSERT INTO altas VALUES (7);")
            Assert.Equal(0, CerrandoAvisos(Sub() bd.Insert_BD_Local("empleados", "codigo=7, nombre=Pérez, Ana,d=1,5,f=2,25,obs=pago=contado,", "", False)).Count)
            Dim dr = bd.ConsultaBD_DataTableReader("SELECT * FROM empleados WHERE codigo=7")
            Assert.True(dr.Read)
            Assert.Equal("Pérez, Ana", dr("nombre"))
            Assert.Equal(1.5D, CDec(dr("d")))
            Assert.Equal(2.25, CDbl(dr("f")))
            Assert.Equal("pago=contado", dr("obs"))

            Assert.Equal(0, CerrandoAvisos(Sub() bd.Update_BD_Local("empleados", "d=2,75,f=0,5,", "", False, "codigo IN (SELECT e.codigo FROM empleados e inner join altas a ON a.codigo = e.codigo)")).Count)
            dr = bd.ConsultaBD_DataTableReader("SELECT d, f FROM empleados WHERE codigo=7")
            Assert.True(dr.Read)
            Assert.Equal(2.75D, CDec(dr("d")))
            Assert.Equal(0.5, CDbl(dr("f")))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    ' Una escritura que la base rechaza se avisa y no queda en la traza de migración
    <Fact>
    Public Sub EscrituraRechazadaSeAvisaYNoSeTraza()
        Dim bd = Abrir("CREATE TABLE empleados (codigo INT PRIMARY KEY, nombre TEXT);")
        Dim traza As String = Path.Combine(Path.GetDirectoryName(GetType(Utilidades.ConexionBD).Assembly.Location), "CTRL-TIENDA.txt")
        If File.Exists(traza) Then File.Delete(traza)
        bd.Insert_BD_Local("empleados", "codigo=7,nombre=Ana,", "", True)
        Assert.Equal(1, CerrandoAvisos(Sub() bd.Insert_BD_Local("empleados", "codigo=7,nombre=Eva,", "", True)).Count)
        Assert.Contains("Ana", File.ReadAllText(traza))
        Assert.DoesNotContain("Eva", File.ReadAllText(traza))
    End Sub

    ' La incidencia de un borrado se guarda aunque la base no tenga la tabla de códigos de incidencia
    <Fact>
    Public Sub IncidenciaSinTablaDeCodigosSeGuarda()
        Dim bd = Abrir("DROP TABLE codigos_incidencias;")
        bd.GuardarIncidenciaModificacionEliminacion("empleados", "codigo=3", "LUIS", "", "5", 9)
        Dim dr = bd.ConsultaBD_DataTableReader("SELECT CAMPO1, DATO_ANT1 FROM incidencias")
        Assert.True(dr.Read)
        Assert.Equal({"0", "LUIS"}, {dr("CAMPO1"), dr("DATO_ANT1")})
    End Sub

    ' La traza de migración y la incidencia de un cambio con sus valores anterior y nuevo
    <Fact>
    Public Sub MigracionDejaTrazaEIncidenciaGuardaElCambio()
        Dim bd = Abrir("CREATE TABLE empleados (codigo INT, nombre TEXT, telefono TEXT);" &
                       "INSERT INTO empleados VALUES (3, 'LUIS', '600');")
        Dim traza As String = Path.Combine(Path.GetDirectoryName(GetType(Utilidades.ConexionBD).Assembly.Location), "CTRL-TIENDA.txt")
        If File.Exists(traza) Then File.Delete(traza)

        bd.Update_BD_Local("empleados", "nombre=PEPE,telefono=600,", "", True, "codigo=3", True, "5", "nombre,telefono,", "cambio de nombre", 9)

        Assert.Contains("PEPE", File.ReadAllText(traza))
        Dim dr = bd.ConsultaBD_DataTableReader("SELECT * FROM incidencias")
        Assert.True(dr.Read)
        Assert.Equal({"nombre", "LUIS", "PEPE"}, {dr("CAMPO1"), dr("DATO_ANT1"), dr("DATO_NUE1")})
        Assert.Equal("", dr("DATO_NUE2"))
        Assert.Equal("cambio de nombre", dr("TEXTOLIBREINCIDENCIA"))
        Assert.Equal(9L, CLng(dr("CODEMPLEADO_AUTOR")))
    End Sub

    ' Consultas, grabación y nombre de la base de datos
    <Fact>
    Public Sub ConsultaYGrabaSobreLaBaseAbierta()
        Dim bd = Abrir("CREATE TABLE series (n INT);")
        Assert.Equal(2, bd.GrabacionBD("INSERT INTO series (n) SELECT 1 UNION SELECT 2"))
        Dim lector = bd.ConsultaBD("SELECT SUM(n) AS total FROM series")
        Assert.True(lector.Read)
        Assert.Equal(3L, CLng(lector("total")))
        lector.Close()
        Assert.Equal(2, bd.ConsultaBD_DataTable("SELECT * FROM series").Rows.Count)
        Assert.Equal("DATOS", bd.obtenerNombreBD())
        ' Una consulta que la base rechaza devuelve vacío; una grabación rechazada se avisa y devuelve -1
        Assert.Null(bd.ConsultaBD("SELECT * FROM no_existe"))
        Dim filas As Integer
        Assert.Equal(1, CerrandoAvisos(Sub() filas = bd.GrabacionBD("UPDATE no_existe SET n=1")).Count)
        Assert.Equal(-1, filas)
    End Sub

    ' Con PostgreSQL, la contraseña CLAVE_01 abre bd_principal y las reescrituras CInt / string.concat llegan al servidor
    <Fact>
    Public Sub Clave01AbrePostgreSQLYReescribeLasConsultas()
        ResponderDialogo("CLAVE_01")
        Dim bd = Utilidades.ConexionBD.AbrirConexion()
        Assert.NotNull(bd)
        Assert.Equal("BD_PRINCIPAL", bd.obtenerNombreBD())
        bd.GrabacionBD("DROP TABLE IF EXISTS prueba_reescritura")
        bd.GrabacionBD("CREATE TABLE prueba_reescritura (codigo TEXT, nombre TEXT)")
        bd.Insert_BD_Local("prueba_reescritura", "codigo=42,nombre=Ana,", "", False)
        bd.Update_BD_Local("prueba_reescritura", "nombre=Eva,", "", False, "codigo='42'")
        bd.Update_BD_Local("prueba_reescritura", "codigo=42, nombre=Eva,", "", False, "codigo='42'")
        Dim dr = bd.ConsultaBD_DataTableReader("Select CInt(codigo) + 1 AS siguiente, string.concat(nombre) AS etiqueta From prueba_reescritura")
        Assert.True(dr.Read)
        Assert.Equal(43, CInt(dr("siguiente")))
        Assert.Equal("Eva", dr("etiqueta"))
    End Sub

    ' Cualquier otra contraseña es la ruta de un fichero Jet; AbrirConexionXTipoPrograma busca el fichero junto al programa
    <Fact>
    Public Sub OtraClaveAbreElFicheroJetYUnoQueNoExisteNoAbre()
        Dim fichero As String = CrearBaseDatos("Tienda.mdb", {"002_Utilidades/src/Utilidades.sql"})
        ResponderDialogo(fichero)
        Dim bd = Utilidades.ConexionBD.AbrirConexion()
        Assert.Equal("TIENDA", bd.obtenerNombreBD())
        Assert.Null(Utilidades.ConexionBD.AbrirConexionXTipoPrograma("no_existe.mdb"))
    End Sub

    ' El esquema de colores se carga, se colorea el formulario y el siguiente esquema se guarda y se vuelve a leer
    <Fact>
    Public Sub ColoreaYAvanzaElEsquemaDeColores()
        Dim cn = Conectar("INSERT INTO Parametros (IndiceCol, TermID, ProC) VALUES (50, '" & DISCO & PROC & "', 'ColoreaR');")
        Dim colores As New Utilidades.Colorear(cn, DISCO, PROC, "Pruebas.frmPrueba")
        Assert.Equal(Color.FromArgb(240, 240, 240), colores.ObtenerColorPadre)

        Using f As New Form, panel As New Panel, caja As New TextBox, boton As New Button
            panel.Controls.Add(caja)
            f.Controls.AddRange({panel, boton})
            colores.ColorearFormulario(f)
            Assert.Equal(Color.FromArgb(240, 240, 240), f.BackColor)
            Assert.Equal(Color.FromArgb(225, 230, 240), panel.BackColor)
            Assert.Equal(Color.FromArgb(255, 255, 255), caja.BackColor)
            Assert.Equal(Color.FromArgb(70, 110, 170), boton.BackColor)
        End Using

        colores.AumentarIndicecol()
        Assert.Equal(60, colores.ObtenerIndicecol())
        Assert.Equal(Color.FromArgb(245, 240, 230), New Utilidades.Colorear(cn, DISCO, PROC, "Pruebas.frmPrueba").ObtenerColorPadre)
        ' Al llegar al límite de FasesClien vuelve al primer esquema
        colores.AumentarIndicecol()
        Assert.Equal(50, colores.ObtenerIndicecol())
    End Sub

    ' El tamaño que guarda CambiarTamaño es el que se vuelve a leer, y los controles se escalan
    <Fact>
    Public Sub GuardaYLeeElTamañoDelFormulario()
        Dim tamaño As New Utilidades.Redimensionar(Conectar(), DISCO, PROC)
        Using f As New Form With {.Width = 400, .Height = 300}, boton As New Button With {.Left = 100, .Width = 80}
            f.Controls.Add(boton)
            tamaño.CambiarTamaño(f, 400, 300, 800, 600, True)
            Assert.Equal(200, boton.Left)
            Assert.Equal(160, boton.Width)
            tamaño.CambiarTamaño(f, 800, 600, 400, 300, True)
            Dim ancho, alto As Integer
            tamaño.ObtenerDimensiones(ancho, alto)
            Assert.Equal({f.Width, f.Height}, {ancho, alto})
        End Using
    End Sub

    ' Un texto con traducción se traduce y uno sin ella se queda igual
    <Fact>
    Public Sub TraduceLosTextosDelFormulario()
        Dim cn = Conectar("INSERT INTO traduccion VALUES ('Salir', 'Exit');")
        Using f As New Form, salir As New Button With {.Text = "Salir"}, nombre As New Label With {.Text = "Nombre"}
            f.Controls.AddRange({salir, nombre})
            Call New Utilidades.Idiomas().TraducirFormulario(cn, f)
            Assert.Equal("Exit", salir.Text)
            Assert.Equal("Nombre", nombre.Text)
        End Using
    End Sub

    ' Filtros de teclas (dígitos, separador decimal una vez, número de decimales)
    <Fact>
    Public Sub FiltraLasTeclasNumericas()
        Dim c As New Utilidades.Comprobaciones
        Dim sep As Char = Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Assert.Equal("7"c, c.textoSoloNumeros("7"c))
        Assert.Equal(Chr(0), c.textoSoloNumeros("a"c))
        Using caja As New TextBox
            Assert.Equal(sep, c.ComprobarSoloNumerosDecimales("."c, caja))
            Assert.Equal("0", caja.Text)
            caja.Text = "12" & sep & "5" : caja.SelectionStart = caja.Text.Length
            Assert.Equal(Chr(0), c.ComprobarSoloNumerosDecimales(","c, caja))
            Assert.Equal("3"c, c.textoNumericoDosDecimales("3"c, caja))
            caja.Text = "12" & sep & "50" : caja.SelectionStart = caja.Text.Length
            Assert.Equal(Chr(0), c.textoNumericoDosDecimales("3"c, caja))
        End Using
    End Sub

    ' Identidad de la máquina por WMI (sustituto) y, sin System.Management, el procesador de reserva
    <Fact>
    Public Sub ObtieneLaIdentidadDeLaMaquina()
        Dim v As New Utilidades.VariablesIniciales
        Dim serie As String = v.Codis()
        Assert.NotEqual("", serie)
        Dim azure As String = ""
        Dim procesador As String = v.localizarProcesador(azure)
        Assert.Equal(8, procesador.Length)
    End Sub

    ' La ventana "Acerca de" se abre y se cierra
    <Fact>
    Public Sub AbreLaVentanaAcercaDe()
        Using f As New Utilidades.frmEscala
            f.Show()
            Assert.True(f.Visible)
        End Using
    End Sub

End Class
