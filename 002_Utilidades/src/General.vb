Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Valores generales que los formularios de la suite leen a través de Imports Utilidades.General.
''' </summary>
Namespace General

    Public Module Generales

        'Separador del código y el nombre que devuelve una recuperación
        Public Const CHR_tab As String = vbTab

        'Tipos de licencia con los que se compara ObtenerTipoLic
        Public Const LIC_COMPLETA As String = "0"
        Public Const LIC_SIN_FECHA As String = "2"

        'Letra de los botones de los paneles táctiles y filas que ocupa cada uno
        Public Const tam_Letra_Normal As Integer = 10
        Public Const nLineas As Integer = 1

        'Un texto de búsqueda debe tener más letras que estas
        Public Const tam_Min_para_Txt_Buscar As Integer = 2

        'Al redimensionar a mano se graba el nuevo tamaño
        Public Const fAuto_redimensionar As Boolean = True

    End Module

    Public NotInheritable Class cadenaSQL
        Public NotInheritable Class Seccion
            Public Const nomTabla As String = "secciones"
            Public Const getCadSQLListaSecciones As String = "SELECT * FROM secciones WHERE activo=Yes ORDER BY posicion"
            Public Const filtroENcodigoSeccion As String = "SELECT nombre FROM secciones WHERE codID="
            Public Const NOMBRE_FUENTE_TEXTO_BOTON As String = "Arial"

            'Columnas de la lista de secciones
            Public NotInheritable Class nomListaSecciones
                Public Const codigo As String = "codigo"
                Public Const nombre As String = "nombre"
                Public Const color As String = "color"
                Public Const texto As String = "texto"
                Public Const imagen As String = "imagen"
                Public Const codID As String = "codID"
            End Class
        End Class
    End Class

    Public NotInheritable Class cadenaMsg
        Public NotInheritable Class Seccion
            Public Const msgTextoBusquedaMuyCorto As String = "El nombre debe tener al menos tres letras"
            Public Const msgTextoBusquedaMuyCortoTit As String = "Nombre demasiado corto"
        End Class
    End Class

    'Aspecto de los elementos de los paneles táctiles
    Public NotInheritable Class AcepTacil
        Public Const VISIBLE As Boolean = True
        Public Const ALINEACION_TEXTO_CENTRADO_LABEL As ContentAlignment = ContentAlignment.MiddleCenter
        Public Const ESCALAR_IMAGEN_PICTUREBOX As PictureBoxSizeMode = PictureBoxSizeMode.Zoom
        Public Const ESTILO_FUENTE_TEXTO_BOTON As FontStyle = FontStyle.Bold
        'Un color guardado con esta longitud o menos ("0") es que no hay color
        Public Const LONGITUD_COLOR_NULL As Integer = 1
        Public Const COLOR_BOTON_OPACO As Integer = 255
        Public Const TODOS_LADOS As AnchorStyles = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    End Class

    Public NotInheritable Class campo
        'Lo que devuelve una recuperación cuando no se recupera nada
        Public Const BuleanoFalse As String = "False"
    End Class

    Public NotInheritable Class MyEtiquetasIdiomas
        'Idioma de los textos de diseño, que no se traducen
        Public Const Carpeta_Base As String = "SP"
    End Class

End Namespace
