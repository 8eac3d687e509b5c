Imports System.Windows.Forms

''' <summary>
''' Valores compartidos que los formularios de la suite leen a través de Imports Utilidades.ConexionBD.
''' </summary>
Partial Public Class ConexionBD

    'Tamaño del formulario antes de redimensionarlo
    Public Shared ANCHO_FORMULARIO As Double
    Public Shared ALTO_FORMULARIO As Double

    'Al redimensionar a mano se graba el nuevo tamaño
    Public Const UsoEscalado As Boolean = True

    Public Const Falso As Boolean = False
    Public Const Verdadero As Boolean = True

    'Idioma en que se abre el formulario y traductor de sus textos
    Public Shared idiomaAbrir As String
    Public Shared traduce As Idiomas

    'Nombres de las tablas
    Public NotInheritable Class TABLA_NOMBRE
        Public Const EMPLEADOS As String = "empleados"
    End Class

    'Condición que elige la línea de la rejilla de empleados por su id
    Public Const WHERE_GRID_EMPLEADOS As String = "id="

    'Cadenas de conexión Jet: proveedor y bases de datos junto al programa
    Public Const proveedorConexionBDTextoJet As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
    Public Const BDconfiguracion As String = "\Configuracion.mdb"
    Public Shared ReadOnly miCadConexion As String = proveedorConexionBDTextoJet & Application.StartupPath & "\Datos.mdb"

    'Separador entre el nombre del ensamblado y el del formulario en la clave de Colorear
    Public Const NOM_ARCH As String = "."

    'Marcas de una conexión a servidor (PostgreSQL), cuyo nombre de base de datos da Database
    Public Const SER_ACCESS As String = "provider=postgresql"
    Public Const PROVIDER_ACCESS As String = "ole db provider for postgresql"

End Class

'Cómo se cotiza la entrada o la salida de un empleado
Public Enum Tipos_Entrada_Salida
    Entrada_A_hora = 1
End Enum
