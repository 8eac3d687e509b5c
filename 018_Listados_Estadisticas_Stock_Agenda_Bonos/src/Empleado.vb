''' <summary>
''' Empleado de los listados de agenda: los mismos datos que el Empleado de la Agenda.
''' </summary>
Public Class Empleado
    Public Sub New(_cod As String, _nombre As String, _apellidos As String, _imagen As String, _color As String, _contraseña As String)
        codigo = _cod
        nombre = _nombre
        apellidos = _apellidos
        imagen = _imagen
        color = _color
        contraseña = _contraseña
    End Sub
    Public Property codigo As String
    Public Property nombre As String
    Public Property apellidos As String
    Public Property imagen As String
    Public Property color As String
    Public Property contraseña As String
End Class
