Partial Public Class Utilidades1

    ''' <summary>
    ''' Separador de los campos de un registro devuelto como texto (búsquedas y recuperaciones):
    ''' "marca" &amp; CONCATENADOR &amp; "código" &amp; CONCATENADOR &amp; "nombre".
    ''' </summary>
    Public Const CONCATENADOR As String = "|"

    ''' <summary>Columnas de la rejilla de empleados.</summary>
    Public Enum eGridEmpleados
        Id = 0
        Nombre = 1
        Tlfs = 2
    End Enum

End Class
