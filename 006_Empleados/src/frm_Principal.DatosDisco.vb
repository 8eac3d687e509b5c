Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both ByRef outputs are cleared first, so an empty DATOS_DISCO table leaves the caller with
    ''' two empty strings rather than earlier values.
    ''' </summary>
    Public Sub ObtenerDisco_Procesador(ByRef disco As String, ByRef procesador As String)

        disco = "" : procesador = ""

        ' The Jet 4.0 provider exists only for 32-bit processes, so this works only when the
        ' program runs as x86. The database file must sit beside the executable.
        Dim dbLocal As String = "PROVIDER = Microsoft.Jet.OLEDB.4.0; Data Source =" & Application.StartupPath & "\Datos.mdb"

        Using conLocal As New OleDb.OleDbConnection(dbLocal)
            conLocal.Open()

            Dim bd As New Utilidades.ConexionBD(conLocal)

            Dim datosDisco As DataTableReader = bd.ConsultaBD_DataTableReader("SELECT * FROM DATOS_DISCO")
            ' Only the first row is read; any further rows are ignored.
            If datosDisco.Read Then
                ' A null in either column makes CStr raise an error instead of yielding an empty
                ' string; the local connection is closed all the same.
                disco = CStr(datosDisco("DISCO")) : procesador = CStr(datosDisco("PROCESADOR"))
            End If

        End Using

    End Sub

End Class
