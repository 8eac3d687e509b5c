Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Colorea el formulario, le da el tamaño guardado para este equipo (el de diseño si no hay ninguno)
    ''' y lee si sus datos se pueden modificar.
    ''' </summary>
    Public Sub LanzarPrincipal()
        _lColor.ColorearFormulario(Me)
        Dim ancho As Integer = Me.Width, alto As Integer = Me.Height
        _tamaño.ObtenerDimensiones(ancho, alto)
        _tamaño.CambiarTamaño(Me, Me.Width, Me.Height, ancho, alto, True)
        ANCHO_FORMULARIO = Me.Width
        ALTO_FORMULARIO = Me.Height
        EstadoForm_Modo_Modificar = _lColor.ObtenerRestriccionModificar(Me.Name)
    End Sub

    ''' <summary>
    ''' Muestra en la ficha el empleado de la fila actual de la rejilla. Mientras se rellenan los campos
    ''' no se entra en modo de cambios, y al terminar no queda ningún modo pendiente.
    ''' </summary>
    Public Sub MostrarEmpleado()
        EstadoForm_Modo_Grabar = False
        If grid_Empleados.CurrentRow IsNot Nothing Then
            Dim registro As DataRowView = grid_Empleados.CurrentRow.DataBoundItem
            cSelIdLinea = registro("id")
            CuentaNueva = cSelIdLinea
            txtcodigo.Text = registro("codigo").ToString
            txtnombre.Text = registro("nombre").ToString
            txtapellidos.Text = registro("apellidos").ToString
            txtTlfMovil.Text = registro("tlfmovil").ToString
            txtTlfFijo.Text = registro("tlffijo").ToString
            txtDireccion.Text = registro("direccion").ToString
            txtPoblacion.Text = registro("poblacion").ToString
            txtProvincia.Text = registro("provincia").ToString
            txtCP.Text = registro("cp").ToString
            txtNIF.Text = registro("nif").ToString
            txtSS.Text = registro("ss").ToString
            txtCategoria.Text = registro("categoria").ToString
            txtObservaciones.Text = registro("observaciones").ToString
            cbSexo.SelectedIndex = IIf(IsDBNull(registro("sexo")), 0, registro("sexo"))
            dpCumpleaños.Value = IIf(IsDBNull(registro("cumpleanos")), Date.Now, registro("cumpleanos"))
            dpFechaAlta.Value = IIf(IsDBNull(registro("fechaalta")), Date.Now, registro("fechaalta"))
            dpFechaBaja.Value = IIf(IsDBNull(registro("fechabaja")), Date.Now, registro("fechabaja"))
            lblPos.Text = IIf(IsDBNull(registro("posicion")), My.Resources.Posicion_inicial, registro("posicion"))
            chkAgenda.Checked = IIf(IsDBNull(registro("agenda")), False, registro("agenda"))
            chkComercial.Checked = IIf(IsDBNull(registro("comercial")), False, registro("comercial"))
            chkCaja.Checked = IIf(IsDBNull(registro("caja")), False, registro("caja"))
            chkControlHorario.Checked = IIf(IsDBNull(registro("controlhorario")), False, registro("controlhorario"))
            chkNivelAcceso.Checked = IIf(IsDBNull(registro("nivelacceso")), False, registro("nivelacceso"))
            ' La foto se carga de su ruta cuando el fichero existe.
            picFoto.Image = My.Resources.Portafoto
            picFoto.Tag = ""
            If IO.File.Exists(registro("ruta").ToString) Then
                picFoto.Load(registro("ruta").ToString)
                picFoto.Tag = registro("ruta").ToString
            End If
            ' El color se guarda como el texto de su valor ARGB; uno de un carácter o menos es que no hay.
            picColor.Tag = ""
            picColor.BackColor = Color.Transparent
            lblEjemploColor.Visible = False
            If registro("color").ToString.Length > 1 Then
                picColor.Tag = registro("color").ToString
                picColor.BackColor = Color.FromArgb(CInt(picColor.Tag))
                lblEjemploColor.BackColor = picColor.BackColor
                lblEjemploColor.Visible = True
            End If
        End If
        EstadoForm_Modo_Grabar = True
        TipoListadoBuscar = ""
    End Sub

    ''' <summary>
    ''' Graba la ficha: da de alta el empleado nuevo con el id CuentaNueva, o modifica el que se muestra.
    ''' Después recarga la rejilla y se coloca en él. Devuelve False si falta un dato obligatorio.
    ''' </summary>
    Public Function guardar_datos() As Boolean
        If Not ComprobarCamposObligatorios() Then Return False

        Dim campos As String = "codigo=" & txtcodigo.Text & ","
        campos &= "nombre=" & txtnombre.Text & ","
        campos &= "apellidos=" & txtapellidos.Text & ","
        campos &= "tlfmovil=" & txtTlfMovil.Text & ","
        campos &= "tlffijo=" & txtTlfFijo.Text & ","
        campos &= "direccion=" & txtDireccion.Text & ","
        campos &= "poblacion=" & txtPoblacion.Text & ","
        campos &= "provincia=" & txtProvincia.Text & ","
        campos &= "cp=" & txtCP.Text & ","
        campos &= "nif=" & txtNIF.Text & ","
        campos &= "ss=" & txtSS.Text & ","
        campos &= "categoria=" & txtCategoria.Text & ","
        campos &= "observaciones=" & txtObservaciones.Text & ","
        campos &= "sexo=" & cbSexo.SelectedIndex & ","
        campos &= "cumpleanos=" & Format(dpCumpleaños.Value, "yyyy-MM-dd") & ","
        campos &= "fechaalta=" & Format(dpFechaAlta.Value, "yyyy-MM-dd") & ","
        campos &= "fechabaja=" & Format(dpFechaBaja.Value, "yyyy-MM-dd") & ","
        campos &= "posicion=" & Val(lblPos.Text) & ","
        campos &= "ruta=" & picFoto.Tag & ","
        campos &= "color=" & picColor.Tag & ","
        campos &= "agenda=" & chkAgenda.Checked & ","
        campos &= "comercial=" & chkComercial.Checked & ","
        campos &= "caja=" & chkCaja.Checked & ","
        campos &= "controlhorario=" & chkControlHorario.Checked & ","
        campos &= "nivelacceso=" & chkNivelAcceso.Checked & ","

        If TipoListadoBuscar = My.Resources.Lista_Buscar_Nuevo Then
            _cConexion.Insert_BD_Local(TABLA_NOMBRE.EMPLEADOS, "id=" & CuentaNueva & "," & campos & "activo=True,", _Migracion_Tipo, _Migracion)
        Else
            _cConexion.Update_BD_Local(TABLA_NOMBRE.EMPLEADOS, campos, _Migracion_Tipo, _Migracion, WHERE_GRID_EMPLEADOS & cSelIdLinea)
        End If

        cargarGridEmpleados()
        BuscarEnGrid(txtcodigo.Text, txtnombre.Text, "codigo", "Nombre", grid_Empleados)
        Return True
    End Function

    Private Sub cmdQuitarFoto_Click(sender As Object, e As EventArgs) Handles cmdQuitarFoto.Click
        picFoto.Image = My.Resources.Portafoto
        picFoto.Tag = ""
        If EstadoForm_Modo_Modificar Then
            If EstadoForm_Modo_Grabar Then ModoCambios()
        End If
    End Sub

    Private Sub cmdQuitarColor_Click(sender As Object, e As EventArgs) Handles cmdQuitarColor.Click
        picColor.Tag = ""
        picColor.BackColor = Color.Transparent
        lblEjemploColor.Visible = False
        If EstadoForm_Modo_Modificar Then
            If EstadoForm_Modo_Grabar Then ModoCambios()
        End If
    End Sub

    Private Sub ImagenTitulo_Click(sender As Object, e As EventArgs) Handles ImagenTitulo.Click
        lblDll.Text = Reflection.Assembly.GetExecutingAssembly.GetName.Name
        lblDll.Visible = True
    End Sub

    ''' <summary>
    ''' Pone la mano como puntero sobre lo que se puede pulsar: los botones, la foto, el color y la bandera.
    ''' </summary>
    Private Sub GestionRaton()
        For Each c As Control In New Control() {picFoto, picColor, lblEjemploColor, Bandera}
            c.Cursor = Cursors.Hand
        Next
        ManoEnBotones(Me)
    End Sub

    Private Sub ManoEnBotones(ByVal padre As Control)
        For Each c As Control In padre.Controls
            If TypeOf c Is Button Then c.Cursor = Cursors.Hand
            If c.HasChildren Then ManoEnBotones(c)
        Next
    End Sub

    ''' <summary>
    ''' Prepara, sin abrirla, la conexión a la base de datos de configuración que usan los informes.
    ''' </summary>
    Public Sub AbroConexionInformes()
        cnConfiguracion = New OleDb.OleDbConnection(proveedorConexionBDTextoJet & Application.StartupPath & BDconfiguracion)
    End Sub

    Public Function obtenerNombreBD() As String
        Return New Utilidades.ConexionBD(_conexion).obtenerNombreBD()
    End Function

    Public Function QuitarEspacios(ByVal texto As String) As String
        Return texto.Replace(" ", "")
    End Function

End Class
