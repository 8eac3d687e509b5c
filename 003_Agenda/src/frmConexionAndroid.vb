Imports System.Data.SqlClient
Imports FireSharp.Config
Imports FireSharp.Response
Imports FireSharp.Interfaces
Imports System.Text.RegularExpressions

Partial Public Class frmConexionAndroid
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' Account address that ResolveConnectionMessage switches on; each listed address must match a
    ''' Case exactly, and anything else, including Nothing, falls to Case Else.
    ''' </summary>
    Dim _connectionKey As String
    ''' <summary>
    ''' Shared across every instance of the form; HandleFormClosing resets it to Nothing when a form
    ''' closes.
    ''' </summary>
    Shared _instancia As frmConexionAndroid
#End Region
    ''' <summary>
    ''' Maps the account address to its access code. Unlisted addresses get the default code with
    ''' the address appended, and a Nothing key yields the default code alone.
    ''' </summary>
    Friend Function ResolveConnectionMessage() As String
        ' Each Case compares the whole string. A prefix or an address with extra spaces is not a
        ' match and reaches the default branch.
        Select Case _connectionKey
            Case "cliente01@correo.example"
                Return "<CLAVE_01>"
            Case "cliente02@correo.example"
                Return "<CLAVE_02>"
            Case "cliente03@correo.example"
                Return "<CLAVE_03>"
            Case "cliente04@correo.example"
                Return "<CLAVE_04>"
            Case "cliente05@correo.example"
                Return "<CLAVE_05>"
            Case "cliente06@correo.example"
                Return "<CLAVE_06>"
            Case "cliente07@correo.example"
                Return "<CLAVE_07>"
            Case "cliente08@correo.example"
                Return "<CLAVE_08>"
            Case "cliente09@correo.example"
                Return "<CLAVE_09>"
            Case "cliente10@correo.example"
                Return "<CLAVE_10>"
            Case "cliente11@correo.example"
                Return "<CLAVE_11>"
            Case "cliente12@correo.example"
                Return "<CLAVE_12>"
            Case "cliente13@correo.example"
                Return "<CLAVE_13>"
            Case "cliente14@correo.example"
                Return "<CLAVE_14>"
            Case "cliente15@correo.example"
                Return "<CLAVE_15>"
            Case "cliente16@correo.example"
                Return "<CLAVE_16>"
            Case "cliente17@correo.example"
                Return "<CLAVE_17>"
            Case "cliente18@correo.example"
                Return "<CLAVE_18>"
            Case "cliente19@correo.example"
                Return "<CLAVE_19>"
            Case "cliente20@correo.example"
                Return "<CLAVE_20>"
            Case "cliente21@correo.example"
                Return "<CLAVE_21>"
            Case "cliente22@correo.example"
                Return "<CLAVE_22>"
            Case "cliente23@correo.example"
                Return "<CLAVE_23>"
            Case "cliente24@correo.example"
                Return "<CLAVE_24>"
            Case "cliente25@correo.example"
                Return "<CLAVE_25>"
            Case "cliente26@correo.example"
                Return "<CLAVE_26>"
            Case "cliente27@correo.example"
                Return "<CLAVE_27>"
            Case Else
                Return "<CLAVE_PREDETERMINADA>" & _connectionKey
        End Select
    End Function

    Public Function ValidarEmail(ByVal email As String) As Boolean
        Dim expresion As New Regex("^[^@\s]+@[^@\s]+\.[^@\s]+$")
        ' Regex.Match throws on a Nothing argument, so callers must pass a string.
        Dim coincidencia As Match = expresion.Match(email)
        Return coincidencia.Success
    End Function

#Region "Confirmacion correo"


#End Region


    Private Sub HandleCloseClick(sender As Object, e As EventArgs) Handles Button10.Click
        ' Close raises FormClosing, which is where the shared instance reference is cleared.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the shared reference so it does not keep pointing at this form after it closes.
    ''' </summary>
    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        _instancia = Nothing
    End Sub


    Private Sub OpenHelpLink(sender As Object, e As EventArgs) Handles PictureBox2.Click
        Dim InternetExplorer As Process
        ' Passing a URL to Process.Start relies on shell execution to open it in the default
        ' browser. The returned Process is not used afterwards.
        InternetExplorer = Process.Start("https://repositorio.example/proyecto-agenda.git")
    End Sub

    Private Sub OpenWhatsAppLink(sender As Object, e As EventArgs) Handles Label3.Click
        Dim InternetExplorer As Process
        ' Opens a WhatsApp Web chat addressed to a fixed phone number.
        InternetExplorer = Process.Start("https://web.whatsapp.com/send/?phone=+34600000000&text&type=phone_number&app_absent=0")
    End Sub

    Private Sub HandlePlaceholderEvent(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Requires a non-null string. On failure it also shows an error box before returning False, so
    ''' callers need not show their own.
    ''' </summary>
    Private Function ComprobarEmail(ByVal correo As String) As Boolean
        Dim retval As Boolean = False
        If (correo.Length > 4) Then
            If (correo.Contains("@")) Then
                ' Only the text around the first "@" is checked, because any later "@" falls into
                ' pieces that are ignored.
                Dim part As String = Split(correo, "@")(0)
                Dim part2 As String = Split(correo, "@")(1)
                ' Both sides of the first "@" must be non-empty, so "@b.c" and "a@.c" fail here or
                ' at the dot check.
                If part.Length > 0 And part2.Length > 0 Then
                    If (part2.Contains(".")) Then
                        If Split(part2, ".")(0).Length > 0 And Split(part2, ".")(1).Length > 0 Then
                            retval = True
                        End If
                    End If
                End If
            End If
        End If
        ' The message box is modal, so the caller only gets False back after the user dismisses
        ' it.
        If retval = False Then
            Dim aceptar As MsgBoxResult
            aceptar = MsgBox("Email no valido", MsgBoxStyle.Critical, "ATENCIÓN !!!")
        End If
        Return retval
    End Function

End Class
