' Handles the employee record card on the main form: finding and selecting grid rows, picking a
' photo and a color, marking an employee inactive, searching and recovering employees through
' separate dialogs, checking required fields, filtering keys and stepping a position counter. The
' search and recover dialogs both return a string split by CONCATENADOR; its code and name pieces
' go to BuscarEnGrid, which moves the grid's current row before MostrarEmpleado is called. Photo
' and color changes keep the chosen value in the control's Tag and call ModoCambios only when the
' modify and save flags are both set. The delete uses the shared cSelIdLinea and cEmpleadoId
' fields.
Imports System.Data.OleDb


Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form
    Private c_Utilidades As Utilidades.Utilidades1
    Private cConexion As Utilidades.ConexionBD
    Private cbuscandoEmpleado As Boolean
    Private cCodEmpleado As String
    Private cEmpleadoId As Long
    Private cModoCambios As Boolean
    Private cModoNuevoEmpleado As Boolean
    Private cSelIdLinea As Long
    Private cCambiosEnTablaNO As Boolean
    Private cn As OleDbConnection
    Private cRedimensionar As Utilidades.Redimensionar

    Private cEntidadEmisora_CIF As String
    Private cEntidadEmisora_RazonSocial As String
    Private cEntidadEmisora_CCC As String

#Region "Empleados//NUEVO"

    ''' <summary>
    ''' Returns True only when a column is given and a matching row is found. The no-column branch
    ''' can select a row but still returns False. Empty search text or an empty grid returns False
    ''' before the selection is cleared.
    ''' </summary>
    Public Function BuscarEnGrid(ByVal TextoABuscar As String, ByVal TextoABuscar2 As String, ByVal Columna As String, ByVal Columna2 As String, ByRef grid As DataGridView) As Boolean
        Dim FilaEncontrada As Boolean = False

        If TextoABuscar = String.Empty Then Return False
        If grid.RowCount = 0 Then Return False

        grid.ClearSelection()

        If Columna = String.Empty Then
            ' With no column given, a row matches when any non-empty cell contains the text,
            ' ignoring case. The first such row is selected but not made current.
            Dim filaActual = From fila In grid.Rows.Cast(Of DataGridViewRow)() _
                         From celda In fila.Cells.Cast(Of DataGridViewCell)() _
                         Where celda.Value IsNot Nothing AndAlso celda.Value.ToString().IndexOf(TextoABuscar, StringComparison.OrdinalIgnoreCase) >= 0 _
             Select fila


            If (filaActual.Any()) Then grid.Rows(filaActual.FirstOrDefault().Index).Selected = True


        Else
            Dim filaActual As IEnumerable(Of DataGridViewRow)
            If Columna2 = String.Empty Then
                ' Column searches use Contains, which is case-sensitive and matches substrings.
                ' For example, "12" matches codigo "112" as well as "12".
                filaActual = From fila In grid.Rows.Cast(Of DataGridViewRow) _
                        Where fila.Cells(Columna).Value.ToString().Contains(TextoABuscar)
            Else
                ' Both columns must match. VB's And evaluates both sides. For example, code "12"
                ' with name "Ana" matches a row with codigo "12" and Nombre "Ana López".
                filaActual = From fila In grid.Rows.Cast(Of DataGridViewRow) _
                        Where fila.Cells(Columna).Value.ToString.Contains(TextoABuscar) And fila.Cells(Columna2).Value.ToString().Contains(TextoABuscar2)
            End If

            If (filaActual.Any()) Then

                grid.ClearSelection()
                ' Setting CurrentCell, not only Selected, moves the current row and scrolls it
                ' into view. The cell is the visible name column's.
                grid.CurrentCell = grid.Rows(filaActual.FirstOrDefault().Index).Cells(Utilidades.Utilidades1.eGridEmpleados.Nombre)

                grid.Refresh()
                FilaEncontrada = True
            End If

        End If



        Return FilaEncontrada
    End Function

    Private Sub picFoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picFoto.Click
        cambiarFotoEmpleado()
    End Sub

    Private Sub cambiarFotoEmpleado()
        Dim openFileDialog1 As New OpenFileDialog
        With openFileDialog1
            .Title = "Ruta de la Foto"
            .InitialDirectory = Application.StartupPath
            .Filter = "Formatos de imágenes |*.jpg;*.gif;*.bmp; *.png;"
            .FilterIndex = 1
            .RestoreDirectory = True
        End With

        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim aux As String = openFileDialog1.FileName
            ' Only file names longer than five characters are loaded. A shorter or cancelled
            ' choice leaves the photo unchanged.
            If aux.Length > 5 Then
                ' Tag keeps the chosen path alongside the loaded image.
                picFoto.Tag = aux
                picFoto.Load(aux)
                ' ModoCambios runs only when both the modify and the save flags are on.
                If EstadoForm_Modo_Modificar Then
                    If EstadoForm_Modo_Grabar Then ModoCambios()
                End If

            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' The record is marked inactive rather than deleted: activo becomes False on the shown
    ''' employee's line. The grid is then reloaded and the shown employee refreshed.
    ''' </summary>
    Private Sub eliminarEmpleado()

        ' The SET fragment is passed as written, trailing comma included. The WHERE clause is
        ' WHERE_GRID_EMPLEADOS followed by cSelIdLinea, so the grid line selected last is the one
        ' changed.
        Dim SQLcommand As String = "activo=False,"

        _cConexion.Update_BD_Local(TABLA_NOMBRE.EMPLEADOS, SQLcommand, _Migracion_Tipo, _Migracion, WHERE_GRID_EMPLEADOS & cSelIdLinea, False, 0, "", "", cEmpleadoId)
        cargarGridEmpleados()
        MostrarEmpleado()

    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Dim resultado As String
        Dim fBuscar As New Buscar.Empleados
        resultado = fBuscar.Buscar(_conexion)
        ' "-1" means the dialog gave no selection.
        If resultado <> "-1" Then
            ' Split with a limit of 3 returns at most three pieces, so the name piece keeps any
            ' further separators. Piece 0 is ignored, piece 1 is the code and piece 2 is the name.
            Dim CodEmp As String = Split(resultado, Utilidades.Utilidades1.CONCATENADOR, 3)(1)
            Dim NombEmp As String = Split(resultado, Utilidades.Utilidades1.CONCATENADOR, 3)(2)

            ' The grid must have columns named "codigo" and "Nombre", or the lookup fails.
            BuscarEnGrid(CodEmp, NombEmp, "codigo", "Nombre", grid_Empleados)
            MostrarEmpleado()
        End If

    End Sub


    ''' <summary>
    ''' Codes map to the zoom frames in reverse: 0 gives fr_Zoom4's color and 3 gives fr_Zoom1's.
    ''' Any other value falls through, and the function returns the default Color value.
    ''' </summary>
    Private Function obtenerColor(ByVal CodColor As Object) As Color
        Select Case CodColor
            Case 0
                Return fr_Zoom4.BackColor
            Case 1
                Return fr_Zoom3.BackColor
            Case 2
                Return fr_Zoom2.BackColor
            Case 3
                Return fr_Zoom1.BackColor
            Case Else
        End Select
    End Function


    ''' <summary>
    ''' The next number is MAX(codigo) + 1 over rows with that codEmpleado. For example, a maximum
    ''' of 7 gives 8. With no rows, MAX is NULL and the result stays 1. Val turns non-numeric text
    ''' into 0.
    ''' </summary>
    Public Function ObtenerNumObservacion(ByVal cod As String) As Long
        Dim CodigoActual As Long = 1
        Dim reader As DataTableReader
        reader = _cConexion.ConsultaBD_DataTableReader("SELECT MAX(codigo) from empleados where codEmpleado=" & Val(cod))
        If reader.Read() Then
            If IsDBNull(reader("max(codigo)")) = False Then CodigoActual = reader("max(codigo)") + 1
        End If
        Return CodigoActual
    End Function


    Private Sub cmdRecuperar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecuperar.Click
        Dim Caducada As String = objUtilidades.ObtenerTipoLic

        ' When the licence type equals Completa, only the frmModCaducado dialog is shown. Its
        ' result is not used, and nothing is recovered.
        If Caducada = Utilidades.ConexionBD.TIPOS_LICENCIA.Completa Then
            Dim FrA As New Avisos.frmModCaducado(_conexion, cEntidadEmisora_CIF, cEntidadEmisora_RazonSocial, _tamaño, cEntidadEmisora_CCC)
            Dim resultado As DialogResult
            resultado = FrA.ShowDialog
        Else
            Dim resultado As String
            Dim frecuperar As New Recuperar.Empleados
            resultado = frecuperar.Recuperar(_conexion)
            If resultado <> "-1" Then
                ' The grid is reloaded before the search, so the recovered employee can be among
                ' the rows BuscarEnGrid scans.
                cargarGridEmpleados()
                Dim CodEmp As String = Split(resultado, Utilidades.Utilidades1.CONCATENADOR, 3)(1)
                Dim NombEmp As String = Split(resultado, Utilidades.Utilidades1.CONCATENADOR, 3)(2)

                BuscarEnGrid(CodEmp, NombEmp, "codigo", "Nombre", grid_Empleados)
                MostrarEmpleado()
            End If
        End If

    End Sub


    Private Sub txtTlfMovil_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTlfMovil.KeyPress
        Dim cComprobaciones As New Utilidades.Comprobaciones
        ' A new checker is created on each key press. The key is replaced by whatever
        ' textoSoloNumeros returns; the postcode and phone handlers below do the same.
        e.KeyChar = cComprobaciones.textoSoloNumeros(e.KeyChar)
    End Sub

    Private Sub txtTlfFijo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTlfFijo.KeyPress
        Dim cComprobaciones As New Utilidades.Comprobaciones
        e.KeyChar = cComprobaciones.textoSoloNumeros(e.KeyChar)
    End Sub


    Private Sub txtCP_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCP.KeyPress
        Dim cComprobaciones As New Utilidades.Comprobaciones
        e.KeyChar = cComprobaciones.textoSoloNumeros(e.KeyChar)
    End Sub


    ''' <summary>
    ''' Checks code, then name, then surname. The first one that is empty after trimming shows its
    ''' message, takes the focus and returns False, so whitespace alone counts as empty.
    ''' </summary>
    Private Function ComprobarCamposObligatorios() As Boolean

        If Trim(txtcodigo.Text).Length > 0 Then
            If Trim(txtnombre.Text).Length > 0 Then
                If Trim(txtapellidos.Text).Length > 0 Then

                    Return True
                Else
                    MsgBox("Debe introducir un Apellido", MsgBoxStyle.OkOnly, "Datos obligatorios incompletos")
                    txtapellidos.Focus()
                    Return False
                End If
            Else
                MsgBox("Debe introducir un Nombre", MsgBoxStyle.OkOnly, "Datos obligatorios incompletos")
                txtnombre.Focus()
                Return False
            End If
        Else
            MsgBox("Debe introducir un Código", MsgBoxStyle.OkOnly, "Datos obligatorios incompletos")
            txtcodigo.Focus()
            Return False
        End If
    End Function


    Private Function buscarRuta(ByVal codigo As String) As String
        Dim dir As String = ""
        Dim reader2 As DataTableReader
        ' Val makes the code numeric, so non-numeric text looks up codigo 0.
        reader2 = _cConexion.ConsultaBD_DataTableReader("Select ruta from empleados where codigo =" & Val(codigo))
        If reader2.Read() Then
            dir = reader2("ruta").ToString
        End If

        ' Returns an empty string when no record matches or the employee has no photo.
        Return dir
    End Function

    Private Sub picColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblEjemploColor.Click, picColor.Click
        cambiarColorEmpleado()
        ' The flag is set after the dialog even when the user cancels it.
        cCambiosEnTablaNO = True
    End Sub


    Private Sub cambiarColorEmpleado()

        Dim ColorDialog1 As New ColorDialog
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            ' The ARGB integer is stored as text. For example, pure red gives "-65536". That text
            ' is never empty, so the length check always passes.
            Dim aux As String = ColorDialog1.Color.ToArgb
            If aux.Length > 0 Then
                picColor.Tag = aux
                picColor.BackColor = ColorDialog1.Color()
                lblEjemploColor.BackColor = ColorDialog1.Color()
                If EstadoForm_Modo_Modificar Then
                    If EstadoForm_Modo_Grabar Then ModoCambios()
                End If
            End If
        Else
        End If
    End Sub


    Private Sub bt_botonSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_botonSig.Click
        ' Val reads non-numeric label text as 0, so the first press then shows 1. Moving forward
        ' always shows the back button again.
        lblPos.Text = Val(lblPos.Text) + 1
        bt_botonAnt.Visible = True
    End Sub

    Private Sub bt_botonAnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_botonAnt.Click
        ' The back button is hidden once the position is back at the first one.
        lblPos.Text = Val(lblPos.Text) - 1
        ' Both sides go through Val, so the resource text is compared as a number.
        If Val(lblPos.Text) <= Val(My.Resources.Posicion_inicial) Then bt_botonAnt.Visible = False
    End Sub

#End Region

End Class
