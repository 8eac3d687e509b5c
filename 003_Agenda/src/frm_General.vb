' Declares only the fields of the frm_General form, with no methods here, covering OleDb
' connections, layout and color helpers, text and flag values, and a FireSharp client with an
' event stream; being Partial, these join frm_General's other declarations into one type.
Imports System.Data.OleDb
Imports FireSharp.Response
Imports FireSharp.Interfaces
Imports Utilidades

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_General
    Inherits System.Windows.Forms.Form

    Private _connection As OleDbConnection
    Private _secondaryConnection As OleDbConnection
    Private _resizer As Redimensionar
    Private _colorHelper As Colorear
    Private _initialValues As VariablesIniciales
    Private _diskName As String
    Private _procName As String
    Private _savedWidth As Double
    Private _savedHeight As Double
    Private _translationLanguage As String
    Private _userName As String
    Private _filterText As String
    Private _languages As Idiomas
    Private _isLoaded As Boolean
    Private _errorMessage As String
    Private _isRescheduling As Boolean
    ''' <summary>
    ''' Shared, so one reference is held for the class as a whole, not one per form instance.
    ''' </summary>
    Private Shared _instance As frm_General

    'Combo para modificar la hora de la cita

    Private _database As ConexionBD
    Private _isMigration As Boolean
    Private _migrationStore As String
    Private _notifyAppointmentKey As Long
    Private _notifyClientName As String
    Private _notifyClientCode As String
    Private _notifyEmployeeCode As String
    Private _cellImages As List(Of System.Drawing.Image)
    Private _selectedStartTime As String
    Private _selectedEndTime As String
    Private _selectedAppointmentKey As Long
    Private _slotMinutes As Integer
    ''' <summary>
    ''' WithEvents lets methods marked Handles objPanel_Empleado receive its events, and assigning a
    ''' new object moves those handlers to it.
    ''' </summary>
    Friend WithEvents objPanel_Empleado As PanelTactil.ObjetoPanel
    Private _isDayOff As Boolean
    Private _currentDate As DateTime
    Private _selectedDateText As String
    Private _columnValue1 As String
    ''' <summary>
    ''' Public fields, unlike the rest, so code outside the class can read and set these names
    ''' directly.
    ''' </summary>
    Public nomContacto As String
    Public nomProveedor As String
    Private _columnValue2 As String
    Private _columnValue3 As String
    Private _columnValue4 As String
    Private _columnValue5 As String
    Private _columnValue6 As String
    Private _columnValue7 As String
    Private _messageSubject As String
    Private _messageBody As String
    Private _templateHeader As String
    Private _templateFooter As String
    Private _isExporting As Boolean
    Private _exportPath As String
    Private _exportFileName As String
    Private _isValidationEnabled As Boolean
    ''' <summary>
    ''' Typed by the FireSharp interface, so any IFirebaseClient implementation can be stored here.
    ''' </summary>
    Private _firebaseClient As IFirebaseClient
    Private _eventStream As EventStreamResponse
    Private _exportContent As String
End Class
