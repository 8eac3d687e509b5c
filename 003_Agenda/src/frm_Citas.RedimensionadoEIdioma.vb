' Keeps the form's controls scaled to its size, recolours it, translates it and reads hardware
' values from a local database. ResizeBegin records the form's size in SavedWidth and SavedHeight.
' ResizeEnd, and Resize when WindowState matches an embedded value, restore that saved size, then
' pass the old and new dimensions to _resizer. Each resize then stores the resulting size for the
' next one, so the saved fields must be set before a resize ends.
Partial Class frm_Citas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Captures the size before the user drags, so ResizeForm can scale from it.
    ''' </summary>
    Private Sub SaveSize(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        SavedWidth = Me.Width
        SavedHeight = Me.Height
    End Sub

    ''' <summary>
    ''' Resets the form to the saved size before scaling so the resizer starts from the original
    ''' layout. For example, with a saved size of 800x600 and a drag to 1000x600, the form returns
    ''' to 800x600 and CambiarTamaño receives 800, 600, 1000, 600.
    ''' </summary>
    Private Sub ResizeForm(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        Dim currentWidth As Double = Me.Width
        Dim currentHeight As Double = Me.Height
        Me.Width = CInt(SavedWidth)
        Me.Height = CInt(SavedHeight)
        _resizer.CambiarTamaño(Me, SavedWidth, SavedHeight, currentWidth, currentHeight, EmbeddedData.EmbeddedDataReader.ReadInt32(21504) <> 0)
        SavedWidth = Me.Width
        SavedHeight = Me.Height
    End Sub

    Private Sub ResizeWhenMaximized(sender As Object, e As EventArgs) Handles Me.Resize
        ' Resize fires on every size change, but this block runs only for one WindowState value
        ' and uses the same restore-then-scale steps.
        If CInt(WindowState) = EmbeddedData.EmbeddedDataReader.ReadInt32(21508) Then
            Dim currentWidth As Double = Me.Width
            Dim currentHeight As Double = Me.Height
            Me.Width = CInt(SavedWidth)
            Me.Height = CInt(SavedHeight)
            _resizer.CambiarTamaño(Me, SavedWidth, SavedHeight, currentWidth, currentHeight, EmbeddedData.EmbeddedDataReader.ReadInt32(21512) <> 0)
            SavedWidth = Me.Width
            SavedHeight = Me.Height
        End If
    End Sub

    Private Sub ReduceResolution(sender As Object, e As EventArgs) Handles fr_Zoom1.Click
        _resizer.ReducirResolucion(Me)
    End Sub

    Private Sub IncrementColumnAndColorize(sender As Object, e As EventArgs) Handles fr_Zoom2.Click
        ' The colour index advances before the repaint, so each click applies the next colour.
        _colorizer.AumentarIndicecol()
        _colorizer.ColorearFormulario(Me)
    End Sub

    Private Sub DoNothing(sender As Object, e As EventArgs) Handles fr_Zoom3.Click
    End Sub

    Private Sub LoadLanguage()
        Dim oBD As New Utilidades.ConexionBD(_mainConnection)
        ' Starts from a default value so a missing row leaves it unchanged.
        TranslationLanguage = EmbeddedData.StringTable.GetString(418)
        Dim oReader As System.Data.DataTableReader = oBD.ConsultaBD_DataTableReader(EmbeddedData.StringTable.GetString(1532))
        ' TranslationLanguage keeps the default when there is no row or the column is DBNull.
        If oReader.Read Then TranslationLanguage = CStr(IIf(IsDBNull(oReader(EmbeddedData.StringTable.GetString(1587))), EmbeddedData.StringTable.GetString(418), oReader(EmbeddedData.StringTable.GetString(1587))))
        oReader.Close()
        ' Masking with &HFFFFFFFFL makes a StrComp result of -1 become 4294967295, so "less than"
        ' also counts as greater than the threshold.
        If (StrComp(TranslationLanguage, EmbeddedData.StringTable.GetString(418), If(EmbeddedData.EmbeddedDataReader.ReadInt32(21516) <> 0, CompareMethod.Text, CompareMethod.Binary)) And &HFFFFFFFFL) > (EmbeddedData.EmbeddedDataReader.ReadInt32(21520) And &HFFFFFFFFL) Then
            LanguageHelper = New Utilidades.Idiomas()
            LanguageHelper.TraducirFormulario(_mainConnection, Me)
        End If
    End Sub

    Sub ObtenerDisco_Procesador(ByRef disco As String, ByRef procesador As String)
        ' The outputs are cleared first, so callers get empty strings when the table has no rows.
        disco = ""
        procesador = ""

        Dim strConnection As String
        Dim Conn As OleDb.OleDbConnection

        ' The database file is resolved two folders above the startup folder.
        strConnection = "Provider=" & proveedor & ";" &
              "Data Source=" & Application.StartupPath & "\..\..\BD\hc.FDB;uid=;pwd="
        Conn = New OleDb.OleDbConnection(strConnection)
        ' Using closes the connection even if the query throws; only the first row is read.
        Using Conn
            Conn.Open()

            Dim sSQL As String
            Dim oBD As New Utilidades.ConexionBD(Conn)

            Dim oReader As System.Data.DataTableReader

            sSQL = "select * from NBTG_NUMERO_SERIE"
            oReader = oBD.ConsultaBD_DataTableReader(sSQL)
            If oReader.Read Then
                disco = oReader("Disco")
                procesador = oReader("Procesador")
            End If
            oReader.Close()
        End Using

    End Sub
End Class
