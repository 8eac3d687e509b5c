' Builds the appointment-scheduling form. The constructor reads two hardware identifiers from a
' local Presupuestos.accdb, asks the user to pick an Access database, and then sets up the report
' connection, the database name, the controls, the colors, the size and the translation. Hardware
' values must be read before lanzarPrincipal, which passes them to the resize and color helpers.
' Every step after the file choice reads _connection, so SelectDatabaseFile has to run first.
' Instance keeps a single shared form and reuses it while it exists.
Imports ThoughtWorks
Imports ThoughtWorks.QRCode
Imports ThoughtWorks.QRCode.Codec
Imports ThoughtWorks.QRCode.Codec.Data
Imports ThoughtWorks.QRCode.Codec.Util
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports System.Text.Encoding
Imports System.Data.OleDb
Imports Utilidades
Imports System.IO
Imports Listados_Estadisticas_Stock_Agenda_Bonos
Imports EmbeddedData

Partial Public Class frmProgramarAgendaCitas
    Inherits System.Windows.Forms.Form

    Public Sub New()
        ' Both values are filled by reference and stay empty strings when no PANTALLA row matches.
        ObtenerDisco_Procesador(_diskSerial, _processorId)
        ' If the dialog is cancelled or the file does not open, _connection stays Nothing: the
        ' steps below, which read it, are skipped and the form closes as it loads.
        SelectDatabaseFile()
        If _connection Is Nothing Then Exit Sub
        ' Plain concatenation of the two strings, so it is empty when neither value was found.
        _hardwareId = _diskSerial & _processorId
        ' Only the connection object is created here; nothing opens it in this file.
        AbroConexionInformes()
        _databaseName = obtenerNombreBD()
        lanzarPrincipal()
        LoadLanguage()
        ' This parameterless constructor takes the client id and a one-element service list from
        ' embedded data.
        _clientId = EmbeddedDataReader.ReadInt32(16504)
        _serviceIds = New List(Of Long)
        _serviceIds.Add(EmbeddedDataReader.ReadInt32(16508))
        ' The feature flag and title are overridden only when the connection string, lowercased,
        ' contains either of the two table strings; otherwise they are left unchanged.
        If LCase(_connection.ConnectionString).Contains(StringTable.GetString(1425)) Or LCase(_connection.ConnectionString).Contains(StringTable.GetString(1434)) Then
            _featureEnabled = EmbeddedDataReader.ReadInt32(16512) <> 0
            _formTitle = StringTable.GetString(4378)
        End If
    End Sub

    ''' <summary>
    ''' Only the first call uses its arguments to build the form; later calls discard theirs and
    ''' just bring the existing form to the front.
    ''' </summary>
    Public Shared ReadOnly Property Instance(ByVal conexion As OleDbConnection, ByVal pcliente As Long, ByVal pservicio As List(Of Long)) As frmProgramarAgendaCitas
        Get
            If _activeInstance Is Nothing Then
                _activeInstance = New frmProgramarAgendaCitas(conexion, pcliente, pservicio)
            Else
                _activeInstance.Activate()
            End If
            Return _activeInstance
        End Get
    End Property
    Public Sub AbroConexionInformes()
        Dim CadenaConexion As String
        ' Points at the same file that ObtenerDisco_Procesador reads, next to the executable.
        CadenaConexion = StringTable.GetString(1050) & Application.StartupPath & "\Presupuestos.accdb"
        _reportConnection = New OleDb.OleDbConnection(CadenaConexion)

    End Sub
    Private Sub SelectDatabaseFile()
        Dim ServidorOpenFileDialog1 As New OpenFileDialog()
        ServidorOpenFileDialog1.Title = "Añadir BBDD"
        ServidorOpenFileDialog1.InitialDirectory = "C:\Users\usuario\Documents\Stock\Stock"
        ServidorOpenFileDialog1.Filter = "Archivos de Base de Datos(*.mdb)|*.accdb"
        ServidorOpenFileDialog1.FilterIndex = 2
        ServidorOpenFileDialog1.RestoreDirectory = True
        If ServidorOpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                Dim nombreArchivo As String = ServidorOpenFileDialog1.FileName
                If nombreArchivo.Length > 0 Then
                    'Carga la base de datos en la variable conexión
                    Dim CadenaConexion As String
                    CadenaConexion = StringTable.GetString(1050) & nombreArchivo
                    ' Kept only once open: a file that fails to open shows the error below.
                    Dim conexionElegida As New OleDb.OleDbConnection(CadenaConexion)
                    conexionElegida.Open()
                    _connection = conexionElegida

                End If
            Catch Ex As Exception
                ' On failure _connection keeps its previous value, which is Nothing during
                ' construction.
                Dim resp As DialogResult = MessageBox.Show("Error procesando la BBDD. " & Ex.Message)
            End Try

        Else
            'usuario cancela el OpenDialog
        End If
    End Sub

    Public Sub lanzarPrincipal()
        ' The flag is set on both sides of InitializeComponent, so code run while the controls are
        ' built sees the first value and the finished form keeps the second.
        _checkboxEnabled = EmbeddedDataReader.ReadInt32(14088) <> 0
        InitializeComponent()
        _checkboxEnabled = EmbeddedDataReader.ReadInt32(14092) <> 0
        _resizer = New Redimensionar(_connection, _diskSerial, _processorId)
        _colorer = New Colorear(_connection, _diskSerial, _processorId, System.Reflection.Assembly.GetExecutingAssembly().GetName().Name & "." & Me.GetType().ToString)
        _colorer.ColorearFormulario(Me)
        _resizer.ObtenerDimensiones(_formWidth, _formHeight)
        _resizer.CambiarTamaño(Me, Me.Width, Me.Height, _formWidth, _formHeight, EmbeddedDataReader.ReadInt32(14096) <> 0)
        ' The stored size is replaced by the form's actual size after resizing, so later size
        ' logic starts from the current dimensions.
        _formWidth = Me.Width
        _formHeight = Me.Height

    End Sub

    Public Function obtenerNombreBD() As String
        Dim nombreBD As String = ""

        'consultar el nombre de la base de datos elegida
        nombreBD = Split(System.IO.Path.GetFileName(_connection.DataSource), ".", EmbeddedDataReader.ReadInt32(14100), CType(EmbeddedDataReader.ReadInt32(14104), CompareMethod))(EmbeddedDataReader.ReadInt32(14108))

        ' The name comes from the data source's file name split on "."; for example "Stock.accdb"
        ' gives "Stock" and "accdb", and an embedded index picks the part. Connections matching
        ' either table string use the Database property instead.
        If LCase(_connection.ConnectionString).Contains(StringTable.GetString(1425)) Or LCase(_connection.ConnectionString).Contains(StringTable.GetString(1434)) Then
            nombreBD = _connection.Database
        End If
        ' Upper-cased, so "Stock" is returned as "STOCK".
        Return UCase(nombreBD)
    End Function
    Public Sub ObtenerDisco_Procesador(ByRef disco As String, ByRef procesador As String)
        disco = ""
        procesador = ""
        Dim CadenaConexion As String
        CadenaConexion = StringTable.GetString(1050) & Application.StartupPath & "\Presupuestos.accdb"
        ' Uses its own connection, which Using closes even if the query throws.
        Using conP As New OleDb.OleDbConnection(CadenaConexion)
            conP.Open()
            Dim Acceso As New ConexionBD(conP)
            Dim dr As System.Data.DataTableReader
            dr = Acceso.ConsultaBD_DataTableReader("SELECT * FROM PANTALLA WHERE PAN_PREFIJO like 'C4357'")
            ' Only the first matching row is used.
            If dr.Read Then
                disco = dr.Item("PAN_DISCO")
                procesador = dr.Item("PAN_PLACABASE")
            End If
            dr.Close()
        End Using


    End Sub
    Private Sub LoadLanguage()

        Dim bd As New ConexionBD(_connection)

        _languageCode = StringTable.GetString(418)

        Dim dr3 As System.Data.DataTableReader
        dr3 = bd.ConsultaBD_DataTableReader("SELECT * FROM PARAMETROS")

        If dr3.Read = True Then

            ' Reads only the first PARAMETROS row; a null column falls back to the default code.
            _languageCode = IIf(IsDBNull(dr3.Item("PRM_LANGUAGE")) = True, StringTable.GetString(418), dr3.Item("PRM_LANGUAGE"))

        End If
        dr3.Close()

        ' Translation runs only for a non-default language, so the default keeps the designer's
        ' text.
        If _languageCode <> StringTable.GetString(418) Then

            _languageSettings = New Idiomas
            _languageSettings.TraducirFormulario(_connection, Me)


        End If

    End Sub

End Class
