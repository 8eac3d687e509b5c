' Declares the form's controls and reads two text values from the first row of a database query.
' ObtenerDisco_Procesador builds an OleDb connection string by putting the application's startup
' folder between two embedded string-table entries. It runs the query through
' Utilidades.ConexionBD and returns the two column values through its ByRef parameters. The rest
' of the file declares the controls as WithEvents fields.
Partial Class frm_AltaCita
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Both outputs are cleared before the connection opens, so if the query returns no rows the
    ''' caller gets empty strings, and if anything throws the caller's variables are already empty.
    ''' </summary>
    Public Sub ObtenerDisco_Procesador(ByRef disco As String, ByRef procesador As String)
        disco = ""
        procesador = ""

        ' The startup folder sits between the two table entries, so the database location follows
        ' wherever the executable is run from.
        Dim strcone As String = EmbeddedData.StringTable.GetString(1050) & System.Windows.Forms.Application.StartupPath & EmbeddedData.StringTable.GetString(1143)

        ' Using closes the connection even when the query or a conversion below throws.
        Using con As New System.Data.OleDb.OleDbConnection(strcone)
            con.Open()

            Dim cons As New Utilidades.ConexionBD(con)
            Dim consulta_Disco As String = EmbeddedData.StringTable.GetString(1449)
            Dim dtr As System.Data.DataTableReader = cons.ConsultaBD_DataTableReader(consulta_Disco)

            ' Only the first row is used and any further rows are ignored; CStr throws
            ' InvalidCastException if either column holds DBNull.
            If dtr.Read Then
                disco = CStr(dtr(EmbeddedData.StringTable.GetString(1510)))
                procesador = CStr(dtr(EmbeddedData.StringTable.GetString(1521)))
            End If
            dtr.Close()
        End Using
    End Sub

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls' events through Handles clauses;
    ''' assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents frTactil As System.Windows.Forms.Panel
    Friend WithEvents cmdBuscarServicios As System.Windows.Forms.Button
    Friend WithEvents frLista As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnTactil As System.Windows.Forms.Button
    Friend WithEvents btnLista As System.Windows.Forms.Button
    Friend WithEvents codigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nombreserv As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents precioserv As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents duracionserv As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ch_Imp As System.Windows.Forms.CheckBox
    Friend WithEvents txtObs As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmdCambiarEmpleado As System.Windows.Forms.Button
    Friend WithEvents frEmpleados As System.Windows.Forms.Panel
    Friend WithEvents cmdSalirEmpleados As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents panelEmpleados As PanelTactil.PanelTactil
    Friend WithEvents cmdProgramar As System.Windows.Forms.Button
    Friend WithEvents chkEnviarEmail As System.Windows.Forms.CheckBox
    Friend WithEvents codigoservcita As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnColor As System.Windows.Forms.Button
    ''' <summary>
    ''' lblColor is declared as a Button even though its name suggests a label.
    ''' </summary>
    Friend WithEvents lblColor As System.Windows.Forms.Button
    Friend WithEvents chkEnviarWA As CheckBox
    Friend WithEvents lblTlfCliente As Label
    Friend WithEvents cmdEditarTlf As Button
    Friend WithEvents objPanel_Empleado As PanelTactil.ObjetoPanel
End Class
