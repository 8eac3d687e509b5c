Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports Utilidades.Utilidades
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports FireSharp.Config
Imports FireSharp.Response
Imports FireSharp.Interfaces
Partial Public Class frmConexionAndroid
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds today's date, formatted once per GuardarPush call and then joined into the first text
    ''' inserted locally.
    ''' </summary>
    Private _fecha As String

    ''' <summary>Base local de la agenda para los móviles (agenda.bd).</summary>
    Private ReadOnly Property BD As Utilidades.ConexionBD
        Get
            ' Each access calls FuncionesBD.Conexion() again; the form keeps no connection of its
            ' own.
            Return FuncionesBD.Conexion()
        End Get
    End Property

    ''' <summary>Las bases locales de los móviles no se migran: sus escrituras no dejan traza.</summary>
    Private Function cdm() As Boolean
        ' Returns a constant False, so every local delete and insert below passes the same flag.
        Return False
    End Function

    ''' <summary>
    ''' As an Async Sub, it returns to its caller at the first Await; the local writes run later,
    ''' once GuardarDatos completes.
    ''' </summary>
    Private Async Sub GuardarPush()
        _userId = txtIdUsuario.Text
        _fecha = (Date.Now).Date.ToString(EmbeddedData.StringTable.GetString(57480))

        Dim SaveSucceeded As Boolean
        ' The local table is touched only when the remote save reports True; a False result leaves
        ' it unchanged.
        SaveSucceeded = Await FuncionesFirebase.GuardarDatos(_userId, EmbeddedData.StringTable.GetString(57497))
        If SaveSucceeded Then
            'Insertamos los datos en la BD local
            BD.Delete_BD_Local(EmbeddedData.StringTable.GetString(57326), "", cdm(), EmbeddedData.StringTable.GetString(57266))

            '-- id usuario
            Dim LogMessage As String = EmbeddedData.StringTable.GetString(57467) + _fecha + EmbeddedData.StringTable.GetString(20035)
            ' String 20035 follows both _fecha and _userId, closing each inserted value in the
            ' same way.
            LogMessage += EmbeddedData.StringTable.GetString(57502)
            LogMessage += EmbeddedData.StringTable.GetString(57313) + _userId + EmbeddedData.StringTable.GetString(20035)
            ' Two rows go to the same table that was just cleared, in this order: first the date
            ' and user-id text, then the e-mail text.
            BD.Insert_BD_Local(EmbeddedData.StringTable.GetString(57326), LogMessage, "", cdm(), "")
            LogMessage = EmbeddedData.StringTable.GetString(57414)
            LogMessage += EmbeddedData.StringTable.GetString(57467) + txtEmail.Text + EmbeddedData.StringTable.GetString(20035)
            BD.Insert_BD_Local(EmbeddedData.StringTable.GetString(57326), LogMessage, "", cdm(), "")
            ' Runs only after both inserts.
            guardarNombre()
        End If
    End Sub
End Class
