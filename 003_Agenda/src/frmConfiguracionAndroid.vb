' Links Android terminals to a Firebase collection: it shows which account is linked, uploads
' reservations, clears the data the terminals read, and unlinks them. The collection path comes
' from the Administradores table in the local database and is read again each time it is used. An
' empty path means no account is linked. Unlinking deletes the remote collection first, then
' updates and deletes local records and refreshes the display.
Imports System.Data.OleDb
Imports ConfRegional
Imports Newtonsoft.Json

Partial Public Class frmConfiguracionAndroid
    Inherits System.Windows.Forms.Form

    Private Sub OpenLinkClick(sender As Object, e As EventArgs) Handles Label9.Click, picQr.Click
        ' Clicking the label or the QR image opens the app download address with the system's
        ' default handler.
        Process.Start("http://descargas.example/Download/AgendaMov.apk")
    End Sub


    Private Async Sub BorrarDatosTerminales() Handles Button2.Click
        ' With no linked account the prefix is empty, so these keys are used without any account
        ' folder.
        Await FuncionesFirebase.BorrarDatos(PathColeccion & "MovReservas")
        Await FuncionesFirebase.BorrarDatos(PathColeccion & "MovClientes_Emails")
    End Sub


    Private Async Sub GrabarDatosBDTerminales() Handles Button1.Click

        'Grabacion de los datos en Firebase
        Dim grabacion As Boolean = False
        ' Client emails are cleared before the reservations are written, and the upload time is
        ' stamped afterwards.
        Dim ControlBorrarTabla = Await FuncionesFirebase.BorrarDatos(PathColeccion & "MovClientes_Emails")
        grabacion = Await FuncionesFirebase.GuardarDatos(PathColeccion & "MovReservas", MovReservas)

        ' The timestamp is day-month-year with a 24-hour clock.
        Await FuncionesFirebase.GuardarDatos(PathColeccion & "Ult_Actualizacion_Terminales", DateTime.Now.ToString("dd-MM-yyyy HH:mm:ss"))

    End Sub


    Private Async Sub DesvincularTerminales() Handles lblQuitarSincro.Click, btnQuitarSincro.Click

        Dim Desvinculado As Boolean = Await DesvincularDispositivos()

        ' Local cleanup runs only when unlinking returns True.
        If Desvinculado Then
            Dim Condicion As String = "<texto 1>"
            Dim IdRegistro As String = "<texto 2>"
            FuncionesBD.Update_BD_Local("<texto 3>", IdRegistro, "", False, Condicion, False, "", "", "", CLng(0))
            Dim Resultado As Integer = FuncionesBD.GrabacionBD("<texto 4>")
            Condicion = "<texto 5>"
            FuncionesBD.Delete_BD_Local("<texto 3>", "", False, Condicion)
            ' Reads PathColeccion again so the account display reflects the local changes.
            CargarConfiguracion()
        End If

    End Sub


    Private Async Function DesvincularDispositivos() As Task(Of Boolean)

        Dim Resultado As Boolean = False

        ' Remote deletion is skipped when no account is linked, so nothing is deleted with an
        ' empty path.
        If PathColeccion.Length > 0 Then
            Await FuncionesFirebase.BorrarDatos(PathColeccion)
        End If

        FuncionesBD.GrabacionBD("<texto 6>")
        Resultado = True

        Return Resultado

    End Function

    ''' <summary>
    ''' Colección del almacén de la cuenta vinculada ("id/"), según Administradores de agenda.bd; "" sin cuenta.
    ''' </summary>
    Private ReadOnly Property PathColeccion As String
        Get
            Dim bd As Utilidades.ConexionBD = FuncionesBD.Conexion()
            Dim dr As DataTableReader = bd.ConsultaBD_DataTableReader("SELECT id_UUID FROM Administradores")
            Dim ruta As String = ""
            ' Only the first row is used. The trailing slash lets callers append a key directly,
            ' so an id "abc" gives "abc/MovReservas".
            If dr IsNot Nothing AndAlso dr.Read Then ruta = CStr(dr("id_UUID")) & "/"
            If dr IsNot Nothing Then dr.Close()
            ' Each read opens and closes its own connection, so every use of this property queries
            ' the database again.
            bd._conexion.Close()
            Return ruta
        End Get
    End Property

    ''' <summary>
    ''' Reservas de agenda.bd (tabla MovReservas) que se envían a los terminales, en JSON.
    ''' </summary>
    Private ReadOnly Property MovReservas As String
        Get
            Dim bd As Utilidades.ConexionBD = FuncionesBD.Conexion()
            Dim reservas As DataTable = bd.ConsultaBD_DataTable("SELECT * FROM MovReservas")
            bd._conexion.Close()
            ' Newtonsoft writes the DataTable as an array of objects, one per row, keyed by column
            ' name.
            Return JsonConvert.SerializeObject(reservas)
        End Get
    End Property

    ''' <summary>
    ''' Muestra la cuenta con la que están vinculados los terminales, si la hay.
    ''' </summary>
    Private Sub CargarConfiguracion() Handles Me.Load
        Dim ruta As String = PathColeccion
        ' The account frame is shown only when a path exists, and the label drops the trailing
        ' slash.
        frSesionIniciada.Visible = ruta.Length > 0
        lblsesion2.Text = ruta.TrimEnd("/"c)
    End Sub

    Private Sub CerrarClick(sender As Object, e As EventArgs) Handles bt_salir.Click
        Close()
    End Sub


End Class
