' Reads, writes and deletes values at paths in a Firebase realtime database through FireSharp, and
' also turns a file into Base64 and saves an image record as JSON on disk. Each data method builds
' its own client from the module-level secret and base path, so only that configuration is shared
' between calls. Text is wrapped in Datos before it is stored, so each stored node is an object
' with a single datos field, which ObtenerDatos unwraps.
Imports FireSharp.Config
Imports FireSharp.Response
Imports FireSharp.Interfaces
Imports System.IO
Imports Newtonsoft.Json

Public Module FuncionesFirebase

    Dim authSecret As String = "TU_FIREBASE_AUTH_SECRET"
    Private basePath As String = "https://basedatos.example/"
    Public Function AbrirConexionFireBase() As FireSharp.FirebaseClient

        ' Registers the resolver on the current domain, so any assembly that fails to load
        ' afterwards is passed to AppDomain_AssemblyResolve.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf AppDomain_AssemblyResolve
        Dim IsDebug = False
#If DEBUG Then
        IsDebug = True
#End If
        Dim config As IFirebaseConfig = New FireSharp.Config.FirebaseConfig() With {
        .AuthSecret = authSecret,
        .BasePath = basePath
    }
        Dim Client As IFirebaseClient = New FireSharp.FirebaseClient(config)

        Return Client
    End Function

    Private Function AppDomain_AssemblyResolve(ByVal sender As Object, ByVal args As ResolveEventArgs) As System.Reflection.Assembly
        Dim partialName As New System.Reflection.AssemblyName(args.Name)
        ' On macOS, any name other than MacOSX is looked up as a dll in a Frameworks folder one
        ' level above the base directory. For example, Newtonsoft.Json maps to
        ' base/../Frameworks/Newtonsoft.Json.dll.
        If partialName.Name <> "MacOSX" AndAlso (Environment.OSVersion.Platform = PlatformID.MacOSX) Then
            Dim applicationFolder As String() = {System.AppDomain.CurrentDomain.BaseDirectory, "..", "Frameworks", partialName.Name + ".dll"}
            Dim assemblyPath As String = System.IO.Path.Combine(applicationFolder)
            If System.IO.File.Exists(assemblyPath) Then
                Return System.Reflection.Assembly.LoadFrom(assemblyPath)
            End If
        End If
        ' Returning Nothing lets the normal load failure stand.
        Return Nothing
    End Function

    Public Async Function GuardarDatos(ruta As String, cadena As String) As Task(Of Boolean)


        Dim config As IFirebaseConfig = New FireSharp.Config.FirebaseConfig() With {
        .AuthSecret = authSecret,
        .BasePath = basePath
    }

        Dim Client As IFirebaseClient = New FireSharp.FirebaseClient(config)

        Dim datos As Datos = New Datos(cadena)
        ' SetAsync replaces whatever is already stored at ruta, children included.
        Dim response As SetResponse = Await Client.SetAsync(ruta, datos)

        Return True
    End Function

    Public Async Function BorrarDatos(ruta As String) As task(Of Boolean)

        Dim config As IFirebaseConfig = New FireSharp.Config.FirebaseConfig() With {
        .AuthSecret = authSecret,
        .BasePath = basePath
    }

        Dim Client As IFirebaseClient = New FireSharp.FirebaseClient(config)

        ' Removes the node at ruta together with all of its children.
        Dim response As FirebaseResponse = Await Client.DeleteAsync(ruta)

        Return True


    End Function

    Public Async Function ObtenerDatos(ruta As String) As Task(Of String)

        Dim config As IFirebaseConfig = New FireSharp.Config.FirebaseConfig() With {
        .AuthSecret = authSecret,
        .BasePath = basePath
    }

        Dim Client As IFirebaseClient = New FireSharp.FirebaseClient(config)

        Dim response As FirebaseResponse = Await Client.GetAsync(ruta)

        ' Expects a body shaped {"datos": "..."}, as written by GuardarDatos; a missing path
        ' returns a null body, so datos is Nothing and the result is empty.
        Dim datos As Datos = JsonConvert.DeserializeObject(Of Datos)(response.Body)

        If datos Is Nothing Then Return ""
        Return datos.datos

    End Function

    Function GetBase64FromImage(imageFile As String) As String
        'Turns a file into a Base64-encoded string
        Dim arr As Byte() = IO.File.ReadAllBytes(imageFile)
        ' Base64 text is about four thirds the size of the input: each 3 bytes become 4
        ' characters.
        Dim base As String = System.Convert.ToBase64String(arr)
        Return base
    End Function


    Sub GuardarImagenJson(imagen As Imagen, filePath As String)
        ' The JSON holds Nombre, Base64 and Fecha; WriteAllText overwrites an existing file at
        ' filePath.
        Dim jsonData As String = JsonConvert.SerializeObject(imagen)
        File.WriteAllText(filePath, jsonData)
    End Sub

    Public Async Function SubirArchivoJsonAsync(ruta As String, img As Datos) As Task(Of Boolean)


        Dim config As IFirebaseConfig = New FireSharp.Config.FirebaseConfig() With {
        .AuthSecret = authSecret,
        .BasePath = basePath
    }

        Dim Client As IFirebaseClient = New FireSharp.FirebaseClient(config)

        ' The Datos is stored as given, with no extra wrapping, so ObtenerDatos can read it back.
        Dim response As SetResponse = Await Client.SetAsync(ruta, img)

        Return True
    End Function


    Public Class Datos
        Public Property datos As String
        ''' <summary>
        ''' The parameter has no type, so it is Object and is converted to String when assigned.
        ''' </summary>
        Public Sub New(_datos)
            datos = _datos
        End Sub
    End Class

    ''' <summary>
    ''' Holds the image record that GuardarImagenJson writes to disk.
    ''' </summary>
    Public Class Imagen

        Public Property Nombre As String
        Public Property Base64 As String
        Public Property Fecha As DateTime

        Public Sub New(nombre As String, base64 As String, fecha As DateTime)
            Me.Nombre = nombre
            Me.Base64 = base64
            Me.Fecha = fecha
        End Sub
    End Class

End Module
