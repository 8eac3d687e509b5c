Imports System.Data.OleDb
Imports Utilidades
Imports FireSharp.Interfaces
Imports FireSharp.Response

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Citas
    Inherits System.Windows.Forms.Form

    Dim _mainConnection As OleDbConnection   'conexion a BD
    ''' <summary>
    ''' An OleDbConnection allows only one open data reader at a time. A second connection can have
    ''' its own reader open while one is open on _mainConnection.
    ''' </summary>
    Dim _reportConnection As OleDbConnection   'conexion a BD
    Dim _resizer As Utilidades.Redimensionar
    Private _colorizer As Utilidades.Colorear
    Dim _userName As String
    Dim _userPassword As String
    Dim DefaultPrice As Double
    Dim TotalPrice As Double
    Dim BasePath As String
    Dim ClientName As String
    Dim ClientCode2 As String
    Dim LanguageHelper As Utilidades.Idiomas
    Dim _database As ConexionBD
    Dim EventKey As String
    Dim EventPayload As String
    Dim LastUpdateTicks As Long
    Dim DurationMinutes As Integer
    Dim RowIndex As Integer
    ''' <summary>
    ''' Public field, so other forms can read or change it directly, not only code in this class.
    ''' </summary>
    Public colorfoco As System.Drawing.Color
    ''' <summary>
    ''' Typed by the FireSharp interface, so any IFirebaseClient implementation can be assigned
    ''' here.
    ''' </summary>
    Private FirebaseClient As IFirebaseClient
    Dim FirebaseEventStream As EventStreamResponse

End Class
