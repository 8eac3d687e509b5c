' Checks how much of the program is in use against limits stored in the database. IsLicenseValid
' reads limit values from activador, then compares counts from license and licencias against them
' one after another, recording a reason with GuardarMotivo whenever a limit is exceeded.
' LicCompleta looks up the licencias row for the current disk and procedure codes and returns
' False when that row's main machine code encodes to a marker value. ComprobarLimiteItems counts
' the rows of a named table and reports whether that table's cap has been reached, but only for CM
' or LB program types with license type "1".
Partial Public Class Utilidades1

    ''' <summary>
    ''' The first check always runs, and each later check runs only while EL is still True. The
    ''' expiry block can record two reasons at once.
    ''' </summary>
    Private Function IsLicenseValid() As Boolean
        Dim veces_ejecutado As Integer
        Dim nombreloc As Integer
        Dim EL As Boolean = True
        ' These stay 0 if activador returns no row, so any positive count then exceeds its limit.
        Dim tvLoc, rvLoc, tsalLoc, tamlogLoc, icaducLoc, lActivLoc, lsalLoc As Long

        Dim tvt As DataTableReader = _database.ConsultaBD_DataTableReader("SELECT tvt FROM activador")
        If tvt.Read Then
            tvLoc = CLng(tvt("velocidad_lectura"))
            rvLoc = CLng(tvt("velocidad_grab"))
            tsalLoc = CLng(tvt("tam_base_datos"))
            tamlogLoc = CLng(tvt("tam_log"))
            icaducLoc = CLng(tvt("f_licencia"))
            lActivLoc = CLng(tvt("l_activadas"))
            lsalLoc = CLng(tvt("linspec"))
        End If
        tvt.Close()
        tvt = _database.ConsultaBD_DataTableReader("SELECT nombre FROM license")
        If tvt.Read Then
            nombreloc = CInt(tvt("nombre"))
            ' For example, with a limit of 3 and a stored value of 4, the check fails and
            ' "num_puestos" is saved.
            If nombreloc > tvLoc Then
                EL = False
                GuardarMotivo("num_puestos")
            End If
        End If
        tvt.Close()
        If EL Then
            tvt = _database.ConsultaBD_DataTableReader("SELECT velocidad_grab  FROM licencias")
            If tvt.Read Then
                If tvt("nombre") > rvLoc Then
                    EL = False
                    GuardarMotivo("r_vt")
                End If
            End If
            tvt.Close()
        End If
        If EL Then
            tvt = _database.ConsultaBD_DataTableReader("SELECT tam_base_datos  FROM licencias")
            If tvt.Read Then
                If tvt("nombre") > tsalLoc Then
                    EL = False
                    GuardarMotivo("t_sl")
                End If
            End If
            tvt.Close()
        End If
        If EL Then
            ' Single quotes are doubled before the values are concatenated into the SQL text.
            tvt = _database.ConsultaBD_DataTableReader("SELECT veces_ejecutado  FROM licencias WHERE cod_maq_principal ='" + Replace(disco_num, "'", "''") + "' AND proc ='" + Replace(DecodeNumericChunks(Procedure, ""), "'", "''") + "'")
            If tvt.Read Then
                ' Val turns non-numeric text into 0. The value also stays 0 when no row is found,
                ' and the expiry block below reuses it.
                veces_ejecutado = CInt(Val(tvt("veces_ejecutado")))
                If veces_ejecutado > tamlogLoc Then
                    EL = False
                    GuardarMotivo("t_log")
                End If
            End If
            tvt.Close()
        End If
        If EL Then
            ' Once the installation date plus icaducLoc days has passed, counts must stay below
            ' lActivLoc and lsalLoc. For example, with lActivLoc = 5, a value of 5 exceeds 4 and
            ' fails.
            If obtenerF_Instalacion().AddDays(icaducLoc) < Date.Now Then
                If nombreloc > (lActivLoc - 1) Then
                    EL = False
                    GuardarMotivo("puestos_aut")
                End If
                If veces_ejecutado > (lsalLoc - 1) Then
                    EL = False
                    GuardarMotivo("id_aut")
                End If
            End If
        End If

        Return EL
    End Function

    Public Function LicCompleta() As Boolean
        Dim ok As Boolean = True
        Dim codDisco As String = DecodeNumericChunks(disco_num, "")
        Dim cod_proc As String = DecodeNumericChunks(Procedure, "")
        Dim cons As DataTableReader = _database.ConsultaBD_DataTableReader("SELECT * FROM licencias WHERE cod_maq_principal ='" + Replace(codDisco, "'", "''") + "' AND proc ='" + Replace(cod_proc, "'", "''") + "'")
        If cons.Read Then
            If IsDBNull(cons("cod_maq_principal")) = False Then
                ' The stored code must have at least eight characters, because Substring throws on
                ' shorter values.
                If EncodeCharIndices(cons("cod_maq_principal").ToString.Substring(0, 8), "") = "{NO_USAR}" Then
                    ok = False
                End If
            End If
        End If
        cons.Close()
        ' Returns True when no matching row exists.
        Return ok
    End Function

    Public Function ComprobarLimiteItems(ByVal tabla As String) As Boolean
        Dim L As Boolean = False
        ' Or does not short-circuit, so ObtenerTipoLic always runs. Contains("LB") also matches
        ' "LBS".
        If (tipo_programa.Contains("CM") Or tipo_programa.Contains("LB")) And ObtenerTipoLic() = "1" Then

            ' The table name is inserted into the SQL unescaped, so callers must pass known names.
            ' Any table not listed below is counted and then returns False.
            Dim consulta As DataTableReader = _database.ConsultaBD_DataTableReader("SELECT COUNT(*) FROM " + tabla)
            If consulta.Read Then
                Select Case UCase(tabla)
                    Case "CONT_GRUPO_CTAS"
                        ' The comparison is >=, so reaching the cap exactly counts as hitting it:
                        ' 10000 rows returns True.
                        If consulta("nombre") >= 10000 Then L = True
                    Case "CLIENTES"
                        ' LB and LBS programs get lower caps here, 100 rows instead of 5000.
                        If tipo_programa = "LB" Or tipo_programa = "LBS" Then
                            If consulta("nombre") >= 100 Then L = True
                        Else
                            If consulta("nombre") >= 5000 Then L = True
                        End If
                    Case "CA_SITUACION_HIST"
                        If consulta("nombre") >= 20000 Then L = True
                    Case "FP_PLAZO_VTOS"
                        If consulta("nombre") >= 10000 Then L = True
                    Case "PROVEEDOR"
                        If tipo_programa = "LB" Or tipo_programa = "LBS" Then
                            If consulta("nombre") >= 100 Then L = True
                        Else
                            If consulta("nombre") >= 5000 Then L = True
                        End If
                    Case "HISTORICO_CONTABLE"
                        If tipo_programa = "LB" Or tipo_programa = "LBS" Then
                            If consulta("nombre") >= 1000 Then L = True
                        Else
                            If consulta("nombre") >= 8000 Then L = True
                        End If
                    Case "CA_ACCESO_EDA_LB"
                        If consulta("nombre") >= 100 Then L = True
                End Select
            End If
            consulta.Close()
        End If
        Return L
    End Function

End Class
