''' <summary>
''' Form whose cmd_Salir click handler closes the form by calling Me.Close.
''' </summary>
Public Class frmEscala

#Region ":: Inicio del Formulario"
#End Region
#Region ":: Eventos Manejadores"
    Private Sub cmd_Salir_Click(sender As Object, e As EventArgs) Handles cmd_Salir.Click
        Me.Close()
    End Sub
#End Region
End Class
