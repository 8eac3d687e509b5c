' Rescales the main form and its controls when the user resizes or maximizes it, toggles hover
' labels for the zoom and flag buttons, cycles the form's colours and translates the form when it
' is first shown. ANCHO_FORMULARIO and ALTO_FORMULARIO are shared by the resize handlers:
' ResizeBegin stores the size, and the other handlers restore it and pass it to
' _tamaño.CambiarTamaño together with the new size. Option Compare Text makes the language-code
' comparison below case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports Utilidades.ConexionBD

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the size before the drag so that ResizeEnd has a base size to scale from.
    ''' </summary>
    Private Sub frm_Principal_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin

        ANCHO_FORMULARIO = Me.Width
        ALTO_FORMULARIO = Me.Height


    End Sub
    Private Sub frm_Principal_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd

        ' Captures the dragged size before restoring the saved one; for example, a drag from
        ' 800x600 to 1000x750 passes 800x600 as the base and 1000x750 as the target.
        Dim Res_X As Double = Me.Width
        Dim Res_Y As Double = Me.Height

        ' Restores the pre-drag size so that CambiarTamaño starts from the size the controls are
        ' currently laid out for.
        Me.Width = ANCHO_FORMULARIO
        Me.Height = ALTO_FORMULARIO

        ' Cambia las proporciones del formulario y sus controles para adaptarlo a la resolucion
        ' seleccionada
        _tamaño.CambiarTamaño(Me, ANCHO_FORMULARIO, ALTO_FORMULARIO, _
            Res_X, Res_Y, _
            UsoEscalado)

        ' Saves the resulting size as the base for the next resize.
        ANCHO_FORMULARIO = Me.Width
        ALTO_FORMULARIO = Me.Height

    End Sub
    Private Sub frm_Principal_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Si se sale de pantalla completa, establece las resolucion seleccionada
        If Me.WindowState = FormWindowState.Maximized Then

            Dim Res_X As Double = Me.Width
            Dim Res_Y As Double = Me.Height

            Me.Width = ANCHO_FORMULARIO
            Me.Height = ALTO_FORMULARIO

            ' Cambia las proporciones del formulario y sus controles para adaptarlo a la resolucion
            ' seleccionada
            _tamaño.CambiarTamaño(Me, ANCHO_FORMULARIO, ALTO_FORMULARIO, _
                Res_X, Res_Y, _
                UsoEscalado)

            ANCHO_FORMULARIO = Me.Width
            ALTO_FORMULARIO = Me.Height

        End If
    End Sub
    Private Sub fr_Zoom1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles fr_Zoom1.MouseLeave
        ' Each hover label is shown on MouseMove and hidden on MouseLeave.
        LblInfo_Zoom1.Visible = Falso
    End Sub
    Private Sub fr_Zoom1_Click(sender As Object, e As EventArgs) Handles fr_Zoom1.Click
        _tamaño.ReducirResolucion(Me)
    End Sub
    Private Sub fr_Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fr_Zoom1.MouseMove
        LblInfo_Zoom1.Visible = Verdadero
    End Sub
    Private Sub fr_Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles fr_Zoom2.MouseLeave
        LblInfo_Zoom2.Visible = Falso

    End Sub
    Private Sub fr_Zoom2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fr_Zoom2.MouseMove
        LblInfo_Zoom2.Visible = Verdadero

    End Sub
    Private Sub fr_Zoom3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles fr_Zoom3.MouseLeave
        LblInfo_Zoom3.Visible = Falso
    End Sub
    Private Sub fr_Zoom3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fr_Zoom3.MouseMove
        LblInfo_Zoom3.Visible = Verdadero

    End Sub
    Private Sub fr_Zoom4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles fr_Zoom4.MouseLeave
        LblInfo_Zoom4.Visible = Falso

    End Sub
    Private Sub fr_Zoom4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fr_Zoom4.MouseMove
        LblInfo_Zoom4.Visible = Verdadero
    End Sub

    Private Sub fr_Zoom4_Click(sender As Object, e As EventArgs) Handles fr_Zoom4.Click

    End Sub

    Private Sub Bandera_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Bandera.MouseMove
        lblInfo_bandera.Visible = Verdadero

    End Sub
    Private Sub Bandera_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bandera.MouseLeave
        lblInfo_bandera.Visible = Falso
    End Sub
    Private Sub fr_Zoom2_Click(sender As Object, e As EventArgs) Handles fr_Zoom2.Click
        ' Advances the colour index before repainting, so each click applies the next colour.
        _lColor.AumentarIndicecol()
        _lColor.ColorearFormulario(Me)
    End Sub
    Private Sub fr_Zoom3_Click(sender As Object, e As EventArgs) Handles fr_Zoom3.Click

    End Sub

    Private Sub TraducirControles() Handles Me.Shown
        Dim objBD As New Utilidades.ConexionBD(_conexion)
        ' "SP" stays in effect when Configuration has no rows or CodIdioma is null.
        idiomaAbrir = "SP"

        Dim DTRConsulta As DataTableReader = objBD.ConsultaBD_DataTableReader("SELECT * from Configuration")

        ' Only the first Configuration row is read.
        If DTRConsulta.Read Then
            idiomaAbrir = IIf(IsDBNull(DTRConsulta("CodIdioma")), "SP", DTRConsulta("CodIdioma"))
        End If
        ' Any other code creates a translator and translates the form from the database; with "SP"
        ' the form keeps its designed text.
        If idiomaAbrir <> "SP" Then
            traduce = New Utilidades.Idiomas()
            traduce.TraducirFormulario(_conexion, Me)
        End If
    End Sub

    Private Sub tmrIdiomas_Tick(sender As Object, e As EventArgs) Handles tmrIdiomas.Tick
        ' Disabling the timer first makes this a one-shot tick that sets Frame4's height to 5
        ' pixels less than lbIdiomas.Top.
        tmrIdiomas.Enabled = False
        Frame4.Height = lbIdiomas.Top - 5
    End Sub

End Class
