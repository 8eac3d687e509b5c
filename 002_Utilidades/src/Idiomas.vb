' Translates the text of a Windows Forms control tree through a lookup table reached over an OleDb
' connection. Each public entry point wraps the connection in a ConexionBD stored in the shared BD
' field before recursing, so the private recursion and the lookup must only run after that
' assignment. Text that has no match is left unchanged.
Imports System.Data.OleDb
Imports System.Windows.Forms

Partial Public Class Idiomas

    Dim BD As ConexionBD
    Dim Conexion As OleDbConnection

    Public Sub TraducirPrincipalWindows8(ByVal Conexion As OleDbConnection, ByRef form As Control)
        BD = New ConexionBD(Conexion)
        TraducirPrincipalWindows8(form)
    End Sub

    'Petición de traduccion
    Public Sub TraducirFormulario(ByVal Conexion As OleDbConnection, ByRef form As Form)
        BD = New ConexionBD(Conexion)
        TraducirPrincipalWindows8(form)
    End Sub

    'Traduccion recursiva de los hijos del control
    Private Sub TraducirPrincipalWindows8(ByRef form As Control)
        ' Only the children of the given control are visited, so the root's own Text, such as a
        ' form's caption, is left untranslated. A child's descendants are translated before the
        ' child's own text.
        For Each c As Control In form.Controls
            If c.HasChildren Then TraducirPrincipalWindows8(c)
            ' A DataGridView has its column headers translated instead of its own Text, because of
            ' the ElseIf.
            If TypeOf c Is DataGridView Then
                For Each columna As DataGridViewColumn In CType(c, DataGridView).Columns
                    If columna.HeaderText.Length > 0 Then columna.HeaderText = ObtenerTraduccion_Sqlite(columna.HeaderText)
                Next
            ElseIf c.Text.Length > 0 Then
                c.Text = ObtenerTraduccion_Sqlite(c.Text)
            End If
        Next
    End Sub

    Private Function ObtenerTraduccion_Sqlite(cadena As String) As String
        Dim cadena_traducida As String = cadena
        ' Single quotes are doubled so text containing an apostrophe stays inside the SQL literal.
        ' The lookup key is the column named cast.
        Dim dtr As DataTableReader = BD.ConsultaBD_DataTableReader("select traduccion from traduccion where cast = '" + Replace(cadena, "'", "''") + "'")
        ' When no row matches, cadena_traducida keeps the input, so untranslated text passes
        ' through.
        If dtr.Read Then
            cadena_traducida = dtr("traduccion")
        End If
        dtr.Close()
        Return cadena_traducida
    End Function

End Class
