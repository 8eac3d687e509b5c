Imports System.Data.OleDb
Imports ConfRegional

Partial Public Class frmConfiguracionAndroid
    Inherits System.Windows.Forms.Form

    Private Sub OpenLinkClick(sender As Object, e As EventArgs)
        Process.Start("http://descargas.example/Download/AgendaMov.apk")
    End Sub


    Private Async Sub BorrarDatosTerminales()
        Await FuncionesFirebase.BorrarDatos(PathColeccion & "MovReservas")
        Await FuncionesFirebase.BorrarDatos(PathColeccion & "MovClientes_Emails")
    End Sub


    Private Async Sub GrabarDatosBDTerminales()

        'Grabacion de los datos en Firebase
        Dim grabacion As Boolean = False
        Dim ControlBorrarTabla = Await FuncionesFirebase.BorrarDatos(PathColeccion & "MovClientes_Emails")
        grabacion = Await FuncionesFirebase.GuardarDatos(PathColeccion & "MovReservas", MovReservas)

        ' This is written after both earlier awaits finish, whatever they returned. The format is
        ' day-first with a 24-hour clock.
        Await FuncionesFirebase.GuardarDatos(PathColeccion & "Ult_Actualizacion_Terminales", DateTime.Now.ToString("dd-MM-yyyy HH:mm:ss"))

    End Sub


    Private Async Sub DesvincularTerminales()

        Dim Desvinculado As Boolean = Await DesvincularDispositivos()

        ' The local records are changed only after the cloud unlink has finished.
        If Desvinculado Then
            Dim Condicion As String = "<texto 1>"
            Dim IdRegistro As String = "<texto 2>"
            FuncionesBD.Update_BD_Local("<texto 3>", IdRegistro, "", False, Condicion, False, "", "", "", CLng(0))
            Dim Resultado As Integer = FuncionesBD.GrabacionBD("<texto 4>")
            Condicion = "<texto 5>"
            FuncionesBD.Delete_BD_Local("<texto 3>", "", False, Condicion)
            ' Reload so the screen shows the state after the local update and delete.
            CargarConfiguracion()
        End If

    End Sub


    Private Async Function DesvincularDispositivos() As Task(Of Boolean)

        Dim Resultado As Boolean = False

        ' With an empty PathColeccion nothing is deleted in the cloud, yet the function still
        ' returns True.
        If PathColeccion.Length > 0 Then
            Await FuncionesFirebase.BorrarDatos(PathColeccion)
        End If

        FuncionesBD.GrabacionBD("<texto 6>")
        Resultado = True

        Return Resultado

    End Function


End Class
