Imports System.Data.OleDb
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Wraps one OleDbConnection and turns delimited field/value text into SQL that runs through
''' GrabacionBD or the ConsultaBD methods. Errors are shown in a message box and never rethrown, so
''' callers receive Nothing, 0 or an empty table and must check for them.
''' </summary>
Public Class ConexionNet

    ''' <summary>
    ''' The connection every query and schema read runs on. The factory methods hand it over already
    ''' open.
    ''' </summary>
    Public Property _conexion As OleDbConnection
    ''' <summary>
    ''' Captured once, from the culture of the thread that builds the object. The Double branches of
    ''' the value-formatting helpers rely on it to read numbers typed in that culture.
    ''' </summary>
    Private separadorDecimal As String
    ''' <summary>
    ''' Turns on the query rewriting in every executing method, and selects the unaliased UPDATE
    ''' form in Update_BD_Local.
    ''' </summary>
    Private esDBMyAccess As Boolean = False

    Public Sub New(Conexion As OleDbConnection)
        _conexion = Conexion
        separadorDecimal = System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator
        ' LCase makes the provider match case-insensitive. Both factory methods build ACE
        ' connection strings, so objects they create always get True here.
        If (LCase(Conexion.ConnectionString).Contains("microsoft.jet.oledb.4.0") Or LCase(Conexion.ConnectionString).Contains("microsoft.ace.oledb.12.0")) Then
            esDBMyAccess = True
        End If

    End Sub
    ''' <summary>
    ''' Asks the user for a program keyword and maps it to a database file name under
    ''' StartupPath\DB. Opens that file through the ACE provider and returns the wrapper, or Nothing
    ''' when the input is empty or the open fails. Example: "TPV" gives
    ''' StartupPath\DB\TPVSyvalix.accdb.
    ''' </summary>
    Public Shared Function AbrirConexion() As ConexionNet
        Dim PrgInst As String = ""
        Dim EsUnaBBDDMyAccess As Boolean = False
        ' InputBox returns an empty string when the dialog is cancelled, which later skips the
        ' connection attempt.
        Dim tipoPrograma As String = InputBox("Introduzca PDA/MOVIL/TPV/TCP", "Conexion Base Datos")

        Dim conString As String = ""
        Dim lRecNUMERO As Long = -1

        ' Only the trimmed input is compared with the keywords. Several keywords share a file:
        ' "TPV1" and "TPV_1" both give TPV_Syvalix1, and "Tradicional" and "DosConexiones" both
        ' give RSyvalix.
        Select Case Trim(tipoPrograma)
            Case "PDA"
                PrgInst = "PDA_Syvalix"
            Case "MOVIL"
                PrgInst = "MovilSyvalix"
            Case "TPV"
                PrgInst = "TPVSyvalix"
            Case "TPV1"
                PrgInst = "TPV_Syvalix1"
            Case "TCP"
                PrgInst = "TCPSyvalix"
            Case "Tradicional"
                PrgInst = "RSyvalix"
            Case "TPV_1"
                PrgInst = "TPV_Syvalix1"
            Case "TPV_2"
                PrgInst = "TPV_Syvalix2"
            Case "DosConexiones"
                PrgInst = "RSyvalix"
            Case Else
                ' Any unlisted text becomes the file name as typed, without trimming.
                PrgInst = tipoPrograma
        End Select

        If PrgInst.Length > 0 Then
            conString = "PROVIDER=Microsoft.ACE.OLEDB.12.0;Data Source=" & Application.StartupPath & "\DB\" + PrgInst + ".accdb;Persist Security Info=False"
            ' The Jet form uses a path relative to the current working directory, not to
            ' StartupPath as the ACE form does.
            If EsUnaBBDDMyAccess Then conString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=DB\" + PrgInst + ".mdb;Persist Security Info=False"
            Dim con As OleDbConnection = New OleDbConnection(conString)

            Try
                ' A missing file or an absent provider lands in the Catch, so the caller gets
                ' Nothing after the message box.
                con.Open()
                Dim serv As New ConexionNet(con)
                Return serv
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Same as AbrirConexion, but without a prompt or keyword mapping. The argument is the bare
    ''' file name, to which ".accdb" is added, and an empty argument returns Nothing.
    ''' </summary>
    Public Shared Function AbrirConexionXTipoPrograma(ByVal tipoPrograma As String) As ConexionNet
        Dim conString As String = ""
        Dim lRecNUMERO As Long = -1
        If tipoPrograma.Length > 0 Then
            conString = "PROVIDER=Microsoft.ACE.OLEDB.12.0;Data Source=" & Application.StartupPath & "\DB\" + tipoPrograma + ".accdb;Persist Security Info=False"
            Dim con As OleDbConnection = New OleDbConnection(conString)

            Try
                con.Open()
                Dim serv As New ConexionNet(con)
                Return serv
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs a SELECT and returns a live OleDbDataReader tied to _conexion, which the caller must
    ''' read and close. On any error the result is Nothing.
    ''' </summary>
    Public Function ConsultaBD(ByVal consulta As String) As OleDbDataReader

        Dim reader As OleDbDataReader = Nothing
        ' Access-dialect rewrite, repeated in every executing method. Double quotes become single
        ' quotes, so literals written as "x" work. Each run of line breaks, with the spaces or
        ' tabs around it, becomes one space. "If Not" becomes NOT. Example: a query with WHERE a =
        ' "x", a line break and an indented AND b becomes WHERE a = 'x' AND b.
        If esDBMyAccess Then
            consulta = consulta.Replace("""", "'")
            consulta = consulta.Replace("[]", "[]")
            consulta = Regex.Replace(consulta, "([\t ]*([\r\n]+)[\t ]*)", " ", RegexOptions.IgnoreCase)
            ' Matches case-insensitively, so "if not" is rewritten too. The double-quote
            ' replacement above also changes any double quote inside a value.
            consulta = Regex.Replace(consulta, "(If Not)", "NOT", RegexOptions.IgnoreCase)
        End If
        ' Created before the Try so the Dispose after it always has an object.
        Dim Command As OleDbCommand = New OleDbCommand()
        Try

            Command = New OleDbCommand(consulta, _conexion)
            reader = Command.ExecuteReader()

        Catch ex As OleDbException
            MsgBox(ex.ToString())
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
        If Not Command Is Nothing Then Command.Dispose()
        Return reader
    End Function

    ''' <summary>
    ''' Loads the whole result into an in-memory DataTable and returns a DataTableReader over it, so
    ''' the reader does not hold the connection. A database error shows the query text and
    ''' ErrorCode, and the result is then Nothing.
    ''' </summary>
    Public Function ConsultaBD_DataTableReader(ByVal consulta As String) As DataTableReader

        Dim reader As DataTableReader = Nothing
        If esDBMyAccess Then
            consulta = consulta.Replace("""", "'")
            consulta = consulta.Replace("[]", "[]")
            consulta = Regex.Replace(consulta, "([\t ]*([\r\n]+)[\t ]*)", " ", RegexOptions.IgnoreCase)
            consulta = Regex.Replace(consulta, "(If Not)", "NOT", RegexOptions.IgnoreCase)
        End If
        Dim dt As DataTable
        Dim Command As OleDbDataAdapter

        Try
            Command = New OleDbDataAdapter(consulta, _conexion)
            dt = New DataTable
            ' Fill opens the connection itself if it is closed and restores its earlier state
            ' afterwards.
            Command.Fill(dt)
            reader = dt.CreateDataReader
        Catch ex As OleDbException
            MsgBox("CONSULTA : " & consulta & vbCrLf + ex.ToString + vbCrLf + ". Error SQL: " & ex.ErrorCode, MsgBoxStyle.Information, "Error consulta")
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
        Return reader
    End Function

    ''' <summary>
    ''' Returns the filled table. If Fill throws after the table is created, the caller gets an
    ''' empty DataTable, not Nothing.
    ''' </summary>
    Public Function ConsultaBD_DataTable(ByVal consulta As String) As DataTable

        Dim dt As DataTable = Nothing
        If esDBMyAccess Then
            consulta = consulta.Replace("""", "'")
            consulta = consulta.Replace("[]", "[]")
            consulta = Regex.Replace(consulta, "([\t ]*([\r\n]+)[\t ]*)", " ", RegexOptions.IgnoreCase)
            consulta = Regex.Replace(consulta, "(If Not)", "NOT", RegexOptions.IgnoreCase)
        End If
        Dim Command As OleDbDataAdapter

        Try
            Command = New OleDbDataAdapter(consulta, _conexion)
            dt = New DataTable
            Command.Fill(dt)

        Catch ex As OleDbException
            MsgBox(ex.ToString())
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' The single write path used by insert, update, delete and incidence logging. Returns the rows
    ''' affected by ExecuteNonQuery, or 0 on error, which looks the same as a statement that matched
    ''' no rows.
    ''' </summary>
    Public Function GrabacionBD(ByVal consulta As String) As Integer
        Dim iNumRegistros As Integer = 0
        If esDBMyAccess Then
            consulta = consulta.Replace("""", "'")
            consulta = consulta.Replace("[]", "[]")
            consulta = Regex.Replace(consulta, "([\t ]*([\r\n]+)[\t ]*)", " ", RegexOptions.IgnoreCase)
            consulta = Regex.Replace(consulta, "(If Not)", "NOT", RegexOptions.IgnoreCase)
        End If
        Dim Command As OleDbCommand = New OleDbCommand()
        Try
            Command = New OleDbCommand(consulta, _conexion)
            iNumRegistros = Command.ExecuteNonQuery()
        Catch ex As OleDbException
            MsgBox(ex.ToString())
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
        If Not Command Is Nothing Then Command.Dispose()
        Return iNumRegistros
    End Function

    ''' <summary>
    ''' Builds and runs an INSERT from text shaped as "campo[+]valor;campo[+]valor;". Column types
    ''' come from rellenaBD_StringsValores, and the store code is added as an extra "tienda" column
    ''' when it is non-empty. When Migracion is True, the statement is also appended to a local .sql
    ''' file.
    ''' </summary>
    Public Sub Insert_BD_Local(ByVal Tabla As String, ByVal Campos_Valores As String, ByVal tienda As String, ByVal Migracion As Boolean, Optional condicion As String = "")
        Dim i As Integer
        Dim campos_valores_separados() As String
        'Lista de Strings con los nombres de los campos
        Dim campos() As String
        Dim campos_Con_FormatoSQL() As String

        'por si el campo tiene , nos montamos el string nuestro
        Dim consulta As String = "("
        ' A trailing ";" is expected. Both loops stop one short of the last piece, so text after
        ' the final ";" is ignored. Example: "codigo[+]5;nombre[+]Pan;" gives three pieces, and
        ' only pieces 0 and 1 are used.
        campos_valores_separados = Split(Campos_Valores, ";")
        Dim strCampos As String
        ' A piece without "[+]" is treated as the rest of the previous value, split off at a ";"
        ' inside it. It is glued back without that ";", and its slot is blanked. Example:
        ' "obs[+]a;b;x[+]1;" leaves "obs[+]ab", "", "x[+]1". The first piece must contain "[+]",
        ' because it has no previous piece.
        For i = 0 To UBound(campos_valores_separados) - 1
            If InStr(campos_valores_separados(i), "[+]") = 0 Then
                campos_valores_separados(i - 1) = campos_valores_separados(i - 1) + campos_valores_separados(i)
                campos_valores_separados(i) = ""
            End If
        Next
        ' Sized to match the pieces so indexes line up. Blank slots stay Nothing, and the helpers
        ' skip them because Nothing compares equal to "" in VB.
        ReDim campos(UBound(campos_valores_separados))
        ReDim campos_Con_FormatoSQL(UBound(campos_valores_separados))

        For i = 0 To UBound(campos_valores_separados) - 1

            'Eliminamos los blancos
            If campos_valores_separados(i) <> "" Then

                ' The column name is the text before "[+]", and the value is the text after it.
                campos(i) = Split(campos_valores_separados(i), "[+]")(0)
                campos_Con_FormatoSQL(i) = Replace(Split(campos_valores_separados(i), "[+]")(1), ";", " ")
                ' Every column gets a trailing comma except the one at the last index, which
                ' closes the list. Example: "(codigo, nombre)", or "(codigo, nombre,tienda)" when
                ' a store code is given.
                If i < UBound(campos_valores_separados) - 1 Then
                    consulta = consulta + campos(i) + ", "
                Else
                    If (tienda.Length > 0) Then
                        consulta = consulta + campos(i) + ",tienda)"
                    Else
                        consulta = consulta + campos(i) + ")"
                    End If
                End If
            End If
        Next
        'Un select para ver los tipos
        strCampos = rellenaBD_StringsValores(Tabla, campos, campos_Con_FormatoSQL)
        If (strCampos.Length > 0) Then

            If (tienda.Length > 0) Then
                ' Drops the closing parenthesis so the store code can be added as a quoted value.
                ' Example: "(5, 'Pan')" becomes "(5, 'Pan' ,'T01')".
                strCampos = Mid(strCampos, 1, Len(strCampos) - 1) + " ,'" + tienda + "')"
            End If

            'Para poder meter lo que toca en un insert como si fuera en el servidor.
            Dim insertados As String = "INSERT INTO " + Tabla + " " + consulta + " values " + strCampos

            ' The affected-row count is not checked, so migration logging below happens even when
            ' the insert fails.
            GrabacionBD(insertados)
            If (Migracion) Then
                Migracion_Datos_ContrasenaFichero(insertados, tienda)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Parses Campos_Valores the same way as Insert_BD_Local and builds an UPDATE in one of two
    ''' forms. The Access form uses plain "campo=valor" pairs. The other form aliases the table as
    ''' [Tabla] m and qualifies every column with m. An incidence row can be written first, and the
    ''' function returns the rows affected.
    ''' </summary>
    Public Function Update_BD_Local(ByVal Tabla As String, ByVal Campos_Valores As String, ByVal tienda As String, ByVal Migracion As Boolean, Optional condicion As String = "", _
                                    Optional GeneraIncidencia As Boolean = False, Optional CodIncidencia As String = "", Optional DetalleModificacion As String = "", Optional textolibreincidencia As String = "", Optional codEmpleado_autor As Long = -1) As Integer
        Dim i As Integer
        Dim campos_valores_separados() As String
        'Lista de Strings con los nombres de los campos
        Dim campos() As String
        Dim campos_Con_FormatoSQL() As String

        Dim consulta As String = "("
        campos_valores_separados = Split(Campos_Valores, ";")
        Dim valoresModificar As String

        ' Same continuation merge as in Insert_BD_Local: a piece without "[+]" is appended to the
        ' one before it, so the first piece must contain "[+]".
        For i = 0 To UBound(campos_valores_separados) - 1
            If InStr(campos_valores_separados(i), "[+]") = 0 Then
                campos_valores_separados(i - 1) = campos_valores_separados(i - 1) + campos_valores_separados(i)
                campos_valores_separados(i) = ""
            End If
        Next

        ReDim campos(UBound(campos_valores_separados))
        ReDim campos_Con_FormatoSQL(UBound(campos_valores_separados))

        For i = 0 To UBound(campos_valores_separados) - 1

            'Eliminamos los blancos
            If campos_valores_separados(i) <> "" Then

                campos(i) = Split(campos_valores_separados(i), "[+]")(0)
                campos_Con_FormatoSQL(i) = Replace(Split(campos_valores_separados(i), "[+]")(1), ";", " ")
                If i < UBound(campos_valores_separados) - 1 Then
                    consulta = consulta + campos(i) + ", "
                Else
                    consulta = consulta + campos(i) + "="
                End If
            End If
        Next
        If esDBMyAccess Then
            'Un select para ver los tipos
            valoresModificar = rellenaBD_StringsValores_SinComillas(Tabla, campos, campos_Con_FormatoSQL)
            ' The store code is written as one more quoted assignment after the typed pairs.
            If (tienda.Length > 0) Then valoresModificar = valoresModificar + ", tienda='" + tienda + "'"

            ' With no condition, the UPDATE has no WHERE and changes every row of the table.
            If (condicion = "") Then

                consulta = "UPDATE " + Tabla + " SET " + valoresModificar

            Else
                condicion = Trim(condicion)

                consulta = "UPDATE " + Tabla + " SET " + valoresModificar + " where " + condicion

            End If
        Else
            'Un select para ver los tipos
            valoresModificar = rellenaBD_StringsValores_Update(Tabla, campos, campos_Con_FormatoSQL)
            If (tienda.Length > 0) Then valoresModificar = valoresModificar + ", tienda = '" + tienda + "'"

            If (condicion = "") Then

                ' The alias "m" must stay equal to the prefix that rellenaBD_StringsValores_Update
                ' puts on each column.
                Dim tablaConAlias As String = "[" + Tabla + "] m"
                consulta = "UPDATE " + tablaConAlias + " SET " + valoresModificar

            Else
                condicion = Trim(condicion)

                Dim tablaConAlias As String = "[" + Tabla + "] m"
                consulta = "UPDATE " + tablaConAlias + " SET " + valoresModificar
                ' The check ignores case, but String.Split looks only for lowercase "descripcion".
                ' Each match is rejoined as "m.descripcion". Example: "codigo=3 and
                ' descripcion='X'" becomes "codigo=3 and m.descripcion='X'". An uppercase
                ' DESCRIPCION passes the check but is left unchanged.
                If LCase(condicion).Contains("descripcion") Then

                    Dim subcadena() As String = {"descripcion"}
                    Dim losWhere() As String = condicion.Split(subcadena, StringSplitOptions.None)
                    Dim condicion2 As String = ""
                    For i = 0 To losWhere.Count - 1
                        If (i = losWhere.Count - 1) Then
                            condicion2 = condicion2 + losWhere(i).ToString
                        Else
                            condicion2 = condicion2 + losWhere(i).ToString + "m.descripcion"
                        End If
                    Next
                    consulta = consulta + " where " + condicion2

                Else
                    consulta = consulta + " WHERE " + condicion

                End If

            End If
        End If

        ' Runs before the UPDATE so BuscaCampoModificar can still read the old values. It receives
        ' the same condition and SET text that the statement uses.
        If (GeneraIncidencia) Then
            GenerarIncidencia(Tabla, condicion, valoresModificar, DetalleModificacion, CodIncidencia, codEmpleado_autor, textolibreincidencia)

        End If
        ' Assigning to the function name sets the return value, here the affected-row count from
        ' GrabacionBD.
        Update_BD_Local = GrabacionBD(consulta)
        If (Migracion) Then
            Migracion_Datos_ContrasenaFichero(consulta, tienda)
        End If

    End Function

    ''' <summary>
    ''' Deletes the rows matching condicion, or every row of the table when condicion is empty. The
    ''' statement is logged when Migracion is True.
    ''' </summary>
    Public Sub Delete_BD_Local(ByVal Tabla As String, ByVal tienda As String, ByVal Migracion As Boolean, Optional condicion As String = "")

        Dim consulta As String
        If (condicion = "") Then
            consulta = "DELETE FROM " + Tabla

        Else
            consulta = "DELETE FROM " + Tabla + " where " + condicion
        End If

        GrabacionBD(consulta)
        If (Migracion) Then
            Migracion_Datos_ContrasenaFichero(consulta, tienda)
        End If

    End Sub


    'ESTA FUNCIÓN SIRVE PARA INSERT
    ' - Rellena los datos que hemos pasado con el tipo de datos que tienen dentro de nuestra BBDD
    'tabla es la tabla en la que vamos a mirar los tipos de los campos
    'campos son los nombres de los campos
    'valores son los valores que les vamos a meter
    Private Function rellenaBD_StringsValores(ByVal tabla As String, ByVal campos() As String, ByVal valores() As String) As String

        Dim cadenareturn As String = ""
        'Un select para ver los tipos
        Dim tiendas As DataSet = New DataSet
        Dim adaptador As OleDbDataAdapter
        adaptador = New OleDbDataAdapter("SELECT * FROM " + tabla, _conexion)
        tiendas.Reset()
        ' "COMPRAS_CABECERA" is only the DataSet's local table name for the lookup below, whatever
        ' table was queried. The same name is used in the other two helpers.
        adaptador.Fill(tiendas, "COMPRAS_CABECERA")

        For i As Integer = 0 To UBound(campos) - 1
            If campos(i) <> "" Then
                ' Apostrophes become "." so a value cannot close its own literal. Arrays are
                ' references even when passed ByVal, so the caller's array also sees this change.
                If Not valores(i) Is Nothing Then
                    If valores(i).Contains("'") Then
                        valores(i) = valores(i).Replace("'", ".")
                    End If
                End If

                ' Chooses the rendering by the column's .NET type name, looking the column up by
                ' the name given in campos.
                Select Case tiendas.Tables("COMPRAS_CABECERA").Columns.Item(campos(i)).DataType.ToString
                    Case "System.Int64"
                        cadenareturn = cadenareturn + valores(i) + ", "
                    Case "System.Int32"
                        cadenareturn = cadenareturn + valores(i) + ", "
                    Case "System.Int16"
                        cadenareturn = cadenareturn + valores(i) + ", "
                    Case "System.Decimal"
                        cadenareturn = cadenareturn + valores(i) + ", "
                    ' Removes the culture's thousands separator and leaves a dot decimal. With a
                    ' "," culture, "1.234,5" becomes "1234.5". With a "." culture, "1,234.5"
                    ' becomes "1234.5".
                    Case "System.Double"
                        Dim cadenaValor As String = valores(i)
                        If separadorDecimal = "," Then
                            cadenaValor = cadenaValor.Replace(".", "")
                            cadenaValor = cadenaValor.Replace(",", ".")
                        Else
                            cadenaValor = cadenaValor.Replace(",", "")
                        End If

                        cadenareturn = cadenareturn + cadenaValor + ", "

                    Case "System.Boolean"
                        ' IIf turns an empty value into 0, and any other text is inserted as
                        ' given.
                        cadenareturn = cadenareturn & IIf((valores(i).Length = 0), 0, valores(i)) & ", "
                    Case "System.DateTime"
                        cadenareturn = cadenareturn + "'" + valores(i) + "', "
                    Case "System.Date"
                        cadenareturn = cadenareturn + "'" + valores(i) + "', "
                    Case "System.String"
                        cadenareturn = cadenareturn + "'" + valores(i) + "', "
                    ' Any type not listed is quoted like text.
                    Case Else
                        cadenareturn = cadenareturn + "'" + valores(i) + "', "

                End Select


            End If
        Next


        ' Removes the final ", " before wrapping the list in parentheses.
        cadenareturn = Mid(cadenareturn, 1, Len(cadenareturn) - 2)
        cadenareturn = "(" & cadenareturn + ")"
        rellenaBD_StringsValores = cadenareturn

    End Function

    ''' <summary>
    ''' Same type rules as rellenaBD_StringsValores, but renders "campo=valor" pairs joined by ", "
    ''' with no parentheses, for the Access UPDATE form. Example: an Int32 codigo of 5 and a String
    ''' nombre of Pan give "codigo=5, nombre='Pan'".
    ''' </summary>
    Private Function rellenaBD_StringsValores_SinComillas(ByVal tabla As String, ByVal campos() As String, ByVal valores() As String) As String
        Dim cadenareturn As String = ""
        'Un select para ver los tipos
        Dim tiendas As DataSet = New DataSet
        Dim adaptador As OleDbDataAdapter
        adaptador = New OleDbDataAdapter("SELECT * FROM " + tabla, _conexion)
        tiendas.Reset()
        adaptador.Fill(tiendas, "COMPRAS_CABECERA")

        For i As Integer = 0 To UBound(campos) - 1
            If campos(i) <> "" Then
                If Not valores(i) Is Nothing Then
                    If valores(i).Contains("'") Then
                        valores(i) = valores(i).Replace("'", ".")
                    End If
                End If

                Select Case tiendas.Tables("COMPRAS_CABECERA").Columns.Item(campos(i)).DataType.ToString
                    Case "System.Int64"
                        cadenareturn = cadenareturn + campos(i) + "=" + valores(i) + ", "
                    Case "System.Int32"
                        cadenareturn = cadenareturn + campos(i) + "=" + valores(i) + ", "
                    Case "System.Int16"
                        cadenareturn = cadenareturn + campos(i) + "=" + valores(i) + ", "
                    Case "System.Decimal"
                        cadenareturn = cadenareturn + campos(i) + "=" + valores(i) + ", "
                    Case "System.Double"
                        Dim cadenaValor As String = valores(i)
                        If separadorDecimal = "," Then
                            cadenaValor = cadenaValor.Replace(".", "")
                            cadenaValor = cadenaValor.Replace(",", ".")
                        Else
                            cadenaValor = cadenaValor.Replace(",", "")
                        End If
                        cadenareturn = cadenareturn + campos(i) + "=" + cadenaValor + ", "

                    Case "System.Boolean"
                        cadenareturn = cadenareturn + campos(i) + "=" & IIf((valores(i).Length = 0), 0, valores(i)) & ", "
                    Case "System.DateTime"
                        cadenareturn = cadenareturn + campos(i) + "='" + valores(i) + "', "
                    Case "System.Date"
                        cadenareturn = cadenareturn + campos(i) + "='" + valores(i) + "', "
                    Case "System.String"
                        cadenareturn = cadenareturn + campos(i) + "='" + valores(i) + "', "
                    Case Else
                        cadenareturn = cadenareturn + campos(i) + "='" + valores(i) + "', "

                End Select
            End If
        Next


        cadenareturn = Mid(cadenareturn, 1, Len(cadenareturn) - 2)

        rellenaBD_StringsValores_SinComillas = cadenareturn

    End Function

    'ESTA FUNCIÓN SIRVE PARA Update
    ' - Rellena los datos que hemos pasado con el tipo de datos que tienen dentro de nuestra BBDD
    'tabla es la tabla en la que vamos a mirar los tipos de los campos
    'campos son los nombres de los campos
    'valores son los valores que les vamos a meter
    Private Function rellenaBD_StringsValores_Update(ByVal tabla As String, ByVal campos() As String, ByVal valores() As String) As String
        Dim cadenarayas As String = "m"
        Dim i As Integer
        Dim t As Integer
        Dim cadenareturn As String = ""
        'Un select para ver los tipos
        Dim tiendas As DataSet = New DataSet
        Dim adaptador As OleDbDataAdapter
        adaptador = New OleDbDataAdapter("SELECT * FROM " + tabla, _conexion)
        tiendas.Reset()
        t = adaptador.Fill(tiendas, "COMPRAS_CABECERA")
        For i = 0 To UBound(campos) - 1
            If campos(i) <> "" Then
                If Not valores(i) Is Nothing Then
                    If valores(i).Contains("'") Then
                        valores(i) = valores(i).Replace("'", ".")
                    End If
                End If
                ' The column is looked up by its trimmed name, so spaces around names in
                ' Campos_Valores are tolerated here.
                Select Case tiendas.Tables("COMPRAS_CABECERA").Columns.Item(Trim(campos(i))).DataType.ToString
                    Case "System.Int64"
                        cadenareturn = cadenareturn + cadenarayas + "." + Trim(campos(i)) + "=" + Trim(valores(i)) + ", "
                    Case "System.Int32"
                        cadenareturn = cadenareturn + cadenarayas + "." + Trim(campos(i)) + "=" + Trim(valores(i)) + ", "
                    Case "System.Int16"
                        cadenareturn = cadenareturn + cadenarayas + "." + Trim(campos(i)) + "=" + Trim(valores(i)) + ", "
                    Case "System.Decimal"
                        cadenareturn = cadenareturn + cadenarayas + "." + Trim(campos(i)) + "=" + Trim(valores(i)) + ", "
                    Case "System.Double"
                        Dim cadenaValor As String = Trim(valores(i))
                        If separadorDecimal = "," Then
                            cadenaValor = cadenaValor.Replace(".", "")
                            cadenaValor = cadenaValor.Replace(",", ".")
                        Else
                            cadenaValor = cadenaValor.Replace(",", "")
                        End If
                        cadenareturn = cadenareturn + cadenarayas + "." + Trim(campos(i)) + "=" + cadenaValor + ", "
                    Case "System.Boolean"
                        cadenareturn = cadenareturn + cadenarayas + "." + Trim(campos(i)) + "=" & IIf((valores(i).Length = 0), 0, Trim(valores(i))) & ", "
                    Case "System.DateTime"
                        cadenareturn = cadenareturn + cadenarayas + "." + Trim(campos(i)) + "='" + Trim(valores(i)) + "', "
                    Case "System.Date"
                        cadenareturn = cadenareturn + cadenarayas + "." + Trim(campos(i)) + "='" + Trim(valores(i)) + "', "
                    Case "System.String"
                        cadenareturn = cadenareturn + cadenarayas + "." + Trim(campos(i)) + "='" + Trim(valores(i)) + "', "
                    Case Else
                        cadenareturn = cadenareturn + cadenarayas + "." + Trim(campos(i)) + "='" + Trim(valores(i)) + "', "

                End Select

            End If
        Next

        cadenareturn = Mid(cadenareturn, 1, Len(cadenareturn) - 2)
        rellenaBD_StringsValores_Update = cadenareturn


    End Function

    'CreamosIncidencia
    Public Sub GenerarIncidencia(ByVal Tabla As String, condicion As String, cadenaValores As String, DetalleModificacion As String, codigoIncidencia As String, codEmpleado_Autor As Long, Optional textolibreincidencia As String = "")
        Dim Ssql As String = ""
        Dim valorAntiguo1 As String = ""
        Dim valorNuevo1 As String = ""
        Dim valorAntiguo2 As String = ""
        Dim valorNuevo2 As String = ""
        Dim valorAntiguo3 As String = ""
        Dim valorNuevo3 As String = ""
        Dim campo1 As String = ""
        Dim campo2 As String = ""
        Dim campo3 As String = ""

        Ssql = ""

        If (DetalleModificacion = "") Then

            ' The code is inserted unquoted, so it must be numeric text. Apostrophes in the
            ' condition are stored as "[sem]" so the literal stays intact. Date and time use the
            ' current culture's short formats.
            Ssql = "insert into incidencias_secundaria values ('" & Date.Now.ToShortDateString & "','" & Date.Now.ToShortTimeString & "', " & codigoIncidencia & " ,'" & _
                                       Tabla & "','" & Replace(condicion, "'", "[sem]") & "','','','" & textolibreincidencia & "'," & codEmpleado_Autor & ")"
            GrabacionBD(Ssql)

        Else
            ' DetalleModificacion must contain at least two ";", for example "precio;nombre;". An
            ' empty third name is allowed and skipped later.
            campo1 = Split(DetalleModificacion, ";")(0)
            campo2 = Split(DetalleModificacion, ";")(1)
            campo3 = Split(DetalleModificacion, ";")(2)

            ' Fills the old and new value pairs by reference and returns True only when at least
            ' one field differs.
            If (BuscaCampoModificar(Tabla, condicion, cadenaValores, campo1, valorAntiguo1, valorNuevo1, campo2, valorAntiguo2, valorNuevo2, campo3, valorAntiguo3, valorNuevo3)) Then

                Ssql = "insert into incidencias_secundaria values ('" & Date.Now.ToShortDateString & "','" & Date.Now.ToShortTimeString & "', " & codigoIncidencia & " ,'" & _
                                           Tabla & "','" & Replace(condicion, "'", "[sem]") & "','" & campo1 & " : " & valorAntiguo1 & " : " & valorNuevo1 & "','" & _
                                           campo2 & " : " & valorAntiguo2 & " : " & valorNuevo2 & "','" & campo3 & " : " & valorAntiguo3 & " : " & valorNuevo3 & " : " & _
                                           textolibreincidencia & "'," & codEmpleado_Autor & ")"
                GrabacionBD(Ssql)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Reads up to three fields from the first row matching condicion and compares each with the
    ''' new value taken from the SET text. Stored values are compared uppercased and trimmed. Every
    ''' difference fills that field's ByRef old and new values and makes the result True. When no
    ''' row matches, the result is False and the values stay empty.
    ''' </summary>
    Private Function BuscaCampoModificar(ByVal Tabla As String, condicion As String, cadenaValores As String, campo1 As String, ByRef valorAntiguo1 As String, _
                                        ByRef valorNuevo1 As String, campo2 As String, ByRef valorAntiguo2 As String, ByRef valorNuevo2 As String, campo3 As String, _
                                        ByRef valorAntiguo3 As String, ByRef valorNuevo3 As String) As Boolean
        BuscaCampoModificar = False

        Dim ssql As String = "SELECT " + campo1
        If campo2 <> "" Then
            ssql = ssql + ", " + campo2
        End If
        If campo3 <> "" Then
            ssql = ssql + ", " + campo3
        End If
        ssql = ssql + " FROM " + Tabla + " where " + condicion
        Dim temporal As String
        ' Uses the in-memory reader, so the comparisons below do not hold the connection open.
        Dim rs As DataTableReader = ConsultaBD_DataTableReader(ssql)
        If (rs.Read) Then
            temporal = ObtenerValorCampo(cadenaValores, campo1)

            On Error Resume Next
            Err.Clear()
            ' Str formats numbers with a dot decimal and a leading space, which Trim removes. A
            ' stored 12.5 gives "12.5", matching the dot form the formatting helpers wrote. If Str
            ' cannot convert the value, for example text, Err is set and the raw value is compared
            ' instead.
            If (Trim(UCase(Str(rs(0)))) = Trim(temporal)) Then

            Else
                valorAntiguo1 = UCase(Str(rs(0)))
                valorNuevo1 = temporal
                BuscaCampoModificar = True
            End If
            ' This fallback runs only after an error from Str. The same pattern is repeated for
            ' the second and third fields.
            If Err.Number <> 0 Then
                If (Trim(UCase(rs(0))) = Trim(temporal)) Then

                Else
                    valorAntiguo1 = UCase(rs(0))
                    valorNuevo1 = temporal
                    BuscaCampoModificar = True
                End If
            End If
            On Error GoTo 0

            'Campos adicionales
            If (campo2 <> "") Then
                temporal = ObtenerValorCampo(cadenaValores, campo2)

                On Error Resume Next
                Err.Clear()
                If (Trim(UCase(Str(rs(1)))) = Trim(temporal)) Then

                Else
                    valorAntiguo2 = UCase(Str(rs(1)))
                    valorNuevo2 = temporal
                    BuscaCampoModificar = True
                End If
                If Err.Number <> 0 Then
                    If (Trim(UCase(rs(1))) = Trim(temporal)) Then

                    Else
                        valorAntiguo2 = UCase(rs(1))
                        valorNuevo2 = temporal
                        BuscaCampoModificar = True
                    End If
                End If
                On Error GoTo 0

            End If

            If (campo3 <> "") Then
                temporal = ObtenerValorCampo(cadenaValores, campo3)

                On Error Resume Next
                Err.Clear()
                If (Trim(UCase(Str(rs(2)))) = Trim(temporal)) Then

                Else
                    valorAntiguo3 = UCase(Str(rs(2)))
                    valorNuevo3 = temporal
                    BuscaCampoModificar = True
                End If
                If Err.Number <> 0 Then
                    If (Trim(UCase(rs(2))) = Trim(ObtenerValorCampo(cadenaValores, campo3))) Then

                    Else
                        valorAntiguo3 = UCase(rs(2))
                        valorNuevo3 = temporal
                        BuscaCampoModificar = True
                    End If
                End If
                On Error GoTo 0

            End If

        End If

        ' Apostrophes in old values are replaced by "[sem]" so the incidence insert can quote
        ' them. New values come from SET text whose apostrophes were already turned into ".".
        valorAntiguo1 = Replace(valorAntiguo1, "'", "[sem]")
        valorAntiguo2 = Replace(valorAntiguo2, "'", "[sem]")
        valorAntiguo3 = Replace(valorAntiguo3, "'", "[sem]")

    End Function

    ''' <summary>
    ''' Splits the SET text on "," into "name=value" pairs and returns the value of the first pair
    ''' whose trimmed, uppercased name equals the uppercased campo. The value is uppercased and
    ''' trimmed, with one quote removed from each end. Example: "precio=12.5, nombre='Pan'" with
    ''' "nombre" gives "PAN". No match gives "".
    ''' </summary>
    Private Function ObtenerValorCampo(ByVal cadenaValores As String, ByVal campo As String) As String
        Dim pares() As String = Split(cadenaValores, ",")
        Dim i As Integer
        Dim encontrado As Boolean = False
        Dim valor As String = ""
        i = 0
        ' With one pair only, the same match is done once without the loop.
        If UBound(pares) > 0 Then
            While i <= UBound(pares) And Not encontrado
                If Trim(UCase(Split(pares(i), "=")(0))) = UCase(campo) Then
                    valor = UCase(Split(pares(i), "=")(1))
                    valor = Trim(valor)
                    If Left(valor, 1) = "'" Then valor = Mid(valor, 2)
                    If Right(valor, 1) = "'" Then valor = Mid(valor, 1, Len(valor) - 1)
                    encontrado = True
                Else
                    i = i + 1
                End If
            End While
        Else
            If Trim(UCase(Split(pares(i), "=")(0))) = UCase(campo) Then
                valor = UCase(Split(pares(i), "=")(1))
                valor = Trim(valor)
                If Left(valor, 1) = "'" Then valor = Mid(valor, 2)
                If Right(valor, 1) = "'" Then valor = Mid(valor, 1, Len(valor) - 1)
            End If
        End If
        Return valor
    End Function

    ''' <summary>
    ''' Appends the statement, with every single quote removed, as one line of a .sql file in the
    ''' directory of this class's assembly. A store value of "Insertados" selects sem_16.sql, and
    ''' any other value selects sem_17.sql. StreamWriter in append mode creates the file if it is
    ''' missing.
    ''' </summary>
    Private Sub Migracion_Datos_ContrasenaFichero(ByVal consulta As String, ByVal tienda As String)
        Dim ruta As String
        Dim numFichero As Integer

        'Quitamos las comillas de la consulta
        consulta = Replace(consulta, "'", "")
        ruta = ObtenerRutaAplicacion(True)
        ruta = ruta
        numFichero = FreeFile()
        Dim nombreFichero As String
        If (tienda = "Insertados") Then
            nombreFichero = ruta + "sem_16.sql"
        Else
            nombreFichero = ruta + "sem_17.sql"
        End If
        Dim fic As New StreamWriter(nombreFichero, True)
        fic.WriteLine(consulta)
        fic.Close()

    End Sub

    ''' <summary>
    ''' For a file-based provider, DataSource is the database path. The name is the file name up to
    ''' its first dot, in upper case. Example: "...\DB\TPVSyvalix.accdb" gives "TPVSYVALIX".
    ''' </summary>
    Public Function obtenerNombreBD() As String
        Dim nombre As String = ""
        nombre = Split(Path.GetFileName(_conexion.DataSource), ".")(0)
        obtenerNombreBD = UCase(nombre)

    End Function


    Private Function ObtenerRutaAplicacion(Optional ByVal conBarra As Boolean = False) As String
        ' The method is private and called only from this class, so the calling assembly is the
        ' one that contains ConexionNet. With conBarra, a trailing "\" lets callers add a file
        ' name directly.
        ObtenerRutaAplicacion = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetCallingAssembly().Location)
        If (conBarra) Then
            ObtenerRutaAplicacion += "\"
        End If
    End Function

End Class
