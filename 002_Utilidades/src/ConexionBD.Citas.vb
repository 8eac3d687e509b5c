Imports System.Data.OleDb

Partial Public Class ConexionBD

    ''' <summary>Tipos de licencia con los que se compara ObtenerTipoLic.</summary>
    Public Enum TIPOS_LICENCIA
        Completa
    End Enum

    REM Número que tomará la próxima cita de H_CITA (la mayor registrada más uno)
    Public Function UltimoRegistro() As Long
        Return MaxID() + 1
    End Function

    REM Mayor número de cita registrado en H_CITA (0 si no hay ninguna)
    Public Function MaxID() As Long
        Dim dr As DataTableReader = ConsultaBD_DataTableReader("SELECT MAX(NumCita) AS maximo FROM H_CITA")
        MaxID = 0
        If dr IsNot Nothing AndAlso dr.Read AndAlso Not IsDBNull(dr("maximo")) Then MaxID = CLng(dr("maximo"))
        If dr IsNot Nothing Then dr.Close()
    End Function

    REM Indica si ya hay una cita con ese número en H_CITA
    Public Function Existe(ByVal numCita As Long) As Boolean
        Using cmd As New OleDbCommand("SELECT COUNT(*) FROM H_CITA WHERE NumCita = ?", _conexion)
            cmd.Parameters.AddWithValue("?", numCita)
            Return CLng(cmd.ExecuteScalar()) > 0
        End Using
    End Function

    REM Fecha de la cita guardada como número de día (la parte entera de la fecha OLE)
    Public Function LongitudCitaDate(ByVal fecha As Date) As Long
        Return CLng(Math.Floor(fecha.Date.ToOADate))
    End Function

End Class
