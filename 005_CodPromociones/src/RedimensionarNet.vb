' Scales a form and all its nested controls from an old size to a new size, and shrinks fonts
' without ever enlarging them. It saves and reads the form size in a table whose name joins the
' two strings passed to the constructor. CambiarTamaño works out the width and height ratios,
' resizes the form, then walks its controls, passing nested ones to CambiarTamañoHijos, and both
' use CambiarFuente for text. GrabarResolucion and ObtenerDimensiones store and read the size for
' CodCia 1. ReducirResolucion chooses a target size and calls CambiarTamaño. AbrirAyuda opens
' online or local help depending on a connectivity check.
Option Explicit On

Imports System.IO
Imports System.Net
Imports System.Data.OleDb

Public Class RedimensionarNet

    Private Conexion As OleDbConnection
    Private disconombre As String
    Private Procesosnombre As String

    Public Sub New(Conexion As OleDbConnection, disco As String, proc As String)
        Me.Conexion = Conexion
        disconombre = disco
        Procesosnombre = proc
    End Sub

    Public Sub CambiarTamaño(form As Form, anchoAnt As Double, altoAnt As Double, anchoNuevo As Double, altoNuevo As Double, Optional grabarNuevoTamaño As Boolean = True)
        Dim c As Control
        Dim difAncho, difAlto As Double
        'Calculamos las diferencias
        If anchoAnt = 0 Then difAncho = 1 Else difAncho = (anchoNuevo / anchoAnt)
        If altoAnt = 0 Then difAlto = 1 Else difAlto = (altoNuevo / altoAnt)

        'calculamos la fuente de letra
        Dim prop As Double

        'Cambiamos el tamaño del formulario grande
        form.Width = form.Width * difAncho
        form.Height = form.Height * difAlto
        For Each c In form.Controls

            ' The font factor is the average of both ratios, capped at 1. Ratios of 1.5 and 1.2
            ' give 1.35, which is capped to 1. Ratios of 0.8 and 0.6 give 0.7.
            prop = (difAlto + difAncho) / 2
            If prop > 1 Then prop = 1
            ' An error on one control makes execution continue with the next statement, so the
            ' loop keeps going.
            On Error Resume Next
            If Not IsNothing(c.Tag) Then
                ' A Tag containing [KEEPSIZE] skips this top-level control completely, including
                ' its children.
                If c.Tag.ToString.Contains("[KEEPSIZE]") Then Continue For
            End If

            'Si tiene Hijos(submenus), los cambiamos de tamaño de manera recursiva
            If c.HasChildren Then
                ' Children of these two list types are not rescaled, but the list control itself
                ' still is.
                If c.GetType.ToString = "Codpromociones.Listview_desp" Then

                ElseIf c.GetType.ToString = "Codpromociones.Listview_desp_detalle" Then
                Else
                    CambiarTamañoHijos(c, difAncho, difAlto, prop)
                End If
            End If
            ' Position is scaled by the same ratios as size, so the layout keeps its proportions.
            ' Each Double product is rounded back into the integer property.
            c.Width = c.Width * difAncho
            c.Height = c.Height * difAlto
            c.Left = c.Left * difAncho
            c.Top = c.Top * difAlto
            CambiarFuente(c, prop)
            On Error GoTo 0
        Next

        ' The size saved is the form's size after scaling, not the anchoNuevo and altoNuevo
        ' arguments.
        If grabarNuevoTamaño Then GrabarResolucion(form.Width, form.Height)

    End Sub

    ''' <summary>
    ''' proporcionFuente is expected to be the already-capped font factor worked out by
    ''' CambiarTamaño.
    ''' </summary>
    Public Sub CambiarTamañoHijos(form As Control, proporcionAncho As Double, proporcionAlto As Double, proporcionFuente As Double)
        Dim c As Control
        For Each c In form.Controls
            On Error Resume Next
            'Si tiene Hijos(submenus), los cambiamos de tamaño de manera recursiva
            If c.HasChildren Then
                If c.GetType.ToString = "Codpromociones.Listview_desp" Then
                ElseIf c.GetType.ToString = "Codpromociones.Listview_desp_detalle" Then
                Else
                    CambiarTamañoHijos(c, proporcionAncho, proporcionAlto, proporcionFuente)
                End If
            End If

            ' Here the recursion runs before the [KEEPSIZE] check. A tagged nested control keeps
            ' its own size, but its children are still scaled.
            If Not IsNothing(c.Tag) Then
                If c.Tag.ToString.Contains("[KEEPSIZE]") Then Continue For
            End If

            c.Width = c.Width * proporcionAncho
            c.Height = c.Height * proporcionAlto
            c.Left = c.Left * proporcionAncho
            c.Top = c.Top * proporcionAlto
            CambiarFuente(c, proporcionFuente)
            On Error GoTo 0

        Next
    End Sub

    Private Sub CambiarFuente(c As Control, prop As Double)
        ' Listview_desp and Panel keep their fonts. The four simple text controls keep their font
        ' style.
        If c.GetType.ToString = "Codpromociones.Listview_desp" Then
            Exit Sub
        ElseIf TypeOf c Is Panel Then
            Exit Sub
        ElseIf TypeOf c Is Label Then
            Dim c2 As Label = c
            c2.Font = New Font(c2.Font.Name, CSng(c2.Font.Size * prop), c2.Font.Style)
        ElseIf TypeOf c Is CheckBox Then
            Dim c2 As CheckBox = c
            c2.Font = New Font(c2.Font.Name, CSng(c2.Font.Size * prop), c2.Font.Style)
        ElseIf TypeOf c Is Button Then
            Dim c2 As Button = c
            c2.Font = New Font(c2.Font.Name, CSng(c2.Font.Size * prop), c2.Font.Style)
        ElseIf TypeOf c Is RadioButton Then
            Dim c2 As RadioButton = c
            c2.Font = New Font(c2.Font.Name, CSng(c2.Font.Size * prop), c2.Font.Style)
        ElseIf TypeOf c Is DataGridView Then
            Dim C2 As DataGridView = c
            Dim fuente1 As String
            Dim fuente2 As String
            fuente1 = C2.ColumnHeadersDefaultCellStyle.Font.Name
            fuente2 = C2.DefaultCellStyle.Font.Name
            Dim s1 As Single = C2.ColumnHeadersDefaultCellStyle.Font.Size
            Dim s2 As Single = C2.DefaultCellStyle.Font.Size
            ' Both grid fonts are rebuilt from name and size only, so styles such as bold are not
            ' carried over. The same applies to the branches below.
            C2.ColumnHeadersDefaultCellStyle.Font = New Font(fuente1, s1 * prop)
            C2.DefaultCellStyle.Font = New Font(fuente2, s2 * prop)
        ElseIf TypeOf c Is MonthCalendar Then
            Dim C2 As MonthCalendar = c
            Dim fuente1 As String = C2.Font.Name
            Dim s1 As Single = C2.Font.Size
            C2.Font = New Font(fuente1, s1 * prop)
        Else
            Dim fuente1 As String = c.Font.Name
            Dim s1 As Single = c.Font.Size
            c.Font = New Font(fuente1, s1 * prop)
        End If
    End Sub

    Private Sub GrabarResolucion(ancho As Integer, alto As Integer)
        Dim cmd As New OleDbCommand
        Dim consulta As String

        Try
            ' Every row with CodCia = 1 in that table is updated. Any failure is swallowed, which
            ' leaves the stored size unchanged.
            consulta = "UPDATE " & disconombre & Procesosnombre & " SET [Resolución_Ancho] = " & ancho & ", [Resolución_Alto] = " & alto & " WHERE [CodCia] = 1 ;"

            cmd = New OleDbCommand(consulta, Conexion)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
        End Try

        If Not cmd Is Nothing Then cmd.Dispose()
    End Sub

    'BUSCA LA RESOLUCION DEL PC
    Public Sub ObtenerDimensiones(ByRef ancho As Integer, ByRef alto As Integer)
        Dim dr As DataTableReader = Nothing
        Dim consulta As String
        Try
            ' Only the first row with CodCia = 1 is read. If there is no row or an error occurs,
            ' ancho and alto keep the values the caller passed in.
            consulta = "SELECT * FROM " & disconombre & Procesosnombre & " WHERE [CodCia] = 1 ;"
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(consulta, Conexion)
            Dim dt As DataTable = New DataTable
            da.Fill(dt)
            dr = dt.CreateDataReader
            If dr.Read Then
                ' A null stored value falls back to the primary screen's working area.
                ancho = IIf(IsDBNull(dr("Resolución_Ancho")), Screen.PrimaryScreen.WorkingArea.Width, dr("Resolución_Ancho"))
                alto = IIf(IsDBNull(dr("Resolución_Alto")), Screen.PrimaryScreen.WorkingArea.Height, dr("Resolución_Alto"))
            End If
        Catch ex As Exception
        End Try

        If Not dr Is Nothing Then dr.Close()
    End Sub

    Public Sub ReducirResolucion(form As Control)
        Dim altoactual, anchoactual As Integer
        anchoactual = form.Width
        altoactual = form.Height

        Dim ancho, alto As Integer
        ' When the form is at its minimum width or height, the target becomes the full working
        ' area. Otherwise ancho and alto are still 0 here, so each takes the form's minimum size.
        If anchoactual = form.MinimumSize.Width Or altoactual = form.MinimumSize.Height Then
            ancho = Screen.PrimaryScreen.WorkingArea.Width
            alto = Screen.PrimaryScreen.WorkingArea.Height
        Else
            If ancho < form.MinimumSize.Width Then ancho = form.MinimumSize.Width
            If alto < form.MinimumSize.Height Then alto = form.MinimumSize.Height
        End If
        ' True saves the resulting size, so the next ObtenerDimensiones returns it.
        CambiarTamaño(form, anchoactual, altoactual, ancho, alto, True)

    End Sub

    Public Sub AbrirAyuda(urlVideo As String, AyudaHtml As String)
        ' The video opens only when a URL is given and the connectivity check succeeds. Otherwise
        ' an existing local HTML file is opened.
        If urlVideo.Length > 0 AndAlso ExisteConexionInternet() Then
            Process.Start(urlVideo)
        ElseIf AyudaHtml.Length > 0 AndAlso File.Exists(AyudaHtml) Then
            Process.Start(AyudaHtml)
        Else
            MsgBox("No se ha encontrado la ayuda", MsgBoxStyle.Information, "Ayuda")
        End If
    End Sub

    Public Function ExisteConexionInternet() As Boolean
        ' Connectivity is judged by requesting one fixed web address. Any exception, such as a
        ' timeout or a name resolution failure, counts as offline.
        Dim reqFemp As System.Uri = New Uri("http://www.google.es")
        Dim accesoWEbempr As WebRequest = WebRequest.Create(reqFemp)
        Try
            Dim resp As WebResponse = accesoWEbempr.GetResponse()
            resp.Close()
            accesoWEbempr = Nothing
            Return True
        Catch ex As Exception
            accesoWEbempr = Nothing
            Return False
        End Try
    End Function

End Class
