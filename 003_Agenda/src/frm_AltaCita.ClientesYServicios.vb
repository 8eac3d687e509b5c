' Collects the client and services for a new appointment on this form and builds the appointment
' message text. The search handlers open lookup dialogs, split the returned string on a separator
' to get a code, and then either fill the client name, the phone label and txtnombre.Tag or add a
' service through AddServiceToAppointment. BuildAppointmentText reloads the header and footer
' templates, then joins the client name, date, time and the services listed in gridServiciosCita.
' The fallback text also uses EmployeeName and ContactEmail, which LoadContactData fills from a
' query. Two buttons switch between a touch panel and a list panel, and ArrangeLayout places the
' panels and picks the starting panel from SelectedIndex.
Imports Utilidades
Imports EmbeddedData

Partial Public Class frm_AltaCita
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns one fragment per grid row, in grid order, with an empty string for an empty grid.
    ''' Each fragment is the cell from an embedded column index, wrapped in two table strings. Two
    ''' rows give two wrapped fragments joined back to back.
    ''' </summary>
    Public Overloads Function cargarTextoServicios()
        Dim myRows As DataGridViewRow
        Dim texto As String
        texto = ""
        For Each myRows In gridServiciosCita.Rows
            texto += StringTable.GetString(34349) & myRows.Cells(EmbeddedDataReader.ReadInt32(17836)).Value + StringTable.GetString(34366)
        Next
        Return texto
    End Function

    Private Function BuildAppointmentText() As String
        Dim cadena As String

        ' This reload must come before the length test below, or the test would see templates from
        ' an earlier call.
        LoadTemplates()

        cadena = ""

        ' The template branch runs only when both template lengths exceed limits read from
        ' embedded data. Otherwise the fixed message is used, which also names the employee and
        ' the contact email.
        If TemplateFooter.Length > EmbeddedDataReader.ReadInt32(17756) And TemplateHeader.Length > EmbeddedDataReader.ReadInt32(17760) Then
            cadena = StringTable.GetString(33871) & txtnombre.Text & StringTable.GetString(33910) & dtpFechaCita.Value.ToShortDateString & StringTable.GetString(26945) & cbHoraCita.Text & StringTable.GetString(34003) & cargarTextoServicios() & StringTable.GetString(34088) & StringTable.GetString(34125)
            ' The header and footer files wrap the body exactly as read.
            cadena = TemplateHeader & cadena & TemplateFooter
        Else
            cadena = StringTable.GetString(27132) & EmployeeName & StringTable.GetString(34142) & txtnombre.Text & StringTable.GetString(34205) & dtpFechaCita.Value.ToShortDateString & StringTable.GetString(26945) & cbHoraCita.Text & StringTable.GetString(34003) & cargarTextoServicios() & StringTable.GetString(34288) & StringTable.GetString(34349) & ContactEmail & StringTable.GetString(34366) & StringTable.GetString(34125)
        End If

        Return cadena

    End Function

    Private Sub LoadTemplates()
        Dim sql As String
        Dim datos As DataTableReader

        sql = StringTable.GetString(27499)
        ' Only the first row is read.
        datos = Database.ConsultaBD_DataTableReader(sql)
        ' Templates change only when the query returns a row, both files exist and the column
        ' matches. Otherwise TemplateHeader and TemplateFooter keep their earlier values.
        If datos.Read Then
            Dim carpeta As String = StringTable.GetString(27600)
            If System.IO.File.Exists(Application.StartupPath & StringTable.GetString(27615) & carpeta & StringTable.GetString(27618)) And System.IO.File.Exists(Application.StartupPath & StringTable.GetString(27615) & carpeta & StringTable.GetString(27643)) Then
                ' The templates load only when this column equals an embedded integer, even if
                ' both files exist.
                If datos(StringTable.GetString(27662)) = EmbeddedDataReader.ReadInt32(17840) Then
                    Dim nombreFichero As String = Application.StartupPath & StringTable.GetString(27615) & carpeta & StringTable.GetString(27618)
                    TemplateHeader = System.IO.File.ReadAllText(nombreFichero)
                    nombreFichero = Application.StartupPath & StringTable.GetString(27615) & carpeta & StringTable.GetString(27643)
                    TemplateFooter = System.IO.File.ReadAllText(nombreFichero)
                End If
            End If
        End If
        ' The reader is closed on every path, whether or not any template was read.
        datos.Close()
    End Sub

    Private Sub LoadContactData()
        Dim datos As DataTableReader

        datos = Database.ConsultaBD_DataTableReader(StringTable.GetString(27689))
        ' Only the first row counts, and each NULL column becomes "". If the query returns no row,
        ' every contact field keeps its earlier value.
        If datos.Read Then
            ContactPhone = IIf(IsDBNull(datos(StringTable.GetString(6756))), "", datos(StringTable.GetString(6756)))
            StartTime = IIf(IsDBNull(datos(StringTable.GetString(7715))), "", datos(StringTable.GetString(7715)))
            EndTime = IIf(IsDBNull(datos(StringTable.GetString(6780))), "", datos(StringTable.GetString(6780)))
            ServiceCode = IIf(IsDBNull(datos(StringTable.GetString(6775))), "", datos(StringTable.GetString(6775)))
            ServiceDescription = IIf(IsDBNull(datos(StringTable.GetString(27734))), "", datos(StringTable.GetString(27734)))
            ContactEmail = IIf(IsDBNull(datos(StringTable.GetString(6799))), "", datos(StringTable.GetString(6799)))
            EmployeeName = IIf(IsDBNull(datos(StringTable.GetString(6743))), "", datos(StringTable.GetString(6743)))
        End If
        datos.Close()
    End Sub

    Private Sub Placeholder()
    End Sub

    Private Sub HandleEmptyEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ShowTouchView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTactil.Click

        Me.frTactil.Visible = True
        Me.frLista.Visible = False
        ' The highlight colour marks the active view, and cmd_Salir's colour acts as the neutral
        ' colour. This matches the same branch in ArrangeLayout.
        Me.btnTactil.BackColor = _colorizer.ObtenerColor_Resalto
        Me.btnLista.BackColor = Me.cmd_Salir.BackColor

    End Sub

    Private Sub ShowListView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLista.Click

        Me.frTactil.Visible = False
        Me.frLista.Visible = True
        Me.btnTactil.BackColor = Me.cmd_Salir.BackColor
        Me.btnLista.BackColor = _colorizer.ObtenerColor_Resalto

    End Sub

    Private Sub SearchClient(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscarClientes.Click
        Dim CodCliente As String
        Dim FrmCargarClientes As New Buscar.Clientes

        ' Buscar returns a single string that is either a sentinel value or a code and a name
        ' joined by a separator.
        CodCliente = FrmCargarClientes.Buscar(AgendaConnection)

        ' This sentinel means the user asked to register a new client instead of picking one.
        If CodCliente = StringTable.GetString(34387) Then
            Dim TlfCliente As Long = NuevoCliente()

            ' A cancelled registration (0) keeps the client already chosen, with its Tag.
            If TlfCliente > 0 Then
                Me.txtnombre.Text = AppointmentQueries.cargar_nombre_cliente(Database, TlfCliente)
                Me.lblTlfCliente.Text = StringTable.GetString(34398) & AppointmentQueries.cargar_telefono_cliente(Database, CInt(TlfCliente))
                Me.cmdEditarTlf.Visible = True
                Me.txtnombre.Tag = TlfCliente
            End If
        ElseIf CodCliente <> StringTable.GetString(32471) Then
            ' Only the code part is used, and the shown name is reloaded from the database. Tag
            ' gets this String here but a Long after a new registration.
            Dim codigo As String = Split(CodCliente, StringTable.GetString(20035))(0)
            Dim nombre As String = Split(CodCliente, StringTable.GetString(20035))(1)

            Me.txtnombre.Text = AppointmentQueries.cargar_nombre_cliente(Database, CLng(codigo))
            Me.lblTlfCliente.Text = StringTable.GetString(34398) & AppointmentQueries.cargar_telefono_cliente(Database, CInt(codigo))
            Me.cmdEditarTlf.Visible = True
            Me.txtnombre.Tag = codigo
        End If
    End Sub

    Public Function NuevoCliente() As Long
        Dim codigo As Long
        Dim ResultadoVentana As DialogResult
        Dim punto As Point
        Dim tamanio As Size

        codigo = 0
        ' The dialog opens 90 pixels below frHijo's top. Its width is frHijo's width minus
        ' frDatosCita's, so 1000 and 300 give 700.
        punto = New Point(Me.frHijo.Left, Me.frHijo.Top + 90)
        tamanio = New Size(Me.frHijo.Width - Me.frDatosCita.Width, Me.frHijo.Height)

        Dim AltaCliente As Clientes.frmAltaClientesCaja
        AltaCliente = New Clientes.frmAltaClientesCaja(AgendaConnection, DiskName, ProcName, Resizer, tamanio, TranslationLanguage, 0, StringTable.GetString(34427), punto)
        ResultadoVentana = AltaCliente.ShowDialog()

        ' Any result other than OK returns 0, which SearchClient treats as no new client.
        If ResultadoVentana = DialogResult.OK Then
            codigo = AltaCliente.Valor
        End If

        Return codigo

    End Function

    Private Sub SearchService(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscarServicios.Click
        Dim FrmCargarServicios As Buscar.Servicios
        Dim codigoServicio As String

        FrmCargarServicios = New Buscar.Servicios
        codigoServicio = FrmCargarServicios.Buscar(AgendaConnection)

        If codigoServicio <> StringTable.GetString(32471) Then
            Dim codigo As String = Split(codigoServicio, StringTable.GetString(20035))(0)
            Dim servicio As String = Split(codigoServicio, StringTable.GetString(20035))(1)

            Dim dataR As DataTableReader
            ' CLng then CStr turns the code into a plain number, so "007" is queried as "7". A
            ' non-numeric code throws here.
            dataR = Database.ConsultaBD_DataTableReader(StringTable.GetString(34444) & CStr(CLng(codigo)))
            ' If no row is found, nothing is added.
            If dataR.Read Then
                AddServiceToAppointment(codigo, dataR(StringTable.GetString(6743)), dataR(StringTable.GetString(28009)))
            End If
            dataR.Close()
        End If

    End Sub

    Private Sub ArrangeLayout()
        ' frLista sits just below the service search button, and frTactil takes the same top but
        ' is pinned to the left edge.
        Me.frLista.Top = Me.cmdBuscarServicios.Top + Me.cmdBuscarServicios.Height
        Me.frLista.Left = Me.btnTactil.Left

        Me.frTactil.Location = Me.frLista.Location
        Me.frTactil.Left = 0

        Me.fm_boton.Top = 0
        ' This puts fm_boton in the top-right corner of fr_botones.
        Me.fm_boton.Left = Me.fr_botones.Width - Me.fm_boton.Width

        Me.frEmpleados.Location = Me.frHijo.Location

        ' A SelectedIndex of 1 starts in the touch view, and any other value starts in the list
        ' view.
        If Me.SelectedIndex = 1 Then
            Me.frTactil.Visible = True
            Me.frLista.Visible = False
            Me.btnTactil.BackColor = _colorizer.ObtenerColor_Resalto
            Me.btnLista.BackColor = Me.cmd_Salir.BackColor
        Else
            Me.frTactil.Visible = False
            Me.frLista.Visible = True
            Me.btnTactil.BackColor = Me.cmd_Salir.BackColor
            Me.btnLista.BackColor = _colorizer.ObtenerColor_Resalto
        End If

    End Sub

End Class
