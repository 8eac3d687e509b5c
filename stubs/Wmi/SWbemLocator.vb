' Stand-in for the WMI scripting locator, the COM class "WbemScripting.SWbemLocator" that Mono lacks:
' CreateObject finds this class by its ProgId. It answers the one query the suite makes
' ("SELECT SerialNumber FROM Win32_BaseBoard") with this machine's board serial
' (/sys/class/dmi/id/board_serial, or the machine's name when that can't be read).
Imports System.Runtime.InteropServices

<ProgId("WbemScripting.SWbemLocator")>
Public Class SWbemLocator

    Public Function ConnectServer(ByVal servidor As String, ByVal espacioNombres As String) As SWbemServices
        Return New SWbemServices()
    End Function

End Class

Public Class SWbemServices

    Public Function ExecQuery(ByVal consulta As String) As List(Of Win32_BaseBoard)
        Dim placas As New List(Of Win32_BaseBoard)
        If consulta.IndexOf("Win32_BaseBoard", StringComparison.OrdinalIgnoreCase) >= 0 Then
            placas.Add(New Win32_BaseBoard With {.SerialNumber = LeerSerie()})
        End If
        Return placas
    End Function

    Private Shared Function LeerSerie() As String
        Try
            Dim valor As String = IO.File.ReadAllText("/sys/class/dmi/id/board_serial").Trim()
            If valor <> "" Then Return valor
        Catch ex As Exception
        End Try
        Return Environment.MachineName
    End Function

End Class

Public Class Win32_BaseBoard
    Public Property SerialNumber As String
End Class
