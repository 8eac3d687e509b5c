Imports System.IO
Imports FacturacionElectronica
Imports Xunit

''' <summary>
''' Consulta del estado de una factura en Hacienda, contra el sustituto local (stubs/Hacienda) en el puerto
''' al que apuntan los ajustes de FacturacionElectronica.
''' </summary>
Public Class FacturacionElectronicaTests
    Implements IDisposable

    ''' <summary>
    ''' The stub answers "aceptado" for this key, as set in its dictionary below.
    ''' </summary>
    Private Const CLAVE_CONOCIDA As String = "50601012400310123456700100001010000000001100000099"
    ' Fila de FacturacionElectronica.sql que el sustituto de estas pruebas no tiene.
    Private Const CLAVE_DESCONOCIDA As String = "50601012400310123456700100001010000000001100000001"
    ''' <summary>
    ''' The port must match the one the FacturacionElectronica settings point to. The dictionary
    ''' holds the only key the stub recognises.
    ''' </summary>
    Private ReadOnly servicio As New Hacienda.ServicioHacienda(18907, "usuario_pruebas", "clave_pruebas",
                                                               New Dictionary(Of String, String) From {{CLAVE_CONOCIDA, "aceptado"}})
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own database file and its
    ''' own response file names.
    ''' </summary>
    Private ReadOnly fichero As String = "Factura_" & Guid.NewGuid().ToString("N") & ".mdb"
    Private ReadOnly consecutivo As String = Guid.NewGuid().ToString("N")

    ''' <summary>
    ''' The stub is started for each test and stopped in Dispose.
    ''' </summary>
    Public Sub New()
        servicio.Iniciar()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        servicio.Detener()
        ' The connection opened by the code under test is closed first so the database file is not
        ' held open when it is deleted.
        If Usuario._baseDeDatos IsNot Nothing Then Usuario._baseDeDatos.Close()
        File.Delete(Path.Combine(Application.StartupPath, fichero))
        File.Delete(Respuesta("_Respuesta_Jason.json"))
        File.Delete(Respuesta("_Respuesta.xml"))
    End Sub

    ' Copia propia de la base del programa en StartupPath, que es donde la abre ConsultaFacturaCH.
    Private Sub PrepararBaseDatos(ByVal sqlExtra As String)
        File.Copy(CrearBaseDatos("FacturacionElectronica.mdb", {"001_FacturacionElectronica/src/FacturacionElectronica.sql"}, sqlExtra),
                  Path.Combine(Application.StartupPath, fichero))
        ' Setting Usuario._tipoPrograma to the copy's name is what makes ConsultaFacturaCH open
        ' this copy.
        Usuario._tipoPrograma = fichero
    End Sub

    Private Shared Function EstadoFactura(ByVal clave As String) As Object
        ' This goes through Usuario._conexion, which the code under test opens, so it can only be
        ' called after Consultar.
        Dim dr = Usuario._conexion.ConsultaBD_DataTableReader("SELECT Estado FROM Factura WHERE Clave='" & clave & "'")
        Assert.True(dr.Read)
        Return dr("Estado")
    End Function

    ' Fichero de respuesta de esta prueba (nombrado por su consecutivo) en XmlRespuestaH\año\mes.
    Private Function Respuesta(ByVal sufijo As String) As String
        ' Year and month are not zero-padded, so March gives the folder "3", not "03".
        Return Path.Combine(Application.StartupPath, "XmlRespuestaH", Now.Year.ToString, Now.Month.ToString, consecutivo & sufijo)
    End Function

    <Fact>
    Public Sub ClaveConocidaGuardaRespuestasYActualizaFactura()
        PrepararBaseDatos("INSERT INTO Factura (Clave, Estado) VALUES ('" & CLAVE_CONOCIDA & "', '');")
        ' A known key raises no message box, saves both the JSON and the XML response, and writes
        ' the state into Factura.
        Assert.Empty(CerrandoAvisos(Sub() Call New ConsultaFacturaCH(CLAVE_CONOCIDA, consecutivo).Consultar()))
        Assert.Contains("""estado"":""aceptado""", File.ReadAllText(Respuesta("_Respuesta_Jason.json")))
        Dim xml As New Xml.XmlDocument()
        xml.Load(Respuesta("_Respuesta.xml"))
        Assert.Equal("aceptado", xml.SelectSingleNode("/RespuestaHacienda/Estado").InnerText)
        Assert.Equal("aceptado", EstadoFactura(CLAVE_CONOCIDA))
    End Sub

    <Fact>
    Public Sub ClaveDesconocidaGuardaElJsonYAnotaElMensaje()
        PrepararBaseDatos("")
        Assert.Empty(CerrandoAvisos(Sub() Call New ConsultaFacturaCH(CLAVE_DESCONOCIDA, consecutivo).Consultar()))
        Assert.Contains("No se encuentra el comprobante", File.ReadAllText(Respuesta("_Respuesta_Jason.json")))
        Assert.False(File.Exists(Respuesta("_Respuesta.xml")))
        ' For an unknown key no XML is saved, and Estado holds the returned message followed by
        ' the key.
        Assert.Equal("No se encuentra el comprobante " & CLAVE_DESCONOCIDA, EstadoFactura(CLAVE_DESCONOCIDA))
    End Sub

    <Fact>
    Public Sub CredencialesErroneasParanSinToken()
        ' The changed password makes the stub refuse the token request with 401.
        PrepararBaseDatos("UPDATE ParametrosHacienda SET Password='otra'; INSERT INTO Factura (Clave, Estado) VALUES ('" & CLAVE_CONOCIDA & "', '');")
        Dim avisos = CerrandoAvisos(Sub() Call New ConsultaFacturaCH(CLAVE_CONOCIDA, consecutivo).Consultar())
        ' getToken avisa y relanza; Consultar avisa de nuevo con el mismo mensaje y no consulta.
        Assert.Equal(2, avisos.Count)
        Assert.Contains("401", avisos(0))
        Assert.Equal(avisos(0), avisos(1))
        Assert.False(File.Exists(Respuesta("_Respuesta_Jason.json")))
        ' Without a token nothing is requested, so there is no JSON file and Estado keeps its
        ' empty value.
        Assert.Equal("", EstadoFactura(CLAVE_CONOCIDA))
    End Sub

    <Fact>
    Public Sub ClaveVaciaNoConsulta()
        PrepararBaseDatos("")
        ' An empty key raises just this one message and makes no request.
        Assert.Equal({"No se especifico la clave"}, CerrandoAvisos(Sub() Call New ConsultaFacturaCH("", consecutivo).Consultar()))
        Assert.False(File.Exists(Respuesta("_Respuesta_Jason.json")))
    End Sub

End Class
