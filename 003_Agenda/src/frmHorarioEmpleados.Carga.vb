' Builds the employee schedule screen: on load it opens the database connection, reads the colour
' flag and the opening-time range, fills one touch panel per employee and fills the two time
' combos. The first employee is selected at load, and a click on any panel selects that employee.
' Selecting an employee shows their name and photo and fills the grid with their schedule rows.
' The shared fields mostrarColores, FH_Cerrada_Desde/Hasta and codEmp link these steps, so
' LoadDefaults must set them before the panels and combos are built.
Imports Utilidades
Partial Public Class frmHorarioEmpleados
    Inherits System.Windows.Forms.Form

    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' No database was chosen (see New): there is nothing to show.
        If BD_conexion Is Nothing Then
            Close()
            Exit Sub
        End If
        DatabaseAccess = New ConexionBD(BD_conexion)

        ' cargando stays True for the whole of LoadDefaults and is set back to False only after it
        ' returns.
        cargando = True
        Me.LoadDefaults()
        cargando = False

    End Sub

    Private Sub LoadDefaults()

        Me.txtDesdeMinutos.Text = NO_MINUTOS
        Me.txtHastaMinutos.Text = NO_MINUTOS
        Me.lblDia.Visible = LBL_DIA_VISIBLE
        Me.lblDia.Tag = id_dia
        Me.lblDia.Text = LBL_DIA_TEXT
        Me.RadioButton1.Checked = HORARIO_FUNCIONAMIENTO
        Dim dtReader As DataTableReader

        ' mostrarColores has to be read before LoadEmployeePanels, which uses it both for each
        ' panel's MostrarImagen and for panelEmpleados.ColorActivado.
        dtReader = DatabaseAccess.ConsultaBD_DataTableReader(_db & "." & tblSucursales & ".Cerrada")
        If dtReader.Read Then
            ' A DBNull value becomes False; any other value is assigned as read. If no row comes
            ' back, mostrarColores keeps its previous value.
            Me.mostrarColores = IIf(IsDBNull(dtReader(_db & "." & tblSucursales & ".Cerrada")), False, dtReader(_db & "." & tblSucursales & ".Cerrada"))

        End If
        dtReader.Close()

        'Rangos horarios generales
        FH_Cerrada_Desde = New Date(CERRADO_DESDE_AÑO, CERRADO_DESDE_MES, CERRADO_DESDE_DIA, CERRADO_DESDE_HORA, CERRADO_DESDE_MINUTOS, CERRADO_DESDE_SEGUNDOS)
        FH_Cerrada_Hasta = New Date(CERRADO_HASTA_AÑO, CERRADO_HASTA_MES, CERRADO_HASTA_DIA, CERRADO_HASTA_HORA, CERRADO_HASTA_MINUTOS, CERRADO_HASTA_SEGUNDOS)

        dtReader = DatabaseAccess.ConsultaBD_DataTableReader(_db & "." & tblOpcionesGenerales_Valores & ".Valor")

        If dtReader.Read Then
            FH_Cerrada_Desde = dtReader(_db & "." & tblOpcionesGenerales_Valores & ".Valor")
            FH_Cerrada_Hasta = dtReader(_db & "." & tblOpcionesGenerales_Valores & ".%valor%")
        End If
        dtReader.Close()

        ' Panels come before combos. cargarCombos depends only on the FH_Cerrada range set above,
        ' so that range must already be set when it runs.
        Me.LoadEmployeePanels()
        Me.cargarCombos()

    End Sub

    ''' <summary>
    ''' Rebuilds both time lists from FH_Cerrada_Desde up to FH_Cerrada_Hasta in INTERVALO_MINUTOS
    ''' steps, and puts the NO_MINUTOS entry first.
    ''' </summary>
    Public Sub cargarCombos()

        Dim intervalo = TimeSpan.FromMinutes(INTERVALO_MINUTOS)

        Me.txtDesde.Items.Clear()
        Me.txtHasta.Items.Clear()

        Dim IndexD = Me.txtDesde.Items.Add(NO_MINUTOS)
        Dim IndexH = Me.txtHasta.Items.Add(NO_MINUTOS)
        Dim fecha As Date = Me.FH_Cerrada_Desde
        ' The comparison is strict, so the closing time itself is never listed. For example, 09:00
        ' to 10:00 with a 30-minute step adds 09:00 and 09:30 but not 10:00. If Desde is not
        ' before Hasta, only NO_MINUTOS is listed.
        While fecha < Me.FH_Cerrada_Hasta
            IndexD = Me.txtDesde.Items.Add(fecha.ToString(CFORMATO_HORAS_MINUTOS))
            IndexH = Me.txtHasta.Items.Add(fecha.ToString(CFORMATO_HORAS_MINUTOS))
            fecha = fecha.Add(intervalo)
        End While

        Me.txtDesde.Text = NO_MINUTOS
        Me.txtHasta.Text = NO_MINUTOS
    End Sub

    ''' <summary>
    ''' Creates one ObjetoPanel per employee row and hands the whole list to panelEmpleados. The
    ''' first employee in the list is then selected as if its panel had been clicked.
    ''' </summary>
    Private Sub LoadEmployeePanels()

        Dim x As Integer = PADRON_COLOR_1
        Dim listaPanels = New List(Of Object)
        Dim dtReader = DatabaseAccess.ConsultaBD_DataTableReader(_db & "." & tblEmpleado & "." & _
                                                           TABLE_ID & ", " & _
                                                           _db & "." & tblEmpleado & "." & _
                                                           TABLE_FOTO & ", " & _
                                                           _db & "." & tblEmpleado & "." & _
                                                           TABLE_NOMBRE & ", " & _
                                                           _db & "." & tblEmpleado & "." & _
                                                           TABLE_COLOR & ", " & _
                                                           _db & "." & tblEmpleado & "." & _
                                                           "Apellido1" & ", " & _
                                                           _db & "." & tblEmpleado & "." & _
                                                           "Apellido2" & ", " & _
                                                           _db & "." & tblEmpleado & "." & _
                                                           "Direccion" & ", " & _
                                                           _db & "." & tblEmpleado & "." & _
                                                           "Telefono1")
        While dtReader.Read

            ' The objPanel_Empleado field is replaced on each pass, so after the loop it refers to
            ' the last employee's panel.
            Me.objPanel_Empleado = New PanelTactil.ObjetoPanel

            If IsDBNull(dtReader(TABLE_FOTO)) = False Then
                If dtReader(TABLE_FOTO).ToString.Length > 0 Then
                    ' A photo is loaded only when its file exists under StartupPath plus
                    ' CCARPETA_IMAGENES_DATOS. If the file is missing, the panel keeps no image
                    ' and no error is raised.
                    If IO.File.Exists(Application.StartupPath & CCARPETA_IMAGENES_DATOS & dtReader(TABLE_FOTO)) Then
                        Me.objPanel_Empleado.ImagenPictureBox = Image.FromFile(Application.StartupPath & _
                                                                                     CCARPETA_IMAGENES_DATOS & _
                                                                                     dtReader(TABLE_FOTO))
                    End If
                End If
            End If

            ' A stored colour string longer than nine characters is read as an integer ARGB value
            ' with alpha forced to 255. Shorter values fall back to a colour picked from the loop
            ' counter.
            If dtReader(TABLE_COLOR).ToString.Length > 9 Then
                Me.objPanel_Empleado.ColorBoton = Color.FromArgb(255, Color.FromArgb(CInt(dtReader(TABLE_COLOR))))
            Else
                ' x starts at PADRON_COLOR_1 and grows by INTEVALO for each row, and Mod 17 keeps
                ' the result between 0 and 16. For example, x = 20 gives 3, which falls in one of
                ' GetEmployeeColor's handled cases (0 to 3).
                Dim resto As Integer = x Mod 17
                Me.objPanel_Empleado.ColorBoton = GetEmployeeColor(resto)
            End If

            Me.objPanel_Empleado.AlineacionTextoLabel = ContentAlignment.TopCenter
            Me.objPanel_Empleado.ColorLetraLabel = Me.lblTitulo.ForeColor
            Me.objPanel_Empleado.ModoTamañoImagenPictureBox = PictureBoxSizeMode.StretchImage
            Me.objPanel_Empleado.FuenteTextoBoton = New Font(FUENTE_1, CType(TAMANNO_LETRA_BOTON_PANEL_4, Single), FontStyle.Bold)
            Me.objPanel_Empleado.TextoLabel = dtReader("Nombre") & " " & dtReader("Apellido1")
            Me.objPanel_Empleado.Anchor = CType(19, System.Windows.Forms.AnchorStyles)

            Me.objPanel_Empleado.ColorMarcoBoton = Me.cmd_Salir.FlatAppearance.BorderColor
            ' The row's data is copied into an EmployeeItem so the click handler can read it back
            ' from Valor without querying the database again.
            Dim cVal As New EmployeeItem(dtReader("Id").ToString, dtReader("Nombre").ToString, dtReader("Apellido1").ToString, dtReader(TABLE_FOTO).ToString, dtReader("Direccion").ToString, dtReader("Telefono1").ToString, dtReader("Color").ToString)

            ' The photo is shown only while colour mode is off.
            Me.objPanel_Empleado.MostrarImagen = (Me.mostrarColores = False)
            Me.objPanel_Empleado.Valor = cVal
            AddHandler Me.objPanel_Empleado.ClickBoton, AddressOf OnEmployeePanelClick
            listaPanels.Add(Me.objPanel_Empleado)

            x += INTEVALO
        End While
        dtReader.Close()

        Me.panelEmpleados.ColorActivado = Me.mostrarColores
        Me.panelEmpleados.MostrarLista(listaPanels)
        ' Selecting the first employee here gives the grid and labels content before any panel is
        ' clicked.
        If listaPanels.Count > LISTA_VACIA Then
            Dim cValor = CType(CType(listaPanels(PRIMER_REGISTRO), PanelTactil.ObjetoPanel).Valor, EmployeeItem)

            Me.codEmp = cValor.codEmp
            Me.lblEmpleado.Text = cValor.nombreEmp & " " & cValor.apellidosEmp

            ' The default icon is set first, so a missing photo file leaves it in place instead of
            ' the previous employee's picture.
            Me.PictureBox1.Image = My.Resources.icono_empleado

            If cValor.fotoEmp.ToString.Length > 0 Then
                If IO.File.Exists(System.Windows.Forms.Application.StartupPath & CCARPETA_IMAGENES_DATOS & cValor.fotoEmp) Then
                    Me.PictureBox1.Image = Image.FromFile(Application.StartupPath & _
                                                          CCARPETA_IMAGENES_DATOS & _
                                                          cValor.fotoEmp)
                End If
            End If

            Me.cargarHorarioEmpleados(Me.codEmp)
        End If

    End Sub

    ''' <summary>
    ''' Runs when the panel's colour mode is toggled: it stores the new value as text in the
    ''' maintenance table, then updates mostrarColores so later loads use the same setting.
    ''' </summary>
    Private Sub SaveActiveState(ByVal sender As Object, ByVal e As EventArgs) _
    Handles panelEmpleados.ColorActivadoChanged
        Dim sql As String = _db & "." & tblMantenimientoBase & ".Valor=" & CStr(panelEmpleados.ColorActivado)
        DatabaseAccess.Update_BD_Local(_db & "." & tblMantenimientoBase, sql, _
                                     TABLE_TIPO_MANTENIMIENTO, TIPO_MANTENIMIENTO_11, _
                                     "", False, "", "", "", USUARIO_MANTENIMIENTO)
        Me.mostrarColores = Me.panelEmpleados.ColorActivado
    End Sub

    ''' <summary>
    ''' Only the values 0 to 3 have cases, and all four return ColorSettings.ObtenercolorHijo.
    ''' </summary>
    Private Function GetEmployeeColor(ByVal valor As Object) As Color
        Select Case valor
            Case 0
                GetEmployeeColor = ColorSettings.ObtenercolorHijo
            Case 1
                GetEmployeeColor = ColorSettings.ObtenercolorHijo
            Case 2
                GetEmployeeColor = ColorSettings.ObtenercolorHijo
            Case 3
                GetEmployeeColor = ColorSettings.ObtenercolorHijo
            Case Else

        End Select
    End Function

    ''' <summary>
    ''' The second argument is the clicked ObjetoPanel itself, not an EventArgs. Its Valor holds the
    ''' EmployeeItem stored by LoadEmployeePanels.
    ''' </summary>
    Private Sub OnEmployeePanelClick(ByVal sender As Object, ByVal e As Object)
        Dim panel As PanelTactil.ObjetoPanel

        panel = CType(e, PanelTactil.ObjetoPanel)
        Dim cValor = CType(panel.Valor, EmployeeItem)

        Me.codEmp = cValor.codEmp
        Me.lblEmpleado.Text = cValor.nombreEmp & " " & cValor.apellidosEmp

        ' Resetting to the default icon first stops the previous employee's photo from staying on
        ' screen when this employee's file is missing.
        Me.PictureBox1.Image = My.Resources.icono_empleado
        If cValor.fotoEmp.ToString.Length > 0 Then
            If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath + _
                                     CCARPETA_IMAGENES_DATOS + cValor.fotoEmp) Then
                Me.PictureBox1.Image = Image.FromFile(System.Windows.Forms.Application.StartupPath + _
                                                      CCARPETA_IMAGENES_DATOS + _
                                                      cValor.fotoEmp)
            End If
        End If

        Me.cargarHorarioEmpleados(Me.codEmp)
    End Sub

    ''' <summary>
    ''' Clears the grid, then adds one row for each schedule record of the given employee, using a
    ''' join of the employee and schedule tables on the employee id.
    ''' </summary>
    Public Sub cargarHorarioEmpleados(ByVal codEmp As Long)

        If Me.grid_Empleados.Rows.Count > 0 Then
            Me.grid_Empleados.Rows.Clear()
        End If

        ' codEmp is a Long, so it is written into the SQL text as a plain number.
        Dim sql As String = "SELECT * " + _
                                "FROM  " + _
                                        _db & "." & tblEmpleado & "," + _
                                        _db & "." & tblEmpleado_Horarios + _
                                " WHERE " + _db & "." & tblEmpleado & ".Id=" & CStr(codEmp) & _
                                " AND   " + _db & "." & tblEmpleado & "." & TABLE_ID + _
                                        "=" + _db & "." & tblEmpleado_Horarios & "." & TABLE_ID_EMP

        Dim dtReader = DatabaseAccess.ConsultaBD_DataTableReader(sql)

        While dtReader.Read

            ' The numeric indice column is used as a position in Dias, so the grid shows a day
            ' name instead of the number.
            Dim dia As String = Dias(CInt(dtReader("indice")))

            Dim n As Integer = Me.grid_Empleados.Rows.Add()
            Dim dgvRow As DataGridViewRow = Me.grid_Empleados.Rows(n)
            dgvRow.Cells("indice").Value = dia

            ' Null columns become empty strings, and a null Activado becomes NO_ACTIVADO, so no
            ' cell is ever given DBNull.
            dgvRow.Cells("Nombre").Value = IIf(IsDBNull(dtReader("Nombre")), _
                                                        "", dtReader("Nombre"))
            dgvRow.Cells("Apellido1").Value = IIf(IsDBNull(dtReader("Apellido1")), _
                                                        "", dtReader("Apellido1"))


            ' The times are formatted with the same CFORMATO_HORAS_MINUTOS pattern as the combo
            ' entries, so grid values match the combo text.
            dgvRow.Cells("MañanaDesde").Value = IIf(IsDBNull(dtReader("MañanaDesde")), "", Format(dtReader("MañanaDesde"), CFORMATO_HORAS_MINUTOS))
            dgvRow.Cells("MañanaHasta").Value = IIf(IsDBNull(dtReader("MañanaHasta")), "", Format(dtReader("MañanaHasta"), CFORMATO_HORAS_MINUTOS))

            dgvRow.Cells("Activado").Value = IIf(IsDBNull(dtReader("Activado")), NO_ACTIVADO, dtReader("Activado"))

            dgvRow = Nothing
        End While

    End Sub

    ''' <summary>
    ''' Datos de un empleado guardados en ObjetoPanel.Valor y leídos al pulsar su botón.
    ''' </summary>
    Private Class EmployeeItem
        ''' <summary>
        ''' All fields are ReadOnly and set only in the constructor, so an item does not change
        ''' after its panel is built.
        ''' </summary>
        Public ReadOnly codEmp As Long
        Public ReadOnly nombreEmp As String
        Public ReadOnly apellidosEmp As String
        Public ReadOnly fotoEmp As String
        Public ReadOnly direccionEmp As String
        Public ReadOnly telefonoEmp As String
        Public ReadOnly colorEmp As String

        Public Sub New(ByVal id As String, ByVal nombre As String, ByVal apellidos As String, ByVal foto As String, ByVal direccion As String, ByVal telefono As String, ByVal color As String)
            ' Val reads the leading digits of the string, so "12" gives 12 and text with no
            ' leading digits gives 0.
            codEmp = CLng(Val(id))
            nombreEmp = nombre
            apellidosEmp = apellidos
            fotoEmp = foto
            direccionEmp = direccion
            telefonoEmp = telefono
            colorEmp = color
        End Sub
    End Class

End Class
