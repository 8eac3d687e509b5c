' Asks the tax service for the status of one electronic invoice by its key, saves the reply to
' files and stores the reported state in the local Factura record. The constructor opens the
' connection held in shared Usuario fields, creates the response folder and loads the service
' credentials. Consultar then gets a token with those credentials, has Comunicacion query the
' status, writes the JSON reply and, when present, the XML reply, and updates the row matching the
' key. Errors are shown in message boxes.
Imports System.IO

Public Class ConsultaFacturaCH
    Private clave As String
    Private numeroConseutivo As String
    Private usuarioHacienda As String = ""
    Private password As String = ""

    ''' <summary>
    ''' Built once per instance from the current year and unpadded month, so month 3 gives a folder
    ''' ending in \3.
    ''' </summary>
    Private RutaXML As String = Application.StartupPath & "\XmlRespuestaH\" & Now.Year & "\" & Now.Month
    Public Sub New(_clave As String, _numeroConseutivo As String)
        Usuario._conexion = Utilidades.ConexionBD.AbrirConexionXTipoPrograma(Usuario._tipoPrograma)
        Usuario._baseDeDatos = Usuario._conexion._conexion
        clave = _clave
        numeroConseutivo = _numeroConseutivo

        If Not File.Exists(Application.StartupPath & "\XmlRespuestaH\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\XmlRespuestaH\")
        End If
        If Not File.Exists(RutaXML) Then   '---Se asegura que exista la carpeta  
            My.Computer.FileSystem.CreateDirectory(RutaXML)
        End If

        ObtenerCredencialesHacienda()
    End Sub
    Public Sub Consultar()
        Try
            If clave.Trim.Length = 0 Then
                MsgBox("No se especifico la clave")
                Exit Sub
            End If

            Dim ruta As String = Me.RutaXML & "\"
            Dim nombreArchivo As String = ""
            ' Files are named after the consecutive number when one was given, otherwise after the
            ' key.
            If numeroConseutivo.Length = 0 Then
                nombreArchivo = clave
            Else
                nombreArchivo = numeroConseutivo
            End If
            Dim accessToken As String = ""
            ' getToken shows its own message and rethrows, so a token failure shows two messages
            ' and writes nothing.
            accessToken = getToken()
            Dim objComunicacion As Comunicacion = New Comunicacion()
            objComunicacion.ConsultaEstatus(accessToken, clave)
            Dim json As String = ""
            json = objComunicacion.jsonRespuesta
            Dim writer As StreamWriter = New StreamWriter(ruta & nombreArchivo & "_Respuesta_Jason.json")
            writer.Write(json)
            writer.Close()
            If Not IsNothing(objComunicacion.xmlRespuesta) Then
                objComunicacion.xmlRespuesta.Save(ruta & nombreArchivo & "_Respuesta.xml")
            Else
            End If
            Dim MsgError As String = "" & objComunicacion.mensajeRespuesta & ""
            Dim Actualizacionexitosa As String = "Concluyo la consulta de " & clave & ", con el estado: "
            ' The Estado column receives the message text returned by the status query.
            Usuario._conexion.Update_BD_Local("Factura", "Estado=" & MsgError & ",", "", False, "Clave='" & clave & "'", False, "", "", "", -1)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Function getToken() As String
        Try
            Dim objTokenHacienda As TokenHacienda = New TokenHacienda()
            ' The credentials are the ones the constructor loaded, or empty strings if no
            ' parameter row was found.
            objTokenHacienda.GetTokenHacienda(usuarioHacienda, password)
            Return objTokenHacienda.accessToken
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try
    End Function
    Private Sub ObtenerCredencialesHacienda()
        Dim objEmisor As EmisorCR = Nothing
        Dim sqlSelect As String = "Select * from  [" & Usuario.s_BaseSeguridad & "].[dbo].[ParametrosHacienda]"
        Dim dtrReader As DataTableReader = Usuario._conexion.ConsultaBD_DataTableReader(sqlSelect)
        ' Only the first row of ParametrosHacienda is used.
        If dtrReader.Read Then
            usuarioHacienda = IIf(IsDBNull(dtrReader("Usuario")), "", dtrReader("Usuario"))
            password = IIf(IsDBNull(dtrReader("Password")), "", dtrReader("Password"))
        End If
        dtrReader.Close()
    End Sub

End Class
