''' <summary>
''' Botón de un PanelTactil: un botón (TextoBoton, ColorBoton, ColorMarcoBoton, FuenteTextoBoton) con una
''' imagen encima (ImagenPictureBox, ModoTamañoImagenPictureBox, MostrarImagen) y una etiqueta debajo
''' (TextoLabel, VisibleLabel, AlineacionTextoLabel, ColorLetraLabel). Valor guarda el dato del llamador.
''' Un clic en el botón, la imagen o la etiqueta lanza ClickBoton con el propio objeto.
''' </summary>
Public Class ObjetoPanel
    Inherits UserControl

    Public Event ClickBoton(ByVal sender As Object, ByVal objeto As ObjetoPanel)

    Private WithEvents cmdBoton As New Button
    Private WithEvents picImagen As New PictureBox
    Private WithEvents lblTexto As New Label

    Private _colorBoton As Color = SystemColors.Control
    Private _mostrarImagen As Boolean = True
    Private _visibleLabel As Boolean = True

    Public Property Valor As Object

    Public Sub New()
        cmdBoton.Name = "cmdBoton"
        cmdBoton.Dock = DockStyle.Fill
        cmdBoton.FlatStyle = FlatStyle.Flat
        cmdBoton.FlatAppearance.BorderSize = 2
        cmdBoton.Padding = New Padding(4)
        cmdBoton.BackColor = _colorBoton
        picImagen.Name = "picImagen"
        picImagen.Dock = DockStyle.Fill
        picImagen.Visible = False
        cmdBoton.Controls.Add(picImagen)
        lblTexto.Name = "lblTexto"
        lblTexto.Dock = DockStyle.Bottom
        lblTexto.AutoSize = False
        lblTexto.TextAlign = ContentAlignment.MiddleCenter
        Me.Controls.Add(cmdBoton)
        Me.Controls.Add(lblTexto)
        Me.Size = New Size(120, 90)
    End Sub

    Public Property TextoBoton As String
        Get
            Return cmdBoton.Text
        End Get
        Set(value As String)
            cmdBoton.Text = value
        End Set
    End Property

    Public Property TextoLabel As String
        Get
            Return lblTexto.Text
        End Get
        Set(value As String)
            lblTexto.Text = value
        End Set
    End Property

    Public Property VisibleLabel As Boolean
        Get
            Return _visibleLabel
        End Get
        Set(value As Boolean)
            _visibleLabel = value
            lblTexto.Visible = value
        End Set
    End Property

    Public Property AlineacionTextoLabel As ContentAlignment
        Get
            Return lblTexto.TextAlign
        End Get
        Set(value As ContentAlignment)
            lblTexto.TextAlign = value
        End Set
    End Property

    Public Property ColorLetraLabel As Color
        Get
            Return lblTexto.ForeColor
        End Get
        Set(value As Color)
            lblTexto.ForeColor = value
        End Set
    End Property

    Public Property ColorBoton As Color
        Get
            Return _colorBoton
        End Get
        Set(value As Color)
            _colorBoton = value
            cmdBoton.BackColor = value
        End Set
    End Property

    Public Property ColorMarcoBoton As Color
        Get
            Return cmdBoton.FlatAppearance.BorderColor
        End Get
        Set(value As Color)
            cmdBoton.FlatAppearance.BorderColor = value
        End Set
    End Property

    ' La fuente sirve para el texto del botón y para el de la etiqueta.
    Public Property FuenteTextoBoton As Font
        Get
            Return cmdBoton.Font
        End Get
        Set(value As Font)
            cmdBoton.Font = value
            lblTexto.Font = value
            AjustarEtiqueta()
        End Set
    End Property

    Public Property ImagenPictureBox As Image
        Get
            Return picImagen.Image
        End Get
        Set(value As Image)
            picImagen.Image = value
            picImagen.Visible = _mostrarImagen AndAlso value IsNot Nothing
        End Set
    End Property

    Public Property ModoTamañoImagenPictureBox As PictureBoxSizeMode
        Get
            Return picImagen.SizeMode
        End Get
        Set(value As PictureBoxSizeMode)
            picImagen.SizeMode = value
        End Set
    End Property

    Public Property MostrarImagen As Boolean
        Get
            Return _mostrarImagen
        End Get
        Set(value As Boolean)
            _mostrarImagen = value
            picImagen.Visible = value AndAlso picImagen.Image IsNot Nothing
        End Set
    End Property

    ''' <summary>
    ''' El PanelTactil lo llama al mostrar el botón: con el color activado el botón lleva ColorBoton; sin él,
    ''' el color normal de los botones.
    ''' </summary>
    Friend Sub AplicarColor(ByVal activado As Boolean)
        cmdBoton.BackColor = If(activado, _colorBoton, SystemColors.Control)
    End Sub

    ' La etiqueta ocupa un tercio del botón, y al menos las líneas de su texto.
    Private Sub AjustarEtiqueta() Handles Me.Resize
        Dim lineas As Integer = Math.Max(1, Split(lblTexto.Text, vbCrLf).Length)
        lblTexto.Height = Math.Max(Me.Height \ 3, lineas * lblTexto.Font.Height + 4)
    End Sub

    Private Sub lblTexto_TextChanged(sender As Object, e As EventArgs) Handles lblTexto.TextChanged
        AjustarEtiqueta()
    End Sub

    Private Sub Pulsar(sender As Object, e As EventArgs) Handles cmdBoton.Click, picImagen.Click, lblTexto.Click
        RaiseEvent ClickBoton(Me, Me)
    End Sub

End Class
