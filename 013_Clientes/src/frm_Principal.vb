Imports System.Data.OleDb

''' <summary>
''' Fichero de clientes: la lista y la ficha del cliente elegido (nombre, teléfono y email),
''' para modificarlo o dar de alta uno nuevo.
''' </summary>
Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared window used by Instance; it is replaced once the previous one has been disposed.
    ''' </summary>
    Private Shared _instancia As frm_Principal
    Private ReadOnly conexion As OleDbConnection
    ''' <summary>
    ''' Id of the client on the card. 0 means a new client, so Guardar inserts a row instead of
    ''' updating one.
    ''' </summary>
    Private idActual As Long
    Private WithEvents gridClientes As DataGridView
    Private txtNombre, txtTelefono, txtEmail As TextBox
    Private WithEvents cmdNuevo, cmdGuardar, cmd_Salir As Button

    ''' <summary>Con idCliente se abre con ese cliente elegido.</summary>
    Public Sub New(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar,
                   ByVal idioma As String, Optional ByVal idCliente As Long = 0)
        Me.conexion = conexion
        InitializeComponent()
        ' Runs after InitializeComponent so colouring and translation reach the controls.
        ' CargarClientes comes last and selects idCliente.
        PrepararFormulario(Me, conexion, disco, proc, idioma)
        CargarClientes(idCliente)
    End Sub

    ''' <summary>Una sola ventana: la crea la primera vez y después la trae al frente.</summary>
    Public Shared ReadOnly Property Instance(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal proc As String,
                                             ByVal tamaño As Utilidades.Redimensionar, ByVal idioma As String) As frm_Principal
        Get
            ' A closed (disposed) window is rebuilt. An open one is only brought to the front, so
            ' the arguments of later calls are ignored and the window is always created with
            ' idCliente 0.
            If _instancia Is Nothing OrElse _instancia.IsDisposed Then
                _instancia = New frm_Principal(conexion, disco, proc, tamaño, idioma)
            Else
                _instancia.Activate()
            End If
            Return _instancia
        End Get
    End Property

    Private Sub InitializeComponent()
        Text = "Clientes"
        ClientSize = New Size(860, 420)
        StartPosition = FormStartPosition.CenterScreen
        gridClientes = New DataGridView With {.Name = "gridClientes", .Location = New Point(10, 10), .Size = New Size(480, 400),
            .ReadOnly = True, .AllowUserToAddRows = False, .MultiSelect = False, .RowHeadersVisible = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Controls.Add(gridClientes)
        txtNombre = Campo("Nombre", 0)
        txtTelefono = Campo("Teléfono", 1)
        txtEmail = Campo("Email", 2)
        cmdNuevo = New Button With {.Name = "cmdNuevo", .Text = "Nuevo", .Location = New Point(500, 160), .Size = New Size(110, 40)}
        cmdGuardar = New Button With {.Name = "cmdGuardar", .Text = "Guardar", .Location = New Point(620, 160), .Size = New Size(110, 40)}
        cmd_Salir = New Button With {.Name = "cmd_Salir", .Text = "Salir", .Location = New Point(740, 160), .Size = New Size(110, 40)}
        Controls.AddRange(New Control() {cmdNuevo, cmdGuardar, cmd_Salir})
    End Sub

    Private Function Campo(ByVal etiqueta As String, ByVal fila As Integer) As TextBox
        Controls.Add(New Label With {.Text = etiqueta, .Location = New Point(500, 18 + fila * 38), .AutoSize = True})
        Dim caja As New TextBox With {.Name = "txt" & etiqueta, .Location = New Point(580, 15 + fila * 38), .Width = 270}
        Controls.Add(caja)
        Return caja
    End Function

    ''' <summary>Llena la lista y muestra la ficha del cliente id (o la vacía si no está).</summary>
    Private Sub CargarClientes(ByVal id As Long)
        Dim tabla As New DataTable
        Using adaptador As New OleDbDataAdapter("SELECT id, Nombre, Telefono, Email FROM Clientes ORDER BY Nombre", conexion)
            adaptador.Fill(tabla)
        End Using
        gridClientes.DataSource = tabla
        ' With id 0 or an id not in the table, Select finds no row, FirstOrDefault gives Nothing
        ' and the card is cleared.
        MostrarCliente(tabla.Select("id=" & id).FirstOrDefault)
    End Sub

    Private Sub MostrarCliente(ByVal fila As DataRow)
        ' A Nothing row puts the card in new-client mode by setting idActual to 0.
        idActual = If(fila Is Nothing, 0, CLng(fila("id")))
        txtNombre.Text = If(fila Is Nothing, "", fila("Nombre").ToString)
        txtTelefono.Text = If(fila Is Nothing, "", fila("Telefono").ToString)
        txtEmail.Text = If(fila Is Nothing, "", fila("Email").ToString)
    End Sub

    Private Sub gridClientes_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridClientes.CellClick
        ' Header clicks come with RowIndex -1 and are ignored. DataBoundItem is a DataRowView
        ' because the grid is bound to a DataTable.
        If e.RowIndex >= 0 Then MostrarCliente(CType(gridClientes.Rows(e.RowIndex).DataBoundItem, DataRowView).Row)
    End Sub

    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        ' Clearing idActual makes the next Guardar insert a new client.
        MostrarCliente(Nothing)
        txtNombre.Focus()
    End Sub

    Private Sub cmdGuardar_Click(sender As Object, e As EventArgs) Handles cmdGuardar.Click
        If txtNombre.Text.Trim.Length = 0 Then
            MsgBox("Debe indicar el nombre del cliente", MsgBoxStyle.Exclamation)
            txtNombre.Focus()
            Return
        End If
        ' GrabarCliente returns the saved id, which is the new one on insert. Reloading with it
        ' refreshes the list and reselects that client, so idActual takes the new id and a second
        ' Guardar updates instead of inserting again. For example, if a new client gets id 7, the
        ' list is re-sorted by name and the card shows client 7.
        CargarClientes(GrabarCliente(conexion, idActual, txtNombre.Text.Trim, txtTelefono.Text.Trim, txtEmail.Text.Trim))
    End Sub

    Private Sub cmd_Salir_Click(sender As Object, e As EventArgs) Handles cmd_Salir.Click
        ' Returns OK whether or not anything was saved.
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
