' Loads a set of section records from the database into the main form and lets the user move
' between them, view help, open regional settings or start a new record. On load the handler
' creates the connection and the license helper, then PantallaInicial runs the migration lookup,
' the settings queries, LoadSections and MostrarSeccion in that order. The navigation handlers
' change _currentIndex, compare it with the row count or a fixed bound, and call MostrarSeccion to
' copy that row into the controls. MostrarSeccion sets TrackChanges before and after filling the
' controls, and OnEditCheck reads that flag to decide whether a position change calls ModoCambios.
Imports Utilidades
Imports EmbeddedResources

Namespace Secciones
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    Public Sub CargarDatosMigracion()

        ' Both fields get defaults before the query, so they keep these values if it returns no
        ' row or the status value matches none of the cases below.
        Me._migrationStore = ""
        Me._migrationPending = EmbeddedDataReader.ReadInt32(0) <> 0

        Dim data As DataTableReader
        data = _dbConnection.ConsultaBD_DataTableReader(EmbeddedStringReader.ReadString(142))
        ' Only the first row is read.
        If data.Read Then
            ' A null status is handled as its own case before any string comparison.
            If IsDBNull(data.Item(EmbeddedStringReader.ReadString(235))) Then
                _migrationPending = EmbeddedDataReader.ReadInt32(4) <> 0
                _migrationStore = ""
            Else
                ' These three checks are separate Ifs, not ElseIf, and each reads the column
                ' again; a value that matches none of them leaves the defaults from the start of
                ' the method.
                If data.Item(EmbeddedStringReader.ReadString(235)) = "" Then
                    _migrationPending = EmbeddedDataReader.ReadInt32(12) <> 0
                    _migrationStore = ""
                End If
                If data.Item(EmbeddedStringReader.ReadString(235)) = EmbeddedStringReader.ReadString(258) Then
                    _migrationPending = EmbeddedDataReader.ReadInt32(20) <> 0
                    ' The store column is copied only for the two recognised status values; every
                    ' other case leaves _migrationStore empty.
                    _migrationStore = data.Item(EmbeddedStringReader.ReadString(261))
                End If
                If data.Item(EmbeddedStringReader.ReadString(235)) = EmbeddedStringReader.ReadString(286) Then
                    _migrationPending = EmbeddedDataReader.ReadInt32(28) <> 0
                    _migrationStore = data.Item(EmbeddedStringReader.ReadString(261))
                End If
            End If
        End If
    End Sub

    Private Sub OnExitClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_Salir.Click
        ' The shared reference is cleared before closing, so it does not point to a closed form.
        frm_Principal.SharedInstance = Nothing

        Me.Close()
    End Sub

    Private Sub OnFormLoad(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The connection is created first because the license helper and every query in
        ' PantallaInicial use _dbConnection.
        _dbConnection = New ConexionBD(MainConnection)
        LicenseManager = New Utilidades.Utilidades1(_dbConnection, DiskName, ProcName, _databaseName, Application.StartupPath)
        PantallaInicial()

    End Sub

    Public Sub PantallaInicial()

        ButtonBorderColor = FormColorizer.ObtenerColor_MarcoBoton

        CargarDatosMigracion()
        CargarDatosIniciales()
        LoadSections()
        MostrarSeccion()

        If _databaseName.Contains(EmbeddedStringReader.ReadString(289)) Then
            ' Frame4's visibility changes only when the database name contains this text;
            ' otherwise it keeps its existing setting.
            Me.Frame4.Visible = EmbeddedDataReader.ReadInt32(32) <> 0
        End If
    End Sub

    Public Sub CargarDatosIniciales()
        Dim dr As DataTableReader
        dr = _dbConnection.ConsultaBD_DataTableReader(EmbeddedStringReader.ReadString(296))
        If dr.Read Then
            ' IIf evaluates both of its branches every time, and the selected Boolean is then
            ' stored.
            Me._adminFlag = IIf(dr.Item(EmbeddedStringReader.ReadString(432)) = EmbeddedDataReader.ReadInt32(36), EmbeddedDataReader.ReadInt32(44) <> 0, EmbeddedDataReader.ReadInt32(48) <> 0)
            Me._allowEditFlag = IIf(dr.Item(EmbeddedStringReader.ReadString(449)) = EmbeddedDataReader.ReadInt32(52), EmbeddedDataReader.ReadInt32(60) <> 0, EmbeddedDataReader.ReadInt32(64) <> 0)
            ' When the column is null, a fixed value from EmbeddedDataReader becomes the item
            ' limit.
            Me._itemLimit = IIf(IsDBNull(dr.Item(EmbeddedStringReader.ReadString(470))), EmbeddedDataReader.ReadInt32(68), dr.Item(EmbeddedStringReader.ReadString(470)))
        End If

        dr = _dbConnection.ConsultaBD_DataTableReader(EmbeddedStringReader.ReadString(495))
        If dr.Read Then
            Me._isLegacyRecord = dr.Item(EmbeddedStringReader.ReadString(627))
            Me._legacyNote = IIf(IsDBNull(dr.Item(EmbeddedStringReader.ReadString(658))), EmbeddedStringReader.ReadString(689), dr.Item(EmbeddedStringReader.ReadString(658)))
        End If
        ' The query text is built around _connectionKey, and only the first row's employee code is
        ' kept.
        dr = _dbConnection.ConsultaBD_DataTableReader(EmbeddedStringReader.ReadString(706) & _connectionKey & EmbeddedStringReader.ReadString(831))
        If dr.Read Then
            Me._authorEmployeeCode = dr.Item(EmbeddedStringReader.ReadString(834))
        End If

    End Sub

    Public Sub MostrarSeccion()

        ' OnEditCheck calls ModoCambios only while TrackChanges is True, so the value set here and
        ' the one set after the row is copied decide whether the lblPos change below counts as an
        ' edit.
        TrackChanges = EmbeddedDataReader.ReadInt32(72) <> 0
        If SectionDataSet.Tables(EmbeddedStringReader.ReadString(851)).Rows.Count > EmbeddedDataReader.ReadInt32(76) Then
            Dim registro As DataRow
            ' _currentIndex is used directly as the row index, so it must lie between 0 and the
            ' row count minus one, or the Rows indexer throws.
            registro = SectionDataSet.Tables(EmbeddedStringReader.ReadString(851)).Rows(CInt(_currentIndex))
            Me._currentSectionId = registro(EmbeddedStringReader.ReadString(870))
            ' Null columns become empty text, so fields from the previously shown row are
            ' overwritten rather than left in place.
            Me.txtcodigo.Text = IIf(IsDBNull(registro.Item(EmbeddedStringReader.ReadString(883))), "", registro.Item(EmbeddedStringReader.ReadString(883)))
            Me.txtnombre.Text = IIf(IsDBNull(registro.Item(EmbeddedStringReader.ReadString(910))), "", registro.Item(EmbeddedStringReader.ReadString(910)))
            Me._currentDescription = IIf(IsDBNull(registro.Item(EmbeddedStringReader.ReadString(923))), "", registro.Item(EmbeddedStringReader.ReadString(923)))
            lblPos.Text = IIf(IsDBNull(registro.Item(EmbeddedStringReader.ReadString(936))), EmbeddedStringReader.ReadString(953), registro.Item(EmbeddedStringReader.ReadString(936)))
            ' The colour button is reset first, so a row without a colour does not keep the
            ' previous row's colour.
            Me.cmdColor.Tag = ""
            Me.cmdColor.BackColor = Color.Transparent
            If If(IsDBNull(registro.Item(EmbeddedStringReader.ReadString(956))), 1, 0) = EmbeddedDataReader.ReadInt32(80) Then
                If registro.Item(EmbeddedStringReader.ReadString(956)).ToString.Length > EmbeddedDataReader.ReadInt32(84) Then
                    ' A fixed-length prefix of the format column chooses how the colour column is
                    ' read: as an ARGB integer or as an OLE colour. Both conversions turn the
                    ' column's text into a number.
                    If StrComp(registro.Item(EmbeddedStringReader.ReadString(956)).ToString.Substring(EmbeddedDataReader.ReadInt32(88), EmbeddedDataReader.ReadInt32(92)), EmbeddedStringReader.ReadString(967)) = EmbeddedDataReader.ReadInt32(100) Then
                        Me.cmdColor.BackColor = Color.FromArgb(registro.Item(EmbeddedStringReader.ReadString(970)).ToString)
                    Else
                        Me.cmdColor.BackColor = ColorTranslator.FromOle(registro.Item(EmbeddedStringReader.ReadString(970)).ToString)
                    End If
                    ' Tag keeps the raw colour value, not the resulting Color.
                    Me.cmdColor.Tag = registro.Item(EmbeddedStringReader.ReadString(970))
                End If
            End If
            registro = Nothing
        End If
        TrackChanges = EmbeddedDataReader.ReadInt32(104) <> 0
        ' Clearing _editMode means any record just shown is no longer being added.
        Me._editMode = ""

    End Sub
    ''' <summary>
    ''' This handler fires on every change to lblPos, including changes made by MostrarSeccion and
    ''' the position buttons.
    ''' </summary>
    Private Sub OnEditCheck(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblPos.TextChanged
        If RestrictModify Then
            If TrackChanges Then
                ModoCambios()
            End If
        End If
    End Sub

    Private Sub OnNavigateForward(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bt_botonSig.Click
        ' Val reads only the leading number, so "3abc" gives 3 and non-numeric text gives 0; the
        ' sum is written back as text.
        lblPos.Text = Val(lblPos.Text) + EmbeddedDataReader.ReadDouble(108)
        bt_botonAnt.Visible = EmbeddedDataReader.ReadInt32(116) <> 0
    End Sub
    Private Sub OnNavigateBack(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bt_botonAnt.Click
        lblPos.Text = Val(lblPos.Text) - EmbeddedDataReader.ReadDouble(120)

        ' The back button's visibility changes only when the new position falls below this bound.
        If Val(lblPos.Text) < EmbeddedDataReader.ReadDouble(128) Then
            bt_botonAnt.Visible = EmbeddedDataReader.ReadInt32(136) <> 0
        End If
    End Sub

    Private Sub OnHelpClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_Ayuda.Click
        Dim strTituloAyuda As String
        strTituloAyuda = ""
        ' StrComp returns -1, 0 or 1, so this matches a single comparison outcome; in every other
        ' case the help title stays empty.
        If StrComp(_databaseName, EmbeddedStringReader.ReadString(981)) = EmbeddedDataReader.ReadInt32(144) Then
            strTituloAyuda = EmbeddedStringReader.ReadString(1004)
        End If
        ' The help path is the startup folder, a fixed segment, the lower-cased title with a
        ' substring removed, and a suffix. Replace returns only the text from its start position
        ' onward.
        Me.FormResizer.AbrirAyuda(strTituloAyuda, Application.StartupPath + EmbeddedStringReader.ReadString(1091) + LCase(Replace(Me.lblTitulo.Text, EmbeddedStringReader.ReadString(1108), "", EmbeddedDataReader.ReadInt32(148), EmbeddedDataReader.ReadInt32(152), CType(EmbeddedDataReader.ReadInt32(156), CompareMethod))) + EmbeddedStringReader.ReadString(1111))

    End Sub
    Private Sub OnRegionalConfigClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Bandera.Click
        ' The settings form opens without blocking, so each click opens another instance.
        Dim frm As New ConfRegional.frm_Principal(MainConnection, DiskName, ProcName, FormResizer, TranslationLanguage)
        frm.Show()

    End Sub

    Private Sub OnNavigateNext(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSiguiente.Click
        _currentIndex = _currentIndex + EmbeddedDataReader.ReadInt32(160)
        ' After the step, the index is compared with the row count and, in the matching case,
        ' reset to the count minus a fixed value before the row is shown.
        If If(_currentIndex < SectionDataSet.Tables(EmbeddedStringReader.ReadString(851)).Rows.Count, 1, 0) = EmbeddedDataReader.ReadInt32(164) Then
            _currentIndex = SectionDataSet.Tables(EmbeddedStringReader.ReadString(851)).Rows.Count - EmbeddedDataReader.ReadInt32(168)
        End If
        MostrarSeccion()

    End Sub
    Private Sub OnNavigateLast(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUltimo.Click
        ' The index is set from the row count alone, with no separate check for an empty table.
        _currentIndex = SectionDataSet.Tables(EmbeddedStringReader.ReadString(851)).Rows.Count - EmbeddedDataReader.ReadInt32(172)
        MostrarSeccion()

    End Sub
    Private Sub OnNavigatePrevious(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnterior.Click
        _currentIndex = _currentIndex - EmbeddedDataReader.ReadInt32(176)
        ' The comparison is turned into 1 or 0 and checked against a fixed value; in the matching
        ' case the index is reset to a fixed start.
        If If(_currentIndex > EmbeddedDataReader.ReadInt32(180), 1, 0) = EmbeddedDataReader.ReadInt32(184) Then
            _currentIndex = EmbeddedDataReader.ReadInt32(188)
        End If
        MostrarSeccion()

    End Sub
    Private Sub OnNavigateFirst(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrimero.Click
        _currentIndex = EmbeddedDataReader.ReadInt32(192)
        MostrarSeccion()

    End Sub
    Private Sub OnAddClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNuevo.Click
        Dim frm As Avisos.frmAvisoLimite
        ' The same item key is passed to the limit check and to the warning form. One result
        ' enters add mode: it clears the fields, loads an initial code, focuses the name and sets
        ' _editMode. The other result shows the limit warning as a modal dialog.
        If If(LicenseManager.ComprobarLimiteItems(EmbeddedStringReader.ReadString(1122)), 1, 0) = EmbeddedDataReader.ReadInt32(196) Then
            Me.RestrictModify = EmbeddedDataReader.ReadInt32(200) <> 0
            Me.lblMensajeEliminar.Visible = EmbeddedDataReader.ReadInt32(204) <> 0
            ClearFields()
            LoadInitialCode()
            Me.txtnombre.Focus()
            Me._editMode = EmbeddedStringReader.ReadString(1137)
        Else
            frm = New Avisos.frmAvisoLimite(MainConnection, DiskName, ProcName, FormResizer, TranslationLanguage, EmbeddedStringReader.ReadString(1122))
            frm.ShowDialog()
        End If
    End Sub

End Class
End Namespace
