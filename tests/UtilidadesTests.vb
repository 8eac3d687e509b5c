Imports System.Data.OleDb
Imports Xunit

Public Class UtilidadesTests

    Private Shared Function Abrir(ByVal sql As String) As Utilidades.ConexionBD
        Dim cn As New OleDbConnection(CadenaJet(CrearBaseDatos("Datos.mdb", {}, sql)))
        cn.Open()
        Return New Utilidades.ConexionBD(cn)
    End Function

    <Fact>
    Public Sub EscribeLeeYBorraFilasDesdeListasCampoValor()
        Dim bd = Abrir("CREATE TABLE clientes (codigo INT, nombre TEXT, saldo DOUBLE, activo BOOLEAN);")
        bd.Insert_BD_Local("clientes", "codigo=7,nombre=Ana,saldo=2.5,activo=True,", "", False)
        bd.Update_BD_Local("clientes", "nombre=Ana Mª,", "", False, "codigo=7")
        Dim dr = bd.ConsultaBD_DataTableReader("SELECT nombre, saldo FROM clientes WHERE codigo=7")
        Assert.True(dr.Read)
        Assert.Equal("Ana Mª", dr("nombre"))
        Assert.Equal(2.5, dr("saldo"))
        bd.Delete_BD_Local("clientes", "", False, "codigo=7")
        Assert.False(bd.ConsultaBD_DataTableReader("SELECT * FROM clientes").Read)
    End Sub

End Class
