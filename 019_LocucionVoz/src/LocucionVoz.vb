Imports System.IO
Imports System.Media

''' <summary>
''' Botón de locución: al pulsarlo reproduce el audio IdAudio, un fichero .wav (ruta absoluta o
''' relativa a la carpeta del programa). Sin fichero no suena nada.
''' </summary>
Public Class LocucionVoz
    Inherits UserControl

    Private WithEvents cmdLocucion As New Button With {.Dock = DockStyle.Fill, .Text = "♪"}

    Public Property IdAudio As String = ""

    Public Sub New()
        Controls.Add(cmdLocucion)
    End Sub

    Private Sub Reproducir()
        Dim fichero As String = IdAudio
        If Not String.IsNullOrEmpty(fichero) AndAlso Not Path.IsPathRooted(fichero) Then fichero = Path.Combine(Application.StartupPath, fichero)
        If Not String.IsNullOrEmpty(fichero) AndAlso File.Exists(fichero) Then
            Call New SoundPlayer(fichero).Play()
        End If
    End Sub

    Private Sub cmdLocucion_Click(sender As Object, e As EventArgs) Handles cmdLocucion.Click
        Reproducir()
    End Sub

End Class
