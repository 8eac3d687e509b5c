<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvisoProgramar
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'Nota: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvisoProgramar))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmd_Salir = New System.Windows.Forms.Button()
        Me.cmdProgramar = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmd_Salir)
        Me.Panel1.Controls.Add(Me.cmdProgramar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(244, 136)
        Me.Panel1.TabIndex = 0
        '
        'cmd_Salir
        '
        Me.cmd_Salir.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmd_Salir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmd_Salir.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.cmd_Salir.Image = CType(resources.GetObject("cmd_Salir.Image"), System.Drawing.Image)
        Me.cmd_Salir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd_Salir.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmd_Salir.Location = New System.Drawing.Point(140, 44)
        Me.cmd_Salir.Name = "cmd_Salir"
        Me.cmd_Salir.Size = New System.Drawing.Size(92, 48)
        Me.cmd_Salir.TabIndex = 12
        Me.cmd_Salir.Text = "Enviar"
        Me.cmd_Salir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd_Salir.UseVisualStyleBackColor = False
        '
        'cmdProgramar
        '
        Me.cmdProgramar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdProgramar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdProgramar.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.cmdProgramar.Image = CType(resources.GetObject("cmdProgramar.Image"), System.Drawing.Image)
        Me.cmdProgramar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdProgramar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdProgramar.Location = New System.Drawing.Point(20, 44)
        Me.cmdProgramar.Name = "cmdProgramar"
        Me.cmdProgramar.Size = New System.Drawing.Size(148, 48)
        Me.cmdProgramar.TabIndex = 15
        Me.cmdProgramar.Text = "Programar"
        Me.cmdProgramar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdProgramar.UseVisualStyleBackColor = False
        '
        'frmAvisoProgramar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(13.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(244, 136)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAvisoProgramar"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdProgramar As System.Windows.Forms.Button
    Friend WithEvents cmd_Salir As System.Windows.Forms.Button
End Class
