''' <summary>
''' Monta en un formulario de aviso su mensaje y el botón Aceptar que lo cierra.
''' </summary>
Friend Module Aviso

    ''' <summary>
    ''' Gives the form a fixed, centered 460x170 dialog with the message in a wrapped, centered
    ''' label above a single button.
    ''' </summary>
    Friend Sub Montar(ByVal form As Form, ByVal titulo As String, ByVal mensaje As String)
        Dim lblMensaje As New Label
        Dim cmdAceptar As New Button
        form.Text = titulo
        form.FormBorderStyle = FormBorderStyle.FixedDialog
        form.StartPosition = FormStartPosition.CenterScreen
        form.MaximizeBox = False
        form.MinimizeBox = False
        form.ShowInTaskbar = False
        form.ClientSize = New Size(460, 170)
        lblMensaje.Name = "lblMensaje"
        lblMensaje.Text = mensaje
        lblMensaje.AutoSize = False
        lblMensaje.TextAlign = ContentAlignment.MiddleCenter
        lblMensaje.Font = New Font("Arial", 11.0F)
        lblMensaje.Bounds = New Rectangle(15, 10, 430, 100)
        cmdAceptar.Name = "cmdAceptar"
        cmdAceptar.Text = "Aceptar"
        ' DialogResult.OK makes a click close a form shown with ShowDialog, with no click handler
        ' needed.
        cmdAceptar.DialogResult = DialogResult.OK
        cmdAceptar.Bounds = New Rectangle(180, 120, 100, 35)
        form.Controls.Add(lblMensaje)
        form.Controls.Add(cmdAceptar)
        ' The same button is both AcceptButton and CancelButton, so Enter and Esc both close the
        ' notice.
        form.AcceptButton = cmdAceptar
        form.CancelButton = cmdAceptar
    End Sub

End Module
