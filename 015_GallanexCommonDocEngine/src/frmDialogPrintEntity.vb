' Declares a dialog form that derives from FormGallanex, together with its controls and the state
' it keeps while it is open. The controls include check boxes, combo boxes, buttons, a template
' list and report radio buttons, all declared WithEvents. The remaining fields hold Act framework
' objects, a data row, custom sub-entity managers, preferences, view and tab modes, and a host
' table name. Because the class is Partial, every part of it shares these fields. Dispose releases
' the designer's component container before handing off to the base form.
Imports Gallanex.Common.Classes
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Gallanex.Common.Utilities
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop.Outlook
Imports TXTextControl
Imports PdfMetamorphosis
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Janus.Windows.GridEX
Imports Act.Framework.CustomEntities
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports Janus.Windows.EditControls
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.GridEx
Imports Janus.Data
Imports Gallanex.Common.Reporting
Imports DevExpress.XtraEditors.ViewInfo
Imports Act.Framework.Groups


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDialogPrintEntity
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, any handler in this partial class that names
    ''' one of them in a Handles clause is attached when a control is assigned to the field and
    ''' detached when the field is set to another control.
    ''' </summary>
    Friend WithEvents ListBoxContacts As System.Windows.Forms.CheckedListBox
    Friend WithEvents txtDocumentname As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkAttach As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCreateHistory As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboAfter As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboBefore As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSelectEmailTemplate As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkUnique As DevExpress.XtraEditors.CheckEdit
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
    Friend WithEvents lstTemplates As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents imgButtons As System.Windows.Forms.ImageList
    Friend WithEvents uiBtnDuplicate As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents UiBtnModify As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnNew As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnRemove As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnCancel As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnCreate As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents pnlOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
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
    ''' <summary>
    ''' UiComboBox1 and UiComboBox2 keep designer-default names, so the declarations alone do not
    ''' show what they are for.
    ''' </summary>
    Friend WithEvents UiComboBox1 As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiComboBox2 As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents radRepCurrentLookup As System.Windows.Forms.RadioButton
    Friend WithEvents btnRepCurrentLookup As System.Windows.Forms.Button
    Friend WithEvents lblRepAllContacts As System.Windows.Forms.Label
    Friend WithEvents lblRepCurrentContact As System.Windows.Forms.Label
    Friend WithEvents chkPreviewEmail As DevExpress.XtraEditors.CheckEdit

    ''' <summary>
    ''' HostFramework is Friend rather than Private, so other code in the same assembly can read or
    ''' replace it.
    ''' </summary>
    Friend HostFramework As Act.Framework.ActFramework
    Private HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' The attached fields come in pairs of a single object and a list for contacts, companies and
    ''' groups, while opportunities have only the list form. A single object and its list can
    ''' therefore be set independently of each other.
    ''' </summary>
    Private _AttachedContact As Act.Framework.Contacts.Contact
    Private _AttachedCompany As Act.Framework.Companies.Company
    Private _AttachedGroup As Act.Framework.Groups.Group
    Private _AttachedContactList As Act.Framework.Contacts.ContactList
    Private _AttachedCompanyList As Act.Framework.Companies.CompanyList
    Private _AttachedGroupList As Act.Framework.Groups.GroupList
    Private _AttachedOpportunityList As Act.Framework.Opportunities.OpportunityList
    ''' <summary>
    ''' The current activity, opportunity, contact, company and group are held separately from the
    ''' attached fields, so the same entity type can appear in both roles.
    ''' </summary>
    Private _CurrentActivity As Act.Framework.Activities.Activity
    Private _CurrentOpportunity As Act.Framework.Opportunities.Opportunity
    Private _CurrentContact As Act.Framework.Contacts.Contact
    Private _CurrentCompany As Act.Framework.Companies.Company
    Private _CurrentGroup As Act.Framework.Groups.Group
    Private _EntityDataRow As System.Data.DataRow
    ''' <summary>
    ''' All three managers and the entity fields are typed over CustomSubEntityGallanex, so the
    ''' parent, the entity and the child list share one entity class.
    ''' </summary>
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Private _EntityParentManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Private _EntityListChildManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Private _EntityParent As Gallanex.Common.Classes.CustomSubEntityGallanex
    Private _Entity As Gallanex.Common.Classes.CustomSubEntityGallanex
    Private _EntityListChild As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    ''' <summary>
    ''' This reference field stays Nothing until code assigns it, so any reader of it must allow for
    ''' Nothing.
    ''' </summary>
    Private TemplateNameAndPath As String
    Private PreferencesEntity As Gallanex.Common.Classes.Preferences_View
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    ''' <summary>
    ''' Print preferences are held as a PreferencesDataSet, unlike the two preference classes
    ''' declared above it.
    ''' </summary>
    Private PreferencesPrint As PreferencesDataSet
    Private EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode
    Private EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode
    Private HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName
    ''' <summary>
    ''' Both integers start at zero until they are assigned.
    ''' </summary>
    Private intTotal As Integer
    Private intCurrent As Integer
    ''' <summary>
    ''' Like any Boolean field, this starts as False.
    ''' </summary>
    Private lShowReports As Boolean

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method and treat it as non-user code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so the container is only disposed on the explicit dispose path
        ' and only when it exists. On the finalizer path, where disposing is False, managed
        ' components are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in every case, whether or not the container existed or
        ' disposing was True.
        MyBase.Dispose(disposing)
    End Sub

End Class
