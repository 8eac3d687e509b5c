''' <summary>
''' Diálogo de búsqueda de la suite: muestra las filas de la consulta, las filtra por el texto escrito
''' (en cualquier columna, sin distinguir mayúsculas) y devuelve la fila elegida con doble clic o Aceptar.
''' Con PermitirNuevo muestra también el botón Nuevo, que cierra con DialogResult.Yes.
''' Lo usan las búsquedas de este proyecto y las recuperaciones de Recuperar.
''' </summary>
Friend Class frmBuscar
    Inherits Form

    Private ReadOnly _filas As New DataTable
    Private WithEvents txtBuscar As New TextBox
    Private WithEvents grid As New DataGridView
    Private WithEvents cmdAceptar As New Button
    Private ReadOnly cmdCancelar As New Button
    Private ReadOnly cmdNuevo As New Button

    Friend ReadOnly Property FilaElegida As DataRow

    ''' <summary>
    ''' consulta lleva un "?" por cada valor, en su orden.
    ''' </summary>
    Public Sub New(ByVal conexion As OleDb.OleDbConnection, ByVal titulo As String, ByVal consulta As String, ByVal ParamArray valores() As Object)
        Dim comando As New OleDb.OleDbCommand(consulta, conexion)
        For Each valor As Object In valores
            comando.Parameters.AddWithValue("?", valor)
        Next
        Dim adaptador As New OleDb.OleDbDataAdapter(comando)
        adaptador.Fill(_filas)

        Me.Text = titulo
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(640, 460)
        txtBuscar.Name = "txtBuscar"
        txtBuscar.Font = New Font("Arial", 12.0F)
        txtBuscar.Bounds = New Rectangle(10, 10, 620, 26)
        txtBuscar.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        grid.Name = "grid"
        grid.Bounds = New Rectangle(10, 45, 620, 355)
        grid.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        grid.ReadOnly = True
        grid.AllowUserToAddRows = False
        grid.AllowUserToDeleteRows = False
        grid.MultiSelect = False
        grid.RowHeadersVisible = False
        grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        cmdNuevo.Name = "cmdNuevo"
        cmdNuevo.Text = "Nuevo"
        cmdNuevo.DialogResult = DialogResult.Yes
        cmdNuevo.Visible = False
        cmdNuevo.Bounds = New Rectangle(10, 410, 110, 40)
        cmdNuevo.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        cmdAceptar.Name = "cmdAceptar"
        cmdAceptar.Text = "Aceptar"
        cmdAceptar.Bounds = New Rectangle(400, 410, 110, 40)
        cmdAceptar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdCancelar.Name = "cmdCancelar"
        cmdCancelar.Text = "Cancelar"
        cmdCancelar.DialogResult = DialogResult.Cancel
        cmdCancelar.Bounds = New Rectangle(520, 410, 110, 40)
        cmdCancelar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.Controls.AddRange(New Control() {txtBuscar, grid, cmdNuevo, cmdAceptar, cmdCancelar})
        Me.CancelButton = cmdCancelar
        Filtrar()
    End Sub

    Friend Property PermitirNuevo As Boolean
        Get
            Return cmdNuevo.Visible
        End Get
        Set(value As Boolean)
            cmdNuevo.Visible = value
        End Set
    End Property

    ' Muestra las filas que contienen el texto buscado en alguna columna.
    Private Sub Filtrar() Handles txtBuscar.TextChanged
        Dim texto As String = txtBuscar.Text.Trim()
        Dim vista As DataTable = _filas.Clone()
        For Each fila As DataRow In _filas.Rows
            If texto.Length = 0 OrElse fila.ItemArray.Any(Function(v) Convert.ToString(v).IndexOf(texto, StringComparison.OrdinalIgnoreCase) >= 0) Then
                vista.ImportRow(fila)
            End If
        Next
        grid.DataSource = vista
    End Sub

    Private Sub Elegir() Handles cmdAceptar.Click, grid.CellDoubleClick
        If grid.CurrentRow Is Nothing Then Exit Sub
        _FilaElegida = CType(grid.CurrentRow.DataBoundItem, DataRowView).Row
        Me.DialogResult = DialogResult.OK
    End Sub

    ' Intro en la caja de búsqueda o en la lista elige la fila actual.
    Private Sub Teclas(sender As Object, e As KeyEventArgs) Handles txtBuscar.KeyDown, grid.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Elegir()
        End If
    End Sub

End Class
