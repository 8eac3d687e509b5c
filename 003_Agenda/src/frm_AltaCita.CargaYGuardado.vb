Imports System.Data.OleDb
Imports Utilidades
Imports EmbeddedData

Partial Public Class frm_AltaCita
    Inherits System.Windows.Forms.Form

    Private Sub CargarAltaCita(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Database wraps AgendaConnection and is used for the MAX query and the e-mail lookup
        ' during saving.
        Database = New ConexionBD(AgendaConnection)
        ArrangeLayout()
        LoadAppointmentHours()
        lblNomSeccion.Tag = "TODAS"
        LoadSections()
        LoadEmployeePanels()
        ' A positive SelectedAppointmentId means an existing appointment is being edited, so its
        ' rows are loaded into the form.
        If SelectedAppointmentId > 0 Then
            LoadAppointment()
        Else
            ' Sin cliente elegido, pulsar un servicio abre antes la búsqueda de clientes.
            txtnombre.Tag = "TODAS"
        End If
        LoadContactData()
    End Sub

    Private Sub QuitarInstancia(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        DefaultInstance = Nothing
    End Sub

    ''' <summary>
    ''' Guarda la cita en citas (una fila por servicio, todas con el mismo número) y devuelve OK. Al
    ''' modificar una cita se sustituyen sus filas.
    ''' </summary>
    Private Sub GuardarCita(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        ' Once a client is chosen, the tag holds the client's numeric ID. The "TODAS" set at load
        ' is not numeric, so saving without a client stops here.
        If txtnombre.Tag Is Nothing OrElse Not IsNumeric(txtnombre.Tag) Then
            MsgBox("Debe elegir el cliente de la cita", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        If gridServiciosCita.Rows.Count = 0 Then
            MsgBox("Debe seleccionar al menos 1 servicio", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If

        Dim numCita As Long = SelectedAppointmentId
        ' When editing, the old rows are deleted first and then rewritten under the same number.
        ' The delete matches num_cita or ID_Cita, and both columns receive that number below.
        If numCita > 0 Then
            Dim borrar As New OleDbCommand("DELETE FROM citas WHERE num_cita = ? OR ID_Cita = ?", AgendaConnection)
            borrar.Parameters.AddWithValue("?", numCita)
            borrar.Parameters.AddWithValue("?", numCita)
            borrar.ExecuteNonQuery()
        Else
            ' A new appointment takes MAX + 1. On an empty table MAX is null, its text is "", and
            ' Val gives 0, so the first number is 1.
            numCita = CLng(Val(Database.ConsultaBD_DataTable("SELECT MAX(num_cita) FROM citas").Rows(0)(0).ToString)) + 1
        End If

        ' The start is the picked day plus the time from the hour box. For example, 09:30 with a
        ' duration of 45 gives an end of 10:15.
        Dim inicio As Date = dtpFechaCita.Value.Date.Add(CDate(cbHoraCita.Text).TimeOfDay)
        Dim fin As Date = inicio.AddMinutes(Val(txtDuracion.Text))
        Dim cliente As Long = CLng(txtnombre.Tag)
        ' Val yields 0 when the employee label has no tag.
        Dim empleado As Long = CLng(Val(CStr(lblNomEmpleado.Tag)))
        Dim desde As String = inicio.ToString("yyyy-MM-dd HH:mm:ss")
        ' Every service row shares the same start, end and number; only the service columns differ
        ' from row to row.
        For Each fila As DataGridViewRow In gridServiciosCita.Rows
            ' Cada fila lleva también los nombres que lee LoadAppointment (ID_Cita, Hora_Inicio, ID_Mapero...).
            Dim grabar As New OleDbCommand("INSERT INTO citas (num_cita, num_cliente, num_empleado, fecha, hasta, observaciones, color, num_servicio, nombre_servicio, ID_Cita, ID_Cliente, ID_Mapero, Fecha_Inicio, Hora_Inicio, ID_Servicio, Servicio, Duracion) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", AgendaConnection)
            grabar.Parameters.AddWithValue("?", numCita)
            grabar.Parameters.AddWithValue("?", cliente)
            grabar.Parameters.AddWithValue("?", empleado)
            grabar.Parameters.AddWithValue("?", desde)
            grabar.Parameters.AddWithValue("?", fin.ToString("yyyy-MM-dd HH:mm:ss"))
            grabar.Parameters.AddWithValue("?", txtObs.Text)
            ' With no colour chosen, the colour column is stored as null.
            grabar.Parameters.AddWithValue("?", If(lblColor.Tag Is Nothing, CObj(DBNull.Value), CStr(lblColor.Tag)))
            ' Cell 0 holds the service ID, cell 1 its name and cell 2 its duration.
            grabar.Parameters.AddWithValue("?", CLng(fila.Cells(0).Value))
            grabar.Parameters.AddWithValue("?", CStr(fila.Cells(1).Value))
            grabar.Parameters.AddWithValue("?", numCita)
            grabar.Parameters.AddWithValue("?", cliente)
            grabar.Parameters.AddWithValue("?", empleado)
            grabar.Parameters.AddWithValue("?", desde)
            grabar.Parameters.AddWithValue("?", cbHoraCita.Text)
            grabar.Parameters.AddWithValue("?", CLng(fila.Cells(0).Value))
            grabar.Parameters.AddWithValue("?", CStr(fila.Cells(1).Value))
            grabar.Parameters.AddWithValue("?", CInt(Val(CStr(fila.Cells(2).Value))))
            grabar.ExecuteNonQuery()
        Next

        ' The e-mail is sent after the rows are saved, because the recipient is looked up through
        ' numCita.
        If chkEnviarEmail.Checked Then
            Dim envio As New ServicioCorreos.EnviarCorreo(Database, EmployeeName, "Confirmación cita a día " & inicio.ToShortDateString, BuildAppointmentText(), AppointmentQueries.GetClientEmail(Database, numCita), Nothing, "<parametro1>", "<parametro2>")
            envio.EnviarSendGrid()
        End If
        If chkEnviarWA.Checked Then
            ' ShowDialog waits for the message form to close before this form closes.
            Dim f As New EnvioMensajes.frmMensaje(AgendaConnection, DiskName, ProcName, Resizer, TranslationLanguage, CInt(numCita), BuildAppointmentText())
            f.ShowDialog()
        End If

        ' OK tells the caller that the agenda changed and should be reloaded.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub EliminarCita(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        ' This runs only for an existing appointment and only after confirmation. It deletes by
        ' num_cita alone.
        If SelectedAppointmentId > 0 AndAlso MsgBox("¿Eliminar la cita?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
            Dim borrar As New OleDbCommand("DELETE FROM citas WHERE num_cita = ?", AgendaConnection)
            borrar.Parameters.AddWithValue("?", SelectedAppointmentId)
            borrar.ExecuteNonQuery()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Both buttons close the form with Cancel, so the caller does not reload.
    ''' </summary>
    Private Sub CancelarCita(sender As Object, e As EventArgs) Handles cmdCancelar.Click, cmd_Salir.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub AbrirAyuda(sender As Object, e As EventArgs) Handles cmd_Ayuda.Click
        ' The help file name is the lower-case title with its spaces removed.
        Resizer.AbrirAyuda("", Application.StartupPath & "\Ayuda\" & LCase(Replace(lblTitulo.Text, " ", "")) & ".htm")
    End Sub

    Private Sub AbrirConfRegional(sender As Object, e As EventArgs) Handles Bandera.Click
        Dim frmPrincipal As ConfRegional.frm_Principal = ConfRegional.frm_Principal.Instance(AgendaConnection, DiskName, ProcName, Resizer, TranslationLanguage)
        frmPrincipal.Show()
    End Sub

    Private Sub NombreConFoco(sender As Object, e As EventArgs) Handles txtnombre.GotFocus
        ' The focus colour and normal colour come from the colorizer, so they follow the form's
        ' configured colours.
        txtnombre.BackColor = _colorizer.ObtenerColor_Foco
    End Sub

    Private Sub NombreSinFoco(sender As Object, e As EventArgs) Handles txtnombre.LostFocus
        txtnombre.BackColor = _colorizer.ObtenercolorTextBox
    End Sub

End Class
