''' <summary>
''' Constantes de la agenda general (frm_General): rejilla de horas, horarios y ayuda.
''' </summary>
Public Module Constantes
    Public Const CADENA_VACIA As String = ""
    Public Const CADENA_NO_UF As String = "NO_UF"
    Public Const SEPARADOR_ESPACIO As String = " "
    Public Const SEPARADOR_DIAS As String = ":"
    ''' <summary>
    ''' Appending it to an "HH:mm" text adds the seconds, so "09:00" becomes "09:00:00".
    ''' </summary>
    Public Const SEPARADOR_HORAS_SS As String = ":00"
    Public Const SEPARADOR_AYUDA As String = "\Ayuda\"
    Public Const SEPARADOR_AYUDA_EXT As String = ".htm"
    Public Const TITULO_AYUDA_GENERAL As String = "agenda_general.htm"

    Public Const COLUMNA_CABECERA_HORAS As String = "Horas"
    Public Const ANTERIOR_HORA_ACT As Integer = -1
    Public Const FILA_INICIAL As Integer = 1
    Public Const FILA_INCREMENTO_UNO As Integer = 1
    Public Const FILA_INCREMENTO_DOS As Integer = 2
    Public Const SIG_FILA As Integer = 1
    Public Const SALIR_BUCLE_CON_TRUE As Boolean = False
    ''' <summary>
    ''' Con_Horarios_Autorizados turns DayOfWeek.Sunday (0) into this 7. So dia_semana runs from
    ''' Monday 1 to Sunday 7, while Monday to Saturday keep their DayOfWeek numbers.
    ''' </summary>
    Public Const DOMINGO As Integer = 7

    ''' <summary>Resultados de Horarios.EstarDisponible: hueco libre dentro del horario o fuera de él.</summary>
    Public Const COLOR_NO_HUECO As Boolean = True
    Public Const COLOR_HUECO As Boolean = False
    Public Const TIEMPO_LECTURA As Boolean = False
    Public Const FONDO_OSCURO As Boolean = True
    Public Const HORAS_INTERVALO As Integer = 0
    Public Const SEGUNDOS_INTERVALO As Integer = 0

    ''' <summary>
    ''' From 09:00 to 21:00 in 30-minute steps gives twelve hours of two slots each, 24 slots.
    ''' </summary>
    Public Const VALOR_DEFECTO_HORA_INICIO As String = "09:00"
    Public Const VALOR_DEFECTO_HORA_FIN As String = "21:00"
    Public Const VALOR_DEFECTO_INTERVALO_EN_MINUTOS As Integer = 30

    Public Const SELECT_HORAS_VALIDAS As String = "SELECT hora_inicio, hora_fin, intervalo FROM horas_validas"
    Public Const SELECT_DOCTOR_BY_ID_DOCTOR As String = "SELECT nombre, apellidos FROM doctores WHERE id_doctor = "
    ''' <summary>
    ''' The three parts join around the doctor id and the weekday; 5 and 7 give "... WHERE id_doctor
    ''' = 5 AND dia_semana = 7 ORDER BY hora_inicio".
    ''' </summary>
    Public Const SELECT_HORARIO_DOCTOR1 As String = "SELECT hora_inicio, hora_fin FROM horarios WHERE id_doctor = "
    Public Const SELECT_HORARIO_DOCTOR2 As String = " AND dia_semana = "
    Public Const SELECT_HORARIO_DOCTOR3 As String = " ORDER BY hora_inicio"
End Module
