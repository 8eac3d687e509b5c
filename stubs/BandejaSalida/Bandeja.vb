' Stand-in for the services that deliver the suite's outgoing messages (SendGrid for mail, the SMS and
' WhatsApp senders), which can't be reached here. Each message is written to the outbox folder named by
' the environment variable OUTBOX_DIR (default: "BandejaSalida" beside the program): mail as an .eml
' file, SMS and WhatsApp messages as text files holding the channel, the phone number and the text.
Imports System.IO
Imports System.Net.Mail

Public Module Bandeja

    Public Function Carpeta() As String
        Dim ruta As String = Environment.GetEnvironmentVariable("OUTBOX_DIR")
        If String.IsNullOrEmpty(ruta) Then ruta = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BandejaSalida")
        Directory.CreateDirectory(ruta)
        Return ruta
    End Function

    ''' <summary>Delivers a mail message: it is written to the outbox as an .eml file.</summary>
    Public Sub EnviarCorreo(mensaje As MailMessage)
        Using cliente As New SmtpClient()
            cliente.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory
            cliente.PickupDirectoryLocation = Carpeta()
            cliente.Send(mensaje)
        End Using
    End Sub

    ''' <summary>Delivers a phone message (canal "SMS" or "WhatsApp"); returns the file written.</summary>
    Public Function EnviarMensaje(canal As String, telefono As String, texto As String) As String
        Dim fichero As String = Path.Combine(Carpeta(), canal & "_" & DateTime.Now.ToString("yyyyMMdd_HHmmss_fff") & "_" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".txt")
        File.WriteAllText(fichero, "Canal: " & canal & vbCrLf & "Telefono: " & telefono & vbCrLf & vbCrLf & texto)
        Return fichero
    End Function

End Module
