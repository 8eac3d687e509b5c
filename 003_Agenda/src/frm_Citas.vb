' Holds the state of a Windows Forms appointment form: OLE DB connections, layout, colour and
' language helpers, credentials, and a Firebase client with its event stream. It also declares
' every control the designer builds, including the calendar, the two data grids with text and
' image columns, the button panels and four timers. The DesignerGenerated attribute and Partial
' keyword let this declaration merge with the form's other partial declarations into one class, so
' all of them share these fields.
Imports System.Data.OleDb
Imports Utilidades
Imports FireSharp.Interfaces
Imports FireSharp.Response

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Citas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fields declared with Dim at class level are Private, so only this class and its other
    ''' partial declarations can reach them. Two separate connection objects are kept, one named for
    ''' reports.
    ''' </summary>
    Dim _mainConnection As OleDbConnection   'conexion a BD
    Dim _reportConnection As OleDbConnection   'conexion a BD
    Dim _resizer As Utilidades.Redimensionar
    Private _colorizer As Utilidades.Colorear
    ''' <summary>
    ''' The user name and password are kept as plain strings for the life of the form.
    ''' </summary>
    Dim _userName As String
    Dim _userPassword As String
    Dim SavedWidth As Double
    Dim SavedHeight As Double
    Dim TranslationLanguage As String
    ''' <summary>
    ''' Kept as a String next to ClientCode2; both hold text values and start as Nothing until
    ''' assigned.
    ''' </summary>
    Dim UserKey As String
    Dim ClientCode2 As String
    Dim LanguageHelper As Utilidades.Idiomas

    'Required by the Windows Form Designer

    Friend WithEvents ListTimer As System.Windows.Forms.Timer
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents ChildPanel As System.Windows.Forms.Panel
    Friend WithEvents CalendarPanel As System.Windows.Forms.Panel
    Friend WithEvents SecondaryButton As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents CalendarMonth As System.Windows.Forms.MonthCalendar
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents SearchPanelTwo As System.Windows.Forms.Panel
    Friend WithEvents GoButton As System.Windows.Forms.Button
    Friend WithEvents NewAppointmentAgainButton As System.Windows.Forms.Button
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents NewAppointmentButton As System.Windows.Forms.Button
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents AgendaGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SeparatorPanel As System.Windows.Forms.Panel
    Friend WithEvents DateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NextDayButton As System.Windows.Forms.Button
    Friend WithEvents PreviousDayButton As System.Windows.Forms.Button
    Friend WithEvents TimeLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonsPanel As System.Windows.Forms.Panel
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents ExtraButtonFive As System.Windows.Forms.Button
    Friend WithEvents ExtraButtonFour As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents MissedAppointmentsButton As System.Windows.Forms.Button
    Friend WithEvents PendingAppointmentsButton As System.Windows.Forms.Button
    Friend WithEvents ShowListButton As System.Windows.Forms.Button
    Friend WithEvents ExtraButtonThree As System.Windows.Forms.Button
    Friend WithEvents UntilLabel As System.Windows.Forms.Label
    Friend WithEvents ExtraLabelTen As System.Windows.Forms.Label
    Friend WithEvents HourLabel As System.Windows.Forms.Label
    Friend WithEvents ExtraLabelEight As System.Windows.Forms.Label
    Friend WithEvents ObservationsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExtraLabelTwo As System.Windows.Forms.Label
    Friend WithEvents ServicesListBox As System.Windows.Forms.ListBox
    Friend WithEvents ClientNameLabel As System.Windows.Forms.Label
    Friend WithEvents AppointmentNumberLabel As System.Windows.Forms.Label
    Friend WithEvents SearchPanel As System.Windows.Forms.Panel
    Friend WithEvents AppointmentListPanel As System.Windows.Forms.Panel
    Friend WithEvents ExtraButtonSix As System.Windows.Forms.Button
    Friend WithEvents ExtraLabelOne As System.Windows.Forms.Label
    Friend WithEvents AppointmentsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SearchClientsButton As System.Windows.Forms.Button
    Friend WithEvents FourthFrame As System.Windows.Forms.Panel
    Friend WithEvents LanguagesListBox As System.Windows.Forms.ListBox
    Friend WithEvents ZoomButtonFour As System.Windows.Forms.Button
    Friend WithEvents ZoomButtonThree As System.Windows.Forms.Button
    Friend WithEvents ZoomButtonTwo As System.Windows.Forms.Button
    Friend WithEvents ZoomButtonOne As System.Windows.Forms.Button
    Friend WithEvents FlagPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents TimeTimer As System.Windows.Forms.Timer
    Friend WithEvents GeneralTimer As System.Windows.Forms.Timer
    Friend WithEvents TestTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Comes from the external BotonAyuda library, unlike the plain Button declared on the next
    ''' line.
    ''' </summary>
    Friend WithEvents HelpButtonControl As BotonAyuda.BotonAyuda
    ''' <summary>
    ''' Inside this class the name HelpButton refers to this Button field and hides the Boolean
    ''' HelpButton property inherited from Form. Code here must use MyBase.HelpButton to reach the
    ''' title-bar help box setting.
    ''' </summary>
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents CodeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AppointmentNumberColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ServiceNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ServicePriceColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ServiceDurationColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ClientNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReasonColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ClientCodeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Image columns put images in their cells instead of text, the same as the two columns that
    ''' follow.
    ''' </summary>
    Friend WithEvents SendWhatsAppColumn As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents SendSmsColumn As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents SendEmailColumn As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ExtraCheckBox As System.Windows.Forms.CheckBox

    Dim _database As ConexionBD
    Dim EventKey As String
    Dim EventPayload As String
    ''' <summary>
    ''' A Long is needed if this holds DateTime.Ticks values, because they are Int64 and would
    ''' overflow an Integer.
    ''' </summary>
    Dim LastUpdateTicks As Long
    Dim DurationMinutes As Integer
    Dim BookingIndex As Integer
    ''' <summary>
    ''' Public, so code outside the form can read or set it. Color is a structure, so until it is
    ''' assigned it holds Color.Empty, not Nothing.
    ''' </summary>
    Public colorfoco As System.Drawing.Color
    ''' <summary>
    ''' Declared as the FireSharp interface, so any implementation can be assigned here.
    ''' </summary>
    Private FirebaseClient As IFirebaseClient
    ''' <summary>
    ''' Storing the stream response in a field keeps the listener subscription reachable for as long
    ''' as the form exists.
    ''' </summary>
    Dim FirebaseEventStream As EventStreamResponse

End Class
