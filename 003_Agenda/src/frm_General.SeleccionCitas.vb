' Drives the agenda grid for one day: the day buttons move the date kept in lblFecha, the grid's
' cell selection is turned into a start and end time, and a mouse release either opens the editor
' for an existing appointment or starts a new one. A cell whose Tag is CAD_BLANCO counts as free;
' otherwise the Tag begins with the appointment code, followed by "||". SelectionChanged and
' ComputeSelectedTimeRange fill _selectedStartTime and _selectedEndTime from the row header times,
' and EditAppointment and frmModificarCita then receive those fields. The last grid column is left
' out of clearing, selection and editing.
Imports Agenda.FuncionesGenerales
Imports System.Runtime.CompilerServices
Imports ThoughtWorks
Imports System.IO
Imports System.Drawing.Printing
Imports System.Windows
Imports System.Drawing.Text

Partial Public Class frm_General
    Inherits Form

    ''' <summary>
    ''' The date lives in lblFecha.Tag and the label shows it as text. Tag is written before Text
    ''' because assigning Text raises TextChanged, and that runs RefreshAgenda at once.
    ''' </summary>
    Private Sub NextDay(sender As Object, e As EventArgs) Handles cmdDiaMas.Click
        Dim dtmFecha As Date = lblFecha.Tag
        dtmFecha = dtmFecha.AddDays(1)
        lblFecha.Tag = dtmFecha
        lblFecha.Text = dtmFecha.ToLongDateString()
    End Sub

    ''' <summary>
    ''' Mirrors NextDay, one day back, with the same Tag-then-Text order.
    ''' </summary>
    Private Sub PreviousDay(sender As Object, e As EventArgs) Handles cmdDiaMenos.Click
        Dim dtmFecha As Date = lblFecha.Tag
        dtmFecha = dtmFecha.AddDays(-1)
        lblFecha.Tag = dtmFecha
        lblFecha.Text = dtmFecha.ToLongDateString()
    End Sub


    ''' <summary>
    ''' Any change to the date label, including from the two day buttons, reloads the agenda.
    ''' </summary>
    Private Sub OnDateTextChanged(sender As Object, e As EventArgs) Handles lblFecha.TextChanged
        RefreshAgenda()
    End Sub
    ''' <summary>
    ''' Resets each cell to the free state: text box background, CAD_BLANCO value and tag, and no
    ''' tooltip.
    ''' </summary>
    Private Sub ClearAgendaCells()
        For Each row As DataGridViewRow In gridAgenda.Rows
            For Each column As DataGridViewColumn In gridAgenda.Columns
                ' The last column is never reset.
                If Not Me.gridAgenda.Columns(Me.gridAgenda.Columns.Count - 1).Index = column.Index Then
                    gridAgenda.Rows(row.Index).Cells(column.Index).Style.BackColor = _colorHelper.ObtenercolorTextBox()
                    gridAgenda.Rows(row.Index).Cells(column.Index).Value = CAD_BLANCO
                    gridAgenda.Rows(row.Index).Cells(column.Index).Tag = CAD_BLANCO
                    gridAgenda.Rows(row.Index).Cells(column.Index).ToolTipText = ""

                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Does nothing when the selection is empty or the current cell lies in the last column.
    ''' </summary>
    Private Sub HandleGridMouseUp(sender As Object, e As MouseEventArgs) Handles gridAgenda.MouseUp
        If Not (gridAgenda.SelectedCells.Count <= 0 OrElse gridAgenda.Columns(Me.gridAgenda.Columns.Count - 1).Index = gridAgenda.CurrentCell.ColumnIndex) Then
            If AnyCellUnassigned(gridAgenda.SelectedCells) Then
                ' The current cell holds an appointment while part of the selection is free, so
                ' the selected range is offered as a new appointment, except on the ADMINISTRADOR
                ' migration store.
                If gridAgenda.CurrentCell.Tag IsNot Nothing AndAlso gridAgenda.CurrentCell.Tag.ToString() <> "" AndAlso gridAgenda.CurrentCell.Tag.ToString() <> CAD_BLANCO Then
                    If gridAgenda.CurrentCell.Tag IsNot Nothing AndAlso _migrationStore <> ADMINISTRADOR Then
                        ComputeSelectedTimeRange()
                        EditAppointment()
                        ' Removes the time range text that SelectionChanged may have written into
                        ' the cell.
                        gridAgenda.CurrentCell.Value = CAD_BLANCO
                    End If
                    Exit Sub
                End If
                ' Reached when the current cell is free but the selection contains a free cell.
                Me.MostrarModificarCita()
            Else
                ' No selected cell is free; on the ADMINISTRADOR migration store nothing is created.
                If _migrationStore = ADMINISTRADOR Then
                Else
                    ComputeSelectedTimeRange()
                    EditAppointment()
                End If
            End If
            ' Whatever branch ran, a free current cell loses any time range text shown in it.
            If gridAgenda.CurrentCell.Tag Is CAD_BLANCO Then
                gridAgenda.CurrentCell.Value = CAD_BLANCO
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses only the selected cells in the current cell's column and takes their lowest and highest
    ''' rows; the current row is always included. The end time is the bottom row's header plus one
    ''' slot. For example, with 30-minute slots and rows 09:00 and 09:30 selected, the range is
    ''' 09:00 to 10:00.
    ''' </summary>
    Private Sub ComputeSelectedTimeRange()
        Dim intFilIni As Integer = gridAgenda.CurrentCell.RowIndex
        Dim intFilFin As Integer = intFilIni
        For Each selectedCell As DataGridViewCell In gridAgenda.SelectedCells
            If selectedCell.ColumnIndex = gridAgenda.CurrentCell.ColumnIndex Then
                intFilIni = Math.Min(intFilIni, selectedCell.RowIndex)
                intFilFin = Math.Max(intFilFin, selectedCell.RowIndex)
            End If
        Next
        _selectedStartTime = CDate(gridAgenda.Rows(intFilIni).HeaderCell.Value).ToShortTimeString
        _selectedEndTime = CDate(gridAgenda.Rows(intFilFin).HeaderCell.Value).AddMinutes(_slotMinutes).ToShortTimeString
    End Sub

    ''' <summary>
    ''' With the default -1, the appointment code is read from the current cell's Tag, before "||";
    ''' for a Tag of "125||..." that gives 125. Validation stays off while the controls are filled
    ''' and is turned back on only when a record is found.
    ''' </summary>
    Private Sub LoadAppointment(Optional ByVal numCita As Long = -1)
        _isValidationEnabled = False
        btn_update.Visible = True
        Dim strSql As String
        Dim dtr As DataTableReader
        Dim estado As String
        If numCita = -1 Then
            numCita = CLng(Split(gridAgenda.CurrentCell.Tag.ToString(), "||")(0))
        End If
        Dim soloMandarMensajeCistaAnulada As Boolean = False
        strSql = SELECT_ALL_FROM_CITA_WHERE_CODIGO_EQUALS & numCita
        dtr = _database.ConsultaBD_DataTableReader(strSql)
        If dtr.Read() Then
            fr_ModificarCita.Tag = dtr(FIELD_ID)
            cbo_HoraInicio.Text = CDate(dtr(FIELD_FECHA_INICIO)).ToShortTimeString
            cbo_HoraFin.Text = CDate(dtr(FIELD_FECHA_FIN)).ToShortTimeString

            ' A one-character state is treated as an editable appointment: time pickers and delete
            ' are shown and its services are loaded. Longer state text is shown in txt_mot and the
            ' editing controls are hidden.
            If dtr(FIELD_ESTADO).ToString.Length = 1 Then
                soloMandarMensajeCistaAnulada = False
                lblNuevaHora.Visible = True
                cbo_HoraInicio.Visible = True
                cbo_HoraFin.Visible = True
                btn_update.Visible = True
                btn_eliminar.Visible = True
                cargarServicios(dtr(FIELD_ID))
            Else

                lblNuevaHora.Visible = False
                cbo_HoraInicio.Visible = False
                cbo_HoraFin.Visible = False
                btn_eliminar.Visible = False
                estado = dtr(FIELD_ESTADO).ToString()
                txt_mot.Text = estado
            End If
            btn_CambiarEmpleado.Tag = dtr(FIELD_EMPLEADO)
            ' A null observation becomes an empty string.
            txtObsv.Text = IIf(IsDBNull(dtr(FIELD_OBSERVACIONES)), "", dtr(FIELD_OBSERVACIONES))
            lblFechaCita.Text = CDate(dtr(FIELD_FECHA)).ToLongDateString
            lblFechaCita.Tag = CDate(dtr(FIELD_FECHA))
            _currentDate = CDate(dtr(FIELD_FECHA))
            _isValidationEnabled = True
        End If
        ' The reader is closed whether or not a row was found.
        dtr.Close()

    End Sub

    Public Sub MostrarModificarCita()
        Dim MinWidth As Integer = 800

        ' Places the editor just below the current cell, assuming all rows and columns share its
        ' size. For example, grid top 50, header 30, row index 3 and row height 20 give a top of
        ' 160.
        fr_ModificarCita.Top = gridAgenda.Top + gridAgenda.ColumnHeadersHeight + (gridAgenda.CurrentCell.RowIndex + 1) * gridAgenda.CurrentCell.Size.Height
        fr_ModificarCita.Left = gridAgenda.Left + gridAgenda.RowHeadersWidth + gridAgenda.CurrentCell.ColumnIndex * gridAgenda.CurrentCell.Size.Width
        If gridAgenda.HorizontalScrollingOffset > 0 Then
            fr_ModificarCita.Left = fr_ModificarCita.Left - gridAgenda.HorizontalScrollingOffset - gridAgenda.RowHeadersWidth
        End If

        If gridAgenda.VerticalScrollingOffset > 0 Then
            fr_ModificarCita.Top = fr_ModificarCita.Top - gridAgenda.VerticalScrollingOffset

        End If

        ' Keeps the 800-pixel-wide editor inside the form's client area.
        If fr_ModificarCita.Left + MinWidth > Me.ClientSize.Width Then
            fr_ModificarCita.Left = Me.ClientSize.Width - MinWidth
        End If
        If fr_ModificarCita.Left < 0 Then
            fr_ModificarCita.Left = 0
        End If

        ' If the editor would extend past the bottom of the grid, it is moved up by its own
        ' height.
        If fr_ModificarCita.Top + fr_ModificarCita.Height > gridAgenda.Top + gridAgenda.Height Then
            fr_ModificarCita.Top = fr_ModificarCita.Top - fr_ModificarCita.Height
        End If
        If fr_ModificarCita.Top < 0 Then
            fr_ModificarCita.Top = 0
        End If

        Dim ubicacion As Point = New Point(fr_ModificarCita.Left, fr_ModificarCita.Top)
        Dim tamano As Size = New Size(MinWidth, fr_ModificarCita.Height)
        Dim numCitaActual As Long
        ' numCitaActual is handed to CitasCompartidasInfo before LoadAppointment and the dialog
        ' use it.
        Dim citasCompartidas = CitasCompartidasInfo(numCitaActual)
        LoadAppointment(numCitaActual)

        Dim formModificarCita As New frmModificarCita(_connection, _diskName, _procName, _resizer, _translationLanguage, CDate(lblFecha.Tag), CInt(gridAgenda.Columns(gridAgenda.CurrentCell.ColumnIndex).Name), _selectedStartTime, _selectedEndTime, numCitaActual, ubicacion, tamano)
        formModificarCita.CitasCompartidas = citasCompartidas
        ' New appointments are not offered on the ADMINISTRADOR migration store.
        formModificarCita.PermitirNuevaCita = _migrationStore <> ADMINISTRADOR

        ' On OK there are three outcomes: start a new appointment over the selection, change the
        ' employee of the appointment that was shown, or reload the grid.
        If formModificarCita.ShowDialog() = DialogResult.OK Then
            If formModificarCita.NuevaCitaSolicitada Then
                ComputeSelectedTimeRange()
                EditAppointment()
            Else
                If formModificarCita.cambiarEmpleado Then
                    LoadAppointment(formModificarCita.NumeroCitaActual)
                    CambiarEmpleado(btn_CambiarEmpleado, CAD_BLANCO)

                Else

                    ' The agenda is exported only on an "Estetica" catalogue connection, when the
                    ' facebookInfo file exists and there is pending export content.
                    If (_connection.ConnectionString.Contains("Catalog=Estetica") And File.Exists(System.Windows.Forms.Application.StartupPath & "facebookInfo")) = True Then
                        If _exportContent.Length > 0 Then
                            ExportarAgenda()
                            crearArchivo(_exportFileName, 1)
                        End If
                    End If

                    RefreshAgenda()

                    gridAgenda.ClearSelection()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the service name for the code, or an empty string when no row matches.
    ''' </summary>
    Public Function obtenerServicioXCod(ByVal servicio As Integer) As String
        Dim dtmReader As DataTableReader
        Dim strSql As String
        Dim strServicioRetorno As String = ""
        strSql = SELECT_SERVICIO_FROM_SERVICIOS_WHERE_ID_EQUALS & servicio

        dtmReader = _database.ConsultaBD_DataTableReader(strSql)

        If dtmReader.Read() Then
            strServicioRetorno = dtmReader(FIELD_SERVICIO)
        End If

        dtmReader.Close()

        Return strServicioRetorno
    End Function

    ''' <summary>
    ''' Reads gridAgenda.SelectedCells directly and stops at the first free cell.
    ''' </summary>
    Private Function AnyCellUnassigned(ByVal arrayColl As DataGridViewSelectedCellCollection) As Boolean
        AnyCellUnassigned = False
        For Each cell As DataGridViewCell In gridAgenda.SelectedCells
            If cell.Tag Is CAD_BLANCO Then
                AnyCellUnassigned = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Only acts while the current cell is free.
    ''' </summary>
    Private Sub HandleSelectionChanged(sender As Object, e As EventArgs) Handles gridAgenda.SelectionChanged
        If gridAgenda.CurrentCell.Tag Is CAD_BLANCO Then
            If gridAgenda.SelectedCells.Count > 1 Then

                ' A multi-cell selection whose last selected cell lies in another column is
                ' cleared.
                If Not gridAgenda.SelectedCells(gridAgenda.SelectedCells.Count - 1).ColumnIndex = gridAgenda.CurrentCell.ColumnIndex Then
                    gridAgenda.ClearSelection()
                Else

                    Dim limiteInferior As String = CStr(gridAgenda.Rows(gridAgenda.SelectedCells(gridAgenda.SelectedCells.Count - 1).RowIndex).HeaderCell.Value)
                    ' The upper bound is the header time of the row after the first selected cell;
                    ' on the last row it is that row's header plus one slot.
                    Dim limiteSuperior As String = If(gridAgenda.SelectedCells(0).RowIndex = gridAgenda.Rows.Count - 1, CDate(gridAgenda.Rows(gridAgenda.SelectedCells(0).RowIndex).HeaderCell.Value).AddMinutes(_slotMinutes).ToShortTimeString, CStr(gridAgenda.Rows(gridAgenda.SelectedCells(0).RowIndex + 1).HeaderCell.Value))
                    ' Which branch runs depends on the order of cells in SelectedCells. With
                    ' 30-minute slots, a last cell at 09:00 and a first cell at 10:00 give "09:00
                    ' - 10:30". In the reverse order, 10:00 and 09:00, the else branch gives the
                    ' current row's header up to 10:30.
                    If CDate(limiteSuperior) > CDate(limiteInferior) Then
                        gridAgenda.CurrentCell.Value = limiteInferior & " - " & limiteSuperior
                        _selectedStartTime = limiteInferior
                        _selectedEndTime = limiteSuperior
                    Else
                        limiteSuperior = CStr(gridAgenda.Rows(gridAgenda.CurrentCell.RowIndex).HeaderCell.Value)
                        limiteInferior = CDate(limiteInferior).AddMinutes(_slotMinutes).ToShortTimeString
                        gridAgenda.SelectedCells(gridAgenda.SelectedCells.Count - 1).Value = limiteSuperior & " - " & limiteInferior
                        _selectedStartTime = limiteSuperior
                        _selectedEndTime = limiteInferior
                    End If
                End If
            ElseIf gridAgenda.SelectedCells.Count = 1 Then
                ' A single cell whose row has a blank header leaves the stored times as they were.
                If gridAgenda.Rows(gridAgenda.CurrentCell.RowIndex).HeaderCell.Value Is CAD_BLANCO Then
                Else
                    _selectedStartTime = gridAgenda.Rows(gridAgenda.CurrentCell.RowIndex).HeaderCell.Value
                    Dim horaInicio = CDate(_selectedStartTime)
                    _selectedEndTime = horaInicio.AddMinutes(_slotMinutes)
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Only cells with row and column index above 0 are handled; a free cell loses its time range
    ''' text when it is left.
    ''' </summary>
    Private Sub ClearUnassignedCell(sender As Object, e As DataGridViewCellEventArgs) Handles gridAgenda.CellLeave
        If (e.RowIndex > 0 And e.ColumnIndex > 0) Then
            If (gridAgenda.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag Is CAD_BLANCO) Then
                gridAgenda.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = CAD_BLANCO
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides the reason panel and gives input back to the grid.
    ''' </summary>
    Private Sub SetReasonPanelState(sender As Object, e As EventArgs) Handles lbl_cerrar.Click, btnCerrar.Click
        fr_motivo.Visible = False
        gridAgenda.Enabled = True
    End Sub

End Class
