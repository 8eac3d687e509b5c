Partial Class frm_AltaCita
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_AltaCita))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tmrIdiomas = New System.Windows.Forms.Timer(Me._components)
        Me.LblInfo_Zoom3 = New System.Windows.Forms.Label()
        Me.LblInfo_Zoom4 = New System.Windows.Forms.Label()
        Me.LblInfo_Zoom1 = New System.Windows.Forms.Label()
        Me.lblInfo_bandera = New System.Windows.Forms.Label()
        Me.LblInfo_Zoom2 = New System.Windows.Forms.Label()
        Me.frHijo = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnTactil = New System.Windows.Forms.Button()
        Me.btnLista = New System.Windows.Forms.Button()
        Me.frTactil = New System.Windows.Forms.Panel()
        Me.panelServicios = New PanelTactil.PanelTactil()
        Me.cmdBuscarServicios = New System.Windows.Forms.Button()
        Me.frLista = New System.Windows.Forms.Panel()
        Me.gridServicios = New System.Windows.Forms.DataGridView()
        Me.codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nombreserv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.precioserv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.duracionserv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblNomSeccion = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.panelSecciones = New PanelTactil.PanelTactil()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdBuscarClientes = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.frDatosCita = New System.Windows.Forms.Panel()
        Me.cmdEditarTlf = New System.Windows.Forms.Button()
        Me.chkEnviarWA = New System.Windows.Forms.CheckBox()
        Me.btnColor = New System.Windows.Forms.Button()
        Me.lblColor = New System.Windows.Forms.Button()
        Me.chkEnviarEmail = New System.Windows.Forms.CheckBox()
        Me.cmdCambiarEmpleado = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ch_Imp = New System.Windows.Forms.CheckBox()
        Me.txtObs = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDuracion = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblNomEmpleado = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.gridServiciosCita = New System.Windows.Forms.DataGridView()
        Me.codigoservcita = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cbHoraCita = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpFechaCita = New System.Windows.Forms.DateTimePicker()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblTlfCliente = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtnombre = New System.Windows.Forms.TextBox()
        Me.fr_SeparacionH1 = New System.Windows.Forms.Panel()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.Bandera = New System.Windows.Forms.PictureBox()
        Me.fr_botones = New System.Windows.Forms.Panel()
        Me.cmdProgramar = New System.Windows.Forms.Button()
        Me.fm_boton = New System.Windows.Forms.Panel()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdAceptar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmd_Ayuda = New System.Windows.Forms.Button()
        Me.cmd_Salir = New System.Windows.Forms.Button()
        Me.ImagenTitulo = New System.Windows.Forms.Button()
        Me.Frame4 = New System.Windows.Forms.Panel()
        Me.lbIdiomas = New System.Windows.Forms.ListBox()
        Me.fr_Zoom4 = New System.Windows.Forms.Button()
        Me.fr_Zoom3 = New System.Windows.Forms.Button()
        Me.fr_Zoom2 = New System.Windows.Forms.Button()
        Me.fr_Zoom1 = New System.Windows.Forms.Button()
        Me.fr_cabecera = New System.Windows.Forms.Panel()
        Me.frEmpleados = New System.Windows.Forms.Panel()
        Me.panelEmpleados = New PanelTactil.PanelTactil()
        Me.cmdSalirEmpleados = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.frHijo.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.frTactil.SuspendLayout()
        Me.frLista.SuspendLayout()
        CType(Me.gridServicios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frDatosCita.SuspendLayout()
        CType(Me.gridServiciosCita, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bandera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fr_botones.SuspendLayout()
        Me.fm_boton.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.fr_cabecera.SuspendLayout()
        Me.frEmpleados.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrIdiomas
        '
        Me.tmrIdiomas.Interval = 100
        '
        'LblInfo_Zoom3
        '
        resources.ApplyResources(Me.LblInfo_Zoom3, "LblInfo_Zoom3")
        Me.LblInfo_Zoom3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LblInfo_Zoom3.Name = "LblInfo_Zoom3"
        '
        'LblInfo_Zoom4
        '
        resources.ApplyResources(Me.LblInfo_Zoom4, "LblInfo_Zoom4")
        Me.LblInfo_Zoom4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LblInfo_Zoom4.Name = "LblInfo_Zoom4"
        '
        'LblInfo_Zoom1
        '
        resources.ApplyResources(Me.LblInfo_Zoom1, "LblInfo_Zoom1")
        Me.LblInfo_Zoom1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LblInfo_Zoom1.Name = "LblInfo_Zoom1"
        '
        'lblInfo_bandera
        '
        resources.ApplyResources(Me.lblInfo_bandera, "lblInfo_bandera")
        Me.lblInfo_bandera.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblInfo_bandera.Name = "lblInfo_bandera"
        '
        'LblInfo_Zoom2
        '
        resources.ApplyResources(Me.LblInfo_Zoom2, "LblInfo_Zoom2")
        Me.LblInfo_Zoom2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LblInfo_Zoom2.Name = "LblInfo_Zoom2"
        '
        'frHijo
        '
        Me.frHijo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.frHijo.Controls.Add(Me.Panel3)
        Me.frHijo.Controls.Add(Me.Panel2)
        Me.frHijo.Controls.Add(Me.cmdBuscarClientes)
        Me.frHijo.Controls.Add(Me.PictureBox1)
        Me.frHijo.Controls.Add(Me.frDatosCita)
        Me.frHijo.Controls.Add(Me.Label2)
        Me.frHijo.Controls.Add(Me.txtnombre)
        Me.frHijo.Controls.Add(Me.fr_SeparacionH1)
        resources.ApplyResources(Me.frHijo, "frHijo")
        Me.frHijo.Name = "frHijo"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnTactil)
        Me.Panel3.Controls.Add(Me.btnLista)
        Me.Panel3.Controls.Add(Me.frTactil)
        Me.Panel3.Controls.Add(Me.cmdBuscarServicios)
        Me.Panel3.Controls.Add(Me.frLista)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.lblNomSeccion)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'btnTactil
        '
        Me.btnTactil.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.btnTactil, "btnTactil")
        Me.btnTactil.Name = "btnTactil"
        Me.btnTactil.UseVisualStyleBackColor = False
        '
        'btnLista
        '
        Me.btnLista.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.btnLista, "btnLista")
        Me.btnLista.Name = "btnLista"
        Me.btnLista.UseVisualStyleBackColor = False
        '
        'frTactil
        '
        Me.frTactil.Controls.Add(Me.panelServicios)
        resources.ApplyResources(Me.frTactil, "frTactil")
        Me.frTactil.Name = "frTactil"
        '
        'panelServicios
        '
        Me.panelServicios.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        Me.panelServicios.ColorActivado = True
        Me.panelServicios.ColorFondoPanel = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        Me.panelServicios.ColorVisible = True
        Me.panelServicios.FlechaDerVisible = True
        Me.panelServicios.FlechaIzqVisible = True
        resources.ApplyResources(Me.panelServicios, "panelServicios")
        Me.panelServicios.MovimientoActivado = True
        Me.panelServicios.MovimientoVisible = True
        Me.panelServicios.Name = "panelServicios"
        Me.panelServicios.NumColumnasPanelInterno = CType(4, Short)
        Me.panelServicios.NumFilasPanelInterno = CType(3, Short)
        '
        'cmdBuscarServicios
        '
        Me.cmdBuscarServicios.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.cmdBuscarServicios, "cmdBuscarServicios")
        Me.cmdBuscarServicios.Name = "cmdBuscarServicios"
        Me.cmdBuscarServicios.UseVisualStyleBackColor = False
        '
        'frLista
        '
        Me.frLista.Controls.Add(Me.gridServicios)
        resources.ApplyResources(Me.frLista, "frLista")
        Me.frLista.Name = "frLista"
        '
        'gridServicios
        '
        Me.gridServicios.AllowUserToAddRows = False
        Me.gridServicios.AllowUserToDeleteRows = False
        Me.gridServicios.AllowUserToOrderColumns = True
        Me.gridServicios.BackgroundColor = System.Drawing.Color.White
        Me.gridServicios.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridServicios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridServicios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.codigo, Me.nombreserv, Me.precioserv, Me.duracionserv})
        resources.ApplyResources(Me.gridServicios, "gridServicios")
        Me.gridServicios.GridColor = System.Drawing.Color.WhiteSmoke
        Me.gridServicios.MultiSelect = False
        Me.gridServicios.Name = "gridServicios"
        Me.gridServicios.ReadOnly = True
        Me.gridServicios.RowHeadersVisible = False
        '
        'codigo
        '
        Me.codigo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.codigo.DataPropertyName = "codigo"
        resources.ApplyResources(Me.codigo, "codigo")
        Me.codigo.Name = "codigo"
        Me.codigo.ReadOnly = True
        '
        'nombreserv
        '
        Me.nombreserv.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.nombreserv.DataPropertyName = "nombre"
        Me.nombreserv.FillWeight = 15.0!
        resources.ApplyResources(Me.nombreserv, "nombreserv")
        Me.nombreserv.Name = "nombreserv"
        Me.nombreserv.ReadOnly = True
        '
        'precioserv
        '
        Me.precioserv.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.precioserv.DataPropertyName = "Precio"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.precioserv.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.precioserv, "precioserv")
        Me.precioserv.Name = "precioserv"
        Me.precioserv.ReadOnly = True
        '
        'duracionserv
        '
        Me.duracionserv.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.duracionserv.DataPropertyName = "Duracion"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.duracionserv.DefaultCellStyle = DataGridViewCellStyle7
        resources.ApplyResources(Me.duracionserv, "duracionserv")
        Me.duracionserv.Name = "duracionserv"
        Me.duracionserv.ReadOnly = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Name = "Label3"
        '
        'lblNomSeccion
        '
        resources.ApplyResources(Me.lblNomSeccion, "lblNomSeccion")
        Me.lblNomSeccion.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblNomSeccion.Name = "lblNomSeccion"
        Me.lblNomSeccion.Tag = ""
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.panelSecciones)
        Me.Panel2.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'panelSecciones
        '
        Me.panelSecciones.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        Me.panelSecciones.ColorActivado = True
        Me.panelSecciones.ColorFondoPanel = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        Me.panelSecciones.ColorVisible = True
        Me.panelSecciones.FlechaDerVisible = True
        Me.panelSecciones.FlechaIzqVisible = True
        resources.ApplyResources(Me.panelSecciones, "panelSecciones")
        Me.panelSecciones.MovimientoActivado = True
        Me.panelSecciones.MovimientoVisible = True
        Me.panelSecciones.Name = "panelSecciones"
        Me.panelSecciones.NumColumnasPanelInterno = CType(4, Short)
        Me.panelSecciones.NumFilasPanelInterno = CType(3, Short)
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Name = "Label1"
        '
        'cmdBuscarClientes
        '
        Me.cmdBuscarClientes.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.cmdBuscarClientes, "cmdBuscarClientes")
        Me.cmdBuscarClientes.Name = "cmdBuscarClientes"
        Me.cmdBuscarClientes.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'frDatosCita
        '
        Me.frDatosCita.BackColor = System.Drawing.Color.WhiteSmoke
        Me.frDatosCita.Controls.Add(Me.cmdEditarTlf)
        Me.frDatosCita.Controls.Add(Me.chkEnviarWA)
        Me.frDatosCita.Controls.Add(Me.btnColor)
        Me.frDatosCita.Controls.Add(Me.lblColor)
        Me.frDatosCita.Controls.Add(Me.chkEnviarEmail)
        Me.frDatosCita.Controls.Add(Me.cmdCambiarEmpleado)
        Me.frDatosCita.Controls.Add(Me.Label9)
        Me.frDatosCita.Controls.Add(Me.ch_Imp)
        Me.frDatosCita.Controls.Add(Me.txtObs)
        Me.frDatosCita.Controls.Add(Me.Label8)
        Me.frDatosCita.Controls.Add(Me.Label7)
        Me.frDatosCita.Controls.Add(Me.txtDuracion)
        Me.frDatosCita.Controls.Add(Me.Label6)
        Me.frDatosCita.Controls.Add(Me.lblNomEmpleado)
        Me.frDatosCita.Controls.Add(Me.Label5)
        Me.frDatosCita.Controls.Add(Me.gridServiciosCita)
        Me.frDatosCita.Controls.Add(Me.cbHoraCita)
        Me.frDatosCita.Controls.Add(Me.Label4)
        Me.frDatosCita.Controls.Add(Me.dtpFechaCita)
        Me.frDatosCita.Controls.Add(Me.Label24)
        Me.frDatosCita.Controls.Add(Me.lblTlfCliente)
        resources.ApplyResources(Me.frDatosCita, "frDatosCita")
        Me.frDatosCita.Name = "frDatosCita"
        '
        'cmdEditarTlf
        '
        Me.cmdEditarTlf.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.cmdEditarTlf, "cmdEditarTlf")
        Me.cmdEditarTlf.Name = "cmdEditarTlf"
        Me.cmdEditarTlf.UseVisualStyleBackColor = False
        '
        'chkEnviarWA
        '
        resources.ApplyResources(Me.chkEnviarWA, "chkEnviarWA")
        Me.chkEnviarWA.Name = "chkEnviarWA"
        Me.chkEnviarWA.UseVisualStyleBackColor = False
        '
        'btnColor
        '
        Me.btnColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.btnColor, "btnColor")
        Me.btnColor.Name = "btnColor"
        Me.btnColor.UseVisualStyleBackColor = False
        '
        'lblColor
        '
        Me.lblColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.lblColor, "lblColor")
        Me.lblColor.Name = "lblColor"
        Me.lblColor.UseVisualStyleBackColor = False
        '
        'chkEnviarEmail
        '
        resources.ApplyResources(Me.chkEnviarEmail, "chkEnviarEmail")
        Me.chkEnviarEmail.Name = "chkEnviarEmail"
        Me.chkEnviarEmail.UseVisualStyleBackColor = False
        '
        'cmdCambiarEmpleado
        '
        Me.cmdCambiarEmpleado.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.cmdCambiarEmpleado, "cmdCambiarEmpleado")
        Me.cmdCambiarEmpleado.Name = "cmdCambiarEmpleado"
        Me.cmdCambiarEmpleado.UseVisualStyleBackColor = False
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'ch_Imp
        '
        resources.ApplyResources(Me.ch_Imp, "ch_Imp")
        Me.ch_Imp.Name = "ch_Imp"
        Me.ch_Imp.UseVisualStyleBackColor = False
        '
        'txtObs
        '
        Me.txtObs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtObs, "txtObs")
        Me.txtObs.Name = "txtObs"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'txtDuracion
        '
        Me.txtDuracion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtDuracion, "txtDuracion")
        Me.txtDuracion.Name = "txtDuracion"
        Me.txtDuracion.ReadOnly = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'lblNomEmpleado
        '
        resources.ApplyResources(Me.lblNomEmpleado, "lblNomEmpleado")
        Me.lblNomEmpleado.Name = "lblNomEmpleado"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'gridServiciosCita
        '
        Me.gridServiciosCita.AllowUserToAddRows = False
        Me.gridServiciosCita.AllowUserToDeleteRows = False
        Me.gridServiciosCita.AllowUserToOrderColumns = True
        Me.gridServiciosCita.BackgroundColor = System.Drawing.Color.White
        Me.gridServiciosCita.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridServiciosCita.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridServiciosCita.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridServiciosCita.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.codigoservcita, Me.nombre, Me.DataGridViewTextBoxColumn4})
        Me.gridServiciosCita.GridColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.gridServiciosCita, "gridServiciosCita")
        Me.gridServiciosCita.MultiSelect = False
        Me.gridServiciosCita.Name = "gridServiciosCita"
        Me.gridServiciosCita.ReadOnly = True
        Me.gridServiciosCita.RowHeadersVisible = False
        '
        'codigoservcita
        '
        Me.codigoservcita.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.codigoservcita, "codigoservcita")
        Me.codigoservcita.Name = "codigoservcita"
        Me.codigoservcita.ReadOnly = True
        '
        'nombre
        '
        Me.nombre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.nombre.DataPropertyName = "nombre"
        Me.nombre.FillWeight = 15.0!
        resources.ApplyResources(Me.nombre, "nombre")
        Me.nombre.Name = "nombre"
        Me.nombre.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "Duracion"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn4.FillWeight = 10.0!
        resources.ApplyResources(Me.DataGridViewTextBoxColumn4, "DataGridViewTextBoxColumn4")
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'cbHoraCita
        '
        resources.ApplyResources(Me.cbHoraCita, "cbHoraCita")
        Me.cbHoraCita.FormattingEnabled = True
        Me.cbHoraCita.Name = "cbHoraCita"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'dtpFechaCita
        '
        resources.ApplyResources(Me.dtpFechaCita, "dtpFechaCita")
        Me.dtpFechaCita.Format = System.Windows.Forms.DateTimePickerFormat.[Long]
        Me.dtpFechaCita.Name = "dtpFechaCita"
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        '
        'lblTlfCliente
        '
        resources.ApplyResources(Me.lblTlfCliente, "lblTlfCliente")
        Me.lblTlfCliente.Name = "lblTlfCliente"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Name = "Label2"
        '
        'txtnombre
        '
        Me.txtnombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtnombre, "txtnombre")
        Me.txtnombre.Name = "txtnombre"
        Me.txtnombre.ReadOnly = True
        Me.txtnombre.Tag = ""
        '
        'fr_SeparacionH1
        '
        Me.fr_SeparacionH1.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.fr_SeparacionH1, "fr_SeparacionH1")
        Me.fr_SeparacionH1.Name = "fr_SeparacionH1"
        '
        'lblTitulo
        '
        resources.ApplyResources(Me.lblTitulo, "lblTitulo")
        Me.lblTitulo.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTitulo.Name = "lblTitulo"
        '
        'Bandera
        '
        resources.ApplyResources(Me.Bandera, "Bandera")
        Me.Bandera.Name = "Bandera"
        Me.Bandera.TabStop = False
        '
        'fr_botones
        '
        Me.fr_botones.BackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.fr_botones.Controls.Add(Me.cmdProgramar)
        Me.fr_botones.Controls.Add(Me.fm_boton)
        Me.fr_botones.Controls.Add(Me.cmdEliminar)
        Me.fr_botones.Controls.Add(Me.cmd_Ayuda)
        Me.fr_botones.Controls.Add(Me.cmd_Salir)
        resources.ApplyResources(Me.fr_botones, "fr_botones")
        Me.fr_botones.Name = "fr_botones"
        '
        'cmdProgramar
        '
        Me.cmdProgramar.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.cmdProgramar, "cmdProgramar")
        Me.cmdProgramar.Name = "cmdProgramar"
        Me.cmdProgramar.UseVisualStyleBackColor = False
        '
        'fm_boton
        '
        Me.fm_boton.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.fm_boton.Controls.Add(Me.cmdCancelar)
        Me.fm_boton.Controls.Add(Me.cmdAceptar)
        resources.ApplyResources(Me.fm_boton, "fm_boton")
        Me.fm_boton.Name = "fm_boton"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.cmdCancelar, "cmdCancelar")
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'cmdAceptar
        '
        Me.cmdAceptar.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.cmdAceptar, "cmdAceptar")
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.UseVisualStyleBackColor = False
        '
        'cmdEliminar
        '
        Me.cmdEliminar.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.cmdEliminar, "cmdEliminar")
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.UseVisualStyleBackColor = False
        '
        'cmd_Ayuda
        '
        Me.cmd_Ayuda.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.cmd_Ayuda, "cmd_Ayuda")
        Me.cmd_Ayuda.Name = "cmd_Ayuda"
        Me.cmd_Ayuda.UseVisualStyleBackColor = False
        '
        'cmd_Salir
        '
        Me.cmd_Salir.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.cmd_Salir, "cmd_Salir")
        Me.cmd_Salir.Name = "cmd_Salir"
        Me.cmd_Salir.UseVisualStyleBackColor = False
        '
        'ImagenTitulo
        '
        Me.ImagenTitulo.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.ImagenTitulo, "ImagenTitulo")
        Me.ImagenTitulo.Name = "ImagenTitulo"
        Me.ImagenTitulo.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.Frame4.Controls.Add(Me.lbIdiomas)
        Me.Frame4.Controls.Add(Me.fr_Zoom4)
        Me.Frame4.Controls.Add(Me.fr_Zoom3)
        Me.Frame4.Controls.Add(Me.fr_Zoom2)
        Me.Frame4.Controls.Add(Me.fr_Zoom1)
        resources.ApplyResources(Me.Frame4, "Frame4")
        Me.Frame4.Name = "Frame4"
        '
        'lbIdiomas
        '
        Me.lbIdiomas.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.lbIdiomas, "lbIdiomas")
        Me.lbIdiomas.FormattingEnabled = True
        Me.lbIdiomas.Items.AddRange(New Object() {resources.GetString("lbIdiomas.Items"), resources.GetString("lbIdiomas.Items1"), resources.GetString("lbIdiomas.Items2"), resources.GetString("lbIdiomas.Items3"), resources.GetString("lbIdiomas.Items4"), resources.GetString("lbIdiomas.Items5"), resources.GetString("lbIdiomas.Items6")})
        Me.lbIdiomas.Name = "lbIdiomas"
        '
        'fr_Zoom4
        '
        Me.fr_Zoom4.BackColor = System.Drawing.Color.LightGray
        resources.ApplyResources(Me.fr_Zoom4, "fr_Zoom4")
        Me.fr_Zoom4.Name = "fr_Zoom4"
        Me.fr_Zoom4.UseVisualStyleBackColor = False
        '
        'fr_Zoom3
        '
        Me.fr_Zoom3.BackColor = System.Drawing.Color.Silver
        resources.ApplyResources(Me.fr_Zoom3, "fr_Zoom3")
        Me.fr_Zoom3.Name = "fr_Zoom3"
        Me.fr_Zoom3.UseVisualStyleBackColor = False
        '
        'fr_Zoom2
        '
        Me.fr_Zoom2.BackColor = System.Drawing.Color.DarkGray
        Me.fr_Zoom2.FlatAppearance.BorderColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.fr_Zoom2, "fr_Zoom2")
        Me.fr_Zoom2.Name = "fr_Zoom2"
        Me.fr_Zoom2.UseVisualStyleBackColor = False
        '
        'fr_Zoom1
        '
        Me.fr_Zoom1.BackColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.fr_Zoom1, "fr_Zoom1")
        Me.fr_Zoom1.Name = "fr_Zoom1"
        Me.fr_Zoom1.UseVisualStyleBackColor = False
        '
        'fr_cabecera
        '
        Me.fr_cabecera.BackColor = System.Drawing.SystemColors.ControlText
        Me.fr_cabecera.Controls.Add(Me.frEmpleados)
        Me.fr_cabecera.Controls.Add(Me.Frame4)
        Me.fr_cabecera.Controls.Add(Me.ImagenTitulo)
        Me.fr_cabecera.Controls.Add(Me.fr_botones)
        Me.fr_cabecera.Controls.Add(Me.Bandera)
        Me.fr_cabecera.Controls.Add(Me.lblTitulo)
        Me.fr_cabecera.Controls.Add(Me.frHijo)
        Me.fr_cabecera.Controls.Add(Me.LblInfo_Zoom2)
        Me.fr_cabecera.Controls.Add(Me.lblInfo_bandera)
        Me.fr_cabecera.Controls.Add(Me.LblInfo_Zoom1)
        Me.fr_cabecera.Controls.Add(Me.LblInfo_Zoom4)
        Me.fr_cabecera.Controls.Add(Me.LblInfo_Zoom3)
        resources.ApplyResources(Me.fr_cabecera, "fr_cabecera")
        Me.fr_cabecera.Name = "fr_cabecera"
        '
        'frEmpleados
        '
        Me.frEmpleados.BackColor = System.Drawing.Color.Silver
        Me.frEmpleados.Controls.Add(Me.panelEmpleados)
        Me.frEmpleados.Controls.Add(Me.cmdSalirEmpleados)
        Me.frEmpleados.Controls.Add(Me.Label10)
        resources.ApplyResources(Me.frEmpleados, "frEmpleados")
        Me.frEmpleados.Name = "frEmpleados"
        '
        'panelEmpleados
        '
        Me.panelEmpleados.BackColor = System.Drawing.Color.Silver
        Me.panelEmpleados.ColorActivado = True
        Me.panelEmpleados.ColorFondoPanel = System.Drawing.Color.Silver
        Me.panelEmpleados.ColorVisible = True
        Me.panelEmpleados.FlechaDerVisible = True
        Me.panelEmpleados.FlechaIzqVisible = True
        resources.ApplyResources(Me.panelEmpleados, "panelEmpleados")
        Me.panelEmpleados.MovimientoActivado = True
        Me.panelEmpleados.MovimientoVisible = True
        Me.panelEmpleados.Name = "panelEmpleados"
        Me.panelEmpleados.NumColumnasPanelInterno = CType(4, Short)
        Me.panelEmpleados.NumFilasPanelInterno = CType(2, Short)
        '
        'cmdSalirEmpleados
        '
        Me.cmdSalirEmpleados.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(173, Byte), Integer))
        resources.ApplyResources(Me.cmdSalirEmpleados, "cmdSalirEmpleados")
        Me.cmdSalirEmpleados.Name = "cmdSalirEmpleados"
        Me.cmdSalirEmpleados.UseVisualStyleBackColor = False
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label10.Name = "Label10"
        '
        'frm_AltaCita
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.fr_cabecera)
        Me.Name = "frm_AltaCita"
        Me.frHijo.ResumeLayout(False)
        Me.frHijo.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.frTactil.ResumeLayout(False)
        Me.frLista.ResumeLayout(False)
        CType(Me.gridServicios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frDatosCita.ResumeLayout(False)
        Me.frDatosCita.PerformLayout()
        CType(Me.gridServiciosCita, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bandera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fr_botones.ResumeLayout(False)
        Me.fm_boton.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.fr_cabecera.ResumeLayout(False)
        Me.fr_cabecera.PerformLayout()
        Me.frEmpleados.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
