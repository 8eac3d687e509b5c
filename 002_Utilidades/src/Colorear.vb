Imports System.Data.OleDb
Imports System.Text.RegularExpressions

''' <summary>
''' Reads the colour theme for screen elements from the Parametros table, picks the highlight column
''' and colour index, advances the colour index and checks form edit restrictions. Every colour
''' property falls back to a fixed colour when its stored value cannot be parsed.
''' </summary>
Public Class Colorear

    ''' <summary>
    ''' Para establecer el color del padre a partir de una codificacion RGB establecida en la tabla de parametros.vb
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ObtenerColorPadre() As System.Drawing.Color
        Get
            Try
                ' The value must be "R,G,B", each part 0 to 255. For example "10,20,30" gives
                ' FromArgb(10, 20, 30). Splitting stops at three parts, so "1,2,3,4" leaves "3,4"
                ' as the blue part; that fails conversion and the Catch returns the fallback.
                Dim sub_cadenas() As String = Split(cColor_Padre, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.WhiteSmoke
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Para establecer el color del hijo a partir de una codificacion RGB establecida en la tabla de parametros.vb
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ObtenercolorHijo() As System.Drawing.Color
        Get
            Try
                ' Same "R,G,B" rule as the parent colour. Fewer than three parts, a non-number or
                ' a part outside 0 to 255 throws and gives Gray.
                Dim sub_cadenas() As String = Split(ccolor_hijo, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.Gray
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Para establecer el color del nieto a partir de una codificacion RGB establecida en la tabla de parametros.vb
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public ReadOnly Property ObtenercolorNieto() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(ccolor_nieto, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.DarkGray
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Para establecer el color del bisnieto a partir de una codificacion RGB establecida en la tabla de parametros.vb
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ObtenercolorBisNieto() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(ccolor_bisnieto, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.WhiteSmoke
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Para establecer el color del textbox a partir de una codificacion RGB establecida en la tabla de parametros.vb
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public ReadOnly Property ObtenercolorTextBox() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(ccolor_TextBox, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.White
            End Try

        End Get
    End Property


    ''' <summary>
    ''' Para establecer el color del fondo de los botones a partir de una codificacion RGB establecida en la tabla de parametros.vb
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ObtenercolorFondoBoton() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(ccolor_Boton, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.White
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Para establecer el color de la letra del programa a partir de una codificacion RGB establecida en la tabla de parametros.vb
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Obtenercolorletra() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(ccolor_letra, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.Black
            End Try

        End Get
    End Property


    ''' <summary>
    ''' Para establecer el color del fondo del zoom1 a partir de una codificacion RGB establecida en la tabla de parametros.vb
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public ReadOnly Property ObtenercolorZoom1() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(ccolor_zoom1, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.Gray
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Para establecer el color del fondo del zoom2 a partir de una codificacion RGB establecida en la tabla de parametros.vb
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public ReadOnly Property ObtenercolorZoom2() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(ccolor_zoom2, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.Gray

            End Try

        End Get
    End Property

    ''' <summary>
    ''' Para establecer el color del fondo del zoom3 a partir de una codificacion RGB establecida en la tabla de parametros.vb
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public ReadOnly Property ObtenercolorZoom3() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(ccolor_zoom3, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.Gray

            End Try

        End Get
    End Property

    ''' <summary>
    ''' Para establecer el color del fondo del zoom4 a partir de una codificacion RGB establecida en la tabla de parametros.vb
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public ReadOnly Property ObtenercolorZoom4() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(ccolor_zoom4, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.Gray
            End Try

        End Get
    End Property

    Public ReadOnly Property ObtenerColor_Barras() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(ccolor_Barras, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.Gray
            End Try

        End Get
    End Property
    Public ReadOnly Property ObtenerColor_Foco() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(ccolor_foco, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.Yellow
            End Try

        End Get
    End Property
    Public ReadOnly Property ObtenerColor_Resalto() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(ccolor_resalto, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.Yellow
            End Try

        End Get
    End Property

    Public ReadOnly Property ObtenerColor_MarcoBoton() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(cColor_Marco_Boton, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.Silver
            End Try

        End Get
    End Property
    Public ReadOnly Property ObtenerColor_Letra_Boton() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(cColor_Letra_Boton, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.Black
            End Try

        End Get
    End Property

    Public ReadOnly Property ObtenerColor_Cabecera_Grid() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(cColor_Cabecera_Grid, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.Black
            End Try

        End Get
    End Property
    Public ReadOnly Property ObtenerColor_Fondo_Grid() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(cColor_Fondo_Grid, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.Black
            End Try

        End Get
    End Property
    Public ReadOnly Property ObtenerColor_Fondo_Lista() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(cColor_Fondo_Lista, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.White
            End Try

        End Get
    End Property
    Public ReadOnly Property ObtenerColor_Color_Letra_Boton_Panel() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(cColor_Letra_Boton_Panel, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.Black
            End Try

        End Get
    End Property
    Public ReadOnly Property ObtenerColor_Color_Foco_Grid() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(cColor_Foco_Grid, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.White
            End Try

        End Get
    End Property
    Public ReadOnly Property ObtenerColor_Campo3() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(cColor_Campo3, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.White
            End Try

        End Get
    End Property
    Public ReadOnly Property ObtenerColor_Campo4() As System.Drawing.Color
        Get
            Try
                Dim sub_cadenas() As String = Split(cColor_Campo4, Chr(44), 3)
                Return System.Drawing.Color.FromArgb(sub_cadenas(0), sub_cadenas(1), sub_cadenas(2))
            Catch ex As Exception
                Return System.Drawing.Color.White
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Establece el indice de la columna a colorear dependiendo del DataSource de la conexion
    ''' </summary>
    ''' <returns>Indice de la columna a aplicarle el color de fondo</returns>
    ''' <remarks></remarks>

    Public Function ObtenerIndicecol() As Integer
        Dim consulta As String
        Dim dc_Reader As DataTableReader = Nothing

        'Inicializacion del indice -> Igual a 2 (NInsc) porque la mayor parte 
        'de los catalogos estan ordenador por NInsc menos el
        'caso de Conceptos, Impuestos y  MaestrosEje.
        Dim Indice As Integer = 2


        'Caso en que se trate de Cta_Cargo (Indice -> Comun2)
        If _connection.DataSource.Contains("movcargo") Then
            Indice = 5
        End If

        'Caso en que se trate de Def_Factura
        If _connection.DataSource.Contains("deffact") Then
            Indice = 2
        End If

        'Caso en que se trate de viaticos_det
        If _connection.DataSource.Contains("viaticos_det") Then
            Indice = 2
        End If


        'Caso en que se trate de Conceptos
        If _connection.DataSource.Contains("Conceptos") Then
            Indice = 10
        End If

        'Caso en que se trate de Artfacta
        If _connection.DataSource.Contains("Articulos_de_Activos_Fijos") Then
            Indice = 2
        End If
        'Caso en que se trate de AMMasivas
        If _connection.DataSource.Contains("Altas_Masivas") Then
            Indice = 2
        End If
        'Caso en que se trate de MaestrosMaq.vb
        If _connection.DataSource.Contains("Maestro de Maquinaria") Then
            Indice = 10
        End If
        'Caso en que se trate de Impuestos
        If _connection.DataSource.Contains("Impuestos") Then
            Indice = 10
        End If

        'Caso en que se trate de MaestrosEje
        If _connection.DataSource.Contains("MaestrosEje") Then
            Indice = 10
        End If
        'Caso en que se trate de fuente_financiacion
        If _connection.DataSource.Contains("fuente_financiacion") Then
            Indice = 2
        End If
        'Caso en que se trate de MaestrosEqIng
        If _connection.DataSource.Contains("MaestrosEqIng") Then
            Indice = 10
        End If
        'Caso en que se trate de MaestrosEnt
        If _connection.DataSource.Contains("MaestrosEnt") Then
            Indice = 10
        End If

        Try
            ' The key is disco and proc joined with no separator, so "AB"+"C" and "A"+"BC" look up
            ' the same row. Single quotes are doubled so that a quote inside either value stays
            ' within the SQL literal.
            consulta = "SELECT * FROM Parametros WHERE TermID ='" & Replace(_disco, "'", "''") & Replace(_proc, "'", "''") & "'"
            Dim AdaptadorConsulta As OleDbDataAdapter = New OleDbDataAdapter(consulta, _connection)
            Dim tbl As DataTable = New DataTable()
            AdaptadorConsulta.Fill(tbl)
            dc_Reader = tbl.CreateDataReader()
            If dc_Reader.Read Then
                ' A matching Parametros row always overrides the data-source-based index, which is
                ' only the fallback. The value is read from the first column of SELECT *, so
                ' changing the column order changes the result. A NULL or non-numeric value throws
                ' and keeps the fallback.
                Indice = CInt(dc_Reader.GetValue(0))
            End If
        Catch ex As Exception
        End Try

        ' Closed after the Try so the reader is released whether or not the query failed.
        If dc_Reader IsNot Nothing Then
            dc_Reader.Close()
        End If
        Return Indice
    End Function


    ''' <summary>
    ''' Establece los colores de todos los atributos anteriores a partir de una codificacion RGB presentes en la tabla de parametros.vb
    ''' </summary>
    ''' <remarks></remarks>

    Private Sub GuardarColores(ByVal cont_cadena As Integer)
        Dim consulta As String
        Dim Comando As OleDbCommand = New OleDbCommand
        Dim dc_Reader As DataTableReader = Nothing
        Try
            ' cont_cadena is an Integer, so it goes into the query without quotes.
            consulta = "SELECT * FROM Parametros WHERE cont = " & cont_cadena
            Dim AdaptadorConsulta As OleDbDataAdapter = New OleDbDataAdapter(consulta, _connection)
            Dim tbl As DataTable = New DataTable()
            Dim C As Integer = AdaptadorConsulta.Fill(tbl)
            dc_Reader = tbl.CreateDataReader()

            ' Only the first row with this cont is used. When no row matches, every colour field
            ' keeps its earlier value.
            If dc_Reader.Read Then
                ' A NULL column is stored as 0. That splits into a single part, so the matching
                ' colour property falls back to its default instead of showing black.
                cColor_Padre = IIf(IsDBNull(dc_Reader("cPadre")), 0, dc_Reader("cPadre"))
                ccolor_hijo = IIf(IsDBNull(dc_Reader("chijo")), 0, dc_Reader("chijo"))
                ccolor_nieto = IIf(IsDBNull(dc_Reader("cnieto")), 0, dc_Reader("cnieto"))
                ccolor_bisnieto = IIf(IsDBNull(dc_Reader("cbisnieto")), 0, dc_Reader("cbisnieto"))
                ccolor_TextBox = IIf(IsDBNull(dc_Reader("cTextBox")), 0, dc_Reader("cTextBox"))
                ccolor_Boton = IIf(IsDBNull(dc_Reader("cboton")), 0, dc_Reader("cboton"))
                ccolor_letra = IIf(IsDBNull(dc_Reader("cletra")), 0, dc_Reader("cletra"))
                ccolor_zoom1 = IIf(IsDBNull(dc_Reader("czoom1")), 0, dc_Reader("czoom1"))
                ccolor_zoom2 = IIf(IsDBNull(dc_Reader("czoom2")), 0, dc_Reader("czoom2"))
                ccolor_zoom3 = IIf(IsDBNull(dc_Reader("czoom3")), 0, dc_Reader("czoom3"))
                ccolor_zoom4 = IIf(IsDBNull(dc_Reader("czoom4")), 0, dc_Reader("czoom4"))
                ccolor_Barras = IIf(IsDBNull(dc_Reader("CBarras")), 0, dc_Reader("CBarras"))
                ccolor_foco = IIf(IsDBNull(dc_Reader("cfoco")), 0, dc_Reader("cfoco"))
                ccolor_resalto = IIf(IsDBNull(dc_Reader("cresalto")), 0, dc_Reader("cresalto"))
                cColor_Marco_Boton = IIf(IsDBNull(dc_Reader("csilver")), 0, dc_Reader("csilver"))
                cColor_Letra_Boton = IIf(IsDBNull(dc_Reader("cblack")), 0, dc_Reader("cblack"))

                cColor_Cabecera_Grid = IIf(IsDBNull(dc_Reader("ccabecera_grid")), 0, dc_Reader("ccabecera_grid"))
                cColor_Fondo_Grid = IIf(IsDBNull(dc_Reader("cfondo_grid")), 0, dc_Reader("cfondo_grid"))
                cColor_Fondo_Lista = IIf(IsDBNull(dc_Reader("cfondo_lista")), 0, dc_Reader("cfondo_lista"))
                cColor_Letra_Boton_Panel = IIf(IsDBNull(dc_Reader("cletra_botonpanel")), 0, dc_Reader("cletra_botonpanel"))
                cColor_Foco_Grid = IIf(IsDBNull(dc_Reader("cfoco_grid")), 0, dc_Reader("cfoco_grid"))
                cColor_Campo3 = IIf(IsDBNull(dc_Reader("ccampo3")), 0, dc_Reader("ccampo3"))
                cColor_Campo4 = IIf(IsDBNull(dc_Reader("ccampo4")), 0, dc_Reader("ccampo4"))
            End If
            dc_Reader.Close()
        Catch ex As Exception
        End Try
        If Comando IsNot Nothing Then
            Comando.Dispose()
        End If
        If dc_Reader IsNot Nothing Then
            dc_Reader.Close()
        End If
    End Sub


    ''' <summary>
    '''   Comprueba si tiene o no restricciones de modificación.
    ''' </summary>
    ''' <param name="formulario">
    '''   Formulario por el que se va a solicitar restriccion y/o modificacion.
    ''' </param>
    ''' <returns>
    '''   Retorna verdadero si tiene restricciones y falso en caso contrario.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function ObtenerRestriccionModificar(ByVal formulario As String) As Boolean

        Dim Aplicativo As String = _llamador, _
            Consulta As String

        Dim Permiso As Boolean = False

        ' LCase on both sides makes this case-insensitive, so a caller named "MyStateForm" also
        ' takes the fixed form name.
        If LCase(_llamador).Contains(LCase("State")) Then
            formulario = "punetes"
        End If


        ' Only the segment after the first backslash is used. For example "dir\App\x" gives "App",
        ' and a caller with no backslash is used whole.
        If _llamador.Contains("\") Then
            Aplicativo = _llamador.Split(CChar("\"))(1)
        End If

        Consulta = "SELECT * FROM Stipula WHERE " _
                  & "IntFormu = '" _
            & Replace(Aplicativo, "'", "''") _
            & "' AND " _
                    & "comando = '" _
            & Replace(formulario, "'", "''") _
            & "' AND rfolio = '" _
            & Replace(_disco, "'", "''") _
            & Replace(_proc, "'", "''") _
            & "'"

        ' Unlike the colour methods, no error is caught here, so a failing query reaches the
        ' caller.
        Dim Conexion_interna As New ConexionBD(_connection)
        Dim reader As DataTableReader = Conexion_interna.ConsultaBD_DataTableReader(Consulta)


        ' One matching Stipula row is enough to report a restriction. No row returns False.
        If reader.Read() Then
            Permiso = True
        End If
        reader.Close()

        Return Permiso

    End Function

    ''' <summary>
    ''' Funcion para evaluar si tiene permisos de restricción un catalogo
    ''' </summary>
    Private Function EvaluarRestriccion(ByVal Formulario As String) As List(Of String)
        ' Returns one entry per matching Stipula row, in read order, duplicates included. No
        ' matching rows gives an empty list.
        Dim ListaRestricciones As New List(Of String)
        Dim Aplicativo As String = _llamador
        ' Same caller-name rule as ObtenerRestriccionModificar. For example "dir\App" gives "App".
        If _llamador.Contains("\") Then
            Aplicativo = _llamador.Split(CChar("\"))(1)
        End If
        Dim Consulta As String = "SELECT * FROM Stipula WHERE " _
                  & "IntFormu = '" _
            & Replace(Aplicativo, "'", "''") _
            & "' AND " _
                    & "comando = '" _
            & Replace(Formulario, "'", "''") _
            & "' AND rfolio = '" _
            & Replace(_disco, "'", "''") _
            & Replace(_proc, "'", "''") _
            & "'"

        Dim Conexion_interna As ConexionBD = New ConexionBD(_connection)
        Dim reader As DataTableReader = Conexion_interna.ConsultaBD_DataTableReader(Consulta)
        While reader.Read()
            ListaRestricciones.Add(reader("valor_restristipula"))
        End While
        reader.Close()
        Return ListaRestricciones
    End Function
    ''' <summary>
    ''' Aumenta ó incrementa en 10 unidades el IndiceCol de la tabla de parametros para establecer el proximo color
    ''' de entre los indexados ya fijados previamente
    ''' </summary>
    ''' <remarks></remarks>

    Public Sub AumentarIndicecol()
        Dim consulta As String
        Dim Comando As OleDbCommand = New OleDbCommand
        Dim dc_Reader As DataTableReader = Nothing
        ' 4*4*4*4 = 256. This is used only when FasesClien returns no rows.
        Dim Limite_Indexado As Integer = 4 * 4 * 4 * 4
        ' Runs its own Parametros query before the limit is read from FasesClien.
        Dim IndiceColor_Actual As Integer = ObtenerIndicecol()
        Try
            consulta = "SELECT ColuM1 FROM FasesClien"
            Dim AdaptadorConsulta As OleDbDataAdapter = New OleDbDataAdapter(consulta, _connection)
            Dim tbl As DataTable = New DataTable()
            Dim C As Integer = AdaptadorConsulta.Fill(tbl)
            dc_Reader = tbl.CreateDataReader()

            If dc_Reader.Read Then
                Limite_Indexado = CInt(dc_Reader.GetValue(0))
            End If

            ' Once the index reaches the limit it goes back to 40, so 50 is written and the
            ' schemes start over. With the default limit of 256, 50 writes 60 and 300 writes 50.
            If (IndiceColor_Actual >= Limite_Indexado) Then
                IndiceColor_Actual = 40
            End If
            ' Only rows whose ProC is 'ColoreaR' and whose TermID matches the disco+proc key are
            ' updated: the index is kept in the first column, where ObtenerIndicecol reads it.
            consulta = "UPDATE Parametros SET IndiceCol = " & IndiceColor_Actual + 10 & " WHERE ProC='ColoreaR' AND TermID = '" & Replace(_disco, "'", "''") & Replace(_proc, "'", "''") & "'"
            Comando = New OleDbCommand(consulta, _connection)
            ' Fill opens and closes a closed connection by itself, but ExecuteNonQuery does not.
            ' The caller must therefore pass an open connection, or the update throws and is
            ' silently swallowed below.
            Dim n As Integer = Comando.ExecuteNonQuery()
        Catch ex As Exception
        End Try

        If Comando IsNot Nothing Then
            Comando.Dispose()
        End If
        If dc_Reader IsNot Nothing Then
            dc_Reader.Close()
        End If

    End Sub

    Private Sub RecogerpalabrasOK(ByVal mCad As String)
        ' The string is added only if it is longer than 200 characters and contains more than 8
        ' runs of three or more word characters. For example, "abcdef ab xyz" counts as 2 runs,
        ' because "ab" is too short.
        If mCad.Length > 200 Then
            Dim miExpresion As Regex = New Regex("\w\w\w+")
            Dim mCollection As MatchCollection = miExpresion.Matches(LCase(mCad))
            If mCollection.Count > 8 Then
                palabrasOK.Add(mCad)
            End If
        End If
    End Sub

    Private _indexes As List(Of String)
    Private _connection As OleDbConnection
    Private _disco As String
    Private _proc As String
    Private _llamador As String
    Private _comando As Boolean

    Private cColor_Padre As String
    Private ccolor_hijo As String

    Private ccolor_nieto As String
    Private ccolor_bisnieto As String
    Private ccolor_TextBox As String
    Private ccolor_Boton As String
    Private ccolor_letra As String
    Private ccolor_zoom1 As String
    Private ccolor_zoom2 As String
    Private ccolor_zoom3 As String
    Private ccolor_zoom4 As String
    Private ccolor_Barras As String
    Private ccolor_foco As String
    Private ccolor_resalto As String
    Private cColor_Marco_Boton As String
    Private cColor_Letra_Boton As String
    Private cColor_Cabecera_Grid As String
    Private cColor_Fondo_Grid As String
    Private cColor_Fondo_Lista As String
    Private cColor_Letra_Boton_Panel As String
    Private cColor_Foco_Grid As String
    Private cColor_Campo3 As String
    Private cColor_Campo4 As String
    Private palabrasOK As New List(Of String)
    Private Celda As Long

    ''' <summary>
    ''' <para> -> Constructor de la clase </para>
    ''' </summary>

    Public Sub New(ByVal Conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal llamador As String)
        ' _llamador and _connection must be assigned before EvaluarComando runs, because it
        ' queries with both.
        _comando = False
        _llamador = llamador
        _connection = Conexion
        _disco = disco
        _proc = proc
        _comando = EvaluarComando()
        GuardarColores(ObtenerIndicecol())
    End Sub

    ''' <summary>
    ''' Colorea el formulario y sus controles (recursivamente) con los colores del esquema cargado.
    ''' Los controles cuyo Tag contiene "#" conservan sus colores.
    ''' </summary>
    Public Sub ColorearFormulario(ByVal form As Form)
        GuardarColores(ObtenerIndicecol())
        form.BackColor = ObtenerColorPadre
        ColorearHijos(form, 1)
    End Sub

    Private Sub ColorearHijos(ByVal padre As Control, ByVal nivel As Integer)
        For Each c As Control In padre.Controls
            If c.Tag IsNot Nothing AndAlso c.Tag.ToString.Contains("#") Then Continue For
            If TypeOf c Is Panel Or TypeOf c Is GroupBox Or TypeOf c Is TabPage Then
                If InStr(LCase(c.Name), "titulo") > 0 Then
                    c.BackColor = ObtenercolorZoom2
                ElseIf InStr(LCase(c.Name), "boton") > 0 Then
                    c.BackColor = ObtenerColor_Barras
                Else
                    c.BackColor = If(nivel = 1, ObtenercolorHijo, If(nivel = 2, ObtenercolorNieto, ObtenercolorBisNieto))
                End If
            ElseIf TypeOf c Is TextBox Or TypeOf c Is ListBox Or TypeOf c Is ComboBox Or TypeOf c Is MaskedTextBox Or TypeOf c Is NumericUpDown Then
                c.BackColor = ObtenercolorTextBox
            ElseIf TypeOf c Is Label Or TypeOf c Is CheckBox Or TypeOf c Is RadioButton Then
                c.ForeColor = Obtenercolorletra
            ElseIf TypeOf c Is Button Then
                Dim boton As Button = c
                Select Case c.Name
                    Case "BotZoom1" : boton.BackColor = ObtenercolorZoom1
                    Case "BotZoom2" : boton.BackColor = ObtenercolorZoom2
                    Case "BotZoom3" : boton.BackColor = ObtenercolorZoom3
                    Case "BotZoom4" : boton.BackColor = ObtenercolorZoom4
                    Case Else : boton.BackColor = ObtenercolorFondoBoton
                End Select
                boton.ForeColor = ObtenerColor_Letra_Boton
                boton.FlatAppearance.BorderColor = ObtenerColor_MarcoBoton
            ElseIf TypeOf c Is DataGridView Then
                Dim grid As DataGridView = c
                grid.EnableHeadersVisualStyles = False
                grid.ColumnHeadersDefaultCellStyle.BackColor = ObtenerColor_Cabecera_Grid
                grid.BackgroundColor = ObtenerColor_Fondo_Grid
                grid.DefaultCellStyle.SelectionBackColor = ObtenerColor_Color_Foco_Grid
            End If
            If c.HasChildren Then ColorearHijos(c, nivel + 1)
        Next
    End Sub


    Private Function EvaluarComando() As Boolean
        Dim resultado As Boolean = False
        Dim ComandoConexion As New ConexionBD(_connection)
        ' _llamador is looked up as a Parametros TermID, with quotes doubled as in the other
        ' queries.
        Dim drComando As DataTableReader = ComandoConexion.ConsultaBD_DataTableReader("SELECT * FROM Parametros WHERE TermID ='" & Replace(_llamador, "'", "''") & "'")
        If drComando.Read Then

            resultado = True

        Else

            ' The first construction for a caller inserts its TermID row and returns False. Later
            ' constructions find that row and return True.
            Dim grabacion = ComandoConexion.GrabacionBD("insert into Parametros (TermID ) values ('" & Replace(_llamador, "'", "''") & "')")

        End If
        drComando.Close()
        Return resultado

    End Function
End Class
