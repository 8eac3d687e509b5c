' Records deactivation reasons, repairs terminal fields in local tables and produces a
' deactivation code. GoTo10 drives the flow: the type from ObtenerTipoLic selects which of
' HasChanges, ComprobarFechas and CheckTrialPeriod run. When a check's 1/0 result equals a
' ResourceBuffer value, it calls SaveRegistration with an empty string and usually GuardarMotivo.
' Each SQL text is built by filling a string array at ResourceBuffer indices and concatenating it,
' with disco_num and Procedure passed through DecodeNumericChunks. RepararDatosTerminal relies on
' BuildTableKey, which mixes the current minute with a value read from _database and passed
' through Crypt.
Imports App.Resources
Partial Public Class Utilidades1
    ''' <summary>
    ''' Guarda el motivo de un corte en la BD/Logs
    ''' </summary>
    ''' <param name="motivo">Motivo de la desactivación</param>
    Public Sub GuardarMotivo(ByVal motivo As String)
        ' Single quotes in motivo are doubled so the text can sit inside a quoted SQL literal,
        ' e.g. "it's" becomes "it''s".
        Dim M As String = StringResources.ReadString(9331) + Replace(motivo, "'", "''")
        ' The array size and every slot index come from ResourceBuffer, so the order of pieces in
        ' the statement is set by those values, not by the order of these assignments.
        Dim partes As String() = StringArrays.Create(ResourceBuffer.ReadInt32(8252))
        partes(ResourceBuffer.ReadInt32(8256)) = StringResources.ReadString(9380)
        partes(ResourceBuffer.ReadInt32(8260)) = M
        partes(ResourceBuffer.ReadInt32(8264)) = StringResources.ReadString(9477)
        ' disco_num and Procedure each go through DecodeNumericChunks with the same resource
        ' string as second argument.
        partes(ResourceBuffer.ReadInt32(8268)) = DecodeNumericChunks(disco_num, StringResources.ReadString(9536))
        partes(ResourceBuffer.ReadInt32(8272)) = StringResources.ReadString(9553)
        partes(ResourceBuffer.ReadInt32(8276)) = DecodeNumericChunks(Procedure, StringResources.ReadString(9536))
        partes(ResourceBuffer.ReadInt32(8280)) = StringResources.ReadString(516)
        ' Joins the slots in index order and hands the statement to GrabacionBD; nothing is
        ' returned to the caller.
        _database.GrabacionBD(String.Concat(partes))
    End Sub
    ''' <summary>
    ''' Arregla los campos de los datos del terminal en las tablas
    ''' </summary>
    ''' <param name="tabla">Nombre de la tabla a arreglar</param>
    Public Sub RepararDatosTerminal(ByVal tabla As String)
        ' consultaUPD starts empty and is rebuilt twice, each time placing its previous value in
        ' one slot, so the second build extends the first.
        Dim consultaUPD As String = ""
        Dim preDatos As String = ""
        Dim campoUnidades As String = ""
        ' DatosTerminal and taquilla use the table name as second argument, so the written values
        ' depend on which table is repaired.
        Dim DatosTerminal As String = DecodeNumericChunks(disco_num, tabla)
        Dim taquillas As String = ""
        Dim taquilla As String = DecodeNumericChunks(Procedure, tabla)
        ' Any table name matching neither upper-cased resource string leaves preDatos,
        ' campoUnidades and taquillas empty, yet the update below still runs with those parts
        ' blank.
        Select Case UCase(tabla)
            Case StringResources.ReadString(8241)
                preDatos = StringResources.ReadString(8683)
                campoUnidades = StringResources.ReadString(9184)
                taquillas = StringResources.ReadString(9199)
            Case StringResources.ReadString(8666)
                preDatos = StringResources.ReadString(8694)
                campoUnidades = StringResources.ReadString(9214)
                taquillas = StringResources.ReadString(9237)
        End Select

        ' The key includes the current minute, so calls in different minutes produce different
        ' text.
        Dim permplit As String = BuildTableKey(StringResources.ReadString(4269), tabla)
        Dim partesUPD As String() = StringArrays.Create(ResourceBuffer.ReadInt32(8292))
        partesUPD(ResourceBuffer.ReadInt32(8296)) = consultaUPD
        partesUPD(ResourceBuffer.ReadInt32(8300)) = preDatos
        partesUPD(ResourceBuffer.ReadInt32(8304)) = StringResources.ReadString(9265)
        partesUPD(ResourceBuffer.ReadInt32(8308)) = permplit
        partesUPD(ResourceBuffer.ReadInt32(8312)) = StringResources.ReadString(5346)
        consultaUPD = String.Concat(partesUPD)
        Dim partesFecha As String() = StringArrays.Create(ResourceBuffer.ReadInt32(8316))
        partesFecha(ResourceBuffer.ReadInt32(8320)) = consultaUPD
        partesFecha(ResourceBuffer.ReadInt32(8324)) = preDatos
        partesFecha(ResourceBuffer.ReadInt32(8328)) = StringResources.ReadString(9260)
        ' The date is now plus a ResourceBuffer number of days, formatted by FormatDateCode and
        ' then passed with the table name through DecodeNumericChunks.
        partesFecha(ResourceBuffer.ReadInt32(8332)) = DecodeNumericChunks(FormatDateCode(DateTime.Now.AddDays(ResourceBuffer.ReadDouble(8336))), tabla)
        partesFecha(ResourceBuffer.ReadInt32(8344)) = StringResources.ReadString(5346)
        consultaUPD = String.Concat(partesFecha)
        ' Pairs campoUnidades with DatosTerminal and taquillas with taquilla, with resource
        ' separators between them.
        Dim partesDatos As String() = StringArrays.Create(ResourceBuffer.ReadInt32(8352))
        partesDatos(ResourceBuffer.ReadInt32(8356)) = campoUnidades
        partesDatos(ResourceBuffer.ReadInt32(8360)) = StringResources.ReadString(5986)
        partesDatos(ResourceBuffer.ReadInt32(8364)) = DatosTerminal
        partesDatos(ResourceBuffer.ReadInt32(8368)) = StringResources.ReadString(8743)
        partesDatos(ResourceBuffer.ReadInt32(8372)) = taquillas
        partesDatos(ResourceBuffer.ReadInt32(8376)) = StringResources.ReadString(5986)
        partesDatos(ResourceBuffer.ReadInt32(8380)) = taquilla
        partesDatos(ResourceBuffer.ReadInt32(8384)) = StringResources.ReadString(516)
        ' The Boolean arguments are ResourceBuffer values compared against zero; the three empty
        ' strings are passed through unchanged.
        _database.Update_BD_Local(tabla, consultaUPD, StringResources.ReadString(9318), ResourceBuffer.ReadInt32(8348) <> 0, String.Concat(partesDatos), ResourceBuffer.ReadInt32(8388) <> 0, "", "", "", ResourceBuffer.ReadInt32(8392))
    End Sub
    ''' <summary>
    ''' Crea y Cifra la parte de la clave que se envía al servidor
    ''' </summary>
    ''' <returns>Datos que se envían encriptados al servidor</returns>
    Private Function BuildTableKey(ByVal FechaLit As String, ByVal NumD As String) As String
        ' A resource string is prefixed when the minute's text length equals a ResourceBuffer
        ' value; for example minute 7 has length 1 and minute 42 has length 2.
        Dim minuto As String = IIf(DateTime.Now.Minute.ToString.Length = ResourceBuffer.ReadInt32(8396), StringResources.ReadString(3305) & DateTime.Now.Minute.ToString, DateTime.Now.Minute.ToString)
        ' Despite its name, segundo comes from the minute raised to a ResourceBuffer power, and
        ' each DateTime.Now call reads the clock again, so the values can straddle a minute
        ' boundary.
        Dim segundo As String = IIf((DateTime.Now.Minute ^ ResourceBuffer.ReadDouble(8400)).ToString.Length = ResourceBuffer.ReadInt32(8408), StringResources.ReadString(3305) & (DateTime.Now.Minute ^ ResourceBuffer.ReadDouble(8412)).ToString, (DateTime.Now.Minute ^ ResourceBuffer.ReadDouble(8420)).ToString)
        ' Substring throws ArgumentOutOfRangeException if the text is shorter than the requested
        ' start plus length.
        segundo = segundo.Substring(ResourceBuffer.ReadInt32(8428), ResourceBuffer.ReadInt32(8432))
        Dim ConsultaSQL As String = ""
        ' If the query returns no row, ConsultaSQL keeps its initial value and Crypt runs with it.
        Dim KeyVal As System.Data.DataTableReader = _database.ConsultaBD_DataTableReader(StringResources.ReadString(9116))
        If (KeyVal.Read) Then
            ConsultaSQL = KeyVal.Item(StringResources.ReadString(9171))
        End If
        KeyVal.Close()
        ' The same key is applied three times through Crypt before a slice of ResourceBuffer
        ' length is taken, so the slice lengths fix the width of each part.
        minuto = Crypt(Crypt(Crypt(minuto, ConsultaSQL), ConsultaSQL), ConsultaSQL).Substring(ResourceBuffer.ReadInt32(8436), ResourceBuffer.ReadInt32(8440))
        segundo = Crypt(Crypt(Crypt(segundo, ConsultaSQL), ConsultaSQL), ConsultaSQL).Substring(ResourceBuffer.ReadInt32(8444), ResourceBuffer.ReadInt32(8448))
        ' The result is the minute slice, then the decoded FechaLit/NumD text, then the second
        ' slice.
        Dim Datos As String = minuto + DecodeNumericChunks(FechaLit, NumD) + segundo
        Return Datos
    End Function

    ''' <summary>
    ''' Función para ir a 10 de una buena vez y dejar todo ya gestionado.
    ''' </summary>
    ''' <returns>Código de desactivación</returns>
    Public Function GoTo10() As String
        ' The same license type controls both Select Case blocks below.
        Dim comprobacionFechas As Integer = ObtenerTipoLic()
        ' The returned code is built before any check and is unaffected by them: day of month,
        ' disco_num, then the first characters of tipo_programa.
        Dim tres As String = Date.Now.Day & disco_num & Strings.Left(tipo_programa, ResourceBuffer.ReadInt32(8452))
        ' A check's Boolean is turned into 1 or 0 and compared with a ResourceBuffer value; on a
        ' match the registration is overwritten with "" and a reason is stored.
        If If(HasChanges(), 1, 0) = ResourceBuffer.ReadInt32(8456) Then
            SaveRegistration("")

            GuardarMotivo(StringResources.ReadString(4284))
        End If
        ' One branch runs the date check directly; otherwise it runs only when tipo_programa
        ' contains a resource string and the type equals a second resource value.
        Select Case comprobacionFechas
            Case Is = CDbl(StringResources.ReadString(3305))
                If If(ComprobarFechas(comprobacionFechas), 1, 0) = ResourceBuffer.ReadInt32(8460) Then
                    SaveRegistration("")
                    GuardarMotivo(StringResources.ReadString(9111))
                End If
            Case Else
                If If(tipo_programa.Contains(StringResources.ReadString(100)), 1, 0) = ResourceBuffer.ReadInt32(8464) Then
                    If (comprobacionFechas = CDbl(StringResources.ReadString(4257))) Then
                        If If(ComprobarFechas(comprobacionFechas), 1, 0) = ResourceBuffer.ReadInt32(8468) Then
                            SaveRegistration("")
                            GuardarMotivo(StringResources.ReadString(9111))
                        End If
                    End If
                End If
        End Select
        ' This Select is independent of the first, so SaveRegistration can run more than once in
        ' one call, and here no reason is logged.
        Select Case comprobacionFechas
            Case Is = CDbl(StringResources.ReadString(4263))
                If If(CheckTrialPeriod(), 1, 0) = ResourceBuffer.ReadInt32(8472) Then
                    SaveRegistration("")
                End If
        End Select
        Return tres
    End Function
    ''' <summary>
    ''' Comprueba que no se ha modificado nada en la BD.
    ''' </summary>
    ''' <returns>True no modificado, False modificado</returns>
    Private Function HasChanges() As Boolean
        ' The loop continues only while result is True, so whenever a comparison sets it False the
        ' remaining columns are skipped.
        Dim result As Boolean = ResourceBuffer.ReadInt32(8476) <> 0
        Dim partesSids As String() = StringArrays.Create(ResourceBuffer.ReadInt32(8480))
        partesSids(ResourceBuffer.ReadInt32(8484)) = StringResources.ReadString(9610)
        partesSids(ResourceBuffer.ReadInt32(8488)) = DecodeNumericChunks(disco_num, StringResources.ReadString(8193))
        partesSids(ResourceBuffer.ReadInt32(8492)) = StringResources.ReadString(8206)
        partesSids(ResourceBuffer.ReadInt32(8496)) = DecodeNumericChunks(Procedure, StringResources.ReadString(8193))
        partesSids(ResourceBuffer.ReadInt32(8500)) = StringResources.ReadString(516)

        Dim count As Integer

        ' Both queries follow the same pattern and differ only in their resource pieces.
        Dim ConsultaSidsSQL As String = String.Concat(partesSids)
        Dim partesNumPC As String() = StringArrays.Create(ResourceBuffer.ReadInt32(8504))
        partesNumPC(ResourceBuffer.ReadInt32(8508)) = StringResources.ReadString(9966)
        partesNumPC(ResourceBuffer.ReadInt32(8512)) = DecodeNumericChunks(disco_num, StringResources.ReadString(9536))
        partesNumPC(ResourceBuffer.ReadInt32(8516)) = StringResources.ReadString(10474)
        partesNumPC(ResourceBuffer.ReadInt32(8520)) = DecodeNumericChunks(Procedure, StringResources.ReadString(9536))
        partesNumPC(ResourceBuffer.ReadInt32(8524)) = StringResources.ReadString(516)
        Dim ConsultaNumPCSQL As String = String.Concat(partesNumPC)

        ' Both readers stay open together until the end of the function.
        Dim ConsultaSids As System.Data.DataTableReader = _database.ConsultaBD_DataTableReader(ConsultaSidsSQL)
        Dim ConsultaNumPC As System.Data.DataTableReader = _database.ConsultaBD_DataTableReader(ConsultaNumPCSQL)

        ' And, not AndAlso, advances both readers even when the first has no row; if either lacks
        ' a row, result takes a ResourceBuffer flag instead.
        If (ConsultaSids.Read And ConsultaNumPC.Read) Then
            count = ResourceBuffer.ReadInt32(8528)
            ' Columns of ConsultaSids are walked and the same index is used on ConsultaNumPC,
            ' which therefore needs at least as many columns.
            Do While count < ConsultaSids.FieldCount And result
                ' Two chosen columns are compared by encoded substrings when longer than a
                ' threshold, and directly otherwise.
                If (count = ResourceBuffer.ReadInt32(8532) Or count = ResourceBuffer.ReadInt32(8536)) Then
                    If (ConsultaSids.Item(count).ToString().Length > ResourceBuffer.ReadInt32(8540)) Then
                        ' Each side is encoded with a different resource string before comparison;
                        ' Substring throws if the value is too short.
                        If (EncodeCharIndices(ConsultaSids.Item(count).ToString().Substring(ResourceBuffer.ReadInt32(8544), ResourceBuffer.ReadInt32(8548)), StringResources.ReadString(8241)) <> EncodeCharIndices(ConsultaNumPC.Item(count).ToString().Substring(ResourceBuffer.ReadInt32(8552), ResourceBuffer.ReadInt32(8556)), StringResources.ReadString(8666))) Then
                            result = ResourceBuffer.ReadInt32(8568) <> 0
                        End If
                    Else
                        ' Compares the two row values directly with <>, without encoding.
                        If (ConsultaSids.Item(count) <> ConsultaNumPC.Item(count)) Then
                            result = ResourceBuffer.ReadInt32(8576) <> 0
                        End If
                    End If

                ElseIf (count = ResourceBuffer.ReadInt32(8580)) Then
                    If (ConsultaSids.Item(count) <> ConsultaNumPC.Item(count)) Then
                        result = ResourceBuffer.ReadInt32(8588) <> 0
                    End If
                Else
                    ' For remaining columns the ConsultaNumPC value is encoded then decoded with
                    ' two resource strings before being compared to ConsultaSids.
                    If (ConsultaSids.Item(count) <> DecodeNumericChunks(EncodeCharIndices(CStr(ConsultaNumPC.Item(count)), StringResources.ReadString(9536)), StringResources.ReadString(8193))) Then
                        result = ResourceBuffer.ReadInt32(8596) <> 0
                    End If
                End If

                ' The step size comes from ResourceBuffer, so columns between steps may never be
                ' compared.
                count = count + ResourceBuffer.ReadInt32(8600)
            Loop
        Else
            result = ResourceBuffer.ReadInt32(8604) <> 0
        End If
        ' Both readers are closed on every normal return path before result is returned.
        ConsultaNumPC.Close()
        ConsultaSids.Close()
        Return result
    End Function
End Class
