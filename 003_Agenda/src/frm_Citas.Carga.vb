' Loads startup data from the database and handles the form's opening and closing. Load builds the
' connection kept in _database, which every query method here uses without a null check, then
' loads client data and the first screen. Helpers read the company title to set the migration
' type, the user's identifier, the default language and the device identifier, each reading at
' most one row before closing the reader. On closing, the first day of a month stores the next
' month in control_aplicacion, the instance reference is cleared and the Firebase client and
' stream are dropped. A resolver loads FireSharp from the Lib folder.
Imports Utilidades
Imports ConfRegional
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Printing

Imports System.ComponentModel
Imports ThoughtWorks.QRCode.Codec
Imports FireSharp.Config

Imports FireSharp.Response
Imports FireSharp.Interfaces
Imports Newtonsoft.Json

Imports Microsoft.Reporting.WinForms
Imports System.Math
Imports System.Threading
Imports Avisos


Imports FireSharp


Partial Public Class frm_Citas
    Inherits System.Windows.Forms.Form

    Public Sub CargarDatosMigracion()
        ' Reset first, so a call that finds no usable title leaves no value from an earlier call.
        MigrationType = ""
        IsMigration = False
        Dim rdr0 As DataTableReader
        rdr0 = _database.ConsultaBD_DataTableReader("SELECT TITULO from NOMBREEMPRESA")
        ' With no row, a null title, an empty title or any title other than the two migration
        ' options, MigrationType stays empty and IsMigration stays False.
        If rdr0.Read Then
            If IsDBNull(rdr0("TITULO")) Then
                IsMigration = False
                MigrationType = ""
            Else
                If rdr0("TITULO") = "" Then
                    IsMigration = False
                    MigrationType = ""
                End If
                If rdr0("TITULO") = OPCIONMIGRACIONPRONTOPELUQUERIAS Then
                    IsMigration = False
                    MigrationType = rdr0("TITULO")
                End If
                If rdr0("TITULO") = OPCIONMIGRACIONPRONTOHOSTELERIA Then
                    IsMigration = False
                    MigrationType = rdr0("TITULO")
                End If
            End If
        End If
        rdr0.Close()
    End Sub

    Public Sub CargarDatosIniciales()

        Dim rdr As DataTableReader
        ' Single quotes in UserKey are doubled so the key stays inside the SQL string literal.
        rdr = _database.ConsultaBD_DataTableReader("SELECT identifier from user_info where userkey='" & Replace(UserKey, "'", "''") & "'")
        If rdr.Read Then
            ' With no matching user, UserIdentifier keeps whatever value it already had.
            UserIdentifier = rdr("identifier")
        End If
        rdr.Close()
        rdr = _database.ConsultaBD_DataTableReader("select Nombre_idioma, Nombre_idiomaIng, CodIdioma from idiomas where porDefecto='SI'")
        If rdr.Read Then
            ' A null column becomes an empty string rather than a DBNull in the language fields.
            LanguageName = IIf(IsDBNull(rdr("Nombre_idioma")), "", rdr("Nombre_idioma"))
            LanguageNameEnglish = IIf(IsDBNull(rdr("Nombre_idiomaIng")), "", rdr("Nombre_idiomaIng"))
        End If
        rdr.Close()
        lblFecha.Text = DateTime.Now.ToLongDateString
        ' The label shows the long date text, while Tag keeps the full DateTime value.
        lblFecha.Tag = DateTime.Now
        LoadClientData()
    End Sub
    Private Sub HandleCloseClick(sender As Object, e As EventArgs) Handles cmd_Salir.Click
        Me.Close()
    End Sub
    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If DateTime.Now.Day = 1 Then 'si es el dia 1 de cada mes, guardamos el mes en la BD para que no vuelva a mandar los posibles avisos.
            ' The month is padded to two digits; on the first of December, AddMonths(1) gives
            ' January, written as 01.
            _database.GrabacionBD("update control_aplicacion set mesAviso=" & Format(DateTime.Now.AddMonths(1).Month, "00") & cs_PuntoComa)
        End If

        _instance = Nothing
        QuitarEscuchadorFireBase()
    End Sub


    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The connection must exist before LoadClientData and PantallaInicial run.
        _database = New Utilidades.ConexionBD(_mainConnection)
        LoadClientData()
        Call PantallaInicial()
    End Sub
    ''' <summary>
    ''' Deja de escuchar los cambios que llegan de los móviles.
    ''' </summary>
    Private Sub QuitarEscuchadorFireBase()
        FirebaseEventStream = Nothing
        FirebaseClient = Nothing
    End Sub

    ''' <summary>
    ''' Returns an empty string when datosenvios has no row or its first idinternet is null; only
    ''' the first row is read.
    ''' </summary>
    Public Function ObtenerIdUnicoDispositivos() As String
        Dim valoridentificadorunico As String
        valoridentificadorunico = ""
        Dim sql As String
        sql = "select idinternet from datosenvios"

        Dim rdr As DataTableReader
        rdr = _database.ConsultaBD_DataTableReader(sql)
        If rdr.Read Then
            If IsDBNull(rdr("idinternet")) = False Then
                valoridentificadorunico = rdr("idinternet")
            End If
            rdr.Close()
        Else
            rdr.Close()
        End If
        Return valoridentificadorunico
    End Function
    ''' <summary>
    ''' Only a request for FireSharp is handled, and only if the file exists under Lib in the
    ''' application's base directory; any other case returns Nothing.
    ''' </summary>
    Private Function ResolveLocalAssembly(sender As Object, args As ResolveEventArgs) As Reflection.Assembly
        Dim Name As New Reflection.AssemblyName(args.Name)
        If Name.Name = "FireSharp" Then

            Dim path As String = System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "Lib", Name.Name + ".dll")

            If System.IO.File.Exists(path) Then
                Return System.Reflection.Assembly.LoadFrom(path)

            End If

        End If

        Return Nothing
    End Function
End Class
