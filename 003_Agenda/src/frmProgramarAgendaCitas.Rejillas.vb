' Sets up the appointment-scheduling form and reacts to its grids and date picker. On load it
' creates `_database` from `_connection`, which every later handler relies on. It then fills the
' client name, the chosen-services list, the grid of services not yet chosen, and the agenda for
' the selected date. Clicks and checkbox edits in `gridResumen` delete, print or update rows of
' the `Cita` table. Printing either sends a ticket or shows a printer notice.
Imports FireSharp.Config
Imports FireSharp.Response
Imports FireSharp.Interfaces
Imports System.Security.Cryptography
Imports ThoughtWorks.QRCode.Codec

Partial Public Class frmProgramarAgendaCitas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Joins the `TipoEntrada_ID` values of the detail's `DetalleEntradas` rows into a comma list.
    ''' It also adds their `Cantidad` to the caller's `Importe`, counting null as 0 and never
    ''' resetting it first. For example, rows (3, 2.5) and (7, null) return "3,7" and raise
    ''' `Importe` by 2.5. No rows return an empty string.
    ''' </summary>
    Private Function BuildEntryTypeList(idDetalleEntrada As Long, ByRef Importe As Double) As String
        Dim consultaEntradas As System.Data.DataTableReader

        consultaEntradas = _database.ConsultaBD_DataTableReader("SELECT TipoEntrada_ID,Cantidad FROM DetalleEntradas WHERE Detalle_ID=" & idDetalleEntrada)

        Dim cantidadEntrada As String = ""
        While consultaEntradas.Read
            cantidadEntrada = cantidadEntrada & consultaEntradas.Item("TipoEntrada_ID") & ","
            Importe += IIf(IsDBNull(consultaEntradas.Item("Cantidad")), 0, consultaEntradas.Item("Cantidad"))
        End While
        consultaEntradas.Close()
        ' Removes the trailing comma only when at least one row was read.
        If (cantidadEntrada.Length > 0) Then
            cantidadEntrada = Mid(cantidadEntrada, 1, cantidadEntrada.Length - 1)
        End If

        Return cantidadEntrada
    End Function
    Private Sub LoadServicesGrid()
        Dim servicios As String = ""
        ' For `_serviceIds` 4 and 9 this builds "4,9,", which becomes `NOT IN(4,9)` below.
        For Each itemServicio As Long In _serviceIds
            servicios = servicios & itemServicio & ","
        Next
        ' Lists only the services whose ID is not already in _serviceIds (all of them while it is
        ' empty), dropping the trailing comma left by the loop.
        Dim consultaSQL As String = "SELECT * FROM Servicio"
        If servicios.Length > 0 Then consultaSQL = consultaSQL & " WHERE ID NOT IN(" & Mid(servicios, 1, servicios.Length - 1) & ")"
        Dim adaptadorServicios As OleDb.OleDbDataAdapter
        Dim dsServicios As System.Data.DataSet
        dsServicios = New System.Data.DataSet()
        adaptadorServicios = New System.Data.OleDb.OleDbDataAdapter(consultaSQL, _connection)
        dsServicios.Reset()
        adaptadorServicios.Fill(dsServicios, "Servicio")
        gridServicios.DataSource = (dsServicios.Tables("Servicio"))
    End Sub

    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        ' No database was chosen (see New): there is nothing to show.
        If _connection Is Nothing Then
            Close()
            Exit Sub
        End If
        _database = New Utilidades.ConexionBD(_connection)
        ' Looks rows up with parameterized queries. A client or service with no row is simply
        ' skipped, leaving the label or list unchanged.
        Dim cliente As DataTable = LeerTabla("SELECT Nombre FROM Clientes WHERE ID = ?", _clientId)
        If cliente.Rows.Count > 0 Then lblNomCliente.Text = cliente.Rows(0)("Nombre").ToString
        listaServicios.Items.Clear()
        For Each idServicio As Long In _serviceIds
            Dim servicio As DataTable = LeerTabla("SELECT Descripcion FROM Servicio WHERE ID = ?", idServicio)
            If servicio.Rows.Count > 0 Then listaServicios.Items.Add(servicio.Rows(0)("Descripcion").ToString)
        Next
        ' The grid is filled after the list so both reflect the same `_serviceIds`.
        LoadServicesGrid()
        lblFecha.Text = "Fecha " + dtpFecha.SelectionEnd.ToString("dd/MM/yyyy")
        ' Loads the agenda for the last selected day, the same value shown in the label.
        EmbeddedData.AppointmentQueries.rellenarAgendaConsulta(_database, gridAgenda, dtpFecha.SelectionEnd)
        visualizarResultados()
    End Sub

    Private Sub HandleResumenCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridResumen.CellClick
        ' A negative row index is a header click and is ignored.
        If Not e.RowIndex < 0 Then
            Dim idCita As Long = 0
            idCita = gridResumen.Rows(e.RowIndex).Cells("ID").Value
            Dim columna As Integer = e.ColumnIndex
            If columna = gridResumen.Columns("Eliminar").Index Then
                ' Deletes the clicked appointment by ID, then reloads the results so the row
                ' disappears.
                _database.Delete_BD_Local("Cita", _localKey, _isLocal, "ID=" & idCita)
                visualizarResultados()
            ElseIf columna = gridResumen.Columns("Imprimir").Index Then
                PrintAppointment(idCita)
            End If
        End If
    End Sub

    Private Sub HandleCheckboxCellChanged(sender As Object, e As DataGridViewCellEventArgs) Handles gridResumen.CellValueChanged
        ' Writes happen only while `_checkboxEnabled` is set; otherwise checkbox changes are
        ' ignored.
        If _checkboxEnabled Then
            If e.ColumnIndex = gridResumen.Columns("IsDevolver").Index Then
                Dim idCita As Long = 0
                idCita = gridResumen.Rows(e.RowIndex).Cells("ID").Value
                Dim mostrar As Boolean = 0
                mostrar = gridResumen.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                ' The Boolean is concatenated as True or False into the `Mostrar` assignment for
                ' that appointment ID.
                _database.Update_BD_Local("Cita", "Mostrar=" & mostrar, _localKey, _isLocal, "ID=" & idCita, "", "", "", -1)
            End If
        End If
    End Sub

    Private Sub PrintAppointment(idCita As Long)
        ' Prints `_copies` tickets only when `_appointmentText` is longer than 10 characters.
        ' Otherwise it shows the shared printer-notice form.
        If _appointmentText.Length > 10 Then
            Dim imprimirTicket As New Ticket.Imprimir(_database, _hardwareId, 0)
            imprimirTicket.ImprimirCita(_appointmentText, _copies, idCita, _exportPath)
        Else
            Dim avisoImpresora As Ticket.frmAvisoImpresora = Ticket.frmAvisoImpresora.Instance(_connection, _diskSerial, _processorId, _resizer, _languageCode)
            avisoImpresora.Show()
        End If

    End Sub


    Private Sub HandleAcceptClick(sender As Object, e As EventArgs) Handles cmdAceptar.Click

    End Sub

    Private Sub HandleSaveClick(sender As Object, e As EventArgs) Handles Button1.Click
        GuardarCitas()
    End Sub
    ''' <summary>
    ''' Refreshes the label and agenda as on load, but leaves the results grid as it is.
    ''' </summary>
    Private Sub HandleDateChanged(sender As Object, e As DateRangeEventArgs) Handles dtpFecha.DateChanged
        lblFecha.Text = "Fecha " + dtpFecha.SelectionEnd.ToString("dd/MM/yyyy")
        EmbeddedData.AppointmentQueries.rellenarAgendaConsulta(_database, gridAgenda, dtpFecha.SelectionEnd)
    End Sub
End Class
