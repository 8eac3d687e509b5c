' Partial form class that sets up the appointments window: it obtains a main OleDb connection
' (passed in, or picked by the user in a file dialog), opens a Jet connection to a reports
' database next to the executable, then builds the form and applies stored colours and size. Setup
' order matters: the main connection must exist before lanzarPrincipal and obtenerNombreBD read
' it, and translation runs only after InitializeComponent has created the controls. The Instance
' property keeps one shared form and reuses it on later calls.
Imports System.Data.OleDb
Imports Utilidades.Funciones
Imports Utilidades.TextBoxs
Imports Utilidades
Imports Utilidades.Contraseña
Imports System.Drawing.Text
Imports Ayuda
Imports Tactil
Imports FireSharp.Config
Imports FireSharp.Response
Imports FireSharp.Interfaces


Partial Public Class frm_Citas
    Inherits System.Windows.Forms.Form

    'COLOREAR
    'FIN COLOREAR
    Dim InitialValues As New Utilidades.VariablesIniciales

    ' PARA REDIMENSIONAR

    ' PARA TRADUCIRLO
    Dim _dateFormat As String = ""
    ''' <summary>
    ''' Set to True, together with _dateFormat = "y", only when the main connection string contains
    ''' either of the two marker substrings checked in both constructors.
    ''' </summary>
    Dim IsLoading As Boolean = False
    'Instancia unica
    Private Shared _instance As frm_Citas
    Dim IsMigration As Boolean = False
    Dim MigrationType As String = ""
    Dim UserIdentifier As Long = 0
    Dim ImagePath As String = ""
    Dim LanguageName As String = ""
    Dim LanguageNameEnglish As String = ""
    Dim LoadedImages As New List(Of Image)
    Dim IsNotToday As Boolean = False
    Dim SearchText As String = ""
    Dim ContactEmail As String = ""
    Public nomContacto As String = ""
    Public nomProveedor As String = ""
    Dim ClientName2 As String = ""
    Dim ContactEmail2 As String = ""
    Dim ClientLastName As String = ""
    Dim ClientCity As String = ""
    Dim ClientCode As String = ""
    Dim ClientStreet As String = ""
    Dim AppointmentStatus As String = ""
    Dim MotiveText As String = ""
    Dim TemplateHeader As String = ""
    Dim TemplateFooter As String = ""
    Dim FirebaseBasePath As String = ""
    Dim ExportContent As String = ""

    ''' <summary>
    ''' Uses an existing connection and resizer supplied by the caller instead of asking the user
    ''' for a database file.
    ''' </summary>
    Public Sub New(conexion As OleDb.OleDbConnection, disco As String, proc As String, tamaño As Utilidades.Redimensionar, idiomaTrad As String)

        Me._mainConnection = conexion
        _userName = disco
        _userPassword = proc
        _resizer = tamaño

        'Idioma para traducirlo
        TranslationLanguage = idiomaTrad
        ' The key is the plain concatenation of the two identifier strings, with no separator.
        UserKey = _userName + _userPassword

        AbroConexionInformes()
        ClientCode2 = obtenerNombreBD()

        ' The comparison is made on the lower-cased connection string, so the markers match in any
        ' letter case.
        If LCase(Me._mainConnection.ConnectionString).Contains("selsario") Or LCase(Me._mainConnection.ConnectionString).Contains("ralvoro") Then
            IsLoading = True
            _dateFormat = "y"
        End If

        lanzarPrincipal()

        ' Translation must follow lanzarPrincipal, because TraducirFormulario works on controls
        ' that only exist after InitializeComponent.
        If TranslationLanguage <> "" Then
            LanguageHelper = New Utilidades.Idiomas
            LanguageHelper.TraducirFormulario(_mainConnection, Me)
        End If
    End Sub

    Public Sub New()

        ' The parameterless form fills the two identifiers itself, then asks the user for the
        ' database before anything reads _mainConnection.
        ObtenerDisco_Procesador(_userName, _userPassword)
        UserKey = _userName + _userPassword

        AbroConexionInformes()
        ChooseDatabaseFile()
        ClientCode2 = obtenerNombreBD()

        lanzarPrincipal()
        LoadLanguage()

        If LCase(Me._mainConnection.ConnectionString).Contains("selsario") Or LCase(Me._mainConnection.ConnectionString).Contains("ralvoro") Then
            IsLoading = True
            _dateFormat = "y"
        End If
    End Sub

    ''' <summary>
    ''' Only the first call creates the form with its arguments; every later call ignores them and
    ''' brings the existing form to the front.
    ''' </summary>
    Public Shared ReadOnly Property Instance(conexion As OleDb.OleDbConnection, disco As String, proc As String, tamaño As Utilidades.Redimensionar, idiomaTrad As String) As frm_Citas
        Get
            If _instance Is Nothing Then
                _instance = New frm_Citas(conexion, disco, proc, tamaño, idiomaTrad)
            Else
                _instance.Activate()
            End If

            Return _instance
        End Get

    End Property

    Public Sub AbroConexionInformes()
        Dim FicheroInformes As String
        ' The reports file must sit in the executable's folder; the connection is only built here,
        ' not opened.
        FicheroInformes = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Application.StartupPath + "\InformesLndrv.mdb"
        _reportConnection = New OleDbConnection(FicheroInformes)

    End Sub

    Private Sub ChooseDatabaseFile()
        Dim FicheroConAbrir As String
        'PREGUNTO POR EL FICHERO q QUIERO ABRIR
        Dim openFileDialog1 As New OpenFileDialog

        ' Mostramos el dialog 
        openFileDialog1.Title = "Selecciona la base de datos primaria a la que quieras conectar"
        openFileDialog1.InitialDirectory = Application.StartupPath
        openFileDialog1.Filter = "All files (*.*)|*.*|mdb files (*.mdb)|*.mdb"
        ' FilterIndex is 1-based, so 2 preselects the mdb filter.
        openFileDialog1.FilterIndex = 2
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                ' Obtenemos el fichero seleccionado 
                Dim path As String = openFileDialog1.FileName
                ' Paths of three characters or fewer are skipped, leaving _mainConnection as it
                ' was.
                If path.Length > 3 Then

                    FicheroConAbrir = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & path

                    _mainConnection = New OleDbConnection(FicheroConAbrir)

                    ' An exception from Open is caught and ignored, so the form continues with a
                    ' closed connection and no message.
                    Try
                        'ABRO CONEXION 
                        _mainConnection.Open()
                    Catch ex As Exception
                    End Try

                End If

            Catch Ex As Exception
                ' Si hay error, mostramos el texto 
                MessageBox.Show("No se pudo abrir la ruta del archivo de base datos. Error. " & Ex.Message)
            End Try
        End If

    End Sub

    Public Sub lanzarPrincipal()

        InitializeComponent()

        'COLOREAR
        _resizer = New Utilidades.Redimensionar(_mainConnection, _userName, _userPassword)

        _colorizer = New Utilidades.Colorear(_mainConnection, Me._userName, Me._userPassword, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & "." & Me.GetType.ToString)


        _colorizer.ColorearFormulario(Me)

        ' Reads the saved width and height, resizes the form from its designer size to them, then
        ' stores the size actually reached.
        _resizer.ObtenerDimensiones(SavedWidth, SavedHeight)

        _resizer.CambiarTamaño(Me, Me.Width, Me.Height, SavedWidth, SavedHeight, False)
        SavedWidth = Me.Width
        SavedHeight = Me.Height

    End Sub

    Public Function obtenerNombreBD() As String
        Dim nomBD As String = ""

        ' Keeps the file name up to its first dot: a data source of C:\datos\agenda.v2.mdb gives
        ' "agenda", returned as "AGENDA".
        nomBD = Split(System.IO.Path.GetFileName(_mainConnection.DataSource), ".")(0)

        ' For connection strings with either marker, the Database property is used instead of the
        ' file name.
        If LCase(Me._mainConnection.ConnectionString).Contains("selsario") Or LCase(Me._mainConnection.ConnectionString).Contains("ralvoro") Then
            nomBD = _mainConnection.Database
        End If


        Return UCase(nomBD)
    End Function

End Class
