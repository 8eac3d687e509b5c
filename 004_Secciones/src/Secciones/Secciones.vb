' Extends the main form with its control fields and a method that queries the application's
' database for a disk value and a processor value. The connection string is built from stored
' fragments around the program folder, and the query runs through ConexionBD. Only the first row's
' two columns are returned, through ByRef parameters. Seccion is a separate immutable record whose
' six values are fixed by its constructor and exposed by read-only properties.
Imports EmbeddedResources.EmbeddedStringReader
Imports System.Data.OleDb
Imports Utilidades
Imports System.Windows.Forms
Imports System.Drawing
Namespace Secciones
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents fr_Zoom4 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom3 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom2 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom1 As System.Windows.Forms.Button
    Friend WithEvents fr_cabecera As System.Windows.Forms.Panel
    Friend WithEvents panelSecciones As PanelTactil.PanelTactil
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

    Friend WithEvents lblPos As System.Windows.Forms.Label
    Friend WithEvents bt_botonSig As System.Windows.Forms.Button
    Friend WithEvents bt_botonAnt As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdColor As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents fr_Separacion2 As System.Windows.Forms.Panel
    Friend WithEvents fr_Separacion1 As System.Windows.Forms.Panel
    Friend WithEvents BotonAyuda1 As BotonAyuda.BotonAyuda
    Friend WithEvents lblDll As System.Windows.Forms.Label

    Public Sub ObtenerDisco_Procesador(ByRef disco As String, ByRef procesador As String)
        ' Both outputs are reset first, so a query that returns no row leaves the caller with
        ' empty strings rather than the values it passed in.
        disco = ""
        procesador = ""
        Dim cadConexionBD As String
        ' The database location depends on Application.StartupPath, so it is found relative to the
        ' executable's folder whatever the current directory is.
        cadConexionBD = ReadString(2659) & Application.StartupPath & ReadString(2752)
        ' Using closes the connection even when Open or the query throws, and the exception still
        ' reaches the caller.
        Using conexionBD As New OleDbConnection(cadConexionBD)
            conexionBD.Open()
            Dim con As New ConexionBD(conexionBD)
            Dim dtrDiscos As DataTableReader = con.ConsultaBD_DataTableReader(ReadString(4510))
            ' Only the first row is read; any further rows are ignored.
            If dtrDiscos.Read Then
                ' Item returns an Object that is converted to String on assignment, so a null in this
                ' column fails here instead of giving an empty string; the connection is closed all the same.
                disco = dtrDiscos.Item(ReadString(4571))
                procesador = dtrDiscos.Item(ReadString(4582))
            End If
        End Using
    End Sub

End Class
End Namespace
Namespace Secciones
    ''' <summary>
    ''' Holds one section's code, name, image, client code, colour and position.
    ''' </summary>
    Public Class Seccion
        Private _codigo As String
        Private _nombre As String
        Private _imagen As String
        Private _codigoCliente As String
        Private _color As String
        Private _posicion As Integer

        ''' <summary>
        ''' Stores the arguments exactly as given, with no checks, so null or empty strings pass
        ''' through unchanged. No member assigns the fields afterwards, so an instance never
        ''' changes.
        ''' </summary>
        Public Sub New(ByVal cod As String, ByVal nombre As String, ByVal imagen As String, ByVal codigocliente As String, ByVal color As String, ByVal posicion As Integer)
            _codigo = cod
            _nombre = nombre
            _imagen = imagen
            _codigoCliente = codigocliente
            _color = color
            _posicion = posicion
        End Sub

        ReadOnly Property codigo As String
            Get
                Return _codigo
            End Get
        End Property

        ReadOnly Property nombre As String
            Get
                Return _nombre
            End Get
        End Property

        ReadOnly Property imagen As String
            Get
                Return _imagen
            End Get
        End Property

        ReadOnly Property codigoCliente As String
            Get
                Return _codigoCliente
            End Get
        End Property

        ReadOnly Property color As String
            Get
                Return _color
            End Get
        End Property

        ReadOnly Property posicion As Integer
            Get
                Return _posicion
            End Get
        End Property
    End Class

End Namespace
