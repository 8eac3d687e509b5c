''' <summary>
''' Modal prompt asking whether to schedule: construction builds, colours and resizes the form,
''' places it at the caller's position, then translates it, and each button closes it with Yes or
''' No.
''' </summary>
Public Class frmAvisoProgramar

    Private colorT As Utilidades.Colorear
    Private tamT As Utilidades.Redimensionar
    Private idiomaT As String

    Public Sub New(ByVal con As OleDb.OleDbConnection, ByVal posicion As Point, ByVal tamaño As Size, ByVal _col As Utilidades.Colorear, ByVal _tam As Utilidades.Redimensionar, ByVal _idioma As String)
        colorT = _col
        tamT = _tam
        idiomaT = _idioma
        ' Creates the controls first, so traducir later receives a fully built form.
        lanzarPrincipal(tamaño, posicion)
        traducir(con)
    End Sub
    Private Sub traducir(Optional c As Object = Nothing)
        'Traducimos el formulario
        If idiomaT <> "Español" Then
            Dim i As Utilidades.Idiomas = New Utilidades.Idiomas
            i.TraducirFormulario(c, Me)
        End If
    End Sub
    Public Sub lanzarPrincipal(ByVal tamaño As Size, ByVal posicion As Point)
        InitializeComponent()
        colorT.ColorearFormulario(Me)
        ' Scales from the designer's current Width and Height to the size the caller requested.
        tamT.CambiarTamaño(Me, Me.Width, Me.Height, tamaño.Width, tamaño.Height, False)
        Me.Top = posicion.Y
        Me.Left = posicion.X
    End Sub

    Private Sub cmdProgramar_Click(sender As Object, e As EventArgs) Handles cmdProgramar.Click
        ' Setting DialogResult closes a modally shown form, so ShowDialog returns Yes here and No
        ' from cmd_Salir.
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
    End Sub

    Private Sub cmd_Salir_Click(sender As Object, e As EventArgs) Handles cmd_Salir.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.No
    End Sub
End Class
