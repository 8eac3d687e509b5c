Partial Class frm_Citas
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ComponentsContainer = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Citas))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tmrListacitas = New System.Windows.Forms.Timer(Me.ComponentsContainer)
        Me.fr_cabecera = New System.Windows.Forms.Panel()
        Me.Frame4 = New System.Windows.Forms.Panel()
        Me.lbIdiomas = New System.Windows.Forms.ListBox()
        Me.fr_Zoom4 = New System.Windows.Forms.Button()
        Me.fr_Zoom3 = New System.Windows.Forms.Button()
        Me.fr_Zoom2 = New System.Windows.Forms.Button()
        Me.fr_Zoom1 = New System.Windows.Forms.Button()
        Me.Bandera = New System.Windows.Forms.PictureBox()
        Me.ChildPanel2 = New System.Windows.Forms.Panel()
        Me.frListaCitas = New System.Windows.Forms.Panel()
        Me.gridCitas = New System.Windows.Forms.DataGridView()
        Me.codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.numcita = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nombreserv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.precioserv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.duracionserv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clientenombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.motivo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.codcliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MandarWa = New System.Windows.Forms.DataGridViewImageColumn()
        Me.MandarSms = New System.Windows.Forms.DataGridViewImageColumn()
        Me.MandarEmail = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cmdBuscarClientes = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.fr_Lupa = New System.Windows.Forms.Panel()
        Me.fr_lupa2 = New System.Windows.Forms.Panel()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.lblNumCitaLupa = New System.Windows.Forms.Label()
        Me.txtObs = New System.Windows.Forms.TextBox()
        Me.lbServiciosLupa = New System.Windows.Forms.ListBox()
        Me.lblNomCliente = New System.Windows.Forms.Label()
        Me.bt_go = New System.Windows.Forms.Button()
        Me.btn_OtraCita = New System.Windows.Forms.Button()
        Me.btn_update = New System.Windows.Forms.Button()
        Me.btn_NuevaCita = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Hasta = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbl_hora = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.fr_calendar = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.gridAgenda = New System.Windows.Forms.DataGridView()
        Me.fr_SeparacionH1 = New System.Windows.Forms.Panel()
        Me.lblFecha = New System.Windows.Forms.TextBox()
        Me.cmdDiaMas = New System.Windows.Forms.Button()
        Me.cmdDiaMenos = New System.Windows.Forms.Button()
        Me.lblHora = New System.Windows.Forms.Label()
        Me.fr_botones = New System.Windows.Forms.Panel()
        Me.BotonAyuda1 = New BotonAyuda.BotonAyuda()
        Me.cmdCitasPerdidas = New System.Windows.Forms.Button()
        Me.cmdCitasPendientes = New System.Windows.Forms.Button()
        Me.cmdMostrarLista = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.cmd_Ayuda = New System.Windows.Forms.Button()
        Me.cmd_Salir = New System.Windows.Forms.Button()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.tmrHora = New System.Windows.Forms.Timer(Me.ComponentsContainer)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.ComponentsContainer)
        Me.Timer_prueba = New System.Windows.Forms.Timer(Me.ComponentsContainer)
        Me.fr_cabecera.SuspendLayout()
        Me.Frame4.SuspendLayout()
        CType(Me.Bandera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ChildPanel2.SuspendLayout()
        Me.frListaCitas.SuspendLayout()
        CType(Me.gridCitas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fr_Lupa.SuspendLayout()
        Me.fr_lupa2.SuspendLayout()
        Me.fr_calendar.SuspendLayout()
        CType(Me.gridAgenda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fr_botones.SuspendLayout()
        Me.SuspendLayout()
        'tmrListacitas
        Me.tmrListacitas.Interval = 100
        'fr_cabecera
        Me.fr_cabecera.BackColor = System.Drawing.SystemColors.ControlText
        Me.fr_cabecera.Controls.Add(Me.Frame4)
        Me.fr_cabecera.Controls.Add(Me.Bandera)
        Me.fr_cabecera.Controls.Add(Me.ChildPanel2)
        Me.fr_cabecera.Controls.Add(Me.lblFecha)
        Me.fr_cabecera.Controls.Add(Me.cmdDiaMas)
        Me.fr_cabecera.Controls.Add(Me.cmdDiaMenos)
        Me.fr_cabecera.Controls.Add(Me.lblHora)
        Me.fr_cabecera.Controls.Add(Me.fr_botones)
        Me.fr_cabecera.Controls.Add(Me.lblTitulo)
        resources.ApplyResources(Me.fr_cabecera, "fr_cabecera")
        Me.fr_cabecera.Name = "fr_cabecera"
        'Frame4
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(195, Byte), Integer))
        Me.Frame4.Controls.Add(Me.lbIdiomas)
        Me.Frame4.Controls.Add(Me.fr_Zoom4)
        Me.Frame4.Controls.Add(Me.fr_Zoom3)
        Me.Frame4.Controls.Add(Me.fr_Zoom2)
        Me.Frame4.Controls.Add(Me.fr_Zoom1)
        resources.ApplyResources(Me.Frame4, "Frame4")
        Me.Frame4.Name = "Frame4"
        'lbIdiomas
        Me.lbIdiomas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lbIdiomas, "lbIdiomas")
        Me.lbIdiomas.FormattingEnabled = False
        Me.lbIdiomas.Items.AddRange(New Object() {resources.GetString("lbIdiomas.Items"), resources.GetString("lbIdiomas.Items1"), resources.GetString("lbIdiomas.Items2"), resources.GetString("lbIdiomas.Items3"), resources.GetString("lbIdiomas.Items4"), resources.GetString("lbIdiomas.Items5"), resources.GetString("lbIdiomas.Items6")})
        Me.lbIdiomas.Name = "lbIdiomas"
        'fr_Zoom4
        Me.fr_Zoom4.BackColor = System.Drawing.Color.LightGray
        resources.ApplyResources(Me.fr_Zoom4, "fr_Zoom4")
        Me.fr_Zoom4.Name = "fr_Zoom4"
        Me.fr_Zoom4.UseVisualStyleBackColor = False
        'fr_Zoom3
        Me.fr_Zoom3.BackColor = System.Drawing.Color.Silver
        resources.ApplyResources(Me.fr_Zoom3, "fr_Zoom3")
        Me.fr_Zoom3.Name = "fr_Zoom3"
        Me.fr_Zoom3.UseVisualStyleBackColor = False
        'fr_Zoom2
        Me.fr_Zoom2.BackColor = System.Drawing.Color.DarkGray
        Me.fr_Zoom2.FlatAppearance.BorderColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.fr_Zoom2, "fr_Zoom2")
        Me.fr_Zoom2.Name = "fr_Zoom2"
        Me.fr_Zoom2.UseVisualStyleBackColor = False
        'fr_Zoom1
        Me.fr_Zoom1.BackColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.fr_Zoom1, "fr_Zoom1")
        Me.fr_Zoom1.Name = "fr_Zoom1"
        Me.fr_Zoom1.UseVisualStyleBackColor = False
        'Bandera
        resources.ApplyResources(Me.Bandera, "Bandera")
        Me.Bandera.Name = "Bandera"
        Me.Bandera.TabStop = False
        'ChildPanel2
        Me.ChildPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ChildPanel2.Controls.Add(Me.frListaCitas)
        Me.ChildPanel2.Controls.Add(Me.fr_Lupa)
        Me.ChildPanel2.Controls.Add(Me.fr_calendar)
        Me.ChildPanel2.Controls.Add(Me.gridAgenda)
        Me.ChildPanel2.Controls.Add(Me.fr_SeparacionH1)
        resources.ApplyResources(Me.ChildPanel2, "frHijo")
        Me.ChildPanel2.Name = "frHijo"
        'frListaCitas
        Me.frListaCitas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.frListaCitas.Controls.Add(Me.gridCitas)
        Me.frListaCitas.Controls.Add(Me.cmdBuscarClientes)
        Me.frListaCitas.Controls.Add(Me.Label1)
        Me.frListaCitas.Controls.Add(Me.Button6)
        resources.ApplyResources(Me.frListaCitas, "frListaCitas")
        Me.frListaCitas.Name = "frListaCitas"
        'gridCitas
        Me.gridCitas.AllowUserToAddRows = False
        Me.gridCitas.AllowUserToDeleteRows = False
        Me.gridCitas.BackgroundColor = System.Drawing.Color.White
        Me.gridCitas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridCitas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCitas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.codigo, Me.numcita, Me.nombreserv, Me.precioserv, Me.duracionserv, Me.clientenombre, Me.motivo, Me.codcliente, Me.MandarWa, Me.MandarSms, Me.MandarEmail})
        Me.gridCitas.GridColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.gridCitas, "gridCitas")
        Me.gridCitas.Name = "gridCitas"
        Me.gridCitas.ReadOnly = True
        Me.gridCitas.RowHeadersVisible = False
        'codigo
        Me.codigo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.codigo.DataPropertyName = "cliente_id"
        Me.codigo.FillWeight = 1.0!
        resources.ApplyResources(Me.codigo, "codigo")
        Me.codigo.Name = "codigo"
        Me.codigo.ReadOnly = True
        'numcita
        Me.numcita.DataPropertyName = "numCita"
        resources.ApplyResources(Me.numcita, "numcita")
        Me.numcita.Name = "numcita"
        Me.numcita.ReadOnly = True
        'nombreserv
        Me.nombreserv.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.nombreserv.DataPropertyName = "servicio"
        DataGridViewCellStyle1.Format = "N2"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.nombreserv.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.nombreserv, "nombreserv")
        Me.nombreserv.Name = "nombreserv"
        Me.nombreserv.ReadOnly = True
        'precioserv
        Me.precioserv.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.precioserv.DataPropertyName = "Precio"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.precioserv.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.precioserv, "precioserv")
        Me.precioserv.Name = "precioserv"
        Me.precioserv.ReadOnly = True
        'duracionserv
        Me.duracionserv.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.duracionserv.DataPropertyName = "duracioncita"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.duracionserv.DefaultCellStyle = DataGridViewCellStyle3
        Me.duracionserv.FillWeight = 1.0!
        resources.ApplyResources(Me.duracionserv, "duracionserv")
        Me.duracionserv.Name = "duracionserv"
        Me.duracionserv.ReadOnly = True
        'clientenombre
        Me.clientenombre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.clientenombre.DataPropertyName = "clientenombre"
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.clientenombre.DefaultCellStyle = DataGridViewCellStyle4
        Me.clientenombre.FillWeight = 1.0!
        resources.ApplyResources(Me.clientenombre, "clientenombre")
        Me.clientenombre.Name = "clientenombre"
        Me.clientenombre.ReadOnly = True
        'motivo
        Me.motivo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.motivo.DataPropertyName = "motivo"
        Me.motivo.FillWeight = 1.0!
        resources.ApplyResources(Me.motivo, "motivo")
        Me.motivo.Name = "motivo"
        Me.motivo.ReadOnly = True
        'codcliente
        Me.codcliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.codcliente.DataPropertyName = "codcliente"
        resources.ApplyResources(Me.codcliente, "codcliente")
        Me.codcliente.Name = "codcliente"
        Me.codcliente.ReadOnly = True
        'MandarWa
        Me.MandarWa.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.MandarWa, "MandarWa")
        Me.MandarWa.Image = CType(resources.GetObject("MandarWa.Image"), System.Drawing.Image)
        Me.MandarWa.Name = "MandarWa"
        Me.MandarWa.ReadOnly = True
        'MandarSms
        Me.MandarSms.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.MandarSms, "MandarSms")
        Me.MandarSms.Image = CType(resources.GetObject("MandarSms.Image"), System.Drawing.Image)
        Me.MandarSms.Name = "MandarSms"
        Me.MandarSms.ReadOnly = True
        Me.MandarSms.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MandarSms.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        'MandarEmail
        Me.MandarEmail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.MandarEmail, "MandarEmail")
        Me.MandarEmail.Image = CType(resources.GetObject("MandarEmail.Image"), System.Drawing.Image)
        Me.MandarEmail.Name = "MandarEmail"
        Me.MandarEmail.ReadOnly = True
        'cmdBuscarClientes
        Me.cmdBuscarClientes.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.cmdBuscarClientes, "cmdBuscarClientes")
        Me.cmdBuscarClientes.Name = "cmdBuscarClientes"
        Me.cmdBuscarClientes.UseVisualStyleBackColor = False
        'Label1
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Name = "Label1"
        'Button6
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.Button6, "Button6")
        Me.Button6.Name = "Button6"
        Me.Button6.UseVisualStyleBackColor = False
        'fr_Lupa
        Me.fr_Lupa.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(195, Byte), Integer))
        Me.fr_Lupa.Controls.Add(Me.fr_lupa2)
        resources.ApplyResources(Me.fr_Lupa, "fr_Lupa")
        Me.fr_Lupa.Name = "fr_Lupa"
        'fr_lupa2
        Me.fr_lupa2.BackColor = System.Drawing.Color.Silver
        Me.fr_lupa2.Controls.Add(Me.CheckBox1)
        Me.fr_lupa2.Controls.Add(Me.lblNumCitaLupa)
        Me.fr_lupa2.Controls.Add(Me.txtObs)
        Me.fr_lupa2.Controls.Add(Me.lbServiciosLupa)
        Me.fr_lupa2.Controls.Add(Me.lblNomCliente)
        Me.fr_lupa2.Controls.Add(Me.bt_go)
        Me.fr_lupa2.Controls.Add(Me.btn_OtraCita)
        Me.fr_lupa2.Controls.Add(Me.btn_update)
        Me.fr_lupa2.Controls.Add(Me.btn_NuevaCita)
        Me.fr_lupa2.Controls.Add(Me.Label3)
        Me.fr_lupa2.Controls.Add(Me.Label2)
        Me.fr_lupa2.Controls.Add(Me.lbl_Hasta)
        Me.fr_lupa2.Controls.Add(Me.Label10)
        Me.fr_lupa2.Controls.Add(Me.lbl_hora)
        Me.fr_lupa2.Controls.Add(Me.Label8)
        resources.ApplyResources(Me.fr_lupa2, "fr_lupa2")
        Me.fr_lupa2.Name = "fr_lupa2"
        'CheckBox1
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = False
        'lblNumCitaLupa
        resources.ApplyResources(Me.lblNumCitaLupa, "lblNumCitaLupa")
        Me.lblNumCitaLupa.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblNumCitaLupa.Name = "lblNumCitaLupa"
        'txtObs
        Me.txtObs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtObs, "txtObs")
        Me.txtObs.Name = "txtObs"
        'lbServiciosLupa
        Me.lbServiciosLupa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lbServiciosLupa, "lbServiciosLupa")
        Me.lbServiciosLupa.FormattingEnabled = False
        Me.lbServiciosLupa.Name = "lbServiciosLupa"
        'lblNomCliente
        resources.ApplyResources(Me.lblNomCliente, "lblNomCliente")
        Me.lblNomCliente.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblNomCliente.Name = "lblNomCliente"
        'bt_go
        Me.bt_go.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.bt_go, "bt_go")
        Me.bt_go.Name = "bt_go"
        Me.bt_go.UseVisualStyleBackColor = False
        'btn_OtraCita
        Me.btn_OtraCita.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.btn_OtraCita, "btn_OtraCita")
        Me.btn_OtraCita.Name = "btn_OtraCita"
        Me.btn_OtraCita.UseVisualStyleBackColor = False
        'btn_update
        Me.btn_update.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.btn_update, "btn_update")
        Me.btn_update.Name = "btn_update"
        Me.btn_update.UseVisualStyleBackColor = False
        'btn_NuevaCita
        Me.btn_NuevaCita.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.btn_NuevaCita, "btn_NuevaCita")
        Me.btn_NuevaCita.Name = "btn_NuevaCita"
        Me.btn_NuevaCita.UseVisualStyleBackColor = False
        'Label3
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Name = "Label3"
        'Label2
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Name = "Label2"
        'lbl_Hasta
        resources.ApplyResources(Me.lbl_Hasta, "lbl_Hasta")
        Me.lbl_Hasta.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_Hasta.Name = "lbl_Hasta"
        'Label10
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label10.Name = "Label10"
        'lbl_hora
        resources.ApplyResources(Me.lbl_hora, "lbl_hora")
        Me.lbl_hora.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_hora.Name = "lbl_hora"
        'Label8
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label8.Name = "Label8"
        'fr_calendar
        Me.fr_calendar.Controls.Add(Me.Button2)
        Me.fr_calendar.Controls.Add(Me.Label6)
        Me.fr_calendar.Controls.Add(Me.MonthCalendar1)
        Me.fr_calendar.Controls.Add(Me.Label5)
        resources.ApplyResources(Me.fr_calendar, "fr_calendar")
        Me.fr_calendar.Name = "fr_calendar"
        'Button2
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = False
        'Label6
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Name = "Label6"
        'MonthCalendar1
        resources.ApplyResources(Me.MonthCalendar1, "MonthCalendar1")
        Me.MonthCalendar1.Name = "MonthCalendar1"
        'Label5
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Name = "Label5"
        'gridAgenda
        Me.gridAgenda.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.gridAgenda.AllowUserToAddRows = False
        Me.gridAgenda.AllowUserToDeleteRows = False
        Me.gridAgenda.AllowUserToResizeColumns = False
        Me.gridAgenda.AllowUserToResizeRows = False
        Me.gridAgenda.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.gridAgenda.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.gridAgenda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridAgenda.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.gridAgenda, "gridAgenda")
        Me.gridAgenda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridAgenda.DefaultCellStyle = DataGridViewCellStyle6
        Me.gridAgenda.GridColor = System.Drawing.Color.LightGray
        Me.gridAgenda.Name = "gridAgenda"
        Me.gridAgenda.ReadOnly = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.NullValue = Nothing
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridAgenda.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.gridAgenda.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.gridAgenda.RowTemplate.Height = 24
        Me.gridAgenda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        'fr_SeparacionH1
        Me.fr_SeparacionH1.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.fr_SeparacionH1, "fr_SeparacionH1")
        Me.fr_SeparacionH1.Name = "fr_SeparacionH1"
        'lblFecha
        Me.lblFecha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblFecha, "lblFecha")
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.ReadOnly = True
        'cmdDiaMas
        Me.cmdDiaMas.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        resources.ApplyResources(Me.cmdDiaMas, "cmdDiaMas")
        Me.cmdDiaMas.Name = "cmdDiaMas"
        Me.cmdDiaMas.UseVisualStyleBackColor = False
        'cmdDiaMenos
        Me.cmdDiaMenos.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        resources.ApplyResources(Me.cmdDiaMenos, "cmdDiaMenos")
        Me.cmdDiaMenos.Name = "cmdDiaMenos"
        Me.cmdDiaMenos.UseVisualStyleBackColor = False
        'lblHora
        resources.ApplyResources(Me.lblHora, "lblHora")
        Me.lblHora.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblHora.Name = "lblHora"
        'fr_botones
        Me.fr_botones.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.fr_botones.Controls.Add(Me.BotonAyuda1)
        Me.fr_botones.Controls.Add(Me.cmdCitasPerdidas)
        Me.fr_botones.Controls.Add(Me.cmdCitasPendientes)
        Me.fr_botones.Controls.Add(Me.cmdMostrarLista)
        Me.fr_botones.Controls.Add(Me.Button3)
        Me.fr_botones.Controls.Add(Me.cmdImprimir)
        Me.fr_botones.Controls.Add(Me.Button5)
        Me.fr_botones.Controls.Add(Me.Button4)
        Me.fr_botones.Controls.Add(Me.cmd_Ayuda)
        Me.fr_botones.Controls.Add(Me.cmd_Salir)
        resources.ApplyResources(Me.fr_botones, "fr_botones")
        Me.fr_botones.Name = "fr_botones"
        'BotonAyuda1
        resources.ApplyResources(Me.BotonAyuda1, "BotonAyuda1")
        Me.BotonAyuda1.Name = "BotonAyuda1"
        Me.BotonAyuda1.WebAyuda = "http://www.melnetor.es"
        'cmdCitasPerdidas
        Me.cmdCitasPerdidas.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.cmdCitasPerdidas, "cmdCitasPerdidas")
        Me.cmdCitasPerdidas.Name = "cmdCitasPerdidas"
        Me.cmdCitasPerdidas.UseVisualStyleBackColor = False
        'cmdCitasPendientes
        Me.cmdCitasPendientes.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.cmdCitasPendientes, "cmdCitasPendientes")
        Me.cmdCitasPendientes.Name = "cmdCitasPendientes"
        Me.cmdCitasPendientes.UseVisualStyleBackColor = False
        'cmdMostrarLista
        Me.cmdMostrarLista.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.cmdMostrarLista, "cmdMostrarLista")
        Me.cmdMostrarLista.Name = "cmdMostrarLista"
        Me.cmdMostrarLista.UseVisualStyleBackColor = False
        'Button3
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(180, Byte), Integer))
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.UseVisualStyleBackColor = False
        'cmdImprimir
        Me.cmdImprimir.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.cmdImprimir, "cmdImprimir")
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.UseVisualStyleBackColor = False
        'Button5
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(180, Byte), Integer))
        resources.ApplyResources(Me.Button5, "Button5")
        Me.Button5.Name = "Button5"
        Me.Button5.UseVisualStyleBackColor = False
        'Button4
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(180, Byte), Integer))
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.Name = "Button4"
        Me.Button4.UseVisualStyleBackColor = False
        'cmd_Ayuda
        Me.cmd_Ayuda.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(180, Byte), Integer))
        resources.ApplyResources(Me.cmd_Ayuda, "cmd_Ayuda")
        Me.cmd_Ayuda.Name = "cmd_Ayuda"
        Me.cmd_Ayuda.UseVisualStyleBackColor = False
        'cmd_Salir
        Me.cmd_Salir.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(180, Byte), Integer))
        resources.ApplyResources(Me.cmd_Salir, "cmd_Salir")
        Me.cmd_Salir.Name = "cmd_Salir"
        Me.cmd_Salir.UseVisualStyleBackColor = False
        'lblTitulo
        resources.ApplyResources(Me.lblTitulo, "lblTitulo")
        Me.lblTitulo.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTitulo.Name = "lblTitulo"
        'tmrHora
        Me.tmrHora.Enabled = True
        Me.tmrHora.Interval = 1000
        'Timer_prueba
        Me.Timer_prueba.Enabled = True
        Me.Timer_prueba.Interval = 40000
        'frm_Citas
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.fr_cabecera)
        Me.Name = "frm_Citas"
        Me.fr_cabecera.ResumeLayout(False)
        Me.fr_cabecera.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        CType(Me.Bandera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ChildPanel2.ResumeLayout(False)
        Me.frListaCitas.ResumeLayout(False)
        Me.frListaCitas.PerformLayout()
        CType(Me.gridCitas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fr_Lupa.ResumeLayout(False)
        Me.fr_lupa2.ResumeLayout(False)
        Me.fr_lupa2.PerformLayout()
        Me.fr_calendar.ResumeLayout(False)
        Me.fr_calendar.PerformLayout()
        CType(Me.gridAgenda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fr_botones.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private ComponentsContainer As System.ComponentModel.IContainer
    Friend WithEvents tmrListacitas As System.Windows.Forms.Timer
    Friend WithEvents fr_cabecera As System.Windows.Forms.Panel
    Friend WithEvents Frame4 As System.Windows.Forms.Panel
    Friend WithEvents lbIdiomas As System.Windows.Forms.ListBox
    Friend WithEvents fr_Zoom4 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom3 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom2 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom1 As System.Windows.Forms.Button
    Friend WithEvents Bandera As System.Windows.Forms.PictureBox
    Friend WithEvents ChildPanel2 As System.Windows.Forms.Panel
    Friend WithEvents frListaCitas As System.Windows.Forms.Panel
    Friend WithEvents gridCitas As System.Windows.Forms.DataGridView
    Friend WithEvents codigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents numcita As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nombreserv As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents precioserv As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents duracionserv As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clientenombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents motivo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents codcliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MandarWa As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents MandarSms As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents MandarEmail As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents cmdBuscarClientes As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents fr_Lupa As System.Windows.Forms.Panel
    Friend WithEvents fr_lupa2 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblNumCitaLupa As System.Windows.Forms.Label
    Friend WithEvents txtObs As System.Windows.Forms.TextBox
    Friend WithEvents lbServiciosLupa As System.Windows.Forms.ListBox
    Friend WithEvents lblNomCliente As System.Windows.Forms.Label
    Friend WithEvents bt_go As System.Windows.Forms.Button
    Friend WithEvents btn_OtraCita As System.Windows.Forms.Button
    Friend WithEvents btn_update As System.Windows.Forms.Button
    Friend WithEvents btn_NuevaCita As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Hasta As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbl_hora As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents fr_calendar As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents gridAgenda As System.Windows.Forms.DataGridView
    Friend WithEvents fr_SeparacionH1 As System.Windows.Forms.Panel
    Friend WithEvents lblFecha As System.Windows.Forms.TextBox
    Friend WithEvents cmdDiaMas As System.Windows.Forms.Button
    Friend WithEvents cmdDiaMenos As System.Windows.Forms.Button
    Friend WithEvents lblHora As System.Windows.Forms.Label
    Friend WithEvents fr_botones As System.Windows.Forms.Panel
    Friend WithEvents BotonAyuda1 As BotonAyuda.BotonAyuda
    Friend WithEvents cmdCitasPerdidas As System.Windows.Forms.Button
    Friend WithEvents cmdCitasPendientes As System.Windows.Forms.Button
    Friend WithEvents cmdMostrarLista As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents cmd_Ayuda As System.Windows.Forms.Button
    Friend WithEvents cmd_Salir As System.Windows.Forms.Button
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents tmrHora As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer_prueba As System.Windows.Forms.Timer
End Class
