' Builds the appointment export for this form. ExportarAgenda reads appointments dated from
' yesterday onward, together with their delivered services and client, and appends one tagged text
' record per appointment to ExportContent. For appointments that are not accepted, it calls
' obtenerServicioXCodExportar to put service names into the record's operator field. An
' appointment with no reference in email_aviso gets a new GUID, which is written back to the
' database before its record is built, so later exports read the same reference.
Imports Utilidades

Partial Public Class frm_Citas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one tagged record per appointment dated from yesterday onward to ExportContent.
    ''' Appointments without a reference get one here, and it is saved to the database.
    ''' </summary>
    Public Sub ExportarAgenda()


        ' The left join with servicios_prestados gives one row per delivered service, so one
        ' appointment can span several rows. The persona columns are null when no client matches.
        Dim sSql As String = "SELECT citas.numcita, persona.nombre, persona.apellidos, citas.fecha, citas.hora_prevista, citas.pendientepago, 
                                        citas.estado, citas.cod_empresa, servicios_prestados.fecha AS fecha_servicio_aceptado, servicios_prestados.citacliente, citas.email_aviso,
                                        citas.Operador
                                        FROM citas LEFT OUTER JOIN
                                        servicios_prestados ON citas.numcita = servicios_prestados.numcita LEFT OUTER JOIN
                                        persona ON citas.codcli = persona.codigo
                                        WHERE (citas.fecha >= '" & Format(DateTime.Now.AddDays(-1), _dateFormat) & "') "
        Dim miDataTableReader As DataTableReader = _database.ConsultaBD_DataTableReader(sSql)
        Dim isNuevoId As Boolean = 1
        Dim codmincu As Long = 0
        Dim str, inicio, fin, operador, idcita As String
        Dim codmovil As Integer
        Dim enviosms As Boolean

        ' Each row is compared only with the previous row's numcita, kept in codmincu, so repeated
        ' rows are skipped only when they come one after another.
        While miDataTableReader.Read
            Dim nota As String = miDataTableReader("numcita").ToString()
            ' Only the first row of each appointment is written, so each one needs the operator name.
            isNuevoId = (codmincu <> CLng(miDataTableReader("numcita")))
            ' The start is always the appointment's date at 08:00:00. The end and str both take
            ' the full hora_prevista timestamp.
            inicio = Format(miDataTableReader("fecha"), "yyyy-MM-dd 08:00:00")
            fin = Format(miDataTableReader("hora_prevista"), "yyyy-MM-dd HH:mm:ss")
            str = Format(miDataTableReader("hora_prevista"), "yyyy-MM-dd HH:mm:ss")
            Dim prioridad As Integer = 500
            idcita = IIf(IsDBNull(miDataTableReader("email_aviso")), "", miDataTableReader("email_aviso").ToString())
            enviosms = IIf(IsDBNull(miDataTableReader("pendientepago")), False, CBool(miDataTableReader("pendientepago")))
            ' A true pendientepago gives CODMOVIL 3. A false or null value gives 2.
            codmovil = IIf(enviosms, 3, 2)
            operador = ""
            ' A null estado counts as not accepted. Accepted appointments carry only the stored
            ' Operador text. Other appointments get the operator name, the service names and
            ' email_aviso on separate lines.
            If If(IsDBNull(miDataTableReader("estado")), False, CInt(miDataTableReader("estado")) = enumEstadoCita.Aceptada) Then
                operador = If(IsDBNull(miDataTableReader("Operador")), "", miDataTableReader("Operador").ToString().Replace(vbCrLf, " "))
            Else
                If (isNuevoId = True) Then
                    operador = EmbeddedData.AppointmentQueries.ObtenerOperador(_database, CLng(miDataTableReader("Operador"))) & vbCrLf
                    isNuevoId = False
                End If
                operador = operador + obtenerServicioXCodExportar(CInt(miDataTableReader("numcita")))
                If (IsDBNull(miDataTableReader("email_aviso")) = False) Then
                    operador = operador & vbCrLf & miDataTableReader("email_aviso").ToString().Replace(vbCrLf, " ")
                End If

            End If


            ' Only the first row of each numcita gets past this check. A newly generated reference
            ' is saved before the record is written, but it is not added to operador, which was
            ' built from the value read earlier.
            If (codmincu = CLng(miDataTableReader("numcita"))) = False Then
                codmincu = CLng(miDataTableReader("numcita"))
                If String.IsNullOrEmpty(idcita) Then
                    idcita = Guid.NewGuid.ToString
                    _database.Update_BD_Local("citas", "email_aviso='" & idcita & "'", MigrationType, IsMigration, "numcita=" & codmincu, False, "", "", "", 0)
                End If

                Dim textoCita = "CITA " & idcita & ","
                Dim tags() As String = {"PROGRAMAFECHATAG>>", inicio, "PROGRAMAHORATAG>>", fin, "MENSAJETAG>>", nota, "ESTADOTAG>>-1"}
                Dim strTag As String = String.Concat(tags)

                ' The record is CITA and the reference, then the quoted tag block, then this
                ' comma-separated parameter list closed by a quote. Line breaks in operador become
                ' spaces here.
                Dim parametros() As String = {"UNICODE=1,NUMREF=", idcita, ",CODMINCUENTA=", nota, ",FECHANACIMIENTO=", inicio, ",", fin, ",", str, ",", CStr(prioridad), ",", operador.Replace(vbCrLf, " "), ",CODMOVIL=", CStr(codmovil), ","}
                Dim strParam As String = String.Concat(parametros)

                Dim registro() As String = {textoCita, "'", strTag, "'", strParam, "'"}
                Dim strRegistro As String = String.Concat(registro)
                ExportContent &= strRegistro
            End If

        End While

        miDataTableReader.Close()
    End Sub
    Public Function obtenerServicioXCodExportar(numcita As Integer) As String
        ' Lists the appointment's delivered services dated before tomorrow, then looks up each
        ' name with a separate query per row.
        Dim sSql As String = String.Concat("SELECT * FROM servicios_prestados inner join servicios on servicios_prestados.codservicio = servicios.codservicio      WHERE numcita=", CStr(numcita), "  AND fecha <' ", Format(DateTime.Now.AddDays(1), _dateFormat), "'")
        Dim miDataTableReaderServ As DataTableReader = _database.ConsultaBD_DataTableReader(sSql)
        Dim text As String = ""
        While miDataTableReaderServ.Read
            If (IsDBNull(miDataTableReaderServ("codservicio")) = False) Then
                Dim miDataTableReaderNombreServ As DataTableReader = _database.ConsultaBD_DataTableReader("SELECT nombre FROM servicios WHERE codservicio=" & miDataTableReaderServ("codservicio"))
                If (miDataTableReaderNombreServ.Read) Then
                    text &= miDataTableReaderNombreServ("nombre") & vbCrLf
                End If
                miDataTableReaderNombreServ.Close()
            End If
        End While
        miDataTableReaderServ.Close()
        ' Only the line break after the last name is cut. Text of 2 characters or fewer is
        ' returned unchanged.
        If (text.Length > 2) Then
            ' For example, A + CRLF + B + CRLF (6 characters) becomes A + CRLF + B, so the names
            ' stay separated by line breaks.
            text = text.Substring(0, text.Length - 2)
            text.Replace(vbCrLf, " ")
        End If
        Return text
    End Function
End Class
