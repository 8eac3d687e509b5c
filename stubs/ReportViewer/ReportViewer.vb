' Stand-in for Microsoft.Reporting.WinForms (ReportViewer, LocalReport, ReportDataSource), whose report
' renderer can't be had here. Only the members the suite calls. The control renders no report layout:
' RefreshReport shows the rows of the report's data sources in a grid (the columns that hold a value).
Imports System.Collections.ObjectModel

Public Class ReportDataSource
    Public Sub New()
    End Sub

    Public Sub New(name As String, value As Object)
        Me.Name = name
        Me.Value = value
    End Sub

    Public Property Name As String
    ''' <summary>The rows: a list, a DataTable or a BindingSource.</summary>
    Public Property Value As Object
End Class

Public Class ReportDataSourceCollection
    Inherits Collection(Of ReportDataSource)
End Class

Public Class LocalReport
    Public ReadOnly Property DataSources As New ReportDataSourceCollection
    ''' <summary>Name of the report definition; the stand-in shows it as the grid's caption.</summary>
    Public Property ReportEmbeddedResource As String
End Class

Public Class ReportViewer
    Inherits UserControl

    Private ReadOnly titulo As New Label With {.Dock = DockStyle.Top, .Height = 20}
    Private ReadOnly rejilla As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                                       .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells}

    Public ReadOnly Property LocalReport As New LocalReport

    Public Sub New()
        Controls.Add(rejilla)
        Controls.Add(titulo)
    End Sub

    ''' <summary>Shows the rows of the data sources (the first one holding rows).</summary>
    Public Sub RefreshReport()
        titulo.Text = LocalReport.ReportEmbeddedResource
        rejilla.DataSource = Nothing
        For Each fuente As ReportDataSource In LocalReport.DataSources
            If fuente.Value IsNot Nothing Then
                rejilla.DataSource = fuente.Value
                If rejilla.Rows.Count > 0 Then Exit For
            End If
        Next
        ' A report prints only the fields it uses: columns with no value in any row are left out.
        For Each columna As DataGridViewColumn In rejilla.Columns
            columna.Visible = rejilla.Rows.Cast(Of DataGridViewRow).Any(
                Function(fila) Not String.IsNullOrEmpty(Convert.ToString(fila.Cells(columna.Index).Value)) AndAlso
                               Not Equals(fila.Cells(columna.Index).Value, 0.0) AndAlso
                               Not Equals(fila.Cells(columna.Index).Value, Date.MinValue))
        Next
        rejilla.AutoResizeColumns()
    End Sub
End Class
