''' <summary>
''' Textos de aviso de la agenda.
''' </summary>
Public Module Mensajes
    Public Const MSG14 As String = "La dirección de correo no es válida."
    Public Const Mensaje_dia_sin_horas_disponibles As String = "No hay horas disponibles para este empleado en el día elegido."
    Public Const LBL_DIA_TEXT As String = "Día"
End Module
