' Declares the state of a Windows Forms form as a partial class: two OleDb connections, helper
' objects from the Utilidades library, fields for language handling, a shared instance slot, the
' form's controls and three touch-panel objects. Almost every control and all three ObjetoPanel
' fields are declared WithEvents, so event handlers in the class can attach to them with Handles
' clauses. Three button fields use Shadows and hide Form members with the same names inside the
' class.
Imports System.Data.OleDb
Imports Utilidades
Imports PanelTactil

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_AltaCita
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"
    ''' <summary>
    ''' These are two separate connection fields, so each can be opened, used and closed on its own
    ''' without affecting the other.
    ''' </summary>
    Private AgendaConnection As OleDbConnection
    Private AuxConnection As OleDbConnection
    Private Resizer As Redimensionar
    Private _colorizer As Colorear
#Region "Declaraciones Idiomas"
    'Declaraciones necesarias para los Idiomas
    Private DiskName As String
    Private ProcName As String
    Private SavedWidth As Double
    Private SavedHeight As Double
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string, until something assigns them.
    ''' </summary>
    Private TranslationLanguage As String
    Private UserKey As String
    Private DatabaseName As String
    Private Languages As Idiomas
#End Region
    ''' <summary>
    ''' Because this field is Shared, one reference is held for the whole class rather than one per
    ''' form. It keeps the form it points to reachable until it is assigned again.
    ''' </summary>
    Private Shared DefaultInstance As frm_AltaCita
    ''' <summary>
    ''' IContainer is IDisposable, so disposing this container also disposes every component added
    ''' to it.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
#End Region

#Region "Controles"
    Friend WithEvents LanguageTimer As Timer
    Friend WithEvents ZoomInfoLabel3 As Label
    Friend WithEvents ZoomInfoLabel4 As Label
    Friend WithEvents ZoomInfoLabel1 As Label
    Friend WithEvents FlagInfoLabel As Label
    Friend WithEvents ZoomInfoLabel2 As Label
    Friend WithEvents ChildPanel As Panel
    Friend WithEvents NameTextBox As TextBox
    Friend WithEvents HeaderLabel2 As Label
    Friend WithEvents SeparatorPanelH1 As Panel
    Friend WithEvents TitleLabel As Label
    Friend WithEvents FlagPictureBox As PictureBox
    Friend WithEvents ButtonsPanel As Panel
    Friend WithEvents ButtonFramePanel As Panel
    ''' <summary>
    ''' Shadows hides the form's own CancelButton property inside this class, so Me.CancelButton
    ''' means this Button field. Assigning it does not set the button the form clicks on Esc; that
    ''' is reached only through MyBase.CancelButton.
    ''' </summary>
    Friend Shadows WithEvents CancelButton As Button
    ''' <summary>
    ''' Inside this class this field hides Form.AcceptButton, so the form's Enter-key button has to
    ''' be set through MyBase.AcceptButton.
    ''' </summary>
    Friend Shadows WithEvents AcceptButton As Button
    Friend WithEvents DeleteButton As Button
    ''' <summary>
    ''' This field hides the Boolean Form.HelpButton property, which controls the caption-bar help
    ''' button, and replaces it with a Button of the same name.
    ''' </summary>
    Friend Shadows WithEvents HelpButton As Button
    Friend WithEvents ExitButton As Button
    Friend WithEvents TitleImageButton As Button
    Friend WithEvents Frame4Panel As Panel
    Friend WithEvents LanguagesListBox As ListBox
    Friend WithEvents ZoomButton4 As Button
    Friend WithEvents ZoomButton3 As Button
    Friend WithEvents ZoomButton2 As Button
    Friend WithEvents ZoomButton1 As Button
    Friend WithEvents HeaderPanel As Panel
    Friend WithEvents AppointmentDataPanel As Panel
    Friend WithEvents DetailLabel24 As Label
    Friend WithEvents Panel3Container As Panel
    Friend WithEvents TouchPanel As Panel
    ''' <summary>
    ''' The type is written fully qualified because the imported PanelTactil namespace and its
    ''' PanelTactil type share a name.
    ''' </summary>
    Friend WithEvents ServicesTouchPanel As PanelTactil.PanelTactil
    Friend WithEvents SearchServicesButton As Button
    Friend WithEvents ListPanel As Panel
    Friend WithEvents ServicesGrid As DataGridView
    Friend WithEvents DetailLabel3 As Label
    Friend WithEvents Panel2Container As Panel
    Friend WithEvents SectionsTouchPanel As PanelTactil.PanelTactil
    Friend WithEvents DetailLabel1 As Label
    Friend WithEvents SearchClientsButton As Button
    Friend WithEvents PhotoPictureBox As PictureBox
    Friend WithEvents TouchButton As Button
    Friend WithEvents ListButton As Button
    Friend WithEvents SectionNameLabel As Label
    Friend WithEvents CodeColumn As DataGridViewTextBoxColumn
    Friend WithEvents ServiceNameColumn As DataGridViewTextBoxColumn
    Friend WithEvents ServicePriceColumn As DataGridViewTextBoxColumn
    Friend WithEvents ServiceDurationColumn As DataGridViewTextBoxColumn
    Friend WithEvents DetailLabel4 As Label
    Friend WithEvents AppointmentDatePicker As DateTimePicker
    Friend WithEvents AppointmentTimeComboBox As ComboBox
    Friend WithEvents PrintCheckBox As CheckBox
    Friend WithEvents NotesTextBox As TextBox
    Friend WithEvents DetailLabel8 As Label
    Friend WithEvents DetailLabel7 As Label
    Friend WithEvents DurationTextBox As TextBox
    Friend WithEvents DetailLabel6 As Label
    Friend WithEvents EmployeeNameLabel As Label
    Friend WithEvents DetailLabel5 As Label
    Friend WithEvents AppointmentServicesGrid As DataGridView
    Friend WithEvents DetailLabel9 As Label
    Friend WithEvents ChangeEmployeeButton As Button
    Friend WithEvents EmployeesPanel As Panel
    Friend WithEvents ExitEmployeesButton As Button
    Friend WithEvents DetailLabel10 As Label
    Friend WithEvents EmployeesTouchPanel As PanelTactil.PanelTactil
    Friend WithEvents ScheduleButton As Button
    Friend WithEvents SendEmailCheckBox As CheckBox
    Friend WithEvents AppointmentServiceCodeColumn As DataGridViewTextBoxColumn
    Friend WithEvents NameColumn As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents ColorButton As Button
    Friend WithEvents ColorLabelButton As Button
    Friend WithEvents SendWhatsAppCheckBox As CheckBox
    Friend WithEvents ClientPhoneLabel As Label
    Friend WithEvents EditPhoneButton As Button
#End Region

#Region "Propiedades de clases"
    Private Database As ConexionBD
    ''' <summary>
    ''' An Integer field starts at 0, so SelectedIndex reads 0 before any assignment, and 0 is also
    ''' a valid first index.
    ''' </summary>
    Private SelectedIndex As Integer
#End Region

#Region "Propiedades Paneles Táctiles"
    ''' <summary>
    ''' With WithEvents, assigning a different ObjetoPanel to one of these fields moves its
    ''' Handles-bound handlers to the new object, and assigning Nothing leaves them unbound.
    ''' </summary>
    Friend WithEvents SectionPanelObject As ObjetoPanel
    Friend WithEvents ServicePanelObject As ObjetoPanel
    Friend WithEvents EmployeePanelObject As ObjetoPanel
#End Region

#Region "Datos de la Cita:"
#End Region

End Class
