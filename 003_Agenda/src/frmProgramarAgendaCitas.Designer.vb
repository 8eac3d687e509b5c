Partial Class frmProgramarAgendaCitas
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProgramarAgendaCitas))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmd_Ayuda = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmd_Salir = New System.Windows.Forms.Button()
        Me.ImagenTitulo = New System.Windows.Forms.Button()
        Me.fr_cabecera = New System.Windows.Forms.Panel()
        Me.Frame4 = New System.Windows.Forms.Panel()
        Me.lbIdiomas = New System.Windows.Forms.ListBox()
        Me.fr_Zoom4 = New System.Windows.Forms.Button()
        Me.fr_Zoom3 = New System.Windows.Forms.Button()
        Me.fr_Zoom2 = New System.Windows.Forms.Button()
        Me.fr_Zoom1 = New System.Windows.Forms.Button()
        Me.Bandera = New System.Windows.Forms.PictureBox()
        Me.frConfiCita = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.gridServicios = New System.Windows.Forms.DataGridView()
        Me.CodigoServ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodigoCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NombreServ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DuracionServ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Familia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Seleccion = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cmdCancelarConfi = New System.Windows.Forms.Button()
        Me.cmdAceptarConfi = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.listaServicios = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblNomCliente = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.fr_botones = New System.Windows.Forms.Panel()
        Me.fm_boton = New System.Windows.Forms.Panel()
        Me.cmdAceptar = New System.Windows.Forms.Button()
        Me.lblMensajeEliminar = New System.Windows.Forms.Label()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.frHijo = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.gridResumen = New System.Windows.Forms.DataGridView()
        Me.Fecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Hora = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Empleado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Servicio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Duracion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.numcita = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.enviarsms = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.avisocita = New System.Windows.Forms.DataGridViewImageColumn()
        Me.eliminar = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.dtpFecha = New System.Windows.Forms.MonthCalendar()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.gridAgenda = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.fr_SeparacionH1 = New System.Windows.Forms.Panel()
        Me.tmrIdiomas = New System.Windows.Forms.Timer(Me.components)
        Me.lblHora = New System.Windows.Forms.Label()
        Me.fr_cabecera.SuspendLayout()
        Me.Frame4.SuspendLayout()
        CType(Me.Bandera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frConfiCita.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.gridServicios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.fr_botones.SuspendLayout()
        Me.fm_boton.SuspendLayout()
        Me.frHijo.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.gridResumen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.gridAgenda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmd_Ayuda
        '
        Me.cmd_Ayuda.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmd_Ayuda.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmd_Ayuda.Font = New System.Drawing.Font("MS Sans Serif", 10.0!)
        Me.cmd_Ayuda.Image = CType(resources.GetObject("cmd_Ayuda.Image"), System.Drawing.Image)
        Me.cmd_Ayuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd_Ayuda.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmd_Ayuda.Location = New System.Drawing.Point(1592, 4)
        Me.cmd_Ayuda.Name = "cmd_Ayuda"
        Me.cmd_Ayuda.Size = New System.Drawing.Size(80, 82)
        Me.cmd_Ayuda.TabIndex = 7
        Me.cmd_Ayuda.Text = "&Ayuda"
        Me.cmd_Ayuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd_Ayuda.UseVisualStyleBackColor = False
        Me.cmd_Ayuda.Visible = False
        '
        'cmdCancelar
        '
        Me.cmdCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelar.Font = New System.Drawing.Font("MS Sans Serif", 10.0!)
        Me.cmdCancelar.Image = CType(resources.GetObject("cmdCancelar.Image"), System.Drawing.Image)
        Me.cmdCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancelar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCancelar.Location = New System.Drawing.Point(1304, 4)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(140, 82)
        Me.cmdCancelar.TabIndex = 6
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'cmd_Salir
        '
        Me.cmd_Salir.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmd_Salir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmd_Salir.Font = New System.Drawing.Font("MS Sans Serif", 10.0!)
        Me.cmd_Salir.Image = CType(resources.GetObject("cmd_Salir.Image"), System.Drawing.Image)
        Me.cmd_Salir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd_Salir.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmd_Salir.Location = New System.Drawing.Point(1680, 4)
        Me.cmd_Salir.Name = "cmd_Salir"
        Me.cmd_Salir.Size = New System.Drawing.Size(76, 82)
        Me.cmd_Salir.TabIndex = 5
        Me.cmd_Salir.Text = "&Salir"
        Me.cmd_Salir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd_Salir.UseVisualStyleBackColor = False
        '
        'ImagenTitulo
        '
        Me.ImagenTitulo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ImagenTitulo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ImagenTitulo.Image = CType(resources.GetObject("ImagenTitulo.Image"), System.Drawing.Image)
        Me.ImagenTitulo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ImagenTitulo.Location = New System.Drawing.Point(10, 0)
        Me.ImagenTitulo.Name = "ImagenTitulo"
        Me.ImagenTitulo.Size = New System.Drawing.Size(54, 60)
        Me.ImagenTitulo.TabIndex = 61
        Me.ImagenTitulo.UseVisualStyleBackColor = False
        '
        'fr_cabecera
        '
        Me.fr_cabecera.BackColor = System.Drawing.SystemColors.ControlText
        Me.fr_cabecera.Controls.Add(Me.Frame4)
        Me.fr_cabecera.Controls.Add(Me.Bandera)
        Me.fr_cabecera.Controls.Add(Me.frConfiCita)
        Me.fr_cabecera.Controls.Add(Me.ImagenTitulo)
        Me.fr_cabecera.Controls.Add(Me.Panel2)
        Me.fr_cabecera.Controls.Add(Me.fr_botones)
        Me.fr_cabecera.Controls.Add(Me.lblTitulo)
        Me.fr_cabecera.Controls.Add(Me.frHijo)
        Me.fr_cabecera.Location = New System.Drawing.Point(1, 10)
        Me.fr_cabecera.Name = "fr_cabecera"
        Me.fr_cabecera.Size = New System.Drawing.Size(1764, 960)
        Me.fr_cabecera.TabIndex = 0
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Frame4.Controls.Add(Me.lbIdiomas)
        Me.Frame4.Controls.Add(Me.fr_Zoom4)
        Me.Frame4.Controls.Add(Me.fr_Zoom3)
        Me.Frame4.Controls.Add(Me.fr_Zoom2)
        Me.Frame4.Controls.Add(Me.fr_Zoom1)
        Me.Frame4.Location = New System.Drawing.Point(1456, 38)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(300, 1196)
        Me.Frame4.TabIndex = 71
        Me.Frame4.Visible = False
        '
        'lbIdiomas
        '
        Me.lbIdiomas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lbIdiomas.Font = New System.Drawing.Font("MS Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbIdiomas.FormattingEnabled = True
        Me.lbIdiomas.ItemHeight = 21
        Me.lbIdiomas.Items.AddRange(New Object() {"Castellano", "Euskera", "Català", "English", "Deutsch", "Français", "Portuguese"})
        Me.lbIdiomas.Location = New System.Drawing.Point(21, 16)
        Me.lbIdiomas.Name = "lbIdiomas"
        Me.lbIdiomas.Size = New System.Drawing.Size(259, 147)
        Me.lbIdiomas.TabIndex = 1
        '
        'fr_Zoom4
        '
        Me.fr_Zoom4.BackColor = System.Drawing.Color.LightGray
        Me.fr_Zoom4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.fr_Zoom4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.fr_Zoom4.Location = New System.Drawing.Point(17, 241)
        Me.fr_Zoom4.Name = "fr_Zoom4"
        Me.fr_Zoom4.Size = New System.Drawing.Size(262, 131)
        Me.fr_Zoom4.TabIndex = 4
        Me.fr_Zoom4.UseVisualStyleBackColor = False
        Me.fr_Zoom4.Visible = False
        '
        'fr_Zoom3
        '
        Me.fr_Zoom3.BackColor = System.Drawing.Color.Silver
        Me.fr_Zoom3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.fr_Zoom3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.fr_Zoom3.Location = New System.Drawing.Point(17, 178)
        Me.fr_Zoom3.Name = "fr_Zoom3"
        Me.fr_Zoom3.Size = New System.Drawing.Size(262, 60)
        Me.fr_Zoom3.TabIndex = 3
        Me.fr_Zoom3.UseVisualStyleBackColor = False
        Me.fr_Zoom3.Visible = False
        '
        'fr_Zoom2
        '
        Me.fr_Zoom2.BackColor = System.Drawing.Color.DarkGray
        Me.fr_Zoom2.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.fr_Zoom2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.fr_Zoom2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.fr_Zoom2.Location = New System.Drawing.Point(17, 118)
        Me.fr_Zoom2.Name = "fr_Zoom2"
        Me.fr_Zoom2.Size = New System.Drawing.Size(262, 60)
        Me.fr_Zoom2.TabIndex = 2
        Me.fr_Zoom2.UseVisualStyleBackColor = False
        Me.fr_Zoom2.Visible = False
        '
        'fr_Zoom1
        '
        Me.fr_Zoom1.BackColor = System.Drawing.Color.Gray
        Me.fr_Zoom1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.fr_Zoom1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.fr_Zoom1.Location = New System.Drawing.Point(17, 48)
        Me.fr_Zoom1.Name = "fr_Zoom1"
        Me.fr_Zoom1.Size = New System.Drawing.Size(262, 60)
        Me.fr_Zoom1.TabIndex = 1
        Me.fr_Zoom1.UseVisualStyleBackColor = False
        Me.fr_Zoom1.Visible = False
        '
        'Bandera
        '
        Me.Bandera.Image = CType(resources.GetObject("Bandera.Image"), System.Drawing.Image)
        Me.Bandera.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Bandera.Location = New System.Drawing.Point(1550, 8)
        Me.Bandera.Name = "Bandera"
        Me.Bandera.Size = New System.Drawing.Size(36, 32)
        Me.Bandera.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Bandera.TabIndex = 70
        Me.Bandera.TabStop = False
        '
        'frConfiCita
        '
        Me.frConfiCita.Controls.Add(Me.Panel4)
        Me.frConfiCita.Location = New System.Drawing.Point(546, 0)
        Me.frConfiCita.Name = "frConfiCita"
        Me.frConfiCita.Size = New System.Drawing.Size(465, 278)
        Me.frConfiCita.TabIndex = 64
        Me.frConfiCita.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.gridServicios)
        Me.Panel4.Controls.Add(Me.cmdCancelarConfi)
        Me.Panel4.Controls.Add(Me.cmdAceptarConfi)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Location = New System.Drawing.Point(499, 9)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(469, 275)
        Me.Panel4.TabIndex = 18
        '
        'gridServicios
        '
        Me.gridServicios.AllowUserToAddRows = False
        Me.gridServicios.AllowUserToDeleteRows = False
        Me.gridServicios.AllowUserToResizeColumns = False
        Me.gridServicios.AllowUserToResizeRows = False
        Me.gridServicios.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridServicios.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridServicios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridServicios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodigoServ, Me.CodigoCliente, Me.NombreServ, Me.DuracionServ, Me.Familia, Me.Seleccion})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridServicios.DefaultCellStyle = DataGridViewCellStyle2
        Me.gridServicios.Location = New System.Drawing.Point(28, 39)
        Me.gridServicios.Name = "gridServicios"
        Me.gridServicios.RowHeadersVisible = False
        Me.gridServicios.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridServicios.Size = New System.Drawing.Size(412, 157)
        Me.gridServicios.TabIndex = 23
        '
        'CodigoServ
        '
        Me.CodigoServ.DataPropertyName = "codserv"
        Me.CodigoServ.HeaderText = "Código"
        Me.CodigoServ.Name = "CodigoServ"
        Me.CodigoServ.ReadOnly = True
        Me.CodigoServ.Visible = False
        '
        'CodigoCliente
        '
        Me.CodigoCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.CodigoCliente.DataPropertyName = "codcliente"
        Me.CodigoCliente.FillWeight = 5.0!
        Me.CodigoCliente.HeaderText = "Código"
        Me.CodigoCliente.Name = "CodigoCliente"
        Me.CodigoCliente.ReadOnly = True
        '
        'NombreServ
        '
        Me.NombreServ.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.NombreServ.DataPropertyName = "nombren"
        Me.NombreServ.HeaderText = "Servicio"
        Me.NombreServ.Name = "NombreServ"
        Me.NombreServ.ReadOnly = True
        '
        'DuracionServ
        '
        Me.DuracionServ.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DuracionServ.DataPropertyName = "duracion"
        Me.DuracionServ.FillWeight = 5.0!
        Me.DuracionServ.HeaderText = "Duracion"
        Me.DuracionServ.Name = "DuracionServ"
        Me.DuracionServ.ReadOnly = True
        '
        'Familia
        '
        Me.Familia.DataPropertyName = "Familia"
        Me.Familia.HeaderText = "Familia"
        Me.Familia.Name = "Familia"
        Me.Familia.ReadOnly = True
        Me.Familia.Visible = False
        '
        'Seleccion
        '
        Me.Seleccion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Seleccion.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.Seleccion.HeaderText = "Seleccion"
        Me.Seleccion.Name = "Seleccion"
        '
        'cmdCancelarConfi
        '
        Me.cmdCancelarConfi.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmdCancelarConfi.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelarConfi.Image = CType(resources.GetObject("cmdCancelarConfi.Image"), System.Drawing.Image)
        Me.cmdCancelarConfi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancelarConfi.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCancelarConfi.Location = New System.Drawing.Point(299, 206)
        Me.cmdCancelarConfi.Name = "cmdCancelarConfi"
        Me.cmdCancelarConfi.Size = New System.Drawing.Size(140, 52)
        Me.cmdCancelarConfi.TabIndex = 22
        Me.cmdCancelarConfi.Text = "&Cancelar"
        Me.cmdCancelarConfi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancelarConfi.UseVisualStyleBackColor = False
        '
        'cmdAceptarConfi
        '
        Me.cmdAceptarConfi.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmdAceptarConfi.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAceptarConfi.Image = CType(resources.GetObject("cmdAceptarConfi.Image"), System.Drawing.Image)
        Me.cmdAceptarConfi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAceptarConfi.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAceptarConfi.Location = New System.Drawing.Point(28, 206)
        Me.cmdAceptarConfi.Name = "cmdAceptarConfi"
        Me.cmdAceptarConfi.Size = New System.Drawing.Size(145, 52)
        Me.cmdAceptarConfi.TabIndex = 21
        Me.cmdAceptarConfi.Text = "&Aceptar"
        Me.cmdAceptarConfi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAceptarConfi.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("MS Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(28, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(412, 34)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Indique el servicio que desea reservar"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.listaServicios)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.lblNomCliente)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(82, 17)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1667, 50)
        Me.Panel2.TabIndex = 69
        '
        'listaServicios
        '
        Me.listaServicios.Font = New System.Drawing.Font("MS Sans Serif", 12.0!)
        Me.listaServicios.FormattingEnabled = True
        Me.listaServicios.ItemHeight = 21
        Me.listaServicios.Location = New System.Drawing.Point(335, 0)
        Me.listaServicios.Name = "listaServicios"
        Me.listaServicios.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.listaServicios.Size = New System.Drawing.Size(676, 46)
        Me.listaServicios.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS Sans Serif", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(122, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(195, 22)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Servicios elegidos:"
        '
        'lblNomCliente
        '
        Me.lblNomCliente.AutoSize = True
        Me.lblNomCliente.Font = New System.Drawing.Font("MS Sans Serif", 12.0!)
        Me.lblNomCliente.ForeColor = System.Drawing.Color.White
        Me.lblNomCliente.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNomCliente.Location = New System.Drawing.Point(1093, 13)
        Me.lblNomCliente.MaximumSize = New System.Drawing.Size(410, 30)
        Me.lblNomCliente.Name = "lblNomCliente"
        Me.lblNomCliente.Size = New System.Drawing.Size(410, 22)
        Me.lblNomCliente.TabIndex = 3
        Me.lblNomCliente.Text = "..........................."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS Sans Serif", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(843, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(235, 22)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Agenda del cliente: "
        '
        'fr_botones
        '
        Me.fr_botones.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.fr_botones.Controls.Add(Me.fm_boton)
        Me.fr_botones.Controls.Add(Me.cmd_Ayuda)
        Me.fr_botones.Controls.Add(Me.cmd_Salir)
        Me.fr_botones.Location = New System.Drawing.Point(0, 873)
        Me.fr_botones.Name = "fr_botones"
        Me.fr_botones.Size = New System.Drawing.Size(1764, 87)
        Me.fr_botones.TabIndex = 7
        '
        'fm_boton
        '
        Me.fm_boton.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.fm_boton.Controls.Add(Me.cmdCancelar)
        Me.fm_boton.Controls.Add(Me.cmdAceptar)
        Me.fm_boton.Controls.Add(Me.lblMensajeEliminar)
        Me.fm_boton.Location = New System.Drawing.Point(432, -4)
        Me.fm_boton.Name = "fm_boton"
        Me.fm_boton.Size = New System.Drawing.Size(559, 87)
        Me.fm_boton.TabIndex = 20
        Me.fm_boton.Visible = False
        '
        'cmdAceptar
        '
        Me.cmdAceptar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmdAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAceptar.Font = New System.Drawing.Font("MS Sans Serif", 10.0!)
        Me.cmdAceptar.Image = CType(resources.GetObject("cmdAceptar.Image"), System.Drawing.Image)
        Me.cmdAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAceptar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAceptar.Location = New System.Drawing.Point(16, 4)
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.Size = New System.Drawing.Size(157, 82)
        Me.cmdAceptar.TabIndex = 5
        Me.cmdAceptar.Text = "&Aceptar"
        Me.cmdAceptar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAceptar.UseVisualStyleBackColor = False
        '
        'lblMensajeEliminar
        '
        Me.lblMensajeEliminar.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblMensajeEliminar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblMensajeEliminar.Location = New System.Drawing.Point(-609, 10)
        Me.lblMensajeEliminar.Name = "lblMensajeEliminar"
        Me.lblMensajeEliminar.Size = New System.Drawing.Size(1668, 66)
        Me.lblMensajeEliminar.TabIndex = 17
        Me.lblMensajeEliminar.Text = "..............................................................."
        Me.lblMensajeEliminar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMensajeEliminar.Visible = False
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.Font = New System.Drawing.Font("MS Sans Serif", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitulo.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTitulo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitulo.Location = New System.Drawing.Point(550, 13)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(50, 35)
        Me.lblTitulo.TabIndex = 1
        Me.lblTitulo.Text = "Ttulo."
        '
        'frHijo
        '
        Me.frHijo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.frHijo.Controls.Add(Me.Panel3)
        Me.frHijo.Controls.Add(Me.Panel1)
        Me.frHijo.Controls.Add(Me.fr_SeparacionH1)
        Me.frHijo.Location = New System.Drawing.Point(0, 64)
        Me.frHijo.Name = "frHijo"
        Me.frHijo.Size = New System.Drawing.Size(1764, 803)
        Me.frHijo.TabIndex = 3
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.gridResumen)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Location = New System.Drawing.Point(137, 432)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1486, 188)
        Me.Panel3.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS Sans Serif", 11.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(21, 162)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(158, 19)
        Me.Label7.TabIndex = 57
        Me.Label7.Text = "Botones indicativos"
        '
        'gridResumen
        '
        Me.gridResumen.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.gridResumen.AllowUserToAddRows = False
        Me.gridResumen.AllowUserToDeleteRows = False
        Me.gridResumen.AllowUserToResizeColumns = False
        Me.gridResumen.AllowUserToResizeRows = False
        Me.gridResumen.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.gridResumen.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.gridResumen.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridResumen.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.gridResumen.ColumnHeadersHeight = 27
        Me.gridResumen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridResumen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Fecha, Me.Hora, Me.Empleado, Me.Servicio, Me.Duracion, Me.numcita, Me.enviarsms, Me.avisocita, Me.eliminar})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridResumen.DefaultCellStyle = DataGridViewCellStyle4
        Me.gridResumen.GridColor = System.Drawing.Color.WhiteSmoke
        Me.gridResumen.Location = New System.Drawing.Point(21, 35)
        Me.gridResumen.Name = "gridResumen"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.NullValue = Nothing
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridResumen.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.gridResumen.RowHeadersVisible = False
        Me.gridResumen.RowHeadersWidth = 20
        Me.gridResumen.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.gridResumen.RowTemplate.Height = 40
        Me.gridResumen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridResumen.Size = New System.Drawing.Size(1449, 99)
        Me.gridResumen.TabIndex = 18
        '
        'Fecha
        '
        Me.Fecha.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Fecha.DataPropertyName = "fecha"
        DataGridViewCellStyle6.Format = "d"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.Fecha.DefaultCellStyle = DataGridViewCellStyle6
        Me.Fecha.FillWeight = 5.0!
        Me.Fecha.HeaderText = "Fecha"
        Me.Fecha.Name = "Fecha"
        Me.Fecha.ReadOnly = True
        '
        'Hora
        '
        Me.Hora.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Hora.DataPropertyName = "Hora"
        DataGridViewCellStyle7.Format = "t"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.Hora.DefaultCellStyle = DataGridViewCellStyle7
        Me.Hora.FillWeight = 5.0!
        Me.Hora.HeaderText = "Hora"
        Me.Hora.Name = "Hora"
        Me.Hora.ReadOnly = True
        '
        'Empleado
        '
        Me.Empleado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Empleado.DataPropertyName = "nomClienteaviso"
        Me.Empleado.HeaderText = "Empleado"
        Me.Empleado.Name = "Empleado"
        Me.Empleado.ReadOnly = True
        '
        'Servicio
        '
        Me.Servicio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Servicio.FillWeight = 5.0!
        Me.Servicio.HeaderText = "Servicio"
        Me.Servicio.Name = "Servicio"
        Me.Servicio.ReadOnly = True
        '
        'Duracion
        '
        Me.Duracion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Duracion.FillWeight = 5.0!
        Me.Duracion.HeaderText = "Duracion"
        Me.Duracion.Name = "Duracion"
        Me.Duracion.ReadOnly = True
        '
        'numcita
        '
        Me.numcita.DataPropertyName = "numcita"
        Me.numcita.FillWeight = 5.0!
        Me.numcita.HeaderText = "numcita"
        Me.numcita.Name = "numcita"
        Me.numcita.ReadOnly = True
        Me.numcita.Visible = False
        Me.numcita.Width = 50
        '
        'enviarsms
        '
        Me.enviarsms.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.enviarsms.DataPropertyName = "enviarsms"
        Me.enviarsms.FalseValue = "false"
        Me.enviarsms.FillWeight = 5.0!
        Me.enviarsms.HeaderText = "envío sms"
        Me.enviarsms.Name = "enviarsms"
        Me.enviarsms.TrueValue = "true"
        '
        'avisocita
        '
        Me.avisocita.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.Font = New System.Drawing.Font("MS Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.NullValue = CType(resources.GetObject("DataGridViewCellStyle8.NullValue"), Object)
        DataGridViewCellStyle8.Padding = New System.Windows.Forms.Padding(8)
        Me.avisocita.DefaultCellStyle = DataGridViewCellStyle8
        Me.avisocita.FillWeight = 5.0!
        Me.avisocita.HeaderText = "Aviso Cliente"
        Me.avisocita.Image = CType(resources.GetObject("avisocita.Image"), System.Drawing.Image)
        Me.avisocita.Name = "avisocita"
        Me.avisocita.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'eliminar
        '
        Me.eliminar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.eliminar.FillWeight = 5.0!
        Me.eliminar.HeaderText = "Eliminar"
        Me.eliminar.Image = CType(resources.GetObject("eliminar.Image"), System.Drawing.Image)
        Me.eliminar.Name = "eliminar"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS Sans Serif", 11.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(21, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(133, 19)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Reservas Cliente"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblHora)
        Me.Panel1.Controls.Add(Me.lblFecha)
        Me.Panel1.Controls.Add(Me.dtpFecha)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.gridAgenda)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(82, 17)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1541, 548)
        Me.Panel1.TabIndex = 2
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Font = New System.Drawing.Font("MS Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblFecha.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblFecha.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblFecha.Location = New System.Drawing.Point(631, 500)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(22, 22)
        Me.lblFecha.TabIndex = 21
        Me.lblFecha.Text = "...."
        '
        'dtpFecha
        '
        Me.dtpFecha.Location = New System.Drawing.Point(9, 13)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.TabIndex = 23
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("MS Sans Serif", 9.0!)
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(612, 7)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(170, 37)
        Me.Button1.TabIndex = 20
        Me.Button1.Text = "&Aceptar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Button1.UseVisualStyleBackColor = False
        '
        'gridAgenda
        '
        Me.gridAgenda.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.gridAgenda.AllowUserToAddRows = False
        Me.gridAgenda.AllowUserToDeleteRows = False
        Me.gridAgenda.AllowUserToResizeColumns = False
        Me.gridAgenda.AllowUserToResizeRows = False
        Me.gridAgenda.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.gridAgenda.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.gridAgenda.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle9.Font = New System.Drawing.Font("MS Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridAgenda.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.gridAgenda.ColumnHeadersHeight = 27
        Me.gridAgenda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("MS Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridAgenda.DefaultCellStyle = DataGridViewCellStyle10
        Me.gridAgenda.GridColor = System.Drawing.Color.WhiteSmoke
        Me.gridAgenda.Location = New System.Drawing.Point(3, 47)
        Me.gridAgenda.Name = "gridAgenda"
        Me.gridAgenda.ReadOnly = True
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle11.Font = New System.Drawing.Font("MS Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.NullValue = Nothing
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridAgenda.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.gridAgenda.RowHeadersWidth = 20
        Me.gridAgenda.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.gridAgenda.RowTemplate.Height = 40
        Me.gridAgenda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridAgenda.Size = New System.Drawing.Size(1366, 485)
        Me.gridAgenda.TabIndex = 17
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS Sans Serif", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(531, 500)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 22)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Fecha:  "
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS Sans Serif", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(1269, 500)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 22)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Agenda del Empleado:"
        '
        'fr_SeparacionH1
        '
        Me.fr_SeparacionH1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.fr_SeparacionH1.Location = New System.Drawing.Point(15, 3)
        Me.fr_SeparacionH1.Name = "fr_SeparacionH1"
        Me.fr_SeparacionH1.Size = New System.Drawing.Size(1735, 10)
        Me.fr_SeparacionH1.TabIndex = 0
        '
        'tmrIdiomas
        '
        Me.tmrIdiomas.Interval = 500
        '
        'lblHora
        '
        Me.lblHora.AutoSize = True
        Me.lblHora.Font = New System.Drawing.Font("MS Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblHora.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblHora.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHora.Location = New System.Drawing.Point(953, 500)
        Me.lblHora.Name = "lblHora"
        Me.lblHora.Size = New System.Drawing.Size(22, 22)
        Me.lblHora.TabIndex = 22
        Me.lblHora.Text = "...."
        '
        'frmProgramarAgendaCitas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1764, 981)
        Me.Controls.Add(Me.fr_cabecera)
        Me.Name = "frmProgramarAgendaCitas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ttulo."
        Me.fr_cabecera.ResumeLayout(False)
        Me.fr_cabecera.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        CType(Me.Bandera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frConfiCita.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.gridServicios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.fr_botones.ResumeLayout(False)
        Me.fm_boton.ResumeLayout(False)
        Me.frHijo.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.gridResumen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.gridAgenda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
