' Decides whether today is an update day using one statistics row in EstadisticasMayoristas, and
' can open the update form as a modal dialog. The constructor keeps the OleDb connection, disc
' code and procAzure value, and wraps the connection in the ConexionNet that EsDiaDeActualizacion
' uses for every read and write. MostrarActualizcion passes the same three values on to
' RedimensionarNet and frmActualizacion. The row's day count and next check date advance at most
' once per calendar day until the count reaches 90, after which a separate counter decides the
' answer. The file also holds the My.Settings accessor, which can save settings at application
' shutdown.
Imports System.Data.OleDb
Imports System.Drawing

Public Class ComprobarActualizacion

    Dim miconexionNet As ConexionNet

    Dim cod_disco As String
    Dim procAzure As String
    Dim con As OleDbConnection

    Sub New(con As OleDbConnection, disco_num As String, procAzure As String)
        Me.con = con
        miconexionNet = New ConexionNet(con)
        Me.cod_disco = disco_num
        Me.procAzure = procAzure

    End Sub
    ''' <summary>
    ''' Builds a RedimensionarNet on the same connection, disc code and procAzure, then hands it to
    ''' frmActualizacion with the position, the size and an empty string; ShowDialog blocks until
    ''' the form closes.
    ''' </summary>
    Public Sub MostrarActualizcion(pos As Point, tamaño As Size)

        Dim rNet As New RedimensionarNet(con, cod_disco, procAzure)

        Dim f As New frmActualizacion(con, cod_disco, procAzure, rNet, pos, tamaño, "")

        Dim resp = f.ShowDialog

    End Sub

    ''' <summary>
    ''' Returns True only when the day count is 90 and Dia_Actualiza is below 3; every other path
    ''' returns False, including the first call, which creates the row.
    ''' </summary>
    Public Function EsDiaDeActualizacion() As Boolean
        Dim bOk As Boolean = False
        ' The date is kept as yyyyMMdd text, so the check against the stored value is a plain
        ' string comparison.
        Dim fecha_hoy As String = DateTime.Now.ToString("yyyyMMdd")

        Dim Instruccion As String = ""
        Dim DTR As DataTableReader

        Dim sql As String
        sql = "Select * From EstadisticasMayoristas Where Compañia = 90"
        DTR = miconexionNet.ConsultaBD_DataTableReader(sql)
        If DTR.Read Then
            ' Null fields get defaults: a null count is read as 1 and a null next date as today,
            ' so the date check below passes. A null Dia_Actualiza is read as 0, which is also
            ' what a freshly inserted row gives, because the insert leaves that column out.
            Dim num_dias_estadisticas As Integer = IIf(IsDBNull(DTR.Item("Dias_Totales")), 1, DTR.Item("Dias_Totales"))
            Dim fecha_comprobacion As String = IIf(IsDBNull(DTR.Item("Dia_actualizacion")), fecha_hoy, DTR.Item("Dia_actualizacion"))
            Dim dias_tabla_disco As Integer = IIf(IsDBNull(DTR.Item("Dia_Actualiza")), 0, DTR.Item("Dia_Actualiza"))

            ' Once the count is 90 the date is no longer checked. Dia_Actualiza values 0, 1 and 2
            ' each write the next value and return True, so three calls answer True. The fourth
            ' call sees 3, writes Dias_Actualizados, tomorrow's date and 0, and returns False, so
            ' the cycle starts again.
            If num_dias_estadisticas = 90 Then
                If dias_tabla_disco < 3 Then
                    ' Instructions are field[+]value pairs ended by semicolons, passed to
                    ' Update_BD_Local with the same Compañia = 90 filter the select used.
                    Instruccion = "Dia_Actualiza[+]" & (dias_tabla_disco + 1).ToString & ";"
                    miconexionNet.Update_BD_Local("EstadisticasMayoristas", Instruccion, "", False,
                                                  "Compañia = 90", False, "", "", "", -1)
                    bOk = True
                Else
                    Instruccion = "Dias_Actualizados[+]" & 1 & ";"
                    Instruccion &= "Dia_Actualizacion[+]" & System.DateTime.Now.AddDays(1).ToString("yyyyMMdd") & ";"
                    Instruccion &= "Dia_Actualiza[+]" & 0 & ";"
                    Dim número_resp_Update As Integer = miconexionNet.Update_BD_Local("EstadisticasMayoristas", Instruccion, "", False,
                                                                                      "Compañia = 90", False, "", "", "", -1)
                End If

            Else
                ' Only when the stored date is today or already past does the count move on and the
                ' next check date move to tomorrow; before that date nothing is written.
                If fecha_comprobacion <= fecha_hoy Then
                    ' For example, a count of 5 checked on its stored date writes 6 and tomorrow's
                    ' date. A second call the same day then finds a stored date later than today
                    ' and writes nothing.
                    Instruccion = "Dias_Totales[+]" & num_dias_estadisticas + 1 & ";"
                    Instruccion &= "Dia_Actualizacion[+]" & System.DateTime.Now.AddDays(1).ToString("yyyyMMdd") & ";"
                    Dim número_resp_Update As Integer = miconexionNet.Update_BD_Local("EstadisticasMayoristas", Instruccion, "", False,
                                                                                      "Compañia = 90", False, "", "", "", -1)
                End If
            End If
        Else
            ' When no row exists yet, one is inserted with a count of 1 and tomorrow as the next
            ' date.
            Dim InsQuery = miconexionNet.GrabacionBD("Insert into EstadisticasMayoristas (Compañia,Dias_Totales,Dia_Actualizacion,Dias_Actualizados) " &
                                                     "Values (90," & 1 & ",'" & System.DateTime.Now.AddDays(1).ToString("yyyyMMdd") & "',0)")
        End If

        Return bOk
    End Function

End Class

Namespace My

    Partial Friend Class MyApplication
    End Class

End Namespace

Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.7.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        ''' <summary>
        ''' The shared instance is wrapped by Synchronized, so access to it from several threads is
        ''' serialized.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
        ' Settings are written at shutdown only when the application is set to save them on exit.
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               ' The outer test skips the lock once the handler is attached. The inner test stops
               ' two threads that both passed the outer test from attaching AutoSaveSettings
               ' twice.
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
    End Class
End Namespace


Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module SettingsAccessor
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As My.MySettings
            Get
                ' My.Settings goes through the Default property, so reading it also triggers the
                ' one-time shutdown handler registration.
                Return My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
