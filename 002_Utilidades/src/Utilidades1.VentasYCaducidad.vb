' Checks a monthly sales cap for free licences and rewrites stored limit values for two local
' tables. ComprobarLimiteItems returns True unless the program type contains DIC or PORTAL, the
' licence type is Free, the table is TICKETS and the stored count for that sale's month has
' reached the cap. ModificarCad builds an UPDATE whose column names come from the table name and
' whose filter values are produced by DecodeNumericChunks from disco_num and Procedure, then
' passes it to Update_BD_Local.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Microsoft.Win32
Imports System.Management
Imports System.Security.Cryptography

Partial Public Class Utilidades1

    ''' <summary>
    ''' COMPRUEBA SI HAY LIMBITE DE ITEMS x SUPERADO
    ''' </summary>
    ''' <returns>true si quedan ventas, false si se superan</returns>
    Public Function ComprobarLimiteItems(tabla As String, fechaventa As Date) As Boolean
        Dim blnQuedanVentas As Boolean = True
        Dim dtr As DataTableReader
        ' Or and And do not short-circuit here, so ObtenerTipoLic is called on every invocation.
        If (tipo_programa.Contains("DIC") Or tipo_programa.Contains("PORTAL")) And ObtenerTipoLic() = "Free" Then

            If tabla = "TICKETS" = True Then
                ' A call made with this exact hard-coded date is counted against the current month
                ' instead.
                If fechaventa = New Date(2011, 11, 25) Then fechaventa = Date.Now
                ' Counts are stored per month keyed by the month's first day, so a sale on the
                ' 17th reads the row for the 1st of that month. If no row exists, the result stays
                ' True.
                dtr = _database.ConsultaBD_DataTableReader("select num_ventas_dia from num_ventas_dia where mes_ventas_dia='" & Format(fechaventa, "yyyy/MM/01") & "'")
                If dtr.Read Then
                    Dim MaximoVentas As Integer = 500
                    ' These exact program types raise the cap from 500 to 1000, so with 800 sales
                    ' this month they still get True while the others get False.
                    If tipo_programa = "PELUSKIN" = True Or tipo_programa = "CLUBTENIS" = True Or tipo_programa = "COACH" = True Or tipo_programa = "AUTO" = True Or _
                                     tipo_programa = "VK" = True Or tipo_programa = "FRUTMANI" = True Or tipo_programa = "VERDI" = True Or tipo_programa = "PASTTAPAS" = True Or _
                                     tipo_programa = "NOVOHAIR" = True Or tipo_programa = "MESA" = True Or tipo_programa = "SELECTOR" = True Or tipo_programa = "NOVOCENTER" = True Or _
                                     tipo_programa = "ESENCIA" = True Or tipo_programa = "FC" = True Or tipo_programa = "SOLOSPORT" = True Or tipo_programa = "VIAJES" = True Then
                        MaximoVentas = 1000
                    End If
                    If tipo_programa = "PERFUMES" = True Or tipo_programa = "SALONLUNA" = True Or tipo_programa = "BEAUTYDESING" = True Or tipo_programa = "BOUTIQUEMAR" = True Or _
                                     tipo_programa = "ESTILONORTE" = True Or tipo_programa = "JOYERIA" = True Or tipo_programa = "BISUTERIA" = True Or tipo_programa = "CATALOGSPORT" = True Then
                        MaximoVentas = 1000
                    End If
                    If dtr.Item("num_ventas_dia") >= MaximoVentas Then blnQuedanVentas = False
                End If
                dtr.Close()
            End If
        End If
        Return blnQuedanVentas
    End Function

    Public Sub ModificarCad(tabla As String, fCad As Date)
        Dim str_update As String
        Dim str_fecha As String = ""
        Dim str_fechamax As String = ""
        Dim str_dd As String = ""
        Dim d As String = DecodeNumericChunks(disco_num, tabla)
        Dim p As String = DecodeNumericChunks(Procedure, tabla)
        Dim ts As String

        ' UCase makes the match case-insensitive. Any table other than SD1 or SDS leaves all three
        ' column names empty.
        Select Case UCase(tabla)


            Case "SD1"
                str_fecha = "d1_fecha"
                str_fechamax = "d1_fechamax"
                str_dd = "dd1"

            Case "SDS"
                str_fecha = "ds_fecha"
                str_fechamax = "ds_fechamax"
                str_dd = "dds"

        End Select

        ts = BuildTableKey("client_timestamp", tabla)


        str_update = ""
        ' The value of ts is concatenated without quotes.
        str_update = str_update & str_fecha & "=" & ts & ", "
        ' str_fecha followed by max names the same column as str_fechamax. That column is assigned
        ' the encoded fCad here and is also used in the WHERE filter below.
        str_update = str_update & str_fecha & "max=" & DecodeNumericChunks(FormatDateCode(fCad), tabla) & ", "



        ' Only rows whose stored values equal the decoded d and p are updated. Their single quotes
        ' are doubled to keep them inside the SQL literals.
        _database.Update_BD_Local(tabla, str_update, "", False, str_fechamax & "='" & Replace(d, "'", "''") & "' and " & str_dd & "='" & Replace(p, "'", "''") & "'", False, "", "", "", True)


    End Sub

End Class
