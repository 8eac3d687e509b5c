''' <summary>
''' Datos del puesto que comparten las pantallas de la agenda.
''' </summary>
Public Module Variables

    Private _uuidAdministrador As String

    ''' <summary>Empleado que hace los cambios (0: ninguno identificado).</summary>
    Public Emp_Codigo As Long = 0

    ''' <summary>Carpeta donde se dejan los datos exportados.</summary>
    Public exportarDatos As String = Application.StartupPath & "\Exportar"

    ''' <summary>
    ''' Identificador de este puesto: el disco y el procesador registrados en hc.FDB (NBTG_NUMERO_SERIE).
    ''' </summary>
    Public ReadOnly Property UUID_Administrador As String
        Get
            If _uuidAdministrador Is Nothing Then
                Dim cn As New OleDb.OleDbConnection("Provider=" & proveedor & ";Data Source=" & AppDomain.CurrentDomain.BaseDirectory & "\..\..\BD\hc.FDB;uid=;pwd=")
                cn.Open()
                Dim dr As DataTableReader = New Utilidades.ConexionBD(cn).ConsultaBD_DataTableReader("select * from NBTG_NUMERO_SERIE")
                _uuidAdministrador = ""
                If dr.Read Then _uuidAdministrador = CStr(dr("Disco")) & CStr(dr("Procesador"))
                dr.Close()
                cn.Close()
            End If
            Return _uuidAdministrador
        End Get
    End Property

End Module
