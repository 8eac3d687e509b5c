Imports System.Data.OleDb

''' <summary>
''' Mensaje de WhatsApp al cliente de una cita: el texto dado, y el teléfono del cliente de la cita
''' idCita (vacío con 0, para escribirlo). Enviar lo entrega (la bandeja de salida hace de servicio)
''' y devuelve OK; Salir devuelve Cancel.
''' </summary>
Public Class frmMensaje
    Inherits System.Windows.Forms.Form

    Private txtTelefono, txtMensaje As TextBox
    Private WithEvents cmdEnviar, cmd_Salir As Button

    Public Sub New(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar,
                   ByVal idioma As String, ByVal idCita As Integer, ByVal mensaje As String)
        InitializeComponent()
        Dim colorear As New Utilidades.Colorear(conexion, disco, proc, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & "." & Me.GetType.ToString)
        colorear.ColorearFormulario(Me)
        If idioma <> "" AndAlso idioma <> "es-ES" Then
            Dim traducir As New Utilidades.Idiomas
            traducir.TraducirFormulario(conexion, Me)
        End If
        txtMensaje.Text = mensaje
        If idCita <> 0 Then txtTelefono.Text = TelefonoCliente(conexion, idCita)
    End Sub

    Private Sub InitializeComponent()
        Text = "Mensaje de WhatsApp"
        ClientSize = New Size(460, 300)
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(New Label With {.Text = "Teléfono", .Location = New Point(10, 15), .AutoSize = True})
        txtTelefono = New TextBox With {.Name = "txtTelefono", .Location = New Point(90, 12), .Width = 200}
        txtMensaje = New TextBox With {.Name = "txtMensaje", .Location = New Point(10, 45), .Size = New Size(440, 190), .Multiline = True, .ScrollBars = ScrollBars.Vertical}
        cmdEnviar = New Button With {.Name = "cmdEnviar", .Text = "Enviar", .Location = New Point(230, 250), .Size = New Size(105, 40)}
        cmd_Salir = New Button With {.Name = "cmd_Salir", .Text = "Salir", .Location = New Point(345, 250), .Size = New Size(105, 40)}
        Controls.AddRange(New Control() {txtTelefono, txtMensaje, cmdEnviar, cmd_Salir})
    End Sub

    ''' <summary>Teléfono del cliente de la cita, o "" si la cita no está o no tiene cliente.</summary>
    Private Shared Function TelefonoCliente(ByVal conexion As OleDbConnection, ByVal idCita As Long) As String
        If conexion.State <> ConnectionState.Open Then conexion.Open()
        Using cmd As New OleDbCommand("SELECT clientes.Telefono FROM clientes INNER JOIN citas ON clientes.num_cliente = citas.num_cliente WHERE citas.num_cita = ?", conexion)
            cmd.Parameters.AddWithValue("?", idCita)
            Return Convert.ToString(cmd.ExecuteScalar())
        End Using
    End Function

    Private Sub cmdEnviar_Click(sender As Object, e As EventArgs) Handles cmdEnviar.Click
        If txtTelefono.Text.Trim.Length = 0 Or txtMensaje.Text.Trim.Length = 0 Then
            MsgBox("Indique el teléfono y el mensaje", MsgBoxStyle.Exclamation)
            Return
        End If
        ' El enlace de WhatsApp lleva el número sin espacios ni signos y el texto codificado.
        Dim numero As String = New String(txtTelefono.Text.Where(Function(c) Char.IsDigit(c)).ToArray)
        BandejaSalida.EnviarMensaje("WhatsApp", numero, "https://wa.me/" & numero & "?text=" & Uri.EscapeDataString(txtMensaje.Text) & vbCrLf & vbCrLf & txtMensaje.Text)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub cmd_Salir_Click(sender As Object, e As EventArgs) Handles cmd_Salir.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
