''' <summary>
''' Aviso de que la licencia no permite esta opción o ha caducado. Solo informa y se cierra; no
''' desbloquea nada.
''' </summary>
Public Class frmModCaducado
    Inherits Form

    Public Sub New(ByVal conexion As OleDb.OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar, ByVal idioma As String)
        Aviso.Montar(Me, "Licencia",
                     "Su licencia no permite esta opción o ha caducado." & vbCrLf & vbCrLf &
                     "Para usarla, renueve o amplíe su licencia.")
    End Sub

End Class
