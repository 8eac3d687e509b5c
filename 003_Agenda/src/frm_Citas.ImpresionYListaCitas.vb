' Prints the daily agenda and runs the appointment-list panel, the calendar picker and navigation
' for the appointments form. The calendar stores the print date in lblFecha.Tag.
' ImprimirAgendaEmpleados writes that date into one AgendaDiaria row per grid column, getting each
' booked cell's service name through GetServiceNames, and then ShowReport shows a wait dialog and
' the report viewer. The list panel is filled by LoadAppointments and a timer slides it into view,
' while client search and new-client registration pass a client code back into LoadAppointments.
Imports System.Data.OleDb
Imports Utilidades
Imports FireSharp.Response
Imports Newtonsoft.Json
Imports Agenda.ClasesPublicasAgenda
Imports Ticket
Imports Avisos.clsProgramarAvisos

Partial Public Class frm_Citas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The end of the selection is kept as a Date in lblFecha.Tag because ImprimirAgendaEmpleados
    ''' writes that Tag, not the label text, into the fecha column; hiding the panel and re-enabling
    ''' fr_botones undoes OpenCalendarPanel.
    ''' </summary>
    Private Sub OnCalendarDateChanged(sender As Object, e As DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        lblFecha.Tag = MonthCalendar1.SelectionEnd
        lblFecha.Text = MonthCalendar1.SelectionEnd.ToLongDateString
        fr_calendar.Visible = False
        fr_botones.Enabled = True
    End Sub

    ''' <summary>
    ''' Stretches the calendar panel over ChildPanel2 and disables fr_botones, so no other action
    ''' can run until a date is picked in OnCalendarDateChanged.
    ''' </summary>
    Private Sub OpenCalendarPanel(sender As Object, e As EventArgs) Handles Button4.Click
        fr_calendar.Size = ChildPanel2.Size
        fr_calendar.Top = 0
        fr_calendar.Left = 0
        fr_calendar.Visible = True
        fr_botones.Enabled = False
    End Sub

    Private Sub OnPrintClick(sender As Object, e As EventArgs) Handles cmdImprimir.Click

        ImprimirAgendaEmpleados()

    End Sub

    ''' <summary>
    ''' Writes one AgendaDiaria row per grid column (time slot) through _reportConnection, which is
    ''' opened here and closed after the loop. The grid needs at least one row, because each list's
    ''' trailing comma is cut off by taking Length - 1 characters.
    ''' </summary>
    Public Sub ImprimirAgendaEmpleados()
        Dim gbd As ConexionBD
        Dim id_citaAgenda As Integer


        id_citaAgenda = 0

        _reportConnection.Open()

        gbd = New ConexionBD(_reportConnection)


        Dim possMesaEmpleado_Agenda As Integer
        possMesaEmpleado_Agenda = gbd.GrabacionBD("select * from Servicios")

        Dim IdClientes As String
        Dim IdClientes_CamposBD As String
        Dim IdClientesValor As String

        Dim nombreClientes As String

        Dim nombreServicio As String
        Dim idServicio As String

        Dim Fila As Integer

        Dim filas As Integer
        Dim columnas As Integer
        filas = gridAgenda.Rows.Count


        ' Each column header is parsed with CDate, so every header must hold a time text; its time
        ' becomes hora, and that time plus DurationMinutes becomes minutos.
        For Each columna As DataGridViewColumn In gridAgenda.Columns


            IdClientes = ""
            IdClientesValor = ""
            IdClientes_CamposBD = ""
            nombreClientes = ""

            Dim fechaColumna As Date
            fechaColumna = CDate(columna.HeaderText)
            For Each items As DataGridViewRow In gridAgenda.Rows
                ' Row r (0-based) fills column [r+1] with the row header's name and column [r+4]
                ' with the service booked in this slot; with two rows the column list is
                ' [1],[2],[4],[5].
                IdClientes = IdClientes & "[" & items.Index + 1 & "],"

                ' Single quotes are doubled because these values are pasted into the SQL text as
                ' string literals.
                nombreClientes = nombreClientes & "'" & Replace(CStr(items.HeaderCell.Value), "'", "''") & "' ,"

                Dim possMesaEmpleado_Campos As Integer
                possMesaEmpleado_Campos = 3
                possMesaEmpleado_Campos = possMesaEmpleado_Campos + (items.Index + 1)

                IdClientes_CamposBD = IdClientes_CamposBD & "[" & possMesaEmpleado_Campos & "],"


                nombreServicio = ""
                Dim celda1 As DataGridViewCell
                celda1 = gridAgenda.Rows(items.Index).Cells(columna.Index)
                If celda1.Value Is Nothing Then
                Else
                    If celda1.Value.ToString.Length > 0 Then
                        ' The cell's Tag holds its booking numbers; the service id is that of the
                        ' first booking. The cell's Value only shows that the slot is taken.
                        idServicio = Valor(_database, "SELECT servicios.id FROM citas INNER JOIN servicios ON servicios.num_servicio = citas.num_servicio WHERE citas.num_cita = ?", CLng(Val(Split(CStr(celda1.Tag), caracter_ENTER)(0))))
                        nombreServicio = CStr(GetServiceNames(idServicio))


                    End If
                End If


                ' Unbooked cells still add '' so that the value list keeps the same count as the
                ' column list.
                IdClientesValor = IdClientesValor & "'" & Replace(nombreServicio, "'", "''") & "' ,"
            Next

            ' Mid from position 1 with Length - 1 drops the final character, so "[1],[2]," becomes
            ' "[1],[2]".
            IdClientes = Mid(IdClientes, 1, IdClientes.Length - 1) 'Le quitamos la última coma

            nombreClientes = Mid(nombreClientes, 1, nombreClientes.Length - 1) 'Le quitamos la última coma

            IdClientes_CamposBD = Mid(IdClientes_CamposBD, 1, IdClientes_CamposBD.Length - 1) 'Le quitamos la última coma

            IdClientesValor = Mid(IdClientesValor, 1, IdClientesValor.Length - 1) 'Le quitamos la última coma

            Dim sSqlFinal As String
            ' codAgenda takes the column index and fecha takes lblFecha.Tag as text, so a date
            ' must have been chosen in the calendar before printing.
            sSqlFinal = "INSERT INTO AgendaDiaria (codAgenda,user,Empleado,hora,minutos,fecha," & IdClientes & "," & IdClientes_CamposBD & ") values ('" & columna.Index & "','" & Replace(LanguageName, "'", "''") & "','" & Replace(LanguageNameEnglish, "'", "''") & "','" & fechaColumna.ToShortTimeString & "','" & fechaColumna.AddMinutes(DurationMinutes).ToShortTimeString & "','" & lblFecha.Tag & "' ," & nombreClientes & "," & IdClientesValor & ")"

            filas = gbd.GrabacionBD(sSqlFinal)

        Next
        _reportConnection.Close()


        ShowReport("")


        If gridAgenda.RowCount > 0 Then ShowReport("")

    End Sub


    ''' <summary>
    ''' Looks up the service by id and, as a side effect, puts its Observaciones into txtObs.Text.
    ''' Each piece is added with a leading comma and the first character is stripped at the end, so
    ''' ",Corte" gives "Corte"; no matching row gives "".
    ''' </summary>
    Private Function GetServiceNames(codServicio As [Object]) As Object
        Dim DT_datos As DataTableReader
        Dim sSql As String

        Dim respuesta_TpvFamSubFamServicio As String

        Dim servicio As String


        '---------------------------------------------------------------------------------------

        servicio = "" 'inicializar respuesta

        sSql = "select * from Servicios where id=" & Val(codServicio)



        DT_datos = _database.ConsultaBD_DataTableReader(sSql)

        If DT_datos.Read Then
            txtObs.Text = IIf(IsDBNull(DT_datos("Observaciones")), "", DT_datos("Observaciones"))


            ' A null or -1 codFSS leads to the service's own Nombre being used.
            If IsDBNull(DT_datos("codFSS")) Then ' CUANDO ESTA VACIO EL codFSS
                servicio = servicio & "," & DT_datos("Nombre")

            ElseIf DT_datos("codFSS") = -1 Then
                servicio = servicio & "," & DT_datos("Nombre")
            Else
                ' Otherwise the devolverNombreFSS name is joined by "->" to the
                ' obtenerServicioXCod result, and any further rows in the reader each add their
                ' own obtenerServicioXCod result after a comma.
                respuesta_TpvFamSubFamServicio = devolverNombreFSS(_database, CLng(DT_datos("codFSS"))) 'SELECCIONA EL CAMPO EN LA TABLA A VISUALIZAR


                servicio = servicio & "," & respuesta_TpvFamSubFamServicio & "->" & obtenerServicioXCod(CInt(DT_datos("codFSS")))

                While DT_datos.Read()
                    servicio = servicio & "," & obtenerServicioXCod(CInt(DT_datos("codFSS")))
                End While

            End If
        End If
        DT_datos.Close()


        If servicio.Length > 0 Then
            servicio = Mid(servicio, 2)
        End If

        GetServiceNames = servicio
    End Function

    ''' <summary>
    ''' Shows frmEspera modally over the button panel, 15 and 10 pixels in from its corner. Only
    ''' after it closes does it open frmGrafico_Nube non-modally, with recursoInforme as the
    ''' embedded report resource.
    ''' </summary>
    Private Sub ShowReport(recursoInforme As String)

        Dim fechaEspera As Point
        Dim tamEspera As Size
        Dim frmEspera As frmEspera
        Dim result As DialogResult

        Dim form As frmGrafico_Nube


        '------------------------------------------------------------------------------------------------

        fechaEspera = New Point(Me.Left + fr_botones.Left + 15, Me.Top + fr_cabecera.Top + fr_botones.Top + 10)
        tamEspera = fr_botones.Size
        frmEspera = New frmEspera(_mainConnection, fechaEspera, tamEspera, _colorizer, _resizer, TranslationLanguage)
        result = frmEspera.ShowDialog()


        form = New frmGrafico_Nube

        form.ReportViewer1.LocalReport.ReportEmbeddedResource = recursoInforme
        form.Show()


    End Sub


    ''' <summary>
    ''' Returns "" when no client has that id or its Nombre is null; Val turns a non-numeric code
    ''' into 0.
    ''' </summary>
    Private Function GetClientName(codCliente As String) As String
        Dim DT_datos As DataTableReader
        Dim sSql As String
        Dim nombreCliente As String = ""

        '---------------------------------------------------------------------------------------

        sSql = "select * from Clientes where id=" & Val(codCliente)
        DT_datos = _database.ConsultaBD_DataTableReader(sSql)

        If DT_datos.Read Then
            nombreCliente = IIf(IsDBNull(DT_datos("Nombre")), "", DT_datos("Nombre"))
        End If
        DT_datos.Close()

        Return nombreCliente


    End Function

    ''' <summary>
    ''' Shows the form returned by frm_General.Instance and then closes this one, whereas
    ''' OpenClientsForm leaves this form open.
    ''' </summary>
    Private Sub OpenGeneralForm(sender As Object, e As EventArgs) Handles Button5.Click
        Dim frm_Inicio As frm_General

        frm_Inicio = frm_General.Instance(_mainConnection, _userName, _userPassword, _resizer, TranslationLanguage)
        frm_Inicio.Show()

        Me.Close()
    End Sub

    Private Sub OpenClientsForm(sender As Object, e As EventArgs) Handles Button3.Click
        Dim frm_Personal As Clientes.frm_Principal

        frm_Personal = Clientes.frm_Principal.Instance(_mainConnection, _userName, _userPassword, _resizer, TranslationLanguage)
        frm_Personal.Show()
    End Sub

    Private Sub ShowAppointmentList(sender As Object, e As EventArgs) Handles cmdMostrarLista.Click
        LoadAppointments(0)

        ' Setting Top to ChildPanel2.Height puts the panel just below the visible area, aligned to
        ' the right edge, so the timer can slide it up.
        frListaCitas.Top = ChildPanel2.Height
        frListaCitas.Left = ChildPanel2.Width - frListaCitas.Width

        frListaCitas.Visible = True
        gridAgenda.Enabled = True
        tmrListacitas.Enabled = True
    End Sub

    Private Sub HideAppointmentList(sender As Object, e As EventArgs) Handles Button6.Click
        frListaCitas.Visible = False
        gridAgenda.Enabled = True
    End Sub


    ''' <summary>
    ''' Moves the panel up 20 pixels per tick until it is no lower than gridAgenda.Top + 20, then
    ''' pins it there. For example, with gridAgenda.Top at 50 and a start of 300 it goes 280, 260 …
    ''' 80, 60, then snaps to 70.
    ''' </summary>
    Private Sub AnimateAppointmentList(sender As Object, e As EventArgs) Handles tmrListacitas.Tick

        If (frListaCitas.Top > gridAgenda.Top + 20) = False Then
            frListaCitas.Top = gridAgenda.Top + 20
        Else
            frListaCitas.Top = frListaCitas.Top - 20
        End If

    End Sub



    ''' <summary>
    ''' Buscar returns "Nuevo cliente", "No seleccionado" or "code-name". Only the text before the
    ''' first "-" is used, converted into the client code passed to LoadAppointments, so the text
    ''' must contain a "-" for the split to have a second part.
    ''' </summary>
    Private Sub SearchClient(sender As Object, e As EventArgs) Handles cmdBuscarClientes.Click
        Dim nombreCliente As String
        Dim codCliente As Long
        Dim frm_busca As Buscar.Clientes
        frm_busca = New Buscar.Clientes
        nombreCliente = frm_busca.Buscar(_mainConnection)

        If nombreCliente = "Nuevo cliente" Then
            codCliente = NuevoCliente()
            If codCliente > 0 Then LoadAppointments(codCliente)
        Else
            If nombreCliente <> "No seleccionado" Then

                Dim codCliente_scroll As String
                Dim nombreCliente_scroll As String
                codCliente_scroll = Split(nombreCliente, "-")(0)
                nombreCliente_scroll = Split(nombreCliente, "-")(1)

                LoadAppointments(CLng(codCliente_scroll))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the registration dialog over the list panel, 40 pixels below its top and shorter by
    ''' the search button's height. Returns the dialog's Valor on OK and 0 otherwise, which
    ''' SearchClient treats as no client.
    ''' </summary>
    Public Function NuevoCliente() As Long
        Dim codCliente As Long = 0
        Dim posicion As New Point(frListaCitas.Left, frListaCitas.Top + 40)
        Dim tamano As New Size(frListaCitas.Width, frListaCitas.Height - cmdBuscarClientes.Height)
        Dim frm_alta As New Clientes.frmAltaClientesCaja(_mainConnection, _userName, _userPassword, _resizer, tamano, TranslationLanguage, 0, "", posicion)
        Dim resultado As DialogResult = frm_alta.ShowDialog()

        If resultado = DialogResult.OK Then codCliente = frm_alta.Valor

        Return codCliente
    End Function

End Class
