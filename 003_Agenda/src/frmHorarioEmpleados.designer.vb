Partial Class frmHorarioEmpleados
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Activado As New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fr_SeparacionH1 = New System.Windows.Forms.Panel()
        Me.fr_botones = New System.Windows.Forms.Panel()
        Me.BotonAyuda1 = New BotonAyuda.BotonAyuda()
        Me.cmd_Ayuda = New System.Windows.Forms.Button()
        Me.cmd_Salir = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdAceptar = New System.Windows.Forms.Button()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.ImagenTitulo = New System.Windows.Forms.Button()
        Me.fr_cabecera = New System.Windows.Forms.Panel()
        Me.Frame4 = New System.Windows.Forms.Panel()
        Me.lbIdiomas = New System.Windows.Forms.ListBox()
        Me.fr_Zoom4 = New System.Windows.Forms.Button()
        Me.fr_Zoom3 = New System.Windows.Forms.Button()
        Me.fr_Zoom2 = New System.Windows.Forms.Button()
        Me.fr_Zoom1 = New System.Windows.Forms.Button()
        Me.Bandera = New System.Windows.Forms.PictureBox()
        Me.frHijo = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.panelEmpleados = New PanelTactil.PanelTactil()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.opt15 = New System.Windows.Forms.RadioButton()
        Me.opt30 = New System.Windows.Forms.RadioButton()
        Me.opt10 = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblInfo_Zoom2 = New System.Windows.Forms.Label()
        Me.lblInfo_bandera = New System.Windows.Forms.Label()
        Me.LblInfo_Zoom1 = New System.Windows.Forms.Label()
        Me.LblInfo_Zoom4 = New System.Windows.Forms.Label()
        Me.LblInfo_Zoom3 = New System.Windows.Forms.Label()
        Me.tmrIdiomas = New System.Windows.Forms.Timer(Me.components)
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.grid_Empleados = New System.Windows.Forms.DataGridView()
        Me.lblDia = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtHastaMinutos = New System.Windows.Forms.ComboBox()
        Me.txtDesdeMinutos = New System.Windows.Forms.ComboBox()
        Me.txtHasta = New System.Windows.Forms.ComboBox()
        Me.txtDesde = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Nombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Apellidos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Dia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hora_entrada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hora_salida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Eliminar = New System.Windows.Forms.DataGridViewImageColumn()
        Me.CodigoHorario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblEmpleado = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SuspendLayout()
        Me.fr_cabecera.Location = New System.Drawing.Point(0, 0)
        Me.fr_cabecera.Size = New System.Drawing.Size(1000, 70)
        Me.fr_cabecera.Name = "fr_cabecera"
        Me.ImagenTitulo.Location = New System.Drawing.Point(5, 5)
        Me.ImagenTitulo.Size = New System.Drawing.Size(60, 60)
        Me.ImagenTitulo.Name = "ImagenTitulo"
        Me.lblTitulo.Location = New System.Drawing.Point(70, 20)
        Me.lblTitulo.Size = New System.Drawing.Size(500, 30)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Text = "Horarios de empleados"
        Me.lblTitulo.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold)
        Me.Bandera.Location = New System.Drawing.Point(940, 10)
        Me.Bandera.Size = New System.Drawing.Size(50, 35)
        Me.Bandera.Name = "Bandera"
        Me.lblInfo_bandera.Location = New System.Drawing.Point(860, 48)
        Me.lblInfo_bandera.Size = New System.Drawing.Size(130, 18)
        Me.lblInfo_bandera.Name = "lblInfo_bandera"
        Me.lblInfo_bandera.Text = "Configuración regional"
        Me.lblInfo_bandera.Visible = False
        Me.Frame4.Location = New System.Drawing.Point(580, 5)
        Me.Frame4.Size = New System.Drawing.Size(270, 60)
        Me.Frame4.Name = "Frame4"
        Me.lbIdiomas.Location = New System.Drawing.Point(0, 62)
        Me.lbIdiomas.Size = New System.Drawing.Size(120, 40)
        Me.lbIdiomas.Name = "lbIdiomas"
        Me.lbIdiomas.Visible = False
        Me.fr_Zoom1.Location = New System.Drawing.Point(5, 5)
        Me.fr_Zoom1.Size = New System.Drawing.Size(50, 50)
        Me.fr_Zoom1.Name = "fr_Zoom1"
        Me.LblInfo_Zoom1.Location = New System.Drawing.Point(580, 48)
        Me.LblInfo_Zoom1.Size = New System.Drawing.Size(120, 18)
        Me.LblInfo_Zoom1.Name = "LblInfo_Zoom1"
        Me.LblInfo_Zoom1.Visible = False
        Me.fr_Zoom2.Location = New System.Drawing.Point(60, 5)
        Me.fr_Zoom2.Size = New System.Drawing.Size(50, 50)
        Me.fr_Zoom2.Name = "fr_Zoom2"
        Me.LblInfo_Zoom2.Location = New System.Drawing.Point(635, 48)
        Me.LblInfo_Zoom2.Size = New System.Drawing.Size(120, 18)
        Me.LblInfo_Zoom2.Name = "LblInfo_Zoom2"
        Me.LblInfo_Zoom2.Visible = False
        Me.fr_Zoom3.Location = New System.Drawing.Point(115, 5)
        Me.fr_Zoom3.Size = New System.Drawing.Size(50, 50)
        Me.fr_Zoom3.Name = "fr_Zoom3"
        Me.LblInfo_Zoom3.Location = New System.Drawing.Point(690, 48)
        Me.LblInfo_Zoom3.Size = New System.Drawing.Size(120, 18)
        Me.LblInfo_Zoom3.Name = "LblInfo_Zoom3"
        Me.LblInfo_Zoom3.Visible = False
        Me.fr_Zoom4.Location = New System.Drawing.Point(170, 5)
        Me.fr_Zoom4.Size = New System.Drawing.Size(50, 50)
        Me.fr_Zoom4.Name = "fr_Zoom4"
        Me.LblInfo_Zoom4.Location = New System.Drawing.Point(745, 48)
        Me.LblInfo_Zoom4.Size = New System.Drawing.Size(120, 18)
        Me.LblInfo_Zoom4.Name = "LblInfo_Zoom4"
        Me.LblInfo_Zoom4.Visible = False
        Me.Frame4.Controls.AddRange(New System.Windows.Forms.Control() {Me.fr_Zoom1, Me.fr_Zoom2, Me.fr_Zoom3, Me.fr_Zoom4, Me.lbIdiomas})
        Me.fr_cabecera.Controls.AddRange(New System.Windows.Forms.Control() {Me.ImagenTitulo, Me.lblTitulo, Me.Frame4, Me.Bandera, Me.lblInfo_bandera, Me.LblInfo_Zoom1, Me.LblInfo_Zoom2, Me.LblInfo_Zoom3, Me.LblInfo_Zoom4})
        Me.fr_SeparacionH1.Location = New System.Drawing.Point(0, 70)
        Me.fr_SeparacionH1.Size = New System.Drawing.Size(1000, 4)
        Me.fr_SeparacionH1.Name = "fr_SeparacionH1"
        Me.frHijo.Location = New System.Drawing.Point(0, 76)
        Me.frHijo.Size = New System.Drawing.Size(1000, 540)
        Me.frHijo.Name = "frHijo"
        Me.Panel4.Location = New System.Drawing.Point(5, 5)
        Me.Panel4.Size = New System.Drawing.Size(330, 530)
        Me.Panel4.Name = "Panel4"
        Me.Label4.Location = New System.Drawing.Point(5, 5)
        Me.Label4.Size = New System.Drawing.Size(320, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Empleados"
        Me.panelEmpleados.Location = New System.Drawing.Point(5, 30)
        Me.panelEmpleados.Size = New System.Drawing.Size(320, 495)
        Me.panelEmpleados.Name = "panelEmpleados"
        Me.panelEmpleados.NumColumnasPanelInterno = CType(2, Short)
        Me.panelEmpleados.NumFilasPanelInterno = CType(4, Short)
        Me.Panel4.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label4, Me.panelEmpleados})
        Me.Panel5.Location = New System.Drawing.Point(340, 5)
        Me.Panel5.Size = New System.Drawing.Size(655, 530)
        Me.Panel5.Name = "Panel5"
        Me.PictureBox1.Location = New System.Drawing.Point(5, 5)
        Me.PictureBox1.Size = New System.Drawing.Size(80, 80)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.GroupBox1.Location = New System.Drawing.Point(90, 5)
        Me.GroupBox1.Size = New System.Drawing.Size(560, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Text = "Empleado"
        Me.lblEmpleado.Location = New System.Drawing.Point(10, 25)
        Me.lblEmpleado.Size = New System.Drawing.Size(540, 40)
        Me.lblEmpleado.Name = "lblEmpleado"
        Me.lblEmpleado.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1.Controls.Add(Me.lblEmpleado)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 90)
        Me.GroupBox2.Size = New System.Drawing.Size(645, 120)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Text = "Horario del día"
        Me.RadioButton1.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton1.Size = New System.Drawing.Size(88, 22)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Text = Dias(1)
        Me.RadioButton2.Location = New System.Drawing.Point(100, 20)
        Me.RadioButton2.Size = New System.Drawing.Size(88, 22)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Text = Dias(2)
        Me.RadioButton3.Location = New System.Drawing.Point(190, 20)
        Me.RadioButton3.Size = New System.Drawing.Size(88, 22)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Text = Dias(3)
        Me.RadioButton4.Location = New System.Drawing.Point(280, 20)
        Me.RadioButton4.Size = New System.Drawing.Size(88, 22)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Text = Dias(4)
        Me.RadioButton5.Location = New System.Drawing.Point(370, 20)
        Me.RadioButton5.Size = New System.Drawing.Size(88, 22)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Text = Dias(5)
        Me.RadioButton6.Location = New System.Drawing.Point(460, 20)
        Me.RadioButton6.Size = New System.Drawing.Size(88, 22)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Text = Dias(6)
        Me.RadioButton7.Location = New System.Drawing.Point(550, 20)
        Me.RadioButton7.Size = New System.Drawing.Size(88, 22)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Text = Dias(7)
        Me.lblDia.Location = New System.Drawing.Point(10, 50)
        Me.lblDia.Size = New System.Drawing.Size(150, 22)
        Me.lblDia.Name = "lblDia"
        Me.Label18.Location = New System.Drawing.Point(170, 52)
        Me.Label18.Size = New System.Drawing.Size(50, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Desde:"
        Me.txtDesde.Location = New System.Drawing.Point(220, 50)
        Me.txtDesde.Size = New System.Drawing.Size(70, 21)
        Me.txtDesde.Name = "txtDesde"
        Me.txtDesdeMinutos.Location = New System.Drawing.Point(295, 50)
        Me.txtDesdeMinutos.Size = New System.Drawing.Size(50, 21)
        Me.txtDesdeMinutos.Name = "txtDesdeMinutos"
        Me.Label19.Location = New System.Drawing.Point(360, 52)
        Me.Label19.Size = New System.Drawing.Size(50, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Hasta:"
        Me.txtHasta.Location = New System.Drawing.Point(410, 50)
        Me.txtHasta.Size = New System.Drawing.Size(70, 21)
        Me.txtHasta.Name = "txtHasta"
        Me.txtHastaMinutos.Location = New System.Drawing.Point(485, 50)
        Me.txtHastaMinutos.Size = New System.Drawing.Size(50, 21)
        Me.txtHastaMinutos.Name = "txtHastaMinutos"
        Me.Label32.Location = New System.Drawing.Point(10, 85)
        Me.Label32.Size = New System.Drawing.Size(60, 20)
        Me.Label32.Name = "Label32"
        Me.Label32.Text = "Tramos:"
        Me.Label33.Location = New System.Drawing.Point(350, 85)
        Me.Label33.Size = New System.Drawing.Size(280, 20)
        Me.Label33.Name = "Label33"
        Me.Label33.Text = "Sin horas el día queda sin activar"
        Me.opt10.Location = New System.Drawing.Point(75, 83)
        Me.opt10.Size = New System.Drawing.Size(80, 22)
        Me.opt10.Name = "opt10"
        Me.opt10.Text = "10 min"
        Me.opt15.Location = New System.Drawing.Point(160, 83)
        Me.opt15.Size = New System.Drawing.Size(80, 22)
        Me.opt15.Name = "opt15"
        Me.opt15.Text = "15 min"
        Me.opt15.Checked = True
        Me.opt30.Location = New System.Drawing.Point(245, 83)
        Me.opt30.Size = New System.Drawing.Size(80, 22)
        Me.opt30.Name = "opt30"
        Me.opt30.Text = "30 min"
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.RadioButton1, Me.RadioButton2, Me.RadioButton3, Me.RadioButton4, Me.RadioButton5, Me.RadioButton6, Me.RadioButton7, Me.lblDia, Me.Label18, Me.txtDesde, Me.txtDesdeMinutos, Me.Label19, Me.txtHasta, Me.txtHastaMinutos, Me.Label32, Me.Label33, Me.opt10, Me.opt15, Me.opt30})
        Me.Panel3.Location = New System.Drawing.Point(5, 215)
        Me.Panel3.Size = New System.Drawing.Size(645, 30)
        Me.Panel3.Name = "Panel3"
        Me.Label3.Location = New System.Drawing.Point(0, 5)
        Me.Label3.Size = New System.Drawing.Size(300, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Horario semanal"
        Me.Label5.Location = New System.Drawing.Point(310, 5)
        Me.Label5.Size = New System.Drawing.Size(330, 20)
        Me.Label5.Name = "Label5"
        Me.Panel3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.Label5})
        Me.grid_Empleados.Location = New System.Drawing.Point(5, 250)
        Me.grid_Empleados.Size = New System.Drawing.Size(645, 275)
        Me.grid_Empleados.Name = "grid_Empleados"
        Me.grid_Empleados.AllowUserToAddRows = False
        Me.grid_Empleados.ReadOnly = True
        Me.grid_Empleados.RowHeadersVisible = False
        Me.grid_Empleados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dia.Name = "indice"
        Me.Dia.HeaderText = "Día"
        Me.Nombre.Name = "Nombre"
        Me.Nombre.HeaderText = "Nombre"
        Me.Apellidos.Name = "Apellido1"
        Me.Apellidos.HeaderText = "Apellidos"
        Me.hora_entrada.Name = "MañanaDesde"
        Me.hora_entrada.HeaderText = "Entrada"
        Me.hora_salida.Name = "MañanaHasta"
        Me.hora_salida.HeaderText = "Salida"
        Activado.Name = "Activado"
        Activado.HeaderText = "Activado"
        Me.CodigoHorario.Name = "CodigoHorario"
        Me.CodigoHorario.HeaderText = "Código"
        Me.CodigoHorario.Visible = False
        Me.Eliminar.Name = "Eliminar"
        Me.Eliminar.HeaderText = ""
        Me.Eliminar.Visible = False
        Me.grid_Empleados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Dia, Me.Nombre, Me.Apellidos, Me.hora_entrada, Me.hora_salida, Activado, Me.CodigoHorario, Me.Eliminar})
        Me.Panel5.Controls.AddRange(New System.Windows.Forms.Control() {Me.PictureBox1, Me.GroupBox1, Me.GroupBox2, Me.Panel3, Me.grid_Empleados})
        Me.frHijo.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel4, Me.Panel5})
        Me.fr_botones.Location = New System.Drawing.Point(0, 620)
        Me.fr_botones.Size = New System.Drawing.Size(1000, 70)
        Me.fr_botones.Name = "fr_botones"
        Me.BotonAyuda1.Location = New System.Drawing.Point(5, 5)
        Me.BotonAyuda1.Size = New System.Drawing.Size(60, 60)
        Me.BotonAyuda1.Name = "BotonAyuda1"
        Me.cmd_Ayuda.Location = New System.Drawing.Point(560, 10)
        Me.cmd_Ayuda.Size = New System.Drawing.Size(100, 50)
        Me.cmd_Ayuda.Name = "cmd_Ayuda"
        Me.cmd_Ayuda.Text = "&Ayuda"
        Me.cmdAceptar.Location = New System.Drawing.Point(670, 10)
        Me.cmdAceptar.Size = New System.Drawing.Size(100, 50)
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.Text = "&Aceptar"
        Me.cmdCancelar.Location = New System.Drawing.Point(780, 10)
        Me.cmdCancelar.Size = New System.Drawing.Size(100, 50)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmd_Salir.Location = New System.Drawing.Point(890, 10)
        Me.cmd_Salir.Size = New System.Drawing.Size(100, 50)
        Me.cmd_Salir.Name = "cmd_Salir"
        Me.cmd_Salir.Text = "&Salir"
        Me.fr_botones.Controls.AddRange(New System.Windows.Forms.Control() {Me.BotonAyuda1, Me.cmd_Ayuda, Me.cmdAceptar, Me.cmdCancelar, Me.cmd_Salir})
        Me.tmrIdiomas.Interval = 2000
        Me.ClientSize = New System.Drawing.Size(1000, 690)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.fr_cabecera, Me.fr_SeparacionH1, Me.frHijo, Me.fr_botones})
        Me.Name = "frmHorarioEmpleados"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Horarios de empleados"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents fr_SeparacionH1 As System.Windows.Forms.Panel
    Friend WithEvents fr_botones As System.Windows.Forms.Panel
    Friend WithEvents BotonAyuda1 As BotonAyuda.BotonAyuda
    Friend WithEvents cmd_Ayuda As System.Windows.Forms.Button
    Friend WithEvents cmd_Salir As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents ImagenTitulo As System.Windows.Forms.Button
    Friend WithEvents fr_cabecera As System.Windows.Forms.Panel
    Friend WithEvents Frame4 As System.Windows.Forms.Panel
    Friend WithEvents lbIdiomas As System.Windows.Forms.ListBox
    Friend WithEvents fr_Zoom4 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom3 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom2 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom1 As System.Windows.Forms.Button
    Friend WithEvents Bandera As System.Windows.Forms.PictureBox
    Friend WithEvents frHijo As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents panelEmpleados As PanelTactil.PanelTactil
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents opt15 As System.Windows.Forms.RadioButton
    Friend WithEvents opt30 As System.Windows.Forms.RadioButton
    Friend WithEvents opt10 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LblInfo_Zoom2 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_bandera As System.Windows.Forms.Label
    Friend WithEvents LblInfo_Zoom1 As System.Windows.Forms.Label
    Friend WithEvents LblInfo_Zoom4 As System.Windows.Forms.Label
    Friend WithEvents LblInfo_Zoom3 As System.Windows.Forms.Label
    Friend WithEvents tmrIdiomas As System.Windows.Forms.Timer
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents grid_Empleados As System.Windows.Forms.DataGridView
    Friend WithEvents lblDia As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtHastaMinutos As System.Windows.Forms.ComboBox
    Friend WithEvents txtDesdeMinutos As System.Windows.Forms.ComboBox
    Friend WithEvents txtHasta As System.Windows.Forms.ComboBox
    Friend WithEvents txtDesde As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Nombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Apellidos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hora_entrada As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hora_salida As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
