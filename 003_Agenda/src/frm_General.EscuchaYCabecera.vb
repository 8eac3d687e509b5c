Imports System.Data.SqlClient
Imports System.Data.Sql
Imports Buscar_FMT
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Math
Imports System.ComponentModel.Design
Imports System.Resources
Imports Newtonsoft.Json
Imports System.Reflection
Imports System.Security.Cryptography
Imports FireSharp.Config
Imports FireSharp.Response
Imports Buscar


Partial Public Class frm_General
    Inherits System.Windows.Forms.Form

    Private Function ResolveAgendaAssembly(sender As Object, args As ResolveEventArgs) As Assembly
        Dim nombreEnsamblado As New AssemblyName(args.Name)
        If nombreEnsamblado.Name = "" Then
            Dim rutaEnsamblado As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "", nombreEnsamblado.Name & "")
            ' Returns Nothing when no file is loaded, which leaves the assembly unresolved by this
            ' handler.
            If File.Exists(rutaEnsamblado) Then Return Assembly.LoadFrom(rutaEnsamblado)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the node at ruta and, for a "General" or "Agenda" payload, applies its fields to the
    ''' local database. A body of "null" or an empty JSON object does nothing. Any exception is
    ''' swallowed, so a failed read or a malformed payload leaves the data unchanged. The method has
    ''' no Await, so it runs to completion on the calling thread.
    ''' </summary>
    Public Async Sub EscucharFireBase(ruta As String)
        Try
            Dim respuesta As FirebaseResponse = Client.Get(ruta)
            Dim contenido As String = respuesta.Body

            If contenido <> "null" Then
                If Not EsJSONVacio(contenido) Then
                    Dim dic As Dictionary(Of String, Object) = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(contenido)
                    Dim BD As String
                    Dim campos As String

                    If dic.ContainsKey("tabla") Then
                        BD = dic.Item("tabla")
                    Else
                        ' A payload without "tabla" maps to "nulo", which the Select Case returns
                        ' on.
                        BD = "nulo"
                    End If

                    If dic.ContainsKey("campos") Then
                        campos = dic.Item("campos")
                    Else
                        campos = Nothing
                    End If

                    Select Case BD
                        Case "General"
                            Dim campoSql As New Text.StringBuilder
                            Dim arrayCampos As String() = "Codigo Nombre CodigoArticulo ctd Hora Lunes Martes Miercoles Jueves Viernes Sabado Domingo Obs CodigoPadre Sentido".Split()
                            ' The split only sizes the array to 15 entries. The loop uses the
                            ' assigned names, so "CC" is written and "Codigo" is not.
                            arrayCampos(0) = "CodigoPadre"
                            arrayCampos(1) = "Nombre"
                            arrayCampos(2) = "CodigoArticulo"
                            arrayCampos(3) = "CC"
                            arrayCampos(4) = "ctd"
                            arrayCampos(5) = "Hora"
                            arrayCampos(6) = "Lunes"
                            arrayCampos(7) = "Martes"
                            arrayCampos(8) = "Miercoles"
                            arrayCampos(9) = "Jueves"
                            arrayCampos(10) = "Viernes"
                            arrayCampos(11) = "Sabado"
                            arrayCampos(12) = "Domingo"
                            arrayCampos(13) = "Obs"
                            arrayCampos(14) = "Sentido"

                            For Each campo As String In arrayCampos
                                If dic.ContainsKey(campo) Then
                                    Dim valor As String = dic.Item(campo)
                                    If campo.Equals("Obs") Then valor = Codificador(valor)
                                    ' Each field present in the payload becomes name='value', with
                                    ' single quotes doubled and a trailing comma.
                                    campoSql.Append(campo).Append("='").Append(valor.Replace("'", "''")).Append("',")
                                End If
                            Next

                            ' numero_BD supplies the Fecha value and is appended last, without a
                            ' comma.
                            If dic.ContainsKey("numero_BD") Then

                                Dim Observaciones As String = dic.Item("numero_BD")

                                campoSql.Append("Fecha").Append("=").Append("'" & Observaciones.Replace("'", "''") & "'")

                            End If

                            _database.Update_BD_Local("General", campoSql.ToString, _migrationStore, _isMigration, "",
                                     "", 0, True)
                            Return
                        Case "General_texto", "nulo"
                            Return
                        Case "Agenda"
                            ' An Agenda payload without "campos" writes nothing.
                            If campos IsNot Nothing Then

                                Dim campoSql As New Text.StringBuilder
                                Dim arrayCampos As String() = "Evento Recibo Comentario".Split()
                                arrayCampos(0) = "Evento"
                                arrayCampos(1) = "Recibo"
                                arrayCampos(2) = "Comentario"

                                For Each campo As String In arrayCampos
                                    If dic.ContainsKey(campo) Then
                                        Dim valor As String = dic.Item(campo)
                                        If campo.Equals("Obs") Then valor = Codificador(valor)
                                        ' Update_BD_Local quotes the value and doubles its quotes itself.
                                        campoSql.Append(campo).Append("=").Append(valor).Append(",")
                                    End If
                                Next

                                If dic.ContainsKey("numero_BD") Then

                                    ' Val keeps the leading number, so "12abc" targets Id = 12 and
                                    ' a non-numeric id targets Id = 0.
                                    Dim idRow As String = dic.Item("numero_BD")

                                    ' All three branches issue the same update, so the tests only
                                    ' decide whether it runs. Evento and Recibo match as
                                    ' substrings, but Comentario must match exactly. For example,
                                    ' "Comentario,Recibo" updates through the Recibo test, while
                                    ' "Comentarios" updates nothing.
                                    If (campos.Contains("Evento")) Then
                                        _database.Update_BD_Local("Agenda", campoSql.ToString, _migrationStore, _isMigration, "Id = " & Val(idRow))
                                    ElseIf (campos.Equals("Comentario")) Then
                                        _database.Update_BD_Local("Agenda", campoSql.ToString, _migrationStore, _isMigration, "Id = " & Val(idRow))
                                    ElseIf (campos.Contains("Recibo")) Then
                                        _database.Update_BD_Local("Agenda", campoSql.ToString, _migrationStore, _isMigration, "Id = " & Val(idRow))
                                    End If

                                End If
                            Else
                                Return
                            End If

                        Case Else
                            Return
                    End Select
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Parses datos with ConvertirDatos and returns False, writing nothing, when the result is
    ''' empty or has no record id. Otherwise it builds an assignment list from the known fields. It
    ''' then deletes, updates or upserts according to the action value. The upsert path inserts with
    ''' a fresh id and a day order when ExisteRegistro finds no record.
    ''' </summary>
    Private Function SaveDataLocally(datos As String) As Boolean
        Dim valores As Dictionary(Of String, String) = ConvertirDatos(datos)
        If valores.Count = 0 Then Return False

        Dim accion As String = If(valores.ContainsKey(""), valores("").ToLower(), "")
        Dim idRegistro As String = If(valores.ContainsKey(""), valores(""), Nothing)
        If String.IsNullOrEmpty(idRegistro) Then Return False

        Dim campoSql As New Text.StringBuilder
        Dim arrayCampos(9) As String
        arrayCampos(0) = ""
        arrayCampos(1) = ""
        arrayCampos(2) = ""
        arrayCampos(3) = ""
        arrayCampos(4) = ""
        arrayCampos(5) = ""
        arrayCampos(6) = ""
        arrayCampos(7) = ""
        arrayCampos(8) = ""
        arrayCampos(9) = ""

        Dim resultado As Boolean
        For Each campo As String In arrayCampos
            If valores.ContainsKey(campo) Then
                Dim valor As String = valores(campo)
                If campo.Equals("", StringComparison.OrdinalIgnoreCase) Then valor = Codificador(valor)
                campoSql.Append(campo).Append("").Append(valor.Replace("'", "''")).Append("")
            End If
        Next
        campoSql.Append("").Append(idRegistro.Replace("'", "''")).Append("")
        resultado = True

        If accion = "" Then
            _database.Update_BD_Local("", "", _migrationStore, _isMigration, "" & idRegistro.Replace("", "") & "", False, "", "", "", 0)
        ElseIf accion = "" Then
            _database.Update_BD_Local("", campoSql.ToString, _migrationStore, _isMigration, "" & idRegistro.Replace("", "") & "", False, "", "", "", 0)
        Else
            If ExisteRegistro(_database, idRegistro) Then
                _database.Update_BD_Local("", campoSql.ToString, _migrationStore, _isMigration, "" & idRegistro.Replace("", "") & "", False, "", "", "", 0)
            Else
                ' The new row takes the next free id and an order computed for the date shown in
                ' lblFecha.Tag.
                Dim nuevoId As Long = ObtenerSiguienteId(_database)
                Dim orden As Long = ObtenerOrdenFecha(_database, CDate(lblFecha.Tag))
                campoSql.Append("").Append(nuevoId).Append("")
                campoSql.Append("").Append(orden).Append("")
                If valores.ContainsKey("") = False Then campoSql.Append("")
                _database.Insert_BD_Local("", campoSql.ToString, _migrationStore, _isMigration, "")
            End If
        End If

        ' resultado is set True before the writes, so every path that reaches here reloads the
        ' clients and returns True.
        If resultado Then CargaClientes()
        Return resultado
    End Function

    Public Async Sub crearArchivo(contenido As String, numDispositivos As Integer)
    End Sub

    Public Sub PantallaInicial()

        ' Order matters here: migration state must be loaded before any write, and
        ' CargarDatosIniciales sets the date in lblFecha.Tag that later steps read.
        CargarDatosMigracion()
        CargarDatosIniciales()

        CargarCabeceraGrid()


        ' The grid is filled only when CargarCabeceraGrid produced columns, which requires at
        ' least one Clientes row.
        If gridAgenda.ColumnCount > 0 Then


            CargarGrid()
            CargaMes()
            CargaClientes()

            AjustarFuente()

            Dim fila As Integer = Hora_SiguienteFila(Date.Now)
            ' ANTERIOR_HORA_ACT means no row time is at or before now, so the view scrolls to row
            ' 9 instead.
            If fila = Constantes.ANTERIOR_HORA_ACT Then fila = 9
            gridAgenda.FirstDisplayedScrollingRowIndex = fila
            PintarFondoFrame(_filterText, Frame4)

        End If
        If _filterText <> Nothing Then
            ' Or does not short-circuit, and every operand is evaluated. Button5 appears when the
            ' filter lacks "Televenta" or names SGP or Sanidad, so "SGP Televenta" still shows it.
            If (_filterText.Contains("Televenta") = False) Or _filterText.Contains("SGP") Or _filterText.Contains("SGP_VE") Or _filterText.Contains("Sanidad") Then
                Button5.Visible = True
            End If
        End If
    End Sub

    Private Function ResolveExistingDirectory() As String
        Dim rutaComprobar As String = exportarDatos
        ' Returns exportarDatos only when that directory exists; otherwise it returns an empty
        ' string.
        If Directory.Exists(rutaComprobar) = False Then rutaComprobar = ""
        Return rutaComprobar
    End Function


    ''' <summary>
    ''' Rebuilds the columns from Clientes in Orden order, one per row, named by Codigo. The header
    ''' text joins Nombre, CC and the first 12 characters of Obs, followed by a dot. _cellImages
    ''' receives one entry per column in the same order, so gridAgenda_CellPainting can look up a
    ''' column's image by its column index.
    ''' </summary>
    Public Sub CargarCabeceraGrid()

        gridAgenda.Rows.Clear()
        gridAgenda.Columns.Clear()
        Dim imagen As Image
        _cellImages.Clear()


        Dim _dtReader As DataTableReader = _database.ConsultaBD_DataTableReader("Select*from Clientes order by Orden ASC")

        While _dtReader.Read = True

            Dim indiceColumna As Integer = gridAgenda.Columns.Add(_dtReader.Item("Codigo"), _dtReader.Item("Nombre") & _dtReader.Item("CC").ToString & Mid(_dtReader.Item("Obs").ToString, 1, 12) & ".")
            imagen = Nothing

            If IsDBNull(_dtReader.Item("Foto")) = False Then
                ' A photo is loaded only when the Foto name is longer than 5 characters and the
                ' file exists in the Fotos folder under the startup path.
                If _dtReader.Item("Foto").ToString.Length > 5 Then

                    If File.Exists(Application.StartupPath & "/Fotos/" & _dtReader.Item("Foto")) = True Then

                        imagen = Image.FromFile(Application.StartupPath & "/Fotos/" & _dtReader.Item("Foto"))

                    End If
                End If
            End If
            ' Nothing is added for a column without a photo, which keeps the list aligned with the
            ' column indexes.
            _cellImages.Add(imagen)

        End While

        _dtReader.Close()

        For Each columna As DataGridViewColumn In gridAgenda.Columns

            ' Autosizing is turned off and every column gets the same fill weight of 4.
            columna.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            columna.FillWeight = 4

        Next


    End Sub


End Class
