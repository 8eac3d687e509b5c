' Runs an employee browsing form. The constructors gather a database connection, machine-specific
' names and the resize and colour helpers. The Load handler then wraps the connection, reads the
' migration, configuration and regional settings, fills the employee grid and shows the current
' employee. The navigation buttons and grid clicks all move the grid's current cell to the Nombre
' column and then call MostrarEmpleado, so the displayed employee follows the grid position. The
' shared instance field is cleared when the form is closed through the exit button.
Imports System.Windows.Forms
Imports PanelTactil
Imports Utilidades
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    Dim _fichaje As Boolean = False
    Dim _cotizacionHoraSalida As Boolean = False
    Dim _cotizacionHoraEntrada As Boolean = False
    Dim _cConexion As Utilidades.ConexionBD
    Dim _dsDatos As New DataSet
    Dim _Migracion As Boolean = False
    Dim _Migracion_Tipo As String = ""
    ''' <summary>
    ''' Stays 0 when the cost table has no row, because CargarDatosIniciales only overwrites it on a
    ''' successful read.
    ''' </summary>
    Dim _Entradasalida_Ultimacosteexistencias As Long = 0
    Dim _codigoSeleccionado As String = ""
    Dim _nuevo As Boolean = False
    Dim _modificado As Boolean = False
    Dim _filtroBusqueda As String = ""
    ''' <summary>
    ''' Decimal separator kept when the regional table has no row or the column is null.
    ''' </summary>
    Dim _simboloDecimal As String = "."
    Dim _conexion As OleDb.OleDbConnection
    Dim _tamaño As Utilidades.Redimensionar
    Dim _lColor As Utilidades.Colorear
    Dim _variablesIniciales As New Utilidades.VariablesIniciales
    Dim _nombreDisco As String
    Dim _nombreProc As String
    Dim _idiomaTrad As String
    Dim _strImagen As String
    Dim _nombreBD As String
    ''' <summary>
    ''' Shared reference to the form; the exit button sets it to Nothing before closing.
    ''' </summary>
    Private Shared _instancia As frm_Principal


    ''' <summary>
    ''' Used when the caller already has an open connection and a Redimensionar. _cConexion is not
    ''' set here; the Load handler creates it from _conexion.
    ''' </summary>
    Public Sub New(conexion As OleDb.OleDbConnection, disco As String, proc As String, tamaño As Utilidades.Redimensionar, idiomaTrad As String)

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _conexion = conexion

        _nombreDisco = disco
        _nombreProc = proc
        ' The colour helper is keyed by the assembly name, NOM_ARCH and the form's type name
        ' joined together.
        _lColor = New Utilidades.Colorear(_conexion, _nombreDisco, _nombreProc, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name + NOM_ARCH + Me.GetType.ToString)
        _tamaño = tamaño
        _idiomaTrad = idiomaTrad

        ' Disk and processor names are joined into a prefix, which CargarDatosIniciales puts in
        ' front of the entradasalidacoste table name.
        _strImagen = _nombreDisco & _nombreProc

        ' The report connection and the database name are set up before LanzarPrincipal and
        ' GestionRaton run, in that order.
        Call AbroConexionInformes()
        _nombreBD = obtenerNombreBD()

        LanzarPrincipal()

        Call GestionRaton()
    End Sub

    ''' <summary>
    ''' Standalone constructor: it gets the disk and processor names itself, opens its own
    ''' connection through ConexionBD.AbrirConexion and builds the resize helper from that
    ''' connection instead of receiving one.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        Call ObtenerDisco_Procesador(_nombreDisco, _nombreProc)
        _strImagen = _nombreDisco & _nombreProc

        Call AbroConexionInformes()
        _cConexion = Utilidades.ConexionBD.AbrirConexion()
        _conexion = _cConexion._conexion
        _nombreBD = obtenerNombreBD()

        _tamaño = New Utilidades.Redimensionar(_conexion, _nombreDisco, _nombreProc)
        _lColor = New Utilidades.Colorear(_conexion, _nombreDisco, _nombreProc, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name + NOM_ARCH + Me.GetType.ToString)

        LanzarPrincipal()

        Call GestionRaton()
    End Sub

    ''' <summary>
    ''' Only the first row of datosmigracion counts. Both fields are reset first, so a null, empty
    ''' or unrecognised Migracion value leaves migration off. "COMMUNITY" or "ADVANCED" turns it on
    ''' and copies Migracion_Tipo; for example, Migracion "ADVANCED" gives _Migracion True.
    ''' </summary>
    Sub CargarDatosMigracion()
        _Migracion_Tipo = ""
        _Migracion = False

        Dim oReader As DataTableReader = _cConexion.ConsultaBD_DataTableReader("select * from datosmigracion")
        If oReader.Read Then
            ' Null is checked first, so the string comparisons below only run on a real value.
            If IsDBNull(oReader("Migracion")) Then
                _Migracion = False
                _Migracion_Tipo = ""
            Else
                If oReader("Migracion") = "" Then
                    _Migracion = False
                    _Migracion_Tipo = ""
                End If
                If oReader("Migracion") = "COMMUNITY" Then
                    _Migracion = True
                    _Migracion_Tipo = oReader("Migracion_Tipo")
                End If
                If oReader("Migracion") = "ADVANCED" Then
                    _Migracion = True
                    _Migracion_Tipo = oReader("Migracion_Tipo")
                End If
            End If
        End If
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Salir.Click
        _instancia = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Order matters: the connection wrapper and objUtilidades are built before any query, the
    ''' settings are read before the grid is filled, and the grid is filled before MostrarEmpleado
    ''' runs.
    ''' </summary>
    Private Sub Trabajadores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        _cConexion = New Utilidades.ConexionBD(_conexion)

        objUtilidades = New Utilidades1(_cConexion, _nombreDisco, _nombreProc, _nombreBD, Application.StartupPath)
        Call CargarDatosMigracion()
        Call CargarDatosIniciales()

        Call cargarGridEmpleados()
        Call Cargaridentificacionregional()

        Call MostrarEmpleado()


        ' A substring match on the database name hides Frame4 and cmdContConfi, which leaves
        ' Bandera as the only visible control wired to the regional settings form.
        If _nombreBD.Contains("_prescriptor_") Or _nombreBD.Contains("_clientes_") Then
            Frame4.Visible = False
            cmdContConfi.Visible = False
        End If


    End Sub

    Sub CargarDatosIniciales()

        Dim oReader As DataTableReader = _cConexion.ConsultaBD_DataTableReader("select Configuracion.* from configuracion where configuracion.codigo=1")
        If oReader.Read Then
            ' Each flag is True only when its configuration column equals
            ' Tipos_Entrada_Salida.Entrada_A_hora; without a row where codigo is 1, both keep
            ' False.
            _cotizacionHoraEntrada = IIf(oReader("cotizacionhora_entrada") = Tipos_Entrada_Salida.Entrada_A_hora, True, False)
            _cotizacionHoraSalida = IIf(oReader("cotizacionhora_salida") = Tipos_Entrada_Salida.Entrada_A_hora, True, False)

        End If
        oReader = _cConexion.ConsultaBD_DataTableReader("SELECT entradasalidacoste_ultimacoste from " & _strImagen & "entradasalidacoste")
        If oReader.Read Then
            _Entradasalida_Ultimacosteexistencias = oReader("entradasalidacoste_ultimacoste")
        End If

    End Sub

    Sub Cargaridentificacionregional()
        Dim oReader As DataTableReader = _cConexion.ConsultaBD_DataTableReader("Select confidentificacion.* from confidentificacion")
        If oReader.Read Then
            ' Falls back to "." for a missing row or a null column, and the result is shown in
            ' Label22.
            _simboloDecimal = IIf(IsDBNull(oReader("simbolodecimal")), ".", oReader("simbolodecimal"))
        Else
            _simboloDecimal = "."
        End If

        Label22.Text = _simboloDecimal
    End Sub

    Sub cargarGridEmpleados()
        Dim comando As String
        ' Sorting by nombre sets the order that the first, previous, next and last buttons walk
        ' through.
        comando = "select empleados.* from empleados order by empleados.nombre ascending"
        Dim oDataTable As DataTable
        oDataTable = _cConexion.ConsultaBD_DataTable(comando)
        grid_Empleados.DataSource = oDataTable

        ' Hides every column except those whose name is "trabajador" or "empleado" or whose header
        ' is "trabajador", in any letter case. The one left is the designer's Nombre column, headed
        ' "Trabajador", and navigation addresses Cells("Nombre").
        For index As Integer = 0 To grid_Empleados.Columns.Count - 1
            grid_Empleados.Columns(index).Visible = False
            If LCase(grid_Empleados.Columns(index).Name) = "trabajador" Or LCase(grid_Empleados.Columns(index).Name) = "empleado" Or LCase(grid_Empleados.Columns(index).HeaderText) = "trabajador" Then
                grid_Empleados.Columns(index).Visible = True
            End If

        Next
    End Sub


    Private Sub cmdAyuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Ayuda.Click
        Dim Path As String = ""

        If _nombreBD = "_inmoviliza_" Then
            Path = "\inmoviliza"
        End If

        ' The help file name is the title text lowercased with its spaces removed, so a title
        ' "Ficha Empleados" opens ayuda\fichaempleados.pdf. Only a database named exactly
        ' "_inmoviliza_" passes the "\inmoviliza" subfolder.
        _tamaño.AbrirAyuda(Path, Application.StartupPath & "\ayuda\" & LCase(Replace(lblTitulo.Text, " ", "")) & ".pdf")

    End Sub


    ''' <summary>
    ''' Handles both the flag image and cmdContConfi. It opens the regional settings form
    ''' modelessly, passing this form's connection, names, resize helper and language.
    ''' </summary>
    Private Sub Bandera_Click(sender As Object, e As EventArgs) Handles Bandera.Click, cmdContConfi.Click
        Dim FchCnf As New ConfRegional.frm_Principal(_conexion, _nombreDisco, _nombreProc, _tamaño, _idiomaTrad)
        FchCnf.Show()



    End Sub

    ''' <summary>
    ''' Steps one row forward and stays on the last row at the end: with 5 rows and current index 4,
    ''' indice becomes 5 and is clamped back to 4. With no current row it starts at row 0.
    ''' </summary>
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Dim indice As Long
        If Me.grid_Empleados.RowCount > 0 Then
            If Me.grid_Empleados.CurrentRow Is Nothing Then
                indice = 0
            Else
                indice = Me.grid_Empleados.CurrentRow.Index + 1
            End If
            If indice >= Me.grid_Empleados.Rows.Count Then indice = Me.grid_Empleados.Rows.Count - 1
            Me.grid_Empleados.ClearSelection()
            ' Setting CurrentCell on Nombre moves the grid's current row before MostrarEmpleado
            ' runs.
            Me.grid_Empleados.CurrentCell = Me.grid_Empleados.Rows(indice).Cells("Nombre")
            Me.grid_Empleados.Refresh()
            Call MostrarEmpleado()
        End If
    End Sub

    ''' <summary>
    ''' Jumps to the last row; does nothing on an empty grid.
    ''' </summary>
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        If Me.grid_Empleados.RowCount > 0 Then
            Me.grid_Empleados.ClearSelection()
            Me.grid_Empleados.CurrentCell = Me.grid_Empleados.Rows(Me.grid_Empleados.RowCount - 1).Cells("Nombre")
            Me.grid_Empleados.Refresh()
            Call MostrarEmpleado()
        End If

    End Sub

    ''' <summary>
    ''' Steps back one row, clamped at 0, so pressing it on the first row keeps row 0.
    ''' </summary>
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Dim indice As Long
        If Me.grid_Empleados.RowCount > 0 Then
            If Me.grid_Empleados.CurrentRow Is Nothing Then
                indice = 0
            Else
                indice = Me.grid_Empleados.CurrentRow.Index - 1
                If indice < 0 Then indice = 0
            End If
            Me.grid_Empleados.ClearSelection()
            Me.grid_Empleados.CurrentCell = Me.grid_Empleados.Rows(indice).Cells("Nombre")
            Me.grid_Empleados.Refresh()
            Call MostrarEmpleado()
        End If
    End Sub

    ''' <summary>
    ''' Jumps to row 0 when the grid has rows.
    ''' </summary>
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        If Me.grid_Empleados.RowCount > 0 Then
            Me.grid_Empleados.ClearSelection()
            Me.grid_Empleados.CurrentCell = Me.grid_Empleados.Rows(0).Cells("Nombre")
            Me.grid_Empleados.Refresh()
            Call MostrarEmpleado()
        End If
    End Sub

    ''' <summary>
    ''' A header click gives RowIndex -1, which is mapped to row 0, so any click lands on a valid
    ''' row before the employee is shown.
    ''' </summary>
    Private Sub grid_Empleados_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid_Empleados.CellClick
        Dim indice As Long = e.RowIndex
        If indice < 0 Or indice >= Me.grid_Empleados.Rows.Count Then indice = 0
        Me.grid_Empleados.ClearSelection()
        Me.grid_Empleados.CurrentCell = Me.grid_Empleados.Rows(indice).Cells("Nombre")
        Me.grid_Empleados.Refresh()
        Call MostrarEmpleado()
    End Sub


End Class
