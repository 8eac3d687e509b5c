''' <summary>
''' Configuración regional de la suite: el idioma (tabla idiomas, el marcado porDefecto='SI', y
''' Configuration.CodIdioma) y el símbolo decimal (confidentificacion.simbolodecimal). Muestra los valores
''' guardados y guarda los elegidos. Cada parte se muestra y se guarda solo si su tabla está en la base de
''' datos de la conexión.
''' </summary>
Public Class frm_Principal
    Inherits Form

    ''' <summary>
    ''' Shared single instance handed out by Instance and cleared in FormClosed.
    ''' </summary>
    Private Shared _instancia As frm_Principal
    Private ReadOnly _conexion As OleDb.OleDbConnection
    Private ReadOnly _idiomas As DataTable
    Private ReadOnly _configuracion As DataTable
    Private ReadOnly _identificacion As DataTable

    Private ReadOnly lbIdiomas As New ListBox
    Private ReadOnly cbSimboloDecimal As New ComboBox
    Private WithEvents cmdGuardar As New Button
    Private WithEvents cmdSalir As New Button

    Public Sub New(ByVal conexion As OleDb.OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar, ByVal idioma As String)
        _conexion = conexion
        Dim bd As New Utilidades.ConexionBD(conexion)
        ' ConsultaBD_DataTable devuelve una tabla sin columnas cuando la tabla no existe.
        _idiomas = bd.ConsultaBD_DataTable("select CodIdioma, Nombre_idioma, porDefecto from idiomas")
        ' The tables are read once, when the form is built; cmdGuardar_Click relies on these
        ' snapshots to decide which parts exist.
        _configuracion = bd.ConsultaBD_DataTable("SELECT * from Configuration")
        _identificacion = bd.ConsultaBD_DataTable("Select confidentificacion.* from confidentificacion")

        Me.Text = "Configuración regional"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(400, 330)
        Dim lblIdioma As New Label With {.Text = "Idioma", .Bounds = New Rectangle(15, 15, 200, 20)}
        lbIdiomas.Name = "lbIdiomas"
        lbIdiomas.Bounds = New Rectangle(15, 38, 370, 180)
        Dim lblSimbolo As New Label With {.Text = "Símbolo decimal", .Bounds = New Rectangle(15, 232, 150, 20)}
        cbSimboloDecimal.Name = "cbSimboloDecimal"
        cbSimboloDecimal.DropDownStyle = ComboBoxStyle.DropDownList
        cbSimboloDecimal.Bounds = New Rectangle(170, 229, 80, 24)
        cmdGuardar.Name = "cmdGuardar"
        cmdGuardar.Text = "Guardar"
        cmdGuardar.Bounds = New Rectangle(165, 280, 105, 38)
        cmdSalir.Name = "cmdSalir"
        cmdSalir.Text = "Salir"
        cmdSalir.Bounds = New Rectangle(280, 280, 105, 38)
        Me.Controls.AddRange(New Control() {lblIdioma, lbIdiomas, lblSimbolo, cbSimboloDecimal, cmdGuardar, cmdSalir})
        Me.CancelButton = cmdSalir

        MostrarIdiomas()
        MostrarSimboloDecimal()
    End Sub

    ''' <summary>
    ''' Devuelve el formulario abierto, o uno nuevo si no hay ninguno; los argumentos solo se usan al crearlo.
    ''' </summary>
    Public Shared ReadOnly Property Instance(ByVal conexion As OleDb.OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar, ByVal idioma As String) As frm_Principal
        Get
            ' A form that has been closed and disposed is replaced by a new one built from the
            ' current arguments.
            If _instancia Is Nothing OrElse _instancia.IsDisposed Then
                _instancia = New frm_Principal(conexion, disco, proc, tamaño, idioma)
            Else
                ' The existing form is brought to the front, and the arguments are ignored.
                _instancia.Activate()
            End If
            Return _instancia
        End Get
    End Property

    ' El idioma actual es el de Configuration; sin él, el marcado por defecto en idiomas.
    Private Sub MostrarIdiomas()
        ' A table with no columns means the idiomas table does not exist, so the list is disabled
        ' and left empty.
        lbIdiomas.Enabled = _idiomas.Columns.Count > 0
        If Not lbIdiomas.Enabled Then Exit Sub
        Dim actual As String = ""
        ' Only the first row of Configuration is read.
        If _configuracion.Columns.Contains("CodIdioma") AndAlso _configuracion.Rows.Count > 0 Then
            actual = Convert.ToString(_configuracion.Rows(0)("CodIdioma"))
        End If
        lbIdiomas.DisplayMember = "Nombre_idioma"
        lbIdiomas.ValueMember = "CodIdioma"
        lbIdiomas.DataSource = _idiomas
        For i As Integer = 0 To _idiomas.Rows.Count - 1
            Dim fila As DataRow = _idiomas.Rows(i)
            ' With a current code, the row whose CodIdioma matches it without regard to case is
            ' selected ("es" matches "ES"); without one, the row whose porDefecto is "SI". The
            ' loop does not stop, so the last match wins.
            If If(actual <> "", UCase(Convert.ToString(fila("CodIdioma"))) = UCase(actual), UCase(Convert.ToString(fila("porDefecto"))) = "SI") Then
                lbIdiomas.SelectedIndex = i
            End If
        Next
    End Sub

    Private Sub MostrarSimboloDecimal()
        cbSimboloDecimal.Items.AddRange(New Object() {".", ","})
        cbSimboloDecimal.Enabled = _identificacion.Columns.Contains("simbolodecimal")
        Dim simbolo As String = "."
        ' Only the first row of confidentificacion is read; with no row or a null value, the "."
        ' default stays.
        If cbSimboloDecimal.Enabled AndAlso _identificacion.Rows.Count > 0 AndAlso Not IsDBNull(_identificacion.Rows(0)("simbolodecimal")) Then
            simbolo = _identificacion.Rows(0)("simbolodecimal")
        End If
        ' A stored symbol other than "." or "," is added to the list so it can still be shown as
        ' selected.
        If Not cbSimboloDecimal.Items.Contains(simbolo) Then cbSimboloDecimal.Items.Add(simbolo)
        cbSimboloDecimal.SelectedItem = simbolo
    End Sub

    Private Sub cmdGuardar_Click(sender As Object, e As EventArgs) Handles cmdGuardar.Click
        ' The connection is opened only if it was closed, and closed again at the end, leaving it
        ' in the state it was found.
        Dim abierta As Boolean = _conexion.State = ConnectionState.Open
        If Not abierta Then _conexion.Open()
        If lbIdiomas.Enabled AndAlso lbIdiomas.SelectedIndex >= 0 Then
            Dim codIdioma As String = Convert.ToString(lbIdiomas.SelectedValue)
            ' Sets every language to "NO" first, then marks only the chosen one "SI", so just one
            ' row stays the default.
            Ejecutar("UPDATE idiomas SET porDefecto=?", "NO")
            Ejecutar("UPDATE idiomas SET porDefecto=? WHERE CodIdioma=?", "SI", codIdioma)
            If _configuracion.Columns.Contains("CodIdioma") Then
                ' The UPDATE has no WHERE and changes every row; a count of 0 means the table is
                ' empty, so the INSERT creates its first row.
                If Ejecutar("UPDATE Configuration SET CodIdioma=?", codIdioma) = 0 Then
                    Ejecutar("INSERT INTO Configuration (CodIdioma) VALUES (?)", codIdioma)
                End If
            End If
        End If
        If cbSimboloDecimal.Enabled Then
            ' Same update-or-insert as the language: if no row was changed, a row holding the
            ' chosen symbol is inserted.
            If Ejecutar("UPDATE confidentificacion SET simbolodecimal=?", cbSimboloDecimal.SelectedItem) = 0 Then
                Ejecutar("INSERT INTO confidentificacion (simbolodecimal) VALUES (?)", cbSimboloDecimal.SelectedItem)
            End If
        End If
        If Not abierta Then _conexion.Close()
        Me.Close()
    End Sub

    ''' <summary>
    ''' OleDb binds "?" placeholders by the order the parameters are added, not by name, so valores
    ''' must follow the order of the "?" in sql. Returns the number of rows affected.
    ''' </summary>
    Private Function Ejecutar(ByVal sql As String, ByVal ParamArray valores() As Object) As Integer
        Using comando As New OleDb.OleDbCommand(sql, _conexion)
            For Each valor As Object In valores
                comando.Parameters.AddWithValue("?", valor)
            Next
            Return comando.ExecuteNonQuery()
        End Using
    End Function

    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ' Al cerrarse, Instance creará un formulario nuevo la próxima vez.
    Private Sub frm_Principal_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Compared with Me so that closing an older form does not clear a newer instance.
        If _instancia Is Me Then _instancia = Nothing
    End Sub

End Class
