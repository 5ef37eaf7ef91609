' Declares the state of a Windows Forms user control, with no methods. It holds Janus command and
' docking-panel controls, a DevExpress pivot grid and chart, an entity descriptor with its binding
' source and typed entity list, preference objects, several ArrayLists and host application
' references. It also declares a set of Shared events for the entity edit lifecycle.
Imports Act.Framework.BusinessRules
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Act.UI.Carbon
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Toolkit
Imports System.ComponentModel
Imports Act.UI
Imports Act.UI.Carbon.Classes
Imports DevComponents.DotNetBar2.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because these are declared WithEvents, any method with a Handles clause on one of them is
    ''' attached when the field is assigned and detached when it is reassigned or set to Nothing.
    ''' </summary>
    Friend WithEvents mnuAddContactsToCompany As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAddContactsToGroup As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAddContactsToGroup1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAddContactsToCompany1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uiPanelPivot As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelPivotContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents PivotGridControl1 As DevExpress.XtraPivotGrid.PivotGridControl
    Friend WithEvents ChartControl1 As DevExpress.XtraCharts.ChartControl
    Friend WithEvents UiPanelGroup1 As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents pnlPivotGridControl As System.Windows.Forms.Panel
    Friend WithEvents pnlChartControl As System.Windows.Forms.Panel
    Friend WithEvents uiBtnPivotDesign As System.Windows.Forms.Button

#Region "Declarations"


    ''' <summary>
    ''' One As clause covers the whole list, so all six are Boolean and start as False until they
    ''' are set.
    ''' </summary>
    Private DashboardShowChart, DashboardShowList, DashboardShowToolbar, DashboardShowQuery _
        , DashboardShowPanels, DashboardShowTotalRow As Boolean

    Dim _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Dim _EntityBindingSource As BindingSource

    ''' <summary>
    ''' The type argument fixes the item type, so items read from this list come out as
    ''' CustomSubEntityGallanex without a cast.
    ''' </summary>
    Dim _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of Classes.CustomSubEntityGallanex)
    ''' <summary>
    ''' Declared As Object, so it can hold any sort value, and code that reads it must cast it
    ''' first.
    ''' </summary>
    Dim _EntitySortCriteria As Object

#Region "Dockable Panel Declaration"

#End Region 'Done in partial class

    Private PreferencesEntity As Classes.Preferences_View
    Private Preferences As Classes.Preferences_Impact
    Private _CurrentGridEXColumn As GridEXColumn

    ''' <summary>
    ''' These ArrayLists start as Nothing until they are created, and their elements are untyped
    ''' Objects.
    ''' </summary>
    Private AryColorRules As ArrayList
    Private AryDatesRange As ArrayList
    Private AryUsers As ArrayList
    Private AryCustom1 As ArrayList
    Private AryShowFor As ArrayList
    Private AryYesNoFields As ArrayList
    Private AryQueries As ArrayList

#Region "Shared Events Declarations"

    ''' <summary>
    ''' These events are Shared, so a handler added through the class name receives raises from
    ''' every instance. It stays attached after any single instance is gone, until RemoveHandler is
    ''' called.
    ''' </summary>
    Public Shared Event EventBeforeEdit As EventHandlerEntity
    Public Shared Event EventAfterEdit As EventHandlerEntity
    Public Shared Event EventBeforeNew As EventHandlerEntity
    Public Shared Event EventNew As EventHandlerEntity
    Public Shared Event EventAfterNew As EventHandlerEntity
    Public Shared Event EventBeforeDelete As EventHandlerEntity
    Public Shared Event EventAfterDelete As EventHandlerEntity
    Public Shared Event EventBeforeDuplicate As EventHandlerEntity
    Public Shared Event EventAfterDuplicate As EventHandlerEntity
    Public Shared Event EventBeforeSave As EventHandlerEntity
    Public Shared Event EventAfterSave As EventHandlerEntity

    Public Shared Event EventDoubleClicked As EventHandlerDoubleClicked
    Public Shared Event EventCommandClick As EventHandlerCommand
    Public Shared Event EventCurrentEntityItemsChanged As EventHandlerEntitySelected

#End Region

    ''' <summary>
    ''' Friend access makes these references visible to all code in the same assembly.
    ''' </summary>
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    Friend HostApplicationType As GallanexEnumorators.HostApplicationType
    Friend HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName

    Friend usrGridExGeneric As usrGridExGeneric

    Dim frmSubEntityItemEditGallanex As Classes.frmSubEntityItemEditGallanex
    Dim usrSubEntityItemEditGallanex As Classes.usrSubEntityItemEditGallanex

    ''################################################################################
    'Variables For Create List Code


#End Region

#Region "Refresh list event handler"

#End Region

#Region "Dockable Panel Declaration"
    Private m_Moving As Boolean

    ''' <summary>
    ''' The Hashtable starts as Nothing, and its keys and values are untyped Objects.
    ''' </summary>
    Private mGroupState As Hashtable
#End Region

End Class
