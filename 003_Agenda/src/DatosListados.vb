''' <summary>
''' Holds one row of listing data in fixed slots: fifty strings, thirty doubles and five dates, each
''' exposed as a public property. Callers fill slots either by assigning properties directly or, for
''' the first fifteen strings, through the texto method, which maps a zero-based position onto a
''' property. Nothing here reads or validates the values, so what each slot means is decided by the
''' code that fills and reads it.
''' </summary>
Public Class DatosListados
    ''' <summary>
    ''' String slots hold Nothing until assigned; the number in each name counts from one, while
    ''' texto addresses them from zero.
    ''' </summary>
    Public Property Texto1 As String
    Public Property Texto2 As String
    Public Property Texto3 As String
    Public Property Texto4 As String
    Public Property Texto5 As String
    Public Property Texto6 As String
    Public Property Texto7 As String
    Public Property Texto8 As String
    Public Property Texto9 As String
    Public Property Texto10 As String
    Public Property Texto11 As String
    Public Property Texto12 As String
    Public Property Texto13 As String
    Public Property Texto14 As String
    Public Property Texto15 As String
    Public Property Texto16 As String
    Public Property Texto17 As String
    Public Property Texto18 As String
    Public Property Texto19 As String
    Public Property Texto20 As String
    Public Property Texto21 As String
    Public Property Texto22 As String
    Public Property Texto23 As String
    Public Property Texto24 As String
    Public Property Texto25 As String
    Public Property Texto26 As String
    Public Property Texto27 As String
    Public Property Texto28 As String
    Public Property Texto29 As String
    Public Property Texto30 As String
    Public Property Texto31 As String
    Public Property Texto32 As String
    Public Property Texto33 As String
    Public Property Texto34 As String
    Public Property Texto35 As String
    Public Property Texto36 As String
    Public Property Texto37 As String
    Public Property Texto38 As String
    Public Property Texto39 As String
    Public Property Texto40 As String
    Public Property Texto41 As String
    Public Property Texto42 As String
    Public Property Texto43 As String
    Public Property Texto44 As String
    Public Property Texto45 As String
    Public Property Texto46 As String
    Public Property Texto47 As String
    Public Property Texto48 As String
    Public Property Texto49 As String
    Public Property Texto50 As String

    ''' <summary>
    ''' Numeric slots default to 0 when never set, so a zero read back cannot tell an unset slot
    ''' from a stored zero.
    ''' </summary>
    Public Property Numerico1 As Double
    Public Property Numerico2 As Double
    Public Property Numerico3 As Double
    Public Property Numerico4 As Double
    Public Property Numerico5 As Double
    Public Property Numerico6 As Double
    Public Property Numerico7 As Double
    Public Property Numerico8 As Double
    Public Property Numerico9 As Double
    Public Property Numerico10 As Double
    Public Property Numerico11 As Double
    Public Property Numerico12 As Double
    Public Property Numerico13 As Double
    Public Property Numerico14 As Double
    Public Property Numerico15 As Double
    Public Property Numerico16 As Double
    Public Property Numerico17 As Double
    Public Property Numerico18 As Double
    Public Property Numerico19 As Double
    Public Property Numerico20 As Double
    Public Property Numerico21 As Double
    Public Property Numerico22 As Double
    Public Property Numerico23 As Double
    Public Property Numerico24 As Double
    Public Property Numerico25 As Double
    Public Property Numerico26 As Double
    Public Property Numerico27 As Double
    Public Property Numerico28 As Double
    Public Property Numerico29 As Double
    Public Property Numerico30 As Double

    ''' <summary>
    ''' Date slots default to DateTime.MinValue when never assigned.
    ''' </summary>
    Public Property Fecha1 As DateTime
    Public Property Fecha2 As DateTime
    Public Property Fecha3 As DateTime
    Public Property Fecha4 As DateTime
    Public Property Fecha5 As DateTime


    ''' <summary>
    ''' Stores texto in the string slot at the zero-based position indice, so indice 0 writes Texto1
    ''' and indice 14 writes Texto15. Inside the body the name texto refers to the parameter, not to
    ''' this method.
    ''' </summary>
    Public Sub texto(indice As Integer, texto As String)
        ' Only 0 through 14 have a case; any other index, such as 15 or -1, matches nothing, and
        ' the call returns without assigning or raising an error, so Texto16 through Texto50 can
        ' be set only through their properties.
        Select Case indice
            Case 0
                Me.Texto1 = texto
            Case 1
                Me.Texto2 = texto
            Case 2
                Me.Texto3 = texto
            Case 3
                Me.Texto4 = texto
            Case 4
                Me.Texto5 = texto
            Case 5
                Me.Texto6 = texto
            Case 6
                Me.Texto7 = texto
            Case 7
                Me.Texto8 = texto
            Case 8
                Me.Texto9 = texto
            Case 9
                Me.Texto10 = texto
            Case 10
                Me.Texto11 = texto
            Case 11
                Me.Texto12 = texto
            Case 12
                Me.Texto13 = texto
            Case 13
                Me.Texto14 = texto
            Case 14
                Me.Texto15 = texto

        End Select
    End Sub
End Class
