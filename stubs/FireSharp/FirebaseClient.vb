' Stand-in for the FireSharp client of the Firebase Realtime Database, which is not served and whose
' server can't be reached here. Only the members the suite calls. Each base path is kept as one local
' JSON file: the environment variable FIREBASE_LOCAL_DIR names its folder (default: "Firebase" beside
' the program). Set writes a value at a path, Get reads it back ("null" when there is none), Delete
' removes it with its children, so a second reader (another program polling the same path) sees what
' is written. AuthSecret is kept but not checked.
Imports System.IO
Imports System.Threading.Tasks
Imports FireSharp.Interfaces
Imports FireSharp.Response
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace Config
    Public Class FirebaseConfig
        Implements IFirebaseConfig
        Public Property AuthSecret As String Implements IFirebaseConfig.AuthSecret
        Public Property BasePath As String Implements IFirebaseConfig.BasePath
    End Class
End Namespace

Namespace Interfaces
    Public Interface IFirebaseConfig
        Property AuthSecret As String
        Property BasePath As String
    End Interface

    Public Interface IFirebaseClient
        Function [Get](path As String) As FirebaseResponse
        Function GetAsync(path As String) As Task(Of FirebaseResponse)
        Function SetAsync(Of T)(path As String, data As T) As Task(Of SetResponse)
        Function DeleteAsync(path As String) As Task(Of FirebaseResponse)
    End Interface
End Namespace

Namespace Response
    Public Class FirebaseResponse
        Public Sub New(body As String)
            Me.Body = body
        End Sub
        ''' <summary>The JSON text of the value at the path; "null" when there is none.</summary>
        Public ReadOnly Property Body As String
    End Class

    Public Class SetResponse
        Inherits FirebaseResponse
        Public Sub New(body As String)
            MyBase.New(body)
        End Sub
    End Class

    ''' <summary>Type of the forms' listener fields; they read the store with Get.</summary>
    Public Class EventStreamResponse
    End Class
End Namespace

Public Class FirebaseClient
    Implements IFirebaseClient

    Private Shared ReadOnly cerrojo As New Object
    Private ReadOnly fichero As String

    Public Sub New(config As IFirebaseConfig)
        Dim carpeta As String = Environment.GetEnvironmentVariable("FIREBASE_LOCAL_DIR")
        If String.IsNullOrEmpty(carpeta) Then carpeta = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Firebase")
        Directory.CreateDirectory(carpeta)
        ' One file per base path: "https://basedatos.example/" is kept in basedatos.example.json.
        Dim nombre As String = If(config.BasePath, "").Replace("https://", "").Replace("http://", "").Trim("/"c)
        For Each c As Char In Path.GetInvalidFileNameChars()
            nombre = nombre.Replace(c, "_"c)
        Next
        fichero = Path.Combine(carpeta, nombre & ".json")
    End Sub

    Public Function [Get](path As String) As FirebaseResponse Implements IFirebaseClient.Get
        SyncLock cerrojo
            Dim nodo As JToken = Buscar(Leer(), Segmentos(path), False)
            Return New FirebaseResponse(If(nodo Is Nothing, "null", nodo.ToString(Formatting.None)))
        End SyncLock
    End Function

    Public Function GetAsync(path As String) As Task(Of FirebaseResponse) Implements IFirebaseClient.GetAsync
        Return Task.FromResult([Get](path))
    End Function

    Public Function SetAsync(Of T)(path As String, data As T) As Task(Of SetResponse) Implements IFirebaseClient.SetAsync
        SyncLock cerrojo
            Dim raiz As JObject = Leer()
            Dim partes As String() = Segmentos(path)
            Dim valor As JToken = If(data Is Nothing, JValue.CreateNull(), JToken.FromObject(data))
            If partes.Length = 0 Then
                raiz = If(TryCast(valor, JObject), New JObject)
            Else
                Dim padre As JObject = CType(Buscar(raiz, partes.Take(partes.Length - 1).ToArray(), True), JObject)
                padre(partes.Last()) = valor
            End If
            Escribir(raiz)
            Return Task.FromResult(New SetResponse(valor.ToString(Formatting.None)))
        End SyncLock
    End Function

    Public Function DeleteAsync(path As String) As Task(Of FirebaseResponse) Implements IFirebaseClient.DeleteAsync
        SyncLock cerrojo
            Dim raiz As JObject = Leer()
            Dim partes As String() = Segmentos(path)
            If partes.Length = 0 Then
                raiz = New JObject
            Else
                Dim padre As JObject = TryCast(Buscar(raiz, partes.Take(partes.Length - 1).ToArray(), False), JObject)
                If padre IsNot Nothing Then padre.Remove(partes.Last())
            End If
            Escribir(raiz)
            Return Task.FromResult(New FirebaseResponse("null"))
        End SyncLock
    End Function

    Private Shared Function Segmentos(ruta As String) As String()
        Return If(ruta, "").Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Walks the tree; with crear, missing (or non-object) nodes on the way become objects.</summary>
    Private Shared Function Buscar(raiz As JObject, partes As String(), crear As Boolean) As JToken
        Dim nodo As JToken = raiz
        For Each parte As String In partes
            Dim obj As JObject = TryCast(nodo, JObject)
            Dim hijo As JToken = If(obj Is Nothing, Nothing, obj(parte))
            If crear AndAlso Not TypeOf hijo Is JObject Then
                hijo = New JObject
                obj(parte) = hijo
            End If
            If hijo Is Nothing OrElse hijo.Type = JTokenType.Null Then Return Nothing
            nodo = hijo
        Next
        Return nodo
    End Function

    Private Function Leer() As JObject
        If Not File.Exists(fichero) Then Return New JObject
        Dim texto As String = File.ReadAllText(fichero)
        Return If(String.IsNullOrWhiteSpace(texto), New JObject, JObject.Parse(texto))
    End Function

    Private Sub Escribir(raiz As JObject)
        File.WriteAllText(fichero, raiz.ToString(Formatting.Indented))
    End Sub

End Class
