' Scales the form's layout when the user drags it to a new size or its window state changes,
' answers three zoom-button clicks, loads a translation language from the database and reads two
' values from a second database. RememberSize stores the size at the start of a drag in
' _savedWidth and _savedHeight. Both scaling handlers put the form back to that saved size, pass
' saved and reached sizes to _resizer.CambiarTamaño, then keep the resulting size as the next
' baseline.
Partial Class frm_General
    Inherits System.Windows.Forms.Form

    Private Sub RememberSize(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        _savedWidth = Me.Width
        _savedHeight = Me.Height
    End Sub

    ''' <summary>
    ''' Here oldWidth and oldHeight hold the size the user dragged to, read before the form is set
    ''' back to the saved size, so CambiarTamaño gets both sizes.
    ''' </summary>
    Private Sub ScaleFormToSavedSize(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        Dim oldWidth As Double = Me.Width
        Dim oldHeight As Double = Me.Height
        Me.Width = CInt(_savedWidth)
        Me.Height = CInt(_savedHeight)
        _resizer.CambiarTamaño(Me, _savedWidth, _savedHeight, oldWidth, oldHeight, EmbeddedData.EmbeddedDataReader.ReadInt32(24200) <> 0)
        ' Storing the size CambiarTamaño leaves means the next drag or state change scales from it
        ' rather than from an earlier size.
        _savedWidth = Me.Width
        _savedHeight = Me.Height
    End Sub

    ''' <summary>
    ''' Resize fires on every size change, so scaling runs only when WindowState equals the stored
    ''' value; it then repeats the ResizeEnd steps.
    ''' </summary>
    Private Sub ScaleOnWindowStateChange(sender As Object, e As EventArgs) Handles Me.Resize
        If CInt(WindowState) = EmbeddedData.EmbeddedDataReader.ReadInt32(24204) Then
            Dim oldWidth As Double = Me.Width
            Dim oldHeight As Double = Me.Height
            Me.Width = CInt(_savedWidth)
            Me.Height = CInt(_savedHeight)
            _resizer.CambiarTamaño(Me, _savedWidth, _savedHeight, oldWidth, oldHeight, EmbeddedData.EmbeddedDataReader.ReadInt32(24208) <> 0)
            _savedWidth = Me.Width
            _savedHeight = Me.Height
        End If
    End Sub

    Private Sub ReduceResolution(sender As Object, e As EventArgs) Handles fr_Zoom1.Click
        _resizer.ReducirResolucion(Me)
    End Sub

    Private Sub ColorizeForm(sender As Object, e As EventArgs) Handles fr_Zoom2.Click
        ' The colour index is advanced first, so each click colours the form with the index that
        ' click produced.
        _colorHelper.AumentarIndicecol()
        _colorHelper.ColorearFormulario(Me)
    End Sub

    Private Sub DoNothing(sender As Object, e As EventArgs) Handles fr_Zoom3.Click
    End Sub

    ''' <summary>
    ''' The language starts as the default, and only a first result row with a non-null column
    ''' replaces it.
    ''' </summary>
    Private Sub LoadLanguage()
        Dim conexion As New Utilidades.ConexionBD(_connection)
        _translationLanguage = EmbeddedData.StringTable.GetString(418)
        Dim reader As System.Data.DataTableReader = conexion.ConsultaBD_DataTableReader(EmbeddedData.StringTable.GetString(1532))
        If reader.Read() Then _translationLanguage = CStr(IIf(IsDBNull(reader(EmbeddedData.StringTable.GetString(1587))), EmbeddedData.StringTable.GetString(418), reader(EmbeddedData.StringTable.GetString(1587))))
        reader.Close()
        ' Translation runs only when a language other than the default was found; an empty
        ' result or a NULL column keeps the default and skips it.
        If _translationLanguage <> EmbeddedData.StringTable.GetString(418) Then
            _languages = New Utilidades.Idiomas()
            _languages.TraducirFormulario(_connection, Me)
        End If
    End Sub

    ''' <summary>
    ''' Both outputs stay empty strings when the query returns no row. The method opens its own
    ''' connection to a database found in the application's startup folder, and Using disposes that
    ''' connection even if the query throws.
    ''' </summary>
    Public Sub ObtenerDisco_Procesador(ByRef disco As String, ByRef procesador As String)
        disco = ""
        procesador = ""
        Dim connectionString As String = EmbeddedData.StringTable.GetString(1050) & System.Windows.Forms.Application.StartupPath & EmbeddedData.StringTable.GetString(1143)
        Using connection As New System.Data.OleDb.OleDbConnection(connectionString)
            connection.Open()
            Dim conexion As New Utilidades.ConexionBD(connection)
            Dim reader As System.Data.DataTableReader = conexion.ConsultaBD_DataTableReader(EmbeddedData.StringTable.GetString(1449))
            If reader.Read() Then
                disco = CStr(reader(EmbeddedData.StringTable.GetString(1510)))
                procesador = CStr(reader(EmbeddedData.StringTable.GetString(1521)))
            End If
            reader.Close()
        End Using
    End Sub

End Class
