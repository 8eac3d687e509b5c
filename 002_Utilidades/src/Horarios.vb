''' <summary>
''' Comprobaciones de horarios de trabajo.
''' </summary>
Public Class Horarios

    ''' <summary>
    ''' True cuando el hueco [inicioHueco, finHueco] cae dentro del turno [inicioTurno, finTurno]
    ''' (extremos incluidos).
    ''' </summary>
    Public Shared Function EstarDisponible(ByVal inicioTurno As TimeSpan, ByVal finTurno As TimeSpan, ByVal inicioHueco As TimeSpan, ByVal finHueco As TimeSpan) As Boolean
        Return inicioHueco >= inicioTurno AndAlso finHueco <= finTurno
    End Function

End Class
