' Builds a scheduling form from a caller's OleDb connection, a client id and a list of service
' ids. The constructor derives a hardware id, keeps the connection, opens a report connection,
' reads the database name and loads language settings before it stores the client and services.
' Defaults such as the title and several flags come from embedded tables, and two of them are
' replaced when the connection string matches either of two stored strings.
Imports System.ComponentModel
Imports System.Threading
Imports Utilidades.Cadenas
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmProgramarAgendaCitas
    Inherits System.Windows.Forms.Form

    Private _connection As OleDbConnection
    Private _reportConnection As OleDbConnection
    Dim _resizer As Utilidades.Redimensionar
    Private _colorer As Utilidades.Colorear

    Private _initialValues As New Utilidades.VariablesIniciales

    'variables
    Private _diskSerial As String
    Private _processorId As String
    Private _formWidth As Double
    Private _formHeight As Double
    Private _languageCode As String
    Private _hardwareId As String
    Private _databaseName As String

    Private _languageSettings As Utilidades.Idiomas

    Private _clientId As Long
    Private _serviceIds As List(Of Long)
    Private _formTitle As String = EmbeddedData.StringTable.GetString(4357)
    ''' <summary>
    ''' An Integer read from embedded data converts to Boolean, so any nonzero value gives True; the
    ''' same holds for the other flags set this way.
    ''' </summary>
    Private _featureEnabled As Boolean = EmbeddedData.EmbeddedDataReader.ReadInt32(16444)
    ''' <summary>
    ''' Shared, so one value is held for every instance of the form.
    ''' </summary>
    Private Shared _activeInstance As frmProgramarAgendaCitas

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Private _database As Utilidades.ConexionBD
    Private _isLocal As Boolean = EmbeddedData.EmbeddedDataReader.ReadInt32(16448)
    Private _localKey As String = ""
    Private _maxRows As Long = EmbeddedData.EmbeddedDataReader.ReadInt32(16452)
    Private _lastSearch As String = ""
    Private _selectedIndex As Integer
    Private _checkboxEnabled As Boolean = EmbeddedData.EmbeddedDataReader.ReadInt32(16456)
    Private _appointmentText As String = ""
    Private _copies As Integer = EmbeddedData.EmbeddedDataReader.ReadInt32(16460)
    Private _exportPath As String = ""
    Private _doctorName As String = ""
    Private _employees As New List(Of Empleado)
    Friend WithEvents objPanel_Empleado As PanelTactil.ObjetoPanel
    Private _isSynchronized As Boolean = EmbeddedData.EmbeddedDataReader.ReadInt32(16464)
    Private _lastRefresh As DateTime = Nothing
    Private _selectedClientCode As Long = EmbeddedData.EmbeddedDataReader.ReadInt32(16468)

    Public Sub New(ByVal conexion As OleDbConnection, ByVal pcliente As Long, ByVal pservicio As List(Of Long))
        ObtenerDisco_Procesador(_diskSerial, _processorId)
        ' Disk serial comes first, then processor id, so serial "A1" and id "B2" give "A1B2".
        _hardwareId = String.Concat(_diskSerial, _processorId)
        _connection = conexion

        AbroConexionInformes()
        _databaseName = obtenerNombreBD()

        lanzarPrincipal()

        LoadLanguage()
        _clientId = pcliente
        _serviceIds = pservicio


        ' The connection string is lowercased before matching, and Or evaluates both checks. A hit
        ' on either replaces the title and flag set by the field initializers.
        If LCase(_connection.ConnectionString).Contains(EmbeddedData.StringTable.GetString(1425)) Or LCase(_connection.ConnectionString).Contains(EmbeddedData.StringTable.GetString(1434)) Then
            _featureEnabled = EmbeddedData.EmbeddedDataReader.ReadInt32(16472)
            _formTitle = EmbeddedData.StringTable.GetString(4378)
        End If


    End Sub
End Class
