' Stand-in for the tax authority's (Hacienda) token service and invoice status service, which can't be
' reached here. A local HTTP service on 127.0.0.1:
'   POST /token          form grant_type=password, username, password: a token for the credentials it is
'                        configured with ({"access_token": ...}), 401 for any others.
'   GET  /consulta/clave with "Authorization: Bearer token": 200 with the state and an XML reply for an
'                        invoice it holds, 404 for an unknown key, 401 without a token it issued.
' Run alone (Main) it takes the port, credentials and invoices file from App.config.
Imports System.Configuration
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json

''' <summary>
''' Serves requests one at a time: Iniciar starts the HttpListener and a background thread whose
''' Escuchar loop passes each context to Atender, which answers in JSON and closes the response.
''' Tokens issued by /token go into a set that all requests share under a lock, and /consulta
''' accepts them for as long as the object lives. Detener closes the listener, which makes
''' GetContext throw and ends the loop.
''' </summary>
Public Class ServicioHacienda
    Private ReadOnly escucha As New HttpListener()
    Private ReadOnly usuario As String
    Private ReadOnly password As String
    Private ReadOnly facturas As Dictionary(Of String, String)
    Private ReadOnly tokens As New HashSet(Of String)

    Public Sub New(puerto As Integer, usuario As String, password As String, facturas As Dictionary(Of String, String))
        Me.usuario = usuario
        Me.password = password
        Me.facturas = facturas
        escucha.Prefixes.Add("http://127.0.0.1:" & puerto & "/")
    End Sub

    Public Sub Iniciar()
        escucha.Start()
        Dim hilo As New Threading.Thread(AddressOf Escuchar)
        hilo.IsBackground = True
        hilo.Start()
    End Sub

    Public Sub Detener()
        escucha.Close()
    End Sub

    Private Sub Escuchar()
        Try
            While escucha.IsListening
                Atender(escucha.GetContext())
            End While
        Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is ObjectDisposedException
            ' Detener closed the listener.
        End Try
    End Sub

    Private Sub Atender(contexto As HttpListenerContext)
        Dim peticion As HttpListenerRequest = contexto.Request
        Dim ruta As String = peticion.Url.AbsolutePath
        Dim codigo As Integer
        Dim cuerpo As Dictionary(Of String, String)

        If peticion.HttpMethod = "POST" AndAlso ruta = "/token" Then
            Dim campos As Dictionary(Of String, String) = LeerFormulario(peticion)
            If Valor(campos, "grant_type") = "password" AndAlso Valor(campos, "username") = usuario AndAlso Valor(campos, "password") = password Then
                Dim token As String = Guid.NewGuid().ToString("N")
                SyncLock tokens
                    tokens.Add(token)
                End SyncLock
                codigo = 200
                cuerpo = New Dictionary(Of String, String) From {{"access_token", token}, {"token_type", "bearer"}}
            Else
                codigo = 401
                cuerpo = New Dictionary(Of String, String) From {{"error", "invalid_grant"}, {"mensaje", "Usuario o contraseña no válidos"}}
            End If
        ElseIf peticion.HttpMethod = "GET" AndAlso ruta.StartsWith("/consulta/") Then
            Dim clave As String = Uri.UnescapeDataString(ruta.Substring("/consulta/".Length))
            Dim token As String = If(peticion.Headers("Authorization"), "").Replace("Bearer ", "")
            Dim tokenValido As Boolean
            SyncLock tokens
                tokenValido = tokens.Contains(token)
            End SyncLock
            If Not tokenValido Then
                codigo = 401
                cuerpo = New Dictionary(Of String, String) From {{"mensaje", "Token no válido"}}
            ElseIf facturas.ContainsKey(clave) Then
                Dim fecha As String = Now.ToString("s")
                Dim xml As XElement = <RespuestaHacienda>
                                          <Clave><%= clave %></Clave>
                                          <Fecha><%= fecha %></Fecha>
                                          <Estado><%= facturas(clave) %></Estado>
                                      </RespuestaHacienda>
                codigo = 200
                cuerpo = New Dictionary(Of String, String) From {{"clave", clave}, {"fecha", fecha}, {"estado", facturas(clave)}, {"respuestaXml", xml.ToString()}}
            Else
                codigo = 404
                cuerpo = New Dictionary(Of String, String) From {{"clave", clave}, {"mensaje", "No se encuentra el comprobante " & clave}}
            End If
        Else
            codigo = 404
            cuerpo = New Dictionary(Of String, String) From {{"mensaje", "No existe " & ruta}}
        End If

        Dim datos() As Byte = Text.Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(cuerpo))
        contexto.Response.StatusCode = codigo
        contexto.Response.ContentType = "application/json; charset=utf-8"
        contexto.Response.ContentLength64 = datos.Length
        contexto.Response.OutputStream.Write(datos, 0, datos.Length)
        contexto.Response.Close()
    End Sub

    Private Shared Function LeerFormulario(peticion As HttpListenerRequest) As Dictionary(Of String, String)
        Dim campos As New Dictionary(Of String, String)
        Using lector As New StreamReader(peticion.InputStream)
            For Each par As String In lector.ReadToEnd().Split("&"c)
                Dim partes() As String = par.Split({"="c}, 2)
                If partes.Length = 2 Then campos(Uri.UnescapeDataString(partes(0).Replace("+", " "))) = Uri.UnescapeDataString(partes(1).Replace("+", " "))
            Next
        End Using
        Return campos
    End Function

    Private Shared Function Valor(campos As Dictionary(Of String, String), nombre As String) As String
        Dim v As String = Nothing
        If campos.TryGetValue(nombre, v) Then Return v
        Return ""
    End Function

    Public Shared Sub Main()
        Dim ajustes As Specialized.NameValueCollection = ConfigurationManager.AppSettings
        Dim fichero As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ajustes("Facturas"))
        Dim facturas = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(File.ReadAllText(fichero))
        Dim servicio As New ServicioHacienda(CInt(ajustes("Puerto")), ajustes("Usuario"), ajustes("Password"), facturas)
        servicio.Iniciar()
        Console.WriteLine("Hacienda (stand-in) en http://127.0.0.1:" & ajustes("Puerto") & "/ con " & facturas.Count & " comprobantes; Ctrl+C para terminar.")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Class
