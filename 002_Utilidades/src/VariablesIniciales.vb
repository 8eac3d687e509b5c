' Builds hardware-derived identification strings from WMI: the motherboard serial and the
' processor's ProcessorId. localizarProcesador runs the processor query and returns two values.
' Through its ByRef argument it returns the ID passed character by character through a fixed
' substitution table. Its result is an 8-character value built from selected positions of the ID.
' When that path throws, both values fall back to the numeric value of the motherboard serial plus
' 3.
Imports System.Management

Public Class VariablesIniciales

#Region "Metodos y funciones privadas"
    Private Function Serial() As String
        ' Late-bound WMI query that reads only the first baseboard and removes double spaces from
        ' its serial; returns an empty string when nothing is found.
        Dim valorSerial = "" : Dim objWMIService As Object = CreateObject("WbemScripting.SWbemLocator").ConnectServer(".", "Root/CIMV2").ExecQuery("SELECT SerialNumber FROM Win32_BaseBoard") : For Each objitem In objWMIService : valorSerial = Replace(objitem.SerialNumber, "  ", "") : Exit For
        Next
        Return valorSerial
    End Function

#End Region

#Region "Funcion que obtiene serial del disco o del procesador"
    Public Function Codis() As String
        Return Serial()
    End Function
#End Region

#Region "Funcion que obtiene el serial del procesador"

    Public Function localizarProcesador(ByRef ValorAzure As String) As String
        Return iniciarSearch(ValorAzure)
    End Function
    Private Function iniciarSearch(ByRef resultadoProcesador As String) As String

        resultadoProcesador = ""
        Dim valorBaseProcesador As String = ""

        Try
            Dim llaveProcesador As String = String.Empty
                Dim SelectQuery As System.Management.SelectQuery = New System.Management.SelectQuery("Win32_Processor")
                Using search As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(SelectQuery), procesadores As System.Management.ManagementObjectCollection = search.Get()
                    ' With several processors the loop keeps the ProcessorId of the last one; with
                    ' none the key stays empty.
                    For Each info As System.Management.ManagementObject In procesadores
                        llaveProcesador = info("ProcessorId").ToString
                    Next
                End Using
            resultadoProcesador = RevertirValorProcesador(llaveProcesador)

            valorBaseProcesador = RetornarValorMediosProcesador(llaveProcesador)
        Catch ex As Exception
            ' Val reads the leading number of the board serial (0 if there is none) and adds 3;
            ' the sum is stored as text in both outputs.
            valorBaseProcesador = Val(Codis()) + 3
            resultadoProcesador = valorBaseProcesador
        End Try

        ' The result is always exactly 8 characters: short values are padded with X, so "123"
        ' becomes "123XXXXX", and long ones are cut to their first 8.
        If valorBaseProcesador.Length < 8 Then
            While (valorBaseProcesador.Length < 8)
                valorBaseProcesador = valorBaseProcesador + "X"
            End While
        ElseIf valorBaseProcesador.Length > 8 Then
                valorBaseProcesador = Mid(valorBaseProcesador, 1, 8)
            End If

            Return valorBaseProcesador
    End Function

    ''' <summary>
    ''' Walks from the end in steps of 4, taking Mid at position Len-cont with length 2 and
    ''' prepending each converted chunk. For a 16-character ID the chunks start at positions 16 (one
    ''' character, the last), 12, 8 and 4. Only the last 8 characters of the joined result are kept.
    ''' </summary>
    Private Function RetornarValorMediosProcesador(ByVal valorProcesador As String) As String

        Dim cont As Integer = 0
        Dim respuestaFuncion As String = ""

        For cont = 0 To Len(valorProcesador) - 2 Step 4
            respuestaFuncion = Me.ConvertirCaracterProcesador(Mid(valorProcesador, Len(valorProcesador) - cont, 2)) & respuestaFuncion
        Next
         Return Right(respuestaFuncion, 8)
    End Function

    ''' <summary>
    ''' Maps each character from last to first but prepends every result, so the output keeps the
    ''' input order; spaces are dropped.
    ''' </summary>
    Private Function RevertirValorProcesador(ByVal valorProcesador As String) As String

        Dim cont As Integer = 0
        Dim respuestaFuncion As String = ""

        For cont = 0 To Len(valorProcesador) - 1
            respuestaFuncion = Me.ConvertirCaracterProcesador(Mid(valorProcesador, Len(valorProcesador) - cont, 1)) & respuestaFuncion
        Next

         Return respuestaFuncion
    End Function
    ''' <summary>
    ''' Fixed lookup applied to each piece: a space maps to an empty string, and values reaching
    ''' Case Else are returned unchanged.
    ''' </summary>
    Private Function ConvertirCaracterProcesador(ByVal valor As String) As String

        Select Case valor
            Case "A"
                Return "1"
            Case "B"
                Return "2"
            Case "C"
                Return "3"
            Case "D"
                Return "4"
            Case "E"
                Return "5"
            Case "F"
                Return "6"
            Case 1
                Return "7"
            Case 2
                Return "8"
            Case 0
                Return "9"
            Case "5"
                Return "A"
            Case "4"
                Return "B"
            Case "3"
                Return "C"
            Case "2"
                Return "D"
            Case "1"
                Return "E"
            Case "6"
                Return "F"
            Case "7"
                Return "0"
            Case "8"
                Return "X"
            Case " "
                Return ""
            Case Else
                Return valor
        End Select
    End Function
#End Region
End Class
