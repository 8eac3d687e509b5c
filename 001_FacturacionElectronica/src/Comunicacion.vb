Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Xml
Imports Newtonsoft.Json.Linq

''' <summary>
''' Asks the authority's status service (My.Settings.UrlConsulta) for the invoice with a key.
''' </summary>
Public Class Comunicacion
    Public jsonRespuesta As String = ""
    Public xmlRespuesta As XmlDocument = Nothing
    ''' <summary>The invoice's state, or the service's message when it gives none.</summary>
    Public mensajeRespuesta As String = ""

    Public Sub ConsultaEstatus(token As String, clave As String)
        Using cliente As New HttpClient()
            cliente.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Bearer", token)
            Dim respuesta As HttpResponseMessage = cliente.GetAsync(My.Settings.UrlConsulta & Uri.EscapeDataString(clave)).GetAwaiter().GetResult()
            jsonRespuesta = respuesta.Content.ReadAsStringAsync().GetAwaiter().GetResult()
        End Using
        Dim datos As JObject = JObject.Parse(jsonRespuesta)
        mensajeRespuesta = If(datos.Value(Of String)("estado"), datos.Value(Of String)("mensaje"))
        If datos("respuestaXml") IsNot Nothing Then
            xmlRespuesta = New XmlDocument()
            xmlRespuesta.LoadXml(datos.Value(Of String)("respuestaXml"))
        End If
    End Sub
End Class
