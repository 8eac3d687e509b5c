Imports System.Data.OleDb

''' <summary>
''' Alta rápida de un cliente. Con Aceptar lo graba, deja su id en Valor y devuelve OK; Cancelar
''' devuelve Cancel. Se abre en la posición y con el tamaño dados.
''' </summary>
Public Class frmAltaClientesCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connection supplied by the caller; GrabarCliente opens it if it is closed, and this form
    ''' leaves it open.
    ''' </summary>
    Private ReadOnly conexion As OleDbConnection
    Private txtNombre, txtTelefono, txtEmail As TextBox
    Private WithEvents cmdAceptar, cmdCancelar As Button

    ''' <summary>Id del cliente dado de alta.</summary>
    Public Property Valor As Long

    ''' <summary>
    ''' Valor starts as codigo, so a caller that reads it after Cancel gets back the code it passed
    ''' in. The controls are built first so that PrepararFormulario can colour and translate them.
    ''' The form is then resized from its current size to tamañoVentana, and Location is set last;
    ''' it takes effect because StartPosition is Manual.
    ''' </summary>
    Public Sub New(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar,
                   ByVal tamañoVentana As Size, ByVal idioma As String, ByVal codigo As Long, ByVal titulo As String, ByVal posicion As Point)
        Me.conexion = conexion
        Valor = codigo
        InitializeComponent()
        If titulo <> "" Then Text = titulo
        PrepararFormulario(Me, conexion, disco, proc, idioma)
        tamaño.CambiarTamaño(Me, Width, Height, tamañoVentana.Width, tamañoVentana.Height, False)
        Location = posicion
    End Sub

    Private Sub InitializeComponent()
        Text = "Alta de cliente"
        ClientSize = New Size(420, 190)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.Manual
        txtNombre = Campo("Nombre", 0)
        txtTelefono = Campo("Teléfono", 1)
        txtEmail = Campo("Email", 2)
        cmdAceptar = New Button With {.Name = "cmdAceptar", .Text = "Aceptar", .Location = New Point(200, 140), .Size = New Size(100, 35)}
        cmdCancelar = New Button With {.Name = "cmdCancelar", .Text = "Cancelar", .Location = New Point(310, 140), .Size = New Size(100, 35)}
        Controls.AddRange(New Control() {cmdAceptar, cmdCancelar})
        AcceptButton = cmdAceptar
        CancelButton = cmdCancelar
    End Sub

    ''' <summary>
    ''' Each row sits 38 pixels below the previous one. Row 2, for example, puts the label at y=94
    ''' and the box at y=91; the label is 3 pixels lower so the texts line up.
    ''' </summary>
    Private Function Campo(ByVal etiqueta As String, ByVal fila As Integer) As TextBox
        Controls.Add(New Label With {.Text = etiqueta, .Location = New Point(10, 18 + fila * 38), .AutoSize = True})
        Dim caja As New TextBox With {.Name = "txt" & etiqueta, .Location = New Point(110, 15 + fila * 38), .Width = 300}
        Controls.Add(caja)
        Return caja
    End Function

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        ' Only the name is required, and it is trimmed first, so a name made only of spaces is
        ' rejected.
        If txtNombre.Text.Trim.Length = 0 Then
            MsgBox("Debe indicar el nombre del cliente", MsgBoxStyle.Exclamation)
            txtNombre.Focus()
            Return
        End If
        ' Id 0 makes GrabarCliente insert with MAX(id)+1, or 1 on an empty table. The new id
        ' replaces Valor, and all values are stored trimmed.
        Valor = GrabarCliente(conexion, 0, txtNombre.Text.Trim, txtTelefono.Text.Trim, txtEmail.Text.Trim)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Valor is left untouched.
    ''' </summary>
    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
