''' <summary>
''' Panel táctil: muestra los ObjetoPanel de una lista en páginas de NumFilasPanelInterno filas por
''' NumColumnasPanelInterno columnas. Las flechas pasan de página (si MovimientoActivado) y el botón de color
''' activa o quita el color de los botones (ColorActivado), avisando con ColorActivadoChanged.
''' </summary>
Public Class PanelTactil
    Inherits UserControl

    ' Solo se lanza cuando el usuario pulsa el botón de color; asignar ColorActivado desde el código no la lanza.
    Public Event ColorActivadoChanged As EventHandler

    ''' <summary>
    ''' Internal grid that holds the current page; each cell takes one ObjetoPanel.
    ''' </summary>
    Private ReadOnly panelInterno As New TableLayoutPanel
    Private ReadOnly barraMovimiento As New Panel
    ''' <summary>
    ''' The arrows and the color button are declared WithEvents so their Click handlers further down
    ''' are wired by Handles.
    ''' </summary>
    Private WithEvents cmdFlechaIzq As New Button
    Private WithEvents cmdFlechaDer As New Button
    Private WithEvents cmdColor As New Button

    ''' <summary>
    ''' Replaced by MostrarLista rather than changed in place, and read by every paging and coloring
    ''' step.
    ''' </summary>
    Private _lista As New List(Of ObjetoPanel)
    ''' <summary>
    ''' Zero-based index of the page shown; kept within 0..NumPaginas-1 by the arrow handlers and
    ''' reset to 0 whenever the grid shape or the list changes.
    ''' </summary>
    Private _pagina As Integer = 0
    Private _numFilas As Short = 3
    Private _numColumnas As Short = 3
    Private _flechaIzqVisible As Boolean = True
    Private _flechaDerVisible As Boolean = True
    Private _movimientoVisible As Boolean = True
    Private _movimientoActivado As Boolean = True
    Private _colorVisible As Boolean = True
    Private _colorActivado As Boolean = True

    Public Sub New()
        panelInterno.Name = "panelInterno"
        panelInterno.Dock = DockStyle.Fill
        barraMovimiento.Name = "barraMovimiento"
        barraMovimiento.Dock = DockStyle.Bottom
        barraMovimiento.Height = 48
        cmdFlechaIzq.Name = "cmdFlechaIzq"
        cmdFlechaIzq.Text = "<"
        cmdFlechaIzq.Dock = DockStyle.Left
        cmdFlechaIzq.Width = 64
        cmdFlechaDer.Name = "cmdFlechaDer"
        cmdFlechaDer.Text = ">"
        cmdFlechaDer.Dock = DockStyle.Right
        cmdFlechaDer.Width = 64
        cmdColor.Name = "cmdColor"
        cmdColor.Text = "Color"
        cmdColor.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom
        ' Subtracting the 80-wide button from the bar width and halving centers it; with neither
        ' Left nor Right in its Anchor, it keeps that centered spot as the bar is resized.
        cmdColor.Bounds = New Rectangle((barraMovimiento.Width - 80) \ 2, 0, 80, barraMovimiento.Height)
        barraMovimiento.Controls.Add(cmdColor)
        barraMovimiento.Controls.Add(cmdFlechaIzq)
        barraMovimiento.Controls.Add(cmdFlechaDer)
        ' The fill panel is added before the bottom-docked bar, so the bar takes its strip first
        ' and the grid fills only the space left above it.
        Me.Controls.Add(panelInterno)
        Me.Controls.Add(barraMovimiento)
        ' Called with the list still empty, so the grid gets its row and column styles and the bar
        ' its initial state before any buttons arrive.
        MostrarPagina()
    End Sub

    Public Property NumFilasPanelInterno As Short
        Get
            Return _numFilas
        End Get
        Set(value As Short)
            ' Clamped to at least 1 so PorPagina is never zero; 0 or -2 both become 1. The page
            ' goes back to 0 because the old index may not exist with the new grid shape.
            _numFilas = Math.Max(CShort(1), value)
            _pagina = 0
            MostrarPagina()
        End Set
    End Property

    Public Property NumColumnasPanelInterno As Short
        Get
            Return _numColumnas
        End Get
        Set(value As Short)
            _numColumnas = Math.Max(CShort(1), value)
            _pagina = 0
            MostrarPagina()
        End Set
    End Property

    Public Property FlechaIzqVisible As Boolean
        Get
            Return _flechaIzqVisible
        End Get
        Set(value As Boolean)
            _flechaIzqVisible = value
            ActualizarBarra()
        End Set
    End Property

    Public Property FlechaDerVisible As Boolean
        Get
            Return _flechaDerVisible
        End Get
        Set(value As Boolean)
            _flechaDerVisible = value
            ActualizarBarra()
        End Set
    End Property

    ' Muestra u oculta las flechas.
    Public Property MovimientoVisible As Boolean
        Get
            Return _movimientoVisible
        End Get
        Set(value As Boolean)
            _movimientoVisible = value
            ActualizarBarra()
        End Set
    End Property

    ' Sin movimiento activado las flechas no pasan de página.
    Public Property MovimientoActivado As Boolean
        Get
            Return _movimientoActivado
        End Get
        Set(value As Boolean)
            _movimientoActivado = value
            ActualizarBarra()
        End Set
    End Property

    ' Muestra u oculta el botón de color.
    Public Property ColorVisible As Boolean
        Get
            Return _colorVisible
        End Get
        Set(value As Boolean)
            _colorVisible = value
            ActualizarBarra()
        End Set
    End Property

    Public Property ColorActivado As Boolean
        Get
            Return _colorActivado
        End Get
        Set(value As Boolean)
            _colorActivado = value
            ' Every object in the list is recolored, including those on other pages; MostrarPagina
            ' also reapplies the color each time it shows a page.
            For Each objeto As ObjetoPanel In _lista
                objeto.AplicarColor(value)
            Next
        End Set
    End Property

    Public Property ColorFondoPanel As Color
        Get
            Return panelInterno.BackColor
        End Get
        Set(value As Color)
            panelInterno.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Muestra los ObjetoPanel de la lista (lo demás se ignora), empezando por la primera página.
    ''' </summary>
    Public Sub MostrarLista(ByVal lista As List(Of Object))
        _lista = New List(Of ObjetoPanel)
        ' OfType keeps only ObjetoPanel items; Nothing leaves an empty list. Because a new list is
        ' built, later changes to the caller's list do not reach the panel.
        If lista IsNot Nothing Then _lista.AddRange(lista.OfType(Of ObjetoPanel)())
        _pagina = 0
        MostrarPagina()
    End Sub

    Private ReadOnly Property PorPagina As Integer
        Get
            ' Widened to Integer before multiplying, so a large grid such as 200 by 200 (40000)
            ' does not overflow Short.
            Return CInt(_numFilas) * _numColumnas
        End Get
    End Property

    Private ReadOnly Property NumPaginas As Integer
        Get
            ' Ceiling division: 10 buttons at 9 per page gives (10+8)\9 = 2 pages. An empty list
            ' gives 0, raised to 1 so the last page index is never negative.
            Return Math.Max(1, (_lista.Count + PorPagina - 1) \ PorPagina)
        End Get
    End Property

    ' Coloca los botones de la página actual, uno por celda, por filas.
    Private Sub MostrarPagina()
        panelInterno.SuspendLayout()
        ' Removes the previous page's buttons from the grid so the same ObjetoPanel instances can
        ' be placed again when their page comes back.
        panelInterno.Controls.Clear()
        panelInterno.RowStyles.Clear()
        panelInterno.ColumnStyles.Clear()
        panelInterno.RowCount = _numFilas
        panelInterno.ColumnCount = _numColumnas
        For f As Integer = 1 To _numFilas
            panelInterno.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F / _numFilas))
        Next
        For c As Integer = 1 To _numColumnas
            panelInterno.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F / _numColumnas))
        Next
        ' Each button is sized to its cell minus 6 pixels of margin, e.g. 600 wide over 3 columns
        ' gives 194; Max(1, …) keeps the size positive when the panel is tiny.
        Dim celda As New Size(Math.Max(1, panelInterno.ClientSize.Width \ _numColumnas - 6), Math.Max(1, panelInterno.ClientSize.Height \ _numFilas - 6))
        Dim primero As Integer = _pagina * PorPagina
        ' Runs over this page's slice only: on page 1 with 9 per page and 10 buttons, i goes from
        ' 9 to 9. The upper bound is capped at the list count so a partly filled last page is
        ' handled.
        For i As Integer = primero To Math.Min(primero + PorPagina, _lista.Count) - 1
            Dim objeto As ObjetoPanel = _lista(i)
            objeto.AplicarColor(_colorActivado)
            objeto.Size = celda
            ' Fills by rows: position 4 in a 3-column grid goes to column 1, row 1.
            panelInterno.Controls.Add(objeto, (i - primero) Mod _numColumnas, (i - primero) \ _numColumnas)
        Next
        panelInterno.ResumeLayout()
        ' Arrow states depend on _pagina and NumPaginas, so the bar is refreshed after every page
        ' change.
        ActualizarBarra()
    End Sub

    Private Sub ActualizarBarra()
        ' Visibility comes from MovimientoVisible together with each arrow's own flag, while
        ' Enabled follows MovimientoActivado and the page position; an arrow can therefore be
        ' shown but greyed out.
        cmdFlechaIzq.Visible = _movimientoVisible AndAlso _flechaIzqVisible
        cmdFlechaDer.Visible = _movimientoVisible AndAlso _flechaDerVisible
        cmdFlechaIzq.Enabled = _movimientoActivado AndAlso _pagina > 0
        cmdFlechaDer.Enabled = _movimientoActivado AndAlso _pagina < NumPaginas - 1
        cmdColor.Visible = _colorVisible
        barraMovimiento.Visible = cmdFlechaIzq.Visible Or cmdFlechaDer.Visible Or _colorVisible
    End Sub

    Private Sub cmdFlechaIzq_Click(sender As Object, e As EventArgs) Handles cmdFlechaIzq.Click
        ' Repeats the conditions that enable the arrow, so the page can never leave
        ' 0..NumPaginas-1.
        If _movimientoActivado AndAlso _pagina > 0 Then
            _pagina -= 1
            MostrarPagina()
        End If
    End Sub

    Private Sub cmdFlechaDer_Click(sender As Object, e As EventArgs) Handles cmdFlechaDer.Click
        If _movimientoActivado AndAlso _pagina < NumPaginas - 1 Then
            _pagina += 1
            MostrarPagina()
        End If
    End Sub

    Private Sub cmdColor_Click(sender As Object, e As EventArgs) Handles cmdColor.Click
        ' Goes through the property so every button is recolored, then raises
        ' ColorActivadoChanged; this is the only place the event is raised.
        ColorActivado = Not _colorActivado
        RaiseEvent ColorActivadoChanged(Me, EventArgs.Empty)
    End Sub

    ' Al cambiar de tamaño los botones toman el de su celda.
    Private Sub PanelTactil_Resize() Handles Me.Resize
        ' With no buttons there is nothing to resize; otherwise the page is rebuilt so each button
        ' takes its new cell size.
        If _lista.Count > 0 Then MostrarPagina()
    End Sub

End Class
