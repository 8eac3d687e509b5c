' Loads an existing appointment into the form, keeps the service grid and its duration total in
' step, lets the user choose an employee from a touch panel, pick a colour and edit the client,
' and saves two parameter flags. LoadAppointment fills the controls from the Citas rows and passes
' their services to AddServiceToAppointment. LoadEmployeePanels builds one ObjetoPanel per active
' employee, carrying an EmployeePanelItem in Valor, and SelectEmployee reads it back. The Tag
' properties of lblNomEmpleado, txtnombre and lblColor hold the employee ID, client ID and ARGB
' colour text that other handlers read.
Imports PanelTactil

Partial Public Class frm_AltaCita
    Inherits System.Windows.Forms.Form

    Private Sub LoadAppointment()

        ' The header fields come from the first returned row only, and every row read adds its own
        ' service.
        Dim Consulta As String = "SELECT * FROM Citas WHERE ID_Cita = " & SelectedAppointmentId & ";"
        Dim dr As DataTableReader = Database.ConsultaBD_DataTableReader(Consulta)

        ' When no row matches, no control is changed and the reader is simply closed.
        If dr.Read Then
            ' datos cita
            cbHoraCita.Text = dr("Hora_Inicio")
            lblNomEmpleado.Text = getNombreEmpleado(Database, dr("ID_Mapero"))
            ' Text shows the name and Tag keeps the ID, the same pair SelectEmployee writes.
            lblNomEmpleado.Tag = dr("ID_Mapero")
            dtpFechaCita.Value = dr("Fecha_Inicio")
            ' datos cliente
            txtnombre.Text = getNombreCliente(Database, dr("ID_Cliente"))
            ' The client ID in Tag is what OpenScheduleForm and OpenClientSearch later read.
            txtnombre.Tag = dr("ID_Cliente")
            txtObs.Text = IIf(IsDBNull(dr("Observaciones")), "", dr("Observaciones"))

            ' IsDBNull returns a Boolean, and False compares equal to 0, so this branch runs when
            ' Color has a value.
            If IsDBNull(dr("Color")) = 0 Then
                ' Stored colours are ToArgb integers, e.g. opaque red is -65536, so text of four
                ' characters or less is treated as no colour.
                If dr("Color").ToString.Length > 4 Then
                    lblColor.Tag = dr("Color")
                    ' Wrapping with FromArgb(255, ...) forces full opacity whatever alpha was
                    ' stored.
                    lblColor.BackColor = Color.FromArgb(255, Drawing.Color.FromArgb(CInt(dr("Color"))))
                End If
            End If

            ' The Read in the If already consumed the first row, so its service is added here
            ' before the loop reads the rest.
            AddServiceToAppointment(dr("ID_Servicio"), dr("Servicio"), dr("Duracion"))

            While dr.Read
                AddServiceToAppointment(dr("ID_Servicio"), dr("Servicio"), dr("Duracion"))
            End While
        End If

        dr.Close()

    End Sub


    Private Sub RemoveServiceFromGrid(sender As Object, e As DataGridViewCellEventArgs) Handles gridServiciosCita.CellClick

        ' Header clicks report RowIndex -1 and are ignored.
        If e.RowIndex > -1 Then

            ' SelectedServiceIds collects the Id of each service removed from the grid.
            SelectedServiceIds.Add(gridServiciosCita.Rows(e.RowIndex).Cells("Id").Value)

            ' Val returns 0 for empty or non-numeric text; e.g. a total of "90" and a removed
            ' duration of "30" leave 60.
            txtDuracion.Text = Val(txtDuracion.Text) - Val(gridServiciosCita.CurrentRow.Cells(2).Value)
            gridServiciosCita.Rows.RemoveAt(gridServiciosCita.CurrentRow.Index)
        End If

    End Sub


    ''' <summary>
    ''' The button and label show while the mouse moves over the label. UpdateEmployeeControls
    ''' hides the button when the mouse leaves it, and the label stays shown so it can bring the
    ''' button back.
    ''' </summary>
    Private Sub ShowEmployeeControls(sender As Object, e As MouseEventArgs) Handles lblNomEmpleado.MouseMove
        cmdCambiarEmpleado.Visible = True
        lblNomEmpleado.Visible = True
    End Sub
    Private Sub ShowEmployeeFrame(sender As Object, e As EventArgs) Handles cmdCambiarEmpleado.Click
        ' The frame is hidden again by HideEmployeeFrame or by SelectEmployee once a choice is
        ' made.
        frEmpleados.Visible = True
    End Sub

    Private Sub UpdateEmployeeControls(sender As Object, e As EventArgs) Handles cmdCambiarEmpleado.MouseLeave
        cmdCambiarEmpleado.Visible = False
        lblNomEmpleado.Visible = True
    End Sub

    Private Sub OnServiceCellClickNoOp(sender As Object, e As DataGridViewCellEventArgs) Handles gridServiciosCita.CellContentClick

    End Sub

    Private Sub HideEmployeeFrame(sender As Object, e As EventArgs) Handles cmdSalirEmpleados.Click
        frEmpleados.Visible = False
    End Sub


    Private Sub LoadEmployeePanels()


        ' The fallback palette index starts at BASE_ROJO and grows by INCREMENTO_COLOR for every
        ' employee, including those with their own colour, so fallback colours depend on row
        ' order.
        Dim iPosicionColor As Integer = BASE_ROJO

        Dim lista As List(Of Object) = New List(Of Object)

        ' Only employees with Activo=1 and Cal_Empleado 0 or null are listed.
        Dim drd As DataTableReader = Database.ConsultaBD_DataTableReader("SELECT *FROM Mapero WHERE Activo=1 AND (Cal_Empleado = 0 OR Cal_Empleado is null)")

        While (drd.Read)
            ' The field is reassigned on every pass, so AddHandler below keeps every panel
            ' connected to SelectEmployee, not only the last one.
            objPanel_Empleado = New ObjetoPanel
            If IsDBNull(drd("Imagen")) = False Then
                If drd("Imagen").ToString.Length > 4 Then
                    ' The image is loaded only when the column is non-null, longer than four
                    ' characters and names an existing file under the startup path plus
                    ' RUTA_IMAGEN.
                    If IO.File.Exists(Application.StartupPath & RUTA_IMAGEN & drd("Imagen")) Then
                        objPanel_Empleado.ImagenPictureBox = System.Drawing.Bitmap.FromFile(Application.StartupPath & RUTA_IMAGEN & drd("Imagen"))
                    End If
                End If
            End If

            ' A null Color gives an empty ToString and falls to the palette; Mod CANT_COLORES
            ' wraps the index, e.g. position 13 with 10 colours gives 3.
            If drd("Color").ToString.Length > 4 Then
                objPanel_Empleado.ColorBoton = Color.FromArgb(255, drawing.Color.FromArgb(CInt(drd("Color"))))
            Else
                Dim i As Integer = iPosicionColor Mod CANT_COLORES
                objPanel_Empleado.ColorBoton = ResolveColor(i)
            End If
            objPanel_Empleado.AlineacionTextoLabel = ContentAlignment.MiddleCenter
            objPanel_Empleado.ColorLetraLabel = lblTitulo.ForeColor

            objPanel_Empleado.ModoTamañoImagenPictureBox = PictureBoxSizeMode.CenterImage
            objPanel_Empleado.FuenteTextoBoton = New Font("Arial", 18.75F, FontStyle.Regular)
            objPanel_Empleado.TextoLabel = drd("Nombre") & vbCrLf & drd("Alias")
            objPanel_Empleado.Anchor = System.Windows.Forms.AnchorStyles.Bottom

            objPanel_Empleado.ColorMarcoBoton = cmd_Salir.FlatAppearance.BorderColor
            ' Every value is stored as a string, with Alias kept as Surname; SelectEmployee shows
            ' Name and Surname on two lines.
            Dim objEmpleado As EmployeePanelItem = New EmployeePanelItem(drd("ID").ToString, drd("Nombre").ToString, drd("Alias").ToString, drd("Imagen").ToString, drd("Puesto").ToString, drd("Inicio").ToString, drd("Fin").ToString)
            ' The same SendConfirmation flag hides the images here and sets ColorActivado on the
            ' panel below.
            objPanel_Empleado.MostrarImagen = Not SendConfirmation
            objPanel_Empleado.Valor = objEmpleado
            AddHandler objPanel_Empleado.ClickBoton, AddressOf SelectEmployee
            lista.Add(objPanel_Empleado)
            iPosicionColor += INCREMENTO_COLOR
        End While
        drd.Close()

        panelEmpleados.ColorActivado = SendConfirmation
        panelEmpleados.MostrarLista(lista)

    End Sub

    Private Sub SaveEmployeeColorSetting(sender As Object, e As EventArgs) Handles panelEmpleados.ColorActivadoChanged
        ' The panel's ColorActivado is written as Valor_Ent, and SendConfirmation mirrors it so
        ' the next LoadEmployeePanels call uses the new setting.
        Dim consulta As String = "Valor_Ent = " & panelEmpleados.ColorActivado
        Database.Update_BD_Local(TABLA_PARAMETROS,
                  consulta, MigrationType, IsMigration, "", , , , , 1)
        SendConfirmation = panelEmpleados.ColorActivado
    End Sub

    Private Sub SelectEmployee(sender As Object, pInfo As PanelTactil.ObjetoPanel) Handles objPanel_Empleado.ClickBoton
        Dim pInfoAux As New PanelTactil.ObjetoPanel
        pInfoAux = pInfo
        ' Valor holds the EmployeePanelItem stored by LoadEmployeePanels.
        Dim empleado As EmployeePanelItem = pInfoAux.Valor

        lblNomEmpleado.Text = empleado.Name & vbCrLf & empleado.Surname
        lblNomEmpleado.Tag = empleado.Id
        frEmpleados.Visible = False
    End Sub

    Private Sub OpenScheduleForm(sender As Object, e As EventArgs) Handles cmdProgramar.Click
        ' Scheduling needs at least one service in the grid.
        If gridServiciosCita.Rows.Count > 0 Then
            Dim idServicios As List(Of Long) = New List(Of Long)
            For Each row As DataGridViewRow In gridServiciosCita.Rows
                ' The IDs come from the same Id column that RemoveServiceFromGrid records.
                idServicios.Add(row.Cells("Id").Value)
            Next
            ' The client ID stored in txtnombre.Tag is passed along with the service IDs.
            Dim fr As frmProgramarAgendaCitas = frmProgramarAgendaCitas.Instance(AgendaConnection, txtnombre.Tag, idServicios)
            fr.Show()
        Else
            MsgBox("Debe seleccionar al menos 1 servicio", MsgBoxStyle.Exclamation, "APLICAR")
        End If

    End Sub

    Private Sub SaveAppointmentFlag(sender As Object, e As EventArgs) Handles ch_Imp.CheckedChanged
        ' The checkbox state is stored as 1 or 0 in Valor_Ent.
        Database.Update_BD_Local(TABLA_PARAMETROS,
                  "Valor_Ent = " & IIf(ch_Imp.Checked, 1, 0),
                  MigrationType, IsMigration, "", , , , , 2017)
    End Sub


    Private Sub PickColor(sender As Object, e As EventArgs) Handles btnColor.Click, lblColor.Click
        Dim fr As New ColorDialog
        If fr.ShowDialog = DialogResult.OK Then
            ' ToArgb yields an Integer converted to text, e.g. opaque blue gives "-16776961"; the
            ' same length test as LoadAppointment decides whether it is kept.
            Dim sColorArgb As String = fr.Color.ToArgb
            If sColorArgb.Length > 4 Then
                lblColor.Tag = sColorArgb
                lblColor.BackColor = fr.Color
            End If
        End If
    End Sub
    Private Sub OpenClientSearch(sender As Object, e As EventArgs) Handles cmdEditarTlf.Click
        ' When no client has been set, the default client ID is opened instead.
        Dim id_cliente As Long = IIf(IsNothing(txtnombre.Tag), sID_Cliente_por_defecto, txtnombre.Tag)

        Dim fr As New Clientes.frm_Principal(AgendaConnection, DiskName, ProcName, Resizer, TranslationLanguage, id_cliente)
        ' ShowDialog is modal, so the name and phone below are re-read only after the client form
        ' closes.
        fr.ShowDialog()

        ' txtnombre.Tag is not changed here, so the refresh reads the same ID that was passed to
        ' the client form.
        txtnombre.Text = getNombreCliente(Database, id_cliente)
        lblTlfCliente.Text = "Tlf:" & getTlfCliente(Database, CInt(id_cliente))
    End Sub

    ''' <summary>
    ''' Immutable holder of six values set once in the constructor; Position defaults to 0 when
    ''' omitted.
    ''' </summary>
    Private Class ItemData
        Private _id As String
        Private _name As String
        Private _category As String
        Private _color As String
        Private _note As String
        Private _position As Integer

        Public Sub New(pId As String, pName As String, pCategory As String, pColor As String, pNote As String, Optional pPosition As Integer = 0)
            _id = pId
            _name = pName
            _category = pCategory
            _color = pColor
            _note = pNote
            _position = pPosition
        End Sub

        Public ReadOnly Property Id As String
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property Category As String
            Get
                Return _category
            End Get
        End Property

        Public ReadOnly Property Color As String
            Get
                Return _color
            End Get
        End Property

        Public ReadOnly Property Note As String
            Get
                Return _note
            End Get
        End Property

        Public ReadOnly Property Position As Integer
            Get
                Return _position
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Immutable employee record carried in ObjetoPanel.Valor, built from one Mapero row with every
    ''' column converted by ToString.
    ''' </summary>
    Private Class EmployeePanelItem
        Private _id As String
        Private _name As String
        Private _surname As String
        Private _imagePath As String
        Private _jobTitle As String
        Private _start As String
        Private _finish As String

        Public Sub New(pId As String, pName As String, pSurname As String, pImagePath As String, pJobTitle As String, pStart As String, pFinish As String)
            _id = pId
            _name = pName
            _surname = pSurname
            _imagePath = pImagePath
            _jobTitle = pJobTitle
            _start = pStart
            _finish = pFinish
        End Sub

        Public ReadOnly Property Id As String
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property Surname As String
            Get
                Return _surname
            End Get
        End Property

        Public ReadOnly Property ImagePath As String
            Get
                Return _imagePath
            End Get
        End Property

        Public ReadOnly Property JobTitle As String
            Get
                Return _jobTitle
            End Get
        End Property

        Public ReadOnly Property Start As String
            Get
                Return _start
            End Get
        End Property

        Public ReadOnly Property Finish As String
            Get
                Return _finish
            End Get
        End Property
    End Class

End Class
