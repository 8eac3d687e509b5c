' Keeps the main form's contents scaled to its window size and wires up small hover and click
' controls. ResizeBegin records the size in SavedWidth and SavedHeight. ResizeEnd, and Resize
' while maximized, put the form back to that size, pass both sizes to FormResizer.CambiarTamaño,
' then store the result as the next baseline. The zoom and flag frames show info labels while
' hovered, and a one-shot timer adjusts layout.
Imports System.Runtime.InteropServices 'Necesario para poder usar DllImport
Imports System.Drawing.Drawing2D


Namespace Secciones
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when a drag starts, so the saved size is the baseline that the ResizeEnd handler
    ''' compares against.
    ''' </summary>
    Private Sub RememberSize(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        SavedWidth = Me.Width
        SavedHeight = Me.Height
    End Sub

    Private Sub ScaleToRememberedSize(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        Dim AnchoAnterior, AltoAnterior As Double

        ' Despite their names, these hold the size the user just dragged to; it is captured before
        ' the form is put back to its saved size.
        AnchoAnterior = Me.Width
        AltoAnterior = Me.Height

        Me.Width = SavedWidth
        Me.Height = SavedHeight

        ' Gets the saved size first and the dragged-to size second, with fAuto_redimensionar
        ' passed through unchanged.
        FormResizer.CambiarTamaño(Me, SavedWidth, SavedHeight, AnchoAnterior, AltoAnterior, fAuto_redimensionar)

        ' Whatever size the call leaves the form at becomes the baseline for the next resize.
        SavedWidth = Me.Width
        SavedHeight = Me.Height
    End Sub

    Private Sub ScaleWhenMaximized(sender As Object, e As EventArgs) Handles Me.Resize
        Dim AnchoAnterior, AltoAnterior As Double

        ' Drags in the Normal state are handled in ResizeEnd; this rescales when the window is
        ' maximized.
        If Me.WindowState = FormWindowState.Maximized Then
            AnchoAnterior = Me.Width
            AltoAnterior = Me.Height

            Me.Width = SavedWidth
            Me.Height = SavedHeight

            FormResizer.CambiarTamaño(Me, SavedWidth, SavedHeight, AnchoAnterior, AltoAnterior, fAuto_redimensionar)

            SavedWidth = Me.Width
            SavedHeight = Me.Height
        End If
    End Sub


    Private Sub ReduceResolution(sender As Object, e As EventArgs) Handles fr_Zoom1.Click
        FormResizer.ReducirResolucion(Me)
    End Sub

    ''' <summary>
    ''' MouseMove fires repeatedly while the pointer is over the frame; the matching MouseLeave
    ''' handler hides the label again.
    ''' </summary>
    Private Sub ShowZoom1Info(sender As Object, e As MouseEventArgs) Handles fr_Zoom1.MouseMove
        LblInfo_Zoom1.Visible = True
    End Sub

    Private Sub HideZoom1Info(sender As Object, e As EventArgs) Handles fr_Zoom1.MouseLeave
        LblInfo_Zoom1.Visible = False
    End Sub


    Private Sub ShowZoom2Info(sender As Object, e As MouseEventArgs) Handles fr_Zoom2.MouseMove
        LblInfo_Zoom2.Visible = True
    End Sub

    Private Sub HideZoom2Info(sender As Object, e As EventArgs) Handles fr_Zoom2.MouseLeave
        LblInfo_Zoom2.Visible = False
    End Sub

    Private Sub ShowZoom3Info(sender As Object, e As MouseEventArgs) Handles fr_Zoom3.MouseMove
        LblInfo_Zoom3.Visible = True
    End Sub

    Private Sub HideZoom3Info(sender As Object, e As EventArgs) Handles fr_Zoom3.MouseLeave
        LblInfo_Zoom3.Visible = False
    End Sub

    Private Sub ShowZoom4Info(sender As Object, e As MouseEventArgs) Handles fr_Zoom4.MouseMove
        LblInfo_Zoom4.Visible = True
    End Sub

    Private Sub HideZoom4Info(sender As Object, e As EventArgs) Handles fr_Zoom4.MouseLeave
        LblInfo_Zoom4.Visible = False
    End Sub

    Private Sub NoOpHandler(sender As Object, e As EventArgs) Handles fr_Zoom4.Click

    End Sub

    Private Sub ShowFlagInfo(sender As Object, e As MouseEventArgs) Handles Bandera.MouseMove
        lblInfo_bandera.Visible = True
    End Sub

    Private Sub HideFlagInfo(sender As Object, e As EventArgs) Handles Bandera.MouseLeave
        lblInfo_bandera.Visible = False
    End Sub

    Private Sub ColorizeForm(sender As Object, e As EventArgs) Handles fr_Zoom2.Click
        ' The colour index is advanced before colouring, so each click applies the next colour
        ' rather than the current one.
        FormColorizer.AumentarIndicecol()
        FormColorizer.ColorearFormulario(Me)
    End Sub

    Private Sub IgnoreZoom3Click(sender As Object, e As EventArgs) Handles fr_Zoom3.Click


    End Sub

    Private Sub TranslateFormIfLanguageChanged()
        ' Translation runs only when the chosen language differs from Carpeta_Base, and each run
        ' replaces _languages with a new Idiomas instance.
        If TranslationLanguage <> MyEtiquetasIdiomas.Carpeta_Base Then
            _languages = New Utilidades.Idiomas
            _languages.TraducirFormulario(MainConnection, Me)
        End If
    End Sub

    Private Sub OnLanguageTimerTick(sender As Object, e As EventArgs) Handles tmrIdiomas.Tick
        ' Disabling the timer first makes this tick run once; Frame4 is then sized to end 120
        ' units above lbIdiomas.
        tmrIdiomas.Enabled = False
        Frame4.Height = lbIdiomas.Top - 120
    End Sub

End Class
End Namespace
