''' <summary>
''' Valores y tipos comunes de las pantallas de la agenda.
''' </summary>
Public Module ClasesPublicasAgenda

    ''' <summary>
    ''' Each state has an explicit number, so reordering the members leaves the stored values 0, 1
    ''' and 2 unchanged.
    ''' </summary>
    Public Enum enumEstadoCita
        Pendiente = 0
        Aceptada = 1
        Anulada = 2
    End Enum

    Public NotInheritable Class ESTADO_CITA
        Public Const TODOS As String = "TODOS"
    End Class

    ' Rejilla de citas
    Public Const caracter_ENTER As String = vbCrLf
    Public Const CAD_BLANCO As String = ""
    Public Const cs_PuntoComa As String = ";"
    Public Const Caracter_comilla As String = "'"
    Public Const SERVICIO_GENERICO As Integer = 0
    ''' <summary>
    ''' This is ReadOnly rather than Const because Color.White.ToArgb is a method call, which a
    ''' Const cannot hold. White gives the value with all four ARGB bytes at 255.
    ''' </summary>
    Public ReadOnly COLOR_DISPONIBLE As Integer = Color.White.ToArgb
    Public Const ADMINISTRADOR As String = "ADMINISTRADOR"
    Public Const MAC_MIN_CARACTERES As Integer = 11
    ''' <summary>
    ''' HH is the 24-hour clock, so half past two in the afternoon prints as 14:30:00, not 02:30:00.
    ''' </summary>
    Public Const FORM_HORA As String = "HH:mm:ss"
    ''' <summary>
    ''' MM is the month (mm would be minutes), and "/" becomes the current culture's date separator
    ''' unless escaped.
    ''' </summary>
    Public Const FORM_FECHACORTA As String = "dd/MM/yyyy"
    Public Const RUTA_IMAGES As String = "\Imagenes\"
    Public Const EXT_QR As String = ".txt"
    Public Const EXT_QR_LOGO As String = ".logo"
    Public Const OPCIONMIGRACIONPRONTOPELUQUERIAS As String = "PRONTO PELUQUERIAS"
    Public Const OPCIONMIGRACIONPRONTOHOSTELERIA As String = "PRONTO HOSTELERIA"
    Public Const TIPO_LICENCIA_NORMAL As String = "1"
    Public Const NO_EXISTE As String = "NO_EXISTE"
    Public Const CITAS_PERDIDAS As Integer = 1
    Public Const CITAS_PENDIENTES As Integer = 2

    ' Alta de citas
    Public Const RUTA_IMAGEN As String = "\Imagenes\"
    Public Const FUENTEPORDEFECTO As String = "Arial"
    Public Const CANT_COLORES As Integer = 4
    Public Const BASE_ROJO As Integer = 0
    Public Const INCREMENTO_COLOR As Integer = 1
    Public Const sID_Cliente_por_defecto As Long = 1

    ' Horario de empleados
    Public Const NO_MINUTOS As String = "--"
    Public Const LBL_DIA_VISIBLE As Boolean = False
    Public Const id_dia As Integer = 0
    Public Const HORARIO_FUNCIONAMIENTO As Boolean = True
    ''' <summary>
    ''' Year, month and day are all 1, the lowest a DateTime accepts, so the closed span differs
    ''' only in its hours: 8:00 to 22:00.
    ''' </summary>
    Public Const CERRADO_DESDE_AÑO As Integer = 1
    Public Const CERRADO_DESDE_MES As Integer = 1
    Public Const CERRADO_DESDE_DIA As Integer = 1
    Public Const CERRADO_DESDE_HORA As Integer = 8
    Public Const CERRADO_DESDE_MINUTOS As Integer = 0
    Public Const CERRADO_DESDE_SEGUNDOS As Integer = 0
    Public Const CERRADO_HASTA_AÑO As Integer = 1
    Public Const CERRADO_HASTA_MES As Integer = 1
    Public Const CERRADO_HASTA_DIA As Integer = 1
    Public Const CERRADO_HASTA_HORA As Integer = 22
    Public Const CERRADO_HASTA_MINUTOS As Integer = 0
    Public Const CERRADO_HASTA_SEGUNDOS As Integer = 0
    ''' <summary>
    ''' A 15-minute step splits each hour into four slots.
    ''' </summary>
    Public Const INTERVALO_MINUTOS As Integer = 15
    Public Const CFORMATO_HORAS_MINUTOS As String = "HH:mm"
    ''' <summary>
    ''' This is a subfolder of the RUTA_IMAGES folder. The leading backslash lets it be appended
    ''' straight to a folder path that has no trailing separator.
    ''' </summary>
    Public Const CCARPETA_IMAGENES_DATOS As String = "\Imagenes\Datos\"
    Public Const FUENTE_1 As String = "Arial"
    Public Const TAMANNO_LETRA_BOTON_PANEL_4 As Integer = 12
    Public Const PADRON_COLOR_1 As Integer = 0
    Public Const INTEVALO As Integer = 1
    Public Const LISTA_VACIA As Integer = 0
    Public Const PRIMER_REGISTRO As Integer = 0
    Public Const NO_ACTIVADO As String = "NO"
    ''' <summary>Nombre del día por su índice (1 = lunes ... 7 = domingo).</summary>
    Public ReadOnly Dias() As String = {"", "Lunes", "Martes", "Miércoles", "Jueves", "Viernes", "Sábado", "Domingo"}

End Module
