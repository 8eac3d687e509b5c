' Sustituto del servicio de alta de cuentas (función de Azure que crea la cuenta de Firebase de un
' correo), que aquí no se puede alcanzar. No inicia ninguna sesión real: guarda la cuenta en el almacén
' local del sustituto de FireSharp (Cuentas/<correo>) y devuelve su id, el estado y un código QR del id.
Imports Newtonsoft.Json.Linq

Public NotInheritable Class AzureFirebaseClient
    Private Sub New()
    End Sub

    Public Class ResultadoCuenta
        Public Property Uid As String
        Public Property Status As String
        Public Property Message As String
        ''' <summary>PNG del código QR del id, en base64.</summary>
        Public Property QrPngBase64 As String
    End Class

    Public Shared Function CrearCuentaFirebaseEnAzure(ByVal apiKey As String, ByVal email As String, ByVal password As String) As ResultadoCuenta
        Dim cliente As FireSharp.FirebaseClient = FuncionesFirebase.AbrirConexionFireBase()
        Dim ruta As String = "Cuentas/" & email.Trim.ToLowerInvariant.Replace(".", ",")
        Dim r As New ResultadoCuenta
        Dim existente As String = cliente.Get(ruta).Body
        If existente <> "null" Then
            r.Uid = CStr(JObject.Parse(existente)("Uid"))
            r.Status = "CUENTA_EXISTENTE"
            r.Message = "La cuenta " & email & " ya existe. ¿Desea iniciar la sesión con ella?"
        Else
            r.Uid = Guid.NewGuid.ToString("N")
            cliente.SetAsync(ruta, New With {.Email = email, .Uid = r.Uid}).Wait()
            r.Status = "CREADO"
            r.Message = "Cuenta creada."
        End If
        Using generador As New QRCoder.QRCodeGenerator()
            Using datos As QRCoder.QRCodeData = generador.CreateQrCode(r.Uid, QRCoder.QRCodeGenerator.ECCLevel.Q)
                r.QrPngBase64 = Convert.ToBase64String(New QRCoder.PngByteQRCode(datos).GetGraphic(10))
            End Using
        End Using
        Return r
    End Function
End Class
