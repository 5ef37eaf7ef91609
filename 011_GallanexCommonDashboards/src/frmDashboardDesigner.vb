' Holds the cleanup logic and the shared fields of the dashboard designer form: one path and one
' query string per dashboard part, plus user, pivot-field and date-range lists. Dispose releases
' the designer's component container and then hands off to the base form.
Option Strict On
Option Explicit On

Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.TabbedMdi
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.XtraGauges
Imports System.Linq
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraPivotGrid
Imports DevExpress.PivotGrid.QueryMode
Imports DevExpress.Data.PivotGrid
Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraGauges.Core.Model
Imports DevExpress.XtraGauges.Core.Base
Imports DevExpress.XtraGauges.Base
Imports DevExpress.XtraGauges.Core.Drawing
Imports DevExpress.XtraGauges.Win
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPivotGrid.Data
Imports Gallanex.Common.Utilities
Imports Act.Framework


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDashboardDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose still runs even if disposing the
        ' components throws.
        Try
            ' Components are released only on an explicit Dispose call, not during finalization,
            ' and the check skips a container that was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private HostFramework As ActFramework

    Private PreferencesDashboard As Preferences_Dashboard
    Private DesignModeDashboard As DesignModeDashboard
    ''' <summary>
    ''' Chart, pivot and gauge each keep their own configuration file path, so saving one layout
    ''' leaves the other two paths unchanged.
    ''' </summary>
    Private ChartConfigurationFilename As String
    Private PivotConfigurationFilename As String
    Private GuageConfigurationFilename As String

    Private EntityDashboardMode As ComponentStyle

    ''' <summary>
    ''' These ArrayLists are untyped, so items read back from them need casts under Option Strict.
    ''' </summary>
    Private AryUsers As ArrayList
    Private AryPivotFields As ArrayList
    Private AryDatesRange As ArrayList

    ''' <summary>
    ''' As a Const, this theme name is fixed when compiled and is the same for every form instance.
    ''' </summary>
    Private Const WindowsThemeName As String = "Windows Theme"
    'save the path of the loaded file
    Private UserFileName As String

    Private TableName As String
    Private QueryString As String
    'need an object (string) for coonection
    ' need a sql statement to pull from the table selected:
    Private ExternalConnectionString As String
    Private ExternalSQLString As String
    Private ExternalDashBoardName As String

#Region "Command Variables"



#End Region

#Region "Variables"

    ''' <summary>
    ''' Stays Nothing until a table is assigned, so code that reads it must allow for that.
    ''' </summary>
    Private _dataTable As DataTable


#End Region


End Class
