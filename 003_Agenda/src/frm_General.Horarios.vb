' Builds and paints the appointment grid for one day. Working hours and the slot length come from
' the database, falling back to constants when no row is returned, and they fill both the row
' headers and the start and end time combos. The slot length is kept in _slotMinutes, so one of
' the ConfigurarJornadaLaboral methods must run before ColorearHorarioEmpleado, which reads the
' row header times and each doctor's schedule to shade the cells. The rest of the file looks up
' doctor names and colours, opens the help and regional settings windows, and draws per-column
' images in one grid row.
Imports System.Data.OleDb
Imports Utilidades
Imports FireSharp.Config
Imports FireSharp.Response
Imports FireSharp.Interfaces
Imports SMS
Imports LocucionVoz

Partial Public Class frm_General
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Adds the time column, then adds one block of (column count - 1) rows per slot from start to
    ''' end inclusive. For example, 09:00 to 10:00 with a 30-minute interval runs three times:
    ''' 09:00, 09:30 and 10:00. _slotMinutes must be positive, or hora_actual never passes hora_fin.
    ''' </summary>
    Private Sub ConfigurarJornadaLaboral()
        Dim dataTable As DataTableReader = _database.ConsultaBD_DataTableReader(Constantes.SELECT_HORAS_VALIDAS)
        Dim hora_inicio As Date
        Dim hora_fin As Date
        If dataTable.Read Then
            ' A stored value that lacks the SEPARADOR_DIAS marker gets SEPARADOR_HORAS_SS appended
            ' before CDate parses it. Values that already contain the marker are parsed unchanged.
            hora_inicio = CDate(IIf(dataTable("hora_inicio").ToString.Contains(Constantes.SEPARADOR_DIAS), dataTable("hora_inicio"), dataTable("hora_inicio") & Constantes.SEPARADOR_HORAS_SS))
            hora_fin = CDate(IIf(dataTable("hora_fin").ToString.Contains(Constantes.SEPARADOR_DIAS), dataTable("hora_fin"), dataTable("hora_fin") & Constantes.SEPARADOR_HORAS_SS))
            _slotMinutes = dataTable("intervalo")
        Else
            hora_inicio = CDate(Constantes.VALOR_DEFECTO_HORA_INICIO)
            hora_fin = CDate(Constantes.VALOR_DEFECTO_HORA_FIN)
            _slotMinutes = Constantes.VALOR_DEFECTO_INTERVALO_EN_MINUTOS
        End If
        dataTable.Close()
        'Columnas = turnos, Filas = horas
        gridAgenda.Columns.Add(Constantes.COLUMNA_CABECERA_HORAS, "")
        gridAgenda.Columns(gridAgenda.Columns.Count - 1).SortMode = DataGridViewColumnSortMode.NotSortable
        gridAgenda.Columns(gridAgenda.Columns.Count - 1).ReadOnly = 1
        gridAgenda.Columns(gridAgenda.Columns.Count - 1).DefaultCellStyle.SelectionBackColor = Color.Transparent

        'Filas con las horas
        Dim i As Integer = Constantes.FILA_INICIAL
        Dim hora_actual As Date = hora_inicio
        While hora_actual <= hora_fin
            Dim columnas As Integer = gridAgenda.Columns.Count
            For j As Integer = 2 To columnas
                gridAgenda.Rows.Add()
            Next

            For sTiempo As Integer = 2 To columnas
                ' RowCount - 2 skips the grid's last row, which is the trailing new-row entry
                ' while the grid allows adding rows. The time text goes into columns 0 to
                ' columnas-2 of that row.
                gridAgenda.Rows(gridAgenda.RowCount() - 2).Cells(sTiempo - 2).Value = hora_actual.ToShortTimeString
                gridAgenda.Rows(gridAgenda.RowCount() - 2).Cells(sTiempo - 2).Tag = ""
                gridAgenda.Rows(gridAgenda.RowCount() - 2).Cells(sTiempo - 2).Style = gridAgenda.RowHeadersDefaultCellStyle
                gridAgenda.Rows(gridAgenda.RowCount() - 2).Cells(sTiempo - 2).Style.BackColor = gridAgenda.ColumnHeadersDefaultCellStyle.BackColor
                gridAgenda.Rows(gridAgenda.RowCount() - 2).Cells(sTiempo - 2).ReadOnly = 1
            Next
            hora_actual = hora_actual.AddMinutes(_slotMinutes)
            i += 2
        End While
    End Sub

    ''' <summary>
    ''' Adds one row per slot and writes the time into its row header. The same times go into both
    ''' combos, so the grid rows and the combo items stay in step.
    ''' </summary>
    Private Sub ConfigurarJornadaLaboral2()
        cbo_HoraInicio.Items.Clear()
        cbo_HoraFin.Items.Clear()
        Dim dataTable As DataTableReader = _database.ConsultaBD_DataTableReader(Constantes.SELECT_HORAS_VALIDAS)
        Dim hora_inicio As Date
        Dim hora_fin As Date
        If dataTable.Read Then
            hora_inicio = CDate(IIf(dataTable("hora_inicio").ToString.Contains(Constantes.SEPARADOR_DIAS), dataTable("hora_inicio"), dataTable("hora_inicio") & Constantes.SEPARADOR_HORAS_SS))
            hora_fin = CDate(IIf(dataTable("hora_fin").ToString.Contains(Constantes.SEPARADOR_DIAS), dataTable("hora_fin"), dataTable("hora_fin") & Constantes.SEPARADOR_HORAS_SS))
            _slotMinutes = dataTable("intervalo")
        Else
            hora_inicio = CDate(Constantes.VALOR_DEFECTO_HORA_INICIO)
            hora_fin = CDate(Constantes.VALOR_DEFECTO_HORA_FIN)
            _slotMinutes = Constantes.VALOR_DEFECTO_INTERVALO_EN_MINUTOS
        End If
        dataTable.Close()

        'Filas con las horas
        Dim hora_actual As Date = hora_inicio
        While hora_actual <= hora_fin
            Dim columnas As Integer = gridAgenda.Columns.Count
            gridAgenda.Rows.Add()

            gridAgenda.Rows(gridAgenda.RowCount - 2).HeaderCell.Value = hora_actual.ToShortTimeString

            cbo_HoraInicio.Items.Add(hora_actual.ToShortTimeString)
            cbo_HoraFin.Items.Add(hora_actual.ToShortTimeString)
            hora_actual = hora_actual.AddMinutes(_slotMinutes)
        End While
        ' Row headers take the column header background so the time labels look like the top
        ' header band.
        gridAgenda.RowHeadersDefaultCellStyle.BackColor = gridAgenda.ColumnHeadersDefaultCellStyle.BackColor
    End Sub

    ''' <summary>
    ''' Walks the row headers from FILA_INICIAL and returns the row whose time equals hora_actual.
    ''' If there is no exact match, it returns the last row found earlier than hora_actual. If no
    ''' row is earlier, it returns ANTERIOR_HORA_ACT. The step is larger when the hours differ than
    ''' when only the minutes differ.
    ''' </summary>
    Private Function Hora_SiguienteFila(ByVal hora_actual As Date) As Integer
        Dim fila As Integer = Constantes.ANTERIOR_HORA_ACT
        Dim j As Integer = Constantes.FILA_INICIAL
        Dim lHora As Boolean = True
        While lHora And j < gridAgenda.Rows.Count
            ' The header holds the short-time text written by ConfigurarJornadaLaboral2, which is
            ' converted implicitly to a Date here.
            Dim hora As Date = gridAgenda.Rows(j).HeaderCell.Value
            If hora_actual.Hour > hora.Hour Then
                fila = j
                j += Constantes.FILA_INCREMENTO_DOS
            ElseIf hora_actual.Hour = hora.Hour Then
                If hora_actual.Minute > hora.Minute Then
                    fila = j
                    j += Constantes.FILA_INCREMENTO_UNO
                ElseIf hora_actual.Minute = hora.Minute Then
                    fila = j
                    lHora = Constantes.SALIR_BUCLE_CON_TRUE
                Else
                    j += Constantes.FILA_INCREMENTO_UNO
                End If
            Else
                j += Constantes.FILA_INCREMENTO_DOS
            End If
        End While
        Return fila
    End Function

    ''' <summary>
    ''' Ids 1 to 9 each get a fixed pastel colour. Every other id, including zero and negative ids,
    ''' gets AliceBlue.
    ''' </summary>
    Private Function Colorido(ByVal id_doctor As Integer) As Color
        If id_doctor = 1 Then
            Return Color.LightBlue
        ElseIf id_doctor = 2 Then
            Return Color.LightGoldenrodYellow
        ElseIf id_doctor = 3 Then
            Return Color.LightGreen
        ElseIf id_doctor = 4 Then
            Return Color.Coral
        ElseIf id_doctor = 5 Then
            Return Color.PeachPuff
        ElseIf id_doctor = 6 Then
            Return Color.Thistle
        ElseIf id_doctor = 7 Then
            Return Color.Cornsilk
        ElseIf id_doctor = 8 Then
            Return Color.LightCoral
        ElseIf id_doctor = 9 Then
            Return Color.LightSteelBlue
        Else
            Return Color.AliceBlue
        End If
    End Function


    ''' <summary>
    ''' Returns "nombre apellidos" for the doctor, or CADENA_VACIA when the query finds no row. The
    ''' id is added directly to the SQL text.
    ''' </summary>
    Private Function ObtenerNombre(ByVal id_doctor As Long) As String
        Dim doctor As String = Constantes.CADENA_VACIA
        Dim dataTable As DataTableReader = _database.ConsultaBD_DataTableReader(Constantes.SELECT_DOCTOR_BY_ID_DOCTOR & id_doctor)
        If dataTable.Read Then
            doctor = CStr(dataTable.Item("nombre") & Constantes.SEPARADOR_ESPACIO & dataTable.Item("apellidos"))
        End If
        dataTable.Close()
        Return doctor
    End Function

    ''' <summary>
    ''' For each doctor column from index 2 and each slot row, queries that doctor's schedule for
    ''' the displayed weekday and tests the slot time against every schedule record. The return
    ''' value is the lColorear of the last cell processed.
    ''' </summary>
    Public Function ColorearHorarioEmpleado() As Boolean
        Dim fecha = CDate(lblFecha.Tag)
        Dim sTiempo As String
        Dim eTiempo As String
        Dim id_doctor As Integer
        Dim lHora As Boolean = Constantes.TIEMPO_LECTURA
        Dim query As String
        Dim fila_ini As Integer = Constantes.FILA_INICIAL
        Dim fila_fin As Integer = Constantes.FILA_INICIAL
        Dim fecha_act = DateTime.Now
        Dim hora_act = DateTime.Now.Hour
        Dim diaSemana = fecha.DayOfWeek
        ' DayOfWeek.Sunday is 0, so it is mapped to Constantes.DOMINGO before being put in the
        ' schedule query.
        If diaSemana = DayOfWeek.Sunday Then
            diaSemana = Constantes.DOMINGO
        End If
        Dim lColorear = Constantes.COLOR_HUECO
        Dim fecha_ini As Date
        Dim fecha_fin As Date
        For doc = 2 To gridAgenda.Columns.Count - 1
            For fi = 2 To gridAgenda.Rows.Count() - 1 Step Constantes.SIG_FILA
                ' The column Name must parse as an integer doctor id. Otherwise this conversion
                ' throws.
                id_doctor = gridAgenda.Columns(doc).Name
                sTiempo = gridAgenda.Rows(fi).HeaderCell.Value
                ' Start and end are both the slot's own header time, so each cell is tested as a
                ' single instant.
                eTiempo = gridAgenda.Rows(fi).HeaderCell.Value
                lColorear = Constantes.COLOR_HUECO
                lHora = Constantes.TIEMPO_LECTURA
                query = Constantes.SELECT_HORARIO_DOCTOR1 & id_doctor & Constantes.SELECT_HORARIO_DOCTOR2 & CStr(diaSemana) & Constantes.SELECT_HORARIO_DOCTOR3

                Dim dataTable = _database.ConsultaBD_DataTableReader(query)
                While dataTable.Read
                    lColorear = Constantes.COLOR_HUECO
                    ' A null bound leaves fecha_ini or fecha_fin at the value from the previous
                    ' record or cell.
                    If IsDBNull(dataTable("hora_inicio")) = False Then
                        fecha_ini = CDate(dataTable("hora_inicio"))
                        fila_ini = fecha_ini.Hour
                    End If
                    If IsDBNull(dataTable("hora_fin")) = False Then
                        fecha_fin = CDate(dataTable("hora_fin"))
                        fila_fin = fecha_fin.Hour
                    End If
                    ' Takes one interval off the shift end so a slot only counts if it fits before
                    ' the shift closes. For example, with a 30-minute slot the minute part turns a
                    ' 14:00 end into 13:30, before any hour or second constants are applied.
                    Dim restado = New TimeSpan(Constantes.HORAS_INTERVALO, _slotMinutes, Constantes.SEGUNDOS_INTERVALO)
                    lColorear = Utilidades.Horarios.EstarDisponible(fecha_ini.TimeOfDay, fecha_fin.TimeOfDay.Add(-restado), CDate(sTiempo).TimeOfDay, CDate(eTiempo).TimeOfDay)
                    ' Matching records paint the cell in the text-box colour. The first record
                    ' that does not match sets lHora and stops reading, so the cell is later
                    ' greyed.
                    If lColorear = Constantes.COLOR_NO_HUECO Then
                        gridAgenda.Rows(fi).Cells(doc).Style.BackColor = _colorHelper.ObtenercolorTextBox
                    Else
                        lHora = Constantes.FONDO_OSCURO
                        Exit While
                    End If
                End While
                dataTable.Close()
                ' lHora ends True either from FONDO_OSCURO after a break or from TIEMPO_LECTURA
                ' when no record changed it. Either way the cell becomes DarkGray and overrides
                ' any colour set above.
                If lHora Then
                    gridAgenda.Rows(fi).Cells(doc).Style.BackColor = Color.DarkGray
                End If
            Next
        Next

        Return lColorear
    End Function

    ''' <summary>
    ''' The help path is the startup folder plus the form title, lowercased with spaces removed,
    ''' between the separator and the extension. For example, "Agenda General" becomes
    ''' "agendageneral". A panel title is only given when _filterText equals CADENA_NO_UF.
    ''' </summary>
    Private Sub cmd_Ayuda_Click(sender As Object, e As EventArgs) Handles cmd_Ayuda.Click
        Dim sTituloPanel As String = Constantes.CADENA_VACIA
        If _filterText = Constantes.CADENA_NO_UF Then
            sTituloPanel = Constantes.TITULO_AYUDA_GENERAL
        End If
        _resizer.AbrirAyuda(sTituloPanel, Application.StartupPath & Constantes.SEPARADOR_AYUDA & LCase(Replace(lblTitulo.Text, Constantes.SEPARADOR_ESPACIO, "")) & Constantes.SEPARADOR_AYUDA_EXT)
    End Sub

    Private Sub Bandera_Click(sender As Object, e As EventArgs) Handles Bandera.Click
        Dim VtnConfRegional As ConfRegional.frm_Principal
        ' The window comes from the Instance factory with this form's connection, disk, process,
        ' resizer and language, rather than from New.
        VtnConfRegional = ConfRegional.frm_Principal.Instance(_connection, _diskName, _procName, _resizer, _translationLanguage)
        VtnConfRegional.Show()
    End Sub

    Private Sub PanelTactil_Opening(sender As Object, e As EventArgs)
        AjustarPanelTactil()
    End Sub

    Private Sub AjustarPanelTactil()
    End Sub

    Private Sub PanelTactil_MouseClick(sender As Object, e As EventArgs)
    End Sub


    Private Sub gridAgenda_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) _
    Handles gridAgenda.CellPainting
        'Solo para pintar celdas fijas que tengan imagenes diseñadas a mano, por ejemplo los detalles 1-4 +
        If e.RowIndex = Constantes.ANTERIOR_HORA_ACT AndAlso e.ColumnIndex >= Constantes.FILA_INICIAL AndAlso e.ColumnIndex < gridAgenda.Columns(gridAgenda.Columns.Count - Constantes.FILA_INICIAL).Index Then
            ' A box 128 pixels wide, centred horizontally in the cell, covering the top half of
            ' the cell below a 1-pixel margin.
            Dim cuadroCentrado = New Rectangle(CInt(e.CellBounds.X + e.CellBounds.Width / 2 - 64),
                                               e.CellBounds.Y + 1, 128,
                                               CInt(e.CellBounds.Height / 2))

            ' A column with no image exits without setting Handled, so the grid paints that cell
            ' normally.
            Try
                'no pintar el cálculo si no tenemos datos en la tabla
                If _cellImages(e.ColumnIndex) Is Nothing Then Exit Sub
                'el cuadro alineado
                e.Paint(e.CellBounds, DataGridViewPaintParts.All)
                ' The default parts are painted first, then the image is drawn over them. Setting
                ' Handled stops the grid from painting over the image afterwards.
                e.Graphics.DrawImage(_cellImages(e.ColumnIndex), cuadroCentrado)
                e.Handled = True
            Finally

            End Try
        End If


    End Sub


End Class
