''' <summary>
''' Shows a timed discount offer as a panel that slides up from below its start position. Load
''' collapses the form and calls puedeComprar, which reads PROMOCION rows for the turno_codigo built
''' from cod_disco and procS. From those rows it picks a percentage and a start time, increments a
''' USUARIO counter and starts tmr_Promo_1, whose ticks call UpdateCountdown until the window ends.
''' tmrAbrir and tmrCerrar animate the height; the buy button opens a store page chosen from the
''' database name. The parameterised constructor must be used so that conBD, objColor, nombreBD and
''' the size are set before Load runs.
''' </summary>
Public Class frmPromocion

    Dim conBD As ConexionNet
    Dim cod_disco As String
    Dim procS As String
    ''' <summary>
    ''' Length of the offer window in hours: 72 for SINSOLICITUD, or PRM_Tipo of the state-3 row. If
    ''' it stays 0, no elapsed hour count is below it, so nothing is shown.
    ''' </summary>
    Dim horas_promo As Long = 0

    Dim fecha_promo As Date
    ''' <summary>
    ''' altura and topInicial are captured in Load before collapsing and are the targets tmrAbrir
    ''' restores.
    ''' </summary>
    Dim altura As Integer
    Dim topInicial As Integer
    Dim conex As OleDb.OleDbConnection
    Dim objTam As RedimensionarNet
    Dim objColor As ColorearNet
    Dim _Tabla As String
    Dim objIdioma As IdiomasNet
    Dim nombreBD As String
    Dim promo As String

    Sub New()
        InitializeComponent()
    End Sub

    Sub New(ByVal conexion As OleDb.OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal _tam As RedimensionarNet, ByVal posicion As Point, tamaño As Size, _idioma As String, _promo As String)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        conex = conexion
        conBD = New ConexionNet(conex)
        objTam = _tam
        promo = _promo
        cod_disco = disco
        procS = proc
        ' The colour scheme is keyed by the assembly name plus the full type name of this form.
        objColor = New ColorearNet(conex, disco, proc, System.Reflection.Assembly.GetExecutingAssembly().GetName().Name & " - " & Me.GetType.ToString())
        objColor.ColorearFormulario(Me)
        objTam.CambiarTamaño(Me, Me.Width, Me.Height, tamaño.Width, tamaño.Height, False)

        Me.Top = posicion.Y
        Me.Left = posicion.X

        ' Derived once here and read by cmdComprarPromo_Click.
        nombreBD = obtenerNombreBD()

    End Sub

    Private Sub puedeComprar()


        Dim promocion_activa As Boolean = False
        Dim tipo_promo As String = ""
        Dim fecha_creacion As Date
        Dim fec_encuentra As Date
        Dim dias_dif As Double = 0
        Dim descuento As Long = -1
        Dim ya_abierto As Long = 0
        Dim datareader As DataTableReader
        Dim sql As String

        ' Only the first row with state -1 is read, and its presence alone makes the offer active.
        sql = "SELECT * FROM PROMOCION WHERE PRM_Estado =-1 AND turno_codigo = '" & cod_disco & procS & "'"
        datareader = conBD.ConsultaBD_DataTableReader(sql)
        If datareader.Read() Then


            promocion_activa = True
            tipo_promo = datareader.Item("PRM_Tipo")
            fecha_creacion = datareader.Item("PRM_Fecha_Creacion")
            ' PRM_observacion holds a labelled number, e.g. "DESCUENTO: 25" gives 25. CLng throws
            ' if any other text remains after the prefix is stripped.
            Dim vals As String = datareader.Item("PRM_observacion")
            vals = vals.Replace("DESCUENTO: ", "")
            vals = vals.Replace("HORAS: ", "")
            descuento = CLng(vals)


        End If
        datareader.Close()

        If promocion_activa = True Then
            ' Window times are counted from 10:00 on the creation day.
            Dim FechaHora As Date = New DateTime(fecha_creacion.Year, fecha_creacion.Month, fecha_creacion.Day, 10, 0, 0)
            'Busco Promoción Primero 72 Horas
            If tipo_promo = "SINSOLICITUD" Then
                horas_promo = 72

                Dim dias As Integer = 0
                ' Weekly tiers: e.g. 15 days gives 5%, with the start moved 14 days to day 14 at
                ' 10:00. Beyond 38 days dias_dif stays 0 and nothing is shown.
                dias = DateDiff(DateInterval.Day, FechaHora, DateTime.Now)

                If dias <= 3 Then
                    dias_dif = 15
                ElseIf dias <= 10 Then
                    dias_dif = 10
                    FechaHora = FechaHora.AddDays(7)
                ElseIf dias <= 17 Then
                    dias_dif = 5
                    FechaHora = FechaHora.AddDays(14)
                ElseIf dias <= 24 Then
                    dias_dif = 10
                    FechaHora = FechaHora.AddDays(21)
                ElseIf dias <= 31 Then
                    dias_dif = 20
                    FechaHora = FechaHora.AddDays(28)
                ElseIf dias <= 38 Then
                    dias_dif = 30
                    FechaHora = FechaHora.AddDays(35)
                End If

            Else
                sql = "SELECT * FROM PROMOCION WHERE PRM_Estado =2 AND turno_codigo = '" & cod_disco & procS & "'"
                datareader = conBD.ConsultaBD_DataTableReader(sql)
                If datareader.Read() Then
                    ' Here the percentage shown is the day count since the state-2 row was
                    ' created.
                    dias_dif = DateDiff(DateInterval.Day, datareader.Item("PRM_Fecha_Creacion"), DateTime.Now)
                End If
                datareader.Close()

                'Busco Promoción Pasados los 72 Horas
                sql = "SELECT * FROM PROMOCION WHERE PRM_Estado =3 AND turno_codigo = '" & cod_disco & procS & "'"
                datareader = conBD.ConsultaBD_DataTableReader(sql)
                If datareader.Read() Then
                    fec_encuentra = datareader.Item("PRM_Fecha_Creacion")
                    ' In this branch FechaHora keeps the creation-day 10:00 start, and the state-3
                    ' row supplies only the window length.
                    horas_promo = datareader.Item("PRM_Tipo")
                End If
                datareader.Close()
            End If


            ' Needs a non-zero percentage and a start not in the future. For a 72-hour window, the
            ' offer shows until hour 72.
            If dias_dif > 0 And FechaHora <= Date.Now Then
                Dim horas As Integer = 0
                horas = DateDiff(DateInterval.Hour, FechaHora, DateTime.Now)
                ' The window stays open while fewer than horas_promo whole hours have passed since
                ' FechaHora.
                If horas < horas_promo Then
                    sql = "SELECT * FROM USUARIO WHERE USR_Codigo = (SELECT MAX(USR_Codigo) FROM USUARIO) AND turno_codigo = '" & cod_disco & procS & "'"
                    datareader = conBD.ConsultaBD_DataTableReader(sql)

                    If datareader.Read Then
                        If Not IsDBNull(datareader.Item("USR_ESTADO")) Then
                            ya_abierto = datareader.Item("USR_ESTADO")
                        End If
                    End If

                    datareader.Close()
                    ' The parsed observation number is what MarkPromoShown matches as USR_Codigo.
                    MarkPromoShown(descuento)

                    Dim val As String = promo
                    lblDescuento.Text = dias_dif.ToString & "%"
                    ' Tag carries the parsed number so the buy handler can pass the same value on.
                    lblDescuento.Tag = descuento
                    Label13.Text = "Válido hasta: " & val
                    fecha_promo = FechaHora
                    ' Painting once now avoids a blank label until the first timer tick.
                    UpdateCountdown(fecha_promo, horas_promo, Me.lblHoras, Me.PromoPanel, Me.tmr_Promo_1)
                    tmr_Promo_1.Enabled = True
                End If
            End If
        End If

    End Sub



    Private Sub tmr_Promo_1_Tick(sender As Object, e As EventArgs) Handles tmr_Promo_1.Tick
        UpdateCountdown(fecha_promo, horas_promo, Me.lblHoras, Me.PromoPanel, Me.tmr_Promo_1)
    End Sub

    ''' <summary>
    ''' The digits shown count down to 23:59:59 on day 28 of the current month. Visibility instead
    ''' depends on fechaInicio plus horasPromo. E.g. at 22:30:00 on day 27 the label reads 25:29:59.
    ''' </summary>
    Friend Sub UpdateCountdown(ByVal fechaInicio As Date, ByVal horasPromo As Long, ByVal lblTiempo As Label, ByVal panelPromo As Panel, ByVal tmrPromo As Timer)

        Dim segundos As String = ""
        Dim minutos As String = ""
        Dim horas As String = ""

        Dim dte As Date = New DateTime(DateTime.Now.Year, DateTime.Now.Month, 28, 23, 59, 59)
        horas = DateDiff(DateInterval.Hour, DateTime.Now, dte).ToString
        minutos = (DateDiff(DateInterval.Minute, DateTime.Now, dte) Mod 60).ToString
        segundos = (DateDiff(DateInterval.Second, DateTime.Now, dte) Mod 60).ToString

        Dim dif_sgs As Long = 0
        ' Seconds left in the window; at zero or below the panel hides and the timer stops.
        dif_sgs = DateDiff(DateInterval.Second, DateTime.Now, fechaInicio.AddHours(horasPromo))


        If dif_sgs <= 0 Then
            panelPromo.Visible = False
            tmrPromo.Enabled = False
        Else

            ' Single digits get a leading zero, e.g. 7 becomes 07. Longer hour counts are left as
            ' they are.
            If horas.Length = 1 Then horas = "0" & horas
            If minutos.Length = 1 Then minutos = "0" & minutos
            If segundos.Length = 1 Then segundos = "0" & segundos

            lblTiempo.Text = horas & ":" & minutos & ":" & segundos

        End If


    End Sub

    ''' <summary>
    ''' MarkPromoShown and MarkPromoPurchased send identical arguments to Update_BD_Local, so both
    ''' apply the same change to USR_ESTADO.
    ''' </summary>
    Friend Sub MarkPromoShown(ByVal val As Long)
        conBD.Update_BD_Local("USUARIO", "USR_ESTADO[+]1;", "", False, "USR_Codigo = " & CStr(val) & " AND turno_codigo = '" & cod_disco & procS & "'", False, "", "", "", -1)
    End Sub
    Friend Sub MarkPromoPurchased(ByVal val As Long)
        conBD.Update_BD_Local("USUARIO", "USR_ESTADO[+]1;", "", False, "USR_Codigo = " & CStr(val) & " AND turno_codigo = '" & cod_disco & procS & "'", False, "", "", "", -1)
    End Sub

    ''' <summary>
    ''' Height is set to 0 and Top lowered by the full height, so the bottom edge stays where the
    ''' caller placed it while tmrAbrir grows the form upward.
    ''' </summary>
    Private Sub frmPromocion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        topInicial = Me.Top
        altura = Me.Height
        Me.Height = 0
        Me.Top = Me.Top + altura
        Me.BackColor = objColor.ObtenerColor_MarcoBoton

        puedeComprar()

    End Sub


    ''' <summary>
    ''' Auto-close takes the same path as the exit button.
    ''' </summary>
    Private Sub tmrEspera_Tick(sender As Object, e As EventArgs) Handles tmrEspera.Tick
        cmdSalir_Click(sender, Nothing)

    End Sub

    ''' <summary>
    ''' Each tick adds 5 px of height and raises the top by 5, keeping the bottom fixed. The final
    ''' snap is needed when altura is not a multiple of 5.
    ''' </summary>
    Private Sub tmrAbrir_Tick(sender As Object, e As EventArgs) Handles tmrAbrir.Tick
        Me.Height = Me.Height + 5
        Me.Top = Me.Top - 5

        If Me.Height >= altura Then
            tmrAbrir.Enabled = False
            Me.Height = altura
            Me.Top = topInicial
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the opening animation and closes the form once 5 px or less remains.
    ''' </summary>
    Private Sub tmrCerrar_Tick(sender As Object, e As EventArgs) Handles tmrCerrar.Tick
        Me.Height = Me.Height - 5
        Me.Top = Me.Top + 5

        If Me.Height <= 5 Then
            tmrCerrar.Enabled = False
            Me.Close()
        End If

    End Sub

    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        ' Stopping tmrAbrir first keeps the two animations from working against each other.
        tmrAbrir.Enabled = False
        tmrCerrar.Enabled = True
    End Sub

    Private Sub cmdComprarPromo_Click(sender As Object, e As EventArgs) Handles cmdComprarPromo.Click

        Dim link As String = "http://ventas.example/promociones"
        If UCase(nombreBD).Contains("TMT") Then
            link = "https://play.google.com/store/apps/details?id=com.example.app_tmt"
        End If
        ' This check runs last, so a name containing both TMT and TAF gets the TAF link.
        If UCase(nombreBD).Contains("TAF") Then
            link = "https://play.google.com/store/apps/details?id=com.example.app"
        End If

        Dim P As Process = Process.Start(link)
        MarkPromoPurchased(lblDescuento.Tag)

    End Sub

    ''' <summary>
    ''' Takes the DataSource file name up to its first dot, e.g. a file Ventas.mdb gives VENTAS. If
    ''' the connection string contains _windro or windr_ in any case, conex.Database is used
    ''' instead.
    ''' </summary>
    Function obtenerNombreBD() As String
        Dim nombre As String = ""
        nombre = Split(System.IO.Path.GetFileName(conex.DataSource), ".")(0)

        If LCase(conex.ConnectionString).Contains("_windro") Or LCase(conex.ConnectionString).Contains("windr_") Then
            nombre = conex.Database
        End If

        Return UCase(nombre)
    End Function
End Class
