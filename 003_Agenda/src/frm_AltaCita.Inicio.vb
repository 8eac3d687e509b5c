' Creation and editing form for one agenda appointment. Each constructor follows the same path: it
' builds a user key from the disk and processor names, stores the agenda connection, prepares an
' auxiliary connection under the startup folder, and derives the database name. It then builds and
' styles the controls and loads the language before filling in the date. The shared Instance
' properties keep a single open form. A separate routine can swap the agenda connection for a
' database file the user picks.
Imports Utilidades
Imports System.IO
Imports System.Data.OleDb
Imports EmbeddedData

Partial Public Class frm_AltaCita
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------
    'UTILIDADES
    '----------------------------------------------------
    Private InitialValues As New VariablesIniciales
    '----------------------------------------------------
    'VARIABLES
    '----------------------------------------------------
    Private IsLoading As Boolean = EmbeddedDataReader.ReadInt32(18372) <> 0
    Private SelectedAppointmentId As Long = EmbeddedDataReader.ReadInt32(18376)
    Private IsMigration As Boolean = EmbeddedDataReader.ReadInt32(18380) <> 0
    Private MigrationType As String = ""
    Private ContactNumber As String = ""
    Private AppointmentSummary As String = ""
    Private SelectedService As String = ""
    Private SelectedEmployeeId As Integer = EmbeddedDataReader.ReadInt32(18384)
    Private SendConfirmation As Boolean = EmbeddedDataReader.ReadInt32(18388) <> 0
    Private CustomerName As String = ""
    Private EmployeeName As String = ""
    ''' <summary>
    ''' These two are public, so code outside the class can read or set them directly.
    ''' </summary>
    Public nomContacto As String = ""
    Public nomProveedor As String = ""
    Private ContactPhone As String = ""
    Private ContactEmail As String = ""
    Private ServiceCode As String = ""
    Private ServiceDescription As String = ""
    Private StartTime As String = ""
    Private EndTime As String = ""
    Private Observations As String = ""
    Private TitleText As String = ""
    Private TemplateHeader As String = ""
    Private TemplateFooter As String = ""
    Private SelectedServiceIds As New List(Of Long)

    Friend WithEvents dtpFechaCita As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblNomEmpleado As System.Windows.Forms.Label

    ''' <summary>
    ''' Order matters. The disk and processor names must be filled before lanzarPrincipal and
    ''' LoadLanguageFromDatabase, and AgendaConnection must be set before obtenerNombreBD and
    ''' lanzarPrincipal use it.
    ''' </summary>
    Public Sub New(conexion As OleDbConnection, fecha As Date, hora As Date, empleado As Long, nomEmpleado As String)
        ObtenerDisco_Procesador(DiskName, ProcName)
        ' The key is the two names joined with no separator, so disk "D1" and processor "P7" give
        ' "D1P7".
        UserKey = DiskName & ProcName
        AgendaConnection = conexion
        AbroConexionInformes()
        DatabaseName = obtenerNombreBD()
        lanzarPrincipal()
        LoadLanguageFromDatabase()
        ' The controls exist only after lanzarPrincipal has run InitializeComponent, so these
        ' assignments must come after it. CStr of a Date whose date part is the default shows only
        ' the time.
        dtpFechaCita.Value = fecha
        cbHoraCita.Text = CStr(hora)
        lblNomEmpleado.Text = nomEmpleado
        ' The label's text carries the employee name and its Tag carries the employee number.
        lblNomEmpleado.Tag = empleado
    End Sub

    Public Sub New(conexion As OleDbConnection, fecha As Date, num_cita As Long)
        ObtenerDisco_Procesador(DiskName, ProcName)
        UserKey = DiskName & ProcName
        AgendaConnection = conexion
        AbroConexionInformes()
        DatabaseName = obtenerNombreBD()
        lanzarPrincipal()
        LoadLanguageFromDatabase()
        dtpFechaCita.Value = fecha
        ' Unlike the other constructor, this one sets no hour or employee. It overrides the
        ' IsLoading flag and keeps the appointment number to be edited.
        IsLoading = EmbeddedDataReader.ReadInt32(18412) <> 0
        SelectedAppointmentId = num_cita
    End Sub

    Public Shared ReadOnly Property Instance(conexion As OleDbConnection, fecha As Date, hora As Date, empleado As Long, nomEmpleado As String) As frm_AltaCita
        Get
            ' The arguments are used only when no form exists yet. Otherwise they are ignored and
            ' the existing form is brought to the front.
            If DefaultInstance Is Nothing Then
                DefaultInstance = New frm_AltaCita(conexion, fecha, hora, empleado, nomEmpleado)
            Else
                DefaultInstance.Activate()
            End If
            Return DefaultInstance
        End Get
    End Property

    Public Shared ReadOnly Property Instance(conexion As OleDbConnection, fecha As Date, num_cita As Long) As frm_AltaCita
        Get
            If DefaultInstance Is Nothing Then
                DefaultInstance = New frm_AltaCita(conexion, fecha, num_cita)
            Else
                DefaultInstance.Activate()
            End If
            Return DefaultInstance
        End Get
    End Property

    Public Sub AbroConexionInformes()
        ' The connection string is a prefix, the startup folder and a suffix. The connection is
        ' created here but not opened.
        Dim Conexion As String = StringTable.GetString(1050) & Application.StartupPath & StringTable.GetString(1143)
        AuxConnection = New OleDbConnection(Conexion)
    End Sub

    Private Sub ChooseDatabaseFile()
        Dim dialogo As New OpenFileDialog()
        dialogo.Title = StringTable.GetString(1174)
        dialogo.InitialDirectory = Application.StartupPath
        dialogo.Filter = StringTable.GetString(1251)
        dialogo.FilterIndex = EmbeddedDataReader.ReadInt32(16516)
        dialogo.RestoreDirectory = EmbeddedDataReader.ReadInt32(16520) <> 0
        If dialogo.ShowDialog() = EmbeddedDataReader.ReadInt32(16524) Then
            Try
                Dim ruta As String = dialogo.FileName
                ' Paths not longer than this limit are ignored, and AgendaConnection is left
                ' unchanged. So is it when the file does not open: the error is shown below.
                If ruta.Length > EmbeddedDataReader.ReadInt32(16528) Then
                    ' AgendaConnection is replaced only after Open succeeds, so a failure leaves
                    ' the previous connection in place.
                    Dim cadena As String = StringTable.GetString(1050) & ruta
                    Dim conexionElegida As New OleDbConnection(cadena)
                    conexionElegida.Open()
                    AgendaConnection = conexionElegida
                End If
            Catch ex As Exception
                MessageBox.Show(StringTable.GetString(1312) & ex.Message)
            End Try
        End If
    End Sub

    Public Sub lanzarPrincipal()
        InitializeComponent()
        ' Both helpers receive AgendaConnection and the disk and processor names, which is why
        ' these must be set before this call.
        Resizer = New Redimensionar(AgendaConnection, DiskName, ProcName)
        _colorizer = New Colorear(AgendaConnection, DiskName, ProcName, System.Reflection.Assembly.GetExecutingAssembly().GetName().Name & StringTable.GetString(1419) & Me.GetType().ToString())
        _colorizer.ColorearFormulario(Me)
        ' ObtenerDimensiones fills the two fields with stored dimensions, and CambiarTamaño then
        ' scales the form from its current size toward them.
        Resizer.ObtenerDimensiones(SavedWidth, SavedHeight)
        Resizer.CambiarTamaño(Me, Me.Width, Me.Height, SavedWidth, SavedHeight, EmbeddedDataReader.ReadInt32(16532) <> 0)
        ' From here on, the two fields hold the resized width and height in pixels.
        SavedWidth = Me.Width
        SavedHeight = Me.Height
    End Sub

    Public Function obtenerNombreBD() As String
        Dim nombre As String = ""
        ' Takes one piece of the DataSource file name after splitting it on a string-table
        ' separator. The split limit, comparison mode and piece index all come from embedded data.
        nombre = Split(Path.GetFileName(AgendaConnection.DataSource), StringTable.GetString(1422), EmbeddedDataReader.ReadInt32(16536), EmbeddedDataReader.ReadInt32(16540))(EmbeddedDataReader.ReadInt32(16544))
        ' When the connection string, lowercased, contains either marker, the connection's
        ' Database property is used instead of the file name. Or evaluates both tests.
        If LCase(AgendaConnection.ConnectionString).Contains(StringTable.GetString(1425)) Or LCase(AgendaConnection.ConnectionString).Contains(StringTable.GetString(1434)) Then nombre = AgendaConnection.Database
        ' The name is always returned in upper case, so "agenda" becomes "AGENDA".
        Return UCase(nombre)
    End Function
End Class
