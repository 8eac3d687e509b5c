''' <summary>
''' Nombres de tablas, columnas y consultas de la base de datos de la agenda.
''' </summary>
Public Module Tablas
    ''' <summary>Base de datos que califica las tablas ("main" en el fichero abierto).</summary>
    Public Const MIBASE As String = "main"
    ''' <summary>
    ''' Alias of MIBASE, so both constants hold the same value.
    ''' </summary>
    Public Const _db As String = MIBASE
    ''' <summary>
    ''' Put after "Provider=" in the connection strings built by FuncionesBD.Conexion and
    ''' UUID_Administrador.
    ''' </summary>
    Public Const proveedor As String = "Microsoft.Jet.OLEDB.4.0"
    ''' <summary>Base local de la agenda para los móviles, junto al programa.</summary>
    Public Const nombre_BD_local As String = "agenda.bd"

    ''' <summary>
    ''' Ends with a space so a table name can be joined straight on. For example, SELECT_ALL &amp;
    ''' TABLA_PARAMETROS gives "SELECT * FROM ParametrosAgenda".
    ''' </summary>
    Public Const SELECT_ALL As String = "SELECT * FROM "
    Public Const TABLA_PARAMETROS As String = "ParametrosAgenda"
    Public Const COL_NUM_CITA As String = "NumCita"
    ''' <summary>
    ''' Ends inside an open quote, so the caller must append the date text and the closing quote.
    ''' </summary>
    Public Const SELECT_MAX_NUM_CITA As String = "SELECT MAX(num_cita_dia) FROM citas WHERE fecha = '"
    Public Const TB_BASE_CONF As String = "configuracion"

    ' Agenda general (frm_General)
    Public Const SELECT_ALL_FROM_CITA_WHERE_CODIGO_EQUALS As String = "SELECT * FROM H_CITA WHERE NumCita = "
    ''' <summary>
    ''' Ends with "= " so the id is appended directly to complete the filter.
    ''' </summary>
    Public Const SELECT_SERVICIO_FROM_SERVICIOS_WHERE_ID_EQUALS As String = "SELECT nombre FROM servicios WHERE id = "
    ''' <summary>
    ''' Holds the same column name as COL_NUM_CITA.
    ''' </summary>
    Public Const FIELD_ID As String = "NumCita"
    Public Const FIELD_FECHA As String = "Fecha"
    Public Const FIELD_FECHA_INICIO As String = "Hora"
    Public Const FIELD_FECHA_FIN As String = "HoraFinal"
    Public Const FIELD_ESTADO As String = "Estado"
    Public Const FIELD_EMPLEADO As String = "_Empleado"
    Public Const FIELD_OBSERVACIONES As String = "Observaciones"
    Public Const FIELD_SERVICIO As String = "nombre"

    ' Servicios y secciones del alta de citas (frm_AltaCita)
    Public Const NOMBRE_TABLA_SERVICIO As String = "Servicio"
    Public Const COD_SECCION As String = "CodSeccion"
    Public Const ColorBoton As String = "ColorBoton"
    Public Const NOMBRESERVICIO As String = "Descripcion"
    Public Const DURACIONSERVICIO As String = "Duracion"
    ''' <summary>
    ''' Starts with a space so it can follow a table name or WHERE clause without a separator.
    ''' </summary>
    Public Const ORDEN_SERVICIOS As String = " ORDER BY Descripcion"
    ''' <summary>
    ''' CargarCabeceraMintervenc reads this table's first row for start, end and slot length. With
    ''' no row, it keeps 9:30 to 21:30 in 15-minute slots, which gives 48 columns.
    ''' </summary>
    Public Const HORARIO_PERSONALIZADO As String = "HorarioPersonalizado"
    Public Const HORA_COMIENZO As String = "HoraComienzo"
    Public Const HORA_FIN As String = "HoraFin"
    Public Const DURACION_CITA As String = "DuracionCita"

    ''' <summary>
    ''' Groups the Servicio column names under one class name.
    ''' </summary>
    Public NotInheritable Class NombreColumnaBD_Servicio
        Public Const CODIGO As String = "ID"
        Public Const DESCRIPCION As String = "Descripcion"
        Public Const PRECIO As String = "Precio"
        Public Const DURACION As String = "Duracion"
        Public Const IVA As String = "IVA"
    End Class

    Public NotInheritable Class SecFilSel
        ''' <summary>
        ''' Qualifies the table with MIBASE, giving "SELECT * FROM main.Secciones ORDER BY
        ''' Descripcion".
        ''' </summary>
        Public Const SQLNombreSecciones As String = "SELECT * FROM " & MIBASE & ".Secciones ORDER BY Descripcion"
    End Class

    ' Horario de empleados (frmHorarioEmpleados)
    Public Const tblEmpleado As String = "Empleado"
    Public Const tblEmpleado_Horarios As String = "Empleado_Horarios"
    Public Const tblSucursales As String = "Sucursales"
    Public Const tblOpcionesGenerales_Valores As String = "OpcionesGenerales_Valores"
    Public Const tblMantenimientoBase As String = "MantenimientoBase"
    Public Const TABLE_ID As String = "Id"
    Public Const TABLE_ID_EMP As String = "IdEmpleado"
    Public Const TABLE_NOMBRE As String = "Nombre"
    Public Const TABLE_FOTO As String = "Foto"
    Public Const TABLE_COLOR As String = "Color"
    Public Const TABLE_TIPO_MANTENIMIENTO As String = ""
    Public Const TIPO_MANTENIMIENTO_11 As Boolean = False
    Public Const USUARIO_MANTENIMIENTO As Long = 0
End Module
