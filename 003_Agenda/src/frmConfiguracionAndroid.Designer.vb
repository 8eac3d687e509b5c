Partial Class frmConfiguracionAndroid
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfiguracionAndroid))
        Me.PanelFondo = New System.Windows.Forms.Panel()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnQuitarSincro = New System.Windows.Forms.Button()
        Me.lblQuitarSincro = New System.Windows.Forms.Button()
        Me.frSesionIniciada = New System.Windows.Forms.GroupBox()
        Me.lblsesion2 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblRegistro = New System.Windows.Forms.Button()
        Me.btnRegistro = New System.Windows.Forms.Button()
        Me.lblMantenimiento = New System.Windows.Forms.Button()
        Me.btnMantenimiento = New System.Windows.Forms.Button()
        Me.SeparacionInferior = New System.Windows.Forms.Panel()
        Me.fr_SeparacionH1 = New System.Windows.Forms.Panel()
        Me.bt_salir = New System.Windows.Forms.Button()
        Me.SeparacionSuperior = New System.Windows.Forms.Panel()
        Me.fr_SeparacionH = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.GroupBox()
        Me.LabelTexto = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnAltaComandas = New System.Windows.Forms.Button()
        Me.lblAltacomandas = New System.Windows.Forms.Button()
        Me.tmrIdiomas = New System.Windows.Forms.Timer(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.picQr = New System.Windows.Forms.PictureBox()
        Me.PanelFondo.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.frSesionIniciada.SuspendLayout()
        Me.SeparacionInferior.SuspendLayout()
        Me.SeparacionSuperior.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.picQr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelFondo
        '
        Me.PanelFondo.BackColor = System.Drawing.Color.White
        Me.PanelFondo.Controls.Add(Me.Button4)
        Me.PanelFondo.Controls.Add(Me.Panel1)
        Me.PanelFondo.Controls.Add(Me.GroupBox3)
        Me.PanelFondo.Controls.Add(Me.frSesionIniciada)
        Me.PanelFondo.Controls.Add(Me.lblRegistro)
        Me.PanelFondo.Controls.Add(Me.btnRegistro)
        Me.PanelFondo.Controls.Add(Me.lblMantenimiento)
        Me.PanelFondo.Controls.Add(Me.btnMantenimiento)
        Me.PanelFondo.Controls.Add(Me.SeparacionInferior)
        Me.PanelFondo.Controls.Add(Me.SeparacionSuperior)
        Me.PanelFondo.Controls.Add(Me.Panel2)
        Me.PanelFondo.Controls.Add(Me.GroupBox2)
        Me.PanelFondo.Controls.Add(Me.Label4)
        Me.PanelFondo.Controls.Add(Me.picQr)
        Me.PanelFondo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFondo.Location = New System.Drawing.Point(0, 0)
        Me.PanelFondo.Name = "PanelFondo"
        Me.PanelFondo.Size = New System.Drawing.Size(784, 561)
        Me.PanelFondo.TabIndex = 54
        '
        'Button4
        '
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Button4.Location = New System.Drawing.Point(19, 228)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(137, 32)
        Me.Button4.TabIndex = 36
        Me.Button4.Text = "Cierre 2ª oportunidad."
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.Button10)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Location = New System.Drawing.Point(167, 251)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(423, 91)
        Me.Panel1.TabIndex = 36
        Me.Panel1.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 17)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(396, 68)
        Me.GroupBox1.TabIndex = 36
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 7.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(11, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(370, 16)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "PRO"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Verdana", 7.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(370, 16)
        Me.Label8.TabIndex = 55
        Me.Label8.Text = "1"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Verdana", 7.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(11, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(370, 17)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "BASICO"
        '
        'Button10
        '
        Me.Button10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.ForeColor = System.Drawing.Color.Black
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button10.Location = New System.Drawing.Point(13, 17)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(60, 24)
        Me.Button10.TabIndex = 39
        Me.Button10.Text = "Pulse para activar"
        Me.Button10.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(130, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(282, 37)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "Activar preparación de comandas para la barra del bar"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.btnQuitarSincro)
        Me.GroupBox3.Controls.Add(Me.lblQuitarSincro)
        Me.GroupBox3.Location = New System.Drawing.Point(167, 201)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(422, 44)
        Me.GroupBox3.TabIndex = 35
        Me.GroupBox3.TabStop = False
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Button1.Location = New System.Drawing.Point(168, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(179, 24)
        Me.Button1.TabIndex = 36
        Me.Button1.Text = "Send data"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(13, 6)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(60, 36)
        Me.Button2.TabIndex = 30
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnQuitarSincro
        '
        Me.btnQuitarSincro.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnQuitarSincro.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnQuitarSincro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnQuitarSincro.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnQuitarSincro.Image = CType(resources.GetObject("btnQuitarSincro.Image"), System.Drawing.Image)
        Me.btnQuitarSincro.Location = New System.Drawing.Point(13, 6)
        Me.btnQuitarSincro.Name = "btnQuitarSincro"
        Me.btnQuitarSincro.Size = New System.Drawing.Size(60, 36)
        Me.btnQuitarSincro.TabIndex = 31
        Me.btnQuitarSincro.UseVisualStyleBackColor = True
        '
        'lblQuitarSincro
        '
        Me.lblQuitarSincro.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblQuitarSincro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblQuitarSincro.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuitarSincro.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblQuitarSincro.Location = New System.Drawing.Point(78, 12)
        Me.lblQuitarSincro.Name = "lblQuitarSincro"
        Me.lblQuitarSincro.Size = New System.Drawing.Size(317, 24)
        Me.lblQuitarSincro.TabIndex = 32
        Me.lblQuitarSincro.Text = "Quitar sincronismo"
        Me.lblQuitarSincro.UseVisualStyleBackColor = True
        '
        'frSesionIniciada
        '
        Me.frSesionIniciada.Controls.Add(Me.lblsesion2)
        Me.frSesionIniciada.Controls.Add(Me.Label15)
        Me.frSesionIniciada.Location = New System.Drawing.Point(167, 349)
        Me.frSesionIniciada.Name = "frSesionIniciada"
        Me.frSesionIniciada.Size = New System.Drawing.Size(400, 100)
        Me.frSesionIniciada.TabIndex = 27
        Me.frSesionIniciada.TabStop = False
        Me.frSesionIniciada.Visible = False
        '
        'lblsesion2
        '
        Me.lblsesion2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsesion2.Location = New System.Drawing.Point(6, 41)
        Me.lblsesion2.Name = "lblsesion2"
        Me.lblsesion2.Size = New System.Drawing.Size(388, 17)
        Me.lblsesion2.TabIndex = 49
        Me.lblsesion2.Text = "Label5"
        Me.lblsesion2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(6, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(388, 31)
        Me.Label15.TabIndex = 48
        Me.Label15.Text = "Sesión iniciada con el usuario:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRegistro
        '
        Me.lblRegistro.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRegistro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblRegistro.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegistro.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblRegistro.Location = New System.Drawing.Point(443, 152)
        Me.lblRegistro.Name = "lblRegistro"
        Me.lblRegistro.Size = New System.Drawing.Size(138, 31)
        Me.lblRegistro.TabIndex = 34
        Me.lblRegistro.Text = "Seguridad"
        Me.lblRegistro.UseVisualStyleBackColor = True
        Me.lblRegistro.Visible = False
        '
        'btnRegistro
        '
        Me.btnRegistro.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRegistro.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnRegistro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRegistro.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnRegistro.Image = CType(resources.GetObject("btnRegistro.Image"), System.Drawing.Image)
        Me.btnRegistro.Location = New System.Drawing.Point(373, 146)
        Me.btnRegistro.Name = "btnRegistro"
        Me.btnRegistro.Size = New System.Drawing.Size(60, 36)
        Me.btnRegistro.TabIndex = 33
        Me.btnRegistro.UseVisualStyleBackColor = True
        Me.btnRegistro.Visible = False
        '
        'lblMantenimiento
        '
        Me.lblMantenimiento.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMantenimiento.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMantenimiento.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMantenimiento.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblMantenimiento.Location = New System.Drawing.Point(267, 152)
        Me.lblMantenimiento.Name = "lblMantenimiento"
        Me.lblMantenimiento.Size = New System.Drawing.Size(89, 32)
        Me.lblMantenimiento.TabIndex = 32
        Me.lblMantenimiento.Text = "Regional"
        Me.lblMantenimiento.UseVisualStyleBackColor = True
        Me.lblMantenimiento.Visible = False
        '
        'btnMantenimiento
        '
        Me.btnMantenimiento.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMantenimiento.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnMantenimiento.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMantenimiento.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnMantenimiento.Image = CType(resources.GetObject("btnMantenimiento.Image"), System.Drawing.Image)
        Me.btnMantenimiento.Location = New System.Drawing.Point(197, 146)
        Me.btnMantenimiento.Name = "btnMantenimiento"
        Me.btnMantenimiento.Size = New System.Drawing.Size(60, 36)
        Me.btnMantenimiento.TabIndex = 26
        Me.btnMantenimiento.UseVisualStyleBackColor = True
        Me.btnMantenimiento.Visible = False
        '
        'SeparacionInferior
        '
        Me.SeparacionInferior.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SeparacionInferior.Controls.Add(Me.fr_SeparacionH1)
        Me.SeparacionInferior.Controls.Add(Me.bt_salir)
        Me.SeparacionInferior.Location = New System.Drawing.Point(0, 498)
        Me.SeparacionInferior.Name = "SeparacionInferior"
        Me.SeparacionInferior.Size = New System.Drawing.Size(784, 63)
        Me.SeparacionInferior.TabIndex = 23
        '
        'fr_SeparacionH1
        '
        Me.fr_SeparacionH1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.fr_SeparacionH1.Location = New System.Drawing.Point(7, 4)
        Me.fr_SeparacionH1.Name = "fr_SeparacionH1"
        Me.fr_SeparacionH1.Size = New System.Drawing.Size(19, 48)
        Me.fr_SeparacionH1.TabIndex = 13
        '
        'bt_salir
        '
        Me.bt_salir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_salir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bt_salir.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_salir.ForeColor = System.Drawing.Color.Black
        Me.bt_salir.Image = CType(resources.GetObject("bt_salir.Image"), System.Drawing.Image)
        Me.bt_salir.Location = New System.Drawing.Point(678, 7)
        Me.bt_salir.Name = "bt_salir"
        Me.bt_salir.Size = New System.Drawing.Size(96, 46)
        Me.bt_salir.TabIndex = 24
        Me.bt_salir.Text = "Salir"
        Me.bt_salir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.bt_salir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.bt_salir.UseVisualStyleBackColor = True
        '
        'SeparacionSuperior
        '
        Me.SeparacionSuperior.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SeparacionSuperior.Controls.Add(Me.fr_SeparacionH)
        Me.SeparacionSuperior.Controls.Add(Me.PictureBox2)
        Me.SeparacionSuperior.Controls.Add(Me.Label3)
        Me.SeparacionSuperior.Location = New System.Drawing.Point(0, 65)
        Me.SeparacionSuperior.Name = "SeparacionSuperior"
        Me.SeparacionSuperior.Size = New System.Drawing.Size(784, 65)
        Me.SeparacionSuperior.TabIndex = 19
        '
        'fr_SeparacionH
        '
        Me.fr_SeparacionH.BackColor = System.Drawing.Color.WhiteSmoke
        Me.fr_SeparacionH.Location = New System.Drawing.Point(7, 8)
        Me.fr_SeparacionH.Name = "fr_SeparacionH"
        Me.fr_SeparacionH.Size = New System.Drawing.Size(19, 48)
        Me.fr_SeparacionH.TabIndex = 10
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(687, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(97, 63)
        Me.PictureBox2.TabIndex = 17
        Me.PictureBox2.TabStop = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(25, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(703, 20)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Protegemos tu potencial"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.LabelTexto)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Location = New System.Drawing.Point(0, 393)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(784, 123)
        Me.Panel2.TabIndex = 22
        Me.Panel2.TabStop = False
        '
        'LabelTexto
        '
        Me.LabelTexto.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTexto.Location = New System.Drawing.Point(35, 57)
        Me.LabelTexto.Name = "LabelTexto"
        Me.LabelTexto.Size = New System.Drawing.Size(708, 62)
        Me.LabelTexto.TabIndex = 7
        Me.LabelTexto.Text = "LabelTexto"
        Me.LabelTexto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(35, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(708, 32)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = resources.GetString("Label9.Text")
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnAltaComandas)
        Me.GroupBox2.Controls.Add(Me.lblAltacomandas)
        Me.GroupBox2.Location = New System.Drawing.Point(167, 96)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(423, 44)
        Me.GroupBox2.TabIndex = 28
        Me.GroupBox2.TabStop = False
        '
        'btnAltaComandas
        '
        Me.btnAltaComandas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAltaComandas.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnAltaComandas.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAltaComandas.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnAltaComandas.Image = CType(resources.GetObject("btnAltaComandas.Image"), System.Drawing.Image)
        Me.btnAltaComandas.Location = New System.Drawing.Point(13, 6)
        Me.btnAltaComandas.Name = "btnAltaComandas"
        Me.btnAltaComandas.Size = New System.Drawing.Size(60, 36)
        Me.btnAltaComandas.TabIndex = 30
        Me.btnAltaComandas.UseVisualStyleBackColor = True
        '
        'lblAltacomandas
        '
        Me.lblAltacomandas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAltacomandas.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblAltacomandas.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAltacomandas.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblAltacomandas.Location = New System.Drawing.Point(79, 13)
        Me.lblAltacomandas.Name = "lblAltacomandas"
        Me.lblAltacomandas.Size = New System.Drawing.Size(316, 24)
        Me.lblAltacomandas.TabIndex = 29
        Me.lblAltacomandas.Text = "Activar preparación de comandas"
        Me.lblAltacomandas.UseVisualStyleBackColor = True
        '
        'tmrIdiomas
        '
        Me.tmrIdiomas.Interval = 202
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(467, 476)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(306, 19)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Pulse para iniciar comunicaciones"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.Visible = False
        '
        'picQr
        '
        Me.picQr.Location = New System.Drawing.Point(631, 428)
        Me.picQr.Name = "picQr"
        Me.picQr.Size = New System.Drawing.Size(142, 46)
        Me.picQr.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picQr.TabIndex = 37
        Me.picQr.TabStop = False
        Me.picQr.Tag = "Avisos"
        Me.picQr.Visible = False
        '
        'frmConfiguracionAndroid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.PanelFondo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfiguracionAndroid"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración"
        Me.PanelFondo.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.frSesionIniciada.ResumeLayout(False)
        Me.SeparacionInferior.ResumeLayout(False)
        Me.SeparacionSuperior.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.picQr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend WithEvents PanelFondo As System.Windows.Forms.Panel
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnQuitarSincro As System.Windows.Forms.Button
    Friend WithEvents lblQuitarSincro As System.Windows.Forms.Button
    Friend WithEvents frSesionIniciada As System.Windows.Forms.GroupBox
    Friend WithEvents lblsesion2 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblRegistro As System.Windows.Forms.Button
    Friend WithEvents btnRegistro As System.Windows.Forms.Button
    Friend WithEvents lblMantenimiento As System.Windows.Forms.Button
    Friend WithEvents btnMantenimiento As System.Windows.Forms.Button
    Friend WithEvents SeparacionInferior As System.Windows.Forms.Panel
    Friend WithEvents fr_SeparacionH1 As System.Windows.Forms.Panel
    Friend WithEvents bt_salir As System.Windows.Forms.Button
    Friend WithEvents SeparacionSuperior As System.Windows.Forms.Panel
    Friend WithEvents fr_SeparacionH As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelTexto As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAltaComandas As System.Windows.Forms.Button
    Friend WithEvents lblAltacomandas As System.Windows.Forms.Button
    Friend WithEvents tmrIdiomas As System.Windows.Forms.Timer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents picQr As System.Windows.Forms.PictureBox
End Class
