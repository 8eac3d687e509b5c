' Scales a form and all its nested controls by the ratio between an old and a new size, shrinking
' fonts but never enlarging them. It also keeps one stored width and height per disk_id & Proc_Id
' key in the PantallaUsuario table, using the OleDb connection given to the constructor. The
' public CambiarTamaño runs the recursive child pass and then, by default, the private overload
' that replaces the stored row. ObtenerDimensiones reads that row back, and ReducirResolucion
' picks a target size before calling CambiarTamaño.
Imports System.Data.OleDb

Partial Public Class Redimensionar

#Region "Constructor y Propiedades de la Clase"
    Dim conex As OleDbConnection
    ''' <summary>
    ''' disk_id and Proc_Id are only ever used concatenated, as the single key value stored in
    ''' PantallaUsuario.
    ''' </summary>
    Dim disk_id As String
    Dim Proc_Id As String
    Public Sub New(ByVal Conexion As OleDbConnection, ByVal disco As String, ByVal proc As String)
        conex = Conexion
        disk_id = disco
        Proc_Id = proc
    End Sub

#End Region

    ''' <summary>
    ''' Escala el formulario, sus controles (recursivamente) y sus fuentes por la proporción entre el
    ''' tamaño anterior y el nuevo. Las fuentes se reducen pero nunca crecen. Los controles con
    ''' [KEEPSIZE] en Tag conservan su tamaño. Si se pide, graba el tamaño final del formulario.
    ''' </summary>
    Public Sub CambiarTamaño(ByVal form As Control, ByVal anchoAnt As Double, ByVal altoAnt As Double, ByVal anchoNuevo As Double, ByVal altoNuevo As Double, Optional ByVal grabarNuevoTamaño As Boolean = True)
        Dim difAncho As Double = If(anchoAnt = 0, 1, anchoNuevo / anchoAnt)
        Dim difAlto As Double = If(altoAnt = 0, 1, altoNuevo / altoAnt)
        ' prop averages both ratios and is capped at 1, so fonts shrink but never grow: 1024x768
        ' to 780x584 gives about 0.762 and 0.760, so prop is 0.761, while doubling the size gives
        ' prop 1.
        Dim prop As Double = Math.Min((difAlto + difAncho) / 2, 1)

        ' The form itself uses the raw per-axis ratios, not prop; Width and Height are Integer, so
        ' each product is rounded.
        form.Width = form.Width * difAncho
        form.Height = form.Height * difAlto
        CambiarTamañoHijos(form, difAncho, difAlto, prop)

        ' The saved values are form.Width and form.Height as read back after scaling, not the
        ' requested anchoNuevo and altoNuevo.
        If grabarNuevoTamaño Then CambiarTamaño(form.Width, form.Height)
    End Sub

    Private Sub CambiarTamañoHijos(ByVal padre As Control, ByVal difAncho As Double, ByVal difAlto As Double, ByVal prop As Double)
        For Each c As Control In padre.Controls
            ' A [KEEPSIZE] tag skips the control entirely, including its children, position and
            ' font.
            If c.Tag IsNot Nothing AndAlso c.Tag.ToString.Contains("[KEEPSIZE]") Then Continue For
            ' Children are scaled before their parent; their Left and Top are relative to the
            ' parent, so the same ratios keep the layout proportional.
            If c.HasChildren Then CambiarTamañoHijos(c, difAncho, difAlto, prop)
            c.Width = c.Width * difAncho
            c.Height = c.Height * difAlto
            c.Left = c.Left * difAncho
            c.Top = c.Top * difAlto
            ' Grid fonts are rebuilt from name and size only, so they come out in the regular
            ' style; Panel fonts are left untouched while their children are still scaled.
            If TypeOf c Is DataGridView Then
                Dim grid As DataGridView = c
                grid.ColumnHeadersDefaultCellStyle.Font = New Font(grid.ColumnHeadersDefaultCellStyle.Font.Name, CSng(grid.ColumnHeadersDefaultCellStyle.Font.Size * prop))
                grid.DefaultCellStyle.Font = New Font(grid.DefaultCellStyle.Font.Name, CSng(grid.DefaultCellStyle.Font.Size * prop))
            ElseIf Not TypeOf c Is Panel Then
                ' The new size multiplies the current one, so repeated reductions compound: two
                ' calls with prop 0.76 leave about 58% of the original size.
                c.Font = New Font(c.Font.Name, CSng(c.Font.Size * prop), c.Font.Style)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The video is opened only when its URL is non-empty and the web test succeeds; otherwise the
    ''' local HTML file is opened if it exists, and failing both a message is shown.
    ''' </summary>
    Public Sub AbrirAyuda(ByVal urlVideo As String, ByVal AyudaHtml As String)
        If urlVideo.Length > 0 AndAlso ExisteConexionInternet() Then
            Process.Start(urlVideo)
        ElseIf AyudaHtml.Length > 0 AndAlso IO.File.Exists(AyudaHtml) Then
            Process.Start(AyudaHtml)
        Else
            MsgBox("No se ha encontrado la ayuda", MsgBoxStyle.Information, "Ayuda")
        End If
    End Sub

    ''' <summary>
    ''' Replaces the stored size for the combined key; any database error is swallowed, so a failed
    ''' save leaves the previous row or no row at all.
    ''' </summary>
    Private Sub CambiarTamaño(ByVal ancho As Integer, ByVal alto As Integer)
        Dim SQL As String

        Dim Cursor As New OleDbCommand
        Try
            'Solo se guarda un tamaño por equipo: el que se lee después es el último grabado
            Cursor = New OleDbCommand("delete from PantallaUsuario where Proc_Id=?;", conex)
            Cursor.Parameters.AddWithValue("?", disk_id & Proc_Id)
            Cursor.ExecuteNonQuery()
            Cursor.Dispose()

            ' Positional insert: values must follow the table's column order, width, then height,
            ' then key.
            SQL = "insert into PantallaUsuario Values(?,?,?);"

            Cursor = New OleDbCommand(SQL, conex)
            Cursor.Parameters.AddWithValue("?", ancho)
            Cursor.Parameters.AddWithValue("?", alto)
            Cursor.Parameters.AddWithValue("?", disk_id & Proc_Id)

            Dim nRegistros As Integer = Cursor.ExecuteNonQuery()
        Catch ex As Exception

        End Try

        If Cursor IsNot Nothing Then
            Cursor.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' ancho and alto keep the caller's values when no row exists or the query fails; a NULL column
    ''' falls back to the primary screen's working area.
    ''' </summary>
    Public Sub ObtenerDimensiones(ByRef ancho As Integer, ByRef alto As Integer)
        Dim dr As DataTableReader = Nothing

        Try
            Dim sql As String = "select ancho,alto from PantallaUsuario where Proc_Id=?;"
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(sql, conex)
            da.SelectCommand.Parameters.AddWithValue("?", disk_id & Proc_Id)
            Dim dt As New DataTable
            Dim n As Integer = da.Fill(dt)
            dr = dt.CreateDataReader
            If dr.Read = True Then
                ancho = IIf(IsDBNull(dr.Item("ancho")), Screen.PrimaryScreen.WorkingArea.Width, dr.Item("ancho"))
                alto = IIf(IsDBNull(dr.Item("alto")), Screen.PrimaryScreen.WorkingArea.Height, dr.Item("alto"))
            End If
        Catch ex As Exception

        End Try

        If dr IsNot Nothing Then dr.Close()
    End Sub
    Public Sub ReducirResolucion(ByVal form As Control)
        Dim ap As Integer = form.Width
        Dim ah As Integer = form.Height
        Dim x As Integer
        Dim y As Integer
        ' At the minimum width or height the form jumps to the full working area, so repeated
        ' calls alternate between shrinking and restoring.
        If ap = form.MinimumSize.Width Or ah = form.MinimumSize.Height Then
            x = Screen.PrimaryScreen.WorkingArea.Width
            y = Screen.PrimaryScreen.WorkingArea.Height
        Else
            ' Otherwise each side shrinks to 76%, clamped to MinimumSize: 1000x700 becomes
            ' 760x532.
            x = ap * 0.76 'desde 1024 se pasa a 780 se multiplica Width del form por 0.76
            y = ah * 0.76 'desde 768 se pasa a 584 se multiplica Height del form por 0.76
            If x < form.MinimumSize.Width Then x = form.MinimumSize.Width
            If y < form.MinimumSize.Height Then y = form.MinimumSize.Height
        End If
        CambiarTamaño(form, ap, ah, x, y, True)
    End Sub
    ''' <summary>
    ''' Returns True only when GetResponse succeeds; any exception, including timeouts and HTTP
    ''' error statuses, gives False, and the call blocks until one of these happens.
    ''' </summary>
    Public Function ExisteConexionInternet() As Boolean
        Dim request As System.Net.WebRequest
        Dim uri As New Uri("http://www.google.com.co")
        ' Create the web request 

        request = System.Net.WebRequest.Create(uri)

        Try
            Dim Response As System.Net.WebResponse = request.GetResponse()
            Response.Close()
            request = Nothing
            Return True
        Catch ex As Exception
            request = Nothing
            Return False
        End Try

    End Function

End Class
