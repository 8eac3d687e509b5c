''' <summary>
''' Asks for a yes-or-no confirmation: bt_aceptar sets DialogResult to Yes and Button1 sets it to
''' No, each then closing the form, and loading the form colours Panel1 IndianRed.
''' </summary>
Public Class frmBorrarMoviles

    Private Sub bt_aceptar_Click(sender As Object, e As EventArgs) Handles bt_aceptar.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes

        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.No

        Me.Close()
    End Sub

    Private Sub frmBorrarMoviles_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Panel1.BackColor = Color.IndianRed
    End Sub
End Class
