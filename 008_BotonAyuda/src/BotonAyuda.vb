''' <summary>
''' Botón de ayuda: al pulsarlo abre WebAyuda, una dirección web o un fichero de ayuda (una ruta relativa
''' se toma desde la carpeta del programa).
''' </summary>
Public Class BotonAyuda
    Inherits Button

    Public Property WebAyuda As String = ""

    Public Sub New()
        Me.Text = "?"
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        AbrirAyuda()
    End Sub

    Private Sub AbrirAyuda()
        Dim destino As String = If(WebAyuda, "").Trim()
        If destino.Length > 0 AndAlso Not Uri.IsWellFormedUriString(destino, UriKind.Absolute) Then
            ' Un fichero: la ruta relativa cuelga de la carpeta del programa.
            destino = IO.Path.Combine(Application.StartupPath, destino.Replace("\"c, IO.Path.DirectorySeparatorChar).Replace("/"c, IO.Path.DirectorySeparatorChar))
            If Not IO.File.Exists(destino) Then destino = ""
        End If
        If destino.Length = 0 Then
            MsgBox("No se ha encontrado la ayuda", MsgBoxStyle.Information, "Ayuda")
            Exit Sub
        End If
        Try
            Process.Start(destino)
        Catch ex As Exception
            MsgBox("No se ha podido abrir la ayuda: " & destino, MsgBoxStyle.Information, "Ayuda")
        End Try
    End Sub

End Class
