' Designer part of a form class built on FormGallanex. It declares the form's DevExpress and
' WinForms controls and releases the designer's component container on disposal. It also holds the
' form's state: the virtual mode flag, an entity DataTable, color rule collections, references to
' the host application and framework, and the current format condition. A shared event reports
' switches of virtual mode.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Imports Janus.Windows.GridEX
Imports System.ComponentModel
Imports Janus.Windows.GridEX.EditControls
Imports Gallanex.Common.GridEx.GridExFunctions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even when disposing the components throws.
        Try
            ' Components are released only on explicit disposal; when disposing is False, managed
            ' objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbAvail As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents chkChartShowToolbar As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPivotShowToolbar As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiBtnEditColumn As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents uiBtnTotalColumn As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents chkShowActivittyColumns As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowChildTree As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkTaskListShowUserData As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboVirtualMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chkShowOutlookTasks As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHighLightParentColumns As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label12 As System.Windows.Forms.Label

#Region " Global Variables "

    ''' <summary>
    ''' Handlers receive the form that raised the switch and the new mode.
    ''' </summary>
    Delegate Sub VirtualModeEventHandler(ByVal sender As frmDesigner, ByVal mode As Boolean)
    ''' <summary>
    ''' The event is shared, so one handler hears switches from every frmDesigner instance, and
    ''' subscribers stay referenced until they detach.
    ''' </summary>
    Public Shared Event VirtualModeSwitchEvent As VirtualModeEventHandler

    Private _VirtualMode As Boolean
    Private _EntityDataTable As DataTable

    Private dsColorsRules As Global.Gallanex.Common.GridEx.Rules
    Private aryColorRules As ArrayList

    ''' <summary>
    ''' Typed as Object, so any member used on it is resolved at run time.
    ''' </summary>
    Private HostApplication As Object
    Private HostFramework As Act.Framework.ActFramework
    Private HostTableName As Object

    Private twoValues As Boolean

    Private _CurrentColorRule As Global.Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition

#End Region

End Class
