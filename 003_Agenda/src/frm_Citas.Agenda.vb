Imports System.Data.OleDb
Imports System.Threading
Imports ConfRegional.frm_Principal
Imports Utilidades
Imports System.Text

Partial Public Class frm_Citas
    Inherits System.Windows.Forms.Form

    ' Database

    Private Function SaveAppointment(ByVal txtNota As String) As Boolean

        ' The note text is split into a key/value dictionary, and an empty result means there is
        ' nothing to save, so the method returns False without touching the database.
        Dim diccionarioNota As Dictionary(Of String, String) =
        Utilidades.Notas.Split_Nota_Dictionary(txtNota)

        If diccionarioNota.Count = 0 Then
            Return False
        End If

        ' A note without an estadoAviso key counts as "0h", so it takes the first branch below and
        ' only updates ESTADOAVISO. The value is lower-cased before comparison.
        Dim estadoAviso As String = If(diccionarioNota.ContainsKey("estadoAviso"), diccionarioNota("estadoAviso").ToLower, "0h")
        Dim numCita As String = If(diccionarioNota.ContainsKey("numCita"), diccionarioNota("numCita"), String.Empty)

        If String.IsNullOrEmpty(numCita) Then
            Return False
        End If

        ' For each listed key present in the note, "key = value; " is appended. fecha is first
        ' reformatted by Notas.Formatear_Fecha_BDFirebird. The string always ends with " Id =
        ' numCita; ", for example " Id = 57; ".
        Dim txtCondicion As New StringBuilder
        Dim etiquetas As String() = {"numAviso", "numCita", "IdEmpleado", "fecha", "Hora", "codtie", "idEmp", "idDispSMS", "TelefAvisoSMS", ""}
        Dim guardado As Boolean

        For Each item As String In etiquetas
            If diccionarioNota.ContainsKey(item) Then
                Dim _valor As String = diccionarioNota(item)
                If item.Equals("fecha", StringComparison.Ordinal) Then _valor = Notas.Formatear_Fecha_BDFirebird(_valor)
                txtCondicion.Append(item).Append(" = ").Append(_valor).Append("; ")
            End If
        Next

        txtCondicion.Append(" Id = ").Append(numCita).Append("; ")
        ' guardado is set before the branches and never cleared, so once numCita is present the
        ' grid is repainted and True is returned.
        guardado = True

        If estadoAviso = "0h" Then
            ' The row filter matches TXTMENSAJE to numCita, and single quotes are doubled for the
            ' SQL literal, so O'1 becomes 'O''1'.
            _database.Update_BD_Local("CITAS", "ESTADOAVISO", MigrationType, IsMigration, "TXTMENSAJE = '" & numCita.Replace("'", "''") & "'", True, "", "", "", 0)
        ElseIf estadoAviso = "0y" Then
            _database.Update_BD_Local("CITAS", txtCondicion.ToString(), MigrationType, IsMigration, "TXTMENSAJE = '" & numCita.Replace("'", "''") & "'", True, "", "", "", 0)
        ElseIf Notas.EsNota_Cancelacion_Cita(_database, numCita) Then
            ' A cancellation note updates the existing row with the full condition, like "0y",
            ' instead of inserting a new one.
            _database.Update_BD_Local("CITAS", txtCondicion.ToString(), MigrationType, IsMigration, "TXTMENSAJE = '" & numCita.Replace("'", "''") & "'", True, "", "", "", 0)
        Else
            ' Only a new appointment gets fresh numbers: a global one and one counted within the
            ' day shown in lblFecha.Tag.
            Dim numCitaNueva As Long = ObtenerNumcita()
            Dim numCitaDia As Long = ObtenerNumCitaDia(CDate(lblFecha.Tag))
            txtCondicion.Append("").Append(numCitaNueva).Append("; ")
            txtCondicion.Append("").Append(numCitaDia).Append("; ")
            If diccionarioNota.ContainsKey("idDispSMS") = False Then
                txtCondicion.Append("")
            End If
            _database.Insert_BD_Local("CITAS", txtCondicion.ToString(), MigrationType, IsMigration, "")
        End If

        ' The grid is repainted for the day currently displayed, whatever date the note carried.
        If guardado Then PintarCuerpoMinVent(_database, gridAgenda, CDate(lblFecha.Tag))

        Return guardado
    End Function

    ''' <summary>
    ''' The file is written on a pool thread up to six times, waiting i × 200 ms before each try
    ''' (200, 400, … 1200 ms, 4.2 s in all). resultado is set inside the lambda and read after the
    ''' Await. Because this is Async Sub, callers cannot await it or observe its completion.
    ''' </summary>
    Public Async Sub crearArchivo(contenido As String, numDispositivos As Integer)

        For i As Integer = 1 To 6
            Dim resultado As Integer
            Await System.Threading.Tasks.Task.Run(
                        Sub()
                            Threading.Thread.Sleep(i * 200)
                            Try
                                EscribirFicheroMensajes("C:\TALTERIX\COMPON\MENSAJES_OUT\Mensajes_TALTERIX_AVISOS", contenido, numDispositivos)
                                resultado = 1
                            Catch
                                resultado = 0
                            End Try
                        End Sub)

            ' A successful write marks AVISOSMANUALES with ESTADO=A. After the sixth failure it is
            ' marked ESTADO=P.
            If resultado = 1 Then
                _database.Update_BD_Local("AVISOSMANUALES", "ESTADO=A,", MigrationType, IsMigration)
                Exit For
            ElseIf i >= 6 Then
                _database.Update_BD_Local("AVISOSMANUALES", "ESTADO=P,", MigrationType, IsMigration)
                Exit For
            End If

        Next
    End Sub


    Public Function ColorearHorarioEmpleado() As Boolean

        Dim fecha As Date = CDate(lblFecha.Tag)

        Dim columnaInicio As String
        Dim columnaFin As String
        Dim codEmp As Integer
        Dim colorea As Boolean = True
        Dim sql As String
        Dim horaInicio As Integer = 0
        Dim horaFin As Integer = 0

        Dim ahora As Date = Date.Now
        Dim horaActual As Integer = Date.Now.Hour

        Dim diaSemana As DayOfWeek = fecha.DayOfWeek

        ' Sunday is replaced by Constantes.DOMINGO so that it matches how DIASEMANA is stored in
        ' HORASEMPLEADOS.
        If diaSemana = DayOfWeek.Sunday Then diaSemana = Constantes.DOMINGO

        Dim noColorear As Boolean = True

        Dim dre As DataTableReader
        Dim hora1 As Date
        Dim hora As Date

        ' Each cell is checked separately. The row header Tag gives the employee and the column
        ' name gives the slot time. HORASEMPLEADOS is queried once per cell.
        For FilesBDFb As Integer = 0 To gridAgenda.Rows.Count - 1

            For column As Integer = 0 To gridAgenda.Columns.Count - 1

                codEmp = CInt(gridAgenda.Rows(FilesBDFb).HeaderCell.Tag)
                columnaInicio = gridAgenda.Columns(column).Name
                columnaFin = gridAgenda.Columns(column).Name

                noColorear = True

                sql = "SELECT HORAFINTURNO,HORAINITURNO FROM HORASEMPLEADOS WHERE IDEMPLEADO=" & codEmp & " and DIASEMANA=" & CInt(diaSemana)

                dre = _database.ConsultaBD_DataTableReader(sql)

                While (dre.Read())
                    colorea = True

                    If IsDBNull(dre.Item("HORAINITURNO")) = False Then
                        hora1 = CDate(dre.Item("HORAINITURNO"))
                        horaInicio = hora1.Hour
                    End If

                    If IsDBNull(dre.Item("HORAFINTURNO")) = False Then
                        hora = CDate(dre.Item("HORAFINTURNO"))
                        horaFin = hora.Hour
                    End If

                    ' The shift end is pulled back by one slot length, so with DurationMinutes 15
                    ' a shift ending at 14:00 is checked up to 13:45.
                    Dim tiempode = New TimeSpan(0, DurationMinutes, 0)

                    Dim hora11 = hora1.TimeOfDay
                    Dim hora22 = hora.TimeOfDay
                    colorea = Valida_Hora_Apertura(hora11, hora22.Add(-tiempode), TimeSpan.Parse(columnaInicio), TimeSpan.Parse(columnaFin))

                    'Salir cuando se encuentre un horario laboral
                    'para pintar de blanco, si no, seguir buscando
                    'otro horario...
                    If colorea = False Then
                        ' A False result from Valida_Hora_Apertura marks the slot as inside a
                        ' working shift, so the search stops and the cell keeps its colour.
                        noColorear = False
                        Exit While
                    End If
                End While

                dre.Close()

                If noColorear = True Then
                    'Colorear de gris los que NO trabajan este dia
                    gridAgenda.Rows.Item(FilesBDFb).Cells(column).Style.BackColor = Color.DarkGray
                End If

            Next
        Next


        ' The return value is the last Valida_Hora_Apertura result from the whole scan, or True if
        ' no shift row was ever read.
        Return colorea

    End Function

    Public Sub PantallaInicial()

        ' The order matters. Data loads first, then the header is built and given its background,
        ' and only then is the body painted for the date in lblFecha.Tag.
        CargarDatosMigracion()
        CargarDatosIniciales()
        CargarCabeceraMintervenc(_database, gridAgenda, DurationMinutes)
        ColocarFondoCabeceraCitas(_database, gridAgenda)
        PintarCuerpoMinVent(_database, gridAgenda, CDate(lblFecha.Tag))

        'indice de inicio del scroll del grid
        Dim indiceHora As Integer = ColocarScrollHora(gridAgenda, Date.Now)
        gridAgenda.FirstDisplayedScrollingColumnIndex = indiceHora
        'fin de inicio del scroll

        PintarFondoFrame(ClientCode2, Frame4)
        colorfoco = _colorizer.ObtenerColor_Foco

        ' Rows share the grid height below the header evenly. For example, (600 − 40) / 7 gives
        ' 80. The guard avoids dividing by zero when there are no rows.
        If gridAgenda.Rows.Count > 0 Then
            Dim alto As Integer = CInt((gridAgenda.Height - gridAgenda.ColumnHeadersHeight) / gridAgenda.Rows.Count)

            For Each fila As DataGridViewRow In gridAgenda.Rows
                fila.Height = alto
            Next

        End If

        lblHora.Text = System.DateTime.Now.ToShortTimeString()

    End Sub

    Private Sub OnHelpClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Ayuda.Click
        Dim FicheroAyuda As String = ""

        ' Only ClientCode2 "T" names a specific help file. Otherwise an empty name is passed along
        ' with a path built from the title, so "Agenda Citas" gives \Ayuda\citas.htm.
        If ClientCode2 = "T" Then
            FicheroAyuda = "Citas_Sucursal.htm"
        End If

        _resizer.AbrirAyuda(FicheroAyuda, Application.StartupPath & "\Ayuda\" & LCase(Replace(lblTitulo.Text, "Agenda ", "")) & ".htm")
    End Sub

    Private Sub OnOpenMainFormClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bandera.Click
        Dim frmPrincipal As ConfRegional.frm_Principal = ConfRegional.frm_Principal.Instance(_mainConnection, _userName, _userPassword, _resizer, TranslationLanguage)
        frmPrincipal.Show()
    End Sub

    Private Sub OnNextDayClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDiaMas.Click
        Dim diaDataLista As Date = CDate(lblFecha.Tag)
        diaDataLista = diaDataLista.AddDays(1)
        ' Tag is set before Text because changing Text fires OnDateTextChanged, which reads the
        ' date from Tag to repaint the grid.
        lblFecha.Tag = diaDataLista
        lblFecha.Text = diaDataLista.ToLongDateString()
    End Sub

    Private Sub OnPreviousDayClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDiaMenos.Click
        Dim diaDataLista As Date = CDate(lblFecha.Tag)
        diaDataLista = diaDataLista.AddDays(-1)
        lblFecha.Tag = diaDataLista
        lblFecha.Text = diaDataLista.ToLongDateString()
    End Sub

    Private Sub OnDateTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFecha.TextChanged
        ' Both day buttons repaint the agenda through this handler, and no repaint happens if the
        ' text does not change.
        PintarCuerpoMinVent(_database, gridAgenda, CDate(lblFecha.Tag))
    End Sub
End Class
