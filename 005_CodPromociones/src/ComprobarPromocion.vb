Public Class ComprobarPromocion

  ' ***************************************************************************************
  '
  '                                VARIABLES PRIVADAS
  '
  ' ***************************************************************************************

  '
  ' Objeto de acceso a BBDD
  '
  Private _ConexionAPP As ConexionNet

  '
  ' Variable con el número de disco
  '
  Private _disco_num As String

  '
  ' Variable con el procedimiento de Azure
  '
  Private _procAzure As String

  '
  ' Variable con las horas límite de la promoción
  '
  Private _horasLimite As Int64 = 0

  '
  ' Variable con el codigo de la promoción
  '
  Private _codPromo As String

  '
  ' Variable con la conexión a BBDD
  '
  Private _conex As OleDb.OleDbConnection

  ' ***************************************************************************************
  '
  '                                MÉTODOS PÚBLICOS
  '
  ' ***************************************************************************************

  '---------------------------------------------------------
  ' PROCEDIMIENTO: ComprobarPromocion
  '
  ' DESCRIPCION: Constructor del objeto
  '
  '---------------------------------------------------------
  Public Sub New(ByVal con As OleDb.OleDbConnection, disco_num As String, procAzure As String, codPromo As String)

    _conex = con

    _ConexionAPP = New ConexionNet(con)

    _disco_num = disco_num
    _procAzure = procAzure
    _codPromo = codPromo

  End Sub

  '---------------------------------------------------------
  ' PROCEDIMIENTO: MostrarPromocion
  '
  ' DESCRIPCION: Muestra el formulario de la promoción para este disco
  '
  '---------------------------------------------------------
  Public Sub MostrarPromocion(pos As Point, tamaño As Size)

    '
    ' Creamos el tamaño del formulario de promoción
    '
    tamaño = New Size(502, 212)

    '
    ' Obtenemos la posición para que se muestre el formulario en la parte de abajo-derecha
    '
    pos = New Point(Screen.PrimaryScreen.WorkingArea.Width - 502 - 15, Screen.PrimaryScreen.WorkingArea.Height - 212 - 20)

    '
    ' Creamos un objeto de redimensión
    '
    Dim _RedimensionarNet As New RedimensionarNet(_conex, _disco_num, _procAzure)

    '
    ' Mostramos el formulario
    '
    Dim frmPromo As New frmPromocion(_conex, _disco_num, _procAzure, _RedimensionarNet, pos, tamaño, "", _codPromo)
    Dim respuestaPromo As DialogResult = frmPromo.ShowDialog()

  End Sub

  '---------------------------------------------------------
  ' PROCEDIMIENTO: BorrarPromocion
  '
  ' DESCRIPCION: Borrar la promoción de base de datos
  '
  '---------------------------------------------------------
  Public Sub BorrarPromocion()

    '
    ' Borramos la promoción
    '
    _ConexionAPP.GrabacionBD("DELETE FROM PROMOCIONES WHERE disco_num = '" & _disco_num & _procAzure & "'")
    Dim resultProm2 As Integer = _ConexionAPP.GrabacionBD("UPDATE PROMOCIONES SET estado_promo_ok = '' WHERE disco_num = '" & _disco_num & _procAzure & "'")
    Dim resultProm3 As Integer = _ConexionAPP.GrabacionBD("UPDATE PROMOCIONES SET tipo_promo = 0, descuento_promo = 0, solo_si = 0 WHERE disco_num = '" & _disco_num & _procAzure & "'")

  End Sub

  '---------------------------------------------------------
  ' PROCEDIMIENTO: EsDiaPromocion
  '
  ' DESCRIPCION: Comprueba si la fecha del día es válida para promocionar
  '              En este caso los días 27 y 28 de cada mes
  '
  '---------------------------------------------------------
  Public Function EsDiaPromocion(ByVal Fecha As Date) As Boolean

    '
    ' Activamos la promoción los días 27 y 28 de cada mes
    '
    EsDiaPromocion = False

    If Fecha.Day = 27 Or Fecha.Day = 28 Then
      EsDiaPromocion = True
    End If

    '
    ' Borramos las promociones anteriores y grabamos la nueva
    '
    If EsDiaPromocion Then

      Dim idxFecha As String = Now.ToString("yyyyMMdd")
      Dim FechaFin As String = Now.AddDays(1).ToString("yyyyMMdd")

      Dim nBBDD As Int64 = 1
      Dim descuento As Double = 20.0
      Dim horasLimite As Int64 = 48
      Dim ordenPromo As Integer = 2

      If Weekday(Fecha, FirstDayOfWeek.Monday) = 7 Then
        FechaFin = Now.ToString("yyyyMMdd")
        horasLimite = 24
      End If

      Dim resultProm1 As Integer = _ConexionAPP.GrabacionBD("DELETE FROM PROMOCIONES WHERE disco_num = '" & _disco_num & _procAzure & "'")
      _ConexionAPP.GrabacionBD("UPDATE PROMOCIONES SET estado_promo_ok = '' WHERE disco_num = '" & _disco_num & _procAzure & "'")
      Dim resultProm3 As Integer = _ConexionAPP.GrabacionBD("UPDATE PROMOCIONES SET tipo_promo = 0, descuento_promo = 0, solo_si = 0 WHERE disco_num = '" & _disco_num & _procAzure & "'")
      Dim cmdNueva As New OleDb.OleDbCommand("INSERT INTO PROMOCIONES (disco_num) VALUES (?)", _conex)
      cmdNueva.Parameters.AddWithValue("disco_num", _disco_num & _procAzure)
      cmdNueva.ExecuteNonQuery()
      Dim resultProm4 As Integer = _ConexionAPP.GrabacionBD("UPDATE PROMOCIONES SET num_base = " & nBBDD & ", orden = " & ordenPromo & ", inicio_promo = " & idxFecha & " WHERE disco_num = '" & _disco_num & _procAzure & "'")
      Dim resultProm5 As Integer = _ConexionAPP.GrabacionBD("UPDATE PROMOCIONES SET id_promo = " & nBBDD & ", descuento_promo = " & descuento & " WHERE disco_num = '" & _disco_num & _procAzure & "'")
      Dim resultProm6 As Integer = _ConexionAPP.GrabacionBD("UPDATE PROMOCIONES SET tipo_promo = " & nBBDD & ", fin_promo = " & FechaFin & ", horas_limite = " & horasLimite & " WHERE disco_num = '" & _disco_num & _procAzure & "' AND (horas_limite IS NULL OR horas_limite <> " & horasLimite & ")")

    End If

  End Function

  '---------------------------------------------------------
  ' PROCEDIMIENTO: HayPromocionActiva
  '
  ' DESCRIPCION: Comprueba si hay una promoción activa
  '
  '---------------------------------------------------------
  Public Function HayPromocionActiva() As Boolean

    '
    ' Función de retorno
    '
    HayPromocionActiva = False

    '
    ' Controles si hay promoción
    '
    Dim _haypromocion As Boolean = False

    '
    ' ID de la promoción
    '
    Dim _idPromocion As String = ""

    '
    ' Inicio de la promoción
    '
    Dim _inicio_promo As Date

    '
    ' Fin de la promoción
    '
    Dim _fin_promo As Date

    '
    ' Descuento de la promoción
    '
    Dim _descuento_promo As Double = 0

    '
    ' Diferencia de número de año entre inicio y fin
    '
    Dim _dif_anos As Long = -1

    '
    ' Tipo de promocion
    '
    Dim _tipo_promocion As Long = 0

    '
    ' Consultamos si existe la promoción
    '
    Dim consulta As String = "SELECT ID, inicio_promo, fin_promo, descuento_promo, tipo_promo, fin_promo - inicio_promo AS dif_anos FROM PROMOCIONES WHERE disco_num = '" & _disco_num & _procAzure & "'"
    Dim CDataR As DataTableReader = _ConexionAPP.ConsultaBD_DataTableReader(consulta)
    If CDataR.Read Then
      _haypromocion = True
      _idPromocion = CDataR.Item("ID")
      _inicio_promo = CDataR.Item("inicio_promo")

      '
      ' Obtenemos la diferencia entre inicio y fin como número
      '
      Dim strDifAnos As String = CDataR.Item("dif_anos")
      strDifAnos = strDifAnos.Replace("días", "")
      strDifAnos = strDifAnos.Replace("horas", "")
      _dif_anos = strDifAnos
    End If
    CDataR.Close()

    '
    ' La promoción existe. Miramos las fechas que tenemos
    '
    If _haypromocion Then

      '
      ' Montar la fecha con las horas y minutos correspondientes del inicio de promoción a las 10 horas.
      '
      Dim H_inicio_promo As New Date(_inicio_promo.Year, _inicio_promo.Month, _inicio_promo.Day, 10, 0, 0)

      '
      ' Obtenemos el descuento de la promoción
      '
      consulta = "SELECT descuento_promo FROM PROMOCIONES WHERE disco_num = '" & _disco_num & _procAzure & "'"
      CDataR = _ConexionAPP.ConsultaBD_DataTableReader(consulta)
      If CDataR.Read Then
        _descuento_promo = CDataR.Item("descuento_promo")
      End If
      CDataR.Close()

      '
      ' Obtenemos el fin de la promoción y el límite de horas
      '
      consulta = "SELECT ID, fin_promo, horas_limite, fin_promo - inicio_promo AS dif_anos FROM PROMOCIONES WHERE disco_num = '" & _disco_num & _procAzure & "'"
      CDataR = _ConexionAPP.ConsultaBD_DataTableReader(consulta)
      If CDataR.Read Then
        _fin_promo = CDataR.Item("fin_promo")
        _horasLimite = CDataR.Item("horas_limite")
      End If
      CDataR.Close()

      '
      ' Comprobamos si hay descuento y si la promoción ya ha empezado
      '
      If _descuento_promo > 0 And H_inicio_promo <= Date.Now Then

        '
        ' Comprobamos cuantas horas han pasado
        '
        Dim dif_horas As Integer = DateDiff(DateInterval.Hour, H_inicio_promo, Date.Now)

        '
        ' No hemos sobrepasado el nº de horas límite
        '
        If dif_horas < _horasLimite Then
          HayPromocionActiva = True
        End If

      End If

    End If

  End Function

End Class
