' Builds the employee schedule form and prepares its data access before any controls exist. The
' form holds two OleDb connections: the main database and a reports database found relative to the
' application folder. Either constructor fills the disk and processor strings, creates the reports
' connection, reads the database name and runs lanzarPrincipal, all before InitializeComponent.
' The shared Instance property keeps one form and reuses it on later calls.
Imports Utilidades.Funciones
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmHorarioEmpleados
    Inherits System.Windows.Forms.Form

    'Conexiones a la Base de Datos
    Dim BD_conexion As System.Data.OleDb.OleDbConnection
    Dim BD_informes As System.Data.OleDb.OleDbConnection

    'Redimensiones del formulario
    Private FormLayout As Utilidades.Redimensionar

    'Colores para el formulario
    Private ColorSettings As Utilidades.Colorear

    'Posiciones de los controles
    Private m_VariablesIniciales As New Utilidades.VariablesIniciales

    Private Disco As String
    Private Procesador As String

    Private AnchoInicial As Double
    Private AltoInicial As Double

    'Para el Informe
    Dim RutaInformes As String
    Dim Disco_Procesador As String
    Dim NombreBD As String

    'Idiomas
    Dim Idioma As Utilidades.Idiomas

    ''' <summary>
    ''' Cached form returned by Instance. It is shared by all callers, so every caller gets the same
    ''' window.
    ''' </summary>
    Private Shared m_Instance As frmHorarioEmpleados

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Eliminar As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents CodigoHorario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblEmpleado As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Each of these flags is true when its embedded integer is nonzero.
    ''' </summary>
    Private D_Seguridad_NumeroMEC As Boolean = (EmbeddedData.EmbeddedDataReader.ReadInt32(10420) <> 0)
    Private D_Seguridad_Zoom As Boolean = (EmbeddedData.EmbeddedDataReader.ReadInt32(10424) <> 0)
    Private DatabaseAccess As Utilidades.ConexionBD
    Private D_Seguridad_TeclasControles As Boolean = (EmbeddedData.EmbeddedDataReader.ReadInt32(10428) <> 0)
    Private NombreEmpleado As String = ""
    Private CodigoEmpleado As Long = EmbeddedData.EmbeddedDataReader.ReadInt32(10432)
    Private DiaSeleccionado As String = ""

    Private lista_datos As New List(Of EmployeeItem)

    Friend WithEvents objPanel_Empleado As PanelTactil.ObjetoPanel

    Private Cargando As Boolean = (EmbeddedData.EmbeddedDataReader.ReadInt32(10436) <> 0)

    Private _EnviarQRporEmail As Boolean
    Private FechaDesde As Date
    Private FechaHasta As Date

    Private _MaximoHuecos As Integer = EmbeddedData.EmbeddedDataReader.ReadInt32(10440)

    ''' <summary>
    ''' The caller supplies the main connection. Disk and processor come from
    ''' ObtenerDisco_Procesador, and lanzarPrincipal runs before the designer controls are created.
    ''' </summary>
    Public Sub New(ByVal conexion As System.Data.OleDb.OleDbConnection)
        ObtenerDisco_Procesador(Disco, Procesador)
        Disco_Procesador = Disco & Procesador
        BD_conexion = conexion
        AbroConexionInformes()
        NombreBD = obtenerNombreBD()
        lanzarPrincipal()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Uses fixed disk and processor strings and opens its own main connection through
    ''' AbroConexion. The reports connection is created first, so it exists even when the form exits
    ''' early.
    ''' </summary>
    Public Sub New()
        Disco = EmbeddedData.StringTable.GetString(21258)
        Procesador = EmbeddedData.StringTable.GetString(21277)
        Disco_Procesador = Disco & Procesador
        AbroConexionInformes()
        AbroConexion()
        ' With the dialog cancelled there is no database: the form is not built and closes as it
        ' loads.
        If BD_conexion Is Nothing Then Exit Sub
        NombreBD = obtenerNombreBD()
        lanzarPrincipal()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Only the first call builds the form with conexion. Later calls ignore the argument and just
    ''' activate the cached form.
    ''' </summary>
    Public Shared ReadOnly Property Instance(ByVal conexion As System.Data.OleDb.OleDbConnection) As frmHorarioEmpleados
        Get
            If m_Instance Is Nothing Then
                m_Instance = New frmHorarioEmpleados(conexion)
            Else
                m_Instance.Activate()
            End If
            Return m_Instance
        End Get
    End Property

    Public Sub AbroConexionInformes()
        ' The application's startup folder is placed between two stored fragments of the
        ' connection string.
        Dim cadena As String = EmbeddedData.StringTable.GetString(1050) & Application.StartupPath & EmbeddedData.StringTable.GetString(1143)
        ' The connection object is only created here, not opened.
        BD_informes = New System.Data.OleDb.OleDbConnection(cadena)
    End Sub
End Class
