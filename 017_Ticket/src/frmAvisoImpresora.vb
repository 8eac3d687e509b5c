Imports System.Drawing.Printing

''' <summary>
''' Aviso de que no hay impresora de tickets configurada; lista las impresoras instaladas. Una sola
''' ventana: Instance la crea la primera vez y después la trae al frente.
''' </summary>
Public Class frmAvisoImpresora
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared window used by Instance.
    ''' </summary>
    Private Shared _instancia As frmAvisoImpresora
    Private WithEvents lblAviso As New Label With {.Dock = DockStyle.Top, .Height = 60, .Name = "lblAviso",
        .Text = "No hay ninguna impresora de tickets configurada. Indíquela en la configuración para imprimir la cita. Impresoras instaladas:"}
    Private WithEvents lstImpresoras As New ListBox With {.Dock = DockStyle.Fill, .Name = "lstImpresoras"}
    Private WithEvents cmdAceptar As New Button With {.Dock = DockStyle.Bottom, .Height = 40, .Name = "cmdAceptar", .Text = "Aceptar"}

    Public Sub New(ByVal conexion As OleDb.OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar, ByVal idioma As String)
        Text = "Impresora de tickets"
        Size = New Size(420, 300)
        StartPosition = FormStartPosition.CenterScreen
        ' Docking is applied in reverse collection order. lstImpresoras is first, so it fills the
        ' space left between the label docked at the top and the button docked at the bottom.
        Controls.AddRange(New Control() {lstImpresoras, lblAviso, cmdAceptar})
        ' Installed printer names, read once when the window is created; an open window is not
        ' refreshed.
        For Each impresora As String In PrinterSettings.InstalledPrinters
            lstImpresoras.Items.Add(impresora)
        Next

        ' Colouring runs after the controls are added so it reaches them.
        Dim colorear As New Utilidades.Colorear(conexion, disco, proc, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & "." & Me.GetType.ToString)
        colorear.ColorearFormulario(Me)
        ' Los textos están en español: sólo se traducen para otro idioma.
        If idioma <> "es-ES" Then
            Dim traducir As New Utilidades.Idiomas
            traducir.TraducirFormulario(conexion, Me)
        End If
    End Sub

    Public Shared ReadOnly Property Instance(ByVal conexion As OleDb.OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar, ByVal idioma As String) As frmAvisoImpresora
        Get
            ' A disposed window is rebuilt with the current printer list; an open one is only
            ' brought to the front.
            If _instancia Is Nothing OrElse _instancia.IsDisposed Then
                _instancia = New frmAvisoImpresora(conexion, disco, proc, tamaño, idioma)
            Else
                _instancia.Activate()
            End If
            Return _instancia
        End Get
    End Property

    ''' <summary>
    ''' Closes without setting DialogResult.
    ''' </summary>
    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        Close()
    End Sub

End Class
