Imports System.Drawing.Printing
Imports System.IO

''' <summary>
''' Tickets de la suite. ImprimirCita saca el ticket de una cita (el nombre comercial de P_PROVEEDOR,
''' el número de la cita y su texto) por la impresora predeterminada, o lo deja como texto en la
''' carpeta de exportación si se da una.
''' </summary>
Public Class Imprimir

    Private ReadOnly bd As Utilidades.ConexionBD
    ''' <summary>
    ''' Terminal name printed in the ticket header.
    ''' </summary>
    Private ReadOnly terminal As String
    ''' <summary>
    ''' Ticket lines, rebuilt on each call. lineaActual is the next line to draw and carries over
    ''' between pages.
    ''' </summary>
    Private lineas As New List(Of String)
    Private lineaActual As Integer

    ''' <summary>
    ''' The formato argument is not stored.
    ''' </summary>
    Public Sub New(ByVal bd As Utilidades.ConexionBD, ByVal terminal As String, ByVal formato As Integer)
        Me.bd = bd
        Me.terminal = terminal
    End Sub

    Public Sub ImprimirCita(ByVal textoCita As String, ByVal copias As Integer, ByVal idCita As Long, ByVal rutaExportacion As String)
        ' A new list, so the previous ticket's lines are not printed again.
        lineas = New List(Of String)
        Dim dr As DataTableReader = bd.ConsultaBD_DataTableReader("SELECT nomComercial FROM P_PROVEEDOR")
        ' The trade name goes first only if P_PROVEEDOR has a row with a non-null value; only the
        ' first row is read.
        If dr.Read AndAlso Not IsDBNull(dr("nomComercial")) Then lineas.Add(dr("nomComercial").ToString)
        dr.Close()
        lineas.Add("CITA Nº " & idCita & "   " & DateTime.Now.ToString("dd/MM/yyyy HH:mm") & "   " & terminal)
        lineas.Add(New String("-"c, 32))
        ' CRLF is normalised to LF, trailing line breaks are removed so no empty lines end the
        ' ticket, and the text is split into lines. For example, "A" CRLF "B" CRLF gives "A" and
        ' "B".
        lineas.AddRange(textoCita.Replace(vbCrLf, vbLf).TrimEnd(vbLf(0)).Split(vbLf(0)))

        ' rutaExportacion must not be Nothing. CreateDirectory does nothing if the folder exists,
        ' and an existing Cita_<id>.txt is overwritten.
        If rutaExportacion.Length > 0 Then
            Directory.CreateDirectory(rutaExportacion)
            File.WriteAllLines(Path.Combine(rutaExportacion, "Cita_" & idCita & ".txt"), lineas)
        Else
            Using documento As New PrintDocument
                ' At least one copy; 0 or a negative value prints 1.
                documento.PrinterSettings.Copies = CShort(Math.Max(copias, 1))
                documento.DocumentName = "Cita " & idCita
                AddHandler documento.PrintPage, AddressOf ImprimirPagina
                ' Reset before Print, which raises PrintPage once per page until HasMorePages is
                ' False.
                lineaActual = 0
                documento.Print()
            End Using
        End If
    End Sub

    Private Sub ImprimirPagina(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Using letra As New Font("Courier New", 9)
            Dim y As Single = e.MarginBounds.Top
            ' Draws lines while a whole line still fits above the bottom margin; the rest waits
            ' for the next page.
            While lineaActual < lineas.Count AndAlso y + letra.GetHeight(e.Graphics) <= e.MarginBounds.Bottom
                e.Graphics.DrawString(lineas(lineaActual), letra, Brushes.Black, e.MarginBounds.Left, y)
                y += letra.GetHeight(e.Graphics)
                lineaActual += 1
            End While
        End Using
        ' True makes the printing system call this handler again, continuing from lineaActual.
        e.HasMorePages = lineaActual < lineas.Count
    End Sub

End Class
