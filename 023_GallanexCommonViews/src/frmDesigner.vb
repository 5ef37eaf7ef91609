Imports DevExpress.Utils.Menu
Imports System.Data.SqlClient
Imports Gallanex.Common.Classes
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI
Imports Gallanex.Common.UI.ImpactControls
Imports Gallanex.Common.UI.frmAdvancedFilter
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Gallanex.Common.Classes.ModuleOptions
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes.ACTData
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports System.Data.SqlTypes
Imports Gallanex.Common.Data
Imports Gallanex.Common.ImportEngine.Import
Imports Gallanex.Common.Reporting
Imports Act.Framework.FormBuilder
Imports Act.Framework

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because this event is Shared, a handler added with AddHandler belongs to the class, not to
    ''' one window. It hears RaiseEvent from every instance of this form. It also stays referenced,
    ''' keeping its owner alive, until RemoveHandler runs, even after the form that added it is
    ''' closed.
    ''' </summary>
    Public Shared Event VirtualModeSwitchEvent As VirtualModeEventHandler

    Dim _GridEx As Janus.Windows.GridEX.GridEX

    Private _Preferences As Preferences_Impact
    Private _PreferencesEntity As Classes.Preferences_View
    Private _AvailViewsDataTable As Classes.ModuleOptions.AvailViewsDataTable
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Starts as False until assigned, whatever mode the caller is in.
    ''' </summary>
    Private _VirtualMode As Boolean
    ''' <summary>
    ''' Nothing until assigned. Reading rows before then throws NullReferenceException.
    ''' </summary>
    Private _EntityDataTable As DataTable
    ''' <summary>
    ''' Until assigned, this enum field holds its underlying value 0.
    ''' </summary>
    Private _ApplicationMode As ApplicationMode
    ''' <summary>
    ''' Both rule holders stay Nothing until code creates them. Touching a member before that throws
    ''' NullReferenceException.
    ''' </summary>
    Dim dsColorsRules As Gallanex.Common.GridEx.Rules
    Dim aryColorRules As ArrayList

#Region " Host Properties "
    ' the HostApplication will be the ACT! form that initiate the requester (the list view form or the contact form)
    ' this is the windows form that has the required  menu structure
    ' I use this form to get the localmenu and I need it because the requester I develop
    ' must impact the menu structure
    Dim HostApplication As Act.UI.ActApplication

    ' the HostFramework is the requester itself
    Dim HostFramework As Act.Framework.ActFramework

    ' the HostTableName is either the contact table or the contact detail table
    Dim HostTableName As ACTData.ACTTableName

    ' viewing mode (contact or contact detail)

#End Region

    ''' <summary>
    ''' The current colour rule is Nothing until one is assigned. Both row integers that follow
    ''' start at 0.
    ''' </summary>
    Dim _CurrentColorRule As GridExFunctions.myGridEXFormatCondition
    ''' <summary>
    ''' Starts as False until assigned.
    ''' </summary>
    Dim twoValues As Boolean

End Class
