<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvisoEmpleados
	Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmAvisoEmpleados))
        Me.fr_botones = New System.Windows.Forms.Panel()
        Me.cmd_Salir = New System.Windows.Forms.Button()
        Me.frHijo = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdEmpleados = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.fr_cabecera = New System.Windows.Forms.Panel()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.fr_botones.SuspendLayout()
        Me.frHijo.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.fr_cabecera.SuspendLayout()
        Me.SuspendLayout()
        '
        'fr_botones
        '
        Me.fr_botones.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.fr_botones.Controls.Add(Me.cmd_Salir)
        Me.fr_botones.Location = New System.Drawing.Point(20, 24)
        Me.fr_botones.Name = "fr_botones"
        Me.fr_botones.Size = New System.Drawing.Size(28, 32)
        Me.fr_botones.TabIndex = 36
        '
        'cmd_Salir
        '
        Me.cmd_Salir.BackColor = System.Drawing.Color.White
        Me.cmd_Salir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmd_Salir.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Salir.Image = CType(resources.GetObject("cmd_Salir.Image"), System.Drawing.Image)
        Me.cmd_Salir.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmd_Salir.Location = New System.Drawing.Point(64, 68)
        Me.cmd_Salir.Name = "cmd_Salir"
        Me.cmd_Salir.Size = New System.Drawing.Size(72, 76)
        Me.cmd_Salir.TabIndex = 80
        Me.cmd_Salir.Text = "&SALIR"
        Me.cmd_Salir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmd_Salir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmd_Salir.UseVisualStyleBackColor = False
        '
        'frHijo
        '
        Me.frHijo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.frHijo.Controls.Add(Me.Panel1)
        Me.frHijo.Location = New System.Drawing.Point(108, 112)
        Me.frHijo.Name = "frHijo"
        Me.frHijo.Size = New System.Drawing.Size(116, 120)
        Me.frHijo.TabIndex = 124
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cmdEmpleados)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(140, 144)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(148, 152)
        Me.Panel1.TabIndex = 156
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(180, 184)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(188, 192)
        Me.Label2.TabIndex = 196
        Me.Label2.Text = "Volver Atrás"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdEmpleados
        '
        Me.cmdEmpleados.BackColor = System.Drawing.Color.White
        Me.cmdEmpleados.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.cmdEmpleados.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEmpleados.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmpleados.Image = CType(resources.GetObject("cmdEmpleados.Image"), System.Drawing.Image)
        Me.cmdEmpleados.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdEmpleados.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdEmpleados.Location = New System.Drawing.Point(232, 236)
        Me.cmdEmpleados.Name = "cmdEmpleados"
        Me.cmdEmpleados.Size = New System.Drawing.Size(240, 244)
        Me.cmdEmpleados.TabIndex = 248
        Me.cmdEmpleados.Text = "MANTENIMIENTO DE EMPLEADOS"
        Me.cmdEmpleados.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdEmpleados.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(268, 272)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(276, 280)
        Me.Label1.TabIndex = 284
        Me.Label1.Text = "OPCIONES PARA EMPLEADOS"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fr_cabecera
        '
        Me.fr_cabecera.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.fr_cabecera.Controls.Add(Me.lblTitulo)
        Me.fr_cabecera.Location = New System.Drawing.Point(304, 308)
        Me.fr_cabecera.Name = "fr_cabecera"
        Me.fr_cabecera.Size = New System.Drawing.Size(312, 316)
        Me.fr_cabecera.TabIndex = 320
        '
        'lblTitulo
        '
        Me.lblTitulo.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTitulo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitulo.Location = New System.Drawing.Point(332, 336)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(340, 344)
        Me.lblTitulo.TabIndex = 348
        Me.lblTitulo.Text = "   Agenda - FENVEZO  "
        Me.lblTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmAvisoEmpleados
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(13.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(368, 372)
        Me.Controls.Add(Me.fr_botones)
        Me.Controls.Add(Me.frHijo)
        Me.Controls.Add(Me.fr_cabecera)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(376, 380)
        Me.Name = "frmAvisoEmpleados"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Maestro de Empleados"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.fr_botones.ResumeLayout(False)
        Me.frHijo.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.fr_cabecera.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fr_botones As System.Windows.Forms.Panel
    Friend WithEvents cmd_Salir As System.Windows.Forms.Button
    Friend WithEvents frHijo As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents fr_cabecera As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdEmpleados As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
