Partial Class frmConexionAndroid
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConexionAndroid))
        Me.bt_salir = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.tmrIdiomas = New System.Windows.Forms.Timer(Me.components)
        Me.SeparacionInferior = New System.Windows.Forms.Panel()
        Me.fr_SeparacionH2 = New System.Windows.Forms.Panel()
        Me.PanelFondo = New System.Windows.Forms.Panel()
        Me.frSesionIniciada = New System.Windows.Forms.Panel()
        Me.lblsesion2 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.frNuevo = New System.Windows.Forms.GroupBox()
        Me.PanelNombre = New System.Windows.Forms.Panel()
        Me.lblSesion = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblNomComandero = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtIdUsuario = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.frResultado = New System.Windows.Forms.Panel()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.PicCodQr = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SeparacionSuperior = New System.Windows.Forms.Panel()
        Me.fr_SeparacionH1 = New System.Windows.Forms.Panel()
        Me.picQr = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblAviso = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SeparacionInferior.SuspendLayout()
        Me.PanelFondo.SuspendLayout()
        Me.frSesionIniciada.SuspendLayout()
        Me.frNuevo.SuspendLayout()
        Me.PanelNombre.SuspendLayout()
        Me.frResultado.SuspendLayout()
        CType(Me.PicCodQr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SeparacionSuperior.SuspendLayout()
        CType(Me.picQr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bt_salir
        '
        Me.bt_salir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_salir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bt_salir.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_salir.ForeColor = System.Drawing.Color.Black
        Me.bt_salir.Image = CType(resources.GetObject("bt_salir.Image"), System.Drawing.Image)
        Me.bt_salir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_salir.Location = New System.Drawing.Point(13, 8)
        Me.bt_salir.Name = "bt_salir"
        Me.bt_salir.Size = New System.Drawing.Size(200, 50)
        Me.bt_salir.TabIndex = 5
        Me.bt_salir.Text = "&Salir"
        Me.bt_salir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_salir.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(13, 14)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(52, 57)
        Me.PictureBox2.TabIndex = 319
        Me.PictureBox2.TabStop = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(81, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(302, 43)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Sincronizacion con Android" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Comic Sans MS", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(301, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(170, 27)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Plato del Dia"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Visible = False
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.Desktop
        '
        'tmrIdiomas
        '
        Me.tmrIdiomas.Interval = 2000
        '
        'SeparacionInferior
        '
        Me.SeparacionInferior.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SeparacionInferior.Controls.Add(Me.fr_SeparacionH2)
        Me.SeparacionInferior.Controls.Add(Me.bt_salir)
        Me.SeparacionInferior.Controls.Add(Me.Label1)
        Me.SeparacionInferior.Location = New System.Drawing.Point(2, 337)
        Me.SeparacionInferior.Name = "SeparacionInferior"
        Me.SeparacionInferior.Size = New System.Drawing.Size(686, 63)
        Me.SeparacionInferior.TabIndex = 307
        '
        'fr_SeparacionH2
        '
        Me.fr_SeparacionH2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.fr_SeparacionH2.Location = New System.Drawing.Point(0, -54)
        Me.fr_SeparacionH2.Name = "fr_SeparacionH2"
        Me.fr_SeparacionH2.Size = New System.Drawing.Size(685, 58)
        Me.fr_SeparacionH2.TabIndex = 330
        '
        'PanelFondo
        '
        Me.PanelFondo.BackColor = System.Drawing.Color.White
        Me.PanelFondo.Controls.Add(Me.frSesionIniciada)
        Me.PanelFondo.Controls.Add(Me.frNuevo)
        Me.PanelFondo.Controls.Add(Me.Panel1)
        Me.PanelFondo.Controls.Add(Me.SeparacionInferior)
        Me.PanelFondo.Controls.Add(Me.SeparacionSuperior)
        Me.PanelFondo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFondo.Location = New System.Drawing.Point(0, 0)
        Me.PanelFondo.Name = "PanelFondo"
        Me.PanelFondo.Size = New System.Drawing.Size(690, 400)
        Me.PanelFondo.TabIndex = 327
        '
        'frSesionIniciada
        '
        Me.frSesionIniciada.Controls.Add(Me.picQr)
        Me.frSesionIniciada.Controls.Add(Me.lblsesion2)
        Me.frSesionIniciada.Controls.Add(Me.Label15)
        Me.frSesionIniciada.Controls.Add(Me.Button10)
        Me.frSesionIniciada.Location = New System.Drawing.Point(401, 20)
        Me.frSesionIniciada.Name = "frSesionIniciada"
        Me.frSesionIniciada.Size = New System.Drawing.Size(287, 308)
        Me.frSesionIniciada.TabIndex = 350
        Me.frSesionIniciada.Visible = False
        '
        'lblsesion2
        '
        Me.lblsesion2.Font = New System.Drawing.Font("Comic Sans MS", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsesion2.Location = New System.Drawing.Point(51, 216)
        Me.lblsesion2.Name = "lblsesion2"
        Me.lblsesion2.Size = New System.Drawing.Size(188, 51)
        Me.lblsesion2.TabIndex = 347
        Me.lblsesion2.Text = "Cod:"
        Me.lblsesion2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(10, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(264, 57)
        Me.Label15.TabIndex = 341
        Me.Label15.Text = "Para conectar Asegurese de estar en la sesion siguiente:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button10
        '
        Me.Button10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button10.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.ForeColor = System.Drawing.Color.Black
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button10.Location = New System.Drawing.Point(82, 297)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(2, 1)
        Me.Button10.TabIndex = 343
        Me.Button10.Text = "Exportar"
        Me.Button10.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button10.UseVisualStyleBackColor = True
        '
        'frNuevo
        '
        Me.frNuevo.Controls.Add(Me.PanelNombre)
        Me.frNuevo.Controls.Add(Me.frResultado)
        Me.frNuevo.Location = New System.Drawing.Point(52, 16)
        Me.frNuevo.Name = "frNuevo"
        Me.frNuevo.Size = New System.Drawing.Size(124, 82)
        Me.frNuevo.TabIndex = 340
        Me.frNuevo.TabStop = False
        '
        'PanelNombre
        '
        Me.PanelNombre.Controls.Add(Me.Label5)
        Me.PanelNombre.Controls.Add(Me.lblAviso)
        Me.PanelNombre.Controls.Add(Me.lblSesion)
        Me.PanelNombre.Controls.Add(Me.Label11)
        Me.PanelNombre.Controls.Add(Me.Label10)
        Me.PanelNombre.Controls.Add(Me.lblNomComandero)
        Me.PanelNombre.Controls.Add(Me.Label7)
        Me.PanelNombre.Controls.Add(Me.txtIdUsuario)
        Me.PanelNombre.Controls.Add(Me.txtEmail)
        Me.PanelNombre.Controls.Add(Me.Label2)
        Me.PanelNombre.Controls.Add(Me.btnGuardar)
        Me.PanelNombre.Controls.Add(Me.Label6)
        Me.PanelNombre.Location = New System.Drawing.Point(0, 47)
        Me.PanelNombre.Name = "PanelNombre"
        Me.PanelNombre.Size = New System.Drawing.Size(385, 320)
        Me.PanelNombre.TabIndex = 342
        '
        'lblSesion
        '
        Me.lblSesion.Font = New System.Drawing.Font("Comic Sans MS", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSesion.Location = New System.Drawing.Point(107, 278)
        Me.lblSesion.Name = "lblSesion"
        Me.lblSesion.Size = New System.Drawing.Size(188, 32)
        Me.lblSesion.TabIndex = 348
        Me.lblSesion.Text = "Cod:"
        Me.lblSesion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Comic Sans MS", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(30, 210)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(125, 27)
        Me.Label11.TabIndex = 118
        Me.Label11.Text = "ID_Usuario:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label11.Visible = False
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Comic Sans MS", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(36, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(259, 32)
        Me.Label10.TabIndex = 341
        Me.Label10.Text = "Datos de inicio de sesion:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblNomComandero
        '
        Me.lblNomComandero.Font = New System.Drawing.Font("Comic Sans MS", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomComandero.Location = New System.Drawing.Point(156, 74)
        Me.lblNomComandero.Name = "lblNomComandero"
        Me.lblNomComandero.Size = New System.Drawing.Size(107, 27)
        Me.lblNomComandero.TabIndex = 120
        Me.lblNomComandero.Text = "Label10"
        Me.lblNomComandero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNomComandero.Visible = False
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Comic Sans MS", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(46, 74)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 27)
        Me.Label7.TabIndex = 119
        Me.Label7.Text = "Cliente--- >"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.Visible = False
        '
        'txtIdUsuario
        '
        Me.txtIdUsuario.Font = New System.Drawing.Font("Comic Sans MS", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIdUsuario.Location = New System.Drawing.Point(161, 207)
        Me.txtIdUsuario.Name = "txtIdUsuario"
        Me.txtIdUsuario.Size = New System.Drawing.Size(181, 30)
        Me.txtIdUsuario.TabIndex = 115
        Me.txtIdUsuario.Visible = False
        '
        'txtEmail
        '
        Me.txtEmail.Font = New System.Drawing.Font("Comic Sans MS", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(161, 35)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(181, 30)
        Me.txtEmail.TabIndex = 113
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Comic Sans MS", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(43, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 27)
        Me.Label2.TabIndex = 116
        Me.Label2.Text = "Email  :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Visible = False
        '
        'btnGuardar
        '
        Me.btnGuardar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnGuardar.Font = New System.Drawing.Font("Comic Sans MS", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Image = CType(resources.GetObject("btnGuardar.Image"), System.Drawing.Image)
        Me.btnGuardar.Location = New System.Drawing.Point(102, 142)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(181, 51)
        Me.btnGuardar.TabIndex = 307
        Me.btnGuardar.Tag = ""
        Me.btnGuardar.Text = "Guardar / Buscar"
        Me.btnGuardar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnGuardar.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'frResultado
        '
        Me.frResultado.Controls.Add(Me.lblNombre)
        Me.frResultado.Controls.Add(Me.PicCodQr)
        Me.frResultado.Controls.Add(Me.Label4)
        Me.frResultado.Location = New System.Drawing.Point(46, 80)
        Me.frResultado.Name = "frResultado"
        Me.frResultado.Size = New System.Drawing.Size(387, 261)
        Me.frResultado.TabIndex = 339
        Me.frResultado.Visible = False
        '
        'lblNombre
        '
        Me.lblNombre.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombre.Location = New System.Drawing.Point(184, 63)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(191, 122)
        Me.lblNombre.TabIndex = 312
        Me.lblNombre.Text = "Nombre del cliente"
        Me.lblNombre.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PicCodQr
        '
        Me.PicCodQr.Location = New System.Drawing.Point(20, 63)
        Me.PicCodQr.Name = "PicCodQr"
        Me.PicCodQr.Size = New System.Drawing.Size(139, 122)
        Me.PicCodQr.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicCodQr.TabIndex = 295
        Me.PicCodQr.TabStop = False
        Me.PicCodQr.Tag = "CODBARRAS"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Comic Sans MS", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(102, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(184, 48)
        Me.Label4.TabIndex = 313
        Me.Label4.Text = "Bienvenido:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Location = New System.Drawing.Point(0, 645)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(683, 53)
        Me.Panel1.TabIndex = 307
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(585, 11)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(69, 26)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 352
        Me.PictureBox1.TabStop = False
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Lucida Calligraphy", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(-503, -7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(1343, 29)
        Me.Label8.TabIndex = 334
        Me.Label8.Text = resources.GetString("Label8.Text")
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SeparacionSuperior
        '
        Me.SeparacionSuperior.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SeparacionSuperior.Controls.Add(Me.fr_SeparacionH1)
        Me.SeparacionSuperior.Controls.Add(Me.PictureBox2)
        Me.SeparacionSuperior.Controls.Add(Me.Label3)
        Me.SeparacionSuperior.Location = New System.Drawing.Point(2, 262)
        Me.SeparacionSuperior.Name = "SeparacionSuperior"
        Me.SeparacionSuperior.Size = New System.Drawing.Size(686, 70)
        Me.SeparacionSuperior.TabIndex = 306
        '
        'fr_SeparacionH1
        '
        Me.fr_SeparacionH1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.fr_SeparacionH1.Location = New System.Drawing.Point(0, 2)
        Me.fr_SeparacionH1.Name = "fr_SeparacionH1"
        Me.fr_SeparacionH1.Size = New System.Drawing.Size(680, 62)
        Me.fr_SeparacionH1.TabIndex = 332
        '
        'picQr
        '
        Me.picQr.Location = New System.Drawing.Point(49, 63)
        Me.picQr.Name = "picQr"
        Me.picQr.Size = New System.Drawing.Size(192, 150)
        Me.picQr.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picQr.TabIndex = 348
        Me.picQr.TabStop = False
        Me.picQr.Tag = "CODBARRAS"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Comic Sans MS", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(36, 117)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(313, 32)
        Me.Label5.TabIndex = 346
        Me.Label5.Text = "Cod de su negocio:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblAviso
        '
        Me.lblAviso.Font = New System.Drawing.Font("Comic Sans MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAviso.Location = New System.Drawing.Point(19, 233)
        Me.lblAviso.Name = "lblAviso"
        Me.lblAviso.Size = New System.Drawing.Size(343, 40)
        Me.lblAviso.TabIndex = 350
        Me.lblAviso.Text = "Pulse sobre Guardar / Buscar Para comprobar si es un Cod valido del negocio"
        Me.lblAviso.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAviso.Visible = False
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(36, 154)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(308, 75)
        Me.Label6.TabIndex = 342
        Me.Label6.Text = "Para Guardar este cod. en la sesion Android : Introduzca Email, Password ... val" &
    "ido y pulse sobre Guardar."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmConexionAndroid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(690, 400)
        Me.Controls.Add(Me.PanelFondo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConexionAndroid"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sincronizacion con el Movil."
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SeparacionInferior.ResumeLayout(False)
        Me.PanelFondo.ResumeLayout(False)
        Me.frSesionIniciada.ResumeLayout(False)
        Me.frNuevo.ResumeLayout(False)
        Me.PanelNombre.ResumeLayout(False)
        Me.PanelNombre.PerformLayout()
        Me.frResultado.ResumeLayout(False)
        CType(Me.PicCodQr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SeparacionSuperior.ResumeLayout(False)
        CType(Me.picQr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend WithEvents bt_salir As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tmrIdiomas As System.Windows.Forms.Timer
    Friend WithEvents SeparacionInferior As System.Windows.Forms.Panel
    Friend WithEvents fr_SeparacionH2 As System.Windows.Forms.Panel
    Friend WithEvents PanelFondo As System.Windows.Forms.Panel
    Friend WithEvents frSesionIniciada As System.Windows.Forms.Panel
    Friend WithEvents lblsesion2 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents frNuevo As System.Windows.Forms.GroupBox
    Friend WithEvents PanelNombre As System.Windows.Forms.Panel
    Friend WithEvents lblSesion As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblNomComandero As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents frResultado As System.Windows.Forms.Panel
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents PicCodQr As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents SeparacionSuperior As System.Windows.Forms.Panel
    Friend WithEvents fr_SeparacionH1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
