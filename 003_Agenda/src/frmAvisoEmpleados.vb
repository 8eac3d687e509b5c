''' <summary>
''' Builds a notice dialog that passes its own size and the primary screen's working area to the
''' resizer, then colors itself through a color helper keyed by assembly name plus form type. The
''' employees button opens the employee main form modally and closes this dialog afterwards.
''' </summary>
Public Class frmAvisoEmpleados

    Dim conex As Utilidades.ConexionBD
    Dim ut As Utilidades.Utilidades1

    Dim color As Utilidades.Colorear
    Dim r As Utilidades.Redimensionar

    Sub New(ByVal _bd As Utilidades.ConexionBD, ByVal _ut As Utilidades.Utilidades1)
        conex = _bd
        ut = _ut
        InitializeComponent()

        ' Runs after InitializeComponent so the controls being resized and colored already exist.
        r = New Utilidades.Redimensionar(conex._conexion, ut.disco_num, ut.Procedure)
        r.CambiarTamaño(Me, Me.Width, Me.Height, Screen.PrimaryScreen.WorkingArea.Width, Screen.PrimaryScreen.WorkingArea.Height)
        color = New Utilidades.Colorear(conex._conexion, ut.disco_num, ut.Procedure, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & "." & Me.GetType.ToString)
        color.ColorearFormulario(Me)
    End Sub

    Private Sub cmdEmpleados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmpleados.Click
        Dim f As New Empleados.frm_Principal(conex._conexion, ut.disco_num, ut.Procedure, r, "Español")
        f.ShowDialog()
        ' A form shown with ShowDialog is not disposed on close, so it is disposed here before
        ' this dialog closes.
        f.Dispose()
        Me.Close()
    End Sub

    Private Sub cmd_Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Salir.Click
        Me.Close()
    End Sub

    Private Sub frmAvisoEmpleados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Replaces the background color already applied by ColorearFormulario in the constructor.
        Me.BackColor = color.ObtenerColor_Barras
    End Sub
End Class
