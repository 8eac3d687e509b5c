' Handles clicks on the agenda grid, where an occupied cell's Tag holds one or more booking
' numbers separated by caracter_ENTER. Clicking an occupied cell fills the fr_Lupa overlay from
' the database and places it beside the cell. The grid and fr_botones stay disabled until bt_go or
' a successful edit restores them. Clicking a free cell opens frm_AltaCita for that slot, but only
' when EmpleadoEnHorario allows it. After any saved booking, the agenda may be exported, and
' ActualizarAgenda then redraws the grid. BookingIndex is shared between the grid click, which
' resets it, and btn_OtraCita, which walks through the bookings of a single cell.
Imports System.IO
Imports System.Data.OleDb
Imports EmbeddedData

Partial Public Class frm_Citas
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

#Region "Gestion_cita"
    Private Sub AgendaGridMouseClick(sender As Object, e As MouseEventArgs) Handles gridAgenda.MouseUp
        BookingIndex = 0
        If gridAgenda.RowCount > 0 Then
            ' A Tag such as "12" + caracter_ENTER + "15" loads booking 12 and shows btn_OtraCita
            ' so that 15 can be reached.
            If SelectionHasEmptySlot(gridAgenda.SelectedCells) Then
                Dim cita As String = gridAgenda.CurrentCell.Tag
                btn_OtraCita.Visible = False
                If InStr(cita, caracter_ENTER, vbTextCompare) > 0 Then
                    cita = Split(cita, caracter_ENTER)(0)
                    btn_OtraCita.Visible = True
                End If
                If cita <> "" Then
                    ShowAppointmentLookup(cita)
                    MostrarModificarCita()
                End If
            Else
                If MigrationType = ESTADO_CITA.TODOS Then

                Else
                    EditNewAppointment()
                End If
            End If
            ' A current cell without a Tag has its displayed value cleared after every click.
            If gridAgenda.CurrentCell.Tag Is Nothing Then
                gridAgenda.CurrentCell.Value = Nothing
            End If
        End If
    End Sub

    Private Sub ShowAppointmentLookup(ByVal citas As String)
        Dim lupa As Boolean = False
        ' Val reads the leading digits, so "15" becomes 15. The join returns one row per service
        ' row of that booking.
        Dim consulta As String = "select * from clientes INNER JOIN citas ON clientes.num_cliente=citas.num_cliente where num_cita=" & CLng(Val(citas))
        Dim dr As DataTableReader = _database.ConsultaBD_DataTableReader(consulta)
        If dr.Read Then
            lbServiciosLupa.Items.Clear()
            ' fr_Lupa.Tag keeps the booking text so that EditLookupAppointment can reopen the same
            ' booking.
            fr_Lupa.Tag = citas
            lblNumCitaLupa.Text = dr("num_cita")
            lblNomCliente.Text = AppointmentQueries.DameNombreCliente(_database, dr("num_cliente"))
            Dim FechaHora As Date
            FechaHora = dr("fecha")
            lbl_hora.Text = FechaHora.ToShortTimeString

            FechaHora = dr("hasta")
            lbl_Hasta.Text = FechaHora.ToShortTimeString
            txtObs.Text = IIf(IsDBNull(dr("observaciones")), "", dr("observaciones"))
            ' The client colour goes in lblNomCliente.Tag and falls back to COLOR_DISPONIBLE when
            ' the column is null.
            lblNomCliente.Tag = IIf(IsDBNull(dr("color")), COLOR_DISPONIBLE, dr("color"))
            ' A null or SERVICIO_GENERICO service shows the free-text nombre_servicio and is the
            ' only case that makes btn_update visible. Otherwise each remaining row adds a service
            ' name looked up by its code.
            If IsDBNull(dr("num_servicio")) Then
                lbServiciosLupa.Items.Add(dr("nombre_servicio"))
                lupa = True
            Else
                If dr("num_servicio") = SERVICIO_GENERICO Then
                    lbServiciosLupa.Items.Add(dr("nombre_servicio"))
                    lupa = True
                Else
                    lbServiciosLupa.Items.Add(obtenerServicioXCod(dr("num_servicio")))
                    While dr.Read
                        lbServiciosLupa.Items.Add(obtenerServicioXCod(dr("num_servicio")))
                    End While
                End If
            End If
            If lupa Then
                btn_update.Visible = True
            Else
                btn_update.Visible = False
            End If
        End If
        dr.Close()
    End Sub

    Public Sub MostrarModificarCita()
        ' Places the panel just below the current cell, multiplying by the current cell's size for
        ' each earlier row. For example, with top 50, header 20, row 2 and height 25, the result
        ' is 50 + 20 + 3 × 25 = 145.
        fr_Lupa.Top = gridAgenda.Top + gridAgenda.ColumnHeadersHeight + (gridAgenda.CurrentCell.RowIndex + 1) * gridAgenda.CurrentCell.Size.Height
        fr_Lupa.Left = gridAgenda.Left + gridAgenda.RowHeadersWidth + gridAgenda.CurrentCell.ColumnIndex * gridAgenda.CurrentCell.Size.Width
        If gridAgenda.HorizontalScrollingOffset > 0 Then
            fr_Lupa.Left = fr_Lupa.Left - gridAgenda.HorizontalScrollingOffset - gridAgenda.RowHeadersWidth
        End If
        If gridAgenda.VerticalScrollingOffset > 0 Then
            fr_Lupa.Top = fr_Lupa.Top - gridAgenda.VerticalScrollingOffset
        End If
        ' Keeps the panel inside the form horizontally. If it would pass the grid's bottom edge,
        ' it flips to sit above that position instead.
        If fr_Lupa.Left + fr_Lupa.Width > Me.Width Then
            fr_Lupa.Left = Me.Width - fr_Lupa.Width
        End If
        If fr_Lupa.Left < 0 Then
            fr_Lupa.Left = 0
        End If
        If fr_Lupa.Top + fr_Lupa.Height > gridAgenda.Top + gridAgenda.Height Then
            fr_Lupa.Top = fr_Lupa.Top - fr_Lupa.Height
        End If
        If fr_Lupa.Top < 0 Then
            fr_Lupa.Top = 0
        End If
        fr_Lupa.BackColor = gridAgenda.CurrentCell.Style.BackColor
        fr_Lupa.Visible = True
        ' Disabling the grid and fr_botones keeps other cells and buttons inactive while the panel
        ' is open. RestoreGridState undoes this.
        gridAgenda.Enabled = False
        fr_botones.Enabled = False
    End Sub

    Public Function obtenerServicioXCod(servicio As Integer) As String
        Dim consulta As String = "select * from servicios where num_servicio=" & servicio
        Dim dr As DataTableReader = _database.ConsultaBD_DataTableReader(consulta)
        ' Returns an empty string when no service has that code.
        obtenerServicioXCod = ""
        If dr.Read Then
            obtenerServicioXCod = dr("nombre_servicio")
        End If
        dr.Close()
    End Function

    Private Function SelectionHasEmptySlot(ByVal ListadoDeCeldas As DataGridViewSelectedCellCollection) As Boolean
        SelectionHasEmptySlot = False
        For Each celda As DataGridViewCell In gridAgenda.SelectedCells
            ' A Boolean used in Select Case compares as a number, so Case 0 matches False. The
            ' function returns True as soon as any selected cell of gridAgenda has a Tag.
            Select Case celda.Tag Is Nothing
                Case 0
                    SelectionHasEmptySlot = True
                    Exit For
            End Select
        Next
    End Function


    Public Function ObtenerNumcita() As Long
        ObtenerNumcita = 0
        Dim consulta As String = SELECT_ALL & TABLA_PARAMETROS
        Dim dr As DataTableReader = _database.ConsultaBD_DataTableReader(consulta)
        If dr.Read Then
            ' Returns the stored COL_NUM_CITA and then calls Update_BD_Local on that same column
            ' with 1. If the parameters table has no row, the result is 0.
            ObtenerNumcita = dr(COL_NUM_CITA)
            _database.Update_BD_Local(TABLA_PARAMETROS, "", "", False, COL_NUM_CITA, True, "", "", "", 1)
        End If
        dr.Close()
    End Function

    Public Function ObtenerNumCitaDia(ByVal fecha As Date) As Long
        Dim consulta As String = SELECT_MAX_NUM_CITA & Format(fecha, _dateFormat) & Caracter_comilla
        Dim dr As DataTableReader = _database.ConsultaBD_DataTableReader(consulta)
        If dr.Read Then
            ' With a day maximum of 7 this returns 8. A null maximum, meaning no bookings that
            ' day, gives 1, and no row at all gives 0.
            ObtenerNumCitaDia = IIf(IsDBNull(dr(0)), 0, dr(0)) + 1
        Else
            ObtenerNumCitaDia = 0
        End If
        dr.Close()
    End Function

#End Region

#Region "Botones_grid"

    ''' <summary>
    ''' Hides the overlay and re-enables exactly the controls that MostrarModificarCita disabled.
    ''' </summary>
    Private Sub RestoreGridState(sender As Object, e As EventArgs) Handles bt_go.Click
        fr_Lupa.Visible = False
        gridAgenda.Enabled = True
        fr_botones.Enabled = True
    End Sub

    Private Sub EditNewAppointment()
        ' EmpleadoEnHorario receives the shown date, the row header's Tag and the column name
        ' twice. When it fails, only a message is shown.
        If EmpleadoEnHorario(_database, lblFecha.Tag, gridAgenda.Rows(gridAgenda.CurrentCell.RowIndex).HeaderCell.Tag, gridAgenda.Columns(gridAgenda.CurrentCell.ColumnIndex).Name, gridAgenda.Columns(gridAgenda.CurrentCell.ColumnIndex).Name) Then
            Dim Alta As New frm_AltaCita(_mainConnection, lblFecha.Tag, gridAgenda.Columns(gridAgenda.CurrentCell.ColumnIndex).Name, gridAgenda.Rows(gridAgenda.CurrentCell.RowIndex).HeaderCell.Tag, gridAgenda.Rows(gridAgenda.CurrentCell.RowIndex).HeaderCell.Value.ToString)
            Dim dr = Alta.ShowDialog
            If dr = Windows.Forms.DialogResult.OK Then
                ' The export runs only when the main connection points at Agenda.accdb, the local
                ' database file exists and FirebaseBasePath is longer than MAC_MIN_CARACTERES. The
                ' grid refreshes after an OK whether or not the export runs.
                If _mainConnection.ConnectionString.Contains("Agenda.accdb") And File.Exists(Application.StartupPath & "\" & nombre_BD_local) Then
                    If FirebaseBasePath.Length > MAC_MIN_CARACTERES Then
                        ExportarAgenda()
                        crearArchivo(ExportContent, 0)
                    End If
                End If
                ActualizarAgenda(_database, gridAgenda, lblFecha.Tag)
            End If

        Else
            MsgBox(Mensaje_dia_sin_horas_disponibles, vbOKOnly, Me.Text)
        End If
    End Sub

    Private Sub EditLookupAppointment(sender As Object, e As EventArgs) Handles btn_update.Click
        ' Reopens the booking kept in fr_Lupa.Tag. If the dialog is cancelled, the overlay stays
        ' open and the grid stays disabled.
        Dim frmAlta As New frm_AltaCita(_mainConnection, lblFecha.Tag, fr_Lupa.Tag)
        Dim dr = frmAlta.ShowDialog
        If dr = Windows.Forms.DialogResult.OK Then
            If _mainConnection.ConnectionString.Contains("Agenda.accdb") And File.Exists(Application.StartupPath & "\" & nombre_BD_local) Then
                If FirebaseBasePath.Length > MAC_MIN_CARACTERES Then
                    ExportarAgenda()
                    crearArchivo(ExportContent, 0)
                End If
            End If

            RestoreGridState(sender, e)
            ActualizarAgenda(_database, gridAgenda, lblFecha.Tag)
        End If
    End Sub

    Private Sub OnNewAppointmentClick(sender As Object, e As EventArgs) Handles btn_NuevaCita.Click
        EditNewAppointment()
    End Sub

    Private Sub ShowNextAppointment(sender As Object, e As EventArgs) Handles btn_OtraCita.Click
        BookingIndex = BookingIndex + 1
        Dim cita As String = ""
        ' Cycles through the booking numbers in the cell's Tag. With three numbers and BookingIndex 2,
        ' it becomes 3, 3 + 1 > 3 holds, and it wraps to 0.
        If BookingIndex + 1 > Split(CStr(gridAgenda.CurrentCell.Tag), caracter_ENTER).Count Then
            BookingIndex = 0
        End If
        ' The first grid click shows index 0, so the first press of this button shows the cell's
        ' second booking.
        cita = Split(CStr(gridAgenda.CurrentCell.Tag), caracter_ENTER)(BookingIndex)
        If cita <> "" Then
            ShowAppointmentLookup(cita)
            MostrarModificarCita()
        End If
    End Sub


#End Region

#Region "Funciones"
    Private Function GetZoomButtonColor(ByVal clr As Object) As Color

        ' Maps values 1 to 4 to the back colours of fr_Zoom1 through fr_Zoom4. Any other value
        ' returns the default Color structure.
        Select Case clr
            Case 4
                GetZoomButtonColor = fr_Zoom4.BackColor
            Case 3
                GetZoomButtonColor = fr_Zoom3.BackColor
            Case 2
                GetZoomButtonColor = fr_Zoom2.BackColor
            Case 1
                GetZoomButtonColor = fr_Zoom1.BackColor
            Case Else
        End Select
    End Function

#End Region


    Private Sub ToggleCalendarPanel(sender As Object, e As EventArgs) Handles Button2.Click
        ' Disabling fr_botones keeps the button panel unusable while the calendar is shown.
        fr_calendar.Visible = True
        fr_botones.Enabled = False
    End Sub

End Class
