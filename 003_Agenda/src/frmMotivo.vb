' Records an appointment's reason in the H_CITA table for a given date, employee and time range,
' and can then email a confirmation and open a message form. The constructor stores the
' appointment data and builds, colors, translates and sizes the form. The Load handler creates the
' shared ConexionBD `gest`, which the accept handler and both query methods need. On accept, the
' handler picks a free record number and builds a "Field=value," string for the insert. For email,
' consultarProveedor must run before ConformarCorreo, because the message reads the provider
' fields it fills.
Imports Utilidades

Imports System.Data.OleDb
Imports System.IO

Public Class frmMotivo

    Dim conexion As OleDbConnection
    Dim conexionAux As OleDbConnection
    Dim tamaño As Utilidades.Redimensionar
    Dim Colorear As Utilidades.Colorear
    Dim varIniciales As New Utilidades.VariablesIniciales
    Dim disco, proc As String
    Dim anchoInicial As Double
    Dim altoInicial As Double
    Dim idioma As String
    Dim nomOrdenador As String
    Dim nomUsuario As String
    Dim Traducir As Utilidades.Idiomas
    Dim modoDebug As Boolean
    Dim user As String = "usuario"
    Dim modoPrueba As Boolean = False
    Dim horaInicio As String
    Dim horaFin As String
    Dim fechaCita As Date
    Dim _empleado As Integer
    Dim gest As Utilidades.ConexionBD
    Dim emailCliente As String = ""
    Dim nombreComercial As String = ""
    Public nomContacto As String = ""
    Public nomProveedor As String = ""
    Dim emailSMTP1 As String = ""
    Dim emailSMTP2 As String = ""
    Dim emailSMTP3 As String = ""
    Dim CLaveEmail1 As String = ""
    Dim CLaveEmail2 As String = ""
    Dim CLaveEmail3 As String = ""
    Dim servidorSMTP As String = ""
    Dim puertoSMTP As String = ""
    Dim strPlantillaCuerpo As String = ""
    Dim strPlantillaAsunto As String = ""
    Dim emailEnviado As Boolean = False

    ''' <summary>
    ''' Record number used for the insert; a caller can read it after the dialog returns OK.
    ''' </summary>
    Public Property numcita As Long = 0

    ''' <summary>
    ''' The parameter `tamaño` is the target Size and is separate from the Redimensionar field of
    ''' the same name; the hour strings are later written unchanged into Hora and HoraFinal.
    ''' </summary>
    Sub New(ByVal conexion As OleDbConnection, _
            ByVal disco As String, _
            ByVal proc As String, _
            ByVal _tam As Utilidades.Redimensionar, _
            ByVal _idioma As String, _
            ByVal _fechaCita As Date, _
            ByVal _empleado As Integer, _
            ByVal _horaInicio As String, _
            ByVal _HoraFinal As String, _
            ByVal posicion As Point, _
            ByVal tamaño As Size)

        Me.conexion = conexion
        Me.disco = disco
        Me.proc = proc
        Me.tamaño = _tam
        Me.idioma = _idioma
        Me.fechaCita = _fechaCita
        Me._empleado = _empleado
        horaInicio = _horaInicio
        horaFin = _HoraFinal

        lanzarPrincipal(tamaño, posicion)
    End Sub
    ''' <summary>
    ''' Inside this method `tamaño` means the Size parameter, while `Me.tamaño` is the Redimensionar
    ''' helper. InitializeComponent has to run first, because coloring and resizing work on the
    ''' controls it creates.
    ''' </summary>
    Public Sub lanzarPrincipal(ByVal tamaño As Size, ByVal posicion As Point)
        InitializeComponent()

        Colorear = New Utilidades.Colorear(Me.conexion, disco, proc, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & "." & Me.GetType.ToString)
        Colorear.ColorearFormulario(Me)

        ' Keeps the designer size from before CambiarTamaño scales the form to the requested Width
        ' and Height.
        anchoInicial = Me.Width
        altoInicial = Me.Height

        TraducirFormulario()
        Me.tamaño.CambiarTamaño(Me, Me.Width, Me.Height, tamaño.Width, tamaño.Height, True)
        Top = posicion.Y
        Left = posicion.X

    End Sub

    Private Sub TraducirFormulario()

        ' Only a language other than "es-ES" sends the form through Idiomas for translation.
        If Not idioma = "es-ES" Then

            Dim oTraducir As New Utilidades.Idiomas
            oTraducir.TraducirFormulario(Me.conexion, Me)

        End If

    End Sub

    Private Sub cmdAceptarCita_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarCita.Click

        ' An empty reason writes nothing, leaves the dialog open and shows the message in the Else
        ' branch.
        If Not txtMotivo.Text.Length = 0 Then

            ' If the last record number is already taken, the number after the highest ID is used
            ' and the H_CITA counter is set one above it.
            numcita = gest.UltimoRegistro()


            If gest.Existe(numcita) Then

                ' For example, if MaxID returns 40, the appointment gets 41 and the H_CITA counter
                ' is set to 42, because `numcita + 1` is evaluated before the string
                ' concatenation.
                numcita = gest.MaxID() + 1

                gest.Update_BD_Local("H_CITA", "NumCita=" & numcita + 1 & ",", "", False, "1", False, "", "", "", 0)

            End If

            Dim longitud As Long = gest.LongitudCitaDate(Me.fechaCita)
            Dim strOperacion As String = ""

            ' Each field is added as "Name=value," and the string is passed whole to
            ' Insert_BD_Local; when an email address is typed, it is appended to the reason text.
            strOperacion = "NumCita=" & numcita & ","
            strOperacion = strOperacion & "Longitud=" & longitud & ","
            strOperacion = strOperacion & "_Empleado=" & Me._empleado & ","
            If txtEmail.Text.Length > 0 Then

                strOperacion = strOperacion & "Motivo=" & txtMotivo.Text & " Email:" & txtEmail.Text & ","

            Else

                strOperacion = strOperacion & "Motivo=" & txtMotivo.Text & ","

            End If


            strOperacion = strOperacion & "EmailEnviado=" & 0 & ","

            strOperacion = strOperacion & "Hora=" & Me.horaInicio & ","
            strOperacion = strOperacion & "HoraFinal=" & Me.horaFin & ","
            strOperacion = strOperacion & "Fecha=" & Me.fechaCita.ToShortDateString & ","
            strOperacion = strOperacion & "Internet=0" & ","
            strOperacion = strOperacion & "CampañaInternet=0" & ","

            strOperacion = strOperacion & "Linea=1" & ","

            ' The color picked by the user, if any.
            If Not IsNothing(lblColor.Tag) AndAlso Not lblColor.Tag.ToString.Length = 0 Then
                strOperacion = strOperacion & "Color=" & lblColor.Tag & ","
            End If

            'Comprobar que el Color esta vacio, si es asi , añadir un Color en el campo para usarlo en la agenda      

            If IsNothing(lblColor.Tag) OrElse lblColor.Tag.ToString.Length = 0 Then

                Randomize()
                Dim interval As Integer
                ' Rnd returns a value in [0,1), so the result is an integer from 1 to 9; for
                ' example, Rnd = 0.5 gives Int(5.5) = 5, which is PeachPuff.
                interval = Int((9 * Rnd()) + 1)


                Dim oColor As Color = ColorSetValue(interval)

                strOperacion = strOperacion & "Color=" & oColor.ToArgb & ","
            End If

            gest.Insert_BD_Local("H_CITA", strOperacion, "", False, "")

            ' Resets the Tag to the empty state that the random-color branch tests for.
            lblColor.Tag = ""

            If chkEnviarEmail.Checked = True Then
                Dim mimail As String = txtEmail.Text
                ' If the address fails the check, no mail is sent, but the field is still cleared
                ' and the checkbox unchecked below.
                If Me.ComprobarEmail(mimail) Then

                    ' Fills nombreComercial and emailSMTP2, which are used as the sender name and
                    ' by the fallback body in ConformarCorreo.
                    consultarProveedor()

                    Dim envio As New ServicioCorreos.EnviarCorreo(gest, nombreComercial, "Confirmación cita a día " & Me.fechaCita.ToShortDateString, ConformarCorreo(), mimail, Nothing, "<parametro1>", "<parametro2>")
                    Dim res As Integer = envio.EnviarSendGrid()

                End If

                txtEmail.Text = ""
                chkEnviarEmail.Checked = False

            End If


            If chkEnviarWA.Checked Then

                ' Opened modally, so the form does not close until the message form is dismissed.
                Dim f As New EnvioMensajes.frmMensaje(Me.conexion, disco, proc, Me.tamaño, Me.idioma, 0, Me.txtMotivo.Text)
                f.ShowDialog()

            End If

            ' OK marks a saved appointment; the close button returns Ignore instead, so the caller
            ' can tell the two apart.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Else

            MsgBox("Debe justificar el motivo de la cita")

        End If

    End Sub

    Private Sub txtMotivo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMotivo.GotFocus

        txtMotivo.BackColor = Colorear.ObtenerColor_Foco

    End Sub

    Private Sub txtMotivo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMotivo.LostFocus

        txtMotivo.BackColor = Colorear.ObtenercolorTextBox

    End Sub

    Private Function ComprobarEmail(ByVal unMail As String) As Boolean

        Dim resultado As Boolean = False

        If unMail.Length > 5 Then

            If unMail.Contains("@") Then

                Dim parte1 As String = Split(unMail, "@")(0)
                Dim parte2 As String = Split(unMail, "@")(1)
                If parte1.Length > 0 And parte2.Length > 0 Then

                    If parte2.Contains(".") Then

                        If Split(parte2, ".")(0).Length > 0 And Split(parte2, ".")(1).Length > 0 Then
                            resultado = True
                        End If

                    End If

                End If

            End If

        End If

        ' A failed check shows a message box before returning False, so the caller does not need
        ' to warn the user.
        If resultado = False Then

            Dim result = MsgBox("El email no es correcto, compruebe la dirección de correo. El comité electrónico no será enviado hasta que sea corregido " & vbCrLf & vbCrLf & _
                                            "Es igua El método scriptual de correo electrónico a usted", vbOKOnly, "OK")

        End If

        Return resultado

    End Function
    ''' <summary>
    ''' When both template texts are loaded, the result is the body template, then the date and time
    ''' line, then the second template text. Otherwise it is a single line naming the provider and
    ''' emailSMTP2.
    ''' </summary>
    Private Function ConformarCorreo() As String

        consultarPlantilla()

        Dim resultado As String = ""
        If strPlantillaAsunto.Length > 0 And strPlantillaCuerpo.Length > 0 Then

            Dim partes() As String = {"Fecha ", Me.fechaCita.ToShortDateString, "; Hora: ", Me.horaInicio, " Método: esclusivamente usted"}
            resultado = String.Concat(partes)

            resultado = Me.strPlantillaCuerpo & resultado & Me.strPlantillaAsunto


        Else

            Dim partes() As String = {"Proveedor: ", Me.nombreComercial, "; Fecha cita: ", Me.fechaCita.ToShortDateString, "; Hora: ", _
                                   Me.horaInicio, " Es el Método esclusivamente usted ", Me.emailSMTP2, "."}

            resultado = String.Concat(partes)

        End If

        Return resultado

    End Function
    ''' <summary>
    ''' Only the first P_PLANTILLA row is read. The templates load only when Confs\Locucion.txt and
    ''' Confs\Locucion.logo both exist under the startup path and chkEmail equals 1; otherwise both
    ''' fields stay empty and ConformarCorreo uses its fallback text.
    ''' </summary>
    Private Sub consultarPlantilla()

        Dim strSQL As String = "SELECT * FROM P_PLANTILLA"
        Dim sqlLec As DataTableReader = gest.ConsultaBD_DataTableReader(strSQL)

        If sqlLec.Read Then

            Dim Fichero As String = "Locucion"

            If IO.File.Exists(Application.StartupPath & "\Confs\" & Fichero & ".txt") And IO.File.Exists(Application.StartupPath & "\Confs\" & Fichero & ".logo") Then

                If sqlLec("chkEmail") = 1 Then
                    Dim ruta As String = Application.StartupPath & "\Confs\" & Fichero & ".txt"
                    Me.strPlantillaCuerpo = File.ReadAllText(ruta)

                    ruta = Application.StartupPath & "\Confs\" & Fichero & ".logo"
                    Me.strPlantillaAsunto = File.ReadAllText(ruta)

                End If

            End If

        End If

        sqlLec.Close()

    End Sub

    ''' <summary>
    ''' Reads only the first P_PROVEEDOR row, and any DBNull column becomes an empty string.
    ''' </summary>
    Private Sub consultarProveedor()

        Dim sql As DataTableReader = gest.ConsultaBD_DataTableReader("SELECT nomComercial, E_Email, E_Email2, E_Email3, E_Contrasenia1, E_Contrasenia2,  E_Contrasenia3 FROM P_PROVEEDOR")

        If sql.Read Then

            emailSMTP1 = IIf(IsDBNull(sql("E_Email")), "", sql("E_Email"))
            CLaveEmail2 = IIf(IsDBNull(sql("E_Contrasenia2")), "", sql("E_Contrasenia2"))
            CLaveEmail3 = IIf(IsDBNull(sql("E_Contrasenia3")), "", sql("E_Contrasenia3"))
            emailSMTP3 = IIf(IsDBNull(sql("E_Email3")), "", sql("E_Email3"))
            CLaveEmail1 = IIf(IsDBNull(sql("E_Contrasenia1")), "", sql("E_Contrasenia1"))
            emailSMTP2 = IIf(IsDBNull(sql("E_Email2")), "", sql("E_Email2"))
            nombreComercial = IIf(IsDBNull(sql("nomComercial")), "", sql("nomComercial"))

        End If

        sql.Close()

    End Sub

    ''' <summary>
    ''' Maps 1 to 9 to fixed light colors and anything else to AliceBlue; the accept handler only
    ''' passes 1 to 9.
    ''' </summary>
    Private Function ColorSetValue(ByVal interval As Integer) As System.Drawing.Color
        If interval = 1 Then
            Return Color.LightBlue
        ElseIf interval = 2 Then
            Return Color.LightGoldenrodYellow
        ElseIf interval = 3 Then
            Return Color.LightGreen
        ElseIf interval = 4 Then
            Return Color.Coral
        ElseIf interval = 5 Then
            Return Color.PeachPuff
        ElseIf interval = 6 Then
            Return Color.Thistle
        ElseIf interval = 7 Then
            Return Color.Cornsilk
        ElseIf interval = 8 Then
            Return Color.LightCoral
        ElseIf interval = 9 Then
            Return Color.LightSteelBlue
        Else
            Return Color.AliceBlue
        End If
    End Function

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.DialogResult = Windows.Forms.DialogResult.Ignore
        Me.Close()
    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click, lblColor.Click

        Dim ColorCita As New ColorDialog()

        If ColorCita.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' ToArgb returns an integer that is stored as text, for example "-16777216" for black,
            ' so the length check always passes.
            Dim strColor As String = ColorCita.Color.ToArgb

            If strColor.Length > 0 Then

                Me.lblColor.Tag = strColor

            End If


        End If

    End Sub

    Private Sub frmMotivo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Every database call in this form goes through `gest`, so it must exist before any button
        ' handler runs.
        gest = New Utilidades.ConexionBD(Me.conexion)

        ' Places the accept button 5 pixels inside the frame's right edge; with a 500-wide frame
        ' and an 80-wide button, Left becomes 415. The reason box then stretches up to the button,
        ' and the close controls line up against them.
        cmdAceptarCita.Left = fr_motivo.Width - cmdAceptarCita.Width - 5

        txtMotivo.Width = cmdAceptarCita.Left - txtMotivo.Left
        lbl_cerrar.Left = cmdAceptarCita.Left - lbl_cerrar.Width
        lbl_cerrar.Visible = True
        btnCerrar.Left = txtMotivo.Left + txtMotivo.Width - btnCerrar.Width

        fr_motivo.Visible = True
        txtMotivo.Text = ""
        txtMotivo.Focus()

    End Sub
End Class
