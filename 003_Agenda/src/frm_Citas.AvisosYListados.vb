' Collects helper routines for the appointments form. It loads header and footer template text
' from files named in the configuration table, and validates a text made of comma- and
' dot-separated parts. When the form is first shown it checks the licence and closes the form if
' the licence is invalid. It opens the lost or pending appointment listings for a range picked in
' a date dialog, and keeps the clock and date labels current on each timer tick. It builds a
' reminder message from the client, date and time labels after LoadClientData runs, then hands
' that message to the message-sending dialog.
Imports System.Data.OleDb
Imports Utilidades

Partial Public Class frm_Citas
    Inherits System.Windows.Forms.Form

    'stuff propio del form

    'Parpadeo de la fecha, si no es de hoy

    Private Sub LoadTemplates()
        ' Only the first row of the configuration table is read, and its qr column gives the base
        ' file name for both template files.
        Dim c As String = "select qr, qr_logo from " & TB_BASE_CONF
        Dim dtr As DataTableReader = _database.ConsultaBD_DataTableReader(c)
        If dtr.Read Then
            Dim qr As String = dtr.Item("qr")
            ' Both files share the same base name under the images folder and differ only by
            ' extension, and both must exist before either is read.
            If (IO.File.Exists(Application.StartupPath & RUTA_IMAGES & qr & EXT_QR) And IO.File.Exists(Application.StartupPath & RUTA_IMAGES & qr & EXT_QR_LOGO)) Then
                ' A qr_logo of zero keeps whatever text TemplateHeader and TemplateFooter already hold;
                ' with no config row nothing changes either.
                If dtr.Item("qr_logo") <> 0 Then
                    Dim cadena_qr As String

                    cadena_qr = Application.StartupPath & RUTA_IMAGES & qr & EXT_QR
                    TemplateHeader = IO.File.ReadAllText(cadena_qr)
                    cadena_qr = Application.StartupPath & RUTA_IMAGES & qr & EXT_QR_LOGO
                    TemplateFooter = IO.File.ReadAllText(cadena_qr)
                End If
            End If
        End If
        dtr.Close()
    End Sub

    Private Function CheckForWarning(ByVal t As String) As Boolean
        Dim v As Boolean = False
        ' Example: "abcde,1234567.1234567" has 21 characters, 5 before the comma and 15 after it,
        ' and its dot splits the second part into 7 and 7 characters, so every check passes and
        ' the result is True.
        If t.Length > 10 Then
            If t.Contains(",") Then
                Dim caracteres_antes_coma, caracteres_despues_coma As String
                ' Only the first two pieces of each Split are looked at, so any further commas or
                ' dots are ignored.
                caracteres_antes_coma = Split(t, ",")(0)
                caracteres_despues_coma = Split(t, ",")(1)

                If caracteres_antes_coma.Length > 4 And caracteres_despues_coma.Length > 4 Then
                    If caracteres_despues_coma.Contains(".") Then
                        If Split(caracteres_despues_coma, ".")(0).Length > 6 And Split(caracteres_despues_coma, ".")(1).Length > 6 Then
                            v = True
                        End If
                    End If
                End If
            End If
        End If
        ' A failed check always shows MSG14 before returning, so callers do not need to report it
        ' themselves.
        If Not v Then
            MsgBox(MSG14, 0, "error")
        End If
        Return v
    End Function

    'Para si ha expirado la licencia
    Private Sub ShowExpiredNoticeAndClose(sender As System.Object, e As System.EventArgs) Handles Me.Shown

        ' The notice is modal, and the form closes once it is dismissed, whatever result the
        ' dialog returns.
        If Not IsLicenseValid() Then
            Dim frm As Avisos.frmModCaducado
            frm = New Avisos.frmModCaducado(_mainConnection, _userName, _userPassword, _resizer, TranslationLanguage)
            Dim result As DialogResult

            result = frm.ShowDialog()
            Me.Close()
        End If

    End Sub
    'Para si ha expirado la licencia
    Private Function IsLicenseValid() As Boolean
        Dim util As Utilidades1
        Dim ok As Boolean

        util = New Utilidades1(_database, _userName, _userPassword, ClientCode2, Application.StartupPath)
        Dim tipo_licencia As String = util.ObtenerTipoLic()

        ' Only TIPO_LICENCIA_NORMAL goes through the date check; NO_EXISTE and any other type
        ' count as valid.
        ok = True
        If tipo_licencia = TIPO_LICENCIA_NORMAL Then
            ok = util.ComprobarFechas(tipo_licencia)
        End If
        If tipo_licencia = NO_EXISTE Then
            'No hacemos nada, solo que deje hacer
            ok = True
        End If
        Return ok
    End Function

    Private Sub OpenAppointmentsReport(sender As System.Object, e As System.EventArgs) Handles cmdCitasPerdidas.Click

        Dim frm As frmFechas
        Dim result As DialogResult
        Dim pos As Point
        Dim tam_crist As Size

        frm = New frmFechas(_mainConnection, _userName, _userPassword, _resizer, TranslationLanguage)
        result = frm.ShowDialog()

        ' A cancelled date dialog leaves the report connection untouched.
        If result = DialogResult.OK Then

            ' Places the listing 75 pixels right of and 25 pixels below the button frame, in
            ' screen terms taken from the form's own position.
            pos = New Point(Me.Left + fr_botones.Left + 75, Me.Top + fr_cabecera.Top + fr_botones.Top + 25)
            tam_crist = fr_botones.Size

            ' AbroConexionInformes runs before _reportConnection is opened, and the connection is
            ' closed again once the listing has been built.
            AbroConexionInformes()
            _reportConnection.Open()

            Dim lista As New Listados_Estadisticas_Stock_Agenda_Bonos.Listados_Agenda_Bonos(_mainConnection, _reportConnection, pos, tam_crist, _colorizer, _resizer, TranslationLanguage, ClientCode2, IsMigration)
            ' Passes the start and end times and the client chosen in the date dialog, and asks
            ' for the lost-appointments listing.
            lista.CrearListadoCitas(CITAS_PERDIDAS, frm.fec_hora_inicio, frm.fec_hora_final, frm.clie)
            _reportConnection.Close()
        End If

    End Sub

    Private Sub OpenAppointmentsReportAlt(sender As System.Object, e As System.EventArgs) Handles cmdCitasPendientes.Click

        Dim frm As frmFechas
        Dim result As DialogResult
        Dim pos As Point
        Dim tam_crist As Size

        frm = New frmFechas(_mainConnection, _userName, _userPassword, _resizer, TranslationLanguage)
        result = frm.ShowDialog()

        If result = DialogResult.OK Then

            pos = New Point(Me.Left + fr_botones.Left + 75, Me.Top + fr_cabecera.Top + fr_botones.Top + 25)
            tam_crist = fr_botones.Size

            AbroConexionInformes()
            _reportConnection.Open()
            Dim lista As New Listados_Estadisticas_Stock_Agenda_Bonos.Listados_Agenda_Bonos(_mainConnection, _reportConnection, pos, tam_crist, _colorizer, _resizer, TranslationLanguage, ClientCode2, IsMigration)
            ' Differs from the lost-appointments handler only in asking for CITAS_PENDIENTES.
            lista.CrearListadoCitas(CITAS_PENDIENTES, frm.fec_hora_inicio, frm.fec_hora_final, frm.clie)
            _reportConnection.Close()
        End If
    End Sub

    Private Sub UpdateClock(sender As Object, e As EventArgs) Handles tmrHora.Tick
        Dim ant As String

        ' The time label is rewritten on every tick, using the FORM_HORA format.
        lblHora.Text = DateTime.Now.ToString(FORM_HORA)
        ant = lblFecha.Text
        lblFecha.BackColor = Color.White
        ' IsNotToday is True when the date text no longer matches today's long date, for example
        ' after midnight. lblFecha must hold ToLongDateString text for the match to work.
        If DateTime.Now.ToLongDateString <> ant Then
            IsNotToday = True
            lblFecha.BackColor = Color.White
        Else
            IsNotToday = False
            If lblFecha.BackColor = Color.White Then
                lblFecha.BackColor = Color.Yellow
            Else
                lblFecha.BackColor = Color.White
            End If
        End If
    End Sub

    Private Sub OnTestTimerTick(sender As Object, e As EventArgs) Handles Timer_prueba.Tick
    End Sub

    Private Sub SendWhatsAppMessage(sender As Object, e As EventArgs)
        Dim msg As String

        msg = MensajeWA()
        Dim f As EnvioMensajes.frmMensaje
        ' The client label's Tag goes to the dialog together with the reminder text, and the
        ' dialog result is not used afterwards.
        f = New EnvioMensajes.frmMensaje(_mainConnection, _userName, _userPassword, _resizer, TranslationLanguage, lblNomCliente.Tag, msg)
        Dim result As DialogResult

        result = f.ShowDialog()
    End Sub

    Public Function MensajeWA() As String
        ' LoadClientData runs before any label is read; lblFecha.Tag must convert to Date, or the
        ' assignment throws.
        LoadClientData()
        Dim fecha As Date
        fecha = lblFecha.Tag
        ' The text joins the client name, ContactEmail, the short date, the time label and
        ' ContactEmail2 in that order.
        Return lblNomCliente.Text & ", le recordamos su cita de " & ContactEmail & " para el día " & fecha.ToString(FORM_FECHACORTA) & " a las " & lbl_hora.Text & ". Contacto: " & ContactEmail2
    End Function


    Private Sub SendWhatsAppIfChecked(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' Sending happens only when the box becomes checked. Unchecking does nothing, so sending
        ' again needs an uncheck and a recheck.
        If CheckBox1.Checked Then
            Dim msg As String

            msg = MensajeWA()
            Dim f As EnvioMensajes.frmMensaje
            f = New EnvioMensajes.frmMensaje(_mainConnection, _userName, _userPassword, _resizer, TranslationLanguage, lblNomCliente.Tag, msg)
            Dim result As DialogResult

            result = f.ShowDialog()
        End If
    End Sub

End Class
