' Handles license registration and the date and trial checks, with every literal, number and
' comparison setting read from StringResources and ResourceBuffer. SaveRegistration builds two
' field strings from keys made by BuildTableKey, may append an encoded Procedure or disco_num
' value depending on p, and trims a trailing suffix. It then writes both strings through
' _database.GrabacionBD and calls RegOkWin. ComprobarFechas decides from param1 codes or from
' DateDiff against the license start and expiry dates. CheckTrialPeriod combines a database
' lookup, the install date and the weekday.
Imports App.Resources

Partial Public Class Utilidades1

#Region "Seguridad"
    Private Sub SaveRegistration(Optional p As String = "")
        Dim CampoSoftWareA As String
        Dim CampoSoftWareB As String
        ' Field A always uses resource 8193 and field B resource 9536, both for its key and for
        ' every DecodeNumericChunks call, so each field stays paired with its own argument.
        Dim clave As String = BuildTableKey(StringResources.ReadString(4266), StringResources.ReadString(8193))
        CampoSoftWareA = StringResources.ReadString(10517) & clave & StringResources.ReadString(6516)
        clave = BuildTableKey(StringResources.ReadString(4266), StringResources.ReadString(9536))
        CampoSoftWareB = StringResources.ReadString(10556) & clave & StringResources.ReadString(6516)
        If p <> "" Then
            ' UCase$ makes the match case-insensitive. A p that matches neither case appends
            ' nothing.
            Select Case UCase$(p)
                Case StringResources.ReadString(10585)
                    CampoSoftWareA = CampoSoftWareA & StringResources.ReadString(10617) & DecodeNumericChunks(Procedure, StringResources.ReadString(8193)) & StringResources.ReadString(516)
                    CampoSoftWareB = CampoSoftWareB & StringResources.ReadString(10654) & DecodeNumericChunks(Procedure, StringResources.ReadString(9536)) & StringResources.ReadString(516)
                Case StringResources.ReadString(10606)
                    CampoSoftWareA = CampoSoftWareA & StringResources.ReadString(10699) & DecodeNumericChunks(disco_num, StringResources.ReadString(8193)) & StringResources.ReadString(516)
                    CampoSoftWareB = CampoSoftWareB & StringResources.ReadString(10736) & DecodeNumericChunks(disco_num, StringResources.ReadString(9536)) & StringResources.ReadString(516)
            End Select
        End If
        ' Mid keeps a middle slice whose start and length come from stored integers, so the
        ' trimmed size depends on those values.
        If Right(CampoSoftWareA, ResourceBuffer.ReadInt32(8624)) = StringResources.ReadString(5973) Then CampoSoftWareA = Mid(CampoSoftWareA, ResourceBuffer.ReadInt32(8636), Len(CampoSoftWareA) - ResourceBuffer.ReadInt32(8640))
        If Right(CampoSoftWareB, ResourceBuffer.ReadInt32(8644)) = StringResources.ReadString(5973) Then CampoSoftWareB = Mid(CampoSoftWareB, ResourceBuffer.ReadInt32(8656), Len(CampoSoftWareB) - ResourceBuffer.ReadInt32(8660))
        ' Both statements embed disco_num and Procedure, each decoded like its field. RegOkWin
        ' runs only after both writes return.
        _database.GrabacionBD(StringResources.ReadString(10781) & CampoSoftWareA & StringResources.ReadString(10874) & DecodeNumericChunks(disco_num, StringResources.ReadString(8193)) & StringResources.ReadString(10925) & DecodeNumericChunks(Procedure, StringResources.ReadString(8193)) & StringResources.ReadString(516))
        _database.GrabacionBD(StringResources.ReadString(9380) & CampoSoftWareB & StringResources.ReadString(9477) & DecodeNumericChunks(disco_num, StringResources.ReadString(9536)) & StringResources.ReadString(9553) & DecodeNumericChunks(Procedure, StringResources.ReadString(9536)) & StringResources.ReadString(516))
        RegOkWin()
    End Sub

    Public Function ComprobarFechas(param1 As Integer) As Boolean
        ComprobarFechas = ResourceBuffer.ReadInt32(8728) <> 0
        ' Two param1 values share one result and a third gets another. Only the remaining values
        ' read the license dates.
        If param1 = ResourceBuffer.ReadInt32(8732) Or param1 = ResourceBuffer.ReadInt32(8736) Then
            ComprobarFechas = ResourceBuffer.ReadInt32(8740) <> 0
        ElseIf param1 = ResourceBuffer.ReadInt32(8744) Then
            ComprobarFechas = ResourceBuffer.ReadInt32(8748) <> 0
        Else
            Dim fechaInicio As Date = ObtenerFechaInicioLicencia()
            Dim fechaCaducidad As Date = ObtenerFechaCaducidad()
            ' Each If(...,1,0) turns a DateDiff comparison into 0 or 1 and checks it against a
            ' stored value. And evaluates both sides, so both DateDiff calls always run, and both
            ' must match before the result changes.
            If If(DateDiff(CType(ResourceBuffer.ReadInt32(8752), DateInterval), Date.Now, fechaInicio, CType(ResourceBuffer.ReadInt32(8756), FirstDayOfWeek), CType(ResourceBuffer.ReadInt32(8760), FirstWeekOfYear)) > ResourceBuffer.ReadInt32(8764), 1, 0) = ResourceBuffer.ReadInt32(8768) And If(DateDiff(CType(ResourceBuffer.ReadInt32(8772), DateInterval), Date.Now, fechaCaducidad, CType(ResourceBuffer.ReadInt32(8776), FirstDayOfWeek), CType(ResourceBuffer.ReadInt32(8780), FirstWeekOfYear)) < ResourceBuffer.ReadInt32(8784), 1, 0) = ResourceBuffer.ReadInt32(8788) Then ComprobarFechas = ResourceBuffer.ReadInt32(8792) <> 0
        End If
    End Function

    Private Function CheckTrialPeriod() As Boolean
        CheckTrialPeriod = ResourceBuffer.ReadInt32(8796) <> 0
        Dim t As DataTableReader
        Dim d As Long = ResourceBuffer.ReadInt32(8800)

        ' Doubling single quotes lets the joined value sit inside a quoted SQL literal.
        t = _database.ConsultaBD_DataTableReader(StringResources.ReadString(10974) & Replace(disco_num & Procedure, "'", "''") & StringResources.ReadString(516))
        ' With no row, d keeps its stored default. Non-numeric text gives Val 0.
        If t.Read Then d = CLng(Val(t(StringResources.ReadString(11079))))
        t.Close()
        ' Date.Compare yields negative, zero or positive. Only its relation to a stored threshold,
        ' mapped to 0 or 1, decides.
        If If(Date.Compare(obtenerF_Instalacion().AddMonths(ResourceBuffer.ReadInt32(8804)), Date.Now) > ResourceBuffer.ReadInt32(8808), 1, 0) = ResourceBuffer.ReadInt32(8812) Then
            ' DayOfWeek runs from Sunday as 0 to Saturday as 6. Four stored day numbers are
            ' accepted.
            If CInt(Date.Now.DayOfWeek) = ResourceBuffer.ReadInt32(8816) Or CInt(Date.Now.DayOfWeek) = ResourceBuffer.ReadInt32(8820) Or CInt(Date.Now.DayOfWeek) = ResourceBuffer.ReadInt32(8824) Or CInt(Date.Now.DayOfWeek) = ResourceBuffer.ReadInt32(8828) Then
                If d > ResourceBuffer.ReadInt32(8832) Then CheckTrialPeriod = ResourceBuffer.ReadInt32(8836) <> 0
            End If
        End If
    End Function
#End Region

End Class
