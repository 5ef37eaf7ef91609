' A partial Windows Forms user control holding state for contact lookups, including a radius-based
' geographic lookup driven by latitude and longitude contact fields. Its path properties build XML
' file names under the preference folder and, for per-database files, create the database
' subfolder as a side effect of being read. The field-descriptor properties fetch a descriptor
' from the host framework on first access and cache it in a private field for later calls.
' Preferences and HostFramework must be assigned before any of these properties is read, because
' every path and descriptor getter dereferences one or both of them.
Imports Act.Framework
Imports Act.Framework.Base
Imports Gallanex.Common.Classes
Imports Act.Framework.Lookups.Queries
Imports Act.Framework.Lookups
Imports System.Xml
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports System.IO
Imports Janus.Windows.CalendarCombo
Imports Gallanex.Common.Utilities
Imports Act.Framework.Utilities
Imports Gallanex.Common.WebService
Imports System.Web.Services.Protocols
Imports System.Web.Services
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Views

Partial Public Class usrNavLookup
    Inherits System.Windows.Forms.UserControl

#Region " Private Members "

    ''' <summary>
    ''' Host objects shared by the whole control; the path and descriptor properties below read
    ''' Preferences and HostFramework, so reading those properties while these are Nothing raises a
    ''' NullReferenceException.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact
    Private ImpactforACT As ImpactforACT

    ''' <summary>
    ''' Address field descriptors, kept as fields so they can be resolved once and reused across
    ''' lookups.
    ''' </summary>
    Private fldStreet As ContactFieldDescriptor
    Private fldCIty As ContactFieldDescriptor
    Private fldState As ContactFieldDescriptor
    Private fldSPsotCode As ContactFieldDescriptor
    Private fldCountry As ContactFieldDescriptor
    Private MyRecordID As Guid
    Private GeoContactList As ContactList

    ''' <summary>
    ''' Coordinate field descriptors read when contacts are placed for a geographic lookup.
    ''' </summary>
    Private LongitudeField As ContactFieldDescriptor
    Private LatitudeField As ContactFieldDescriptor

    ''' <summary>
    ''' Declared WithEvents so that methods marked with Handles on this worker are wired to its
    ''' events automatically.
    ''' </summary>
    Friend WithEvents bgwGeoCodeLookup As System.ComponentModel.BackgroundWorker

    Private AryFilesLookupRules As ArrayList

    Private currentLookup As Act.Framework.Lookups.ContactLookup

#End Region

    ''' <summary>
    ''' No As clause is given, so the property is typed Object; the path is built by plain string
    ''' concatenation, and this file is shared by all databases rather than placed in a per-database
    ''' folder.
    ''' </summary>
    Public ReadOnly Property xmlFileNameLookupRules()
        Get
            Return Preferences.PreferenceFolder & "\LookupRules.xml"
        End Get
    End Property
    ''' <summary>
    ''' Concatenation inserts no separator before "CurrentDatabase", e.g. PreferenceFolder
    ''' "C:\Prefs\" and database "Sales" give "C:\Prefs\CurrentDatabase\Sales\ContactListRules.xml".
    ''' </summary>
    Public ReadOnly Property xmlFileNameContactListsRules()
        Get
            ' Each read checks for the per-database folder and creates it when absent, so callers
            ' can write to the returned path without creating the folder themselves;
            ' Directory.CreateDirectory also creates any missing parent folders.
            If Not Directory.Exists(Preferences.PreferenceFolder & "CurrentDatabase\" & HostFramework.CurrentDatabase) Then
                Directory.CreateDirectory(Preferences.PreferenceFolder & "CurrentDatabase\" & HostFramework.CurrentDatabase)
            End If
            Return Preferences.PreferenceFolder & "CurrentDatabase\" & HostFramework.CurrentDatabase & "\ContactListRules.xml"

        End Get
    End Property
    ''' <summary>
    ''' Same per-database folder pattern as the contact-list rules path, so previous lookups are
    ''' kept separately for each open database.
    ''' </summary>
    Public ReadOnly Property xmlFileNamePreviousLookups()
        Get
            If Not Directory.Exists(Preferences.PreferenceFolder & "CurrentDatabase\" & HostFramework.CurrentDatabase) Then
                Directory.CreateDirectory(Preferences.PreferenceFolder & "CurrentDatabase\" & HostFramework.CurrentDatabase)
            End If
            Return Preferences.PreferenceFolder & "CurrentDatabase\" & HostFramework.CurrentDatabase & "\PreviousLookups.xml"
        End Get
    End Property
    ''' <summary>
    ''' Favourite lookups are stored per database in the same folder, and reading this property also
    ''' ensures the folder exists.
    ''' </summary>
    Public ReadOnly Property xmlFileNameFavoriteLookups()
        Get
            If Not Directory.Exists(Preferences.PreferenceFolder & "CurrentDatabase\" & HostFramework.CurrentDatabase) Then
                Directory.CreateDirectory(Preferences.PreferenceFolder & "CurrentDatabase\" & HostFramework.CurrentDatabase)
            End If
            Return Preferences.PreferenceFolder & "CurrentDatabase\" & HostFramework.CurrentDatabase & "\FavoriteLookups.xml"
        End Get
    End Property
    ''' <summary>
    ''' Saved sort order follows the same per-database layout and side effect as the other
    ''' per-database path properties.
    ''' </summary>
    Public ReadOnly Property xmlFileNamePreviousSortOrder()
        Get
            If Not Directory.Exists(Preferences.PreferenceFolder & "CurrentDatabase\" & HostFramework.CurrentDatabase) Then
                Directory.CreateDirectory(Preferences.PreferenceFolder & "CurrentDatabase\" & HostFramework.CurrentDatabase)
            End If
            Return Preferences.PreferenceFolder & "CurrentDatabase\" & HostFramework.CurrentDatabase & "\PreviousSortOrder.xml"
        End Get
    End Property

#Region " COMPONENTS "

    ''' <summary>
    ''' Container for designer-created components, used so they can be disposed together with the
    ''' control.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ImageListTabs As System.Windows.Forms.ImageList
    Friend WithEvents lblNumberOfUnits As System.Windows.Forms.Label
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
    Friend WithEvents uiBtnDriveIt As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnLookup As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents ImageListButtons As System.Windows.Forms.ImageList
    Friend WithEvents pnlFavorites As System.Windows.Forms.Panel
    Friend WithEvents pnlRadius As System.Windows.Forms.Panel
    Friend WithEvents pnlPrevious As System.Windows.Forms.Panel
    Friend WithEvents btnInstallGeocode As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents pnlGeoTop As System.Windows.Forms.Panel
    Friend WithEvents btnPrevious As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnFavorites As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnRadius As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents pnlGeoFill As System.Windows.Forms.Panel

    Friend WithEvents mnuFavorites_Add1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFavorites_Remove1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuRemoveAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuGrid_Add As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_Remove As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_RemoveAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents GridEX_Favorites As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_Previous As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents mnuGrid_CustomizeColumns As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents imgListGrid As System.Windows.Forms.ImageList
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents saveFileDialog1 As System.Windows.Forms.SaveFileDialog

    Friend WithEvents mnuGrid_ColumnHeaders As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_showHeaders1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand

#End Region

#Region " GEOGRAPHIC LOOKUP "

#Region " Variable Declaration/Assignment"
    ''' <summary>
    ''' Conversion factors from a difference in degrees to miles, e.g. a 0.5 degree change in
    ''' latitude is 0.5 × 69.04 = 34.52 miles.
    ''' </summary>
    Private Const MilesPerDegLat As Double = 69.04
    Private Const MilesPerDegLong As Double = 69.11
    ''' <summary>
    ''' Mean earth radius in miles, for distances computed from angles in radians.
    ''' </summary>
    Private Const EarthRadiusMiles As Double = 3963.1676

    Private Const pi As Double = 3.141592653589793
    ''' <summary>
    ''' Equals pi divided by 180, so multiplying a value in degrees by it gives radians, e.g. 90 ×
    ''' 0.0174533 ≈ 1.5708.
    ''' </summary>
    Private Shared PiDiv180 As Double = 0.017453292519943295
    Private _FieldCustomPhone As CustomEntityDescriptor
    Private _FieldContactPhone As ContactFieldDescriptor
    Private _FieldCompanyPhone As CompanyFieldDescriptor
    Private _FieldCompanyDivision As CompanyFieldDescriptor

    Private ReadOnly Property FieldPhoneCustom() As CustomEntityDescriptor
        Get
            If Me._FieldCustomPhone Is Nothing Then
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Resolved lazily on first read and then cached; if the framework returns Nothing, the field
    ''' stays Nothing and the lookup is retried on the next read.
    ''' </summary>
    Private ReadOnly Property FieldContactPhone() As ContactFieldDescriptor
        Get
            If Me._FieldContactPhone Is Nothing Then
                Me._FieldContactPhone = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
            End If
            Return Me._FieldContactPhone
        End Get
    End Property

    ''' <summary>
    ''' Same lazy, cached lookup as the contact phone field, but against the company table's
    ''' business phone column.
    ''' </summary>
    Private ReadOnly Property FieldCompanyPhone() As CompanyFieldDescriptor
        Get
            If Me._FieldCompanyPhone Is Nothing Then
                Me._FieldCompanyPhone = HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.BUSINESS_PHONE", True)
            End If

            Return Me._FieldCompanyPhone
        End Get
    End Property

    ''' <summary>
    ''' Cached company division descriptor, fetched from the framework only when the backing field
    ''' is still Nothing.
    ''' </summary>
    Private ReadOnly Property FieldCompanyDivision() As CompanyFieldDescriptor
        Get
            If Me._FieldCompanyDivision Is Nothing Then
                Me._FieldCompanyDivision = Me.HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.DIVISION", True)
            End If
            Return Me._FieldCompanyDivision
        End Get
    End Property
    Friend WithEvents nuGrid_Color As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents nuGrid_Color1 As Janus.Windows.UI.CommandBars.UICommand
    Private _FieldGroupDescription As GroupFieldDescriptor
    ''' <summary>
    ''' Lazily resolved group description descriptor, with a fallback path when the direct lookup
    ''' fails.
    ''' </summary>
    Private ReadOnly Property FieldGroupDescription() As GroupFieldDescriptor
        Get
            If Me._FieldGroupDescription Is Nothing Then
                ' The lookup by table column name is tried first; any exception it throws sends
                ' control to the Gallanex helper, which searches for the descriptor by the name
                ' "Description" instead.
                Try
                    Me._FieldGroupDescription = Me.HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.GROUP_DESCRIPTION", True)
                Catch ex As Exception
                    Me._FieldGroupDescription = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY("Description", Me.HostFramework)
                End Try
            End If
            ' The cached value is returned whichever branch produced it, so later reads skip both
            ' lookups unless the result was Nothing.
            Return Me._FieldGroupDescription

        End Get
    End Property

#End Region

    Friend WithEvents lblRadiusInstallmsg1 As System.Windows.Forms.Label
    Friend WithEvents lblRadiusInstallmsg2 As System.Windows.Forms.Label
#End Region

End Class
