Imports Utilidades
Imports FireSharp.Response
Imports FireSharp.Config
Imports FireSharp.Interfaces
Imports EmbeddedData
Partial Public Class frm_General
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears the migration state first, so it stays off unless the first Parametros_VariosA row
    ''' turns it on. EscucharFireBase and SaveDataLocally pass _isMigration and _migrationStore to
    ''' every local write.
    ''' </summary>
    Public Sub CargarDatosMigracion()
        _migrationStore = ""

        _isMigration = False

        Dim dr As DataTableReader
        dr = _database.ConsultaBD_DataTableReader("Select ultimafechanomostrar, ultimafechanomostrar_AMB, Castigos from Parametros_VariosA")
        ' With no row, migration stays off with an empty store.
        If dr.Read Then
            If IsDBNull(dr.Item("ultimafechanomostrar")) Then
                _isMigration = False
                _migrationStore = ""
            Else
                ' The three checks are separate Ifs, but a value can match only one of them. A
                ' value of "01/01/0001" or "0" turns migration on and takes the store name from
                ' ultimafechanomostrar_AMB; an empty value or any other value leaves it off.
                If dr.Item("ultimafechanomostrar") = "" Then
                    _isMigration = False
                    _migrationStore = ""
                End If
                If dr.Item("ultimafechanomostrar") = "01/01/0001" Then
                    _isMigration = True
                    _migrationStore = CStr(dr.Item("ultimafechanomostrar_AMB"))
                End If
                If dr.Item("ultimafechanomostrar") = "0" Then
                    _isMigration = True
                    _migrationStore = CStr(dr.Item("ultimafechanomostrar_AMB"))
                End If
            End If
        End If
        dr.Close()

    End Sub
    ''' <summary>
    ''' Each value is kept only when its query returns a row; otherwise the field keeps whatever it
    ''' held before.
    ''' </summary>
    Public Sub CargarDatosIniciales()
        Dim dr As DataTableReader

        dr = _database.ConsultaBD_DataTableReader("VerDespConsumoProducto" & _userName & ";")
        If dr.Read = True Then
            idMesERP = CLng(dr.Item("idMesERP"))
        End If


        dr = _database.ConsultaBD_DataTableReader("VerPais;")
        If dr.Read = True Then
            ' IIf evaluates both branches, but reading a DBNull item does not throw, so a null
            ' column becomes "" (or False for the ERP flag).
            iso = IIf(IsDBNull(dr.Item("Iso")), "", dr.Item("Iso"))
            nombrePais = IIf(IsDBNull(dr.Item("Pais")), "", dr.Item("Pais"))
            existeIntegracionERP = IIf(IsDBNull(dr.Item("ExisteIntegracionERP_M")), False, dr.Item("ExisteIntegracionERP_M"))
        End If
        dr.Close()
        lblFecha.Text = Date.Now.ToLongDateString
        ' Tag keeps the full date for later code: SaveDataLocally passes it to ObtenerOrdenFecha,
        ' and ColorearHorarioEmpleado takes the weekday from it.
        lblFecha.Tag = Date.Now
    End Sub


    'al salir de la pantalla
    Private Sub OnCloseRequested(sender As Object, e As EventArgs) Handles cmd_Salir.Click
        Close()
    End Sub


    'Al cerrar la pantalla
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only closes on the fourth day of a month write a row, for the month four months ahead in
        ' yyyy-MM form; closing on January 4 writes May of the same year.
        If Date.Now.Day = 4 Then
            _database.GrabacionBD("INSERT INTO CalendarioAgendaNoMostrar (fechanomostrar) Values ('" & Format(Date.Now.AddMonths(4), "yyyy-MM") & "');")
        End If

        _instance = Nothing

        QuitarEscuchadorFireBase()

    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        ' _database must exist before PantallaInicial runs, because every loader it calls queries
        ' through it.
        _database = New ConexionBD(_connection)
        cargarcomanderos()
        PantallaInicial()
    End Sub
    ''' <summary>
    ''' Returns Id_Unico from the first device row, or an empty string when there are no rows or the
    ''' value is null.
    ''' </summary>
    Function ObtenerIdUnicoDispositivos() As String
        Dim Mensaje As String = ""
        Dim consulta As String = "SELECT Id_Unico,Activo,Id_Dispositivo FROM Seg_Listado_Dispositivos;"
        Dim dr As DataTableReader = _database.ConsultaBD_DataTableReader(consulta) ' EL RESULTADO DE LA CONSULTA LO GUARDO EN EL DR 
        If dr.Read Then
            If IsDBNull(dr.Item("Id_Unico")) = False Then Mensaje = dr.Item("Id_Unico")
        End If
        dr.Close()
        Return Mensaje
    End Function

End Class
