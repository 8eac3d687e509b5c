Partial Public Class Utilidades1

    REM Cifra (o descifra, es simétrico) una cadena aplicando la clave carácter a carácter
    Private Function Crypt(ByVal texto As String, ByVal clave As String) As String
        Dim resultado As New System.Text.StringBuilder(texto.Length)
        For i As Integer = 0 To texto.Length - 1
            resultado.Append(ChrW(AscW(texto(i)) Xor AscW(clave(i Mod clave.Length))))
        Next
        Return resultado.ToString
    End Function

    REM Deja constancia en el registro de Windows de que el registro del programa se grabó
    Private Sub RegOkWin()
        SaveSetting(System.Reflection.Assembly.GetExecutingAssembly.GetName.Name, "Registro", disco_num & Procedure, Date.Now.ToString)
    End Sub

    REM Valor de un ajuste del fichero de configuración de la aplicación ("" si no está)
    Private Function DevuelveConfiguracion(ByVal clave As String) As String
        Return If(System.Configuration.ConfigurationManager.AppSettings(clave), "")
    End Function

    REM Identificador numérico del equipo: los ocho primeros dígitos del número de serie del disco
    Private Function ID_Equipo() As Long
        Return CLng(Val(Left(disco_num, 8)))
    End Function

End Class
