''' <summary>
''' Holds one employee record as six string properties, all set by the constructor and readable and
''' writable afterwards.
''' </summary>
Public Class Empleado
    ''' <summary>
    ''' Copies each argument into its matching property without checks, so null or empty values are
    ''' kept as passed.
    ''' </summary>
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
