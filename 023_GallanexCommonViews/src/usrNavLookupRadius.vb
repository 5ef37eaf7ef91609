' Declares the state of a Windows Forms user control that pairs Act lookup lists with a radius
' search around a record. It holds the host Act application and framework, the address and
' coordinate field descriptors for contacts and companies, a pair of background workers, datasets
' for lookup rules, favorites and sort order, the designer-built grids, tabs, trackbar and
' buttons, and constants for distance arithmetic. Because the class is Partial, every member of it
' shares these same fields. Each field holds its type's default (Nothing, False, 0 or Guid.Empty)
' until something assigns it.
Imports Act.Framework
Imports Act.Framework.Lookups
Imports Act.Framework.Streets
Imports Act.UI.Collections
Imports Act.Shared.Collections
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Extensions

Imports Janus.Windows.GridEX
Imports Microsoft.Win32

Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Imports Gallanex.Common.Controls
Imports Gallanex.Common.Classes
Imports Janus.Windows.UI
Imports System.ComponentModel
Imports System.Threading.Thread
Imports Gallanex.Common.UI.Views
Imports Gallanex.Common.Lookups

Imports Gallanex.Common.Utilities
Imports System.ComponentModel.Design


Partial Public Class usrNavLookupRadius
    Inherits System.Windows.Forms.UserControl

#Region "Private Variables"

    ''' <summary>
    ''' Raised with RaiseEvent using the EventHandlerColorChange delegate signature; if no handler
    ''' is attached, raising it does nothing.
    ''' </summary>
    Public Event ThemeColorChanges As EventHandlerColorChange

    ''' <summary>
    ''' Both host references start as Nothing, so any code that reaches the framework through them
    ''' needs them assigned first.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework

    Private Preferences As Preferences_Impact

    Private RadiusQueryFileName As String

    ''' <summary>
    ''' Starts False and stays False until explicitly set.
    ''' </summary>
    Private AskUserToRestartACT As Boolean

    Private IsWindowsTouchScroll As Boolean

#End Region

#Region "Contact / Company GeoCode Fields"

    ''' <summary>
    ''' Five address parts for contacts, mirrored one for one by the five company descriptors below,
    ''' so contact and company code can follow the same field-by-field pattern.
    ''' </summary>
    Private fldStreetContact As ContactFieldDescriptor
    Private fldCityContact As ContactFieldDescriptor
    Private fldStateContact As ContactFieldDescriptor
    Private fldSPostCodeContact As ContactFieldDescriptor
    Private fldCountryContact As ContactFieldDescriptor

    Private fldStreetCompany As CompanyFieldDescriptor
    Private fldCityCompany As CompanyFieldDescriptor
    Private fldStateCompany As CompanyFieldDescriptor
    Private fldSPostCodeCompany As CompanyFieldDescriptor
    Private fldCountryCompany As CompanyFieldDescriptor

    ''' <summary>
    ''' Stays Guid.Empty until a record ID is assigned.
    ''' </summary>
    Private MyRecordID As Guid

    Private SrtOrder As Janus.Windows.GridEX.SortOrder

    ''' <summary>
    ''' Contact and company results are held in separate typed lists, matching the separate
    ''' descriptor sets above.
    ''' </summary>
    Private GeoContactList As ContactList
    Private GeoCompanyList As CompanyList


    Private CurrentPanelName As GallanexEnumorators.NavPanelName

    ' Geo Fields for Contact

    Private LongitudeFieldContact As Act.Framework.Contacts.ContactFieldDescriptor
    ''' <summary>
    ''' Latitude and longitude are paired with a third descriptor, and the same trio is repeated for
    ''' companies below.
    ''' </summary>
    Private LatitudeFieldContact As Act.Framework.Contacts.ContactFieldDescriptor
    Private FilteredFieldContact As Act.Framework.Contacts.ContactFieldDescriptor

    ' Geo Fields for Company

    Private LongitudeFieldCompany As Act.Framework.Companies.CompanyFieldDescriptor
    Private LatitudeFieldCompany As Act.Framework.Companies.CompanyFieldDescriptor
    Private FilteredFieldCompany As Act.Framework.Companies.CompanyFieldDescriptor

#End Region

#Region "GeoCode The List"


    ' Background workers to geo-code the contacts' and companies' addresses
    Private WithEvents bgwGeoCodeLookupContact As BackgroundWorker
    ''' <summary>
    ''' Declared WithEvents, so handlers bound with a Handles clause attach when a worker is
    ''' assigned to the field and detach from the old instance when it is replaced.
    ''' </summary>
    Private WithEvents bgwGeoCodeLookupCompany As BackgroundWorker

    ''' <summary>
    ''' Separate Integer counters for the contact and company workers; both start at 0.
    ''' </summary>
    Private _geoContactRequestId As Integer
    Private _geoCompanyRequestId As Integer

#End Region

#Region "ActFrameWork Objects Fields"

    ''' <summary>
    ''' An untyped ArrayList, so items read from it must be cast back to their real type.
    ''' </summary>
    Private AryFilesLookupRules As ArrayList


    ''' <summary>
    ''' Three rule sets are kept apart by lookup source rather than merged into one collection.
    ''' </summary>
    Private oDSFilesACTLookups As Gallanex.Common.GridEx.Rules
    Private oDSFilesCLPLookups As Gallanex.Common.GridEx.Rules
    Private oDSFilesLookupLists As Gallanex.Common.GridEx.Rules

    Private oDSLookups As DataSet
    Private oDSFavorites As DataSet
    Private oDSSortOrder As DataSet

    ''' <summary>
    ''' The unit used when distances are shown or entered; until assigned it holds the enum's zero
    ''' value.
    ''' </summary>
    Private CultureDistanceUnit As GallanexEnumorators.DistanceUnit

    Private currentLookup As Act.Framework.Lookups.ContactLookup

#End Region

#Region "Designer Variable"

    Friend WithEvents ImageListTabs As System.Windows.Forms.ImageList
    Friend WithEvents lblNumberOfUnits As System.Windows.Forms.Label
    ''' <summary>
    ''' Designer-created controls and data objects; being WithEvents, their Handles-bound event
    ''' handlers stay wired as long as the fields keep the same instances.
    ''' </summary>
    Friend WithEvents GridEX_Radius As Janus.Windows.GridEX.GridEX
    Friend WithEvents pnlRadiusTop As System.Windows.Forms.Panel
    Friend WithEvents GeoDataSet As System.Data.DataSet
    Friend WithEvents GeoTable As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents lblSlider2 As System.Windows.Forms.Label
    Friend WithEvents lblSlider1 As System.Windows.Forms.Label
    Friend WithEvents uitbarNumberOfUnits As DevExpress.XtraEditors.TrackBarControl
    Friend WithEvents pnlRadiusBottom As System.Windows.Forms.Panel
    Friend WithEvents uiBtnMapIt As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnLookup As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents ImageListButtons As System.Windows.Forms.ImageList
    Friend WithEvents pnlRadius As System.Windows.Forms.Panel
    Friend WithEvents btnInstallGeocode As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents pnlGeoTop As System.Windows.Forms.Panel
    Friend WithEvents btnPrevious As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnFavorites As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnRadius As DevExpress.XtraEditors.DropDownButton
    Private SwitchTheLookupManager As Boolean
    Private _FieldCustomPhone As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private _FieldContactPhone As Act.Framework.Contacts.ContactFieldDescriptor
    Private _FieldCompanyPhone As Act.Framework.Companies.CompanyFieldDescriptor
    Private _FieldCompanyDivision As Act.Framework.Companies.CompanyFieldDescriptor
    Friend WithEvents nuGrid_Color As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents nuGrid_Color1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents lblRadiusInstallmsg1 As System.Windows.Forms.Label
    Friend WithEvents lblRadiusInstallmsg2 As System.Windows.Forms.Label
    Friend WithEvents imgListGrid_v17 As System.Windows.Forms.ImageList
    Friend WithEvents btnFilter As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents lblRadiusCondition As System.Windows.Forms.Label
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Private _FieldGroupDescription As Act.Framework.Groups.GroupFieldDescriptor
    Friend WithEvents mnu_moveUP As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_moveDown As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_moveUP1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_moveDown1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuGrid_Add1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_Remove1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_RemoveAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator7 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_ColumnHeaders1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents nuGrid_Color2 As Janus.Windows.UI.CommandBars.UICommand
    Private backColorTheme As System.Drawing.Color
    Friend WithEvents pnlTheme As Panel
    Friend WithEvents TabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents xtpPrevious As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents xtpFavorites As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents xtpRadius As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents xtpTheme As DevExpress.XtraTab.XtraTabPage
    Private foreColorTheme As System.Drawing.Color
    ''' <summary>
    ''' The container the Windows Forms designer uses to hold components that have no parent
    ''' control.
    ''' </summary>
    Private components As IContainer
    Friend WithEvents GridEX_Previous As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents mnuFavorites_Add1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFavorites_Remove1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuRemoveAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu As Janus.Windows.UI.CommandBars.UIContextMenu
#End Region

#Region "Radius Calculation"

    ''' <summary>
    ''' Dividing a distance by this constant gives a span of latitude in degrees, for example 10 /
    ''' 69.04 ≈ 0.1448 degrees for a 10-unit radius.
    ''' </summary>
    Private Const MilesPerDegLat As Double = 69.04
    ''' <summary>
    ''' Multiplying this radius by an angle in radians gives an arc length on the sphere; one degree
    ''' is 0.0174533 × 3963.1676 ≈ 69.17, close to the per-degree latitude constant above.
    ''' </summary>
    Private Const EarthRadiusMiles As Double = 3963.1676

    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Private CurretnValue As Integer
    Private RadiusQueryCondition As String

    ''' <summary>
    ''' Equals π/180, the number of radians in one degree: 90 degrees × 0.0174533 ≈ 1.5708 radians.
    ''' Because it is Shared, every instance of the control uses this single value.
    ''' </summary>
    Private Shared PiDiv180 As Double = 0.017453292519943295

#End Region

End Class
