' Shows the DatosListados rows in tabla in ReportViewer1's local report; fill tabla before the
' form loads.
Imports Microsoft.Reporting.WinForms
Public Class frmGrafico_Nube

    Public tabla As New List(Of DatosListados)
    Public Property Titulo As String
    Public Property Empresa As String

    Private Sub frmGrafico_Nube_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReportViewer1.LocalReport.DataSources.Clear()
        ' The name must match the report definition's dataset name, or the report gets no rows.
        Dim FuenteDeDatos2 As New ReportDataSource("DatosListados", tabla)
        ReportViewer1.LocalReport.DataSources.Add(FuenteDeDatos2)
        ReportViewer1.RefreshReport()
    End Sub

End Class
