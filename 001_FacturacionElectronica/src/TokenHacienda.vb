Imports System.Net.Http
Imports Newtonsoft.Json.Linq

''' <summary>
''' Asks the authority's token service (My.Settings.UrlToken) for an access token.
''' </summary>
Public Class TokenHacienda
    Public accessToken As String = ""

    ''' <summary>
    ''' Throws when the service refuses the credentials.
    ''' </summary>
    Public Sub GetTokenHacienda(usuario As String, password As String)
        Using cliente As New HttpClient()
            Dim datos As New FormUrlEncodedContent(New Dictionary(Of String, String) From {
                {"grant_type", "password"}, {"username", usuario}, {"password", password}})
            Dim respuesta As HttpResponseMessage = cliente.PostAsync(My.Settings.UrlToken, datos).GetAwaiter().GetResult()
            respuesta.EnsureSuccessStatusCode()
            accessToken = JObject.Parse(respuesta.Content.ReadAsStringAsync().GetAwaiter().GetResult()).Value(Of String)("access_token")
        End Using
    End Sub
End Class
