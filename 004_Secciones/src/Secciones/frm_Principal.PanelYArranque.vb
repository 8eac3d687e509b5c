' Lists the sections stored in the database as buttons on a touch panel, opens the chosen section,
' and handles recovery, colour picking, licence checks, connections and start-up settings for the
' main form. LoadSections fills SectionDataSet through MainConnection and turns each row into a
' Seccion. CrearObjetoPanel wraps each Seccion in a panel button, and clicks on that button reach
' OnSectionButtonClick, which calls BuscarEnTabla and MostrarSeccion. One form is kept in
' SharedInstance: Instance creates it or brings it forward, and closing the form or failing the
' licence check clears it. Colours are stored as ARGB integer text, which PickColor writes and
' CrearObjetoPanel reads back.
Imports Utilidades.General
Imports Utilidades.ConexionBD
Namespace Secciones
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Atributos"
    'Controla la carga de datos en los controles

    'restringe modificar

    'para redimensionar

#End Region

    Private Sub LoadSections()
        ' Offset handed to CrearObjetoPanel for each row, grown by nLineas per row, so the third
        ' row gets 2 * nLineas.
        Dim primeraFila As Integer = 0
        Dim listObjetosPanel As New List(Of Object)
        Dim sql As String = cadenaSQL.Seccion.getCadSQLListaSecciones
        Dim adap As New OleDb.OleDbDataAdapter(sql, MainConnection)
        ' Reset drops the previous tables, so a reload does not add rows on top of the last fill.
        SectionDataSet.Reset()
        adap.Fill(SectionDataSet, cadenaSQL.Seccion.nomTabla)
        For Each fila As Data.DataRow In SectionDataSet.Tables(cadenaSQL.Seccion.nomTabla).Rows
            ' A null codID becomes 0. The other columns are turned into text as read.
            Dim oSeccion As New Seccion(fila.Item(cadenaSQL.Seccion.nomListaSecciones.codigo).ToString,
                                           fila.Item(cadenaSQL.Seccion.nomListaSecciones.nombre).ToString,
                                           fila.Item(cadenaSQL.Seccion.nomListaSecciones.imagen).ToString,
                                           fila.Item(cadenaSQL.Seccion.nomListaSecciones.texto).ToString,
                                           fila.Item(cadenaSQL.Seccion.nomListaSecciones.color).ToString,
                                           CInt(IIf(IsDBNull(fila.Item(cadenaSQL.Seccion.nomListaSecciones.codID)), 0, fila.Item(cadenaSQL.Seccion.nomListaSecciones.codID).ToString)))

            ' The objpanel_Seccion field is overwritten on every pass, and the list keeps each
            ' panel.
            objpanel_Seccion = CrearObjetoPanel(oSeccion, primeraFila, tam_Letra_Normal)
            objpanel_Seccion.ColorMarcoBoton = ButtonBorderColor
            ' The handler receives the clicked panel itself as its second argument.
            AddHandler objpanel_Seccion.ClickBoton, AddressOf OnSectionButtonClick
            listObjetosPanel.Add(objpanel_Seccion)
            primeraFila += nLineas
        Next
        ' Buttons are shown in the row order that the query returns.
        panelSecciones.MostrarLista(listObjetosPanel)
    End Sub

    ''' <summary>
    ''' Función que crea el objeto de la clase ObjetoPanel que se mostrará en este formulario
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CrearObjetoPanel(ByVal valor As Object, ByVal i As Integer, ByVal tamLetra As Integer) As PanelTactil.ObjetoPanel
        Dim objetoPanel As PanelTactil.ObjetoPanel
        ' Needs a Seccion. Any other type fails the implicit conversion at run time with an
        ' InvalidCastException.
        Dim oSeccion As Seccion = valor
        'Por cada fila se crea un objeto Panel

        objetoPanel = New PanelTactil.ObjetoPanel
        objetoPanel.VisibleLabel = AcepTacil.VISIBLE
        objetoPanel.AlineacionTextoLabel = AcepTacil.ALINEACION_TEXTO_CENTRADO_LABEL
        objetoPanel.ColorLetraLabel = lblTitulo.ForeColor
        objetoPanel.ModoTamañoImagenPictureBox = AcepTacil.ESCALAR_IMAGEN_PICTUREBOX
        objetoPanel.FuenteTextoBoton = New Font(cadenaSQL.Seccion.NOMBRE_FUENTE_TEXTO_BOTON, tamLetra, AcepTacil.ESTILO_FUENTE_TEXTO_BOTON)
        ' The stored text is a signed ARGB integer. For example, "-65536" is opaque red, and only
        ' its alpha is then replaced by COLOR_BOTON_OPACO.
        If oSeccion.color.Length > AcepTacil.LONGITUD_COLOR_NULL Then
            objetoPanel.ColorBoton = Color.FromArgb(AcepTacil.COLOR_BOTON_OPACO, Color.FromArgb(CInt(oSeccion.color)))
        Else
            objetoPanel.ColorBoton = Color.Transparent
        End If
        objetoPanel.TextoLabel = oSeccion.nombre
        ' The button carries no text, so the section name appears only in the label.
        objetoPanel.TextoBoton = ""
        objetoPanel.MostrarImagen = AcepTacil.VISIBLE
        objetoPanel.Anchor = AcepTacil.TODOS_LADOS
        ' Valor carries the Seccion back to OnSectionButtonClick.
        objetoPanel.Valor = oSeccion
        Return objetoPanel
    End Function

    Private Sub OnSectionButtonClick(sender As Object, e As Object)
        Dim panel As PanelTactil.ObjetoPanel
        ' Clicks from panels whose Valor is Nothing are ignored.
        panel = e
        If panel.Valor Is Nothing Then
        Else
            Dim oSeccion As Seccion = panel.Valor
            BuscarEnTabla(oSeccion.codigo)
            Call MostrarSeccion()
        End If
    End Sub

    Private Sub OnRecoverClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRecuperar.Click
        'Esta funcion,cuando localiza la linea a partir de la descripcion ,muestra el resultado
        'de la linea encontrada y si no lo encuentra mostrará una descripcion.

        Dim tipolic As String
        tipolic = LicenseManager.ObtenerTipoLic
        ' With this licence type the notice form is shown and no recovery is attempted.
        If tipolic = LIC_COMPLETA Then
            Dim miformModCaducado As Avisos.frmModCaducado = New Avisos.frmModCaducado(MainConnection, DiskName, ProcName, FormResizer, TranslationLanguage)
            miformModCaducado.ShowDialog()
            Exit Sub
        End If
        Dim cadena, proximaSeccion As String
        Dim objRecuperarSeccion As Recuperar.Secciones
        objRecuperarSeccion = New Recuperar.Secciones
        ' Returns campo.BuleanoFalse when there is nothing to recover. Otherwise it returns
        ' tab-separated text whose first field is the section code and whose second field is the
        ' next section, so "12<tab>13" gives code "12" and proximaSeccion "13".
        cadena = objRecuperarSeccion.Recuperar(MainConnection)

        If (cadena <> campo.BuleanoFalse) Then
            'Elimino los campos y el separador 
            LoadSections()
            Dim codigoEnc As String = Split(cadena, CHR_tab)(0)
            ' Text with fewer than two fields raises IndexOutOfRangeException here.
            proximaSeccion = Split(cadena, CHR_tab)(1)
            Call BuscarEnTabla(codigoEnc)
            Call MostrarSeccion()


        End If


    End Sub
    Public Function obtenernomSeccionXCodigo(ByVal codigo As String) As String
        Dim nomSeccion As String = ""
        Dim sql As String
        ' Single quotes in the code are doubled before it is appended to the filter text. When no
        ' row matches, the function returns "".
        sql = cadenaSQL.Seccion.filtroENcodigoSeccion + Replace(codigo, "'", "''")
        Dim aux As DataTableReader = _dbConnection.ConsultaBD_DataTableReader(sql)
        If aux.Read() Then
            nomSeccion = aux.Item(cadenaSQL.Seccion.nomListaSecciones.nombre)
        End If
        Return nomSeccion
    End Function


    Private Function ValidateName() As Boolean
        ' The length must be strictly greater; with a minimum of 2, three characters are needed.
        If txtnombre.Text.Length() > tam_Min_para_Txt_Buscar Then Return True

        MsgBox(cadenaMsg.Seccion.msgTextoBusquedaMuyCorto, MsgBoxStyle.OkOnly, cadenaMsg.Seccion.msgTextoBusquedaMuyCortoTit)
        txtnombre.Focus()
        Return False
    End Function

    Private Sub OnColorButtonClick(sender As Object, e As EventArgs) Handles cmdColor.Click
        PickColor()
    End Sub

    Private Sub PickColor()
        Dim colDialog As New ColorDialog
        Dim resultado As DialogResult
        resultado = colDialog.ShowDialog()
        If resultado = DialogResult.OK Then
            Dim colorString As String
            ' The Integer from ToArgb becomes text implicitly, e.g. opaque red gives "-65536", the
            ' same form that CrearObjetoPanel parses with CInt.
            colorString = colDialog.Color.ToArgb
            If colorString.Length > AcepTacil.LONGITUD_COLOR_NULL Then
                cmdColor.Tag = colorString
                cmdColor.BackColor = colDialog.Color
                ' ModoCambios is called only when both RestrictModify and TrackChanges are True.
                If RestrictModify Then
                    If TrackChanges Then
                        Call ModoCambios()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs after the form is first shown. If the licence dates fail, the notice is shown modally,
    ''' then SharedInstance is cleared and the form closes.
    ''' </summary>
    Private Sub OnLoadExpiryCheck(sender As Object, e As EventArgs) Handles Me.Shown
        If Not CheckLicenseDates() Then
            Dim miformModCaducado As Avisos.frmModCaducado = New Avisos.frmModCaducado(MainConnection, DiskName, ProcName, FormResizer, TranslationLanguage)
            Dim resultado As DialogResult = miformModCaducado.ShowDialog()
            SharedInstance = Nothing
            Me.Close()
        End If
    End Sub

    Private Function CheckLicenseDates() As Boolean
        Dim tipolic As String = LicenseManager.ObtenerTipoLic
        Dim fechasValidas As Boolean = True
        ' Only this licence type has its dates checked. Every other type counts as valid.
        If tipolic = LIC_SIN_FECHA Then
            fechasValidas = LicenseManager.ComprobarFechas(CInt(tipolic))
        End If
        Return fechasValidas
    End Function

    Private Sub OnFormClosingReset(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Clearing on every close makes Instance build a new form next time instead of activating
        ' a closed one.
        SharedInstance = Nothing
    End Sub

    Private Sub ShowDllName(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImagenTitulo.Click

        lblDll.Text = Reflection.Assembly.GetExecutingAssembly.GetName.Name
        lblDll.Visible = True
    End Sub

#Region "instance"

    ''' <summary>
    ''' El método 'Get' se puede utilizar en lugar de una variable global 
    ''' dentro del proyecto y define un indicador de estado llamado IsInitialized 
    ''' que se puede utilizar para determinar si hemos ya creado el formulario
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' llamado desde ...(nombreForm).frm_Principal.Instance, nombreForm.frm_Principal.Instance)
    ''' </remarks>
    Public Shared ReadOnly Property Instance(ByVal conexion As OleDb.OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar, ByVal idiomaTrad As String) As frm_Principal
        Get
            ' The arguments are used only when the form is created. Later calls ignore them and
            ' just activate the existing form.
            If SharedInstance Is Nothing Then
                SharedInstance = New frm_Principal(conexion, disco, proc, tamaño, idiomaTrad)
            Else
                SharedInstance.Activate()
            End If
            Return SharedInstance
        End Get
    End Property

#End Region

    Public Sub AbroConexionInformes()

        Dim strConnInformes As String = proveedorConexionBDTextoJet & Application.StartupPath & BDconfiguracion
        ' The connection is created here but not opened.
        Me.ReportsConnection = New OleDb.OleDbConnection(strConnInformes)
    End Sub
    Private Sub OpenMainConnection()

        Dim cadenaConexion As String = miCadConexion

        Me.MainConnection = New OleDb.OleDbConnection(cadenaConexion)
        ' Any exception from Open is swallowed, so MainConnection can stay closed.
        ' OleDbDataAdapter.Fill opens a closed connection by itself for the call.
        Try
            Me.MainConnection.Open()
        Catch ex As Exception
        End Try

    End Sub

    Public Sub lanzarPrincipal()
        TrackChanges = True
        FormColorizer = New Utilidades.Colorear(MainConnection, DiskName, ProcName, Reflection.Assembly.GetExecutingAssembly.GetName.Name & NOM_ARCH & Me.GetType().ToString)
        FormColorizer.ColorearFormulario(Me)
        ' The saved size is read and the form is scaled to it. The resulting size then becomes the
        ' new SavedWidth and SavedHeight.
        FormResizer.ObtenerDimensiones(SavedWidth, SavedHeight)
        FormResizer.CambiarTamaño(Me, Me.Width, Me.Height, SavedWidth, SavedHeight, True)
        SavedWidth = Me.Width
        SavedHeight = Me.Height
        ' This value controls whether a colour change calls ModoCambios.
        RestrictModify = FormColorizer.ObtenerRestriccionModificar(Me.Name)

    End Sub

    Public Function obtenerNombreBD() As String
        Dim nombreBasedatos As String = ""
        ' The file name is cut at its first dot, so C:\data\shop.v2.mdb gives "shop". Server
        ' (PostgreSQL) connections use Database instead. The result is upper-cased.
        nombreBasedatos = Split(System.IO.Path.GetFileName(MainConnection.DataSource), ".")(0)
        ' The check is case-insensitive because the connection string is lower-cased first.
        If LCase(MainConnection.ConnectionString).Contains(SER_ACCESS) Or LCase(MainConnection.ConnectionString).Contains(PROVIDER_ACCESS) Then
            nombreBasedatos = MainConnection.Database
        End If
        Return UCase(nombreBasedatos)
    End Function

End Class
End Namespace
