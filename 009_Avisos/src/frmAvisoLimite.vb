''' <summary>
''' Aviso de que la licencia ha llegado al número máximo de registros que permite en la tabla. Solo
''' informa y se cierra; no desbloquea nada.
''' </summary>
Public Class frmAvisoLimite
    Inherits Form

    Public Sub New(ByVal conexion As OleDb.OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar, ByVal idioma As String, ByVal tabla As String)
        Aviso.Montar(Me, "Límite de la licencia",
                     "Ha llegado al número máximo de registros de " & tabla & " que permite su licencia." & vbCrLf & vbCrLf &
                     "Para dar de alta más, amplíe su licencia.")
    End Sub

End Class
