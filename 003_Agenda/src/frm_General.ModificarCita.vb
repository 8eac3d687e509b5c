Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.IO
Imports Utilidades
Imports EmbeddedData

Imports Ticket

Partial Public Class frm_General
    Inherits System.Windows.Forms.Form

    'Mensajes mandamos las configuraciones

    Private Sub LoadTemplates()
        ' Both template files must exist under the startup folder's mensajes subfolder and the
        ' first row's column must match the stored number. Otherwise _templateHeader and
        ' _templateFooter keep their values.
        Dim sqlMensajes As String = "SELECT * FROM Configuraciones_Mensajes"
        Dim dr_mensaje As DataTableReader = _database.ConsultaBD_DataTableReader(sqlMensajes)
        If dr_mensaje.Read = True Then
            Dim FicheroPredeterminado As String = StringTable.GetString(27600)
            If File.Exists(Application.StartupPath + "\mensajes\" + FicheroPredeterminado + "\predeterminadomanana.txt") = True And File.Exists(Application.StartupPath + "\mensajes\" + FicheroPredeterminado + "\predeterminadoHoy.txt") = True Then
                If dr_mensaje(StringTable.GetString(27662)) = EmbeddedDataReader.ReadInt32(26156) Then
                    Dim file_path As String = Application.StartupPath + "\mensajes\" + FicheroPredeterminado + "\predeterminadomanana.txt"
                    ' The header comes from predeterminadomanana.txt and the footer from
                    ' predeterminadoHoy.txt.
                    _templateHeader = File.ReadAllText(file_path)

                    file_path = Application.StartupPath + "\mensajes\" + FicheroPredeterminado + "\predeterminadoHoy.txt"
                    _templateFooter = File.ReadAllText(file_path)
                End If
            End If
        End If
        dr_mensaje.Close()
    End Sub

    Private Sub LoadAppointmentData()
        Dim dr As DataTableReader = _database.ConsultaBD_DataTableReader(StringTable.GetString(27689))
        If dr.Read Then
            ' The first row's seven columns are copied into _columnValue1 to _columnValue7, with
            ' NULL becoming an empty string. With no row, the previous values stay.
            _columnValue2 = IIf(IsDBNull(dr(StringTable.GetString(6756))), "", dr(StringTable.GetString(6756)))
            _columnValue6 = IIf(IsDBNull(dr(StringTable.GetString(7715))), "", dr(StringTable.GetString(7715)))
            _columnValue7 = IIf(IsDBNull(dr(StringTable.GetString(6780))), "", dr(StringTable.GetString(6780)))
            _columnValue4 = IIf(IsDBNull(dr(StringTable.GetString(6775))), "", dr(StringTable.GetString(6775)))
            _columnValue5 = IIf(IsDBNull(dr(StringTable.GetString(27734))), "", dr(StringTable.GetString(27734)))
            _columnValue3 = IIf(IsDBNull(dr(StringTable.GetString(6799))), "", dr(StringTable.GetString(6799)))
            _columnValue1 = IIf(IsDBNull(dr(StringTable.GetString(6743))), "", dr(StringTable.GetString(6743)))
        End If
        dr.Close()
    End Sub

    Private Sub ShowEditPanel(sender As Object, e As EventArgs) Handles bt_go.Click
        fr_ModificarCita.Visible = True
        gridAgenda.Enabled = True
        fr_botones.Enabled = True
        btn_update.Visible = True
    End Sub

    Private Sub EditAppointment()
        ' The reason dialog opens only when the range is allowed for the shown date and the
        ' current column's employee. Otherwise a notice is shown.
        If AppointmentQueries.Con_Horarios_Autorizados(_database, lblFecha.Tag, gridAgenda.Columns(gridAgenda.CurrentCell.ColumnIndex).Name, _selectedStartTime, _selectedEndTime) = True Then

            ' The dialog sits near the bottom, as wide as the grid. For example, form height 960
            ' and button panel 108 give y = 800 − 100 = 700.
            Dim pos As New Point(gridAgenda.Left, Me.Height / 1.2 - (fr_botones.Height + 12) / 1.2)
            Dim size As New Size(gridAgenda.Width, fr_botones.Height + 12)
            Dim nuevoForm As New frmMotivo(_connection, _diskName, _procName, _resizer, _translationLanguage, lblFecha.Tag, gridAgenda.Columns(gridAgenda.CurrentCell.ColumnIndex).Name, _selectedStartTime, _selectedEndTime, pos, size)
            If nuevoForm.ShowDialog() = DialogResult.OK Then
                ' The export needs the marker in the connection string, the marker file, and a
                ' previous export longer than 14 characters. _exportContent is only rebuilt inside
                ' ExportarAgenda.
                If _connection.ConnectionString.Contains(StringTable.GetString(39260)) = True And File.Exists(System.Windows.Forms.Application.StartupPath + StringTable.GetString(39265)) = True Then
                    If _exportContent.Length > 14 Then
                        ExportarAgenda()
                        crearArchivo(_exportFileName, 1)
                    End If
                End If

                ' The grid reloads only when the dialog returns OK.
                RefreshAgenda()
            End If
        Else
            Dim result2 = MsgBox(StringTable.GetString(40923), MsgBoxStyle.Information, "Aviso")
        End If

    End Sub

    Private Sub NextAppointmentDay(sender As Object, e As EventArgs) Handles cmdDiaMasMod.Click
        ' Going through the long date string drops any time part. SaveAppointment later writes
        ' _currentDate.
        _currentDate = _currentDate.AddDays(1).ToLongDateString
        lblFechaCita.Text = _currentDate.ToLongDateString
        lblFechaCita.Tag = _currentDate
        btn_update.Visible = True
    End Sub

    Private Sub PreviousAppointmentDay(sender As Object, e As EventArgs) Handles cmdDiaMenosMod.Click
        _currentDate = _currentDate.AddDays(-1).ToLongDateString
        lblFechaCita.Text = _currentDate.ToLongDateString
        lblFechaCita.Tag = _currentDate
        btn_update.Visible = True

    End Sub

    Private Sub SaveAppointment(sender As Object, e As EventArgs) Handles btn_update.Click

        ' The agenda id is looked up for the date in lblFechaCita.Tag. Empty time boxes fall back
        ' to stored default times.
        Dim Idagenda As Long = AppointmentQueries.ConsultaID_AgendaTurnos(_database, lblFechaCita.Tag)
        Dim cadena As String
        Dim horaInicio As Date = IIf(cbo_HoraInicio.Text = "", StringTable.GetString(25387), cbo_HoraInicio.Text)
        Dim horafin As Date = IIf(cbo_HoraFin.Text = "", StringTable.GetString(25398), cbo_HoraFin.Text)
        If horaInicio = horafin Then
            cbo_HoraFin.Text = horafin.AddMinutes(EmbeddedDataReader.ReadDouble(26276)).ToShortTimeString
        End If
        cadena = StringTable.GetString(25409) & CStr(Idagenda) & StringTable.GetString(20035)
        cadena = cadena & StringTable.GetString(20848) & btn_CambiarEmpleado.Tag & StringTable.GetString(20035)

        ' Times and reason are written only while btn_update is visible. The observations,
        ' employee and date are always written.
        If btn_update.Visible = True Then
            cadena = cadena & StringTable.GetString(25436) & cbo_HoraInicio.Text & StringTable.GetString(20035)
            cadena = cadena & StringTable.GetString(25461) & cbo_HoraFin.Text & StringTable.GetString(20035)
            cadena = cadena & StringTable.GetString(25484) & txt_mot.Text & StringTable.GetString(20035)
        End If

        cadena = cadena & StringTable.GetString(25520) & txtObsv.Text & StringTable.GetString(20035)
        cadena = cadena & StringTable.GetString(20867) & _currentDate.ToShortDateString & StringTable.GetString(20035)

        ' The update targets the Agenda row whose Id_Agenda is in fr_ModificarCita.Tag, set by
        ' LoadAppointment.
        _database.Update_BD_Local("Agenda", cadena, _migrationStore, _isMigration, "Id_Agenda=" & fr_ModificarCita.Tag, False, "", "", "", EmbeddedDataReader.ReadInt32(26288))
        If _connection.ConnectionString.Contains(StringTable.GetString(39260)) = True And File.Exists(System.Windows.Forms.Application.StartupPath + StringTable.GetString(39265)) = True Then
            If _exportContent.Length > 14 Then
                ExportarAgenda()
                crearArchivo(_exportFileName, 1)
            End If
        End If
        RefreshAgenda()

        ' After the reload, the panel closes, the grid and buttons are re-enabled and the
        ' selection is cleared.
        fr_ModificarCita.Visible = False
        gridAgenda.Enabled = True
        fr_botones.Enabled = True
        btn_update.Visible = False
        gridAgenda.ClearSelection()

    End Sub

    Private Sub CancelAppointment(sender As Object, e As EventArgs) Handles btn_eliminar.Click

        Dim result = MsgBox(StringTable.GetString(25581), MsgBoxStyle.YesNo + MsgBoxStyle.Information, Captions.NullValue)

        ' Only a Yes answer writes the stored cancellation value to the row, exports, reloads and
        ' closes the panel.
        If result = MsgBoxResult.Yes Then
            Dim value As String = StringTable.GetString(25731)
            _database.Update_BD_Local("Agenda", value, _migrationStore, _isMigration, "Id_Agenda=" & fr_ModificarCita.Tag, False, "", "", "", EmbeddedDataReader.ReadInt32(26336))

            If _connection.ConnectionString.Contains(StringTable.GetString(39260)) = True And File.Exists(System.Windows.Forms.Application.StartupPath + StringTable.GetString(39265)) = True Then
                If _exportContent.Length > 14 Then
                    ExportarAgenda()
                    crearArchivo(_exportFileName, 1)
                End If
            End If

            RefreshAgenda()
            fr_ModificarCita.Visible = False
            gridAgenda.Enabled = True
            fr_botones.Enabled = True
            gridAgenda.ClearSelection()

        End If
    End Sub

    Private Sub ValidateTimeRange(sender As Object, e As EventArgs) Handles cbo_HoraFin.SelectedIndexChanged, cbo_HoraInicio.SelectedIndexChanged
        If _isValidationEnabled = True Then

            Dim horaInicio As Date = IIf(cbo_HoraInicio.Text = "", StringTable.GetString(25387), cbo_HoraInicio.Text)
            Dim horafin As Date = IIf(cbo_HoraFin.Text = "", StringTable.GetString(25398), cbo_HoraFin.Text)
            ' A start later than the end hides the save button. Equal times pass here and are
            ' widened in SaveAppointment.
            If horaInicio > horafin Then
                MsgBox(StringTable.GetString(25754), EmbeddedDataReader.ReadInt32(26388), StringTable.GetString(25888))
                btn_update.Visible = False
            Else
                btn_update.Visible = True
            End If

        End If

    End Sub

End Class
