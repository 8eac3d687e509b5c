' Creates a cloud account from the entered email and a random password, shows the returned user id
' and QR image, and, depending on the returned status, starts a session. Starting a session runs
' SaveButtonClick, then IniciarSesion, then guardarNombre, then CargarFechaInicio: the uid and
' email are written to the remote store, the administrator and its connection row are recorded in
' two local databases, and the session frame replaces the login frame. The uid is shared through
' txtIdUsuario and _userId. The rest handles layout on load, focus, label hover colours and
' opening a web page.
Imports System.IO
Imports Newtonsoft.Json

Partial Public Class frmConexionAndroid
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set from the creation result in SaveButtonClick and read back from txtIdUsuario in
    ''' guardarNombre, so both paths see the same uid.
    ''' </summary>
    Private _userId As String

    Friend WithEvents txtIdUsuario As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents picQr As System.Windows.Forms.PictureBox
    Friend WithEvents lblAviso As System.Windows.Forms.Label

    Private Sub SaveButtonClick(sender As Object, e As System.EventArgs) Handles btnGuardar.Click
        If txtEmail.Text.Trim.Length < 6 Then
            MsgBox("Email incorrecto", vbExclamation, "Atención")
            txtEmail.Focus()
        Else
            ' Account creation goes ahead only when ComprobarEmail returns something other than
            ' False.
            If ComprobarEmail(txtEmail.Text) = False Then
                txtEmail.Focus()
            Else

                Dim emailApp As String = txtEmail.Text.Trim()
                Dim apiKey As String = "YOUR_FIREBASE_API_KEY"
                ' Each account gets its own random password, so none is written in the program.
                Dim bytesClave(23) As Byte
                ' 24 random bytes encode to exactly 32 base64 characters with no padding, because
                ' 24 is a multiple of 3.
                Using generadorClave As New System.Security.Cryptography.RNGCryptoServiceProvider()
                    generadorClave.GetBytes(bytesClave)
                End Using
                Dim newPass As String = Convert.ToBase64String(bytesClave)
                ' The notice shows and the button is disabled during the blocking call; the
                ' Finally block restores both on every path, including errors.
                lblAviso.Visible = True
                btnGuardar.Enabled = False
                Try
                    ' Lets the form repaint so the notice is visible before the synchronous
                    ' request blocks the UI thread.
                    Application.DoEvents()

                    Dim r = AzureFirebaseClient.CrearCuentaFirebaseEnAzure(apiKey, emailApp, newPass)

                    ' An empty uid counts as failure whatever the status, and the status and
                    ' detail travel in the exception caught below.
                    If String.IsNullOrWhiteSpace(r.Uid) Then
                        Throw New Exception("No se pudo crear la cuenta. Status=" & r.Status & " | Detalle=" & r.Message)
                    End If

                    txtIdUsuario.Text = r.Uid
                    _userId = r.Uid

                    ' The picture is cleared when no QR comes back, so an image from an earlier
                    ' attempt does not stay on screen.
                    If String.IsNullOrWhiteSpace(r.QrPngBase64) = False Then
                        picQr.Image = DecodeQrImage(r.QrPngBase64)
                    Else
                        picQr.Image = Nothing
                    End If

                    ' "CREADO" starts the session at once, "CUENTA_EXISTENTE" asks first, and any
                    ' other status only tells the user to scan the QR.
                    Select Case r.Status
                        Case "CREADO"
                            IniciarSesion()
                        Case "CUENTA_EXISTENTE"
                            Dim result = MessageBox.Show(r.Message, "Atencion", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If result = DialogResult.Yes Then IniciarSesion()
                        Case Else
                            MessageBox.Show("La cuenta ya está registrada en nuestra base de datos de Firebase." & vbCrLf &
                                                       "Escanee el código QR con su dispositivo Android para asociarlo con la cuenta de Firebase.",
                                                       "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                Catch ex As Exception
                    ' A FormatException from DecodeQrImage also lands here, after the uid has
                    ' already been put into txtIdUsuario and _userId.
                    MessageBox.Show(ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Finally
                    btnGuardar.Enabled = True
                    lblAviso.Visible = False
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Any assembly except "Agenda" is looked for as &lt;name&gt;.dll under bin\debug of the base
    ''' directory; returning Nothing lets the runtime report the load failure as usual.
    ''' </summary>
    Private Function ResolveLocalAssembly(ByVal sender As Object, ByVal args As System.ResolveEventArgs) As System.Reflection.Assembly

        Dim requestedAssembly As New System.Reflection.AssemblyName(args.Name)

        'Check if requested assembly is not the main application

        If requestedAssembly.Name <> "Agenda" Then

            'Load the assembly
            Dim assemblyPath As String = System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "bin\debug", requestedAssembly.Name & ".dll")
            If System.IO.File.Exists(assemblyPath) Then
                Return System.Reflection.Assembly.LoadFrom(assemblyPath)
            End If
        End If
        'If requested assembly is the main application or if assembly is not found, just return Nothing
        Return Nothing
    End Function

    ''' <summary>
    ''' Throws FormatException when the text is not valid base64. The stream stays open, since the
    ''' image reads from it for as long as it lives.
    ''' </summary>
    Private Function DecodeQrImage(base64 As String) As System.Drawing.Image
        Dim bytes As Byte() = Convert.FromBase64String(base64)
        Dim ms As New MemoryStream(bytes)
        Return System.Drawing.Image.FromStream(ms)
    End Function

    ''' <summary>
    ''' Being Async Sub, it cannot be awaited, so IniciarSesion returns before these writes finish.
    ''' </summary>
    Public Async Sub guardarNombre()
        Dim _requestGuid As Guid = Guid.NewGuid()
        Dim _requestGuidText As String = _requestGuid.ToString()
        _userId = txtIdUsuario.Text
        ' The result of this first write is ignored; only the email write decides whether local
        ' records are made.
        Await FuncionesFirebase.GuardarDatos(_userId & "/UUID_Administrador", Variables.UUID_Administrador)

        Dim _saved As Boolean = Await FuncionesFirebase.GuardarDatos(_userId & "/Email", txtEmail.Text)
        If _saved = True Then
            Dim _today As Date = Date.Now.Date
            Dim _databaseFile As String = "agenda.bd"
            Dim _queryText As String

            ' Apostrophes are doubled so an id such as O'x stays one SQL literal; "insert or
            ' ignore" leaves an existing row untouched.
            _queryText = "insert or ignore into Administradores (id_UUID,Enviar_SMS) values ('" & Replace(txtIdUsuario.Text, "'", "''") & "',0)"
            GrabacionBD(_queryText, _databaseFile)

            _databaseFile = "conexiones_smartphones.bd"

            ' The CREATE and the insert appended below travel as one text joined by ";".
            _queryText = "CREATE TABLE if not exists Conectados (id_UUID_Administrador	TEXT,id_UUID_Movil	TEXT	DEFAULT ' ',Email	TEXT	DEFAULT ' ',Fecha_Codigo_QR	TEXT	DEFAULT ' ',Fecha_Ultima_Conexion	TEXT	DEFAULT ' ',	PRIMARY KEY(id_UUID_Administrador))"

            ' No mobile has connected yet, so its id and last connection stay blank; the QR code is
            ' dated today, the date CargarFechaInicio shows.
            _queryText = _queryText & ";insert or ignore into Conectados ("

            _queryText = _queryText &
                                                "id_UUID_Administrador," &
                                                "Email," &
                                                "id_UUID_Movil," &
                                                "Fecha_Codigo_QR," &
                                                "Fecha_Ultima_Conexion)" &
                                                "Values(" &
                                                 "'" & Replace(txtIdUsuario.Text, "'", "''") & "'," &
                                                "'" & Replace(txtEmail.Text, "'", "''") & "'," &
                                                "' '," &
                                                "'" & _today.ToShortDateString & "'," &
                                                "' ')"

            ' Runs against conexiones_smartphones.bd before the create-and-insert text is written.
            Delete_BD_Local("Administradores", "", True, "", _databaseFile)

            GrabacionBD(_queryText, _databaseFile)

            ' Must follow the write above, since it reads the Fecha_Codigo_QR just inserted for
            ' this uid.
            CargarFechaInicio()

            lblsesion2.Text = txtEmail.Text

            ' The session frame takes the login frame's place, so the form size set on load still
            ' fits.
            frNuevo.Visible = False
            frSesionIniciada.Location = frNuevo.Location
            frSesionIniciada.Visible = True

        End If

    End Sub

    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The designer leaves the login frame collapsed under the header: it is laid out below the
        ' header with room for its whole panel, and the form grows to hold it above the bottom bar.
        SeparacionSuperior.Top = 0
        frNuevo.Location = New Point(0, SeparacionSuperior.Bottom)
        frNuevo.Size = New Size(PanelNombre.Right, PanelNombre.Bottom)
        frSesionIniciada.Top = frNuevo.Top
        ' For example, if frNuevo ends at 300 and the bottom bar is 40 high, the client area
        ' becomes 340 high, with the bar placed at 300.
        Me.ClientSize = New Size(Me.ClientSize.Width, frNuevo.Bottom + SeparacionInferior.Height)
        SeparacionInferior.Top = frNuevo.Bottom
    End Sub

    ''' <summary>
    ''' Inicia la sesión del móvil con la cuenta creada: la guarda en el almacén y en las bases locales.
    ''' </summary>
    Private Sub IniciarSesion()
        ' Calls guardarNombre without waiting for it to finish.
        guardarNombre()
    End Sub

    ''' <summary>
    ''' Muestra la fecha del código QR con la que quedó conectado el administrador.
    ''' </summary>
    Private Sub CargarFechaInicio()
        Dim bd As Utilidades.ConexionBD = FuncionesBD.Conexion("conexiones_smartphones.bd")
        ' OleDb binds parameters by position, so the "?" name only marks the slot.
        Dim comando As New System.Data.OleDb.OleDbCommand("SELECT Fecha_Codigo_QR FROM Conectados WHERE id_UUID_Administrador = ?", bd._conexion)
        comando.Parameters.AddWithValue("?", txtIdUsuario.Text)
        Dim fecha As Object = comando.ExecuteScalar()
        ' With no row or a null date, lblSesion keeps whatever it showed before.
        If fecha IsNot Nothing AndAlso Not IsDBNull(fecha) Then lblSesion.Text = CStr(fecha)
        bd._conexion.Close()
    End Sub

    Private Sub CloseButtonClick(sender As Object, e As EventArgs) Handles bt_salir.Click
        Close()

    End Sub

    ''' <summary>
    ''' Both showing the form and clicking Label2 put the cursor in the email box.
    ''' </summary>
    Private Sub FocusEmailHandler(sender As Object, e As EventArgs) Handles Me.Shown, Label2.Click
        txtEmail.Focus()
    End Sub

    Private Sub HighlightSenderYellow(sender As Object, e As EventArgs) Handles Label8.MouseEnter, Label3.MouseEnter
        ' sender is typed Object, so ForeColor is resolved late at run time; both labels share
        ' this handler.
        sender.ForeColor = Color.Yellow
    End Sub

    Private Sub ResetSenderColor(sender As Object, e As EventArgs) Handles Label8.MouseLeave, Label3.MouseLeave
        ' Restores the white colour set aside by HighlightSenderYellow when the pointer leaves.
        sender.ForeColor = Color.White
    End Sub

    Private Sub OpenLinkClick(sender As Object, e As EventArgs) Handles PictureBox1.Click, Label8.Click
        ' The address goes to the shell, which opens it with the default browser; the picture and
        ' the label both trigger it.
        Dim proceso = Process.Start("https://www.proveedor-software.example/agenda-cloud.html")
    End Sub

End Class
