<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMotivo
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Friend WithEvents fr_motivo As System.Windows.Forms.Panel
    Friend WithEvents chkEnviarWA As System.Windows.Forms.CheckBox
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkEnviarEmail As System.Windows.Forms.CheckBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtMotivo As System.Windows.Forms.TextBox
    Friend WithEvents cmdAceptarCita As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblColor As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lbl_cerrar As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMotivo))
        Me.fr_motivo = New System.Windows.Forms.Panel()
        Me.chkEnviarWA = New System.Windows.Forms.CheckBox()
        Me.btnColor = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkEnviarEmail = New System.Windows.Forms.CheckBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtMotivo = New System.Windows.Forms.TextBox()
        Me.cmdAceptarCita = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblColor = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lbl_cerrar = New System.Windows.Forms.Label()
        Me.fr_motivo.SuspendLayout()
        Me.SuspendLayout()
        '
        'fr_motivo
        '
        Me.fr_motivo.Controls.Add(Me.chkEnviarWA)
        Me.fr_motivo.Controls.Add(Me.btnColor)
        Me.fr_motivo.Controls.Add(Me.Label7)
        Me.fr_motivo.Controls.Add(Me.chkEnviarEmail)
        Me.fr_motivo.Controls.Add(Me.txtEmail)
        Me.fr_motivo.Controls.Add(Me.txtMotivo)
        Me.fr_motivo.Controls.Add(Me.cmdAceptarCita)
        Me.fr_motivo.Controls.Add(Me.Label1)
        Me.fr_motivo.Controls.Add(Me.lblColor)
        Me.fr_motivo.Controls.Add(Me.btnCerrar)
        Me.fr_motivo.Controls.Add(Me.lbl_cerrar)
        Me.fr_motivo.Location = New System.Drawing.Point(8, 7)
        Me.fr_motivo.Name = "fr_motivo"
        Me.fr_motivo.Size = New System.Drawing.Size(729, 178)
        Me.fr_motivo.TabIndex = 0
        Me.fr_motivo.Visible = False
        '
        'chkEnviarWA
        '
        Me.chkEnviarWA.AutoSize = True
        Me.chkEnviarWA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkEnviarWA.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.chkEnviarWA.Image = CType(resources.GetObject("chkEnviarWA.Image"), System.Drawing.Image)
        Me.chkEnviarWA.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkEnviarWA.Location = New System.Drawing.Point(203, 39)
        Me.chkEnviarWA.Name = "chkEnviarWA"
        Me.chkEnviarWA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkEnviarWA.Size = New System.Drawing.Size(146, 21)
        Me.chkEnviarWA.TabIndex = 57
        Me.chkEnviarWA.Text = "Enviar WhatsApp"
        Me.chkEnviarWA.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkEnviarWA.UseVisualStyleBackColor = False
        '
        'btnColor
        '
        Me.btnColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnColor.Image = CType(resources.GetObject("btnColor.Image"), System.Drawing.Image)
        Me.btnColor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnColor.Location = New System.Drawing.Point(140, 11)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(25, 25)
        Me.btnColor.TabIndex = 56
        Me.btnColor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnColor.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Calibri", 14.25!)
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(11, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(125, 21)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "Color etiqueta :"
        '
        'chkEnviarEmail
        '
        Me.chkEnviarEmail.AutoSize = True
        Me.chkEnviarEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkEnviarEmail.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.chkEnviarEmail.Image = CType(resources.GetObject("chkEnviarEmail.Image"), System.Drawing.Image)
        Me.chkEnviarEmail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkEnviarEmail.Location = New System.Drawing.Point(203, 72)
        Me.chkEnviarEmail.Name = "chkEnviarEmail"
        Me.chkEnviarEmail.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkEnviarEmail.Size = New System.Drawing.Size(106, 21)
        Me.chkEnviarEmail.TabIndex = 53
        Me.chkEnviarEmail.Text = "Enviar email"
        Me.chkEnviarEmail.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkEnviarEmail.UseVisualStyleBackColor = False
        '
        'txtEmail
        '
        Me.txtEmail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEmail.Font = New System.Drawing.Font("Calibri", 14.25!)
        Me.txtEmail.Location = New System.Drawing.Point(309, 70)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Multiline = True
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(406, 26)
        Me.txtEmail.TabIndex = 25
        '
        'txtMotivo
        '
        Me.txtMotivo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMotivo.Font = New System.Drawing.Font("Calibri", 14.25!)
        Me.txtMotivo.Location = New System.Drawing.Point(13, 100)
        Me.txtMotivo.Multiline = True
        Me.txtMotivo.Name = "txtMotivo"
        Me.txtMotivo.Size = New System.Drawing.Size(572, 66)
        Me.txtMotivo.TabIndex = 3
        '
        'cmdAceptarCita
        '
        Me.cmdAceptarCita.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdAceptarCita.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAceptarCita.Font = New System.Drawing.Font("Calibri", 14.25!)
        Me.cmdAceptarCita.Image = CType(resources.GetObject("cmdAceptarCita.Image"), System.Drawing.Image)
        Me.cmdAceptarCita.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAceptarCita.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAceptarCita.Location = New System.Drawing.Point(614, 140)
        Me.cmdAceptarCita.Name = "cmdAceptarCita"
        Me.cmdAceptarCita.Size = New System.Drawing.Size(101, 26)
        Me.cmdAceptarCita.TabIndex = 24
        Me.cmdAceptarCita.Text = "Aceptar"
        Me.cmdAceptarCita.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAceptarCita.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 14.25!)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(11, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(151, 21)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Motivo de la cita:"
        '
        'lblColor
        '
        Me.lblColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblColor.Font = New System.Drawing.Font("Calibri", 14.25!)
        Me.lblColor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblColor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblColor.Location = New System.Drawing.Point(171, 10)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(26, 26)
        Me.lblColor.TabIndex = 54
        Me.lblColor.Text = " "
        Me.lblColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblColor.UseVisualStyleBackColor = False
        '
        'btnCerrar
        '
        Me.btnCerrar.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCerrar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCerrar.Font = New System.Drawing.Font("Calibri", 14.25!)
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCerrar.Location = New System.Drawing.Point(674, 10)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(41, 26)
        Me.btnCerrar.TabIndex = 52
        Me.btnCerrar.Text = "X"
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCerrar.UseVisualStyleBackColor = False
        '
        'lbl_cerrar
        '
        Me.lbl_cerrar.Font = New System.Drawing.Font("Calibri", 14.25!)
        Me.lbl_cerrar.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_cerrar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbl_cerrar.Location = New System.Drawing.Point(613, 10)
        Me.lbl_cerrar.Name = "lbl_cerrar"
        Me.lbl_cerrar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_cerrar.Size = New System.Drawing.Size(60, 26)
        Me.lbl_cerrar.TabIndex = 51
        Me.lbl_cerrar.Text = "X"
        Me.lbl_cerrar.Visible = False
        '
        'frmMotivo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 186)
        Me.Controls.Add(Me.fr_motivo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMotivo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmMotivo"
        Me.fr_motivo.ResumeLayout(False)
        Me.fr_motivo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
