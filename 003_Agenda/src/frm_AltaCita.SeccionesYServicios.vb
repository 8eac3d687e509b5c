' Fills the appointment form's touch panels with section and service buttons and adds the chosen
' services to the appointment grid. LoadSections builds the section buttons, and clicking one
' stores a section code in lblNomSeccion.Tag and calls LoadServices. LoadServices filters the
' services table by that tag and fills both gridServicios and the services panel. A service
' button, or a row click in gridServicios, reaches AddServiceToAppointment, which appends to
' gridServiciosCita and totals txtDuracion. While txtnombre.Tag holds "TODAS", each of these paths
' calls SearchClient instead of adding; LoadAppointmentHours separately fills the hour combo from
' the custom schedule table.
Imports Utilidades.ConexionBD.ModoConex
Imports Utilidades.Cadenas
Imports Utilidades.Extension
Imports Utilidades.EnvioCorreos
Imports Utilidades.Dates
Imports Agenda.Tablas
Imports Utilidades.MensajesSMS
Imports Agenda.Mensajes

Partial Public Class frm_AltaCita
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtnombre As TextBox
    Friend WithEvents lblTitulo As Label
    Friend WithEvents fm_boton As Panel
    Friend WithEvents cmd_Salir As Button
    Friend WithEvents frDatosCita As Panel
    Friend WithEvents panelServicios As PanelTactil.PanelTactil
    Friend WithEvents gridServicios As DataGridView
    Friend WithEvents panelSecciones As PanelTactil.PanelTactil
    Friend WithEvents cmdBuscarClientes As Button
    Friend WithEvents lblNomSeccion As Label
    Friend WithEvents cbHoraCita As ComboBox
    Friend WithEvents txtDuracion As TextBox
    Friend WithEvents gridServiciosCita As DataGridView
    ''' <summary>
    ''' objpanel_Secc and objpanel_Serv are reused as the loop variable for every new button, so
    ''' after a load they refer to the last button built; each button gets its click handler when it
    ''' is created.
    ''' </summary>
    Friend WithEvents objpanel_Secc As PanelTactil.ObjetoPanel
    Friend WithEvents objpanel_Serv As PanelTactil.ObjetoPanel

    Private Sub LoadSections()
        ' Starts at 3 and grows by 2 per button, so the first section row sees 5.
        Dim contador As Integer = 3
        Dim lista As New List(Of Object)

        Dim consulta As String = SecFilSel.SQLNombreSecciones

        Dim dtr As DataTableReader = Database.ConsultaBD_DataTableReader(consulta)
        objpanel_Secc = New PanelTactil.ObjetoPanel
        Dim colorsecc As Integer = contador Mod 13

        objpanel_Secc.VisibleLabel = True
        objpanel_Secc.ColorBoton = Color.White
        objpanel_Secc.AlineacionTextoLabel = ContentAlignment.MiddleCenter
        objpanel_Secc.ColorLetraLabel = lblTitulo.ForeColor
        objpanel_Secc.ModoTamañoImagenPictureBox = PictureBoxSizeMode.Zoom
        objpanel_Secc.FuenteTextoBoton = New Font(FUENTEPORDEFECTO, 20, FontStyle.Regular)
        objpanel_Secc.TextoBoton = "TODOS LOS SERVICIOS"
        objpanel_Secc.Anchor = AnchorStyles.Top
        objpanel_Secc.ColorMarcoBoton = cmd_Salir.FlatAppearance.BorderColor


        objpanel_Secc.Valor = Nothing
        AddHandler objpanel_Secc.ClickBoton, AddressOf OnSectionClick
        lista.Add(objpanel_Secc)
        contador += 2

        While dtr.Read
            objpanel_Secc = New PanelTactil.ObjetoPanel

            objpanel_Secc.VisibleLabel = True
            If dtr(ColorBoton).ToString.Length > 0 Then
                ' The stored value is read as an ARGB integer with alpha forced to 255, so a color
                ' saved without alpha still draws opaque.
                objpanel_Secc.ColorBoton = Color.FromArgb(255, Color.FromArgb(dtr(ColorBoton)))
            Else
                ' Used only when the row has no stored color. ResolveColor knows codes 0 to 3 only.
                colorsecc = contador Mod 13
                ' With contador at 5, 7, 9, 11, 13, 15 the code is 1, 3, 1, 3, 0, 2, so uncoloured
                ' sections show Khaki, Beige, Khaki, Beige, Aquamarine, Coral.
                objpanel_Secc.ColorBoton = ResolveColor(colorsecc Mod 4)
            End If


            objpanel_Secc.AlineacionTextoLabel = ContentAlignment.MiddleCenter
            objpanel_Secc.ColorLetraLabel = lblTitulo.ForeColor
            objpanel_Secc.ModoTamañoImagenPictureBox = PictureBoxSizeMode.Zoom
            objpanel_Secc.FuenteTextoBoton = New Font(FUENTEPORDEFECTO, 20, FontStyle.Regular)
            objpanel_Secc.TextoBoton = dtr(NombreColumnaBD_Servicio.DESCRIPCION)

            objpanel_Secc.Anchor = AnchorStyles.Top
            objpanel_Secc.ColorMarcoBoton = cmd_Salir.FlatAppearance.BorderColor

            ' OnSectionClick later reads Id, Name and Color back from this item; the final
            ' argument is 0 for sections, whereas services pass their IVA here.
            Dim seccion As New ItemData(dtr(NombreColumnaBD_Servicio.CODIGO).ToString, dtr(NombreColumnaBD_Servicio.DESCRIPCION).ToString, dtr(COD_SECCION).ToString, dtr(NombreColumnaBD_Servicio.PRECIO).ToString, dtr(NombreColumnaBD_Servicio.DURACION).ToString, 0)
            objpanel_Secc.Valor = seccion

            AddHandler objpanel_Secc.ClickBoton, AddressOf OnSectionClick
            lista.Add(objpanel_Secc)
            contador += 2
        End While

        dtr.Close()
        panelSecciones.MostrarLista(lista)


    End Sub
    ''' <summary>
    ''' lblNomSeccion.Tag must hold "TODAS" or a numeric section code, since any other text makes
    ''' CLng throw; OnSectionClick sets it before calling. The same query runs twice, once through
    ''' an OleDb adapter to bind gridServicios and once through a reader to build buttons, so grid
    ''' and panel list the same rows in ORDEN_SERVICIOS order.
    ''' </summary>
    Private Sub LoadServices(colorDefecto As Color)
        Dim contador As Integer = 1
        Dim lista As New List(Of Object)
        Dim consulta As String = "Select * From " & MIBASE & "." & NOMBRE_TABLA_Servicio
        If lblNomSeccion.Tag <> "TODAS" Then
            ' The code is concatenated straight into the SQL text, so tag "4" filters the section
            ' column to 4.
            consulta &= " where " & Cod_Seccion & "=" & CLng(lblNomSeccion.Tag)
        End If
        consulta &= ORDEN_SERVICIOS

        Dim da As OleDb.OleDbDataAdapter
        Dim ds As New DataSet

        da = New OleDb.OleDbDataAdapter(consulta, AgendaConnection)
        ds.Reset()
        da.Fill(ds, NOMBRE_TABLA_SERVICIO)
        gridServicios.DataSource = ds.Tables(NOMBRE_TABLA_SERVICIO)

        consulta = "Select * From " & MIBASE & "." & NOMBRE_TABLA_SERVICIO

        If lblNomSeccion.Tag <> "TODAS" Then
            consulta &= " where " & Cod_Seccion & "=" & CLng(lblNomSeccion.Tag)
        End If
        consulta &= ORDEN_SERVICIOS

        Dim dtr As DataTableReader = Database.ConsultaBD_DataTableReader(consulta)
        Dim colorsecc As Integer = 1

        While dtr.Read
            objpanel_Serv = New PanelTactil.ObjetoPanel

            objpanel_Serv.VisibleLabel = True
            If dtr(ColorBoton).ToString.Length > 0 Then
                objpanel_Serv.ColorBoton = Color.FromArgb(255, Color.FromArgb(dtr(ColorBoton)))
            Else
                colorsecc = contador Mod 13
                ' Services with no color of their own take colorDefecto, which OnSectionClick sets
                ' to the section's color or White.
                objpanel_Serv.ColorBoton = colorDefecto
            End If


            objpanel_Serv.AlineacionTextoLabel = ContentAlignment.MiddleCenter
            objpanel_Serv.ColorLetraLabel = lblTitulo.ForeColor
            objpanel_Serv.ModoTamañoImagenPictureBox = PictureBoxSizeMode.Zoom
            objpanel_Serv.FuenteTextoBoton = New Font(FUENTEPORDEFECTO, 20, FontStyle.Regular)
            objpanel_Serv.TextoBoton = dtr(NombreColumnaBD_Servicio.DESCRIPCION)

            objpanel_Serv.Anchor = AnchorStyles.Top
            objpanel_Serv.ColorMarcoBoton = cmd_Salir.FlatAppearance.BorderColor
            Dim serv As New ItemData(dtr(NombreColumnaBD_Servicio.CODIGO).ToString, dtr(NombreColumnaBD_Servicio.DESCRIPCION).ToString, dtr(COD_SECCION).ToString, dtr(NombreColumnaBD_Servicio.PRECIO).ToString, dtr(NombreColumnaBD_Servicio.DURACION).ToString, CInt(dtr(NombreColumnaBD_Servicio.IVA)))

            objpanel_Serv.Valor = serv
            AddHandler objpanel_Serv.ClickBoton, AddressOf OnServiceClick
            lista.Add(objpanel_Serv)
            contador += 2
        End While

        dtr.Close()
        panelServicios.MostrarLista(lista)

    End Sub
    ''' <summary>
    ''' Maps 0 to 3 to four fixed colors and anything else to Color.Empty; LoadSections always
    ''' passes a value Mod 4, so it never gets Empty.
    ''' </summary>
    Private Function ResolveColor(cod As Object) As Color


        Select Case cod
            Case 0
                Return Color.Aquamarine
            Case 1
                Return Color.Khaki
            Case 2
                Return Color.Coral
            Case 3
                Return Color.Beige

            Case Else
                Return Color.Empty
        End Select
    End Function

    ''' <summary>
    ''' Turns the clicked section into a tag, a heading and a background color, then reloads the
    ''' services for it.
    ''' </summary>
    Private Sub OnSectionClick(sender As Object, p_objetoPanel As PanelTactil.ObjetoPanel)

        Dim objPanel As New PanelTactil.ObjetoPanel
        objPanel = p_objetoPanel
        Dim codSec As String
        Dim colorFondoServicios As Color

        colorFondoServicios = Color.White
        If objPanel.Valor Is Nothing Then
            codSec = "TODAS"
            lblNomSeccion.Text = "TODAS LAS SECCIONES"

        Else
            Dim seccion As ItemData
            seccion = objPanel.Valor
            codSec = seccion.Id
            lblNomSeccion.Text = "SECCIÓN " & seccion.Name & ":"

            ' seccion.Color is text holding an ARGB integer; when it is empty the services keep
            ' the White default.
            If seccion.Color.Length > 0 Then
                colorFondoServicios = Color.FromArgb(255, Color.FromArgb(CInt(seccion.Color)))
            End If
        End If

        ' The tag must be set before LoadServices, which builds its filter from it.
        lblNomSeccion.Tag = codSec
        LoadServices(colorFondoServicios)
        ' The services are reloaded before the client search runs, so the panel already matches
        ' the chosen section.
        If txtnombre.Tag = "TODAS" Then
            SearchClient(sender, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' While txtnombre.Tag is "TODAS" a service click only calls SearchClient; otherwise the item's
    ''' Position is passed as the duration to AddServiceToAppointment.
    ''' </summary>
    Private Sub OnServiceClick(sender As Object, p_objetoPanel As PanelTactil.ObjetoPanel)
        If txtnombre.Tag = "TODAS" Then
            SearchClient(sender, Nothing)
        Else
            Dim objPanel As New PanelTactil.ObjetoPanel
            objPanel = p_objetoPanel
            If objPanel.Valor Is Nothing Then
            Else
                Dim codServ As String
                Dim servicio As ItemData = objPanel.Valor
                codServ = servicio.Id
                AddServiceToAppointment(CLng(servicio.Id), servicio.Name, servicio.Position)
            End If
        End If

    End Sub
    Private Sub OnServiceGridCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridServicios.CellClick
        ' Header clicks report row -1 and add nothing.
        If e.RowIndex < 0 Then Exit Sub
        ' Code, name and duration are read from CurrentRow rather than from e.RowIndex, and
        ' converted with CLng, CStr and CInt.
        AddServiceToAppointment(CLng(gridServicios.CurrentRow.Cells(NombreColumnaBD_Servicio.CODIGO).Value), CStr(gridServicios.CurrentRow.Cells(NOMBRESERVICIO).Value), CInt(gridServicios.CurrentRow.Cells(DURACIONSERVICIO).Value))
    End Sub
    Private Sub OnServicesGridCellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridServicios.CellContentClick

    End Sub
    ''' <summary>
    ''' Only the first row of the custom schedule table is used; it supplies the start, the end and
    ''' the step in minutes.
    ''' </summary>
    Private Sub LoadAppointmentHours()
        cbHoraCita.Items.Clear()

        Dim consulta As String = "Select * From " & MIBASE & "." & HORARIO_PERSONALIZADO
        Dim dtr As DataTableReader = Database.ConsultaBD_DataTableReader(consulta)
        Dim horacom As Date
        Dim horafin As Date
        Dim intervalo As Integer
        If dtr.Read Then
            horacom = dtr(HORA_COMIENZO)
            horafin = dtr(HORA_FIN)
            intervalo = dtr(DURACION_CITA)
        Else
            ' With these defaults the combo lists 9:30, 9:45 and so on up to 21:30, which is 49
            ' entries.
            horacom = "9:30"
            horafin = "21:30"
            intervalo = 15
        End If

        dtr.Close()
        Dim hor As Date
        hor = horacom
        ' The end is inclusive, because the comparison is <=, so a slot exactly at horafin is
        ' offered.
        While (hor <= horafin)
            cbHoraCita.Items.Add(hor.ToShortTimeString)
            hor = hor.AddMinutes(intervalo)
        End While
    End Sub

    ''' <summary>
    ''' duracion is summed into txtDuracion, so callers pass the service duration. For example, 30 and
    ''' then 45 shows 75.
    ''' </summary>
    Private Sub AddServiceToAppointment(codigo As Long, nombre As String, duracion As Integer)

        ' This repeats the callers' client check, so grid clicks, which have no check of their
        ' own, are also redirected to SearchClient.
        If txtnombre.Tag = "TODAS" Then
            SearchClient(cmdBuscarClientes, Nothing)
        Else
            With gridServiciosCita.Rows
                .Add(New Object() {codigo, nombre, duracion})
                ' The new row is selected so it is the highlighted one in the appointment grid.
                gridServiciosCita.Rows(gridServiciosCita.Rows.Count - 1).Selected = True
                ' Val turns an empty box into 0, so the first service sets the total to its own
                ' duration.
                txtDuracion.Text = Val(txtDuracion.Text) + duracion
                frDatosCita.Visible = True
                fm_boton.Visible = True
            End With
        End If
    End Sub

End Class
