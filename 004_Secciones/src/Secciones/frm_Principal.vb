Option Strict Off
Imports System.Data.OleDb

Namespace Secciones
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Principal

    Inherits System.Windows.Forms.Form

    'PARA ERRORES DE RUNTIME
    Private LicenseManager As Utilidades.Utilidades1

    'DECLARAMOS LAS VARIABLES DE LOS PERMISOS
    Private _settingFlagOne As Boolean = CType(EmbeddedResources.EmbeddedDataReader.ReadInt32(1148), Boolean)
    ''' <summary>
    ''' Under Option Strict Off, CType gives True for any nonzero stored value and False only for
    ''' zero. Field initializers run before the constructor body, so these flags are already set
    ''' when lanzarPrincipal runs.
    ''' </summary>
    Private _allowEditFlag As Boolean = CType(EmbeddedResources.EmbeddedDataReader.ReadInt32(1152), Boolean)
    Private _adminFlag As Boolean = CType(EmbeddedResources.EmbeddedDataReader.ReadInt32(1156), Boolean)
    'permiso nivel
    Private _isLegacyRecord As Boolean
    Private _legacyNote As String
    Private _itemLimit As Integer = CType(EmbeddedResources.EmbeddedDataReader.ReadInt32(1160), Integer)

    'DECLARACION DE VARIABLES DE CONFIGURACION REGIONAL
    Private _dbConnection As Utilidades.ConexionBD

    'DECLARACIONES DE VARIABLES "NORMALES"
    'Dataset para obtener los textos de windows (la traduccion)
    Private SectionDataSet As New DataSet
    Private _migrationPending As Boolean = CType(EmbeddedResources.EmbeddedDataReader.ReadInt32(1164), Boolean)
    Private _migrationStore As String = ""
    ''' <summary>
    ''' The Int32 read is widened to Long, so the conversion cannot overflow.
    ''' </summary>
    Private _authorEmployeeCode As Long = CType(EmbeddedResources.EmbeddedDataReader.ReadInt32(1168), Long)
    Private _selectedCode As String = ""

    'PARA EL WORK FLOW
    Private RestrictModify As Boolean = CType(EmbeddedResources.EmbeddedDataReader.ReadInt32(1172), Boolean)

    'PARA EL BUSCAR
    Dim TrackChanges As Boolean = CType(EmbeddedResources.EmbeddedDataReader.ReadInt32(1176), Boolean)

    'LOS MANTENIMIENTOS VAN EN ESTA LINEA
    Private _currentSectionId As Long
    Private _editMode As String
    Private _currentDescription As String = ""
    ''' <summary>
    ''' CType turns the stored integer into its decimal text, so a stored 42 becomes "42" here. This
    ''' holds digits, not a disk name, until something reassigns it.
    ''' </summary>
    Private _lastDiskName As String = CType(EmbeddedResources.EmbeddedDataReader.ReadInt32(1180), String)
    ''' <summary>
    ''' The stored Int32 is widened to Long. Every Int32 fits, so this conversion never fails.
    ''' </summary>
    Private _currentIndex As Long = CType(EmbeddedResources.EmbeddedDataReader.ReadInt32(1184), Long)

    'PARA LA PRIMARY KEY
    Private ButtonBorderColor As Color
    ''' <summary>
    ''' Declared WithEvents so its events can be handled with Handles clauses. Replacing the object
    ''' moves those handlers with it.
    ''' </summary>
    Friend WithEvents objpanel_Seccion As PanelTactil.ObjetoPanel

    'Variables para el buscar por localizacion.
    Private _bindingSource As New BindingSource

    'Declaracion del objeto para la configuracion inicial
    Private _initialValues As New Utilidades.VariablesIniciales

    'Conexión objeto
    Private MainConnection As OleDbConnection

    'Conexion para la BD de copia para informes
    Private ReportsConnection As OleDbConnection

    'Objeto de redimensionado
    Private FormResizer As Utilidades.Redimensionar

    'Objeto de colores
    Private FormColorizer As Utilidades.Colorear

    'Declaracion de los objetos de la clase Funciones propias
    Private DiskName As String
    Private ProcName As String
    'Opción de navegación para los botones de Zoom
    Private SavedWidth As Double
    Private SavedHeight As Double

    'Variable idioma por defecto traducciones
    Private TranslationLanguage As String

    'Variables para la ConfiguracionInicial.vb
    Private _connectionKey As String

    'Variable para el nombre de la BBDD
    Private _databaseName As String
    'Objeto idiomas
    Private _languages As Utilidades.Idiomas

    'Puntero a IHM_Principal
    Private Shared SharedInstance As frm_Principal

#Region " Código generado por el Diseñador de Windows Forms "

    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls. Assigning a new control to one of
    ''' these fields moves its handlers to the new instance.
    ''' </summary>
    Friend WithEvents tmrIdiomas As System.Windows.Forms.Timer
    Friend WithEvents LblInfo_Zoom3 As System.Windows.Forms.Label
    Friend WithEvents LblInfo_Zoom4 As System.Windows.Forms.Label
    Friend WithEvents LblInfo_Zoom1 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_bandera As System.Windows.Forms.Label
    Friend WithEvents LblInfo_Zoom2 As System.Windows.Forms.Label
    Friend WithEvents frHijo As System.Windows.Forms.Panel
    Friend WithEvents txtnombre As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtcodigo As System.Windows.Forms.TextBox
    Friend WithEvents fr_SeparacionH1 As System.Windows.Forms.Panel
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents Bandera As System.Windows.Forms.PictureBox
    Friend WithEvents fr_botones As System.Windows.Forms.Panel
    Friend WithEvents fm_boton As System.Windows.Forms.Panel
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents lblMensajeEliminar As System.Windows.Forms.Label
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdRecuperar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmd_Ayuda As System.Windows.Forms.Button
    Friend WithEvents cmd_Salir As System.Windows.Forms.Button
    Friend WithEvents ImagenTitulo As System.Windows.Forms.Button
    Friend WithEvents Frame4 As System.Windows.Forms.Panel
    Friend WithEvents lbIdiomas As System.Windows.Forms.ListBox
    'BotonAyuda Objeto

#End Region

    ''' <summary>
    ''' Constructor con una conexion ya hecha
    ''' </summary>
    ''' <param name="conexion"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar, ByVal idiomaTrad As String)

        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Guardamos la conexion
        MainConnection = conexion
        ' The connection key below joins these two values, so they must be assigned before it is
        ' built.
        DiskName = disco
        ProcName = proc
        ' The resizer comes from the caller here and is not created from MainConnection.
        FormResizer = tamaño
        'Variable idioma por defecto traducciones
        TranslationLanguage = idiomaTrad

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        'Variables obtenidas para la ConfiguracionInicial.vb
        _connectionKey = DiskName & ProcName

        AbroConexionInformes()

        'Variable global para el nombre de la BBDD
        _databaseName = obtenerNombreBD()

        ' Runs only after the connection, resizer, language and database name are assigned, since
        ' all of those are set before it.
        Me.lanzarPrincipal()

        ' Translation comes last so it acts on the form after lanzarPrincipal has set it up.
        TranslateFormIfLanguageChanged()

    End Sub

    'Creamos un constructor por defecto para poder usar el metodo consederala clausula predeterminada en el Formulario llamante.
    Public Sub New()

        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        ' DiskName and ProcName are read into _connectionKey right after this call, so the call
        ' must stay first.
        ObtenerDisco_Procesador(DiskName, ProcName)

        'Variables obtenidas para la ConfiguracionInicial.vb
        _connectionKey = DiskName & ProcName

        'Llamamos a una conexion a la BB.DD.
        AbroConexionInformes()

        ' Opened before the resizer is built below, because that object is given MainConnection.
        OpenMainConnection()

        'Variable global para el nombre de la BBDD
        _databaseName = obtenerNombreBD()

        ' This constructor builds its own resizer from MainConnection, so it must come after
        ' OpenMainConnection. The other constructor takes the resizer from its caller instead.
        FormResizer = New Utilidades.Redimensionar(MainConnection, DiskName, ProcName)

        ' Runs after the main connection, database name and resizer are in place.
        Me.lanzarPrincipal()

        ' Kept after lanzarPrincipal, in the same order as the other constructor.
        TranslateFormIfLanguageChanged()

    End Sub

End Class
End Namespace
