Public Class frmAvisoEmpleados

    Dim conex As ConexionBD.ConexionBD
    Dim ut As Utilidades.Utilidades1

    Dim color As Redimensionar.Colorear

    Sub New(ByVal _bd As ConexionBD.ConexionBD, ByVal _ut As Utilidades.Utilidades1)
        conex = _bd
        ut = _ut
        InitializeComponent()

        Dim r As New Redimensionar.Redimensionar
        ' Needs InitializeComponent first, since Me.Width and Me.Height must hold the designer
        ' size.
        r.CambiarTamaño(Me, Me.Width, Me.Height, Screen.PrimaryScreen.WorkingArea.Width, Screen.PrimaryScreen.WorkingArea.Height)
        color = New Redimensionar.Colorear(conex.conexion, ut.disco_num, ut.proc)
        color.ColorearFormulario(Me)
    End Sub

    Private Sub cmdEmpleados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmpleados.Click
        Dim f As New Empleados.frmPrincipal(conex, ut, True)
        ' ShowDialog blocks, so this notice closes only after the employee window does.
        f.ShowDialog()
        Me.Close()
    End Sub

    Private Sub cmd_Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Salir.Click
        Me.Close()
    End Sub

    Private Sub frmAvisoEmpleados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load fires after the constructor, so this back colour overrides any set there.
        Me.BackColor = color.ObtenerColor_Barras
    End Sub
End Class
