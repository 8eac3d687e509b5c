Imports System.Data.OleDb
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Partial Public Class ConexionBD
    ''' <summary>
    ''' The open OLE DB connection that every query and write method runs on. The two factory
    ''' methods open it before passing it to the constructor.
    ''' </summary>
    Public Property _conexion As OleDbConnection
    ''' <summary>
    ''' Decimal separator of the thread culture, captured once in the constructor. doValores,
    ''' doPostgreSQL, doAccess and NumeroSQL use it to turn numbers typed by the user into SQL
    ''' literals with a dot.
    ''' </summary>
    Dim SEPARADOR_DECIMAL As String
    ''' <summary>
    ''' True when the connection string names a PostgreSQL OLE DB provider. It turns on the keyword
    ''' and function rewrites in the query methods, and selects the SET builder that Update_BD_Local
    ''' uses.
    ''' </summary>
    Dim bPostgreSQL As Boolean
    ''' <summary>
    ''' Upper-cased database name, resolved at construction by obtenerNombreBD.
    ''' </summary>
    Dim strNombreBD As String

    Public Sub New(Conexion As OleDbConnection)
        'comprobaciones
        bPostgreSQL = False

        _conexion = Conexion
        ' Read only at construction, so a later change of culture on the thread does not change
        ' how numbers are rewritten.
        Me.SEPARADOR_DECIMAL = Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator
        'comprobamos si es PostgreSQL
        If LCase(Conexion.ConnectionString).Contains("provider=postgresql") Or LCase(Conexion.ConnectionString).Contains("ole db provider for postgresql") Then
            bPostgreSQL = True
        End If

        ' Must come after the assignment of _conexion, because obtenerNombreBD reads its
        ' DataSource and Database.
        strNombreBD = obtenerNombreBD()
    End Sub


    ''' <summary>
    ''' Asks the user for a key, maps it to a data source and returns a wrapper over the opened
    ''' connection. It returns Nothing when the text is empty or the connection fails to open.
    ''' </summary>
    Public Shared Function AbrirConexion() As ConexionBD
        Dim usarPostgreSQL As Boolean = False
        Dim cadenaConexion As String = ""
        ' InputBox returns an empty string when the user cancels, which ends in the Nothing return
        ' at the bottom.
        Dim passwordBD As String = InputBox("Introduzca el password", "Conectar a BD", "")
        Dim strConn As String = ""
        ' The trimmed key is matched exactly. Only one key selects the PostgreSQL provider, and
        ' two keys map to the same database name but with different providers.
        Select Case Trim(passwordBD)
            Case "CLAVE_01"
                cadenaConexion = "bd_principal"
                usarPostgreSQL = True

            Case "CLAVE_02"
                cadenaConexion = "bd_02"

            Case "CLAVE_03"
                cadenaConexion = "bd_03"

            Case "CLAVE_04"
                cadenaConexion = "bd_principal"

            Case "CLAVE_05"
                cadenaConexion = "bd_05"

            Case "CLAVE_06"
                cadenaConexion = "bd_06"

            Case "CLAVE_07"
                cadenaConexion = "bd_07"

            Case "CLAVE_08"
                cadenaConexion = "bd_08"

            Case "CLAVE_09"
                cadenaConexion = "bd_09"

            Case "CLAVE_10"
                cadenaConexion = "bd_10"

            Case "CLAVE_11"
                cadenaConexion = "bd_11"

            Case "CLAVE_12"
                cadenaConexion = "bd_12"

            Case "CLAVE_13"
                cadenaConexion = "bd_13"

            Case "CLAVE_14"
                cadenaConexion = "bd_14"

            Case "CLAVE_15"
                cadenaConexion = "bd_15"

            ' Any unrecognised text, untrimmed, becomes the Jet data source itself, so typing the
            ' path of a database file opens that file.
            Case Else
                cadenaConexion = passwordBD
        End Select

        If cadenaConexion.Length > 0 Then
            ' Jet is the default provider. The PostgreSQL string replaces it only for the key that
            ' set usarPostgreSQL.
            strConn = "Provider=Microsoft.Jet.OLEDB.4.0;User ID=Admin;Data Source=" & cadenaConexion & ";Persist Security Info=False"
            If usarPostgreSQL Then strConn = "Provider=PostgreSQL OLE DB Provider;Server=servidor-bd.example;Port=5432;Database=" & cadenaConexion & ";User Id=<usuario>;Password=<password>;"

            Dim cn As OleDbConnection = New OleDbConnection(strConn)
            Try
                ' Open errors are swallowed and the method falls through to return Nothing, so
                ' callers must test the result.
                cn.Open()
                Return New ConexionBD(cn)

            Catch ex As Exception

            End Try
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' Opens a Jet database file named by tipoPrograma inside the application startup folder. For
    ''' example, "datos.mdb" gives Data Source=&lt;startup path&gt;\datos.mdb. An empty name or an
    ''' open failure returns Nothing.
    ''' </summary>
    Public Shared Function AbrirConexionXTipoPrograma(ByVal tipoPrograma As String) As ConexionBD
        Dim cadenaConexion As String = ""

        If tipoPrograma.Length > 0 Then
            cadenaConexion = String.Concat("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=", Application.StartupPath, "\", tipoPrograma, ";Persist Security Info=False")

            Dim cn As OleDbConnection = New OleDbConnection(cadenaConexion)
            Try
                cn.Open()
                Return New ConexionBD(cn)

            Catch ex As Exception

            End Try
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs a query and returns a live reader on the shared connection, or Nothing if the command
    ''' fails. Errors are swallowed without any message.
    ''' </summary>
    Function ConsultaBD(ByVal consulta As String) As OleDbDataReader
        Dim dr As OleDbDataReader = Nothing

        ' For PostgreSQL, only the exact-case keywords "Select" and "From" are upper-cased. The
        ' regexes then rewrite CInt(x) to CAST(x as integer) and string.concat(x) to CONCAT(x).
        ' For example, "Select CInt(t.cod) From t" becomes "SELECT CAST(t.cod as integer) FROM t".
        If bPostgreSQL Then
            '--Reemplazos para PostgreSQL--
            '[Select] a ,b as "c"
            '[From] tabla_postgre tp
            consulta = consulta.Replace("Select", "SELECT")
            consulta = consulta.Replace("From", "FROM")
            '[casteos] cast(a as integer)
            consulta = Regex.Replace(consulta, "CInt\(([\w\.\|/(*)&%!""·$'=¿?¡]+)\)", "CAST($1 as integer)", RegexOptions.IgnoreCase)
            consulta = Regex.Replace(consulta, "string.concat\(([\w\.\|/(*)&%!""·$=€¿?¡]+)\)", "CONCAT($1)", RegexOptions.IgnoreCase)
        End If

        Dim oOleDbCommand As New OleDbCommand
        Try
            oOleDbCommand = New OleDbCommand(consulta, Me._conexion)
            dr = oOleDbCommand.ExecuteReader()
        Catch ex As OleDbException
        Catch ex As Exception
        End Try
        ' The command is disposed as soon as the reader exists. The reader itself stays open, and
        ' closing it is left to the caller.
        If Not oOleDbCommand Is Nothing = True Then
            oOleDbCommand.Dispose()
        End If
        Return dr
    End Function

    ''' <summary>
    ''' Applies the same rewrites as ConsultaBD, but copies the rows into a DataTable and returns a
    ''' reader over that table. The caller therefore holds no live command on the connection.
    ''' Returns Nothing on failure.
    ''' </summary>
    Function ConsultaBD_DataTableReader(ByVal consulta As String) As DataTableReader
        Dim dr As DataTableReader = Nothing
        If bPostgreSQL Then
            consulta = consulta.Replace("Select", "SELECT")
            consulta = consulta.Replace("From", "FROM")
            '[casteos] cast(a as integer)
            consulta = Regex.Replace(consulta, "CInt\(([\w\.\|/(*)&%!""·$'=¿?¡]+)\)", "CAST($1 as integer)", RegexOptions.IgnoreCase)
            consulta = Regex.Replace(consulta, "string.concat\(([\w\.\|/(*)&%!""·$=€¿?¡]+)\)", "CONCAT($1)", RegexOptions.IgnoreCase)
        End If
        Try
            Using da As New OleDbDataAdapter(consulta, Me._conexion)
                Using t As New DataTable
                    ' Fill leaves an already open connection open, and the factory methods hand
                    ' over an open one.
                    Dim numFilasActualizadas = da.Fill(t)
                    dr = t.CreateDataReader
                End Using
            End Using
        Catch ex As OleDbException
            ' A provider error shows the failing SQL in a message box only on PostgreSQL. On Jet
            ' the error is silent and the method returns Nothing.
            If bPostgreSQL Then
                Dim result As MsgBoxResult = MsgBox("Select" & vbCrLf & consulta & vbCrLf & "Exc." & ex.ToString & vbCrLf & "Cod." & ex.ErrorCode, vbOKOnly, "ERROR")
            End If
        Catch ex As Exception

        End Try
        Return dr
    End Function

    ''' <summary>
    ''' Returns the query result as a DataTable. If Fill throws, the table already created is still
    ''' returned, so an empty table does not by itself show that the query ran.
    ''' </summary>
    Function ConsultaBD_DataTable(ByVal consulta As String) As DataTable
        Dim tbl As DataTable = Nothing
        If bPostgreSQL Then
            '--Reemplazos para PostgreSQL--
            '[Select] a ,b as "c"
            '[From] tabla_postgre tp
            consulta = consulta.Replace("Select", "SELECT")
            consulta = consulta.Replace("From", "FROM")
            '[casteos] cast(a as integer)
            consulta = Regex.Replace(consulta, "CInt\(([\w\.\|/(*)&%!""·$'=¿?¡]+)\)", "CAST($1 as integer)", RegexOptions.IgnoreCase)
            consulta = Regex.Replace(consulta, "string.concat\(([\w\.\|/(*)&%!""·$=€¿?¡]+)\)", "CONCAT($1)", RegexOptions.IgnoreCase)
        End If
        Try
            Dim da As New OleDbDataAdapter(consulta, Me._conexion)
            tbl = New DataTable
            Dim numFilasActualizadas As Integer = da.Fill(tbl)
        Catch ex As OleDbException
        Catch ex As Exception

        End Try
        Return tbl
    End Function

    ''' <summary>
    ''' Executes an INSERT, UPDATE or DELETE after the same PostgreSQL rewrites and returns the
    ''' affected row count. On error it shows the SQL and the error in a message box and returns -1.
    ''' The Insert, Update and Delete methods log a statement only when this result is 0 or more.
    ''' </summary>
    Function GrabacionBD(ByVal consulta As String) As Integer
        Dim numFilasActualizadas As Integer = 0

        If bPostgreSQL Then
            '--Reemplazos para PostgreSQL--
            '[Select] a ,b as "c"
            '[From] tabla_postgre tp
            consulta = consulta.Replace("Select", "SELECT")
            consulta = consulta.Replace("From", "FROM")
            '[casteos] cast(a as integer)
            consulta = Regex.Replace(consulta, "CInt\(([\w\.\|/(*)&%!""·$'=¿?¡]+)\)", "CAST($1 as integer)", RegexOptions.IgnoreCase)
            consulta = Regex.Replace(consulta, "string.concat\(([\w\.\|/(*)&%!""·$=€¿?¡]+)\)", "CONCAT($1)", RegexOptions.IgnoreCase)
        End If

        Dim oOleDbCommand As New OleDbCommand
        Try
            oOleDbCommand = New OleDbCommand(consulta, Me._conexion)
            numFilasActualizadas = oOleDbCommand.ExecuteNonQuery()
        Catch ex As OleDbException
            ' -1 is the failure value that callers test with numFilas >= 0.
            numFilasActualizadas = -1
            MsgBox("Grabación" & vbCrLf & consulta & vbCrLf & "Exc." & ex.ToString & vbCrLf & "Cod." & ex.ErrorCode, vbOKOnly, "ERROR")
        Catch ex As Exception
            numFilasActualizadas = -1
            MsgBox("Grabación" & vbCrLf & consulta & vbCrLf & "Exc." & ex.ToString, vbOKOnly, "ERROR")
        End Try

        If Not oOleDbCommand Is Nothing = True Then
            oOleDbCommand.Dispose()
        End If
        Return numFilasActualizadas
    End Function

    ''' <summary>
    ''' Builds an INSERT from a "campo=valor,campo=valor," string. It splits the pairs, uses
    ''' doValores to quote or format each value by column type, optionally adds a TIENDA column,
    ''' runs the statement through GrabacionBD, and logs it when Migracion is set and the write
    ''' succeeded.
    ''' </summary>
    Public Sub Insert_BD_Local(ByVal Tabla As String, ByVal Campos_Valores As String, ByVal tienda As String, ByVal Migracion As Boolean, Optional condicion As String = "")
        Dim i As Integer
        Dim vLineas_Ini() As String
        Dim linIni() As String
        Dim datoIni() As String
        Dim cadenaValores As String = "("

        ' With a trailing comma, "A=1,B='x'," splits into three pieces, the last one empty. The
        ' loops below stop one short of UBound, so that empty tail is never read.
        vLineas_Ini = Split(Campos_Valores, ",", , vbTextCompare)
        Dim cadena_1 As String
        Dim cadena_2 As String
        For i = 0 To UBound(vLineas_Ini) - 1
            ' A piece without "=" is the tail of a value that contained a comma. It is joined to
            ' the previous piece, which is blanked: "N='a" and "b'" become "" and "N='a,b'". The
            ' first piece must contain "=", because index i-1 would otherwise be -1.
            If InStr(vLineas_Ini(i), "=") <= 0 Then
                vLineas_Ini(i) = vLineas_Ini(i - 1) & "," & vLineas_Ini(i)
                vLineas_Ini(i - 1) = ""
            End If
        Next
        ' Both arrays are sized to the number of pieces so their indexes stay aligned with
        ' vLineas_Ini. Blanked pieces leave Nothing in both arrays.
        ReDim linIni(UBound(vLineas_Ini))
        ReDim datoIni(UBound(vLineas_Ini))

        For i = 0 To UBound(vLineas_Ini) - 1
            If vLineas_Ini(i) <> "" Then
                linIni(i) = Split(vLineas_Ini(i), "=")(0)
                datoIni(i) = Mid(vLineas_Ini(i), InStr(vLineas_Ini(i), "=") + 1)
                ' The column list is closed on the last index visited. For example, "A=1,B=2,"
                ' gives "(A, B)", or "(A, B, TIENDA)" when tienda is not empty.
                If i < UBound(vLineas_Ini) - 1 Then
                    cadenaValores = cadenaValores & linIni(i) & ", "
                Else
                    If tienda.Length > 0 Then
                        cadenaValores = cadenaValores & linIni(i) & ", TIENDA)"
                    Else
                        cadenaValores = cadenaValores & linIni(i) & ")"
                    End If
                End If
            End If
        Next

        ' doValores returns the values in parentheses, in the same order as the column list, for
        ' example "(1, 2)".
        cadena_1 = doValores(Tabla, linIni, datoIni)
        If cadena_1.Length > 0 Then
            If tienda.Length > 0 Then
                ' Drops the closing parenthesis so the store code can be appended: "(1, 2)" with
                ' tienda "T1" becomes "(1, 2, 'T1')".
                cadena_1 = Mid(cadena_1, 1, Len(cadena_1) - 1)
                cadena_1 = cadena_1 & ", '" & EscaparLiteral(tienda) & "')"
            End If

            cadena_2 = String.Concat("INSERT INTO ", Tabla, " ", cadenaValores, " VALUES ", cadena_1)
            Dim numFilas As Integer = GrabacionBD(cadena_2)
            ' The statement is logged only when Migracion is True and GrabacionBD did not return
            ' -1.
            If Migracion = True And numFilas >= 0 Then
                Traza(cadena_2, tienda)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds an UPDATE from the same "campo=valor," format. PostgreSQL gets a plain "campo=valor"
    ''' SET list from doPostgreSQL, while Jet gets "[Tabla] AS T" with "T.campo" assignments from
    ''' doAccess. An empty condicion updates every row. When GeneraIncidencia is set, the change is
    ''' recorded before the UPDATE runs.
    ''' </summary>
    Public Sub Update_BD_Local(ByVal Tabla As String, ByVal Campos_Valores As String, ByVal tienda As String,
                                                          ByVal Migracion As Boolean, Optional condicion As String = "",
                                                          Optional ByVal GeneraIncidencia As Boolean = False, Optional ByVal CodIncidencia As String = "",
                                                          Optional ByVal DetalleModificacion As String = "",
                                                          Optional ByVal textolibreincidencia As String = "",
                                                          Optional ByVal codEmpleado_autor As Long = -1)
        Dim i As Integer
        Dim vLineas_Ini() As String
        Dim linIni() As String
        Dim datoIni() As String
        Dim cadenaValores As String = "("

        vLineas_Ini = Split(Campos_Valores, ",", , vbTextCompare)
        Dim cadena_1 As String
        Dim cadena_2 As String
        For i = 0 To UBound(vLineas_Ini) - 1
            If InStr(vLineas_Ini(i), "=") <= 0 Then
                ' Unlike Insert_BD_Local, the comma-split tail is appended to the previous piece
                ' and the current piece is blanked: "N='a" and "b'" become "N='a,b'" and "". The
                ' first piece must contain "=".
                vLineas_Ini(i - 1) = vLineas_Ini(i - 1) & "," & vLineas_Ini(i)
                vLineas_Ini(i) = ""
            End If
        Next

        ReDim linIni(UBound(vLineas_Ini))
        ReDim datoIni(UBound(vLineas_Ini))
        For i = 0 To UBound(vLineas_Ini) - 1
            If vLineas_Ini(i) <> "" Then
                linIni(i) = Split(vLineas_Ini(i), "=")(0)
                datoIni(i) = Mid(vLineas_Ini(i), InStr(vLineas_Ini(i), "=") + 1)
                If i < UBound(vLineas_Ini) - 1 Then
                    cadenaValores = cadenaValores & linIni(i) & ", "
                Else
                    cadenaValores = cadenaValores & linIni(i) & ") "
                End If
            End If
        Next
        If bPostgreSQL Then
            cadena_1 = doPostgreSQL(Tabla, linIni, datoIni)
            ' The store code is appended as one more assignment after the column list.
            If (tienda.Length > 0) Then cadena_1 = cadena_1 & ", TIENDA = '" & EscaparLiteral(tienda) & "'"
            If condicion = "" = True Then
                cadena_2 = String.Concat("UPDATE ", Tabla, " SET ", cadena_1)
            Else
                cadena_2 = "UPDATE " & Tabla & " SET " & cadena_1 & " WHERE " & condicion
            End If
        Else
            cadena_1 = doAccess(Tabla, linIni, datoIni)
            If (tienda.Length > 0) Then cadena_1 = cadena_1 & ", T.TIENDA = '" & EscaparLiteral(tienda) & "'"
            If condicion = "" = True Then
                ' The alias T matches the "T." prefix that doAccess puts before every column name.
                Dim tablaConAlias As String = "[" & Tabla & "] AS T"
                cadena_2 = String.Concat("UPDATE ", tablaConAlias, " SET ", cadena_1)
            Else
                Dim tablaConAlias As String = "[" & Tabla & "] AS T"
                cadena_2 = String.Concat("UPDATE ", tablaConAlias, " SET ", cadena_1)
                ' The test ignores case, but the split is on lower-case "join" only. Non-empty
                ' pieces are rejoined with "join", so a condition with a lower-case join comes
                ' back with empty segments removed, and any other condition passes through
                ' unchanged.
                If LCase(condicion).Contains("join") Then
                    Dim arrJoin = New String() {"join"}
                    Dim arrCondiciones = condicion.Split(arrJoin, System.StringSplitOptions.RemoveEmptyEntries)
                    Dim condI = ""
                    For i = 0 To arrCondiciones.Count - 1
                        If i = arrCondiciones.Count - 1 Then
                            condI += arrCondiciones(i).ToString()
                        Else
                            condI += arrCondiciones(i).ToString() + "join"
                        End If
                    Next

                    cadena_2 = cadena_2 & " WHERE " & condI
                Else
                    cadena_2 = cadena_2 & "  WHERE " & condicion
                End If
            End If
        End If

        ' Must run before GrabacionBD, because GenerarIncidencia reads the current row to get the
        ' old values, which the UPDATE would overwrite. cadena_1 is passed so it can read the new
        ' values.
        If GeneraIncidencia Then
            GenerarIncidencia(Tabla, condicion, cadena_1, DetalleModificacion, CodIncidencia, codEmpleado_autor, textolibreincidencia)
        End If

        ' The UPDATE runs whether or not an incident row was written.
        Dim numFilas As Integer = GrabacionBD(cadena_2)
        If Migracion = True And numFilas >= 0 Then
            Traza(cadena_2, tienda)
        End If

    End Sub

    ''' <summary>
    ''' Deletes the rows matching condicion, or every row when condicion is empty. tienda only
    ''' chooses the log file in Traza and does not filter the delete.
    ''' </summary>
    Public Sub Delete_BD_Local(ByVal Tabla As String, ByVal tienda As String, ByVal Migracion As Boolean, Optional condicion As String = "")
        Dim cadena_2 As String
        If condicion = "" = True Then
            cadena_2 = "DELETE " & " FROM " & Tabla
        Else
            cadena_2 = "DELETE " & " FROM " & Tabla & " WHERE " & condicion
        End If
        Dim numFilas As Integer = GrabacionBD(cadena_2)
        If Migracion = True And numFilas >= 0 Then
            Traza(cadena_2, tienda)
        End If
    End Sub

    REM Monta valores
    Private Function doValores(ByVal tabla As String, ByVal lin() As String, ByVal dato() As String) As String
        ' Turns the parsed pairs into a parenthesised VALUES list. Column types come from a schema
        ' read with SELECT * FROM tabla, which also loads every row of the table into the DataSet.
        Dim i As Integer
        Dim cadena As String = ""

        Dim oDataset As New DataSet
        Dim oDataAdapter As New OleDbDataAdapter("SELECT * FROM " & tabla, Me._conexion)

        oDataset.Reset()
        Dim numFilasRecuperadas As Integer = oDataAdapter.Fill(oDataset, "tabla")

        ' Indexes are walked only up to UBound-1, matching the loops that filled lin and dato.
        ' Blank entries left by comma merging are skipped.
        For i = 0 To UBound(lin) - 1

            If lin(i) <> "" Then
                ' Single quotes are doubled for every type, before the column type is looked up.
                If (dato(i) Is Nothing) = False Then
                    If (dato(i).Contains("'")) Then
                        dato(i) = dato(i).Replace("'", "''")
                    End If
                End If

                ' The column is found by its trimmed name. A name that is not a column of the
                ' table makes Columns return Nothing, and reading DataType then throws.
                Select Case oDataset.Tables("tabla").Columns(Trim(lin(i))).DataType.ToString
                    ' Integer and byte values are written unquoted, exactly as typed.
                    Case "System.Int16"
                        cadena = cadena & dato(i) & ", "
                        Continue For

                    Case "System.Int32"
                        cadena = cadena & dato(i) & ", "
                        Continue For

                    Case "System.Int64"
                        cadena = cadena & dato(i) & ", "
                        Continue For

                    Case "System.Byte"
                        cadena = cadena & dato(i) & ", "
                        Continue For

                    ' Decimal text is normalised to a dot. With "," as the culture separator,
                    ' "1.234,56" becomes "1234.56"; otherwise "1,234.56" becomes "1234.56". An
                    ' empty value stays empty.
                    Case "System.Decimal"
                        Dim txto As String = dato(i)
                        If SEPARADOR_DECIMAL = "," Then
                            txto = txto.Replace(".", "")
                            txto = txto.Replace(",", ".")
                        Else
                            txto = txto.Replace(",", "")
                        End If
                        cadena = cadena & txto & ", "
                        Continue For

                    Case "System.Double"
                        ' An empty Double becomes 0. Any other value goes through NumeroSQL, which
                        ' does the same separator rewrite as the Decimal case.
                        cadena = cadena & IIf(dato(i).Length = 0, 0, NumeroSQL(dato(i))) & ", "
                        Continue For

                    ' Dates, booleans, strings and all other types are quoted as typed, so a date
                    ' must already be in a form the database accepts.
                    Case "System.DateTime"
                        cadena = cadena & "'" & dato(i) & "', "
                        Continue For

                    Case "System.Boolean"
                        cadena = cadena & "'" & dato(i) & "', "
                        Continue For

                    Case "System.String"
                        cadena = cadena & "'" & dato(i) & "', "
                        Continue For

                    Case Else
                        cadena = cadena & "'" & dato(i) & "', "
                End Select

            End If
        Next

        ' Removes the final ", ": "1, 'x', " becomes "1, 'x'", which is then wrapped as "(1,
        ' 'x')".
        cadena = Mid(cadena, 1, Len(cadena) - 2)
        cadena = "(" & cadena & ")"
        Return cadena
    End Function

    REM Monta campos y valores para PostgreSQL
    Private Function doPostgreSQL(ByVal tabla As String, ByVal lin() As String, ByVal dato() As String) As String
        ' Builds the PostgreSQL SET list "campo=valor, campo=valor" with the same type rules as
        ' doValores. Names are written untrimmed.
        Dim i As Integer
        Dim cadena As String = ""

        Dim oDataset As New DataSet
        Dim oDataAdapter As New OleDbDataAdapter("SELECT * FROM " & tabla, Me._conexion)

        oDataset.Reset()
        Dim numFilasRecuperadas As Integer = oDataAdapter.Fill(oDataset, "tabla")

        For i = 0 To UBound(lin) - 1

            If lin(i) <> "" Then
                If (dato(i) Is Nothing) = False Then
                    If (dato(i).Contains("'")) Then
                        dato(i) = dato(i).Replace("'", "''")
                    End If
                End If

                ' The column must exist in the table loaded above. The name is trimmed only for
                ' this lookup.
                Select Case oDataset.Tables("tabla").Columns(Trim(lin(i))).DataType.ToString
                    Case "System.Int16"
                        cadena = cadena & lin(i) & "=" & dato(i) & ", "
                        Continue For

                    Case "System.Int32"
                        cadena = cadena & lin(i) & "=" & dato(i) & ", "
                        Continue For

                    Case "System.Int64"
                        cadena = cadena & lin(i) & "=" & dato(i) & ", "
                        Continue For

                    Case "System.Byte"
                        cadena = cadena & lin(i) & "=" & dato(i) & ", "
                        Continue For

                    Case "System.Decimal"
                        Dim txto As String = dato(i)
                        If SEPARADOR_DECIMAL = "," Then
                            txto = txto.Replace(".", "")
                            txto = txto.Replace(",", ".")
                        Else
                            txto = txto.Replace(",", "")
                        End If
                        cadena = cadena & lin(i) & "=" & txto & ", "
                        Continue For

                    Case "System.Double"
                        ' An empty Double value is written as 0.
                        cadena = cadena & lin(i) & "=" & IIf(dato(i).Length = 0, 0, NumeroSQL(dato(i))) & ", "
                        Continue For

                    Case "System.DateTime"
                        cadena = cadena & lin(i) & "='" & dato(i) & "', "
                        Continue For

                    Case "System.Boolean"
                        cadena = cadena & lin(i) & "='" & dato(i) & "', "
                        Continue For

                    Case "System.String"
                        cadena = cadena & lin(i) & "='" & dato(i) & "', "
                        Continue For

                    Case Else
                        cadena = cadena & lin(i) & "='" & dato(i) & "', "
                End Select

            End If
        Next

        ' Drops the trailing ", ": "A=1, B='x', " becomes "A=1, B='x'".
        cadena = Mid(cadena, 1, Len(cadena) - 2)
        Return cadena
    End Function

    REM Monta campos y valores
    Private Function doAccess(ByVal tabla As String, ByVal lin() As String, ByVal dato() As String) As String
        ' Every assignment gets this alias, which Update_BD_Local declares as "[Tabla] AS T".
        Dim prefijoTabla As String = "T"
        Dim i As Integer
        Dim cadena As String = ""

        Dim oDataset As New DataSet
        Dim oDataAdapter As New OleDbDataAdapter("SELECT * FROM " & tabla, Me._conexion)

        oDataset.Reset()
        Dim numFilasRecuperadas As Integer = oDataAdapter.Fill(oDataset, "tabla")

        For i = 0 To UBound(lin) - 1

            If lin(i) <> "" Then
                If (dato(i) Is Nothing) = False Then
                    If (dato(i).Contains("'")) Then
                        dato(i) = dato(i).Replace("'", "''")
                    End If
                End If

                Select Case oDataset.Tables("tabla").Columns(Trim(lin(i))).DataType.ToString
                    Case "System.Int16"
                        ' Unlike doValores and doPostgreSQL, both the name and the value are
                        ' trimmed here.
                        cadena = cadena & prefijoTabla & "." & Trim(lin(i)) & "=" & Trim(dato(i)) & ", "
                        Continue For

                    Case "System.Int32"
                        cadena = cadena & prefijoTabla & "." & Trim(lin(i)) & "=" & Trim(dato(i)) & ", "
                        Continue For

                    Case "System.Int64"
                        cadena = cadena & prefijoTabla & "." & Trim(lin(i)) & "=" & Trim(dato(i)) & ", "
                        Continue For

                    Case "System.Byte"
                        cadena = cadena & prefijoTabla & "." & Trim(lin(i)) & "=" & Trim(dato(i)) & ", "
                        Continue For

                    Case "System.Decimal"
                        Dim txto As String = Trim(dato(i))
                        If SEPARADOR_DECIMAL = "," Then
                            txto = txto.Replace(".", "")
                            txto = txto.Replace(",", ".")
                        Else
                            txto = txto.Replace(",", "")
                        End If
                        cadena = cadena & prefijoTabla & "." & Trim(lin(i)) & "=" & txto & ", "
                        Continue For

                    Case "System.Double"
                        cadena = cadena & prefijoTabla & "." & Trim(lin(i)) & "=" & IIf(dato(i).Length = 0, 0, NumeroSQL(Trim(dato(i)))) & ", "
                        Continue For

                    Case "System.DateTime"
                        cadena = cadena & prefijoTabla & "." & Trim(lin(i)) & "='" & Trim(dato(i)) & "', "
                        Continue For

                    Case "System.Boolean"
                        cadena = cadena & prefijoTabla & "." & Trim(lin(i)) & "='" & Trim(dato(i)) & "', "
                        Continue For

                    Case "System.String"
                        cadena = cadena & prefijoTabla & "." & Trim(lin(i)) & "='" & Trim(dato(i)) & "', "
                        Continue For

                    Case Else
                        cadena = cadena & prefijoTabla & "." & Trim(lin(i)) & "='" & Trim(dato(i)) & "', "
                End Select

            End If
        Next

        ' The result looks like "T.A=1, T.B='x'".
        cadena = Mid(cadena, 1, Len(cadena) - 2)
        Return cadena
    End Function

    ''' <summary>
    ''' Writes a row to the incidencias table. With an empty DetalleModificacion it stores only the
    ''' table, the condition and the free text. Otherwise DetalleModificacion names three columns,
    ''' comma-separated, and the row is written only if at least one of them differs from its value
    ''' in cadenaValores.
    ''' </summary>
    Public Sub GenerarIncidencia(ByVal Tabla As String, ByVal condicion As String, ByVal cadenaValores As String,
                                 ByVal DetalleModificacion As String, ByVal codigoIncidencia As String, ByVal codEmpleado_Autor As Long,
                                 Optional ByVal textolibreincidencia As String = "")
        Dim cadena_2 As String = ""
        Dim Dato_ant_1 As String = ""
        Dim Dato_nue_1 As String = ""
        Dim Dato_ant_2 As String = ""
        Dim Dato_nue_2 As String = ""
        Dim Dato_ant_3 As String = ""
        Dim Dato_nue_3 As String = ""
        Dim Campo_1 As String = ""
        Dim Campo_2 As String = ""
        Dim Campo_3 As String = ""

        cadena_2 = ""

        ' FECHA and HORA use the current culture's short date and time formats. condicion is
        ' stored with its quotes doubled. codigoIncidencia and codEmpleado_Autor go in unquoted,
        ' so they must be numeric text.
        If DetalleModificacion = "" Then
            cadena_2 = "INSERT INTO incidencias (FECHA, HORA, CODINCIDENCIA, TABLA, QUERY, CAMPO1, DATO_ANT1, DATO_NUE1, CAMPO2, DATO_ANT2, DATO_NUE2, CAMPO3, DATO_ANT3, DATO_NUE3, TEXTOLIBREINCIDENCIA, CODEMPLEADO_AUTOR) VALUES ('" &
                DateTime.Now.ToShortDateString & "', '" & DateTime.Now.ToShortTimeString & "', " & codigoIncidencia & ", '" & EscaparLiteral(Tabla) & "', '" &
                Replace(condicion, "'", "''") & "', '', '', '', '', '', '', '', '', '', '" & EscaparLiteral(textolibreincidencia) & "'," & codEmpleado_Autor & ")"
            Dim numFilas As Integer = GrabacionBD(cadena_2)
        Else
            ' DetalleModificacion must contain at least two commas, as in "PRECIO,STOCK," or
            ' "PRECIO,,", or the lookup of index 2 throws. Empty names are skipped later.
            Campo_1 = Split(DetalleModificacion, ",", , vbTextCompare)(0)
            Campo_2 = Split(DetalleModificacion, ",", , vbTextCompare)(1)
            Campo_3 = Split(DetalleModificacion, ",", , vbTextCompare)(2)
            ' The ByRef values come back filled only for columns that changed. Unchanged columns
            ' are stored empty in the record.
            If ObtenerDatosModificados(Tabla, condicion, cadenaValores, Campo_1, Dato_ant_1, Dato_nue_1, Campo_2, Dato_ant_2, Dato_nue_2, Campo_3, Dato_ant_3, Dato_nue_3) Then
                cadena_2 = "INSERT INTO incidencias (FECHA, HORA, CODINCIDENCIA, TABLA, QUERY, CAMPO1, DATO_ANT1, DATO_NUE1, CAMPO2, DATO_ANT2, DATO_NUE2, CAMPO3, DATO_ANT3, DATO_NUE3, TEXTOLIBREINCIDENCIA, CODEMPLEADO_AUTOR) VALUES ('" &
                    DateTime.Now.ToShortDateString & "', '" & DateTime.Now.ToShortTimeString & "', " & codigoIncidencia & ", '" & EscaparLiteral(Tabla) & "', '" &
                    Replace(condicion, "'", "''") & "', '" & EscaparLiteral(Campo_1) & "','" & EscaparLiteral(Dato_ant_1) & "','" & EscaparLiteral(Dato_nue_1) &
                    "', '" & EscaparLiteral(Campo_2) & "','" & EscaparLiteral(Dato_ant_2) & "','" & EscaparLiteral(Dato_nue_2) &
                    "', '" & EscaparLiteral(Campo_3) & "','" & EscaparLiteral(Dato_ant_3) & "','" & EscaparLiteral(Dato_nue_3) &
                    "','" & EscaparLiteral(textolibreincidencia) & "'," & codEmpleado_Autor & ")"
                Dim numFilas As Integer = GrabacionBD(cadena_2)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Records an incident whose CAMPO1 holds the number from ObtenerIdRegistro rather than a
    ''' column name, together with one old and one new value.
    ''' </summary>
    Public Sub GuardarIncidenciaModificacionEliminacion(ByVal Tabla As String, ByVal condicion As String, ByVal dato1_anterior As String,
                                                        ByVal dato1_nuevo As String, ByVal codigoIncidencia As String, ByVal codEmpleado_Autor As Long,
                                                        Optional ByVal textolibreincidencia As String = "")
        Dim cadena_2 As String = ""
        Dim Dato_ant_1 As String = ""
        Dim Dato_nue_1 As String = ""
        Dim Dato_ant_2 As String = ""
        Dim Dato_nue_2 As String = ""
        Dim Dato_ant_3 As String = ""
        Dim Dato_nue_3 As String = ""
        Dim Campo_1 As String = ""
        Dim Campo_2 As String = ""
        Dim Campo_3 As String = ""

        cadena_2 = ""

        ' Is 0 when codigos_incidencias has no matching row.
        Dim CodRegistro As Long = ObtenerIdRegistro(codigoIncidencia, condicion)

        cadena_2 = "INSERT INTO incidencias (FECHA, HORA, CODINCIDENCIA, TABLA, QUERY, CAMPO1, DATO_ANT1, DATO_NUE1, TEXTOLIBREINCIDENCIA, CODEMPLEADO_AUTOR) VALUES ('" &
                        DateTime.Now.ToShortDateString & "', '" & DateTime.Now.ToShortTimeString & "', " & codigoIncidencia & ", '" & EscaparLiteral(Tabla) & "', '" &
                        Replace(condicion, "'", "''") & "', '" & CodRegistro & "','" & EscaparLiteral(dato1_anterior) & "','" & EscaparLiteral(dato1_nuevo) &
                        "', '" & EscaparLiteral(textolibreincidencia) & "'," & codEmpleado_Autor & ")"
        Dim numFilas As Integer = GrabacionBD(cadena_2)
    End Sub

    ''' <summary>
    ''' Looks up the situacion value for this incident code and condition in codigos_incidencias,
    ''' restricted to tipo_incidencia 1, and returns it plus one; for example, 41 gives 42. A
    ''' missing row, a null value or a failed query gives 0. The table is not updated here.
    ''' </summary>
    Friend Function ObtenerIdRegistro(ByVal codigodeincidencia As String, ByVal condicionsql As String) As Long
        Dim lngId As Long = 0
        Dim strTablaIncidencias As String = "codigos_incidencias"

        Dim strSQL As String = "SELECT situacion FROM codigos_incidencias WHERE tipo_incidencia=1 AND cod_incidencia=" & codigodeincidencia &
                               " AND condicion='" & EscaparLiteral(condicionsql) & "'"
        ' ConsultaBD_DataTableReader returns Nothing on error, which is why the IsNot Nothing
        ' check comes first.
        Dim drIncidencia As System.Data.DataTableReader = ConsultaBD_DataTableReader(strSQL)

        If drIncidencia IsNot Nothing AndAlso drIncidencia.Read Then
            If IsDBNull(drIncidencia("situacion")) = False Then
                ' This addition is late-bound, so the stored value must be numeric.
                lngId = drIncidencia("situacion") + 1
            End If
        End If

        Return lngId
    End Function

    REM Número escrito con el separador decimal de la cultura, con punto decimal y sin miles como lo lee SQL
    Private Function NumeroSQL(ByVal valor As String) As String
        ' With a "," separator, "1.234,5" becomes "1234.5"; with a "." separator, "1,234.5"
        ' becomes "1234.5".
        If SEPARADOR_DECIMAL = "," Then Return valor.Replace(".", "").Replace(",", ".")
        Return valor.Replace(",", "")
    End Function

    REM Duplica las comillas simples de un valor que va dentro de un literal de texto
    Private Shared Function EscaparLiteral(ByVal valor As String) As String
        ' Nothing becomes an empty string, so optional arguments can be concatenated directly.
        If valor Is Nothing Then
            Return ""
        End If
        Return valor.Replace("'", "''")
    End Function

    REM Compara el valor actual de hasta tres campos del registro con el que les da la sentencia de actualización
    Private Function ObtenerDatosModificados(ByVal Tabla As String, ByVal condicion As String, ByVal cadenaValores As String,
                                             ByVal campo1 As String, ByRef valorAntiguo1 As String, ByRef valorNuevo1 As String,
                                             ByVal campo2 As String, ByRef valorAntiguo2 As String, ByRef valorNuevo2 As String,
                                             ByVal campo3 As String, ByRef valorAntiguo3 As String, ByRef valorNuevo3 As String) As Boolean
        ' The ByRef arguments are copied into arrays so the three columns can be handled in one
        ' loop. All six are written back at the end, whether changed or not.
        Dim campos() As String = {Trim(campo1), Trim(campo2), Trim(campo3)}
        Dim antiguos() As String = {valorAntiguo1, valorAntiguo2, valorAntiguo3}
        Dim nuevos() As String = {valorNuevo1, valorNuevo2, valorNuevo3}
        Dim modificado As Boolean = False

        ' condicion must select the row being updated. Only the first row returned is compared.
        Dim rs As DataTableReader = ConsultaBD_DataTableReader("SELECT * FROM " & Tabla & " WHERE " & condicion)
        If rs IsNot Nothing AndAlso rs.Read Then
            For i As Integer = 0 To 2
                If campos(i) <> "" Then
                    'En Access los campos de la sentencia llevan el alias de la tabla (T.campo)
                    Dim temporal As String = ObtenerValorCampo(cadenaValores, campos(i))
                    ' Jet SET lists carry "T." before each name, so an empty result is retried
                    ' with that prefix. A new value that really is empty also triggers the retry.
                    If temporal = "" Then temporal = ObtenerValorCampo(cadenaValores, "T." & campos(i))
                    ' A null current value counts as "". Both sides are upper-cased and trimmed,
                    ' since ObtenerValorCampo upper-cases its result, so a change only in letter
                    ' case is not recorded.
                    Dim actual As String = UCase(Trim(CStr(IIf(IsDBNull(rs(campos(i))), "", rs(campos(i))))))
                    If actual <> Trim(temporal) Then
                        antiguos(i) = actual
                        nuevos(i) = temporal
                        modificado = True
                    End If
                End If
            Next
            ' The reader is closed only when a row was read.
            rs.Close()
        End If

        valorAntiguo1 = antiguos(0) : valorNuevo1 = nuevos(0)
        valorAntiguo2 = antiguos(1) : valorNuevo2 = nuevos(1)
        valorAntiguo3 = antiguos(2) : valorNuevo3 = nuevos(2)
        Return modificado
    End Function

    REM Devuelve el valor asignado a un campo dentro de una sentencia de actualización
    Private Function ObtenerValorCampo(ByVal SentenciaUpdate As String, ByVal Campos As String) As String
        ' Splits the SET text on commas and returns the value assigned to the named column,
        ' upper-cased and stripped of one outer pair of quotes, or "" if the column is absent. For
        ' example, "T.NOMBRE='Ana', T.EDAD=30" gives "30" for "T.EDAD" and "ANA" for "T.NOMBRE". A
        ' value containing a comma is cut at that comma.
        Dim Arr_Keys() As String = Split(SentenciaUpdate, ",", , vbTextCompare)
        Dim Pos_Keys As Integer
        Dim Encontrado As Boolean = False
        Dim Campo As String = ""

        Pos_Keys = 0

        ' A text holding a single pair skips the loop and is checked once directly.
        If UBound(Arr_Keys) > 0 Then
            Do While (Pos_Keys <= UBound(Arr_Keys)) And (Encontrado = False)
                ' Only the name side is trimmed before comparing. The value is the text between
                ' the first and second "=", so a value containing "=" is cut there.
                If Trim(UCase(Split(Arr_Keys(Pos_Keys), "=")(0))) = UCase(Campos) Then
                    Campo = UCase(Split(Arr_Keys(Pos_Keys), "=")(1))
                    Campo = Trim(Campo)
                    If Left(Campo, 1) = "'" Then
                        Campo = Mid(Campo, 2)
                    End If

                    If Right(Campo, 1) = "'" Then
                        Campo = Mid(Campo, 1, Len(Campo) - 1)
                    End If

                    Encontrado = True
                Else
                    Pos_Keys = Pos_Keys + 1
                End If
            Loop
        Else
            If Trim(UCase(Split(Arr_Keys(Pos_Keys), "=")(0))) = UCase(Campos) Then
                Campo = UCase(Split(Arr_Keys(Pos_Keys), "=")(1))
                Campo = Trim(Campo)
                If Left(Campo, 1) = "'" Then
                    Campo = Mid(Campo, 2)
                End If

                If Right(Campo, 1) = "'" Then
                    Campo = Mid(Campo, 1, Len(Campo) - 1)
                End If
            End If
        End If
        Return (Campo)
    End Function

    REM Sacarlo a un fichero .log porque se esta llenando mucho el disco duro
    Private Sub Traza(ByVal Query As String, ByVal tienda As String)
        ' Colons are removed from the whole statement before it is written, so a time such as
        ' 10:30 appears as 1030 in the log.
        Query = Replace(Query, ":", "")

        Dim rutaLog As String = ObtenerRutaLog(True)
        Dim auxFic As Integer = FreeFile()
        Dim fichero As String
        ' One fixed store code writes to its own log file. Every other value, including an empty
        ' one, goes to the shared file.
        If tienda = "ZALMEREN" Then
            fichero = rutaLog & "CTRL-SRES.txt"
        Else
            fichero = rutaLog & "CTRL-TIENDA.txt"
        End If
        ' Opens the file in append mode, creating it if missing, and writes each statement as one
        ' line.
        Dim rutaFic As New StreamWriter(fichero, True)

        rutaFic.WriteLine(Query)
        rutaFic.Close()
    End Sub

    'obtener nombre bd
    Public Function obtenerNombreBD() As String
        ' For Jet, this is the file name in DataSource up to its first dot, so
        ' "C:\datos\ventas.mdb" gives "ventas". PostgreSQL connections use the Database property
        ' instead. The result is upper-cased.
        Dim nombreBD As String = ""
        nombreBD = Split(System.IO.Path.GetFileName(_conexion.DataSource), ".", , vbTextCompare)(0)

        If LCase(_conexion.ConnectionString).Contains("provider=postgresql") Or LCase(_conexion.ConnectionString).Contains("ole db provider for postgresql") Then
            nombreBD = _conexion.Database
        End If

        Return UCase(nombreBD)
    End Function

    REM Saca la ruta donde guardar los log de modificaciones, altas y eliminaciones de la BD
    Private Function ObtenerRutaLog(Optional ByVal conBarraFinal As Boolean = False) As String
        ' The log folder is the directory of the assembly that calls this method, which is the
        ' assembly holding Traza.
        Dim cadena As String = Path.GetDirectoryName(
                System.Reflection.Assembly.GetCallingAssembly().Location)
        If conBarraFinal Then
            cadena = cadena & "\"
        End If
        Return cadena
    End Function

End Class
