' Translates the visible text of a Windows Forms form into the selected language by looking up
' each text in the Idiomas_Controles table. Both public entry points first build the ConexionNet
' that Traducir depends on, so they must run before any lookup happens. They then walk the control
' tree depth-first: each control's children are handled before the control itself.
' TraducirControles decides what text to replace, and Traducir returns the translation or the
' original text when no row matches.
Imports System.Data.OleDb

#Disable Warning IDE1006, BC42302

Public Class IdiomasNet

    Private Conexion_Net As ConexionNet
    Private cn As OleDbConnection

    Public Sub New()

    End Sub

    'Petición de traduccion
    Public Sub TraducirFormulario(Conexion As OleDbConnection, ByRef form As Form)
        ' The connection is kept so that later lookups in this instance reuse it.
        cn = Conexion
        Conexion_Net = New ConexionNet(Conexion)

        Dim c As Control
        For Each c In form.Controls
            ' With Resume Next, an error raised while handling one control moves on to the next
            ' statement. The remaining controls are still translated.
            On Error Resume Next
            'Si tiene Hijos(submenus), traducimos todos esos submenus de manera recursiva
            If c.HasChildren Then TraducirControlesHijos(c)
            'Traduccion
            TraducirControles(c)
            On Error GoTo 0
        Next

    End Sub


    'Traduccion Recursiva
    Private Sub TraducirControlesHijos(ByRef c2 As Control)
        Dim c As Control
        For Each c In c2.Controls
            On Error Resume Next
            'Si tiene Hijos(submenus), traducimos todos esos submenus de manera recursiva
            If c.HasChildren Then TraducirControlesHijos(c)
            'Traduccion
            TraducirControles(c)
            On Error GoTo 0
        Next
    End Sub

    'Traduccion para Windows 8
    Public Sub TraducirPrincipalWindows8(Conexion As OleDbConnection, ByRef form As Control)
        Conexion_Net = New ConexionNet(Conexion)
        TraducirControlesHijos(form)
    End Sub

    'Traduccion
    Private Sub TraducirControles(c As Control)
        ' Controls with these names keep their own text. Their children are still translated
        ' because the caller recurses before calling this method.
        If c.Name = "JDGS" Or c.Name = "Oper" Or c.Name = "empre" Or c.Name = "Incid" Or c.Name = "Anal" Or c.Name = "Geo" Or c.Name = "Farm" Or c.Name = "Vend" Or c.Name = "Real" Then
        Else
            If TypeOf c Is DataGridView Then
                Dim c2 As New DataGridView
                c2 = c
                ' For grids, only the non-empty column headers are looked up. Cell contents are
                ' left as they are.
                For Each C3 As DataGridViewColumn In c2.Columns
                    If C3.HeaderText.Length > 0 Then C3.HeaderText = Traducir(C3.HeaderText)
                Next
            Else
                If c.Text.Length > 0 Then c.Text = Traducir(c.Text)
            End If
        End If
    End Sub

    'Dirige al nuevo DataTableReader
    Private Function Traducir(FraseIngles As String) As String
        Dim Traduccion As String = FraseIngles

        ' Apostrophes are doubled so the phrase stays inside the SQL string literal. For example,
        ' Don't becomes Don''t.
        Dim drTraduccion As DataTableReader = Conexion_Net.ConsultaBD_DataTableReader("select Cast.* from [Idiomas_Controles] as Cast where ( Cast.[Idioma_Ingles] = '" & FraseIngles.Replace("'", "''") & "')")

        'Obtenemos la palabra Traducida
        If drTraduccion.Read Then
            ' The first matching row wins. If nothing matches, Traduccion still holds the English
            ' phrase and that is what is returned.
            Traduccion = drTraduccion("Idioma_Seleccionado")
        End If
        drTraduccion.Close()
        Return Traduccion
    End Function

End Class
