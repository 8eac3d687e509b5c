' Handles the employee form's editing workflow: creating, changing, cancelling, confirming and
' deleting a record. New, delete and any edit to a bound control call ModoCambios, which shows the
' accept/cancel panel. TipoListadoBuscar records which operation the accept button will carry out.
' cmdAceptar checks the entered code with ObtenerCuentaContableCaja before saving or deleting.
' NombreCuentaContable fills CuentaNueva, which that lookup then leaves out of its search, so it
' must run before the code is checked.
Imports Utilidades
Imports Avisos

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    Dim ListadoBuscarSQL As String
    ''' <summary>
    ''' Change handlers call ModoCambios only while both this flag and EstadoForm_Modo_Grabar are
    ''' True.
    ''' </summary>
    Dim EstadoForm_Modo_Modificar As Boolean
    Dim EstadoForm_Modo_Grabar As Boolean
    ''' <summary>
    ''' TipoListadoBuscar holds one of the Lista_Buscar_* resource values and decides what
    ''' cmdAceptar does; CuentaNueva is the proposed account from NombreCuentaContable.
    ''' </summary>
    Dim CuentaNueva As Long, TipoListadoBuscar As String, SQLConsulta As String
    Dim strUsuario As String
    Dim ccconsultabd As String 'Cadena de conexión completa
    Dim strDatabase As String

    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        ' A False result means the employee limit has not been reached, so a new record may be
        ' started; otherwise the limit dialog is shown and nothing changes.
        If objUtilidades.ComprobarLimiteItems(My.Resources.Limite_Trabajadores) = False Then
            EstadoForm_Modo_Modificar = True
            lblMensajeEliminar.Visible = False
            LimpiarControles()
            NombreCuentaContable()
            txtnombre.Focus()
            ' Set after LimpiarControles because clearing the text boxes can fire Txt_TextChanged,
            ' and ModoCambios may set the operation to Modificar; this line makes Nuevo the final
            ' value.
            TipoListadoBuscar = My.Resources.Lista_Buscar_Nuevo
        Else
            Dim frm As New frmAvisoLimite(_conexion, strUsuario, ccconsultabd, _tamaño, strDatabase, My.Resources.Limite_Trabajadores)
            frm.ShowDialog()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Proposes the next free account and employee code for a new record, writing the code into
    ''' txtcodigo and the account into CuentaNueva.
    ''' </summary>
    Private Sub NombreCuentaContable()
        Dim select_y_from As String = My.Resources.ConsultaMaxCuenta
        Dim Rs As DataTableReader = _cConexion.ConsultaBD_DataTableReader(select_y_from)
        Dim CuentaCaja As Long
        If Rs.Read Then
            ' A NULL maximum counts as 0, so the first account becomes 1; for example, a maximum
            ' of 430 gives CuentaNueva = 431.
            CuentaNueva = Long.Parse(IIf(IsDBNull(Rs(My.Resources.CxCuenta)), 0, Rs(My.Resources.CxCuenta))) + 1
        Else
            CuentaNueva = 2
        End If

        select_y_from = My.Resources.ConsultaPorCodigo
        ' Connection strings that contain either Access marker use a different code query.
        If LCase(_conexion.ConnectionString).Contains(SER_ACCESS) Or LCase(_conexion.ConnectionString).Contains(PROVIDER_ACCESS) Then select_y_from = My.Resources.ConsultaPorCodigoServidor

        Rs = _cConexion.ConsultaBD_DataTableReader(select_y_from)

        If Rs.Read Then
            If IsNumeric(Rs(My.Resources.codigo_numero)) = False Then
                txtcodigo.Text = ""
            Else
                txtcodigo.Text = Rs(My.Resources.codigo_numero) + 1
            End If
        Else
            txtcodigo.Text = My.Resources.Numero_uno
        End If
        If txtcodigo.Text = "" Then txtcodigo.Text = My.Resources.Numero_uno
        ' If the proposed code already matches a stored account, the code jumps to that account.
        ' It then counts upward until a value finds no match: for example 7 matches, so 8 is
        ' tried, then 9, and so on.
        CuentaCaja = ObtenerCuentaContableCaja(txtcodigo.Text)
        If CuentaCaja > 0 Then
            txtcodigo.Text = CuentaCaja
            If ObtenerCuentaContableCaja(txtcodigo.Text) > 0 Then
                Dim CodigoSiguiente As Long = CuentaCaja + 1
                txtcodigo.Text = CodigoSiguiente
                Do While ObtenerCuentaContableCaja(txtcodigo.Text) > 0
                    CodigoSiguiente = CodigoSiguiente + 1
                    txtcodigo.Text = CodigoSiguiente
                Loop
            End If

        End If
    End Sub

    ''' <summary>
    ''' Searches for the given code, leaving out the row whose account is CuentaNueva. Returns the
    ''' CxCuentaCaja value of the first row found, or 0 when none is found. Callers treat any
    ''' non-zero result as "code already in use".
    ''' </summary>
    Private Function ObtenerCuentaContableCaja(CC_Cuenta As String) As Long
        ' Single quotes in the code are doubled so that the text stays a valid SQL string literal.
        Dim Rs As DataTableReader = _cConexion.ConsultaBD_DataTableReader(My.Resources.ConsultaCuentaCaja & Replace(CC_Cuenta, "'", "''") & My.Resources.CxCuenta_distinto & CuentaNueva & My.Resources.OrdenCuentaCaja)
        Dim ObtenerCuentaContable As Long = 0
        If Rs.Read Then ObtenerCuentaContable = Rs(My.Resources.CxCuentaCaja)
        Rs.Close()
        Return ObtenerCuentaContable
    End Function

    Private Sub LimpiarControles()
        txtcodigo.Text = ""
        txtnombre.Text = ""
        txtapellidos.Text = ""
        txtTlfMovil.Text = ""
        txtDireccion.Text = ""
        txtPoblacion.Text = ""
        txtProvincia.Text = ""
        txtCP.Text = ""
        txtTlfFijo.Text = ""
        txtNIF.Text = ""
        txtSS.Text = ""
        txtCategoria.Text = ""
        ' The three date pickers are reset to today, because a DateTimePicker cannot be left
        ' empty.
        dpCumpleaños.Value = Date.Now
        dpFechaAlta.Value = Date.Now
        dpFechaBaja.Value = Date.Now
        cbSexo.SelectedIndex = 0
        picFoto.Image = My.Resources.Portafoto
        picFoto.Tag = ""
        lblEjemploColor.Visible = False
        lblEjemploColor.BackColor = picColor.BackColor
        picColor.Image = My.Resources.Portafoto
        picColor.Tag = ""
        lblPos.Text = My.Resources.Posicion_inicial
        txtObservaciones.Text = ""
        chkAgenda.Checked = False
        chkComercial.Checked = False
        chkCaja.Checked = False
        chkControlHorario.Checked = False
        chkNivelAcceso.Checked = False
        ' Puts back the listing query stored in ListadoBuscarSQL, dropping any filter set by an
        ' earlier search.
        SQLConsulta = ListadoBuscarSQL
    End Sub

    Private Sub Txt_GotFocus(sender As Object, e As EventArgs) Handles txtcodigo.GotFocus, txtNIF.GotFocus, txtCategoria.GotFocus, txtTlfFijo.GotFocus, txtCP.GotFocus, txtProvincia.GotFocus, txtPoblacion.GotFocus, txtDireccion.GotFocus, txtTlfMovil.GotFocus, txtapellidos.GotFocus, txtnombre.GotFocus, txtSS.GotFocus, txtObservaciones.GotFocus
        ' sender is late-bound, so any control in the Handles list only needs a BackColor
        ' property.
        sender.backcolor = _lColor.ObtenerColor_Foco
    End Sub

    Private Sub Txt_LostFocus(sender As Object, e As EventArgs) Handles txtcodigo.LostFocus, txtNIF.LostFocus, txtCategoria.LostFocus, txtTlfFijo.LostFocus, txtCP.LostFocus, txtProvincia.LostFocus, txtPoblacion.LostFocus, txtDireccion.LostFocus, txtTlfMovil.LostFocus, txtapellidos.LostFocus, txtnombre.LostFocus, txtSS.LostFocus, txtObservaciones.LostFocus
        sender.backcolor = _lColor.ObtenercolorTextBox
    End Sub

    Private Sub Txt_TextChanged(sender As Object, e As EventArgs) Handles txtcodigo.TextChanged, txtNIF.TextChanged, txtCategoria.TextChanged, txtTlfFijo.TextChanged, txtCP.TextChanged, txtProvincia.TextChanged, txtPoblacion.TextChanged, txtDireccion.TextChanged, txtTlfMovil.TextChanged, txtapellidos.TextChanged, txtnombre.TextChanged, lblPos.TextChanged, txtSS.TextChanged, txtObservaciones.TextChanged
        ' The nested checks stop edits from opening the accept/cancel panel unless modifying is
        ' allowed and recording is active.
        If EstadoForm_Modo_Modificar = True Then
            If EstadoForm_Modo_Grabar = True Then
                ModoCambios()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the accept/cancel panel at a fixed position under the navigation buttons. If no
    ''' operation is pending yet, it marks the change as a modification.
    ''' </summary>
    Public Sub ModoCambios()
        fm_boton.Top = 624
        fm_boton.Left = cmdPrimero.Left
        fm_boton.Visible = True
        ' The delete message is hidden here, so cmdEliminar has to show it again after calling
        ' this method.
        lblMensajeEliminar.Visible = False
        If TipoListadoBuscar = "" Then TipoListadoBuscar = My.Resources.Lista_Buscar_Modificar
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        SalirModoCambios()
        ' Modify permission is read again from the restriction for this form.
        EstadoForm_Modo_Modificar = _lColor.ObtenerRestriccionModificar(Me.Name)
    End Sub

    Private Sub SalirModoCambios()
        fm_boton.Visible = False
        ' MostrarEmpleado redisplays the current record, which throws away unsaved edits.
        MostrarEmpleado()
    End Sub

    Private Sub dpFechaAlta_ValueChanged(sender As Object, e As EventArgs) Handles dpFechaAlta.ValueChanged, dpCumpleaños.ValueChanged
        If EstadoForm_Modo_Modificar = True Then
            If EstadoForm_Modo_Grabar = True Then
                ModoCambios()
            End If
        End If
    End Sub

    Private Sub cbSexo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSexo.SelectedIndexChanged
        If EstadoForm_Modo_Modificar = True Then
            If EstadoForm_Modo_Grabar = True Then
                ModoCambios()
            End If
        End If
    End Sub

    Private Sub chkAgenda_CheckedChanged(sender As Object, e As EventArgs) Handles chkAgenda.CheckedChanged, chkCaja.CheckedChanged, chkComercial.CheckedChanged, chkControlHorario.CheckedChanged, chkNivelAcceso.CheckedChanged
        If EstadoForm_Modo_Modificar = True Then
            If EstadoForm_Modo_Grabar = True Then
                ModoCambios()
            End If
        End If
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        ' A non-zero result means the typed code already belongs to another record, so saving is
        ' blocked for both new records and modifications.
        Dim codigo_nuevo As Long = ObtenerCuentaContableCaja(txtcodigo.Text)
        Select Case TipoListadoBuscar
            Case My.Resources.Lista_Buscar_Nuevo
                If codigo_nuevo = 0 Then
                    If guardar_datos() Then
                        SalirModoCambios()
                        ' Only the new-record path reads the modify restriction again after a
                        ' successful save.
                        EstadoForm_Modo_Modificar = _lColor.ObtenerRestriccionModificar(Me.Name)
                    Else
                        'No se ha guardado los datos
                    End If
                Else
                    ' The message includes the conflicting account number with its spaces removed,
                    ' and the record is not saved.
                    Select Case MsgBox(My.Resources.CuentaYaOcupada & QuitarEspacios(Str(codigo_nuevo)), MsgBoxStyle.YesNoCancel, My.Resources.AvisoDe)
                    End Select
                End If

            Case My.Resources.Lista_Buscar_Modificar
                If codigo_nuevo = 0 Then
                    If guardar_datos() Then
                        SalirModoCambios()
                    Else
                        'No se ha guardado los datos
                    End If
                Else
                    Select Case MsgBox(My.Resources.CuentaYaOcupada & QuitarEspacios(Str(codigo_nuevo)), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation, My.Resources.AvisoDe)
                    End Select
                End If

            Case My.Resources.Lista_Buscar_Eliminar
                ' Deletion runs only after delete mode has been armed by cmdEliminar and then
                ' confirmed here.
                EliminarEmpleado()
                SalirModoCambios()

        End Select
    End Sub


    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Dim Modulo As String = CStr(objUtilidades.ObtenerTipoLic())
        ' Users on the basic licence get the expired-module dialog instead of delete mode.
        If Modulo = My.Resources.LicenciaBasica Then
            Dim frm As New frmModCaducado(_conexion, strUsuario, ccconsultabd, _tamaño, strDatabase)
            Select Case frm.ShowDialog()
            End Select
        Else
            ' ModoCambios runs first, then the operation is switched to Eliminar and the delete
            ' warning is shown. The actual delete waits for cmdAceptar.
            ModoCambios()
            TipoListadoBuscar = My.Resources.Lista_Buscar_Eliminar
            lblMensajeEliminar.Visible = True
        End If
    End Sub


End Class
