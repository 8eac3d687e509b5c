Imports System.Data.OleDb
Imports Utilidades

Partial Public Class frmHorarioEmpleados
    Inherits System.Windows.Forms.Form

    'Empleado elegido y modo de los botones de empleados
    Private codEmp As Long
    ''' <summary>
    ''' Loaded in LoadDefaults and updated by SaveActiveState; when True, employee panels hide their
    ''' photos.
    ''' </summary>
    Private mostrarColores As Boolean
    'Horario en que se pueden poner turnos
    Private FH_Cerrada_Desde As Date
    ''' <summary>
    ''' Bounds of the time lists in cargarCombos; the fixed defaults are replaced when an options
    ''' row exists.
    ''' </summary>
    Private FH_Cerrada_Hasta As Date

    Public Sub ObtenerDisco_Procesador(ByRef disco As String, ByRef procesador As String)
        ' Both values start empty, so a table with no rows yields empty strings.
        disco = ""
        procesador = ""
        ' The file is found two folders above the startup path; Using closes the connection even
        ' if the query throws.
        Using Conn As New OleDbConnection("Provider=" & proveedor & ";Data Source=" & Application.StartupPath & "\..\..\BD\hc.FDB;uid=;pwd=")
            Conn.Open()
            Dim oReader As DataTableReader = New ConexionBD(Conn).ConsultaBD_DataTableReader("select * from NBTG_NUMERO_SERIE")
            ' Only the first row is read.
            If oReader.Read Then
                disco = oReader("Disco")
                procesador = oReader("Procesador")
            End If
            oReader.Close()
        End Using
    End Sub

    ''' <summary>Pregunta por la base de datos con la que se trabaja y la abre.</summary>
    Private Sub AbroConexion()
        ' If the dialog is cancelled or the name has three characters or fewer, BD_conexion stays
        ' as it was, and HandleFormLoad closes the form when it is Nothing.
        Dim dialogo As New OpenFileDialog
        dialogo.Title = "Selecciona la base de datos primaria a la que quieras conectar"
        dialogo.InitialDirectory = Application.StartupPath
        dialogo.Filter = "All files (*.*)|*.*|mdb files (*.mdb)|*.mdb"
        ' FilterIndex is 1-based, so 2 selects the *.mdb filter.
        dialogo.FilterIndex = 2
        If dialogo.ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso dialogo.FileName.Length > 3 Then
            BD_conexion = New OleDbConnection("Provider=" & proveedor & ";Data Source=" & dialogo.FileName)
            BD_conexion.Open()
        End If
    End Sub

    Public Function obtenerNombreBD() As String
        ' For example, a DataSource of "C:\x\agenda.mdb" gives "agenda.mdb", then "agenda", then
        ' "AGENDA". Everything after the first dot is dropped.
        Return UCase(Split(System.IO.Path.GetFileName(BD_conexion.DataSource), ".")(0))
    End Function

    ''' <summary>Prepara el tamaño y los colores del formulario para esta conexión y este equipo.</summary>
    Public Sub lanzarPrincipal()
        ' Needs BD_conexion, Disco and Procesador to be set first (see ObtenerDisco_Procesador).
        FormLayout = New Utilidades.Redimensionar(BD_conexion, Disco, Procesador)
        ColorSettings = New Utilidades.Colorear(BD_conexion, Disco, Procesador, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & "." & Me.GetType.ToString)
    End Sub

    Private Sub QuitarInstancia(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Clearing the shared instance on close lets the next request build a new form.
        m_Instance = Nothing
    End Sub

    Private Sub Salir(sender As Object, e As EventArgs) Handles cmd_Salir.Click
        Me.Close()
    End Sub

    Private Sub AjustarIdiomas(sender As Object, e As EventArgs) Handles tmrIdiomas.Tick
        ' The timer disables itself, so the frame height is adjusted only once.
        tmrIdiomas.Enabled = False
        Frame4.Height = lbIdiomas.Top - 5
    End Sub

    ''' <summary>Cada botón de día (1 = lunes ... 7 = domingo) muestra el horario del empleado de ese día.</summary>
    Private Sub ElegirDia(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged,
                                                                   RadioButton4.CheckedChanged, RadioButton5.CheckedChanged, RadioButton6.CheckedChanged, RadioButton7.CheckedChanged
        Dim boton As RadioButton = CType(sender, RadioButton)
        ' Changing the selection raises CheckedChanged on both buttons, so the one being unchecked
        ' is ignored.
        If Not boton.Checked Then Exit Sub
        ' The day comes from the button name: "RadioButton3" gives 3, shown as Dias(3).
        Dim dia As Integer = CInt(Val(boton.Name.Replace("RadioButton", "")))
        lblDia.Tag = dia
        lblDia.Text = Dias(dia)
        lblDia.Visible = True
        MostrarHorarioDia(dia)
    End Sub

    Private Sub ElegirFilaHorario(sender As Object, e As DataGridViewCellEventArgs) Handles grid_Empleados.CellClick
        If e.RowIndex < 0 Then Exit Sub
        ' Reverse lookup of the day name shown in the grid; a result of -1 (not found) or 0 is
        ' ignored. Checking the radio button then runs ElegirDia.
        Dim dia As Integer = Array.IndexOf(Dias, CStr(grid_Empleados.Rows(e.RowIndex).Cells("indice").Value))
        If dia > 0 Then CType(Me.Controls.Find("RadioButton" & dia, True)(0), RadioButton).Checked = True
    End Sub

    Private Sub MostrarHorarioDia(ByVal dia As Integer)
        ' Reset first, so a day with no stored row shows NO_MINUTOS in both lists.
        txtDesde.Text = NO_MINUTOS
        txtHasta.Text = NO_MINUTOS
        ' OleDb parameters are positional, so the order of AddWithValue must match the order of
        ' the question marks.
        Dim comando As New OleDbCommand("SELECT MañanaDesde, MañanaHasta FROM " & tblEmpleado_Horarios & " WHERE " & TABLE_ID_EMP & " = ? AND indice = ?", BD_conexion)
        comando.Parameters.AddWithValue("?", codEmp)
        comando.Parameters.AddWithValue("?", dia)
        Dim tabla As New DataTable()
        Dim adaptador As New OleDbDataAdapter(comando)
        adaptador.Fill(tabla)
        If tabla.Rows.Count > 0 Then
            If Not IsDBNull(tabla.Rows(0)("MañanaDesde")) Then txtDesde.Text = Format(CDate(tabla.Rows(0)("MañanaDesde")), CFORMATO_HORAS_MINUTOS)
            If Not IsDBNull(tabla.Rows(0)("MañanaHasta")) Then txtHasta.Text = Format(CDate(tabla.Rows(0)("MañanaHasta")), CFORMATO_HORAS_MINUTOS)
        End If
    End Sub

    ''' <summary>Guarda el horario del día elegido para el empleado (sin horas, el día queda sin activar).</summary>
    Private Sub GuardarHorario(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        Dim dia As Integer = CInt(lblDia.Tag)
        ' id_dia is the tag LoadDefaults sets before any day button is chosen.
        If dia = id_dia Then
            MsgBox("Elija el día de la semana", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        ' The day counts as active only if both times are set; otherwise both times are stored as
        ' NULL.
        Dim activado As Boolean = txtDesde.Text <> NO_MINUTOS And txtHasta.Text <> NO_MINUTOS
        ' Deleting and then inserting replaces the day's entry, leaving one row per employee and
        ' day written here.
        Dim borrar As New OleDbCommand("DELETE FROM " & tblEmpleado_Horarios & " WHERE " & TABLE_ID_EMP & " = ? AND indice = ?", BD_conexion)
        borrar.Parameters.AddWithValue("?", codEmp)
        borrar.Parameters.AddWithValue("?", dia)
        borrar.ExecuteNonQuery()
        Dim grabar As New OleDbCommand("INSERT INTO " & tblEmpleado_Horarios & " (" & TABLE_ID_EMP & ", indice, MañanaDesde, MañanaHasta, Activado) VALUES (?, ?, ?, ?, ?)", BD_conexion)
        grabar.Parameters.AddWithValue("?", codEmp)
        grabar.Parameters.AddWithValue("?", dia)
        grabar.Parameters.AddWithValue("?", If(activado, txtDesde.Text, CObj(DBNull.Value)))
        grabar.Parameters.AddWithValue("?", If(activado, txtHasta.Text, CObj(DBNull.Value)))
        grabar.Parameters.AddWithValue("?", If(activado, "SI", NO_ACTIVADO))
        grabar.ExecuteNonQuery()
        ' Reloads the grid so the saved day shows at once.
        cargarHorarioEmpleados(codEmp)
    End Sub

End Class
