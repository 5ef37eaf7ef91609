' Holds the designer-declared half of an options and about window: it disposes the designer
' component container, then declares the Windows Forms and Janus controls and the private state
' the form works with. The controls come in four near-identical blocks, one each for contacts,
' companies, groups and opportunities. Each block pairs a GridEX grid with a group box of
' indicator-style radio buttons, count-mode panels, a checked list of queries and query buttons.
' Below the controls sit references to the Act host, a preferences object, a product mode, one
' DataTable and one current DataRow per record type, a save flag and an assembly-info object.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class frmAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is disposed even if disposing the component
        ' container throws, so the window handle and base resources are still released.
        Try
            ' When disposing is False the call comes from finalization, and managed objects such
            ' as the container must not be touched. The container is also Nothing when no designer
            ' component needed one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs on both the disposing and the finalizer paths and passes the same flag on
            ' to the base class.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' Every control field is declared WithEvents, so any handler bound with a Handles clause is
    ''' detached from the old control and attached to the new one whenever the field is reassigned.
    ''' </summary>
    Friend WithEvents ImageListNav As System.Windows.Forms.ImageList
    Friend WithEvents UiTabOptions As Janus.Windows.UI.Tab.UITab
    Friend WithEvents TabAbout As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents TabGeneral As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents TabRegistration As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblImpactVersion As System.Windows.Forms.Label

    ''' <summary>
    ''' The contacts block starts here. The companies and groups blocks repeat its members exactly,
    ''' and the opportunities block differs only in its third count panel.
    ''' </summary>
    Friend WithEvents GridEX_TabsContacts As Janus.Windows.GridEX.GridEX
    Friend WithEvents GroupBoxContacts As System.Windows.Forms.GroupBox
    Friend WithEvents lblOptionsContacts As System.Windows.Forms.Label
    Friend WithEvents lblExampleContacts As System.Windows.Forms.Label
    ''' <summary>
    ''' Each block has two check boxes, one for option icons and one for the generic count display.
    ''' </summary>
    Friend WithEvents chkOptionIconsContacts As System.Windows.Forms.CheckBox
    Friend WithEvents chkDisplayGenricCountContacts As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The six radio buttons that follow in each block (plus sign, yellow, red and green circles,
    ''' blue X, check box) are the style choices for that record type.
    ''' </summary>
    Friend WithEvents radOptionPlusSignContacts As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionYellowCirclesContacts As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionRedCirclesContacts As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionGreenCirclesContacts As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionBlueXContacts As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionCheckBoxContacts As System.Windows.Forms.RadioButton
    Friend WithEvents pnlGenericContacts As System.Windows.Forms.Panel
    ''' <summary>
    ''' This generic count panel holds only a count-all radio button, unlike the activity and
    ''' opportunity panels, which each offer two choices.
    ''' </summary>
    Friend WithEvents radCountAllGenericContacts As System.Windows.Forms.RadioButton
    Friend WithEvents pnlAactivityContacts As System.Windows.Forms.Panel
    Friend WithEvents radActivitiesCountAllContacts As System.Windows.Forms.RadioButton
    Friend WithEvents radActivitiesCountUnclearedContacts As System.Windows.Forms.RadioButton
    Friend WithEvents pnlOpportunityContacts As System.Windows.Forms.Panel
    Friend WithEvents radOpportunitiesCountAllContacts As System.Windows.Forms.RadioButton
    Friend WithEvents radOpportunitiesCountOpenContacts As System.Windows.Forms.RadioButton
    Friend WithEvents pnlQryContacts As System.Windows.Forms.Panel
    ''' <summary>
    ''' A CheckedListBox keeps each item's checked state separately from which item is selected, so
    ''' the two must not be confused when reading it.
    ''' </summary>
    Friend WithEvents lstQueriesContacts As System.Windows.Forms.CheckedListBox
    ''' <summary>
    ''' Unlike the check boxes in the four blocks, this one is a Janus UICheckBox, so its state
    ''' members follow the Janus control rather than System.Windows.Forms.CheckBox.
    ''' </summary>
    Friend WithEvents UiChkSharedPreferences As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblPrilagesWarning As System.Windows.Forms.Label
    Friend WithEvents txtPreferenceFolderPaths As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents pnlFill As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ImageListButtons As System.Windows.Forms.ImageList
    Friend WithEvents GridEX_TabsCompanies As Janus.Windows.GridEX.GridEX
    Friend WithEvents GroupBoxCompanies As System.Windows.Forms.GroupBox
    Friend WithEvents lblOptionsCompanies As System.Windows.Forms.Label
    Friend WithEvents lblExampleCompanies As System.Windows.Forms.Label
    Friend WithEvents chkOptionIconsCompanies As System.Windows.Forms.CheckBox
    Friend WithEvents chkDisplayGenricCountCompanies As System.Windows.Forms.CheckBox
    Friend WithEvents radOptionPlusSignCompanies As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionYellowCirclesCompanies As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionRedCirclesCompanies As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionGreenCirclesCompanies As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionBlueXCompanies As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionCheckBoxCompanies As System.Windows.Forms.RadioButton
    Friend WithEvents ImageListACTTab As System.Windows.Forms.ImageList
    Friend WithEvents UiTabViews As Janus.Windows.UI.Tab.UITab
    Friend WithEvents uitpContacts As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents uitpCompanies As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents uitpGroups As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents uitpOpportunities As Janus.Windows.UI.Tab.UITabPage
    ''' <summary>
    ''' The query buttons for every record type are Janus UIButtons, not standard Windows Forms
    ''' buttons.
    ''' </summary>
    Friend WithEvents btnQueryDeleteContact As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnQueryEditContact As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnQueryNewContact As Janus.Windows.EditControls.UIButton
    Friend WithEvents pnlGenericCompanies As System.Windows.Forms.Panel
    Friend WithEvents radCountAllGenericCompanies As System.Windows.Forms.RadioButton
    Friend WithEvents pnlAactivityCompanies As System.Windows.Forms.Panel
    Friend WithEvents radActivitiesCountAllCompanies As System.Windows.Forms.RadioButton
    Friend WithEvents radActivitiesCountUnclearedCompanies As System.Windows.Forms.RadioButton
    Friend WithEvents pnlOpportunityCompanies As System.Windows.Forms.Panel
    Friend WithEvents radOpportunitiesCountAllCompanies As System.Windows.Forms.RadioButton
    Friend WithEvents radOpportunitiesCountOpenCompanies As System.Windows.Forms.RadioButton
    Friend WithEvents pnlQryCompanies As System.Windows.Forms.Panel
    Friend WithEvents lstQueriesCompanies As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnQueryDeleteCompany As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnQueryNewCompany As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnQueryEditCompany As Janus.Windows.EditControls.UIButton
    Friend WithEvents GridEX_TabsGroups As Janus.Windows.GridEX.GridEX
    Friend WithEvents GroupBoxGroup As System.Windows.Forms.GroupBox
    Friend WithEvents lblOptionsGroups As System.Windows.Forms.Label
    Friend WithEvents lblExampleGroups As System.Windows.Forms.Label
    Friend WithEvents chkOptionIconsGroups As System.Windows.Forms.CheckBox
    Friend WithEvents chkDisplayGenricCountGroups As System.Windows.Forms.CheckBox
    Friend WithEvents radOptionPlusSignGroups As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionYellowCirclesGroups As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionRedCirclesGroups As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionGreenCirclesGroups As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionBlueXGroups As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionCheckBoxGroups As System.Windows.Forms.RadioButton
    Friend WithEvents pnlGenericGroups As System.Windows.Forms.Panel
    Friend WithEvents radCountAllGenericGroups As System.Windows.Forms.RadioButton
    Friend WithEvents pnlAactivityGroups As System.Windows.Forms.Panel
    Friend WithEvents radActivitiesCountAllGroups As System.Windows.Forms.RadioButton
    Friend WithEvents radActivitiesCountUnclearedGroups As System.Windows.Forms.RadioButton
    Friend WithEvents pnlOpportunityGroups As System.Windows.Forms.Panel
    Friend WithEvents radOpportunitiesCountAllGroups As System.Windows.Forms.RadioButton
    Friend WithEvents radOpportunitiesCountOpenGroups As System.Windows.Forms.RadioButton
    Friend WithEvents pnlQryGroups As System.Windows.Forms.Panel
    Friend WithEvents lstQueriesGroups As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnQueryDeleteGroup As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnQueryNewGroup As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnQueryEditGroup As Janus.Windows.EditControls.UIButton
    Friend WithEvents GridEX_TabsOpportunities As Janus.Windows.GridEX.GridEX
    Friend WithEvents GroupBoxOpportunities As System.Windows.Forms.GroupBox
    Friend WithEvents lblOptionsOpportunities As System.Windows.Forms.Label
    Friend WithEvents lblExampleOpportunities As System.Windows.Forms.Label
    Friend WithEvents chkOptionIconsOpportunities As System.Windows.Forms.CheckBox
    Friend WithEvents chkDisplayGenricCountOpportunities As System.Windows.Forms.CheckBox
    Friend WithEvents radOptionPlusSignOpportunities As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionYellowCirclesOpportunities As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionRedCirclesOpportunities As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionGreenCirclesOpportunities As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionBlueXOpportunities As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionCheckBoxOpportunities As System.Windows.Forms.RadioButton
    Friend WithEvents pnlGenericOpportunities As System.Windows.Forms.Panel
    Friend WithEvents radCountAllGenericOpportunities As System.Windows.Forms.RadioButton
    Friend WithEvents pnlAactivityOpportunities As System.Windows.Forms.Panel
    Friend WithEvents radActivitiesCountAllOpportunities As System.Windows.Forms.RadioButton
    Friend WithEvents radActivitiesCountUnclearedOpportunities As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The opportunities block has a products panel in place of an opportunity panel, and it holds
    ''' only one radio button, a count-all choice, with no count-open option.
    ''' </summary>
    Friend WithEvents pnlProductsOpportunities As System.Windows.Forms.Panel
    Friend WithEvents radOpportunitiesCountAllOpportunities As System.Windows.Forms.RadioButton
    Friend WithEvents pnlQryOpportunities As System.Windows.Forms.Panel
    Friend WithEvents lstQueriesOpportunities As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnQueryDeleteOpportunity As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnQueryNewOpportunity As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnQueryEditOpportunity As Janus.Windows.EditControls.UIButton
    ''' <summary>
    ''' Despite its pnl prefix, pnlRegistration is a GroupBox, not a Panel, so it draws a captioned
    ''' border.
    ''' </summary>
    Friend WithEvents pnlRegistration As System.Windows.Forms.GroupBox
    Friend WithEvents lblSerialNumber As System.Windows.Forms.Label
    Friend WithEvents lblemail As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblContact As System.Windows.Forms.Label
    ''' <summary>
    ''' Two link labels on the form open things through LinkClicked rather than Click: this one and
    ''' lnkLoadedAssemblies.
    ''' </summary>
    Friend WithEvents lnkRegistration As System.Windows.Forms.LinkLabel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents lblOSVerions As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblBeta As System.Windows.Forms.Label
    Friend WithEvents lnkLoadedAssemblies As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' The host references are plain Private fields without WithEvents, so no Handles clause can
    ''' bind to their events. They stay Nothing until something assigns them.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Preferences is Nothing until assigned, so anything reading settings from it needs it set
    ''' first.
    ''' </summary>
    Private Preferences As Gallanex.Common.Classes.Preferences_Custom
    Private ProductMode As Gallanex.Common.Utilities.GallanexEnumorators.ProductMode

    ''' <summary>
    ''' There is one DataTable per record type. Visual Basic identifiers are case-insensitive, so
    ''' the lower-case g in odtTabsTablegroups does not change how code must refer to it.
    ''' </summary>
    Private odtTabsTableContacts As DataTable
    Private odtTabsTableCompanies As DataTable
    Private odtTabsTablegroups As DataTable
    Private odtTabsTableOpportunities As DataTable
    ''' <summary>
    ''' Each current row starts as Nothing and stays so until assigned, so code must check it before
    ''' reading or writing columns.
    ''' </summary>
    Private CurrentDataRowContact As DataRow
    Private CurrentDataRowCompany As DataRow
    Private CurrentDataRowGroup As DataRow
    Private CurrentDataRowOpportunity As DataRow
    ''' <summary>
    ''' CanSave starts as False, the Boolean default, until code sets it.
    ''' </summary>
    Private CanSave As Boolean

    ''' <summary>
    ''' The field has the same name as its type. Visual Basic resolves the name by context, so a
    ''' shared member of the type reached through this name may bind to the field instead.
    ''' </summary>
    Private AssemblyInfoEx As AssemblyInfoEx

End Class
