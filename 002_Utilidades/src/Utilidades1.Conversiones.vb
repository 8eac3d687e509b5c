' Converts between strings, numbers and dates. One pair of routines maps fixed-width numeric
' chunks to characters of a fixed alphabet, and another maps characters back to their alphabet
' positions. The date routines slice inputs at fixed positions; the public ObtenerFecha passes
' through ParseCompactDate, FormatVersionNumber and ConvertSpecialDigit in that order. Option
' Compare Text makes the InStr lookups and Select Case string matches below case-insensitive. No
' function keeps state between calls.
Option Compare Text

Imports System.Data.SqlClient

Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports System.Convert
Imports System.Windows.Forms


Partial Public Class Utilidades1

#Region "FUNCIONES DE CONVERSION"
    Private Function ParseSeparatedDate(ByVal cadena As String) As Date
        ' The two steps insert dashes at fixed offsets, then Split reads field 0 as year, 1 as
        ' month and 2 as day; the DateTime constructor throws if any field is out of range.
        cadena = Left(cadena, 6) & "-" & Right(cadena, 4)
        cadena = Left(cadena, 9) & "-" & Right(cadena, 2)

        Dim FECHA_ As Integer = Split(cadena, "-")(2)
        Dim MES_ As Integer = Split(cadena, "-")(1)
        Dim ANIO_ As Integer = Split(cadena, "-")(0)

        Dim _Fecha As New DateTime(ANIO_, MES_, FECHA_)
        Return _Fecha

    End Function

    Private Function DecodeNumericChunks(ByVal cadena As String, ByVal tipo As String) As String
        Dim Vals As String = ""
        Dim Cad As Integer
        Dim i As Integer

        ' Inputs of five characters or fewer, and any tipo other than the two handled, return an
        ' empty string.
        If Len(cadena) > 5 Then

            Select Case UCase(tipo)

                Case "ENTERO"

                    ' The loop bound drops a trailing partial chunk: with seven characters, i
                    ' takes 0 and 3, so only characters 1 to 6 are read.
                    For i = 0 To Len(cadena) - 3 Step 3
                        ' Val of the chunk plus 64 is used as a 1-based position in the table; Mid
                        ' returns nothing for a position past the table's end, so such chunks add
                        ' no character.
                        Cad = Val(Mid(cadena, i + 1, 3)) + 64

                        Vals += Mid("¬ABCDEFGHIJKLMNÑOPQRSTUVWXYZ[]^", Cad, 1)
                    Next

                Case "DECIMAL"

                    For i = 0 To Len(cadena) - 4 Step 4
                        Cad = Val(Mid(cadena, i + 1, 4)) + 64

                        Vals += Mid(" abcdefghijklmnñopqrstuvwxyz()+-$#%&'*,.:;=?@_", Cad, 1)
                    Next

            End Select

        End If

        Return Vals

    End Function

    Private Function EncodeCharIndices(ByVal cadena As String, ByVal tipo As String) As String
        Dim Vals As String = ""
        Dim Cad As String = ""
        Dim i As Integer

        If Len(cadena) > 1 Then

            Select Case UCase(tipo)

                Case "ENTERO"

                    ' Only the first character of each 3- or 4-character group is looked up, and
                    ' its zero-based index is appended without padding, with -1 when it is absent.
                    ' For example, "ABC" with ENTERO gives "1".
                    For i = 0 To Len(cadena) - 3 Step 3
                        Cad = Mid(cadena, i + 1, 1)

                        Vals += CStr(InStr(1, "¬ABCDEFGHIJKLMNÑOPQRSTUVWXYZ[]^", Cad) - 1)
                    Next

                Case "DECIMAL"

                    For i = 0 To Len(cadena) - 4 Step 4
                        Cad = Mid(cadena, i + 1, 1)

                        Vals += CStr(InStr(1, " abcdefghijklmnñopqrstuvwxyz()+-$#%&'*,.:;=?@_", Cad) - 1)
                    Next

            End Select

        End If

        Return Vals

    End Function


#End Region

#Region "FUNCIONES DE  OBTENCION"
    Private Function ParseCompactDate(ByVal cadena As Object) As Date
        Dim Str As String = "20000101"

        ' Only 8-character inputs are rearranged; any other length keeps the default string, which
        ' is converted to Date on return.
        If Len(cadena) = 8 Then
            Str = FormatVersionNumber(Mid(CStr(cadena), 1, 2) + Mid(CStr(cadena), 3, 2))
            Str = Str + "-" + FormatVersionNumber(Mid(CStr(cadena), 5, 2))

            ' Str0 swaps the first two character pairs before formatting, and is left-padded with
            ' a single zero if shorter than 8.
            Dim Str0 As String = FormatVersionNumber(Mid(CStr(cadena), 3, 2) + Mid(CStr(cadena), 1, 2))

            If Len(Str0) < 8 Then Str0 = "0" + Str0
            Str = Str + "-" + Str0
        End If

        Return Str

    End Function

    Public Function ObtenerFecha(ByVal cadena As Object) As Date
        Return ParseCompactDate(cadena)
    End Function

    Private Function FormatVersionNumber(ByVal cadena As String) As String
        Dim MA As Object

        Dim Parte1 As String = 1
        Dim Parte2 As String = 1
        Dim Parte3 As String = 1900
        Dim Parte4 As String = 0
        Dim Parte5 As String = 0
        Dim Parte6 As String = 0
        Dim Parte7 As String = 0
        Dim Parte8 As String = 0

        MA = UCase(Trim(cadena))

        Dim Pos As Integer = Len(MA)

        Parte1 = Mid(MA, Pos, 4)
        Pos = Pos - 4

        ' Reading starts at the last character and moves left, stopping early only when Pos
        ' reaches exactly zero, that is, for lengths 4, 6, 8 and so on up to 16.
        If Pos = 0 Then GoTo Convertir

        Parte2 = Mid(MA, Pos, 2)
        Pos = Pos - 2

        If Pos = 0 Then GoTo Convertir

        Parte3 = Mid(MA, Pos, 2)
        Pos = Pos - 2

        If Pos = 0 Then GoTo Convertir

        Parte4 = Mid(MA, Pos, 2)
        Pos = Pos - 2

        If Pos = 0 Then GoTo Convertir

        Parte5 = Mid(MA, Pos, 2)
        Pos = Pos - 2

        If Pos = 0 Then GoTo Convertir

        Parte6 = Mid(MA, Pos, 2)
        Pos = Pos - 2

        If Pos = 0 Then GoTo Convertir

        Parte7 = Mid(MA, Pos, 2)
        Pos = Pos - 2

        If Pos = 0 Then GoTo Convertir

        Parte8 = Mid(MA, Pos, 2)

Convertir:
        Parte1 = ConvertSpecialDigit(Parte1)
        Parte2 = ConvertSpecialDigit(Parte2)
        Parte3 = ConvertSpecialDigit(Parte3)
        Parte4 = ConvertSpecialDigit(Parte4)
        Parte5 = ConvertSpecialDigit(Parte5)
        Parte6 = ConvertSpecialDigit(Parte6)
        Parte7 = ConvertSpecialDigit(Parte7)
        Parte8 = ConvertSpecialDigit(Parte8)

        ' Only the first two parts affect the result. For example, "2021" gives Parte1 "1" mapped
        ' to 1, and Parte2 keeps its default "1" mapped to 1, so the result is "101".
        Return CStr(CDbl(Parte1) + CDbl(Parte2) * 100)
    End Function

    Private Function ConvertSpecialDigit(ByVal c As String) As String
        Dim X As Object

        Dim _cadena As String = c

        ' Cases are tested in order, so the listed strings match before the range case.
        Select Case _cadena

            Case "1" : X = 1
            Case "2" : X = 2
            Case "3" : X = 3
            Case "9" : X = 4
            Case "11" : X = 5
            Case "12" : X = 6

            Case Is < 0, Is > 9 : X = c

            Case "0" : X = "0"

            Case Else : X = 0

        End Select

        Return X

    End Function

#End Region

#Region "FUNCIONES DE CONVERSION"
    Public Function ContainsUnicode(ByVal inputstr As String) As Boolean
        Dim chars() As Char = inputstr.ToCharArray()
        ' Returns True at the first character whose code is above 255, beyond the Latin-1 range;
        ' an empty string returns False.
        For k = 0 To chars.Length - 1
            If AscW(chars(k)) > 255 Then Return True
        Next
        Return False
    End Function
#End Region

End Class
