Imports System.Net.Mail

''' <summary>
''' Correo de la suite (confirmaciones y recordatorios de cita) enviado por SendGrid en nombre del
''' proveedor: la dirección del remitente es el E_Email de P_PROVEEDOR y el nombre, el que se da. La
''' entrega la hace la bandeja de salida (BandejaSalida), que sustituye al servicio.
''' </summary>
Public Class EnviarCorreo

    Private ReadOnly bd As Utilidades.ConexionBD
    Private ReadOnly remitente As String
    Private ReadOnly asunto As String
    Private ReadOnly cuerpo As String
    Private ReadOnly destinatario As String
    Private ReadOnly adjuntos As List(Of String)

    ''' <summary>
    ''' El cuerpo puede llevar las marcas &lt;parametro1&gt; y &lt;parametro2&gt;, que se cambian por
    ''' los valores dados (dar la propia marca la deja como está). adjuntos: rutas de ficheros o Nothing.
    ''' </summary>
    Public Sub New(ByVal bd As Utilidades.ConexionBD, ByVal remitente As String, ByVal asunto As String, ByVal cuerpo As String,
                   ByVal destinatario As String, ByVal adjuntos As List(Of String), ByVal parametro1 As String, ByVal parametro2 As String)
        Me.bd = bd
        Me.remitente = remitente
        Me.asunto = asunto
        Me.cuerpo = cuerpo.Replace("<parametro1>", parametro1).Replace("<parametro2>", parametro2)
        Me.destinatario = destinatario
        Me.adjuntos = adjuntos
    End Sub

    ''' <summary>
    ''' Devuelve el código de estado del envío: 202 aceptado, 400 si falta o no vale la dirección del
    ''' remitente o la del destinatario.
    ''' </summary>
    Public Function EnviarSendGrid() As Integer
        Dim emailRemitente As String = ""
        Dim dr As DataTableReader = bd.ConsultaBD_DataTableReader("SELECT E_Email FROM P_PROVEEDOR")
        If dr.Read AndAlso Not IsDBNull(dr("E_Email")) Then emailRemitente = dr("E_Email")
        dr.Close()

        Dim mensaje As MailMessage
        Try
            mensaje = New MailMessage(New MailAddress(emailRemitente, remitente), New MailAddress(destinatario))
        Catch ex As Exception When TypeOf ex Is FormatException Or TypeOf ex Is ArgumentException
            Return 400
        End Try

        Using mensaje
            mensaje.Subject = asunto
            mensaje.Body = cuerpo
            mensaje.IsBodyHtml = cuerpo.IndexOf("<html", StringComparison.OrdinalIgnoreCase) >= 0
            If adjuntos IsNot Nothing Then
                For Each fichero As String In adjuntos
                    mensaje.Attachments.Add(New Attachment(fichero))
                Next
            End If
            BandejaSalida.EnviarCorreo(mensaje)
        End Using
        Return 202
    End Function

End Class
