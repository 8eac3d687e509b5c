''' <summary>
''' Ventana de una cita de la agenda general: muestra la cita del hueco (o cada una de las que lo
''' comparten) y deja cambiar su horario y su motivo, pedir una cita nueva en el hueco o cambiar de
''' empleado. Devuelve OK cuando se ha hecho algo y Cancel al cerrar.
''' </summary>
Public Class frmModificarCita
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appointment numbers that share the slot, filled by the caller before showing the form;
    ''' cmdSiguiente cycles through them.
    ''' </summary>
    Public Property CitasCompartidas As New List(Of Long)
    Public Property PermitirNuevaCita As Boolean = True
    ''' <summary>
    ''' Read by the caller after OK, to tell "new appointment" apart from a save.
    ''' </summary>
    Public Property NuevaCitaSolicitada As Boolean = False
    ''' <summary>
    ''' Read by the caller after OK, like NuevaCitaSolicitada.
    ''' </summary>
    Public Property cambiarEmpleado As Boolean = False
    ''' <summary>
    ''' The appointment shown and saved; cmdSiguiente moves it through CitasCompartidas.
    ''' </summary>
    Public Property NumeroCitaActual As Long

    Private bd As Utilidades.ConexionBD

    Friend WithEvents lblCita As System.Windows.Forms.Label
    Friend WithEvents cboHoraInicio As System.Windows.Forms.ComboBox
    Friend WithEvents cboHoraFin As System.Windows.Forms.ComboBox
    Friend WithEvents txtMotivo As System.Windows.Forms.TextBox
    Friend WithEvents cmdGuardar As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdNuevaCita As System.Windows.Forms.Button
    Friend WithEvents cmdCambiarEmpleado As System.Windows.Forms.Button
    Friend WithEvents cmdCerrar As System.Windows.Forms.Button

    Public Sub New(ByVal conexion As OleDb.OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tam As Utilidades.Redimensionar, ByVal idioma As String,
                   ByVal fecha As Date, ByVal empleado As Integer, ByVal horaInicio As String, ByVal horaFin As String, ByVal numCita As Long,
                   ByVal posicion As Point, ByVal tamaño As Size)
        ' Every query here runs on bd._conexion.
        bd = New Utilidades.ConexionBD(conexion)
        NumeroCitaActual = numCita
        InitializeComponent()
        Dim colorear As New Utilidades.Colorear(conexion, disco, proc, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & "." & Me.GetType.ToString)
        colorear.ColorearFormulario(Me)
        tam.CambiarTamaño(Me, Me.Width, Me.Height, tamaño.Width, tamaño.Height, False)
        Me.Top = posicion.Y
        Me.Left = posicion.X
        If idioma <> "Español" Then
            Dim i As New Utilidades.Idiomas
            i.TraducirFormulario(conexion, Me)
        End If
        ' Los tramos del día del empleado, del mismo tamaño que el elegido.
        Dim paso As Double = Math.Max(5, (CDate(horaFin) - CDate(horaInicio)).TotalMinutes)
        ' paso is at least 5 minutes. A 10:00–10:20 slot gives 20, while a zero or negative span
        ' gives 5, so the loop below always advances.
        Dim hora As Date = CDate(Constantes.VALOR_DEFECTO_HORA_INICIO)
        ' The end hour is included in both lists.
        While hora <= CDate(Constantes.VALOR_DEFECTO_HORA_FIN)
            cboHoraInicio.Items.Add(hora.ToShortTimeString)
            cboHoraFin.Items.Add(hora.ToShortTimeString)
            hora = hora.AddMinutes(paso)
        End While
        ' Set as plain text, so a time that isn't in the list still shows.
        cboHoraInicio.Text = horaInicio
        cboHoraFin.Text = horaFin
        ' The employee number is kept in lblCita.Tag.
        lblCita.Tag = empleado
    End Sub

    Private Sub InitializeComponent()
        Me.lblCita = New System.Windows.Forms.Label()
        Me.cboHoraInicio = New System.Windows.Forms.ComboBox()
        Me.cboHoraFin = New System.Windows.Forms.ComboBox()
        Me.txtMotivo = New System.Windows.Forms.TextBox()
        Me.cmdGuardar = New System.Windows.Forms.Button()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.cmdNuevaCita = New System.Windows.Forms.Button()
        Me.cmdCambiarEmpleado = New System.Windows.Forms.Button()
        Me.cmdCerrar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblCita.Location = New System.Drawing.Point(10, 10) : Me.lblCita.Size = New System.Drawing.Size(260, 22) : Me.lblCita.Name = "lblCita"
        Me.cboHoraInicio.Location = New System.Drawing.Point(280, 10) : Me.cboHoraInicio.Size = New System.Drawing.Size(80, 21) : Me.cboHoraInicio.Name = "cboHoraInicio"
        Me.cboHoraFin.Location = New System.Drawing.Point(370, 10) : Me.cboHoraFin.Size = New System.Drawing.Size(80, 21) : Me.cboHoraFin.Name = "cboHoraFin"
        Me.txtMotivo.Location = New System.Drawing.Point(10, 40) : Me.txtMotivo.Size = New System.Drawing.Size(775, 20) : Me.txtMotivo.Name = "txtMotivo"
        Me.cmdGuardar.Location = New System.Drawing.Point(10, 70) : Me.cmdGuardar.Size = New System.Drawing.Size(145, 30) : Me.cmdGuardar.Text = "&Guardar" : Me.cmdGuardar.Name = "cmdGuardar"
        Me.cmdSiguiente.Location = New System.Drawing.Point(167, 70) : Me.cmdSiguiente.Size = New System.Drawing.Size(145, 30) : Me.cmdSiguiente.Text = "&Otra cita" : Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdNuevaCita.Location = New System.Drawing.Point(324, 70) : Me.cmdNuevaCita.Size = New System.Drawing.Size(145, 30) : Me.cmdNuevaCita.Text = "&Nueva cita" : Me.cmdNuevaCita.Name = "cmdNuevaCita"
        Me.cmdCambiarEmpleado.Location = New System.Drawing.Point(481, 70) : Me.cmdCambiarEmpleado.Size = New System.Drawing.Size(145, 30) : Me.cmdCambiarEmpleado.Text = "Cambiar &empleado" : Me.cmdCambiarEmpleado.Name = "cmdCambiarEmpleado"
        Me.cmdCerrar.Location = New System.Drawing.Point(638, 70) : Me.cmdCerrar.Size = New System.Drawing.Size(145, 30) : Me.cmdCerrar.Text = "&Cerrar" : Me.cmdCerrar.Name = "cmdCerrar"
        Me.ClientSize = New System.Drawing.Size(795, 110)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCita, Me.cboHoraInicio, Me.cboHoraFin, Me.txtMotivo, Me.cmdGuardar, Me.cmdSiguiente, Me.cmdNuevaCita, Me.cmdCambiarEmpleado, Me.cmdCerrar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmModificarCita"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)
    End Sub

    Private Sub MostrarCita()
        ' If no row matches NumeroCitaActual, the fields keep their earlier values, but the button
        ' visibility below is still refreshed.
        Dim comando As New OleDb.OleDbCommand("SELECT * FROM H_CITA WHERE NumCita = ?", bd._conexion)
        comando.Parameters.AddWithValue("?", NumeroCitaActual)
        Dim tabla As New DataTable()
        Dim adaptador As New OleDb.OleDbDataAdapter(comando)
        adaptador.Fill(tabla)
        If tabla.Rows.Count > 0 Then
            Dim fila As DataRow = tabla.Rows(0)
            lblCita.Text = "Cita " & NumeroCitaActual & " - " & fila("Fecha").ToString
            cboHoraInicio.Text = fila("Hora").ToString
            cboHoraFin.Text = fila("HoraFinal").ToString
            txtMotivo.Text = fila("Motivo").ToString
        End If
        ' "Otra cita" shows only when two or more appointments share the slot.
        cmdSiguiente.Visible = CitasCompartidas.Count > 1
        cmdNuevaCita.Visible = PermitirNuevaCita
    End Sub

    Private Sub frmModificarCita_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MostrarCita()
    End Sub

    Private Sub cmdGuardar_Click(sender As Object, e As EventArgs) Handles cmdGuardar.Click
        ' Only the appointment on display is updated, with the combo texts exactly as typed or
        ' chosen.
        Dim comando As New OleDb.OleDbCommand("UPDATE H_CITA SET Hora = ?, HoraFinal = ?, Motivo = ? WHERE NumCita = ?", bd._conexion)
        comando.Parameters.AddWithValue("?", cboHoraInicio.Text)
        comando.Parameters.AddWithValue("?", cboHoraFin.Text)
        comando.Parameters.AddWithValue("?", txtMotivo.Text)
        comando.Parameters.AddWithValue("?", NumeroCitaActual)
        comando.ExecuteNonQuery()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdSiguiente_Click(sender As Object, e As EventArgs) Handles cmdSiguiente.Click
        Dim i As Integer = CitasCompartidas.IndexOf(NumeroCitaActual)
        ' The index wraps around. With the list [5, 8, 9] and current 9, the index is 2 and (2 +
        ' 1) Mod 3 = 0, which gives 5. A number not in the list gives -1, then 0, so the first
        ' one.
        NumeroCitaActual = CitasCompartidas((i + 1) Mod CitasCompartidas.Count)
        MostrarCita()
    End Sub

    Private Sub cmdNuevaCita_Click(sender As Object, e As EventArgs) Handles cmdNuevaCita.Click
        NuevaCitaSolicitada = True
        ' Returns OK with only this flag set. A save returns OK with both flags False.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCambiarEmpleado_Click(sender As Object, e As EventArgs) Handles cmdCambiarEmpleado.Click
        cambiarEmpleado = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCerrar_Click(sender As Object, e As EventArgs) Handles cmdCerrar.Click
        ' Cancel means nothing was saved from this window.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
