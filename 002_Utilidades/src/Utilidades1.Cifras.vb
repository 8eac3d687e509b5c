Option Strict Off
Imports System.Management

Partial Public Class Utilidades1

    ''' <summary>
    ''' Builds a short numeric code from NumId and rec_aux: it reorders NumId's characters into a
    ''' base, passes it through Crypt five times keyed by rec_aux, then folds four characters into
    ''' up to three digits chosen by nivel and adds a length prefix.
    ''' </summary>
    Public Function Cifras(ByVal rec_aux As String, ByVal nivel As Integer) As String
        Dim i As String
        Dim encr As String
        Dim encrBase As String
        Dim tmp, tmp1, tmp2, tmp3, tmp4, tmp5 As String

        ' tmp3 is NumId without its first and last characters, and tmp2 equals the one-character
        ' tmp5. For NumId "12345678", the parts are "12", "67", "3" and "83", so encrBase is
        ' "1267383".
        tmp5 = Left(Right(NumId, 6), 1)
        tmp3 = Right(Left(NumId, Len(NumId) - 1), Len(Left(NumId, Len(NumId) - 1)) - 1)
        tmp1 = Left(NumId, 1) & Left(tmp3, 1)
        tmp = Left(Right(NumId, 3), 1) & Right(tmp3, 1)
        tmp2 = Right(tmp5, 2)
        tmp4 = Right(NumId, 1) & Left(tmp5, 1)
        encrBase = tmp1 & tmp & tmp2 & tmp4

        ' Val returns 0 for a non-digit, and every branch below does the same thing, so encrBase
        ' is replaced unless NumId ends in 7 or 9. The new value is the first digit of each part
        ' doubled: 24, 134, 6 and 166 give "2161".
        If Val(Right(NumId, 1)) = 0 Then
            encrBase = Left(Val(tmp1) * 2, 1) & Left(Val(tmp) * 2, 1) & Left(Val(tmp2) * 2, 1) & Left(Val(tmp4) * 2, 1)
        End If
        If Val(Right(NumId, 1)) = 2 Then
            encrBase = Left(Val(tmp1) * 2, 1) & Left(Val(tmp) * 2, 1) & Left(Val(tmp2) * 2, 1) & Left(Val(tmp4) * 2, 1)
        End If
        If Val(Right(NumId, 1)) = 4 Then
            encrBase = Left(Val(tmp1) * 2, 1) & Left(Val(tmp) * 2, 1) & Left(Val(tmp2) * 2, 1) & Left(Val(tmp4) * 2, 1)
        End If
        If Val(Right(NumId, 1)) = 6 Then
            encrBase = Left(Val(tmp1) * 2, 1) & Left(Val(tmp) * 2, 1) & Left(Val(tmp2) * 2, 1) & Left(Val(tmp4) * 2, 1)
        End If
        If Val(Right(NumId, 1)) = 8 Then
            encrBase = Left(Val(tmp1) * 2, 1) & Left(Val(tmp) * 2, 1) & Left(Val(tmp2) * 2, 1) & Left(Val(tmp4) * 2, 1)
        End If
        If Val(Right(NumId, 1)) = 1 Then
            encrBase = Left(Val(tmp1) * 2, 1) & Left(Val(tmp) * 2, 1) & Left(Val(tmp2) * 2, 1) & Left(Val(tmp4) * 2, 1)
        End If
        If Val(Right(NumId, 1)) = 3 Then
            encrBase = Left(Val(tmp1) * 2, 1) & Left(Val(tmp) * 2, 1) & Left(Val(tmp2) * 2, 1) & Left(Val(tmp4) * 2, 1)
        End If
        If Val(Right(NumId, 1)) = 5 Then
            encrBase = Left(Val(tmp1) * 2, 1) & Left(Val(tmp) * 2, 1) & Left(Val(tmp2) * 2, 1) & Left(Val(tmp4) * 2, 1)
        End If

        i = ""
        i = rec_aux

        If i <> "" Then
            ' Each Crypt call takes the previous result with the same key.
            encr = Crypt(Crypt(Crypt(Crypt(Crypt(encrBase, i), i), i), i), i)
        End If

        Select Case nivel
            Case 0
                ' Each pair of character codes is joined as text, read as a number, and the two
                ' numbers are added, keeping the last three digits. For example, codes 65,66 and
                ' 67,68 give 6566+6768=13334, which becomes "334". encr needs at least four
                ' characters, because Asc raises an error on the empty string that Mid returns.
                encr = Val(Asc(Left(encr, 1)) & Asc(Mid(encr, 2, 1))) + Val(Asc(Mid(encr, 3, 1)) & Asc(Mid(encr, 4, 1)))
                encr = Right(encr, 3)

            Case 1
                encr = Val(Asc(Right(encr, 1)) & Asc(Mid(encr, 2, 1))) + Val(Asc(Mid(encr, 3, 1)) & Asc(Mid(encr, 4, 1)))
                encr = Right(encr, 3)

            Case 2
                encr = Val(Asc(Mid(encr, 3, 1)) & Asc(Left(encr, 1))) + Val(Asc(Right(encr, 1)) & Asc(Mid(encr, 2, 1)))
                encr = Right(encr, 3)

            Case 3
                encr = Val(Asc(Right(encr, 1)) & Asc(Left(encr, 1))) + Val(Asc(Mid(encr, 2, 1)) & Asc(Mid(encr, 3, 1)))
                encr = Right(encr, 3)
        End Select

        ' The prefix marks the length: "334" becomes "5334" and "42" becomes "342".
        If Len(encr) = 1 Then
            encr = "1" & encr
        ElseIf Len(encr) = 2 Then
            encr = "3" & encr
        ElseIf Len(encr) = 3 Then
            encr = "5" & encr
        End If

        Cifras = encr
    End Function

    Function crearArchivo(ByVal nombre As String) As Boolean
        '*******************************************************
        'Descripcion : Crea un archivo (vacio)
        '*******************************************************
        Dim file As System.IO.FileStream
        ' Returns False if creating or closing fails. File.Create truncates an existing file to
        ' empty.
        crearArchivo = True
        Try
            file = System.IO.File.Create(nombre)
            file.Close()
            file.Dispose()
        Catch ex As Exception
            crearArchivo = False
        End Try
    End Function

End Class
