' Declares the designer half of a dialog form built on FormGallanex. It holds the form's controls,
' which mix DevExpress editors, Janus combo boxes and buttons, and standard WinForms controls,
' along with private state fields for the host framework, Act entities and custom sub-entities.
' Dispose frees the designer's component container before handing off to the base form's disposal.
' Every control is declared WithEvents, so event handlers elsewhere in the partial class can
' attach to them through Handles clauses.
Imports Act.Framework
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports Act.UI.Forms

Imports Act.Framework.ApplicationSettings
Imports Act.Framework.BaseClasses
Imports Act.Framework.ActWin.SlickFrameworkFiles
Imports Act.Framework.Interfaces
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Documents
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities

Imports Act.UI

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities

Imports Act.Shared.Collections

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDialogPrintEntity
    Inherits FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only on the explicit dispose path, not during
        ' finalization, and only if one was ever created. This avoids a null reference on forms
        ' whose designer never made a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call comes after the container is freed, so the components are released before
        ' the form's own window handles are torn down.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' This field is created with each form instance, so every dialog gets its own AssemblyInfo
    ''' object rather than sharing one.
    ''' </summary>
    Private AssemblyInfo As New AssemblyInfo

    Friend WithEvents ListBoxContacts As CheckedListBox
    Friend WithEvents txtDocumentname As TextBox

    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents OpenFileDialog1 As OpenFileDialog

    Friend WithEvents chkAttach As CheckEdit
    Friend WithEvents chkCreateHistory As CheckEdit
    ''' <summary>
    ''' The Janus UIComboBox controls used here and below are declared alongside DevExpress editors,
    ''' so handlers must use each library's own selection members.
    ''' </summary>
    Friend WithEvents cboDocumentAction As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboDocumentType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents btnSelectEmailTemplate As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkUnique As CheckEdit
    Friend WithEvents cboEntityType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents chkAttachContacts As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAttachCompanies As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAttachGroups As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnSelectNone As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnSelectAll As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblCounter As System.Windows.Forms.Label
    Friend WithEvents chkAutoExpand As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboDocNameUseField As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents chkDocNameUseField As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDocNameAppendDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseSettingForAllRows As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' The templates list is an ImageListBoxControl, so each entry can show an image next to its
    ''' text, such as one taken from an ImageList like imgButtons.
    ''' </summary>
    Friend WithEvents lstTemplates As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents imgButtons As ImageList
    Friend WithEvents uiBtnDuplicate As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents UiBtnModify As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnNew As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnRemove As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnCancel As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnCreate As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents pnlOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkAttachOpportunities As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiBtnAddTemplate As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents grpWord As DevExpress.XtraEditors.GroupControl
    Friend WithEvents uiBtnOptions As DevExpress.XtraEditors.DropDownButton

    Friend WithEvents btnDocumentName As Janus.Windows.EditControls.UIButton
    Friend WithEvents grpReports As DevExpress.XtraEditors.GroupControl
    Friend WithEvents radRepSelectedCompany As System.Windows.Forms.RadioButton
    Friend WithEvents radRepSelectedGroup As System.Windows.Forms.RadioButton
    Friend WithEvents radRepAllContacts As System.Windows.Forms.RadioButton
    Friend WithEvents radRepCurrentContact As System.Windows.Forms.RadioButton
    Friend WithEvents UiComboBox1 As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiComboBox2 As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents radRepCurrentLookup As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' This lookup button is an iButton from the UI.ImpactControls namespace, unlike the other
    ''' buttons, which come from Janus, DevExpress or WinForms.
    ''' </summary>
    Friend WithEvents btnRepCurrentLookup As UI.ImpactControls.iButton

    Friend WithEvents lblRepAllContacts As System.Windows.Forms.Label
    Friend WithEvents lblRepCurrentContact As System.Windows.Forms.Label
    Friend WithEvents chkPreviewEmail As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkUseNewer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboRunReportMode As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents uiBtnAddReport As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnLocation As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents txtFileNamePrefix As TextBox

    ''' <summary>
    ''' HostFramework is Friend while HostApplication is Private, so other code in the assembly can
    ''' assign the framework directly but cannot reach the application field.
    ''' </summary>
    Friend HostFramework As ActFramework

    Private HostApplication As ActApplication

    ''' <summary>
    ''' The attached fields pair single Contact, Company and Group items with list types for
    ''' contacts, companies, groups and opportunities. Each stays Nothing until it is assigned.
    ''' </summary>
    Private _AttachedContact As Contact
    Private _AttachedCompany As Company
    Private _AttachedGroup As Group
    Private _AttachedContactList As ContactList
    Private _AttachedCompanyList As CompanyList
    Private _AttachedGroupList As GroupList
    Private _AttachedOpportunityList As OpportunityList

    ''' <summary>
    ''' The current-record fields are separate from the attached ones, so a dialog can hold both a
    ''' current item and an attached set of the same kind.
    ''' </summary>
    Private _CurrentActivity As Activity

    Private _CurrentOpportunity As Opportunity
    Private _CurrentContact As Contact
    Private _CurrentCompany As Company
    Private _CurrentGroup As Group

    Private _EntityDataRow As DataRow


    ''' <summary>
    ''' All three managers share the type argument CustomSubEntityGallanex, matching the entity
    ''' fields below. Entities from one manager can therefore be passed wherever that generic type
    ''' is expected.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityParentManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityListChildManager As CustomSubEntityManager(Of CustomSubEntityGallanex)


    Private _EntityParent As CustomSubEntityGallanex
    Private _Entity As CustomSubEntityGallanex
    ''' <summary>
    ''' Unlike _Entity and _EntityParent, this field holds a list of sub-entities rather than a
    ''' single one.
    ''' </summary>
    Private _EntityListChild As CustomEntityList(Of CustomSubEntityGallanex)


    ''' <summary>
    ''' This field is a plain String that stays Nothing until a template is chosen, so code reading
    ''' it must handle the unset case.
    ''' </summary>
    Private TemplateNameAndPath As String

    Private PreferencesEntity As Preferences_View
    Private Preferences As Preferences_Impact

    Private PreferencesPrint As PreferencesDataSet

    ''' <summary>
    ''' The view and tab modes are enum fields, so until they are assigned they hold the enum's
    ''' zero-valued member.
    ''' </summary>
    Private EntityViewMode As GallanexEnumorators.EntityViewMode
    Private EntityTabMode As GallanexEnumorators.EntityTabMode
    Private HostTableName As ACTData.ACTTableName
    ''' <summary>
    ''' Both counters start at zero when the form is created.
    ''' </summary>
    Private intTotal As Integer
    Private intCurrent As Integer

    ''' <summary>
    ''' This flag defaults to False until it is set.
    ''' </summary>
    Private lShowReports As Boolean

    ''' <summary>
    ''' Declared As Object, so any member called on it is resolved by late binding at run time, with
    ''' no compile-time type check.
    ''' </summary>
    Private oWord As Object '- microsoft word application
End Class
