Imports System.Data.OleDb

''' <summary>
''' Notas de citas recibidas como texto "clave=valor;clave=valor;...".
''' </summary>
Public Class Notas

    REM Separa la nota en sus pares clave/valor (sin espacios alrededor); los trozos sin "=" se ignoran
    Public Shared Function Split_Nota_Dictionary(ByVal txtNota As String) As Dictionary(Of String, String)
        Dim diccionario As New Dictionary(Of String, String)
        For Each trozo As String In Split(If(txtNota, ""), ";")
            Dim posicion As Integer = InStr(trozo, "=")
            If posicion > 1 Then diccionario(Trim(Left(trozo, posicion - 1))) = Trim(Mid(trozo, posicion + 1))
        Next
        Return diccionario
    End Function

    REM Fecha de la nota con el formato de fecha de Firebird (aaaa-mm-dd)
    Public Shared Function Formatear_Fecha_BDFirebird(ByVal fecha As String) As String
        Return Format(CDate(fecha), "yyyy-MM-dd")
    End Function

    REM La nota se refiere a una cita ya registrada (que se modifica o anula, en lugar de crearse)
    Public Shared Function EsNota_Cancelacion_Cita(ByVal bd As ConexionBD, ByVal numCita As String) As Boolean
        Using cmd As New OleDbCommand("SELECT COUNT(*) FROM citas WHERE numcita = ?", bd._conexion)
            cmd.Parameters.AddWithValue("?", numCita)
            Return CLng(cmd.ExecuteScalar()) > 0
        End Using
    End Function

End Class
