' Declares the state of a Windows Forms user control that combines a Janus GridEX grid of
' activities, an embedded task-list view and a set of Janus command-bar commands. It also holds
' the host ACT framework, three managers of CustomSubEntityGallanex records, the descriptor and
' list of those records, a binding source, an icon and a bitmap. None of these fields is
' initialized where it is declared, so each one is Nothing until other code assigns it.
#Region "Imports"

Imports Act.Framework
Imports Act.Framework.ActFramework
Imports Act.Framework.ActInterfaces
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes.Exceptions
Imports Gallanex.Common.Classes.Library.FrameworkExtensions
Imports Gallanex.Common.Classes.Managers
Imports Gallanex.Common.Classes.UserInterface
Imports Gallanex.Common.Classes.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Data.MsAccess
Imports Gallanex.Common.Types.Enums
Imports Gallanex.Common.Views
Imports Janus.Windows.GridEX

#End Region

Namespace CustomControls
<System.ComponentModel.Browsable(True)>
<System.ComponentModel.Localizable(True)>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.DataGridView))>
<System.ComponentModel.Description("ACT! Table ")>
<System.ComponentModel.Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))>
<System.ComponentModel.Category("Custom")>
Partial Public Class AttachedToActivity
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Unlike the command and grid fields, this is not declared WithEvents, so no method can attach
    ''' to its events through a Handles clause; handlers would have to be wired with AddHandler.
    ''' </summary>
    Friend UsrViewTaskList As Gallanex.Common.Views.UsrViewTaskList

#Region "Custom Entities"

    ''' <summary>
    ''' All three managers share the type CustomSubEntityManager(Of CustomSubEntityGallanex), so the
    ''' compiler cannot catch one of them being assigned or passed where another is meant. Only the
    ''' field name tells _EntityManagerExtended, _EntityManagerRelation and _EntityManager apart.
    ''' </summary>
    Private _EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Holds the descriptor object for the custom entity; its type is the framework's
    ''' CustomEntityDescriptor rather than the Gallanex sub-entity type.
    ''' </summary>
    Private _EntityDescriptor As CustomEntityDescriptor
    ''' <summary>
    ''' A BindingSource stores no rows of its own; it forwards to whatever DataSource it is given,
    ''' so it shows nothing until that is set.
    ''' </summary>
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Holds items of the same CustomSubEntityGallanex type that the three managers are typed to.
    ''' </summary>
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' The icon and the bitmap wrap GDI+ handles and are IDisposable, so replacing either field
    ''' without disposing the old object leaves that handle alive until finalization.
    ''' </summary>
    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap
    ''' <summary>
    ''' Stays Nothing until assigned, so code that reaches the ACT framework through this field must
    ''' run after that assignment.
    ''' </summary>
    Private _HostFramework As ActFramework

#End Region

    ''' <summary>
    ''' The standard Windows Forms component container; components added to it are disposed together
    ''' when it is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Every command below is Friend and WithEvents, so other code in the assembly can reach it,
    ''' and assigning a new instance moves any Handles-clause handlers onto that instance.
    ''' </summary>
    Friend WithEvents mnuAttachToGroups4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToProject As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenParent2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMapIt As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomize As Janus.Windows.UI.CommandBars.UICommand
    ''' <summary>
    ''' This and ACT_Customize_columns2 are two separate UICommand instances, and so are
    ''' mnuCustomize and mnuCustomize1; a handler bound to one fires for the other only if its
    ''' Handles clause lists both.
    ''' </summary>
    Friend WithEvents ACT_Customize_columns1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents SORT1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents GROUPBY1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColor1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOptions_General2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_Layout_DropDown As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Schedule2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Reschedule_Calendar1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_ReAssignUser2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuChange3 As Janus.Windows.UI.CommandBars.UICommand
    ''' <summary>
    ''' Separators are UICommand instances as well, so they share a type with the real commands;
    ''' only the numeric suffix tells them apart.
    ''' </summary>
    Friend WithEvents Separator69 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_ViewDetails2 As Janus.Windows.UI.CommandBars.UICommand
    ''' <summary>
    ''' mnuOpenParent2 and mnuOpenParent3 are likewise distinct instances, as are mnuMapIt and
    ''' mnuMapIt1.
    ''' </summary>
    Friend WithEvents mnuOpenParent3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMapIt1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachto1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator70 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuClose2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuErase1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator71 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Goto_contact1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Create_lookup1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Create_lookupReveresed1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator72 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Filter_Task_list1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomize1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator73 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_viewToolbar2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents RESETPANELS3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator74 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Print_task_list1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectAll6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator75 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectMultiple1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator76 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectorRefresh5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortAscending3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortDescending3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator77 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsBestFitAll3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsAutoFit3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator78 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnEditDetails3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsAddNew3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsFrozen3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator79 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Customize_columns2 As Janus.Windows.UI.CommandBars.UICommand
    ''' <summary>
    ''' Declared WithEvents, so grid events such as selection changes can be handled with Handles
    ''' clauses naming this field.
    ''' </summary>
    Friend WithEvents GridExActivities As Janus.Windows.GridEX.GridEX

End Class
End Namespace
