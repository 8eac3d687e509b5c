Imports System.Data.OleDb
Imports FireSharp.Interfaces
Imports Utilidades

Partial Public Class frm_General
    Inherits System.Windows.Forms.Form

    'Datos de la empresa (CargarDatosIniciales)
    Private idMesERP As Long
    Private iso As String
    Private nombrePais As String
    Private existeIntegracionERP As Boolean

    ''' <summary>
    ''' Keeps the connection, disk, processor, resizer and language in fields before
    ''' InitializeComponent runs. It then colours the form and rescales it between the size returned
    ''' by ObtenerDimensiones and the form's designed size. Translation happens last and only when a
    ''' language is given.
    ''' </summary>
    Public Sub New(conexion As OleDbConnection, disco As String, proc As String, tamaño As Utilidades.Redimensionar, idiomaTrad As String)
        _connection = conexion
        _diskName = disco
        _procName = proc
        _resizer = tamaño
        _translationLanguage = idiomaTrad
        _cellImages = New List(Of System.Drawing.Image)

        InitializeComponent()

        ' The colour helper is keyed by the executing assembly's name, a dot, and the form's full
        ' type name.
        _colorHelper = New Utilidades.Colorear(_connection, _diskName, _procName, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & "." & Me.GetType.ToString)
        _colorHelper.ColorearFormulario(Me)
        ' _savedWidth and _savedHeight are handed to ObtenerDimensiones before CambiarTamaño uses
        ' them as the second pair of sizes.
        _resizer.ObtenerDimensiones(_savedWidth, _savedHeight)
        _resizer.CambiarTamaño(Me, Me.Width, Me.Height, _savedWidth, _savedHeight, False)
        ' After scaling, the saved size is taken from the form's real size, which becomes the
        ' baseline for the ResizeEnd and Resize handlers.
        _savedWidth = Me.Width
        _savedHeight = Me.Height

        ' An empty language string skips translation.
        If _translationLanguage <> "" Then
            _languages = New Utilidades.Idiomas
            _languages.TraducirFormulario(_connection, Me)
        End If
    End Sub

    ''' <summary>
    ''' A form is built only on the first call. Later calls bring the existing window to the front
    ''' and ignore every argument.
    ''' </summary>
    Public Shared ReadOnly Property Instance(conexion As OleDbConnection, disco As String, proc As String, tamaño As Utilidades.Redimensionar, idiomaTrad As String) As frm_General
        Get
            ' Only the first call builds the form. The shared _instance is reused after that.
            If _instance Is Nothing Then
                _instance = New frm_General(conexion, disco, proc, tamaño, idiomaTrad)
            Else
                _instance.Activate()
            End If
            Return _instance
        End Get
    End Property

#Region "Móviles"
    Private ReadOnly Property Client As IFirebaseClient
        Get
            ' The Firebase connection is opened lazily on first access. After
            ' QuitarEscuchadorFireBase clears the field, the next access opens a new one.
            If _firebaseClient Is Nothing Then _firebaseClient = FuncionesFirebase.AbrirConexionFireBase()
            Return _firebaseClient
        End Get
    End Property

    ''' <summary>Arranca la escucha de los móviles cuando hay algún dispositivo dado de alta.</summary>
    Private Sub cargarcomanderos()
        ' The timer runs only when ObtenerIdUnicoDispositivos returns a non-empty id, so with no
        ' device nothing is polled.
        tmrAndroid.Enabled = ObtenerIdUnicoDispositivos() <> ""
    End Sub

    Private Sub EscucharMoviles(sender As Object, e As EventArgs) Handles tmrAndroid.Tick
        ' The device id is queried again on every tick rather than cached.
        EscucharFireBase(ObtenerIdUnicoDispositivos())
    End Sub

    Private Sub QuitarEscuchadorFireBase()
        ' The timer is stopped before the references are dropped, so no further tick uses the old
        ' stream or client.
        tmrAndroid.Enabled = False
        _eventStream = Nothing
        _firebaseClient = Nothing
    End Sub
#End Region

#Region "Rejilla"
    ''' <summary>Filas de la rejilla: un tramo horario por fila, con el horario de cada empleado.</summary>
    Private Sub CargarGrid()
        ' The working-day setup runs before the employee schedules are coloured.
        ConfigurarJornadaLaboral2()
        ColorearHorarioEmpleado()
    End Sub

    ''' <summary>Marca en el calendario los días del mes que tienen citas.</summary>
    Private Sub CargaMes()
        ' lblFecha.Tag holds the date being shown; only its month and year are used here.
        Dim fecha As Date = CDate(lblFecha.Tag)
        ' Old bold dates are removed first, so moving to another month leaves none of the previous
        ' marks.
        MonthCalendar1.RemoveAllBoldedDates()
        ' Every distinct date in H_CITA is read, and the month and year filter runs on the client.
        ' For example, with a Tag in March, only that March's dates become bold. Rows whose Fecha
        ' is not a date are skipped.
        Dim comando As New OleDbCommand("SELECT DISTINCT Fecha FROM H_CITA", _connection)
        Dim tabla As New DataTable()
        Dim adaptador As New OleDbDataAdapter(comando)
        adaptador.Fill(tabla)
        For Each fila As DataRow In tabla.Rows
            If IsDate(fila("Fecha")) AndAlso CDate(fila("Fecha")).Month = fecha.Month AndAlso CDate(fila("Fecha")).Year = fecha.Year Then MonthCalendar1.AddBoldedDate(CDate(fila("Fecha")))
        Next
        ' The calendar repaints the bold dates only after this call.
        MonthCalendar1.UpdateBoldedDates()
    End Sub

    ''' <summary>
    ''' Coloca las citas del día: en cada tramo ocupado, el Tag guarda los números de cita separados
    ''' por "||" y la celda muestra el motivo con el color de la cita.
    ''' </summary>
    Private Sub CargaClientes()
        Dim comando As New OleDbCommand("SELECT * FROM H_CITA WHERE Fecha = ?", _connection)
        ' The date is passed as a short date string, the same form AceptarCitaPanel writes into
        ' Fecha.
        comando.Parameters.AddWithValue("?", CDate(lblFecha.Tag).ToShortDateString)
        Dim tabla As New DataTable()
        Dim adaptador As New OleDbDataAdapter(comando)
        adaptador.Fill(tabla)
        For Each cita As DataRow In tabla.Rows
            ' Each employee has a column named by their id. An appointment whose employee has no
            ' column is skipped.
            Dim columna As DataGridViewColumn = gridAgenda.Columns(cita("_Empleado").ToString)
            If columna Is Nothing Then Continue For
            For Each fila As DataGridViewRow In gridAgenda.Rows
                ' Row headers hold slot start times. A slot is filled when its start is at or
                ' after Hora and before HoraFinal. For example, 09:00–10:00 with 30-minute rows
                ' fills 09:00 and 09:30 but not 10:00.
                If IsDate(fila.HeaderCell.Value) AndAlso CDate(fila.HeaderCell.Value) >= CDate(cita("Hora")) AndAlso CDate(fila.HeaderCell.Value) < CDate(cita("HoraFinal")) Then
                    Dim celda As DataGridViewCell = fila.Cells(columna.Index)
                    ' A cell still holding the CAD_BLANCO instance starts a fresh list; otherwise
                    ' the number is appended. For example, "12" becomes "12||15" when a second
                    ' appointment overlaps. The text and colour shown are those of the last
                    ' appointment written.
                    celda.Tag = If(celda.Tag Is Nothing OrElse celda.Tag Is CAD_BLANCO, "", celda.Tag & "||") & cita("NumCita").ToString
                    celda.Value = cita("Motivo").ToString
                    celda.ToolTipText = cita("Motivo").ToString
                    ' The colour is stored as an ARGB integer and alpha is forced to 255. A
                    ' non-numeric value leaves the colour ClearAgendaCells set.
                    If IsNumeric(cita("Color")) Then celda.Style.BackColor = Color.FromArgb(255, Color.FromArgb(CInt(cita("Color"))))
                End If
            Next
        Next
    End Sub

    Private Sub RefreshAgenda()
        ' Cells are cleared before reloading, so deleted or moved appointments disappear.
        ClearAgendaCells()
        CargaClientes()
    End Sub

    ''' <summary>Ajusta la letra de la rejilla al alto de sus filas.</summary>
    Private Sub AjustarFuente()
        If gridAgenda.Rows.Count = 0 Then Exit Sub
        ' The font size is 45% of the first row's height, with a floor of 6. For example, 40 px
        ' gives 18, and 10 px gives 4.5, which is raised to 6.
        Dim alto As Single = Math.Max(6.0F, gridAgenda.Rows(0).Height * 0.45F)
        gridAgenda.DefaultCellStyle.Font = New Font(gridAgenda.Font.FontFamily, alto)
    End Sub

    ''' <summary>Números de las citas que comparten el hueco actual; la primera queda en numCitaActual.</summary>
    Private Function CitasCompartidasInfo(ByRef numCitaActual As Long) As List(Of Long)
        Dim citas As New List(Of Long)
        ' Parts of the Tag that are not numeric are dropped. For example, "12||15" yields [12, 15]
        ' and sets numCitaActual to 12. An empty result leaves numCitaActual as passed in.
        For Each numero As String In Split(CStr(gridAgenda.CurrentCell.Tag), "||")
            If IsNumeric(numero) Then citas.Add(CLng(numero))
        Next
        If citas.Count > 0 Then numCitaActual = citas(0)
        Return citas
    End Function

    ''' <summary>Servicios de la cita, en la lista de la ventana de la cita.</summary>
    Private Sub cargarServicios(ByVal numCita As Long)
        Dim comando As New OleDbCommand("SELECT Motivo FROM H_CITA WHERE NumCita = ?", _connection)
        comando.Parameters.AddWithValue("?", numCita)
        ' ExecuteScalar runs on _connection as it is, without opening it. No row gives Nothing and
        ' a NULL Motivo gives DBNull; both leave the text empty.
        Dim motivo As Object = comando.ExecuteScalar()
        txt_mot.Text = If(motivo Is Nothing OrElse IsDBNull(motivo), "", CStr(motivo))
    End Sub

    ''' <summary>
    ''' Sin empleado, abre el panel de empleados para elegirlo; con él, se lo asigna a la cita abierta.
    ''' </summary>
    Private Sub CambiarEmpleado(ByVal boton As Button, ByVal empleado As String)
        ' CAD_BLANCO means no employee chosen yet. The picker panel opens where the edit panel
        ' sits.
        If empleado = CAD_BLANCO Then
            frEmpleadosMod.Location = fr_ModificarCita.Location
            frEmpleadosMod.Visible = True
        Else
            ' The employee value and fr_ModificarCita.Tag must both convert to Long. After the
            ' update, the button remembers the id, the picker hides and the grid reloads.
            Dim comando As New OleDbCommand("UPDATE H_CITA SET _Empleado = ? WHERE NumCita = ?", _connection)
            comando.Parameters.AddWithValue("?", CLng(empleado))
            comando.Parameters.AddWithValue("?", CLng(fr_ModificarCita.Tag))
            comando.ExecuteNonQuery()
            boton.Tag = empleado
            frEmpleadosMod.Visible = False
            RefreshAgenda()
        End If
    End Sub

    ''' <summary>Texto de exportación de las citas desde ayer (una línea por cita).</summary>
    Private Sub ExportarAgenda()
        ' All appointments are read, and only those dated from yesterday onward are kept.
        Dim comando As New OleDbCommand("SELECT NumCita, Fecha, Hora, HoraFinal, Motivo, _Empleado FROM H_CITA", _connection)
        Dim tabla As New DataTable()
        Dim adaptador As New OleDbDataAdapter(comando)
        adaptador.Fill(tabla)
        Dim texto As New System.Text.StringBuilder
        For Each cita As DataRow In tabla.Rows
            If IsDate(cita("Fecha")) AndAlso CDate(cita("Fecha")) >= Date.Today.AddDays(-1) Then
                ' One line per appointment, for example: CITA 12,'<date>
                ' 09:00-10:00','Cut',EMPLEADO=3. Line breaks inside Motivo become spaces so each
                ' appointment stays on one line.
                texto.Append("CITA ").Append(cita("NumCita")).Append(",'").Append(cita("Fecha")).Append(" ").Append(cita("Hora")).Append("-").Append(cita("HoraFinal")).Append("','").Append(cita("Motivo").ToString.Replace(vbCrLf, " ")).Append("',EMPLEADO=").Append(cita("_Empleado")).Append(vbCrLf)
            End If
        Next
        ' The text and target name are only stored here; callers write them afterwards through
        ' crearArchivo.
        _exportContent = texto.ToString
        _exportFileName = ResolveExistingDirectory()
    End Sub
#End Region

#Region "Eventos"
    Private Sub CerrarCalendario(sender As Object, e As EventArgs) Handles Button2.Click
        fr_calendar.Visible = False
        ' The button panel was disabled by MostrarCalendario and is re-enabled when the calendar
        ' closes.
        fr_botones.Enabled = True
    End Sub

    Private Sub MostrarCalendario(sender As Object, e As EventArgs) Handles Button4.Click
        fr_calendar.Top = 0
        fr_calendar.Left = 0
        fr_calendar.Visible = True
        fr_botones.Enabled = False
    End Sub

    Private Sub AbrirAgendaDelDia(sender As Object, e As EventArgs) Handles Button5.Click
        ' The other agenda is opened with the same connection, resizer and language settings
        ' before this form closes.
        Dim frm As frm_Citas = frm_Citas.Instance(_connection, _diskName, _procName, _resizer, _translationLanguage)
        frm.Show()
        Me.Close()
    End Sub

    Private Sub ElegirFecha(sender As Object, e As DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        ' The Tag is set before the Text because the Text change reloads the agenda from the Tag.
        ' With a range selected, the last day is used.
        lblFecha.Tag = MonthCalendar1.SelectionEnd
        lblFecha.Text = MonthCalendar1.SelectionEnd.ToLongDateString
        fr_calendar.Visible = False
        fr_botones.Enabled = True
    End Sub

    Private Sub MostrarHora(sender As Object, e As EventArgs) Handles tmrHora.Tick
        lblHora.Text = DateTime.Now.ToString(FORM_HORA)
    End Sub

    ''' <summary>La fecha parpadea mientras la agenda muestra otro día que no es hoy.</summary>
    Private Sub ParpadeoFecha(sender As Object, e As EventArgs) Handles Timer_color.Tick
        ' On today the label stays white. On any other day each tick toggles between white and
        ' yellow, and any other colour resets to white.
        If CDate(lblFecha.Tag).Date = Date.Today Then
            lblFecha.BackColor = Color.White
        ElseIf lblFecha.BackColor = Color.White Then
            lblFecha.BackColor = Color.Yellow
        Else
            lblFecha.BackColor = Color.White
        End If
    End Sub

    Private Sub ElegirColor(sender As Object, e As EventArgs) Handles btnColor.Click, lblColor.Click
        Dim dialogo As New ColorDialog()
        If dialogo.ShowDialog() = DialogResult.OK Then
            ' The colour is kept as an ARGB integer string, which AceptarCitaPanel stores with the
            ' appointment. A cancelled dialog keeps the previous choice.
            lblColor.Tag = CStr(dialogo.Color.ToArgb)
            lblColor.BackColor = dialogo.Color
        End If
    End Sub

    Private Sub ElegirEmpleado(sender As Object, e As EventArgs) Handles btn_CambiarEmpleado.Click
        ' Passing CAD_BLANCO makes CambiarEmpleado open the picker instead of assigning anyone.
        CambiarEmpleado(btn_CambiarEmpleado, CAD_BLANCO)
    End Sub

    ''' <summary>Botones de empleados del panel de cambio de empleado.</summary>
    Private Sub CargarEmpleados(sender As Object, e As EventArgs) Handles panelEmpleados.Load
        Dim lista As New List(Of Object)
        ' One button is built per doctor row, coloured by Colorido from its id and valued with the
        ' id as a string. Each button's click goes to EmpleadoElegido. When no reader is returned,
        ' the panel shows an empty list.
        Dim dr As DataTableReader = _database.ConsultaBD_DataTableReader("SELECT id_doctor, nombre, apellidos FROM doctores")
        While dr IsNot Nothing AndAlso dr.Read
            objPanel_Empleado = New PanelTactil.ObjetoPanel
            objPanel_Empleado.TextoLabel = dr("nombre") & vbCrLf & dr("apellidos")
            objPanel_Empleado.ColorBoton = Colorido(CInt(dr("id_doctor")))
            objPanel_Empleado.Valor = dr("id_doctor").ToString
            AddHandler objPanel_Empleado.ClickBoton, AddressOf EmpleadoElegido
            lista.Add(objPanel_Empleado)
        End While
        If dr IsNot Nothing Then dr.Close()
        panelEmpleados.MostrarLista(lista)
    End Sub

    Private Sub EmpleadoElegido(sender As Object, objeto As PanelTactil.ObjetoPanel)
        ' The chosen button's id is saved as the employee of the appointment in
        ' fr_ModificarCita.Tag.
        CambiarEmpleado(btn_CambiarEmpleado, CStr(objeto.Valor))
    End Sub

    Private Sub GuardarColorEmpleados(sender As Object, e As EventArgs) Handles panelEmpleados.ColorActivadoChanged
        ' The panel's colour switch is stored as 1 or 0 in Valor_Ent.
        _database.Update_BD_Local(TABLA_PARAMETROS, "Valor_Ent=" & IIf(panelEmpleados.ColorActivado, 1, 0) & ",", _migrationStore, _isMigration)
    End Sub

    Private Sub MotivoConFoco(sender As Object, e As EventArgs) Handles txtMotivo.GotFocus
        txtMotivo.BackColor = _colorHelper.ObtenerColor_Foco
    End Sub

    Private Sub MotivoSinFoco(sender As Object, e As EventArgs) Handles txtMotivo.LostFocus
        txtMotivo.BackColor = _colorHelper.ObtenercolorTextBox
    End Sub

    Private Sub CitaCambiada(sender As Object, e As EventArgs) Handles txtObsv.TextChanged, txt_mot.TextChanged
        ' LoadAppointment turns the flag off while it fills these boxes, so only user edits reach
        ' this line.
        If _isValidationEnabled Then btn_update.Visible = True
    End Sub

    ''' <summary>Reserva con motivo desde el panel de la agenda: guarda la cita en H_CITA.</summary>
    Private Sub AceptarCitaPanel(sender As Object, e As EventArgs) Handles cmdAceptarCita.Click
        ' An appointment without a reason is refused before anything is written.
        If txtMotivo.Text.Length = 0 Then
            MsgBox("Debe justificar el motivo de la cita")
            Exit Sub
        End If
        Dim comando As New OleDbCommand("INSERT INTO H_CITA (NumCita, _Empleado, Motivo, Hora, HoraFinal, Fecha, Color) VALUES (?, ?, ?, ?, ?, ?, ?)", _connection)
        ' The new row takes its employee from the current column's name and its times from the
        ' last selection. The reason gets " Email:" plus the address when one is typed. The colour
        ' is the picked one, or Colorido(0) when nothing was picked.
        comando.Parameters.AddWithValue("?", ObtenerSiguienteId(_database))
        comando.Parameters.AddWithValue("?", CLng(gridAgenda.Columns(gridAgenda.CurrentCell.ColumnIndex).Name))
        comando.Parameters.AddWithValue("?", txtMotivo.Text & If(txtEmail.Text.Length > 0, " Email:" & txtEmail.Text, ""))
        comando.Parameters.AddWithValue("?", _selectedStartTime)
        comando.Parameters.AddWithValue("?", _selectedEndTime)
        comando.Parameters.AddWithValue("?", CDate(lblFecha.Tag).ToShortDateString)
        comando.Parameters.AddWithValue("?", If(lblColor.Tag Is Nothing, Colorido(0).ToArgb.ToString, CStr(lblColor.Tag)))
        comando.ExecuteNonQuery()
        ' The reason panel is reset and closed, and the grid is re-enabled and reloaded.
        txtMotivo.Text = ""
        fr_motivo.Visible = False
        gridAgenda.Enabled = True
        RefreshAgenda()
    End Sub

    ''' <summary>Listado de la agenda del día: una fila por hueco ocupado (hora, columna y texto).</summary>
    Private Sub ImprimirAgenda(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        Dim informe As New frmGrafico_Nube
        informe.Titulo = lblFecha.Text
        For Each fila As DataGridViewRow In gridAgenda.Rows
            For Each celda As DataGridViewCell In fila.Cells
                ' Column 0 and empty cells are skipped. For example, a 09:00 row with "Cut" under
                ' employee "Ana" gives 09:00 / Ana / Cut.
                If celda.Value IsNot Nothing AndAlso CStr(celda.Value) <> "" AndAlso celda.ColumnIndex > 0 Then
                    informe.tabla.Add(New DatosListados With {.Texto1 = CStr(fila.HeaderCell.Value), .Texto2 = gridAgenda.Columns(celda.ColumnIndex).HeaderText, .Texto3 = CStr(celda.Value)})
                End If
            Next
        Next
        informe.Show()
    End Sub
#End Region

End Class
