Imports System.Data.OleDb
Imports Xunit

''' <summary>
''' Reglas de los componentes compartidos de la suite: PanelTactil, Buscar, Recuperar y ConfRegional.
''' </summary>
Public Class SharedComponentsTests

    Private Shared Function Hijo(Of T As Control)(ByVal padre As Control, ByVal nombre As String) As T
        ' First throws when no control has the name. Find also searches nested containers.
        Return CType(padre.Controls.Find(nombre, True).First(), T)
    End Function

    <Fact>
    Public Sub BuscarDevuelveElClienteElegidoComoLoPartenLasCitas()
        Dim cn As New OleDbConnection(CadenaJet(CrearBaseDatos("Agenda.accdb", {}, "CREATE TABLE Clientes (id INTEGER, Nombre TEXT, Telefono TEXT);" &
            "INSERT INTO Clientes VALUES (1, 'Ana Ruiz', '600111222'), (2, 'María Gil', '600333444'), (3, 'Pedro Sanz', '600555666');")))
        Dim resultado As String = ""
        ' The search runs inside EnDialogos so the timer callback can fill in and accept the modal
        ' dialog while Buscar waits.
        EnDialogos(Sub() resultado = New Buscar.Clientes().Buscar(cn),
                  Sub(dialogo)
                      ' "333" occurs only in María's phone number, 600333444, so the search
                      ' matches on the phone column.
                      Hijo(Of TextBox)(dialogo, "txtBuscar").Text = "333"
                      Hijo(Of Button)(dialogo, "cmdAceptar").PerformClick()
                  End Sub)
        ' The result is the id and the name joined by a hyphen.
        Assert.Equal("2-María Gil", resultado)
    End Sub

    <Fact>
    Public Sub RecuperarListaLosBorradosYReactivaElElegido()
        Dim cn As New OleDbConnection(CadenaJet(CrearBaseDatos("Datos.mdb", {}, "CREATE TABLE empleados (codigo INTEGER, nombre TEXT, activo BOOLEAN);" &
            "INSERT INTO empleados VALUES (1, 'Ana', 1), (2, 'Luis', 0), (3, 'Eva', 0);")))
        Dim listados As New List(Of String)
        Dim resultado As String = ""
        EnDialogos(Sub() resultado = New Recuperar.Empleados().Recuperar(cn),
                  Sub(dialogo)
                      Dim grid = Hijo(Of DataGridView)(dialogo, "grid")
                      ' The names are read before the filter text is typed, so they show
                      ' everything the dialog first lists. Only the two inactive employees appear,
                      ' Eva before Luis even though her code is higher.
                      listados.AddRange(grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("nombre").Value)))
                      ' Lower-case "luis" still selects Luis.
                      Hijo(Of TextBox)(dialogo, "txtBuscar").Text = "luis"
                      Hijo(Of Button)(dialogo, "cmdAceptar").PerformClick()
                  End Sub)
        Assert.Equal({"Eva", "Luis"}, listados)
        ' Split with a limit of 3 gives at most three parts: part 1 is the code and part 2 is the
        ' name.
        Assert.Equal("2", Split(resultado, Utilidades.Utilidades1.CONCATENADOR, 3)(1))
        Assert.Equal("Luis", Split(resultado, Utilidades.Utilidades1.CONCATENADOR, 3)(2))
        Dim bd As New Utilidades.ConexionBD(cn)
        ' Luis has been reactivated, so codes 1 and 2 are now active and Eva stays inactive.
        Assert.Equal({1L, 2L}, bd.ConsultaBD_DataTable("SELECT codigo FROM empleados WHERE activo=Yes ORDER BY codigo").Rows.Cast(Of DataRow).Select(Function(r) CLng(r(0))))
    End Sub

    <Fact>
    Public Sub PanelTactilPaginaLaListaYAvisaDelBotonPulsado()
        ' A 2×2 inner panel shows four items per page, so five items make two pages.
        Dim panel As New PanelTactil.PanelTactil With {.NumFilasPanelInterno = 2, .NumColumnasPanelInterno = 2, .Dock = DockStyle.Fill}
        Dim lista As New List(Of Object)
        Dim pulsado As PanelTactil.ObjetoPanel = Nothing
        For i As Integer = 1 To 5
            Dim objeto As New PanelTactil.ObjetoPanel With {.TextoBoton = "Sección " & i, .Valor = i}
            ' Each handler stores the object that raised ClickBoton, which is how the test checks
            ' the click reports the right item.
            AddHandler objeto.ClickBoton, Sub(sender As Object, o As PanelTactil.ObjetoPanel) pulsado = o
            lista.Add(objeto)
        Next
        Using frm As New Form With {.Size = New Size(600, 400)}
            frm.Controls.Add(panel)
            frm.Show()
            panel.MostrarLista(lista)
            Dim interno = Hijo(Of TableLayoutPanel)(panel, "panelInterno")
            Assert.Equal({1, 2, 3, 4}, interno.Controls.Cast(Of PanelTactil.ObjetoPanel).Select(Function(o) CInt(o.Valor)))
            Hijo(Of Button)(panel, "cmdFlechaDer").PerformClick()
            ' After one arrow click the second page holds only item 5, and the right arrow is
            ' disabled because no page follows.
            Assert.Equal({5}, interno.Controls.Cast(Of PanelTactil.ObjetoPanel).Select(Function(o) CInt(o.Valor)))
            Assert.False(Hijo(Of Button)(panel, "cmdFlechaDer").Enabled)
            ' Clicking the fifth item's own button must report that same object.
            Hijo(Of Button)(CType(lista(4), Control), "cmdBoton").PerformClick()
            Assert.Same(lista(4), pulsado)
        End Using
    End Sub

    <Fact>
    Public Sub ConfRegionalGuardaIdiomaYSimboloDecimal()
        Dim fichero = CrearBaseDatos("Datos.mdb", {}, "CREATE TABLE idiomas (CodIdioma TEXT, Nombre_idioma TEXT, Nombre_idiomaIng TEXT, porDefecto TEXT);" &
            "INSERT INTO idiomas VALUES ('SP', 'Castellano', 'Spanish', 'SI'), ('EN', 'English', 'English', 'NO');" &
            "CREATE TABLE Configuration (CodIdioma TEXT); INSERT INTO Configuration VALUES ('SP');" &
            "CREATE TABLE confidentificacion (simbolodecimal TEXT); INSERT INTO confidentificacion VALUES ('.');")
        Dim cn As New OleDbConnection(CadenaJet(fichero))
        ' The seed has SP as the default language, SP in Configuration and a dot as the decimal
        ' symbol.
        Dim frm = ConfRegional.frm_Principal.Instance(cn, "", "", Nothing, "SP")
        frm.Show()
        Dim idiomas = Hijo(Of ListBox)(frm, "lbIdiomas")
        Assert.Equal("SP", idiomas.SelectedValue)
        idiomas.SelectedIndex = 1
        Hijo(Of ComboBox)(frm, "cbSimboloDecimal").SelectedItem = ","
        Hijo(Of Button)(frm, "cmdGuardar").PerformClick()
        ' Saving disposes the form.
        Assert.True(frm.IsDisposed)

        ' Lo guardado se lee como lo leen los módulos, y el formulario lo muestra al abrirse de nuevo.
        Dim bd As New Utilidades.ConexionBD(cn)
        ' Configuration now holds EN and the decimal symbol is a comma. porDefecto 'SI' has moved
        ' to the English row.
        Assert.Equal("EN", bd.ConsultaBD_DataTable("SELECT * from Configuration").Rows(0)("CodIdioma"))
        Assert.Equal(",", bd.ConsultaBD_DataTable("Select confidentificacion.* from confidentificacion").Rows(0)("simbolodecimal"))
        Assert.Equal("English", bd.ConsultaBD_DataTable("select Nombre_idioma, Nombre_idiomaIng, CodIdioma from idiomas where porDefecto='SI'").Rows(0)("Nombre_idioma"))
        Using otro = ConfRegional.frm_Principal.Instance(cn, "", "", Nothing, "SP")
            ' Because the first form was disposed, Instance returns a new form, and it opens
            ' showing the saved language and symbol.
            Assert.NotSame(frm, otro)
            Assert.Equal("EN", Hijo(Of ListBox)(otro, "lbIdiomas").SelectedValue)
            Assert.Equal(",", Hijo(Of ComboBox)(otro, "cbSimboloDecimal").SelectedItem)
        End Using
    End Sub

End Class
