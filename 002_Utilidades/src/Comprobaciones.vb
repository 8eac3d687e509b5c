''' <summary>
''' Filters single keystrokes for numeric text boxes: each function returns the typed character to
''' accept it, or Nothing to reject it. textoNumerico picks a path based on the decimal count,
''' whether the current culture's decimal separator is already in cadena.Text, and where the caret
''' is, then hands off to textoSoloNumeros or ComprobarSoloNumerosDecimales. cadena is late-bound
''' and must expose Text and SelectionStart. ComprobarSoloNumerosDecimales may rewrite both before
''' returning.
''' </summary>
Public Class Comprobaciones
    Public Function textoSoloNumeros(ByVal tecla As Char) As Char
        If Char.IsNumber(tecla) Then
            Return tecla
        ElseIf Char.IsControl(tecla) Then
            Return tecla
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Codes 46 and 44 are both turned into the culture separator, and only if the text has none
    ''' yet.
    ''' </summary>
    Public Function ComprobarSoloNumerosDecimales(ByVal tecla As Char, ByVal cadena As Object) As Char
        Dim retorno As Char = Nothing

        Dim PuntoDecimal As String = Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator

        If Char.IsNumber(tecla) Then
            Return tecla
        ElseIf Char.IsControl(tecla) Then
            Return tecla
        Else
            If Asc(tecla) = 46 Or Asc(tecla) = 44 Then
                If cadena.Text.Length > 0 Then
                    If InStr(cadena.Text, PuntoDecimal) = 0 Then
                        Dim posicion As Integer = cadena.SelectionStart
                        ' With the caret at the start, a leading "0" is prepended so ".5" becomes
                        ' "0" then separator.
                        If posicion = 0 Then
                            cadena.Text = "0" & cadena.Text
                            cadena.SelectionStart = 1
                        End If
                        Return PuntoDecimal
                    End If
                Else
                    cadena.Text = "0"
                    cadena.SelectionStart = 1
                    Return PuntoDecimal
                End If
            End If
            Return retorno
        End If
    End Function

    Public Function textoNumerico(ByVal tecla As Char, ByVal cadena As Object, Optional ByVal numdecimales As Integer = 0) As Char
        Dim retorno As Char = Nothing

        Dim PuntoDecimal As String = Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator

        Dim pos As Integer = cadena.SelectionStart
        If numdecimales = 0 Then
            retorno = textoSoloNumeros(tecla)
        Else
            If InStr(cadena.Text, PuntoDecimal) = 0 Then
                If (Asc(tecla) = 44) Or (Asc(tecla) = 46) Then
                    ' With text "12345" and 2 decimals, a separator at caret 2 leaves 3 digits
                    ' after it and is rejected, while one at caret 3 is accepted.
                    If (cadena.Text.Length - pos) <= numdecimales Then
                        retorno = ComprobarSoloNumerosDecimales(tecla, cadena)
                    End If
                Else
                    retorno = ComprobarSoloNumerosDecimales(tecla, cadena)
                End If
            Else
                If (Asc(tecla) = 64) Or (Asc(tecla) = 8364) Then
                    retorno = vbNullChar
                Else
                    ' InStr is 1-based, so in "12,5" (InStr 3), caret 2 is still in the integer
                    ' part.
                    If (pos < InStr(cadena.Text, PuntoDecimal)) Then
                        retorno = textoSoloNumeros(tecla)
                    Else
                        If Char.IsControl(tecla) Then
                            retorno = tecla
                        Else
                            Dim sPartes() As String = Split(cadena.Text, PuntoDecimal, , CompareMethod.Text)
                            ' With 2 decimals, "3,1" accepts another digit but "3,14" rejects it.
                            Dim pLength As Integer = sPartes(1).Length
                            If pLength < numdecimales Then
                                retorno = ComprobarSoloNumerosDecimales(tecla, cadena)
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Return retorno
    End Function

    Public Function textoNumericoDosDecimales(ByVal tecla As Char, ByVal cadena As Object) As Char
        Return textoNumerico(tecla, cadena, 2)
    End Function

End Class
