' Drives the section form's edit workflow: proposing a free code for a new section, entering
' change mode, saving, marking a section deleted and searching. LoadInitialCode derives the next
' section id and a starting code from queries, then steps the code forward while
' FindSectionIdByCode reports it held by another row. ModoCambios shows the confirm panel and sets
' _editMode, and OnSaveClick dispatches on that mode to guardar_datos or MarkSectionDeleted, each
' of which reloads and redisplays through LoadSections and MostrarSeccion. FindSectionIdByCode
' excludes _currentSectionId, so that id must be set before any code check. Option Compare Text
' makes string comparisons here, including the _editMode Select Case, case-insensitive.
Option Compare Text

Imports EmbeddedResources

Namespace Secciones
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    Private Sub LoadInitialCode()

        Dim sqlUltimoId As String = EmbeddedStringReader.ReadString(1148)

        Dim rs As DataTableReader = _dbConnection.ConsultaBD_DataTableReader(sqlUltimoId)

        If rs.Read = True Then
            ' A DBNull result counts as 0 before adding one, so a read value of 41 gives id 42 and
            ' a null gives 1. The Else branch gives the same 1 when no row comes back.
            _currentSectionId = Long.Parse(CStr(IIf(IsDBNull(rs.Item(EmbeddedStringReader.ReadString(1225))), 0, rs.Item(EmbeddedStringReader.ReadString(1225))))) + 1
        Else
            _currentSectionId = 1
        End If

        Dim sql As String = EmbeddedStringReader.ReadString(1232)

        ' The lowercased connection string is checked for either of two stored markers, and a
        ' match swaps in an alternative query for the starting code.
        If LCase(MainConnection.ConnectionString).Contains(EmbeddedStringReader.ReadString(1436)) _
        Or LCase(MainConnection.ConnectionString).Contains(EmbeddedStringReader.ReadString(1445)) Then
            sql = EmbeddedStringReader.ReadString(1460)
        End If

        rs = _dbConnection.ConsultaBD_DataTableReader(sql)

        If rs.Read = True Then
            ' A non-numeric or missing value falls back to the stored default code instead of
            ' doing arithmetic on it.
            If IsNumeric(rs.Item(EmbeddedStringReader.ReadString(1688))) = False Then
                txtcodigo.Text = EmbeddedStringReader.ReadString(1697)
            Else
                ' The numeric value is added to a stored offset through late binding, and the sum
                ' is written back as text.
                txtcodigo.Text = rs.Item(EmbeddedStringReader.ReadString(1688)) + EmbeddedDataReader.ReadInt32(224)
            End If
        Else
            txtcodigo.Text = EmbeddedStringReader.ReadString(1697)
        End If

        ' An empty result also gets the default code, so the duplicate check below always has a
        ' value to test.
        If txtcodigo.Text = "" Then txtcodigo.Text = EmbeddedStringReader.ReadString(1697)

        Dim lCod As Long
        ' This lookup depends on _currentSectionId from above, because the query leaves that row
        ' out.
        lCod = FindSectionIdByCode(txtcodigo.Text)

        ' lCod is either the ID of another section that holds this code or the fallback from
        ' FindSectionIdByCode.
        If lCod > EmbeddedDataReader.ReadInt32(236) Then

            ' The first candidate after a clash is the clashing section's id, used as a code.
            txtcodigo.Text = lCod

            ' The candidate is increased by stored steps and rechecked until the lookup no longer
            ' reports another section holding it.
            If FindSectionIdByCode(txtcodigo.Text) > EmbeddedDataReader.ReadInt32(240) Then
                Dim contador As Long
                contador = lCod + EmbeddedDataReader.ReadInt32(244)
                txtcodigo.Text = contador
                While FindSectionIdByCode(txtcodigo.Text) > EmbeddedDataReader.ReadInt32(252)
                    contador = contador + EmbeddedDataReader.ReadInt32(248)
                    txtcodigo.Text = contador
                End While
            End If

        End If

    End Sub


    Private Function FindSectionIdByCode(ByVal codigo As String) As Long

        Dim dr As DataTableReader
        ' Quotes in the code are doubled before concatenation. The id is inserted as a number, so
        ' the current section never matches itself.
        dr = _dbConnection.ConsultaBD_DataTableReader(EmbeddedStringReader.ReadString(1700) & codigo.Replace("'", "''") & EmbeddedStringReader.ReadString(1801) & _currentSectionId & EmbeddedStringReader.ReadString(1834))
        ' This stored default is returned when no row matches, and callers compare against it to
        ' tell a free code from a taken one.
        Dim ID As Long = EmbeddedDataReader.ReadInt32(280)
        If dr.Read Then
            ID = dr.Item(EmbeddedStringReader.ReadString(870))
        End If
        ' The reader is closed before returning because this method is called repeatedly inside
        ' the code-search loop.
        dr.Close()

        Return ID

    End Function

    Private Sub ClearFields()
        txtnombre.Text = ""
        ' The code box and the position label are reset to the same stored string.
        txtcodigo.Text = EmbeddedStringReader.ReadString(953)
        lblPos.Text = EmbeddedStringReader.ReadString(953)
        cmdColor.Tag = ""
        cmdColor.BackColor = Color.Transparent
    End Sub

    Private Sub ApplyFocusColor(sender As Object, e As EventArgs) Handles txtnombre.GotFocus, txtcodigo.GotFocus
        ' sender is late-bound, so the one handler colours whichever text box received focus.
        sender.BackColor = FormColorizer.ObtenerColor_Foco
    End Sub

    Private Sub ApplyTextBoxColor(sender As Object, e As EventArgs) Handles txtnombre.LostFocus, txtcodigo.LostFocus
        sender.BackColor = FormColorizer.ObtenercolorTextBox
    End Sub

    Private Sub RefreshMode(sender As Object, e As EventArgs) Handles txtnombre.TextChanged, txtcodigo.TextChanged
        ' Change mode starts only when both RestrictModify and TrackChanges are true.
        If RestrictModify Then If TrackChanges = True Then ModoCambios()
    End Sub

    Public Sub ModoCambios()

        ' The panel is placed at stored coordinates and given the button frame's size so that it
        ' covers that frame.
        fm_boton.Top = EmbeddedDataReader.ReadInt32(300)
        fm_boton.Left = EmbeddedDataReader.ReadInt32(304)
        fm_boton.Size = fr_botones.Size

        fm_boton.Visible = True

        ' An existing mode is kept, so an insert started earlier is not turned into an edit by
        ' typing.
        If _editMode = "" Then
            _editMode = EmbeddedStringReader.ReadString(1892)
        End If

    End Sub

    Private Sub OnCancelClick(sender As Object, e As EventArgs) Handles cmdCancelar.Click

        RefreshSectionView()
        ' Cancelling restores the form's restriction flag, so later typing can enter change mode
        ' again.
        RestrictModify = FormColorizer.ObtenerRestriccionModificar(Me.Name)

    End Sub

    Private Sub RefreshSectionView()

        fm_boton.Visible = False
        MostrarSeccion()

    End Sub

    Private Sub OnSaveClick(sender As Object, e As EventArgs) Handles cmdAceptar.Click

        ' The lookup runs before the mode switch, and only the insert and edit branches use it to
        ' reject a code held by another section.
        Dim Cod As Long = FindSectionIdByCode(txtcodigo.Text)

        Select Case _editMode

            Case EmbeddedStringReader.ReadString(1137)
                If Cod = EmbeddedDataReader.ReadInt32(336) Then
                    If guardar_datos() Then
                        RefreshSectionView()
                        RestrictModify = FormColorizer.ObtenerRestriccionModificar(Me.Name)
                    End If
                Else
                    ' Str puts a leading space before positive numbers, and that text is passed on
                    ' to look up the name of the section holding the code.
                    MsgBox(EmbeddedStringReader.ReadString(1928) & obtenernomSeccionXCodigo(Str(Cod)), CType(EmbeddedDataReader.ReadInt32(340), MsgBoxStyle), EmbeddedStringReader.ReadString(2047))
                End If
            Case EmbeddedStringReader.ReadString(1892)
                If Cod = EmbeddedDataReader.ReadInt32(344) Then
                    ' Unlike the insert branch, a successful edit leaves RestrictModify as it was.
                    If guardar_datos() Then RefreshSectionView()
                Else
                    MsgBox(EmbeddedStringReader.ReadString(1928) & obtenernomSeccionXCodigo(Str(Cod)), CType(EmbeddedDataReader.ReadInt32(348), MsgBoxStyle), EmbeddedStringReader.ReadString(2047))
                End If
            Case EmbeddedStringReader.ReadString(1911)
                MarkSectionDeleted()
                RefreshSectionView()
        End Select

    End Sub

    Private Sub OnDeleteClick(sender As Object, e As EventArgs) Handles cmdEliminar.Click

        ' One licence type opens a modal notice instead of entering delete mode.
        Select Case CStr(LicenseManager.ObtenerTipoLic())

            Case EmbeddedStringReader.ReadString(2080)

                Dim f As New Avisos.frmModCaducado(MainConnection, DiskName, ProcName, FormResizer, TranslationLanguage)

                f.ShowDialog()

            Case Else

                ModoCambios()

                ' This is set after ModoCambios, which fills _editMode only when it is
                ' empty, so delete mode always replaces the earlier mode here.
                _editMode = EmbeddedStringReader.ReadString(1911)
                lblMensajeEliminar.Visible = True

        End Select

    End Sub

    Public Function guardar_datos() As Boolean

        Dim sql As String = ""
        ' The result is True only after ValidateName passes and the data is reloaded.
        guardar_datos = False


        If ValidateName() = True Then

            ' Each field fragment is appended with the same stored separator. Only the name and
            ' the code have their quotes doubled here.
            sql = sql & EmbeddedStringReader.ReadString(2083) & _currentSectionId & EmbeddedStringReader.ReadString(2098)
            sql = sql & EmbeddedStringReader.ReadString(2101) & txtcodigo.Text.Replace("'", "''") & EmbeddedStringReader.ReadString(2098)
            sql = sql & EmbeddedStringReader.ReadString(2130) & txtnombre.Text.Replace("'", "''") & EmbeddedStringReader.ReadString(2098)
            sql = sql & EmbeddedStringReader.ReadString(2145) & cmdColor.Tag & EmbeddedStringReader.ReadString(2098)
            sql = sql & EmbeddedStringReader.ReadString(2158) & lblPos.Text & EmbeddedStringReader.ReadString(2098)


            ' Only the insert path appends the extra clause. The update path filters on
            ' _currentSectionId and adds _currentDescription while a migration is pending.
            If _editMode = EmbeddedStringReader.ReadString(1137) Then
                sql += EmbeddedStringReader.ReadString(2177)

                _dbConnection.Insert_BD_Local(EmbeddedStringReader.ReadString(2204), sql, _migrationStore, _migrationPending, "")

            ElseIf _editMode = EmbeddedStringReader.ReadString(1892) Then

                _dbConnection.Update_BD_Local(EmbeddedStringReader.ReadString(2204), sql, _migrationStore, _migrationPending, EmbeddedStringReader.ReadString(2219) & _currentSectionId & IIf(_migrationPending, EmbeddedStringReader.ReadString(2238) & _currentDescription & EmbeddedStringReader.ReadString(831), ""), EmbeddedDataReader.ReadInt32(384) <> 0, CStr(EmbeddedDataReader.ReadInt32(388)), EmbeddedStringReader.ReadString(2269), "", _authorEmployeeCode)

            End If

            ' Reloading, then locating the saved code, then displaying keeps the view on the row
            ' that was just written.
            LoadSections()
            BuscarEnTabla(txtcodigo.Text)
            MostrarSeccion()

            guardar_datos = True

        End If

    End Function

    Public Function BuscarEnTabla(codigo As String) As Boolean
        BuscarEnTabla = False

        ' Resetting the index to 0 means an empty code or an empty table shows the first row.
        ' Those cases return True, while a successful lookup leaves the result False.
        _currentIndex = 0

        If codigo = String.Empty Then
            Return True
        ElseIf SectionDataSet.Tables(EmbeddedStringReader.ReadString(851)).Rows.Count = 0 Then
            Return True
        Else
            ' The filter is the stored prefix joined to the code. If nothing matches, indexing
            ' element 0 of the empty result throws.
            _currentIndex = SectionDataSet.Tables(EmbeddedStringReader.ReadString(851)).Rows.IndexOf(SectionDataSet.Tables(EmbeddedStringReader.ReadString(851)).Select(EmbeddedStringReader.ReadString(2310) & codigo)(0))
        End If

    End Function

    Private Sub MarkSectionDeleted()

        Dim sqlinsertar As String

        ' The section is changed with an update that writes a stored value, not removed, and the
        ' update is limited to _currentSectionId.
        sqlinsertar = EmbeddedStringReader.ReadString(2329) & EmbeddedDataReader.ReadInt32(428) & EmbeddedStringReader.ReadString(2098)

        _dbConnection.Update_BD_Local(EmbeddedStringReader.ReadString(2204), sqlinsertar, _migrationStore, _migrationPending, EmbeddedStringReader.ReadString(2219) & _currentSectionId, EmbeddedDataReader.ReadInt32(432) <> 0, CStr(EmbeddedDataReader.ReadInt32(436)), "", "", _authorEmployeeCode)
        LoadSections()
        MostrarSeccion()

    End Sub


    Private Sub OnSearchClick(sender As Object, e As EventArgs) Handles cmdBuscar.Click

        Dim valor_ As String
        Dim buscador As New Buscar.Secciones

        valor_ = buscador.Buscar(MainConnection)

        ' Only a result that differs from the stored string is used to move to a section.
        If valor_ <> EmbeddedStringReader.ReadString(2344) Then

            ' The result is split on the same separator used in the SQL fragments, and the first
            ' field is the code passed to BuscarEnTabla.
            Dim valor = Split(valor_, EmbeddedStringReader.ReadString(2098))(0)
            Dim id = Split(valor_, EmbeddedStringReader.ReadString(2098))(1)

            BuscarEnTabla(valor)
            MostrarSeccion()

        End If

    End Sub

End Class
End Namespace
