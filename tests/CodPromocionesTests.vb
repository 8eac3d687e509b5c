Imports System.Data.OleDb
Imports CodPromociones
Imports Xunit

''' <summary>
''' P1-P4: ComprobarPromocion y ComprobarActualizacion como las llama la suite (conexión abierta e identidad
''' del terminal DISCO1 + PROC1), sobre una copia propia de la base de CodPromociones.sql.
''' </summary>
Public Class CodPromocionesTests

    Private Shared Function Abrir(Optional ByVal sqlExtra As String = "") As OleDbConnection
        Dim cn As New OleDbConnection(CadenaJet(CrearBaseDatos("CodPromociones.mdb", {"005_CodPromociones/src/CodPromociones.sql"}, sqlExtra)))
        cn.Open()
        Return cn
    End Function

    Private Shared Function Valor(ByVal cn As OleDbConnection, ByVal sql As String) As Object
        Dim dr = New ConexionNet(cn).ConsultaBD_DataTableReader(sql)
        Assert.True(dr.Read)
        Return dr(0)
    End Function

    ' Ejecuta la acción; cuando se abre el diálogo modal, anota los textos (y colores, tamaño) que se piden y lo cierra.
    Private Shared Function LeerDialogo(ByVal accion As Action, ByVal ParamArray controles() As String) As Dictionary(Of String, Object)
        Dim leido As New Dictionary(Of String, Object)
        EnDialogos(accion, Sub(f)
                               leido("Form") = f
                               leido("Width") = f.Width
                               For Each nombre As String In controles
                                   leido(nombre) = f.Controls.Find(nombre, True)(0)
                                   leido(nombre & ".Text") = CType(leido(nombre), Control).Text
                               Next
                           End Sub)
        Return leido
    End Function

    ' Oferta SINSOLICITUD creada hace "dias" días para el usuario 7 (el número que lleva su observación).
    Private Shared Function ConPromocion(ByVal dias As Integer) As OleDbConnection
        Return Abrir("INSERT INTO PROMOCION VALUES (-1, 'DISCO1PROC1', 'SINSOLICITUD', '" & Now.AddDays(-dias).ToString("yyyy-MM-dd HH:mm:ss") & "', 'DESCUENTO: 7');" &
                     "INSERT INTO USUARIO VALUES (7, 'DISCO1PROC1', NULL, 0);")
    End Function

    <Fact>
    Public Sub P1_DiaDePromocionGrabaLaPromocionDelDiscoYUnDiaNormalNo()
        Dim cn = Abrir()
        Dim promo As New ComprobarPromocion(cn, "DISCO1", "PROC1", "28/05")
        Assert.False(promo.EsDiaPromocion(New Date(2024, 5, 26)))
        Assert.Equal(DBNull.Value, Valor(cn, "SELECT descuento_promo FROM PROMOCIONES WHERE disco_num = 'DISCO1PROC1'"))
        Assert.True(promo.EsDiaPromocion(New Date(2024, 5, 27)))
        Dim dr = New ConexionNet(cn).ConsultaBD_DataTableReader("SELECT * FROM PROMOCIONES WHERE disco_num = 'DISCO1PROC1'")
        Assert.True(dr.Read)
        Assert.Equal(20.0, dr("descuento_promo"))
        Assert.Equal(1L, dr("tipo_promo"))
        Assert.Equal(2L, dr("orden"))
        Assert.Equal(Today, dr("inicio_promo"))
        Assert.Equal(Today.AddDays(1), dr("fin_promo"))
    End Sub

    <Fact>
    Public Sub P2_DialogoMuestraDescuentoYCuentaAtrasYMarcaAlUsuario()
        Dim cn = ConPromocion(1)
        Dim d = LeerDialogo(Sub() Call New ComprobarPromocion(cn, "DISCO1", "PROC1", "28/05").MostrarPromocion(Nothing, Nothing),
                            "lblDescuento", "Label13", "lblHoras")
        Assert.IsType(Of frmPromocion)(d("Form"))
        Assert.Equal("15%", d("lblDescuento.Text"))
        Assert.Equal("Válido hasta: 28/05", d("Label13.Text"))
        Assert.Matches("^-?\d{2,}:-?\d{2}:-?\d{2}$", CStr(d("lblHoras.Text")))
        Assert.Equal(1L, Valor(cn, "SELECT USR_ESTADO FROM USUARIO WHERE USR_Codigo = 7"))
    End Sub

    ' Cada semana se abre otra ventana de 72 horas con su descuento; pasados 38 días ya no hay oferta.
    <Theory>
    <InlineData(8, "10%")>
    <InlineData(15, "5%")>
    <InlineData(22, "10%")>
    <InlineData(29, "20%")>
    <InlineData(36, "30%")>
    <InlineData(40, Nothing)>
    Public Sub P2_DescuentoSegunDiasDesdeLaCreacion(ByVal dias As Integer, ByVal descuento As String)
        Dim cn = ConPromocion(dias)
        Dim d = LeerDialogo(Sub() Call New ComprobarPromocion(cn, "DISCO1", "PROC1", "").MostrarPromocion(Nothing, Nothing),
                            "lblDescuento", "lblHoras")
        If descuento Is Nothing Then
            Assert.Equal("LblHoras", d("lblHoras.Text"))
            Assert.Equal(0L, Valor(cn, "SELECT USR_ESTADO FROM USUARIO WHERE USR_Codigo = 7"))
        Else
            Assert.Equal(descuento, d("lblDescuento.Text"))
            Assert.NotEqual("LblHoras", d("lblHoras.Text"))
        End If
    End Sub

    <Fact>
    Public Sub P3_TrasNoventaDiasOfreceLaActualizacionTresDiasYVuelveACero()
        Dim cn = Abrir("INSERT INTO EstadisticasMayoristas VALUES (90, 90, '" & Now.ToString("yyyyMMdd") & "', 0, 2);")
        Dim act As New ComprobarActualizacion(cn, "DISCO1", "PROC1")
        Assert.True(act.EsDiaDeActualizacion())
        Assert.Equal(3L, Valor(cn, "SELECT Dia_Actualiza FROM EstadisticasMayoristas"))
        Dim d = LeerDialogo(Sub() act.MostrarActualizcion(New Point(10, 10), New Size(502, 212)), "lblWeb")
        Assert.IsType(Of frmActualizacion)(d("Form"))
        Assert.Equal("https://www.telterex.example/contact/", d("lblWeb.Text"))

        Assert.False(act.EsDiaDeActualizacion())
        Assert.Equal(0L, Valor(cn, "SELECT Dia_Actualiza FROM EstadisticasMayoristas"))
        Assert.Equal(Now.AddDays(1).ToString("yyyyMMdd"), Valor(cn, "SELECT Dia_Actualizacion FROM EstadisticasMayoristas"))
    End Sub

    <Fact>
    Public Sub P3_LaCuentaDeDiasAvanzaSoloElDiaGuardado()
        Dim cn = Abrir()
        Dim act As New ComprobarActualizacion(cn, "DISCO1", "PROC1")
        Assert.False(act.EsDiaDeActualizacion())
        Assert.Equal(Now.AddDays(1).ToString("yyyyMMdd"), Valor(cn, "SELECT Dia_Actualizacion FROM EstadisticasMayoristas WHERE Compañia = 90"))
        Assert.False(act.EsDiaDeActualizacion())
        Assert.Equal(1L, Valor(cn, "SELECT Dias_Totales FROM EstadisticasMayoristas"))

        Call New ConexionNet(cn).GrabacionBD("UPDATE EstadisticasMayoristas SET Dias_Totales = 89, Dia_Actualizacion = '" & Now.ToString("yyyyMMdd") & "'")
        Assert.False(act.EsDiaDeActualizacion())
        Assert.Equal(90L, Valor(cn, "SELECT Dias_Totales FROM EstadisticasMayoristas"))
        Assert.True(act.EsDiaDeActualizacion())
    End Sub

    <Fact>
    Public Sub P4_ElDialogoTomaLosColoresDelEsquemaYElTamañoPedido()
        Dim cn = Abrir("INSERT INTO un_usuario (idUsuario1, orden, clave) VALUES (1, '10-20-30', '40-50-60');")
        Dim d = LeerDialogo(Sub() Call New ComprobarActualizacion(cn, "DISCO1", "PROC1").MostrarActualizcion(New Point(10, 10), New Size(251, 106)),
                            "PromoPanel", "cmdSalir")
        Assert.Equal(251, d("Width"))
        Assert.Equal(250, CType(d("PromoPanel"), Control).Width)
        Assert.Equal(Color.FromArgb(10, 20, 30), CType(d("PromoPanel"), Control).BackColor)
        Assert.Equal(Color.FromArgb(40, 50, 60), CType(d("cmdSalir"), Control).BackColor)
    End Sub

End Class
