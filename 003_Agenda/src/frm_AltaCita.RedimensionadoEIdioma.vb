' Keeps the form's controls scaled to its size, shows hint labels while the pointer is over the
' zoom and flag buttons, recolours the form from one zoom button, and translates the form when the
' database returns a language. SavedWidth and SavedHeight carry the last scaled size between the
' ResizeBegin, Resize and ResizeEnd handlers, and each scaling pass refreshes them from the form
' afterwards. The language timer turns itself off on its first tick and fits Frame4 above the
' language list.
Imports Utilidades

Partial Public Class frm_AltaCita
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Records the size at the start of a drag, so ResizeEnd scales from this size to the final
    ''' one.
    ''' </summary>
    Private Sub RememberSize(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        SavedWidth = Me.Width
        SavedHeight = Me.Height
    End Sub

    ''' <summary>
    ''' The form is put back to its saved size before the call, so Resizer.CambiarTamaño gets old
    ''' and new sizes that match the form it works on. For example, dragging from 800x600 to
    ''' 1000x750 passes 800, 600, 1000, 750. Whatever size the form has after the call becomes the
    ''' new saved size.
    ''' </summary>
    Private Sub ScaleFormOnResize(sender As Object, e As EventArgs) Handles Me.ResizeEnd

        Dim AnchoNuevo As Double = Me.Width
        Dim AltoNuevo As Double = Me.Height

        Me.Width = SavedWidth
        Me.Height = SavedHeight

        Resizer.CambiarTamaño(Me, SavedWidth, SavedHeight, AnchoNuevo, AltoNuevo, True)

        SavedWidth = Me.Width
        SavedHeight = Me.Height

    End Sub

    ''' <summary>
    ''' Runs the same steps as ScaleFormOnResize on each Resize while the window is Normal.
    ''' Minimized and maximized states are skipped, so SavedWidth and SavedHeight keep the last
    ''' normal size.
    ''' </summary>
    Private Sub ScaleFormIfNormal(sender As Object, e As EventArgs) Handles Me.Resize

        If WindowState = FormWindowState.Normal Then

            Dim AnchoNuevo As Double = Me.Width
            Dim AltoNuevo As Double = Me.Height

            Me.Width = SavedWidth
            Me.Height = SavedHeight

            Resizer.CambiarTamaño(Me, SavedWidth, SavedHeight, AnchoNuevo, AltoNuevo, True)

            SavedWidth = Me.Width
            SavedHeight = Me.Height

        End If

    End Sub

    Private Sub ReduceResolutionOnClick(sender As Object, e As EventArgs) Handles fr_Zoom1.Click

        Resizer.ReducirResolucion(Me)

    End Sub

    ''' <summary>
    ''' The integers convert implicitly, with 1 becoming True and 0 becoming False. Each MouseMove
    ''' and MouseLeave pair shows and hides one hint label.
    ''' </summary>
    Private Sub ShowZoom1InfoOnMove(sender As Object, e As MouseEventArgs) Handles fr_Zoom1.MouseMove
        LblInfo_Zoom1.Visible = 1
    End Sub

    Private Sub HideZoom1InfoOnLeave(sender As Object, e As EventArgs) Handles fr_Zoom1.MouseLeave
        LblInfo_Zoom1.Visible = 0
    End Sub

    Private Sub ShowZoom2InfoOnMove(sender As Object, e As MouseEventArgs) Handles fr_Zoom2.MouseMove
        LblInfo_Zoom2.Visible = 1
    End Sub

    Private Sub HideZoom2InfoOnLeave(sender As Object, e As EventArgs) Handles fr_Zoom2.MouseLeave
        LblInfo_Zoom2.Visible = 0
    End Sub

    Private Sub ShowZoom3InfoOnMove(sender As Object, e As MouseEventArgs) Handles fr_Zoom3.MouseMove
        LblInfo_Zoom3.Visible = 1
    End Sub

    Private Sub HideZoom3InfoOnLeave(sender As Object, e As EventArgs) Handles fr_Zoom3.MouseLeave
        LblInfo_Zoom3.Visible = 0
    End Sub

    Private Sub ShowZoom4InfoOnMove(sender As Object, e As MouseEventArgs) Handles fr_Zoom4.MouseMove
        LblInfo_Zoom4.Visible = 1
    End Sub

    Private Sub HideZoom4InfoOnLeave(sender As Object, e As EventArgs) Handles fr_Zoom4.MouseLeave
        LblInfo_Zoom4.Visible = 0
    End Sub

    Private Sub ShowFlagInfoOnMove(sender As Object, e As MouseEventArgs) Handles Bandera.MouseMove
        lblInfo_bandera.Visible = 1
    End Sub

    Private Sub HideFlagInfoOnLeave(sender As Object, e As EventArgs) Handles Bandera.MouseLeave
        lblInfo_bandera.Visible = 0
    End Sub

    ''' <summary>
    ''' The colour index is advanced before colouring, so each click paints the form with the next
    ''' colour.
    ''' </summary>
    Private Sub ColorizeFormOnZoom2Click(sender As Object, e As EventArgs) Handles fr_Zoom2.Click
        _colorizer.AumentarIndicecol()
        _colorizer.ColorearFormulario(Me)
    End Sub

    Private Sub EmptyZoom3Click(sender As Object, e As EventArgs) Handles fr_Zoom3.Click

    End Sub

    Private Sub LoadLanguageFromDatabase()
        ' TranslationLanguage is cleared first, so a query that returns no row leaves no earlier
        ' language behind.
        Dim conexion As New ConexionBD(AgendaConnection)
        TranslationLanguage = ""
        Dim lector As DataTableReader = conexion.ConsultaBD_DataTableReader("")
        ' A missing row or a DBNull value leaves TranslationLanguage empty, which skips translation. IIf
        ' evaluates both branches, so the column is read even when it holds DBNull.
        If lector.Read() Then TranslationLanguage = CStr(IIf(IsDBNull(lector("")), "", lector("")))
        lector.Close()
        ' A new Idiomas is built each time a language is found, and it translates this form
        ' through the agenda connection.
        If TranslationLanguage <> "" Then
            Languages = New Idiomas()
            Languages.TraducirFormulario(AgendaConnection, Me)
        End If
    End Sub

    Friend WithEvents tmrIdiomas As System.Windows.Forms.Timer

    ''' <summary>
    ''' Turning the timer off first makes this a one-shot adjustment. Frame4 then ends 5 pixels
    ''' above the top of lbIdiomas.
    ''' </summary>
    Private Sub OnLanguageTimerTick(sender As Object, e As EventArgs) Handles tmrIdiomas.Tick
        Me.tmrIdiomas.Enabled = 0

        'redimensiono el frame
        Me.Frame4.Height = Me.lbIdiomas.Top - 5

    End Sub

    ''' <summary>
    ''' WithEvents lets the Handles clauses in this class attach to these controls' events.
    ''' </summary>
    Friend WithEvents LblInfo_Zoom3 As System.Windows.Forms.Label
    Friend WithEvents LblInfo_Zoom4 As System.Windows.Forms.Label
    Friend WithEvents LblInfo_Zoom1 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_bandera As System.Windows.Forms.Label
    Friend WithEvents LblInfo_Zoom2 As System.Windows.Forms.Label
    Friend WithEvents frHijo As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents fr_SeparacionH1 As System.Windows.Forms.Panel
    Friend WithEvents Bandera As System.Windows.Forms.PictureBox
    Friend WithEvents fr_botones As System.Windows.Forms.Panel
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmd_Ayuda As System.Windows.Forms.Button
    Friend WithEvents ImagenTitulo As System.Windows.Forms.Button
    Friend WithEvents Frame4 As System.Windows.Forms.Panel
    Friend WithEvents lbIdiomas As System.Windows.Forms.ListBox
    Friend WithEvents fr_Zoom4 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom3 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom2 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom1 As System.Windows.Forms.Button
    Friend WithEvents fr_cabecera As System.Windows.Forms.Panel
    Friend WithEvents Label24 As System.Windows.Forms.Label
End Class
