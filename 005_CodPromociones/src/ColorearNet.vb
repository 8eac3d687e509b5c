' Colours a WinForms form and every nested control from "R-G-B" strings read from one database
' row, and enables or disables buttons and date pickers by name from a per-caller restriction
' list. ColorearFormulario is the entry point: it loads the restriction names into
' lst_Restricciones2, fills the col_* fields through CargarColores, then walks the top-level
' controls and hands each container to CambiarControlesHijos, which recurses with a nesting level
' that picks the container background. AplicarRestricciones and AplicarRestriccionesHijos repeat
' only the enable/disable part. Each colour stays as text and is split on "-" where it is used.
' When ColorearServicio is True, control texts containing "<" are gathered into lst_Restricciones
' for GrabarTrozos to store.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text.RegularExpressions
Public Class ColorearNet

    ' Color_FondoFormulario: padre
    Private col_padre As String
    ' Color_FondoOtrosControles: hijo
    Private col_hijo As String
    ''' <summary>
    ''' Background of Panel/GroupBox containers at nesting level 3 in CambiarControlesHijos;
    ''' ObtenercolorNieto falls back to DarkGray.
    ''' </summary>
    Private col_nieto As String
    'Color_FondoCuadroTexto
    Private col_bisnieto As String
    'Color_FondoCuadroTexto
    Private col_txtbox As String
    'Color_FondoBoton
    Private col_boton As String
    'Color_Texto
    Private col_letra As String
    ''' <summary>
    ''' Background of the button named BotZoom1; zoom fields 2 to 4 serve BotZoom2 to BotZoom4 the
    ''' same way.
    ''' </summary>
    Private col_gridzoom1 As String
    ''' <summary>
    ''' Also used for top-level Panel/GroupBox controls whose name contains "titulo", in any case.
    ''' </summary>
    Private col_gridzoom2 As String
    Private col_gridzoom3 As String
    Private col_gridzoom4 As String
    'Color_Barras
    Private col_Barras As String
    'Color_Foco
    Private col_Foco As String
    'Color_Resalto
    Private col_Resalto As String
    ''' <summary>
    ''' Read into new_color_borde and applied as the FlatAppearance border colour of every coloured
    ''' button.
    ''' </summary>
    Private col_Marco_Boton As String
    'Lista de Restricciones
    Private lst_Restricciones As New List(Of String)
    'Conexion
    Private Conex As OleDbConnection
    'Codigo de Disco
    Private strcoddiscoColorear As String
    'Codigo de Proceso
    Private strcodprocesoColorear As String
    ''' <summary>
    ''' Caller name from the constructor. Only the text before its first "-" is matched against
    ''' nombreusu, and any value containing FORMULARIO_COMERCIAL, in any case, swaps the form code
    ''' used in the lookups.
    ''' </summary>
    Private Nomform_llamador As String
    ''' <summary>
    ''' Gates the calls to TrozearTexto while colouring. The constructor sets it to False, and
    ''' GrabarTrozos sets it back to False after storing texts.
    ''' </summary>
    Private ColorearServicio As Boolean = True
    Private strIndicecol As Long
    ''' <summary>
    ''' Control names to disable. AplicarRestricciones and ColorearFormulario reload it on each
    ''' call, so it must be loaded that way before AplicarRestriccionesHijos or
    ''' CambiarControlesHijos read it.
    ''' </summary>
    Private lst_Restricciones2 As List(Of String)
    'Constructor, requerimos los siguientes datos:
    '* Conexion que estamos utilizando
    Sub New(ByVal Conexion As OleDbConnection, _
    ByVal disco As String, _
    ByVal proc As String, _
    ByVal llamador As String)
        'OBLIGATORIO, tenemos que definir la variable con las conexiones.
        Nomform_llamador = llamador
        ' The connection is shared with every query in the class. Each ConexionNet built later
        ' wraps this same object.
        Conex = Conexion
        'Codigo de disco
        strcoddiscoColorear = disco
        'Codigo de proceso
        strcodprocesoColorear = proc
        ' Text collection is off by default; TrozearTexto only runs while this flag is True.
        ColorearServicio = False
    End Sub
    ''' <summary>
    ''' Parses col_padre as "R-G-B", so "240-240-240" gives FromArgb(240, 240, 240). Fewer than
    ''' three parts, a non-numeric part, or a value outside 0–255 throws, and WhiteSmoke is returned
    ''' instead.
    ''' </summary>
    ReadOnly Property ObtenerColorPadre() As System.Drawing.Color
        Get
            ' The four-slot array is replaced by the array Split returns, whose size is one more
            ' than the number of "-" separators. A stored "0" yields a single element, so the
            ' index 1 access throws and the fallback is used.
            Dim valores(3) As String
            Try
                valores = Split(col_padre, "-")
                Return System.Drawing.Color.FromArgb(valores(0), valores(1), valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.WhiteSmoke
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Same parsing as ObtenerColorPadre over col_hijo, with Gray as the fallback.
    ''' </summary>
    ReadOnly Property ObtenercolorHijo() As System.Drawing.Color
        Get
            Dim valores(3) As String
            Try
                valores = Split(col_hijo, "-")
                Return System.Drawing.Color.FromArgb(
                    valores(0),
                    valores(1),
                    valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.Gray
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Same parsing over col_nieto, with DarkGray as the fallback.
    ''' </summary>
    ReadOnly Property ObtenercolorNieto() As System.Drawing.Color
        Get
            Dim valores(3) As String
            Try
                valores = Split(col_nieto, "-")
                Return System.Drawing.Color.FromArgb(
                    valores(0),
                    valores(1),
                    valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.DarkGray
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Same parsing over col_bisnieto, with WhiteSmoke as the fallback.
    ''' </summary>
    ReadOnly Property ObtenercolorBisNieto() As System.Drawing.Color
        Get
            Dim valores(3) As String
            Try
                valores = Split(col_bisnieto, "-")
                Return System.Drawing.Color.FromArgb(
                    valores(0),
                    valores(1),
                    valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.WhiteSmoke
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Same parsing over col_txtbox, with White as the fallback.
    ''' </summary>
    ReadOnly Property ObtenercolorTextBox() As System.Drawing.Color
        Get
            Dim valores(3) As String
            Try
                valores = Split(col_txtbox, "-")
                Return System.Drawing.Color.FromArgb(
                valores(0),
                valores(1),
                valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.White
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Same parsing over col_boton, with White as the fallback.
    ''' </summary>
    ReadOnly Property ObtenercolorFondoBoton() As System.Drawing.Color
        Get
            Dim valores(3) As String
            Try
                valores = Split(col_boton, "-")
                Return System.Drawing.Color.FromArgb(
                    valores(0),
                    valores(1),
                    valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.White
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Same parsing over col_letra, with Black as the fallback.
    ''' </summary>
    ReadOnly Property Obtenercolorletra() As System.Drawing.Color
        Get
            Dim valores(3) As String
            Try
                valores = Split(col_letra, "-")
                Return System.Drawing.Color.FromArgb(
                    valores(0),
                    valores(1),
                    valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.Black
            End Try
        End Get
    End Property
    ''' <summary>
    ''' The four zoom getters parse col_gridzoom1 to col_gridzoom4 and all fall back to Gray.
    ''' </summary>
    ReadOnly Property ObtenercolorZoom1() As System.Drawing.Color
        Get
            Dim valores(3) As String
            Try
                valores = Split(col_gridzoom1, "-")
                Return System.Drawing.Color.FromArgb(
                valores(0),
                valores(1),
                valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.Gray
            End Try
        End Get
    End Property
    ReadOnly Property ObtenercolorZoom2() As System.Drawing.Color
        Get
            Dim valores(3) As String
            Try
                valores = Split(col_gridzoom2, "-")
                Return System.Drawing.Color.FromArgb(
                    valores(0),
                    valores(1),
                    valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.Gray
            End Try
        End Get
    End Property
    ReadOnly Property ObtenercolorZoom3() As System.Drawing.Color
        Get
            Dim valores(3) As String
            Try
                valores = Split(col_gridzoom3, "-")
                Return System.Drawing.Color.FromArgb(
                valores(0),
                valores(1),
                valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.Gray
            End Try
        End Get
    End Property
    ReadOnly Property ObtenercolorZoom4() As System.Drawing.Color
        Get
            Dim valores(3) As String
            Try
                valores = Split(col_gridzoom4, "-")
                Return System.Drawing.Color.FromArgb(
                valores(0),
                valores(1),
                valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.Gray
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Same parsing over col_Barras, with Gray as the fallback.
    ''' </summary>
    ReadOnly Property ObtenerColor_Barras() As System.Drawing.Color
        Get
            Dim valores(3) As String
            Try
                valores = Split(col_Barras, "-")
                Return System.Drawing.Color.FromArgb(
                valores(0),
                valores(1),
                valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.Gray
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Same parsing over col_Foco, with Yellow as the fallback.
    ''' </summary>
    ReadOnly Property ObtenerColor_Foco() As System.Drawing.Color
        Get
            Dim valores(3) As String
            Try
                valores = Split(col_Foco, "-")
                Return System.Drawing.Color.FromArgb(
                valores(0),
                valores(1),
                valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.Yellow
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Same parsing over col_Resalto, with Yellow as the fallback.
    ''' </summary>
    ReadOnly Property ObtenerColor_Resalto() As System.Drawing.Color
        Get
            Dim valores(3) As String
            Try
                valores = Split(col_Resalto, "-")
                Return System.Drawing.Color.FromArgb(
                valores(0),
                valores(1),
                valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.Yellow
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Same parsing over col_Marco_Boton, with Silver as the fallback.
    ''' </summary>
    ReadOnly Property ObtenerColor_MarcoBoton() As System.Drawing.Color
        Get
            Dim valores(3) As String
            Try
                valores = Split(col_Marco_Boton, "-")
                Return System.Drawing.Color.FromArgb(
                valores(0),
                valores(1),
                valores(2))
            Catch ex As Exception
                Return System.Drawing.Color.Silver
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns 1 whatever the database holds. CargarColores therefore always receives 1, and
    ''' AumentarIndicecol always starts its count check from 1.
    ''' </summary>
    Function ObtenerIndicecol() As Integer
        Dim sSql As String
        Dim cmdIndi As New OleDbCommand
        Dim drIndi As DataTableReader = Nothing
        'Grupo por Columnas
        Return 1
    End Function
    'Procedimiento que carga los colores desde la BD
    Private Sub CargarColores(ByVal Indi As Integer)
        Dim sSql As String
        Dim drPerfiles As DataTableReader = Nothing
        ' Fill opens and closes the connection itself, so this query works whether or not Conex is
        ' already open.
        Try
            sSql = "SELECT * FROM un_usuario  Order By idUsuario" & CStr(Indi)
            'El adaptador para cargar datos en el datareader
            Dim da As New OleDbDataAdapter(sSql, Conex)
            Dim dt As New DataTable
            da.Fill(dt)
            drPerfiles = dt.CreateDataReader
            ' Only the first row is used. When no row comes back, every col_* field keeps its
            ' previous value, which is Nothing on the first call, and the getters fall back to
            ' their defaults.
            If drPerfiles.Read() Then
                ' A DBNull column is stored as 0. Splitting "0" gives one element, so any FromArgb
                ' on that colour in the walkers fails, and Resume Next leaves the control's colour
                ' unchanged. Each database column feeds exactly one colour field.
                col_padre = IIf(IsDBNull(drPerfiles("orden")), 0, drPerfiles("orden"))
                col_hijo = IIf(IsDBNull(drPerfiles("fMnac")), 0, drPerfiles("fMnac"))
                col_nieto = IIf(IsDBNull(drPerfiles("fcambpasi")), 0, drPerfiles("fcambpasi"))
                col_bisnieto = IIf(IsDBNull(drPerfiles("horacambpasi")), 0, drPerfiles("horacambpasi"))
                col_txtbox = IIf(IsDBNull(drPerfiles("idrestriccion")), 0, drPerfiles("idrestriccion"))
                col_letra = IIf(IsDBNull(drPerfiles("nombreusu")), 0, drPerfiles("nombreusu"))
                col_boton = IIf(IsDBNull(drPerfiles("clave")), 0, drPerfiles("clave"))
                col_gridzoom1 = IIf(IsDBNull(drPerfiles("apellidosusu")), 0, drPerfiles("apellidosusu"))
                col_gridzoom2 = IIf(IsDBNull(drPerfiles("fecha_dar_baja")), 0, drPerfiles("fecha_dar_baja"))
                col_gridzoom3 = IIf(IsDBNull(drPerfiles("lderfol")), 0, drPerfiles("lderfol"))
                col_gridzoom4 = IIf(IsDBNull(drPerfiles("m3")), 0, drPerfiles("m3"))
                col_Barras = IIf(IsDBNull(drPerfiles("lderpers")), 0, drPerfiles("lderpers"))
                col_Foco = IIf(IsDBNull(drPerfiles("DLmenteW")), 0, drPerfiles("DLmenteW"))
                col_Resalto = IIf(IsDBNull(drPerfiles("m1")), 0, drPerfiles("m1"))
                col_Marco_Boton = IIf(IsDBNull(drPerfiles("m2")), 0, drPerfiles("m2"))
            End If
        Catch ex As Exception
        End Try
        ' Query or conversion errors are swallowed, leaving the fields as they were. The reader is
        ' closed in either case.
        If Not IsNothing(drPerfiles) Then
            drPerfiles.Close()
        End If
    End Sub
    '-----------------------------------------------------------------------
    'COMPRUEBA LA RESTRICCCION DE POR GRABAR
    '-----------------------------------------------------------------------
    Public Function ObtenerRestriccionModificar(ByVal formulario As String) As Boolean
        ' Starts as True and becomes False as soon as one matching row exists; the row's columns
        ' are never read.
        Dim Restricc As Boolean = True
        Dim NomFor As String = Nomform_llamador
        ' For a commercial caller, the fixed code FORMULARIO_COMERCIAL replaces the form name
        ' passed in.
        If LCase(Nomform_llamador).Contains(LCase("FORMULARIO_COMERCIAL")) Then
            formulario = "FORMULARIO_COMERCIAL"
        End If
        If Nomform_llamador.Contains("-") Then
            ' Keeps only the text before the first "-", so a caller "Clientes-2" is looked up as
            ' "Clientes".
            NomFor = Nomform_llamador.Split("-")(0)
        End If
        ' Single quotes are doubled so each value stays inside its SQL literal. idUsuario is
        ' compared with disco and proceso joined with no separator, so disco "A" and proceso "7"
        ' match "A7".
        Dim strSelect As String = "SELECT * FROM un_usuario Where (nombreusu='" & Replace(NomFor, "'", "''") & "' And CodDenominador='" & Replace(formulario, "'", "''") _
                             & "' And idUsuario='" & Replace(strcoddiscoColorear & strcodprocesoColorear, "'", "''") & "')"
        'Conexion
        Dim Conex As New ConexionNet(Me.Conex)
        ' The local Conex shadows the field of the same name and wraps it, so no new connection is
        ' opened here.
        Dim dr As DataTableReader = Conex.ConsultaBD_DataTableReader(strSelect)
        If dr.Read() Then
            Restricc = False
        End If
        Return Restricc
    End Function
    'Procedimiento que carga las restricciones desde la BD
    Private Function CargarRestricciones(ByVal form_hijo As String) As List(Of String)
        ' Assigning to the function name gives an empty list, which is returned as is when nothing
        ' matches.
        CargarRestricciones = New List(Of String)
        Dim NomFor As String = Nomform_llamador
        If Nomform_llamador.Contains("-") Then
            NomFor = Nomform_llamador.Split("-")(0)
        End If
        ' Same filter as ObtenerRestriccionModificar, but for the given form code; every matching
        ' row adds its clave as a control name to disable.
        Dim strSelect As String = "SELECT * FROM un_usuario" _
                                     & " Where (nombreusu='" & Replace(NomFor, "'", "''") _
                                     & "' And CodDenominador='" & Replace(form_hijo, "'", "''") _
                                     & "' And idUsuario='" & Replace(strcoddiscoColorear & strcodprocesoColorear, "'", "''") & "')"
        'Conexion
        Dim Conex As New ConexionNet(Me.Conex)
        Dim dr As DataTableReader = Conex.ConsultaBD_DataTableReader(strSelect)
        Do While dr.Read()
            ' CStr raises an error on a DBNull clave, and this method has no handler, so the error
            ' reaches its caller.
            CargarRestricciones.Add(CStr(dr("clave")))
        Loop
    End Function

    'Procedimiento para aplicar las restricciones a todos los controles
    Public Sub AplicarRestricciones(ByRef form As Form)
        ' Restrictions are keyed by the form's Name unless the caller is commercial.
        Dim nomform As String = form.Name
        If LCase(Nomform_llamador).Contains(LCase("FORMULARIO_COMERCIAL")) Then
            nomform = "FORMULARIO_COMERCIAL"
        End If
        lst_Restricciones2 = CargarRestricciones(nomform)
        Dim control As Control
        ' Only top-level controls are visited here; nested ones are reached through
        ' AplicarRestriccionesHijos.
        For Each control In form.Controls
            ' A failing statement is skipped and the loop continues; On Error GoTo 0 clears the
            ' handler at the end of each pass, and the next pass sets it again.
            On Error Resume Next
            ' Controls named TabControl1, tbroot or tbs are not descended into, but they are still
            ' checked themselves below.
            If control.Name <> "TabControl1" And control.Name <> "tbroot" And control.Name <> "tbs" Then
                If control.HasChildren Then
                    AplicarRestriccionesHijos(control)
                End If
            End If
            If TypeOf control Is Button Then
                ' Every button is re-enabled first, so a name dropped from the list takes effect
                ' on the next call. Listed names are then disabled.
                control.Enabled = True
                If lst_Restricciones2.Contains(control.Name) Then
                    control.Enabled = False
                End If
            End If
            ' Date pickers are only ever disabled here, never re-enabled.
            If TypeOf control Is DateTimePicker Then
                If lst_Restricciones2.Contains(control.Name) Then
                    control.Enabled = False
                End If
            End If
            On Error GoTo 0
        Next
    End Sub

    'Procedimiento para aplicar las restricciones a todos los controles
    Public Sub AplicarRestriccionesHijos(ByRef form As Control)
        ' Applies the same button and date-picker rules to one container's children, recursing to
        ' any depth; it reads lst_Restricciones2 as the last load left it.
        Dim control As Control
        For Each control In form.Controls
            On Error Resume Next
            If control.Name <> "TabControl1" And control.Name <> "tbroot" And control.Name <> "tbs" Then
                If control.HasChildren Then
                    AplicarRestriccionesHijos(control)
                End If
            End If
            If TypeOf control Is Button Then
                control.Enabled = True
                If lst_Restricciones2.Contains(control.Name) Then
                    control.Enabled = False
                End If
            End If
            If TypeOf control Is DateTimePicker Then
                If lst_Restricciones2.Contains(control.Name) Then
                    control.Enabled = False
                End If
            End If
            On Error GoTo 0
        Next
    End Sub
    'Procedimiento principal para cambiar los colores del formulario
    Public Sub ColorearFormulario(ByRef form As Form)
        Dim nomform As String = form.Name
        If LCase(Nomform_llamador).Contains(LCase("FORMULARIO_COMERCIAL")) Then
            nomform = "FORMULARIO_COMERCIAL"
        End If
        ' Restrictions are loaded before colours so the button and date-picker checks in both
        ' walkers see the current list.
        lst_Restricciones2 = CargarRestricciones(nomform)
        'Carga el color en el indice correspondiente
        Call CargarColores(ObtenerIndicecol)
        ' new_color is declared outside the loop, so a control whose type matches none of the
        ' branches below keeps the colour chosen for the previous control.
        Dim new_color(3) As String
        Dim new_color_borde(3) As String
        ' The button border colour is parsed once and reused for every top-level button.
        new_color_borde = Split(col_Marco_Boton, "-")
        Dim Ctl As Control
        ' Each container's children are processed before the container itself is coloured.
        For Each Ctl In form.Controls
            On Error Resume Next
            If Ctl.Name <> "TabControl1" And Ctl.Name <> "tbroot" And Ctl.Name <> "tbs" Then
                'Cambiamos todos los subcontroles
                If Ctl.HasChildren Then
                    ' Top-level containers start their children at level 2. A Panel inside a
                    ' form-level Panel gets col_hijo, one level deeper gets col_nieto, and
                    ' anything deeper gets col_bisnieto.
                    CambiarControlesHijos(Ctl, 2)
                End If
            End If
            'comprobamos el tag del elementos
            If Not Ctl.Tag.ToString.Contains("#") Then
                ' A top-level Panel or GroupBox takes col_gridzoom2 if its name contains "titulo",
                ' col_Barras if it contains "boton", and col_padre otherwise. Its children have
                ' already been coloured by the recursive call.
                If TypeOf Ctl Is Panel Or TypeOf Ctl Is GroupBox Then
                    If InStr(LCase(Ctl.Name), "titulo") > 0 Then
                        new_color = Split(col_gridzoom2, "-")
                    ElseIf InStr(LCase(Ctl.Name), "boton") > 0 Then
                        new_color = Split(col_Barras, "-")
                    Else
                        new_color = Split(col_padre, "-")
                    End If
                ElseIf TypeOf Ctl Is TextBox Or TypeOf Ctl Is ListBox Or TypeOf Ctl Is ComboBox Or TypeOf Ctl Is ProgressBar Or TypeOf Ctl Is MaskedTextBox Or TypeOf Ctl Is NumericUpDown Then
                    ' Input-type controls take col_txtbox as their background in the final branch.
                    new_color = Split(col_txtbox, "-")
                ElseIf TypeOf Ctl Is Label Or TypeOf Ctl Is CheckBox Or TypeOf Ctl Is RadioButton Or TypeOf Ctl Is TrackBar Then
                    ' Label-type controls use col_letra as their text colour, not their
                    ' background.
                    new_color = Split(col_letra, "-")
                ElseIf TypeOf Ctl Is Button Then
                    ' Only the exact names BotZoom1 to BotZoom4 get a zoom colour; every other
                    ' button uses col_boton.
                    If Ctl.Name = "BotZoom1" Then
                        new_color = Split(col_gridzoom1, "-")
                    Else
                        If Ctl.Name = "BotZoom2" Then
                            new_color = Split(col_gridzoom2, "-")
                        Else
                            If Ctl.Name = "BotZoom3" Then
                                new_color = Split(col_gridzoom3, "-")
                            Else
                                If Ctl.Name = "BotZoom4" Then
                                    new_color = Split(col_gridzoom4, "-")
                                Else
                                    new_color = Split(col_boton, "-")
                                End If
                            End If
                        End If
                    End If
                    ' Buttons are re-enabled before the restriction check, matching
                    ' AplicarRestricciones.
                    Ctl.Enabled = True
                    If lst_Restricciones2.Contains(Ctl.Name) Then
                        Ctl.Enabled = False
                    End If
                End If
                If TypeOf Ctl Is DateTimePicker Then
                    If lst_Restricciones2.Contains(Ctl.Name) Then
                        Ctl.Enabled = False
                    End If
                End If
                ' Labels keep their own background; only ForeColor is set.
                If TypeOf Ctl Is Label Then
                    'El color del texto dependera del color de fondo
                    If Ctl.BackColor = form.BackColor Then
                        Ctl.ForeColor = Drawing.Color.FromArgb(new_color(0), new_color(1), new_color(2))
                    Else
                        Ctl.ForeColor = Drawing.Color.FromArgb(new_color(0), new_color(1), new_color(2))
                    End If
                ElseIf TypeOf Ctl Is CheckBox Or TypeOf Ctl Is RadioButton Or TypeOf Ctl Is TrackBar Then
                    ' Check boxes, radio buttons and track bars get a transparent background so
                    ' the container colour shows through.
                    Ctl.BackColor = Drawing.Color.Transparent
                    Ctl.ForeColor = Drawing.Color.FromArgb(new_color(0), new_color(1), new_color(2))
                ElseIf TypeOf Ctl Is DataGridView Then
                    ' Grid selection colours are fixed and do not depend on the loaded row.
                    Dim Grid As DataGridView = Ctl
                    Grid.DefaultCellStyle.SelectionBackColor = Drawing.Color.LightGray
                    Grid.DefaultCellStyle.SelectionForeColor = Drawing.Color.Black
                ElseIf TypeOf Ctl Is MonthCalendar Then
                    ' A calendar takes its body colour from col_txtbox and its title colour from
                    ' col_Barras, overwriting new_color on the way.
                    Dim calendario As MonthCalendar = Ctl
                    'Cambiamos el color de fondo
                    new_color = Split(col_txtbox, "-")
                    calendario.BackColor = Drawing.Color.FromArgb(new_color(0), new_color(1), new_color(2))
                    'Cambiamos el color de fondo de la cabecera
                    new_color = Split(col_Barras, "-")
                    calendario.TitleBackColor = Drawing.Color.FromArgb(new_color(0), new_color(1), new_color(2))
                ElseIf TypeOf Ctl Is PictureBox Then
                    ' Picture boxes are made transparent rather than coloured.
                    Ctl.BackColor = Drawing.Color.Transparent
                Else
                    ' Every other control, including panels, input controls and buttons, gets
                    ' new_color as its background. Buttons also get the col_Marco_Boton border.
                    Ctl.BackColor = Drawing.Color.FromArgb(new_color(0), new_color(1), new_color(2))
                    If TypeOf Ctl Is Button Then
                        CType(Ctl, Button).FlatAppearance.BorderColor = Color.FromArgb(new_color_borde(0), new_color_borde(1), new_color_borde(2))
                    ElseIf TypeOf Ctl Is PictureBox Then
                        Ctl.BackColor = Drawing.Color.Transparent
                    End If
                End If
                If TypeOf Ctl Is PictureBox Then
                    ' Only a PictureBox named pic_Logo is reloaded. Its image is cleared first,
                    ' then loaded from the "data" folder under the startup path using the file
                    ' name in the first Imagen_Cliente row. If there is no row or no such file,
                    ' the box stays empty.
                    If Ctl.Name = "pic_Logo" Then
                        Dim Pic As PictureBox = Ctl
                        Dim Conex As New ConexionNet(Me.Conex)
                        Pic.Image = Nothing
                        Dim sSql As String = "Select imagen from Imagen_Cliente"
                        Dim Dr As DataTableReader = Conex.ConsultaBD_DataTableReader(sSql)
                        If Dr.Read() Then
                            If File.Exists(Application.StartupPath & "\data\" & Dr.Item("imagen")) Then
                                Pic.Load(Application.StartupPath & "\data\" & Dr.Item("imagen"))
                            End If
                        End If
                    End If
                End If
            End If
            'LLAMAMOS A GRABAR EL NUEVO TEXTO EN EL ARRAY
            If ColorearServicio Then _
                TrozearTexto(Ctl)
            ' Collection runs for every control, including those whose Tag contains "#", because
            ' it sits outside the Tag check.
            On Error GoTo 0
        Next
    End Sub
    'Procedimiento recursivo para cambiar los controles dentro de los frames
    'solo hay cambios entre el procedimiento principal y
    'este, en el uso del por el frame y por el formulario
    Private Sub CambiarControlesHijos(ByRef Frame As Control, ByVal i As Integer)
        Dim Ctl As Control
        Dim new_color(3) As String
        Dim new_color_borde(3) As String
        Dim col As String
        new_color_borde = Split(col_Marco_Boton, "-")
        ' Picks the container background by depth: 1 gives col_padre, 2 col_hijo, 3 col_nieto, and
        ' 4 or more col_bisnieto.
        Select Case i
            Case 1 : col = col_padre
            Case 2 : col = col_hijo
            Case 3 : col = col_nieto
            Case 4 : col = col_bisnieto
            Case Else : col = col_bisnieto
        End Select

        For Each Ctl In Frame.Controls
            On Error Resume Next
            If Ctl.Name <> "TabControl1" And Ctl.Name <> "tbroot" And Ctl.Name <> "tbs" Then
                'Llamamos de forma recursiva a este mismo procedimiento, y los mismos
                'colores, para cambiar todos los subcontroles
                If Ctl.HasChildren Then
                    ' Each nesting step adds one to the level, so the deepest containers all share
                    ' col_bisnieto.
                    CambiarControlesHijos(Ctl, i + 1)
                End If
            End If
            'comprobamos el tag del elementos
            If Not Ctl.Tag.ToString.Contains("#") Then
                If TypeOf Ctl Is Panel Or TypeOf Ctl Is GroupBox Then
                    ' Unlike the top level, there is no "titulo" check here; only a name
                    ' containing "boton" switches a container to col_Barras.
                    If InStr(LCase(Ctl.Name), "boton") > 0 Then
                        new_color = Split(col_Barras, "-")
                    Else
                        new_color = Split(col, "-")
                    End If
                ElseIf TypeOf Ctl Is TextBox Or TypeOf Ctl Is ListBox Or TypeOf Ctl Is ComboBox Or TypeOf Ctl Is ProgressBar Or TypeOf Ctl Is MaskedTextBox Or TypeOf Ctl Is NumericUpDown Then
                    new_color = Split(col_txtbox, "-")
                ElseIf TypeOf Ctl Is Label Or TypeOf Ctl Is CheckBox Or TypeOf Ctl Is RadioButton Or TypeOf Ctl Is TrackBar Then
                    new_color = Split(col_letra, "-")
                ElseIf TypeOf Ctl Is Button Then
                    If Ctl.Name = "BotZoom1" Then
                        new_color = Split(col_gridzoom1, "-")
                    Else
                        If Ctl.Name = "BotZoom2" Then
                            new_color = Split(col_gridzoom2, "-")
                        Else
                            If Ctl.Name = "BotZoom3" Then
                                new_color = Split(col_gridzoom3, "-")
                            Else
                                If Ctl.Name = "BotZoom4" Then
                                    new_color = Split(col_gridzoom4, "-")
                                Else
                                    new_color = Split(col_boton, "-")
                                End If
                            End If
                        End If
                    End If
                    Ctl.Enabled = True
                    If lst_Restricciones2.Contains(Ctl.Name) Then
                        Ctl.Enabled = False
                    End If
                End If
                If TypeOf Ctl Is DateTimePicker Then
                    If lst_Restricciones2.Contains(Ctl.Name) Then
                        Ctl.Enabled = False
                    End If
                End If
                If TypeOf Ctl Is Label Then
                    ' Frame has not been coloured yet at this point, because its caller colours it
                    ' after this recursion returns.
                    If Ctl.BackColor = Frame.BackColor Then
                        Ctl.ForeColor = Drawing.Color.FromArgb(new_color(0), new_color(1), new_color(2))
                    Else
                        Ctl.ForeColor = System.Drawing.Color.FromArgb(new_color(0), new_color(1), new_color(2))
                    End If
                ElseIf TypeOf Ctl Is CheckBox Or TypeOf Ctl Is RadioButton Or TypeOf Ctl Is TrackBar Then
                    Ctl.BackColor = Drawing.Color.Transparent
                    Ctl.ForeColor = Drawing.Color.FromArgb(new_color(0), new_color(1), new_color(2))
                ElseIf TypeOf Ctl Is DataGridView Then
                    Dim Grid As DataGridView = Ctl
                    Grid.DefaultCellStyle.SelectionBackColor = Drawing.Color.LightGray
                    Grid.DefaultCellStyle.SelectionForeColor = Drawing.Color.Black
                ElseIf TypeOf Ctl Is MonthCalendar Then
                    Dim calendario As MonthCalendar = Ctl
                    'Cambiamos el color de fondo
                    new_color = Split(col_txtbox, "-")
                    calendario.BackColor = Drawing.Color.FromArgb(new_color(0), new_color(1), new_color(2))
                    'Cambiamos el color de fondo de la cabecera
                    new_color = Split(col_Barras, "-")
                    calendario.TitleBackColor = Drawing.Color.FromArgb(new_color(0), new_color(1), new_color(2))
                ElseIf TypeOf Ctl Is PictureBox Then
                    Ctl.BackColor = Drawing.Color.Transparent
                Else
                    Ctl.BackColor = Drawing.Color.FromArgb(new_color(0), new_color(1), new_color(2))
                    If TypeOf Ctl Is Button Then
                        CType(Ctl, Button).FlatAppearance.BorderColor = Color.FromArgb(new_color_borde(0), new_color_borde(1), new_color_borde(2))
                    End If
                End If
                If TypeOf Ctl Is PictureBox Then
                    If Ctl.Name = "pic_Logo" Then
                        Dim Pic As PictureBox = Ctl
                        Dim Conex As New ConexionNet(Me.Conex)
                        Pic.Image = Nothing
                        Dim sSql As String = "Select imagen from Imagen_Cliente"
                        Dim Dr As DataTableReader = Conex.ConsultaBD_DataTableReader(sSql)
                        If Dr.Read() Then
                            If File.Exists(Application.StartupPath & "\data\" & Dr.Item("imagen")) Then
                                Pic.Load(Application.StartupPath & "\data\" & Dr.Item("imagen"))
                            End If
                        End If
                    End If
                End If
            End If
            'LLAMAMOS A GRABAR EL NUEVO TEXTO EN EL ARRAY
            If ColorearServicio Then _
                TrozearTexto(Ctl)
            On Error GoTo 0
        Next
    End Sub
    '---------------------------------------------
    'PROCEDIMIENTO PARA SUMAR UN DEL INDICE COL
    '---------------------------------------------
    Public Sub AumentarIndicecol()
        Dim sSql As String
        Dim cmdIndi As New OleDbCommand
        Dim drIndi As DataTableReader = Nothing
        Dim maximac As Integer
        ' Stays 1 if the count query returns no row.
        Dim val As Integer = 1
        'Grupo por Columnas
        Dim grup As Integer = ObtenerIndicecol()
        ' Advances the stored index with wrap-around. With 3 rows and a current index of 1, it
        ' writes orden = 2; with 1 row, 1 is not below 1, so it resets to 0 and writes 1.
        Try
            sSql = "SELECT COUNT(*) FROM un_usuario"
            'El adaptador para cargar datos en el datareader
            Dim da As New OleDbDataAdapter(sSql, Conex)
            Dim dt As New DataTable
            maximac = da.Fill(dt)
            drIndi = dt.CreateDataReader
            If drIndi.Read() Then
                ' COUNT(*) gives the number of rows in un_usuario; this is the upper bound for the
                ' index.
                val = CInt(drIndi.GetValue(0))
            End If
            If Not grup < val Then
                grup = 0
            End If
            ' The row is chosen by nombreusu equal to disco and proceso joined, unlike the
            ' restriction lookups, which match that value against idUsuario.
            sSql = "UPDATE un_usuario SET orden=" & CStr(grup + 1) & " Where (nombreusu='" & Replace(strcoddiscoColorear & strcodprocesoColorear, "'", "''") & "')"
            cmdIndi = New OleDbCommand(sSql, Conex)
            ' ExecuteNonQuery needs an already open connection, unlike Fill above; any failure is
            ' swallowed by the Catch.
            cmdIndi.ExecuteNonQuery()
        Catch ex As Exception
        End Try
        ' The command is disposed even when the update failed. cmdIndi was created at declaration,
        ' so it is never Nothing here.
        cmdIndi.Dispose()
        If Not IsNothing(drIndi) Then
            drIndi.Close()
        End If
    End Sub
    '-----------------------------------------------------
    'PROCEDIMIENTO PARA TROZEAR LOS TEXTOS DEL FORMULARIO
    '-----------------------------------------------------
    Private Sub TrozearTexto(ByVal Ctl As Control)
        ' The listed controls contribute no text; every other control goes on to the checks below.
        If Ctl.Name = "btn_insertar" Or Ctl.Name = "GroupBox1" Or Ctl.Name = "GroupBox4" _
        Or Ctl.Name = "GroupBox7" Or Ctl.Name = "group_Operaciones" Or Ctl.Name = "GroupBox5" _
        Or Ctl.Name = "GroupBox18" Or Ctl.Name = "GroupBox12" _
        Or Ctl.Name = "GroupBox20" Or Ctl.Name = "GroupBox13" Or Ctl.Name = "GroupBox11" Then
        Else
            ' A grid contributes each non-empty column header; any other control contributes its
            ' Text.
            If TypeOf Ctl Is DataGridView Then
                'GRID
                Dim Grid As New DataGridView
                Grid = Ctl
                For Each CC As DataGridViewColumn In Grid.Columns
                    If CC.HeaderText.Length > 0 Then _
                        AddToList_RestricTextos(CC.HeaderText)
                Next
            Else
                'CONTROL NORMAL
                If Ctl.Text.Length > 0 Then _
                        AddToList_RestricTextos(Ctl.Text)
            End If
        End If

    End Sub
    '-----------------------------------------------------
    'PROCEDIMIENTO AUXILIAR PARA TRABAJAR CON EL TROZEADO
    '-----------------------------------------------------
    Private Sub AddToList_RestricTextos(ByVal str_con As String)
        ' Only strings of two or more characters that contain "<" are kept. "<Nombre>" is added,
        ' while "Total" and "<" alone are not. Duplicates are allowed here.
        If str_con.Length > 1 Then
            Dim rgx As New Regex("<")
            Dim matches As MatchCollection = rgx.Matches(LCase(str_con))
            If matches.Count > 0 Then
                lst_Restricciones.Add(str_con)
            End If
        End If
    End Sub
    '-----------------------------------------------------
    'PROCEDIMIENTO PRINCIPAL PARA GRABAR NUEVOS TEXTOS
    '-----------------------------------------------------
    Private Sub GrabarTrozos()
        ' Any failing statement is skipped, including a failed query or insert, and the loop
        ' carries on.
        On Error Resume Next
        Dim indice As Long = 1
        Dim drTra As DataTableReader
        Dim Conex As New ConexionNet(Me.Conex)
        drTra = Conex.ConsultaBD_DataTableReader("SELECT Turnos_Referencias.Nuevas FROM Turnos_Referencias")
        If drTra.Read() Then
            ' The next number is one more than Nuevas in the first row. A DBNull value or no row
            ' at all starts from 1.
            indice = CLng(IIf(IsDBNull(drTra.Item("Nuevas")), 0, drTra.Item("Nuevas")) + 1)
        End If
        drTra.Close()
        Dim Texto As String
        For Each Texto In lst_Restricciones
            If Texto.Length > 1 Then
                ' Truncated to 255 characters before both the lookup and the insert, so long texts
                ' that share a prefix count as one.
                If Texto.Length > 255 Then _
                    Texto = Texto.Substring(0, 255)
                ' Apostrophes become an acute accent, so a text like O'Neil is stored as O´Neil,
                ' and the quote doubling below finds nothing to double.
                If Texto.Contains("'") Then
                    Texto = Texto.Replace("'", "´")
                End If
                drTra = Conex.ConsultaBD_DataTableReader( _
                    "SELECT Texto FROM Turnos_Referencias Where Texto='" & Replace(Texto, "'", "''") & "'")
                ' Inserts only texts not already stored. indice advances only on an insert, so new
                ' texts get consecutive Coincidencias values.
                If drTra.Read() = False Then
                    drTra.Close()
                    Conex.GrabacionBD("INSERT INTO Turnos_Referencias" _
                                      & " (Coincidencias,Texto)" _
                                      & " VALUES" _
                                      & " ('" & CStr(indice) & "'," _
                                      & "'" & Replace(Texto, "'", "''") & "')")
                    indice = indice + 1
                End If
            End If
        Next
        ' Turns off collection after one save. Earlier entries remain in lst_Restricciones, and
        ' the lookup skips them on a later run.
        ColorearServicio = False
        On Error GoTo 0
    End Sub
    '------------------------------
    'PROCEDIMIENTO PARA COMPROBAR LAS COMRPOBACIONES
    '------------------------------
    Private Function ComprobarRestriccFormu() As Boolean
        ' Returns True the first time a caller name is seen and records it; any later call with
        ' the same name finds the row and returns False.
        Dim Resul As Boolean = True
        Dim Conex As New ConexionNet(Me.Conex)
        Dim drTra As DataTableReader = Conex.ConsultaBD_DataTableReader("SELECT * FROM Restricciones_Textos Where Texto='" & Replace(Nomform_llamador, "'", "''") & "'")
        If drTra.Read() Then
            Resul = False
        Else
            Conex.GrabacionBD("INSERT INTO Restricciones_Textos (Texto) Values ('" & Replace(Nomform_llamador, "'", "''") & "')")
        End If
        Return Resul
    End Function
    '-------------------------------------------------
    'PROCEDIMIENTO QUE CAMBIA EL COLOR A LAS LETRAS
    '-------------------------------------------------
    Public Sub CambiarColorLetra(ByVal frame As Panel, ByVal col As System.Drawing.Color)
        ' Sets the text colour of Label controls directly inside the panel only. It does not
        ' recurse and ignores Tag markers.
        Dim Ctl1 As Control
        For Each Ctl1 In frame.Controls
            If TypeOf Ctl1 Is Label Then
                Ctl1.ForeColor = col
            End If
        Next
    End Sub
End Class
