Imports System.Data.OleDb

Partial Public Class frmProgramarAgendaCitas
    Inherits System.Windows.Forms.Form

    ''' <summary>Ejecuta una consulta con parámetros posicionales (?) y devuelve sus filas.</summary>
    Private Function LeerTabla(ByVal sql As String, ByVal ParamArray valores() As Object) As DataTable
        ' Each value in valores is bound to the next ? placeholder in turn. OleDb matches
        ' parameters by position, not by the "?" name, so the values must follow the order of the
        ' placeholders in sql.
        Dim comando As New OleDbCommand(sql, _connection)
        For Each valor As Object In valores
            comando.Parameters.AddWithValue("?", valor)
        Next
        Dim tabla As New DataTable()
        Dim adaptador As New OleDbDataAdapter(comando)
        ' When no row matches, the table comes back empty, and callers check for that with
        ' Rows.Count.
        adaptador.Fill(tabla)
        Return tabla
    End Function

    ''' <summary>Citas programadas del cliente, con sus botones de imprimir y eliminar.</summary>
    Private Sub visualizarResultados()
        ' IsDevolver exposes Mostrar for the grid's checkbox column, and Imprimir is constant text
        ' for the print column. Rows come back ordered by date, then hour.
        gridResumen.DataSource = LeerTabla("SELECT ID, Fecha, Hora, Empleado, Servicio, Duracion, Mostrar AS IsDevolver, 'Imprimir' AS Imprimir FROM Cita WHERE Cliente = ? ORDER BY Fecha, Hora", _clientId)
    End Sub

    ''' <summary>
    ''' Guarda en el hueco elegido de la agenda (fecha, hora y empleado) una cita por cada servicio del
    ''' cliente, una detrás de otra según su duración.
    ''' </summary>
    Private Sub GuardarCitas()
        ' With no agenda row selected there is no slot to save, so nothing is written.
        If gridAgenda.CurrentRow Is Nothing Then
            MsgBox("Elija en la agenda la hora de la cita", MsgBoxStyle.Exclamation, "APLICAR")
            Exit Sub
        End If
        Dim hora As Date = CDate(gridAgenda.CurrentRow.Cells("Hora").Value)
        Dim empleado As String = gridAgenda.CurrentRow.Cells("Empleado").Value.ToString
        ' The ticket text is rebuilt on every save. PrintAppointment therefore prints only the
        ' latest batch: the client name and date, then one line per service.
        _appointmentText = lblNomCliente.Text & " " & dtpFecha.SelectionEnd.ToShortDateString & vbCrLf
        ' Services are booked back to back. For example, a start of 10:00 with durations 30 and 45
        ' gives bookings at 10:00 and 10:30, and the second ends at 11:15.
        For Each idServicio As Long In _serviceIds
            Dim servicio As DataTable = LeerTabla("SELECT Descripcion, Duracion FROM Servicio WHERE ID = ?", idServicio)
            ' A service ID with no Servicio row is skipped, and the hour does not move for it.
            If servicio.Rows.Count = 0 Then Continue For
            ' Val reads only the leading digits, so a non-numeric Duracion gives 0 and the next
            ' service starts at the same hour.
            Dim duracion As Integer = CInt(Val(servicio.Rows(0)("Duracion").ToString))
            Dim comando As New OleDbCommand("INSERT INTO Cita (Fecha, Hora, Empleado, Cliente, Servicio, Duracion, Mostrar) VALUES (?, ?, ?, ?, ?, ?, ?)", _connection)
            ' The seven values are added in the column order of the INSERT, because they are bound
            ' by position.
            comando.Parameters.AddWithValue("?", dtpFecha.SelectionEnd.Date)
            ' The hour is stored as short time text, not as a date value.
            comando.Parameters.AddWithValue("?", hora.ToShortTimeString)
            comando.Parameters.AddWithValue("?", empleado)
            comando.Parameters.AddWithValue("?", _clientId)
            comando.Parameters.AddWithValue("?", servicio.Rows(0)("Descripcion").ToString)
            comando.Parameters.AddWithValue("?", duracion)
            ' Mostrar starts at 1, so new appointments appear ticked in the IsDevolver column.
            comando.Parameters.AddWithValue("?", 1)
            comando.ExecuteNonQuery()
            _appointmentText &= hora.ToShortTimeString & " " & servicio.Rows(0)("Descripcion").ToString & " (" & empleado & ")" & vbCrLf
            hora = hora.AddMinutes(duracion)
        Next
        ' The agenda for the chosen day is refilled first so the new bookings show, then the
        ' summary grid is refreshed.
        EmbeddedData.AppointmentQueries.rellenarAgendaConsulta(_database, gridAgenda, dtpFecha.SelectionEnd)
        visualizarResultados()
    End Sub

    Private Sub ElegirHueco(sender As Object, e As DataGridViewCellEventArgs) Handles gridAgenda.CellClick
        ' Header clicks arrive with RowIndex -1 and do not open the panel.
        If e.RowIndex < 0 Then Exit Sub
        ' The clicked row stays as CurrentRow, and GuardarCitas later reads the hour and employee
        ' from it.
        frConfiCita.Visible = True
    End Sub

    ''' <summary>Añade a la cita los servicios marcados en la lista de servicios.</summary>
    Private Sub AceptarServicios(sender As Object, e As EventArgs) Handles cmdAceptarConfi.Click
        For Each fila As DataGridViewRow In gridServicios.Rows
            ' An unticked checkbox cell may hold Nothing, so the value is tested before CBool.
            If fila.Cells("Seleccion").Value IsNot Nothing AndAlso CBool(fila.Cells("Seleccion").Value) Then
                _serviceIds.Add(CLng(fila.Cells("ID").Value))
                listaServicios.Items.Add(fila.Cells("Descripcion").Value.ToString)
            End If
        Next
        frConfiCita.Visible = False
        ' Reloading the grid leaves out the IDs just added, so the same service cannot be picked
        ' twice from this list.
        LoadServicesGrid()
    End Sub

    Private Sub CancelarServicios(sender As Object, e As EventArgs) Handles cmdCancelarConfi.Click
        frConfiCita.Visible = False
    End Sub

    Private Sub AbrirAyuda(sender As Object, e As EventArgs) Handles cmd_Ayuda.Click
        ' The help file name is the lower-case title without spaces. For example, "Programar
        ' Agenda" becomes "programaragenda.htm" in the Ayuda folder.
        _resizer.AbrirAyuda("", Application.StartupPath & "\Ayuda\" & LCase(Replace(lblTitulo.Text, " ", "")) & ".htm")
    End Sub

    Private Sub AbrirConfRegional(sender As Object, e As EventArgs) Handles Bandera.Click
        Dim frmPrincipal As ConfRegional.frm_Principal = ConfRegional.frm_Principal.Instance(_connection, _diskSerial, _processorId, _resizer, _languageCode)
        frmPrincipal.Show()
    End Sub

    Private Sub Salir(sender As Object, e As EventArgs) Handles cmd_Salir.Click
        Me.Close()
    End Sub

    Private Sub QuitarInstancia(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Clearing the shared instance makes the next Instance call build a new form instead of
        ' activating a closed one.
        _activeInstance = Nothing
    End Sub

End Class
