' Decides whether this machine passes a hardware-based license check by comparing its latest
' stored hardware reports against minimums chosen by program type. The check runs only when the
' configuration enables it. The disk, processor-count, RAM and speed readings are tested in that
' order, each one only if the earlier ones did not pass. The first reading that exceeds its
' minimum is recorded through GuardarMotivo.
Imports System.Management
Imports System.Security.Cryptography
Imports System.Security

Partial Public Class Utilidades1

    '_________________________________________________________________________________________________________________________
    Private Function ValidateLicense() As Boolean

        ' The check is active only when the configuration value COMPROBAR_EQUIPO_VIRTUAL is
        ' exactly "SI". Any other value leaves resul False, so no queries run and the function
        ' returns False.
        Dim resul As Boolean = If(DevuelveConfiguracion("COMPROBAR_EQUIPO_VIRTUAL") = "SI", True, False)

        Dim i_valor As Integer
        Dim i_disco As Long
        Dim i_procesadores As Long
        Dim i_RAM As Long
        Dim i_VELOCIDAD As Long
        Dim i_ANTIGUEDAD As Long


        ' Each known program type sets the values the hardware must exceed: disk size, processor
        ' count, RAM in gigabytes (after the division below), processor speed and a number of
        ' days. An unrecognised type forces False.
        Select Case UCase(tipo_programa)

            Case "RALBELIO_CLIENTE"

                i_disco = 500
                i_procesadores = 2
                i_RAM = 4
                i_VELOCIDAD = 3000
                i_ANTIGUEDAD = 365

            Case "RALBELIO_DIGITADOR"

                i_disco = 500
                i_procesadores = 2
                i_RAM = 4
                i_VELOCIDAD = 3000
                i_ANTIGUEDAD = 365

            Case "RALBELIO_PC_PROPIA"

                i_disco = 500
                i_procesadores = 2
                i_RAM = 4
                i_VELOCIDAD = 3000
                i_ANTIGUEDAD = 365

            Case "DORNEREX"
                i_disco = 100
                i_procesadores = 2
                i_RAM = 6
                i_VELOCIDAD = 3
                i_ANTIGUEDAD = 180

            Case "COMPARTA"
                i_disco = 60
                i_procesadores = 1
                i_RAM = 1
                i_VELOCIDAD = 1
                i_ANTIGUEDAD = 120

            Case "COMPARTA_DIGITADOR"
                i_disco = 200
                i_procesadores = 4
                i_RAM = 4
                i_VELOCIDAD = 2.2
                i_ANTIGUEDAD = 120

            Case Else
                resul = False
        End Select

        If resul Then

            ' resul is reused here. It becomes True as soon as one reading exceeds its minimum,
            ' and each later check runs only while it is still False, so only the first passing
            ' reason is saved.
            resul = False

            Dim consulta As String
            Dim dts As DataTableReader


            ' The subquery finds the newest fecha_reporte for this equipment and disk name. ORDER
            ' BY veces_reporte DESC LIMIT 1 keeps a single row when several share that date. The
            ' later queries follow the same pattern but order by hora_reporte.
            consulta = "SELECT tamanno_disco FROM t_ra_infor_discos_duros  WHERE nombre_disco = 'disco " + CInt(disco_num).ToString + "' AND equipo_ser8 = " & ID_Equipo() & " AND fecha_reporte = " & "(SELECT MAX(fecha_reporte) FROM t_ra_infor_discos_duros WHERE nombre_disco = 'disco " + CInt(disco_num).ToString + "' AND equipo_ser8 = " & ID_Equipo() & ")" & " ORDER BY veces_reporte DESC LIMIT 1"

            dts = _database.ConsultaBD_DataTableReader(consulta)

            ' When no report row exists, Read returns False and this check does not pass, leaving
            ' the next check to decide.
            If dts.Read Then
                i_valor = dts("tamanno_disco")
                If (i_valor > i_disco) Then
                    resul = True
                    GuardarMotivo("tamanno_disco")
                End If
            End If

            dts.Close()

            If resul = False Then
                consulta = "SELECT procesador_num FROM t_ra_infor_procesador  WHERE equipo_ser8 = " & ID_Equipo() & " AND fecha_reporte = " & "(SELECT MAX(fecha_reporte) FROM t_ra_infor_procesador WHERE equipo_ser8 = " & ID_Equipo() & ")" & " ORDER BY hora_reporte DESC LIMIT 1"

                dts = _database.ConsultaBD_DataTableReader(consulta)

                If dts.Read Then
                    i_valor = dts("procesador_num")
                    If (i_valor > i_procesadores) Then
                        resul = True
                        GuardarMotivo("procesador_num")
                    End If
                End If

                dts.Close()

            End If

            If resul = False Then
                consulta = "SELECT MemoriaTotal FROM t_ra_infor_ram  WHERE equipo_ser8 = " & ID_Equipo() & " AND fecha_reporte = " & "(SELECT MAX(fecha_reporte) FROM t_ra_infor_ram WHERE equipo_ser8 = " & ID_Equipo() & ")" & " ORDER BY hora_reporte DESC LIMIT 1"

                dts = _database.ConsultaBD_DataTableReader(consulta)

                If dts.Read Then
                    ' MemoriaTotal is divided by 1024 before the comparison. For example, 8192 /
                    ' 1024 = 8, which exceeds a minimum of 4.
                    i_valor = (dts("MemoriaTotal") / 1024)
                    If (i_valor > i_RAM) Then
                        resul = True
                        GuardarMotivo("MemoriaTotal")
                    End If
                End If

                dts.Close()

            End If

            If resul = False Then
                consulta = "SELECT velocidad_fsb FROM t_ra_infor_procesador  WHERE equipo_ser8 = " & ID_Equipo() & " AND fecha_reporte = " & "(SELECT MAX(fecha_reporte) FROM t_ra_infor_procesador WHERE equipo_ser8 = " & ID_Equipo() & ")" & " ORDER BY hora_reporte DESC LIMIT 1"

                dts = _database.ConsultaBD_DataTableReader(consulta)

                If dts.Read Then
                    ' Val keeps only the leading numeric part of the stored value, so a reading
                    ' such as "3200 MHz" becomes 3200.
                    i_valor = Val(dts("velocidad_fsb"))
                    If (i_valor > i_VELOCIDAD) Then
                        resul = True
                        GuardarMotivo("velocidad_fsb")
                    End If
                End If

                dts.Close()

            End If

            If resul Then
                If obtenerF_Instalacion().AddDays(i_ANTIGUEDAD) > DateTime.Now Then Return True

            End If

        End If

        ' Reaching this line with True means checking is enabled, the program type is known and at
        ' least one hardware reading exceeded its minimum.
        Return resul

    End Function


End Class
