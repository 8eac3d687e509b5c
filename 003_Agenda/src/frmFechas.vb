''' <summary>
''' Pide el periodo (y, si se quiere, el cliente) de un listado de citas. Devuelve OK con
''' fec_hora_inicio, fec_hora_final y clie (0: todos los clientes).
''' </summary>
Public Class frmFechas
    Inherits System.Windows.Forms.Form

    Public fec_hora_inicio As Date
    Public fec_hora_final As Date
    ''' <summary>
    ''' Stays 0, meaning all clients, unless a client is picked.
    ''' </summary>
    Public clie As Long = 0

    ''' <summary>
    ''' Kept only for the client search.
    ''' </summary>
    Private conexion As OleDb.OleDbConnection

    Friend WithEvents lblDesde As System.Windows.Forms.Label
    Friend WithEvents lblHasta As System.Windows.Forms.Label
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents dtpDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdBuscarCliente As System.Windows.Forms.Button
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button

    Public Sub New(ByVal con As OleDb.OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tam As Utilidades.Redimensionar, ByVal idioma As String)
        conexion = con
        InitializeComponent()
        Dim colorear As New Utilidades.Colorear(con, disco, proc, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & "." & Me.GetType.ToString)
        colorear.ColorearFormulario(Me)
        If idioma <> "Español" Then
            Dim i As New Utilidades.Idiomas
            i.TraducirFormulario(con, Me)
        End If
    End Sub

    Private Sub InitializeComponent()
        Me.lblDesde = New System.Windows.Forms.Label()
        Me.lblHasta = New System.Windows.Forms.Label()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.dtpDesde = New System.Windows.Forms.DateTimePicker()
        Me.dtpHasta = New System.Windows.Forms.DateTimePicker()
        Me.cmdBuscarCliente = New System.Windows.Forms.Button()
        Me.cmdAceptar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblDesde.Location = New System.Drawing.Point(12, 15) : Me.lblDesde.Size = New System.Drawing.Size(90, 20) : Me.lblDesde.Text = "Desde:" : Me.lblDesde.Name = "lblDesde"
        Me.lblHasta.Location = New System.Drawing.Point(12, 45) : Me.lblHasta.Size = New System.Drawing.Size(90, 20) : Me.lblHasta.Text = "Hasta:" : Me.lblHasta.Name = "lblHasta"
        Me.dtpDesde.Location = New System.Drawing.Point(110, 12) : Me.dtpDesde.Size = New System.Drawing.Size(220, 20) : Me.dtpDesde.Name = "dtpDesde"
        Me.dtpHasta.Location = New System.Drawing.Point(110, 42) : Me.dtpHasta.Size = New System.Drawing.Size(220, 20) : Me.dtpHasta.Name = "dtpHasta"
        Me.lblCliente.Location = New System.Drawing.Point(12, 78) : Me.lblCliente.Size = New System.Drawing.Size(200, 20) : Me.lblCliente.Text = "Todos los clientes" : Me.lblCliente.Name = "lblCliente"
        Me.cmdBuscarCliente.Location = New System.Drawing.Point(220, 74) : Me.cmdBuscarCliente.Size = New System.Drawing.Size(110, 26) : Me.cmdBuscarCliente.Text = "Cliente..." : Me.cmdBuscarCliente.Name = "cmdBuscarCliente"
        Me.cmdAceptar.Location = New System.Drawing.Point(110, 115) : Me.cmdAceptar.Size = New System.Drawing.Size(105, 30) : Me.cmdAceptar.Text = "&Aceptar" : Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdCancelar.Location = New System.Drawing.Point(225, 115) : Me.cmdCancelar.Size = New System.Drawing.Size(105, 30) : Me.cmdCancelar.Text = "&Cancelar" : Me.cmdCancelar.Name = "cmdCancelar"
        Me.ClientSize = New System.Drawing.Size(345, 160)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblDesde, Me.lblHasta, Me.dtpDesde, Me.dtpHasta, Me.lblCliente, Me.cmdBuscarCliente, Me.cmdAceptar, Me.cmdCancelar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmFechas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Periodo del listado"
        Me.ResumeLayout(False)
    End Sub

    Private Sub cmdBuscarCliente_Click(sender As Object, e As EventArgs) Handles cmdBuscarCliente.Click
        Dim resultado As String = New Buscar.Clientes().Buscar(conexion)
        ' Buscar devuelve "código-nombre" o un aviso sin guion cuando no se elige ninguno.
        If resultado.Contains("-") AndAlso IsNumeric(Split(resultado, "-")(0)) Then
            ' For example, "12-Ana-Pérez" gives clie 12 and the label "Ana-Pérez", because the
            ' second Split stops after two parts.
            clie = CLng(Split(resultado, "-")(0))
            lblCliente.Text = Split(resultado, "-", 2)(1)
        End If
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        ' The start bound drops the picker's time, so it is midnight of the Desde day.
        fec_hora_inicio = dtpDesde.Value.Date
        ' End bound: midnight of the Hasta day plus one day minus one second, that is 23:59:59 of
        ' that same day, so the whole day is included.
        fec_hora_final = dtpHasta.Value.Date.AddDays(1).AddSeconds(-1)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        ' The public fields keep whatever values they last had.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
