''' <summary>
''' Aviso de espera que se muestra (modal) mientras se prepara un informe; se cierra solo.
''' </summary>
Public Class frmEspera
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblEspera As System.Windows.Forms.Label
    Friend WithEvents tmrCerrar As System.Windows.Forms.Timer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' con is used only to translate the form when the language isn't "Español"; the position is
    ''' applied after the resize so that it is not overwritten.
    ''' </summary>
    Public Sub New(ByVal con As OleDb.OleDbConnection, ByVal posicion As Point, ByVal tamaño As Size, ByVal _col As Utilidades.Colorear, ByVal _tam As Utilidades.Redimensionar, ByVal _idioma As String)
        InitializeComponent()
        _col.ColorearFormulario(Me)
        _tam.CambiarTamaño(Me, Me.Width, Me.Height, tamaño.Width, tamaño.Height, False)
        Me.Top = posicion.Y
        Me.Left = posicion.X
        If _idioma <> "Español" Then
            Dim i As New Utilidades.Idiomas
            i.TraducirFormulario(con, Me)
        End If
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblEspera = New System.Windows.Forms.Label()
        Me.tmrCerrar = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        Me.lblEspera.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEspera.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblEspera.Name = "lblEspera"
        Me.lblEspera.Text = "Preparando el informe, espere por favor..."
        Me.lblEspera.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tmrCerrar.Interval = 800
        Me.ClientSize = New System.Drawing.Size(500, 80)
        Me.Controls.Add(Me.lblEspera)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmEspera"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)
    End Sub

    Private Sub frmEspera_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The timer starts on Shown, not in the constructor, so the 800 ms count begins only once
        ' the form is visible.
        tmrCerrar.Enabled = True
    End Sub

    Private Sub tmrCerrar_Tick(sender As Object, e As EventArgs) Handles tmrCerrar.Tick
        ' The timer is stopped first so it cannot tick again; setting DialogResult closes the
        ' modal form.
        tmrCerrar.Enabled = False
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
