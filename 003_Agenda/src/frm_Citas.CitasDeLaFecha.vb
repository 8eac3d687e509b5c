' Shows the appointments for the date held in lblFecha.Tag in gridCitas and handles clicks on the
' grid's action columns. LoadAppointments builds a query from StringTable pieces, binds the
' returned DataTable to the grid, fills some cells row by row through GetAppointmentList, and then
' reorders three columns. LoadClientData copies one record into the form's client and contact
' fields. OnGridCellClick and BuildMessageBody later put those fields into SMS texts, messages and
' mail bodies, so those texts use whatever LoadClientData last stored. A click on the client
' column calls LoadAppointments again with that row's id.
Imports EmbeddedData
Imports Utilidades
Imports System
Imports System.Data
Imports System.Drawing
Imports System.Text
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Threading.Thread

Partial Public Class frm_Citas
    Inherits Form

#Region "Citas para la fecha        "
    ''' <summary>
    ''' The query depends on whether appointmentId equals the value read from EmbeddedDataReader: on
    ''' a match only the date is inserted, formatted with _dateFormat, and otherwise the id text is
    ''' inserted before the date too. With no argument the default -1 is compared, and the read
    ''' value alone decides which branch runs.
    ''' </summary>
    Private Sub LoadAppointments(Optional ByVal appointmentId As Long = -1)
        Dim mensaje As String = StringTable.GetString(41349)
        If appointmentId = EmbeddedDataReader.ReadInt32(22764) Then
            mensaje = mensaje & StringTable.GetString(42175) & Format(lblFecha.Tag, _dateFormat) & StringTable.GetString(5145)
        Else
            mensaje = mensaje & StringTable.GetString(42204) & CStr(appointmentId) & StringTable.GetString(31483) & Format(lblFecha.Tag, _dateFormat) & StringTable.GetString(5145)
        End If
        mensaje &= StringTable.GetString(31612)
        ' Cargamos las citas
        Dim miDT As DataTable = _database.ConsultaBD_DataTable(mensaje) ' Con DataAdapter
        miDT.TableName = StringTable.GetString(31685)
        gridCitas.DataSource = miDT

        ' For each row, a client cell holding one stored string is replaced by another, and a cell
        ' whose text length equals the read value is filled with GetAppointmentList's result for
        ' the id taken from another column of the same row.
        For Each linea As DataGridViewRow In gridCitas.Rows
            If linea.Cells(StringTable.GetString(38411)).Value = StringTable.GetString(19932) Then linea.Cells(StringTable.GetString(38411)).Value = StringTable.GetString(42249)
            If linea.Cells(StringTable.GetString(7391)).Value.ToString.Length = EmbeddedDataReader.ReadInt32(22800) Then
                linea.Cells(StringTable.GetString(7391)).Value = GetAppointmentList(CLng(linea.Cells(StringTable.GetString(28921)).Value))
            End If
        Next

        ' DisplayIndex only moves these columns on screen and leaves their Index unchanged, so the
        ' Index comparisons in OnGridCellClick still match the same columns.
        gridCitas.Columns(StringTable.GetString(38505)).DisplayIndex = EmbeddedDataReader.ReadInt32(22804)
        gridCitas.Columns(StringTable.GetString(38459)).DisplayIndex = EmbeddedDataReader.ReadInt32(22808)
        gridCitas.Columns(StringTable.GetString(38555)).DisplayIndex = EmbeddedDataReader.ReadInt32(22812)
    End Sub

    ''' <summary>
    ''' Declared with no return type, so it returns Object holding the joined String. It runs one
    ''' query with serviceId appended and adds one column of every returned row, each followed by
    ''' the same separator. If there are no rows, the text stays empty.
    ''' </summary>
    Private Function GetAppointmentList(ByVal serviceId As Long)
        Dim Readers As DataTableReader
        Readers = _database.ConsultaBD_DataTableReader(StringTable.GetString(42282) & serviceId)
        Dim Nombres As String = ""
        While Readers.Read
            Nombres = Nombres & Readers(StringTable.GetString(31970)) & StringTable.GetString(13473)
        End While
        Readers.Close()
        ' Mid counts from 1, so Mid(s, 1, s.Length - k) keeps all but the last k characters; here
        ' the start, the cut and the length limit are all read from EmbeddedDataReader.
        If Nombres.Length > EmbeddedDataReader.ReadInt32(22816) Then Nombres = Mid(Nombres, EmbeddedDataReader.ReadInt32(22820), Nombres.Length - EmbeddedDataReader.ReadInt32(22824))
        Return Nombres
    End Function

    ''' <summary>
    ''' Only the first row of a fixed query is used, and a DBNull column becomes "". If no row comes
    ''' back, every field keeps its earlier value. IIf evaluates both arguments, so each column is
    ''' read twice.
    ''' </summary>
    Private Sub LoadClientData()
        Dim miReader As DataTableReader = _database.ConsultaBD_DataTableReader(StringTable.GetString(27689))
        If miReader.Read = True Then
            ClientName2 = IIf(IsDBNull(miReader(StringTable.GetString(6756))), "", miReader(StringTable.GetString(6756)))
            ClientCode = IIf(IsDBNull(miReader(StringTable.GetString(7715))), "", miReader(StringTable.GetString(7715)))
            ClientStreet = IIf(IsDBNull(miReader(StringTable.GetString(6780))), "", miReader(StringTable.GetString(6780)))
            ClientLastName = IIf(IsDBNull(miReader(StringTable.GetString(6775))), "", miReader(StringTable.GetString(6775)))
            ClientCity = IIf(IsDBNull(miReader(StringTable.GetString(27734))), "", miReader(StringTable.GetString(27734)))
            ContactEmail2 = IIf(IsDBNull(miReader(StringTable.GetString(6799))), "", miReader(StringTable.GetString(6799)))
            ContactEmail = IIf(IsDBNull(miReader(StringTable.GetString(6743))), "", miReader(StringTable.GetString(6743)))
        End If
        miReader.Close()
    End Sub

    ''' <summary>
    ''' Clicks on the column header arrive with RowIndex -1, and rows are handled only when their
    ''' index is above the read bound. Each Case evaluates a column's Index at the moment of the
    ''' click.
    ''' </summary>
    Private Sub OnGridCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridCitas.CellClick

        If e.RowIndex > EmbeddedDataReader.ReadInt32(22828) Then
            ' The id and client cells must hold values that convert to Long or String; DBNull does
            ' not convert. A null concept, comment or phone is read as an empty string.
            Dim IDCita As Long = gridCitas.Rows(e.RowIndex).Cells(StringTable.GetString(38438)).Value
            Dim Cliente As String = gridCitas.Rows(e.RowIndex).Cells(StringTable.GetString(38411)).Value
            Dim cConcepto As String = gridCitas.Rows(e.RowIndex).Cells(StringTable.GetString(32389)).Value.ToString
            Dim cComentario As String = gridCitas.Rows(e.RowIndex).Cells(StringTable.GetString(32423)).Value.ToString
            Dim cTelefono1 As String = gridCitas.Rows(e.RowIndex).Cells(StringTable.GetString(7391)).Value.ToString

            Select Case e.ColumnIndex
                Case gridCitas.Columns(StringTable.GetString(38505)).Index ' enviar sms

                    ' Enviar SMS
                    Dim smsMsg As String = Cliente & StringTable.GetString(42516) & cConcepto & StringTable.GetString(33777) & cComentario & StringTable.GetString(42563) & ContactEmail2
                    ' smsOb starts from one read value and is set from another when the query at
                    ' 84 returns any row, so the existence of a row decides the branch; CBool
                    ' turns 0 into False and any other integer into True.
                    Dim smsOb As Boolean = CBool(EmbeddedDataReader.ReadInt32(22864))
                    Dim readerSms As DataTableReader = _database.ConsultaBD_DataTableReader(StringTable.GetString(42640))
                    If readerSms.Read Then smsOb = CBool(EmbeddedDataReader.ReadInt32(22868))
                    ' When smsOb is True the SMS form opens with this appointment's id and the
                    ' composed text; otherwise a message box comes first and the form opens with a
                    ' read id and an empty text.
                    If smsOb = True Then
                        Dim frmSMS As SMS.frmPrincipal = SMS.frmPrincipal.Instance(_mainConnection, _userName,
                                                                                        _userPassword, _resizer, TranslationLanguage,
                                                                                         IDCita, smsMsg)
                        frmSMS.ShowDialog()
                    Else
                        Dim Mgs As MsgBoxResult = MsgBox(StringTable.GetString(42691), CType(EmbeddedDataReader.ReadInt32(22872), MsgBoxStyle), StringTable.GetString(42780))

                        Dim frmSMS As SMS.frmPrincipal = SMS.frmPrincipal.Instance(_mainConnection, _userName,
                                                                                         _userPassword, _resizer,
                                                                                         TranslationLanguage, CLng(EmbeddedDataReader.ReadInt32(22876)), "")
                        frmSMS.ShowDialog()
                    End If

                Case gridCitas.Columns(StringTable.GetString(38459)).Index ' enviar mensaje
                    ' CInt(IDCita) below throws OverflowException for ids outside the Int32 range,
                    ' although IDCita is a Long.
                    Dim mensajeTexto As String = Cliente & StringTable.GetString(42805) & ContactEmail & StringTable.GetString(42846) & cConcepto & StringTable.GetString(33777) & cComentario & StringTable.GetString(42863) & ContactEmail2
                    Dim frmMsg As New EnvioMensajes.frmMensaje(_mainConnection, _userName, _userPassword, _resizer,
                                                                 TranslationLanguage, CInt(IDCita), mensajeTexto)
                    frmMsg.ShowDialog()

                Case gridCitas.Columns(StringTable.GetString(38555)).Index ' enviar mail de recordatorio
                    ' Enviar Mail
                    Dim MailAEnviar As String = AppointmentQueries.GetClientEmail(_database, IDCita)

                    If CheckForWarning(MailAEnviar) Then
                        Dim Envio As New ServicioCorreos.EnviarCorreo(_database, ContactEmail,
                                                                      StringTable.GetString(26605) & cConcepto, BuildMessageBody(Cliente, cConcepto, cComentario, cTelefono1),
                                                                      MailAEnviar, Nothing, StringTable.GetString(26642), StringTable.GetString(26679))

                        Envio.EnviarSendGrid()
                    End If

                Case gridCitas.Columns(StringTable.GetString(38411)).Index
                    ' The cell's Object value converts implicitly to Long, and the grid is rebound
                    ' while this click event is still being handled.
                    LoadAppointments(gridCitas.Rows(e.RowIndex).Cells(StringTable.GetString(38438)).Value)
            End Select
        End If
    End Sub

    ' Componemos el correo para enviar
    Private Function BuildMessageBody(cCliente As String, cConcepto As String, cComentarios As String, cTelefono As String) As String
        ' The lengths of TemplateFooter and TemplateHeader, read after LoadTemplates, decide which of
        ' the two layouts below is used.
        LoadTemplates()
        BuildMessageBody = ""

        ' And, unlike AndAlso, evaluates both length checks. Both templates must be longer than
        ' their read limits for the template layout to be used; otherwise the fallback layout
        ' builds a standalone body around ContactEmail and ContactEmail2.
        If (TemplateFooter.Length > EmbeddedDataReader.ReadInt32(22920)) And (TemplateHeader.Length > EmbeddedDataReader.ReadInt32(22924)) Then
            BuildMessageBody = StringTable.GetString(33871) & cCliente & StringTable.GetString(33910) & cConcepto &
                        StringTable.GetString(26945) & cComentarios & StringTable.GetString(34003) & cTelefono &
                        StringTable.GetString(42942)

            ' TemplateHeader is placed before the built text and TemplateFooter after it.
            BuildMessageBody = TemplateHeader & BuildMessageBody & TemplateFooter
        Else
            BuildMessageBody = StringTable.GetString(27132) & ContactEmail & StringTable.GetString(34142) &
                StringTable.GetString(34142).Substring(0, 0) & cCliente & StringTable.GetString(34205) & cConcepto &
                StringTable.GetString(26945) & cComentarios & StringTable.GetString(34003) & cTelefono &
                StringTable.GetString(42995) & ContactEmail2 & StringTable.GetString(27462)
        End If
    End Function
#End Region ' citas para la fecha

End Class
