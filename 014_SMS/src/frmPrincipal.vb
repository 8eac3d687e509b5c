Imports System.Data.OleDb

''' <summary>
''' SMS al cliente de una cita: el texto dado, con su cuenta de caracteres y de mensajes de 160, y el
''' teléfono del cliente de la cita idCita. Enviar lo entrega (la bandeja de salida hace de servicio) y
''' devuelve OK; Salir devuelve Cancel.
''' </summary>
Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Length of one SMS, used only by the counter; the text is never cut.
    ''' </summary>
    Private Const LONGITUD_SMS As Integer = 160
    Private Shared _instancia As frmPrincipal
    Private txtTelefono As TextBox
    Private WithEvents txtMensaje As TextBox
    Private lblCaracteres As Label
    Private WithEvents cmdEnviar, cmd_Salir As Button

    ''' <summary>
    ''' Private, so only Instance creates the window. Phone and message are filled in by Instance
    ''' after construction.
    ''' </summary>
    Private Sub New(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar, ByVal idioma As String)
        InitializeComponent()
        Dim colorear As New Utilidades.Colorear(conexion, disco, proc, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & "." & Me.GetType.ToString)
        colorear.ColorearFormulario(Me)
        If idioma <> "" AndAlso idioma <> "es-ES" Then
            Dim traducir As New Utilidades.Idiomas
            traducir.TraducirFormulario(conexion, Me)
        End If
    End Sub

    ''' <summary>
    ''' Una sola ventana: se crea la primera vez; cada llamada le pone la cita y el texto dados.
    ''' </summary>
    Public Shared ReadOnly Property Instance(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar,
                                             ByVal idioma As String, ByVal idCita As Long, ByVal mensaje As String) As frmPrincipal
        Get
            ' An open window is reused without being activated. Every call overwrites the phone
            ' and the message, so any unsent edits are replaced.
            If _instancia Is Nothing OrElse _instancia.IsDisposed Then _instancia = New frmPrincipal(conexion, disco, proc, tamaño, idioma)
            _instancia.txtTelefono.Text = TelefonoCliente(conexion, idCita)
            ' Setting a different text raises TextChanged, which refreshes the character and SMS
            ' counter.
            _instancia.txtMensaje.Text = mensaje
            Return _instancia
        End Get
    End Property

    Private Sub InitializeComponent()
        Text = "Envío de SMS"
        ClientSize = New Size(460, 300)
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(New Label With {.Text = "Teléfono", .Location = New Point(10, 15), .AutoSize = True})
        txtTelefono = New TextBox With {.Name = "txtTelefono", .Location = New Point(90, 12), .Width = 200}
        txtMensaje = New TextBox With {.Name = "txtMensaje", .Location = New Point(10, 45), .Size = New Size(440, 170), .Multiline = True, .ScrollBars = ScrollBars.Vertical}
        lblCaracteres = New Label With {.Name = "lblCaracteres", .Location = New Point(10, 222), .AutoSize = True}
        cmdEnviar = New Button With {.Name = "cmdEnviar", .Text = "Enviar", .Location = New Point(230, 250), .Size = New Size(105, 40)}
        cmd_Salir = New Button With {.Name = "cmd_Salir", .Text = "Salir", .Location = New Point(345, 250), .Size = New Size(105, 40)}
        Controls.AddRange(New Control() {txtTelefono, txtMensaje, lblCaracteres, cmdEnviar, cmd_Salir})
    End Sub

    ''' <summary>Teléfono del cliente de la cita, o "" si la cita no está o no tiene cliente.</summary>
    Private Shared Function TelefonoCliente(ByVal conexion As OleDbConnection, ByVal idCita As Long) As String
        ' Opens the connection if needed and leaves it open.
        If conexion.State <> ConnectionState.Open Then conexion.Open()
        ' ExecuteScalar returns Nothing when no appointment matches and DBNull when the phone is
        ' null. Convert.ToString turns both into "".
        Using cmd As New OleDbCommand("SELECT clientes.Telefono FROM clientes INNER JOIN citas ON clientes.num_cliente = citas.num_cliente WHERE citas.num_cita = ?", conexion)
            cmd.Parameters.AddWithValue("?", idCita)
            Return Convert.ToString(cmd.ExecuteScalar())
        End Using
    End Function

    Private Sub txtMensaje_TextChanged(sender As Object, e As EventArgs) Handles txtMensaje.TextChanged
        ' Length / 160 is a floating-point division, rounded up, with a minimum of 1. For example,
        ' 0 characters give 1 SMS, 160 give 1, 161 give 2 and 321 give 3.
        Dim mensajes As Integer = Math.Max(1, CInt(Math.Ceiling(txtMensaje.Text.Length / LONGITUD_SMS)))
        lblCaracteres.Text = txtMensaje.Text.Length & " caracteres, " & mensajes & " SMS"
    End Sub

    Private Sub cmdEnviar_Click(sender As Object, e As EventArgs) Handles cmdEnviar.Click
        ' Both fields are checked after trimming, but only the phone is sent trimmed; the message
        ' goes exactly as typed.
        If txtTelefono.Text.Trim.Length = 0 Or txtMensaje.Text.Trim.Length = 0 Then
            MsgBox("Indique el teléfono y el mensaje", MsgBoxStyle.Exclamation)
            Return
        End If
        ' Delivery goes through the outbox, labelled with the channel "SMS".
        BandejaSalida.EnviarMensaje("SMS", txtTelefono.Text.Trim, txtMensaje.Text)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Closing by Salir returns Cancel and sends nothing.
    ''' </summary>
    Private Sub cmd_Salir_Click(sender As Object, e As EventArgs) Handles cmd_Salir.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
