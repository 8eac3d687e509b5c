Imports System.Management
Imports App.Resources


Partial Public Class Utilidades1
    Private Const KeyPartA As String = "ZWTNMABCKL"
    Private Const KeyPartB As String = "NQPADSMT2B"
    ''' <summary>
    ''' Connection used by every query method below; each one opens a DataTableReader through it and
    ''' closes it before returning.
    ''' </summary>
    Private _database As ConexionBD

    Public Property disco_num As String = ""
    Public Property Procedure As String = ""
    Public Property procAzure As String = ""
    Public Property cod_tipo_programa As Integer = ResourceBuffer.ReadInt32(10056)
    Public Property tipo_programa As String = ""
    Public Property EstadoAz As Integer = ResourceBuffer.ReadInt32(10060)
    Public Property TipoLicAz As Integer
    Public Property fCadAz As Date

    Private _idNumber As String
    Private _auxiliaryText As String

    ''' <summary>
    ''' Stores the disk and procedure identifiers as given, and they stay in that raw form. The
    ''' query methods pass them through DecodeNumericChunks each time they build a query, except
    ''' ObtenerEmpeceComo, which uses them unchanged.
    ''' </summary>
    Public Sub New(ByVal _bd As ConexionBD, ByVal discoNum As String, ByVal procNum As String, ByVal tipoPrograma As String, ByVal textoAuxiliar As String)
        disco_num = discoNum
        Procedure = procNum
        tipo_programa = tipoPrograma
        _database = _bd
        _auxiliaryText = textoAuxiliar
    End Sub

    Public Property NumId As String
        Get
            Return _idNumber
        End Get
        Set(ByVal value As String)
            _idNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the current date and time when no row matches. Otherwise the stored value is passed
    ''' through EncodeCharIndices and then ParseSeparatedDate to produce the date.
    ''' </summary>
    Public Function obtenerF_Instalacion() As Date
        obtenerF_Instalacion = Date.Now
        ' The query text is a concatenation of resource strings with the decoded disk and
        ' procedure numbers inserted between them.
        Dim drDatosIns As DataTableReader = _database.ConsultaBD_DataTableReader(StringResources.ReadString(8106) & DecodeNumericChunks(disco_num, StringResources.ReadString(8193)) & StringResources.ReadString(8206) & DecodeNumericChunks(Procedure, StringResources.ReadString(8193)) & StringResources.ReadString(516))
        If drDatosIns.Read Then
            obtenerF_Instalacion = ParseSeparatedDate(EncodeCharIndices(drDatosIns.Item(StringResources.ReadString(8193)), StringResources.ReadString(8241)))
        End If
        drDatosIns.Close()
    End Function
    ''' <summary>
    ''' Calls ObtenerTipoLic first, which runs its own query, and uses the result to choose the
    ''' column to read. The first two cases select the same column. The value then goes through the
    ''' same two-step conversion as the installation date.
    ''' </summary>
    Public Function ObtenerFechaInicioLicencia() As Date
        ObtenerFechaInicioLicencia = Date.Now()
        Dim sCampo As String = ""

        Select Case CStr(ObtenerTipoLic())
            Case StringResources.ReadString(3305)
                sCampo = StringResources.ReadString(8254)
            Case StringResources.ReadString(4257)
                sCampo = StringResources.ReadString(8254)
            Case Else
                sCampo = StringResources.ReadString(8193)
        End Select

        Dim sConsulta As String = StringResources.ReadString(7183) & sCampo & StringResources.ReadString(8267) & DecodeNumericChunks(disco_num, StringResources.ReadString(8193)) & StringResources.ReadString(8206) & DecodeNumericChunks(Procedure, StringResources.ReadString(8193)) & StringResources.ReadString(516)
        Dim drDatosIni As DataTableReader = _database.ConsultaBD_DataTableReader(sConsulta)
        If drDatosIni.Read Then
            Dim FechaDesencriptada As String
            FechaDesencriptada = drDatosIni.Item(sCampo)
            ' EncodeCharIndices uses a fixed resource string as its key here, the same key as in
            ' the other date methods, so all stored dates go through one transformation.
            FechaDesencriptada = EncodeCharIndices(FechaDesencriptada, StringResources.ReadString(8241))
            FechaDesencriptada = ParseSeparatedDate(FechaDesencriptada)
            ObtenerFechaInicioLicencia = FechaDesencriptada
        End If
        drDatosIni.Close()

    End Function

    ''' <summary>
    ''' Maps three license types to separate expiry columns and any other type to a default column.
    ''' If no row is found, the result stays Date.Now.
    ''' </summary>
    Public Function ObtenerFechaCaducidad() As Date
        ObtenerFechaCaducidad = Date.Now

        Dim sCampo As String = ""

        Select Case CStr(ObtenerTipoLic())
            Case StringResources.ReadString(3305)
                sCampo = StringResources.ReadString(8328)
            Case StringResources.ReadString(4257)
                sCampo = StringResources.ReadString(8341)
            Case StringResources.ReadString(4260)
                sCampo = StringResources.ReadString(8354)
            Case Else
                sCampo = StringResources.ReadString(8193)
        End Select

        ' The Else branch is reached only when the chosen column name is an empty string.
        If sCampo <> "" Then
            Dim drDatosFecha As DataTableReader = _database.ConsultaBD_DataTableReader(StringResources.ReadString(7183) & sCampo & StringResources.ReadString(8267) & DecodeNumericChunks(disco_num, StringResources.ReadString(8193)) & StringResources.ReadString(8206) & DecodeNumericChunks(Procedure, StringResources.ReadString(8193)) & StringResources.ReadString(516))
            If drDatosFecha.Read = True Then
                Dim FechaDesencriptada As String
                FechaDesencriptada = drDatosFecha.Item(sCampo)
                FechaDesencriptada = EncodeCharIndices(FechaDesencriptada, StringResources.ReadString(8241))
                FechaDesencriptada = ParseSeparatedDate(FechaDesencriptada)
                ObtenerFechaCaducidad = FechaDesencriptada
            End If
            drDatosFecha.Close()
        Else
            Dim Fecha As Date
            Fecha = ObtenerFechaInicioLicencia()
            ' The fallback is the license start date plus a day count read from the resource
            ' buffer. This calls ObtenerTipoLic a second time through ObtenerFechaInicioLicencia,
            ' which means another query.
            ObtenerFechaCaducidad = Fecha.AddDays(ResourceBuffer.ReadDouble(5980))
        End If
    End Function
    ''' <summary>
    ''' The result starts as a resource-defined default and is replaced only when the row's type
    ''' value is non-empty. A DBNull column is swapped for another resource integer before the
    ''' check.
    ''' </summary>
    Public Function ObtenerTipoLic() As Integer
        ObtenerTipoLic = ResourceBuffer.ReadInt32(5988)
        Dim TLic As String
        TLic = ""

        Dim disco As String = DecodeNumericChunks(disco_num, StringResources.ReadString(8193))
        Dim sproc As String = DecodeNumericChunks(Procedure, StringResources.ReadString(8193))


        Dim drDatos As DataTableReader = _database.ConsultaBD_DataTableReader(StringResources.ReadString(8367) & disco & StringResources.ReadString(8450) & sproc & StringResources.ReadString(516))
        If drDatos.Read = True Then
            TLic = IIf(IsDBNull(drDatos.Item(StringResources.ReadString(8481))), ResourceBuffer.ReadInt32(6016), drDatos.Item(StringResources.ReadString(8481)))
        End If
        drDatos.Close()

        If TLic.Length > 0 Then
            ' Only the first character of the stored type is decoded and converted to the Integer
            ' result. Callers compare it as a string through CStr.
            ObtenerTipoLic = DecodeNumericChunks(TLic.Substring(0, 1), StringResources.ReadString(8193))
        End If
    End Function
    ''' <summary>
    ''' Returns True when no row exists for this disk and procedure, and False as soon as a row is
    ''' found. The column values are never read.
    ''' </summary>
    Public Function ObtenerEmpeceComo() As Boolean
        ObtenerEmpeceComo = True
        ' The raw disk and procedure strings are concatenated here without decoding, unlike in the
        ' other queries.
        Dim discoproc As String = disco_num & Procedure

        Dim drConsulta As DataTableReader = _database.ConsultaBD_DataTableReader(StringResources.ReadString(8494) & discoproc & StringResources.ReadString(516))
        If drConsulta.Read Then
            ObtenerEmpeceComo = False
        End If
        drConsulta.Close()
    End Function
    ''' <summary>
    ''' The table name chooses the column, and the same name is also the key passed to
    ''' DecodeNumericChunks. If the upper-cased name matches neither case, Tipo stays empty inside
    ''' the query.
    ''' </summary>
    Public Function numeroActual(ByVal tabla As String) As Integer
        Dim sNumero As String = StringResources.ReadString(3305)
        Dim Tipo As String = ""

        Select Case UCase(tabla)
            Case StringResources.ReadString(8241)
                Tipo = StringResources.ReadString(8683)
            Case StringResources.ReadString(8666)
                Tipo = StringResources.ReadString(8694)
        End Select

        Dim nReader As DataTableReader = _database.ConsultaBD_DataTableReader(StringResources.ReadString(7183) & Tipo & StringResources.ReadString(8713) & tabla & StringResources.ReadString(5477) & Tipo & StringResources.ReadString(8730) & DecodeNumericChunks(disco_num, tabla) & StringResources.ReadString(8743) & Tipo & StringResources.ReadString(8756) & DecodeNumericChunks(Procedure, tabla) & StringResources.ReadString(516))
        If nReader.Read Then
            ' Reads the column at an ordinal position taken from the resource buffer, not by its
            ' name.
            sNumero = nReader.Item(ResourceBuffer.ReadInt32(6104))
        End If
        nReader.Close()
        ' Val reads leading numeric characters, so a value that is not numeric gives 0 rather than
        ' an exception. If no row is found, the resource default string is parsed instead.
        numeroActual = CInt(Val(sNumero))
    End Function
    ''' <summary>
    ''' Builds a six-part day, month and year code. Day and month get a resource-string prefix when
    ''' they have one digit, and the year is cut to its last two digits, so 2024 gives "24".
    ''' </summary>
    Private Function FormatDateCode(ByVal Fecha As Date) As String
        Dim stringDia As String = Fecha.Day
        Dim stringMes As String = Fecha.Month
        Dim stringAño As String = Right(Year(Fecha), 2)
        stringDia = IIf(Len(stringDia) = 1, StringResources.ReadString(3305) & stringDia, stringDia)
        stringMes = IIf(Len(stringMes) = 1, StringResources.ReadString(3305) & stringMes, stringMes)

        Return (stringDia & stringMes & stringAño)
    End Function
End Class
