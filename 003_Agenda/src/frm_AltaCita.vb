Imports System.Data.OleDb
Imports Utilidades
Imports PanelTactil

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_AltaCita
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"
    Private AgendaConnection As OleDbConnection
    Private AuxConnection As OleDbConnection
    Private Resizer As Redimensionar
    Private _colorizer As Colorear
#Region "Declaraciones Idiomas"
    'Declaraciones necesarias para los Idiomas
    Private CurrentLanguageCode As String
    Private SelectedTimeText As String
    Private FormWidthRatio As Double
    Private FormHeightRatio As Double
    Private SavedMessage As String
    Private ActiveTheme As String
    Private ActiveStyle As String
    Private Languages As Idiomas
#End Region
    ''' <summary>
    ''' This is Shared, so one value is held for every instance of the form.
    ''' </summary>
    Private Shared DefaultInstance As frm_AltaCita
    Private _components As System.ComponentModel.IContainer
#End Region


#Region "Propiedades de clases"
    Private Database As ConexionBD
    Private SelectedIndex As Integer
#End Region


#Region "Datos de la Cita:"
#End Region

End Class
