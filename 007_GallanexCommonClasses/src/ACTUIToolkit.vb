' Holds string constants used to talk to the Act! host UI: file and template extensions, act-ui
' menu URNs, view type names and menu captions, each grouped in its own nested class. Two Shared
' functions key off a view name. SetExtendedSettings opens a modal settings form for the
' opportunity list view and returns whatever text the user leaves in its entity-name box.
' SetExtendedSettingsValue writes a preference/text pair to a settings store built from the user's
' Documents folder and the framework's workgroup path. Both functions only act on the opportunity
' view name; every other view name falls to Case Else and does nothing.
Imports System.IO
Imports Microsoft.Win32
Imports Act.UI
Imports Act.Framework

''' <summary>
''' Acts only as a container: every member is a nested class of constants or a Shared function, so
''' callers use it as ACTUIToolkit.ACTMenus.FILE_new or ACTUIToolkit.SetExtendedSettings(...) and
''' never need an instance. Constants are compiled into the calling code, so changing a value here
''' only reaches another assembly once that assembly is recompiled.
''' </summary>
Public Class ACTUIToolkit

#Region " ACT! Template Extensions "
    ''' <summary>
    ''' Extensions for the custom file types this program reads and writes. Values have no leading
    ''' dot and are lower case, while Path.GetExtension returns ".dtb" with the dot. A caller
    ''' comparing against that result must therefore add "." itself and compare without regard to
    ''' case, or a file named "X.DTB" will not match.
    ''' </summary>
    Public class ACTFileExtensions
        ''' <summary>
        ''' Extension for a custom table schema file. A full file name is built as name &amp; "."
        ''' &amp; GallanexCustomTableSchema, so "Sales" becomes "Sales.dtb".
        ''' </summary>
        Public Const GallanexCustomTableSchema As String = "dtb"
        Public Const GallanexCustomLayoutSchema As String = "dly"
        ''' <summary>
        ''' Extension for the packaged archive of custom files. Its value differs from the other
        ''' three only in the middle letter, so a typo in any one of these silently points code at a
        ''' different file type.
        ''' </summary>
        Public Const GallanexCustomZIPFile As String = "dzp"
        Public Const GallanexMacro As String = "dmc"
    End Class
    ''' <summary>
    ''' Template extensions, written in upper case with no dot, unlike the lower-case custom
    ''' extensions above. Mixing the two groups in one case-sensitive comparison will miss one side.
    ''' Using String.Equals with StringComparison.OrdinalIgnoreCase covers both.
    ''' </summary>
    Public Class ACTTemplateExtensions
        Public Const ACTTemplate As String = "TPL"
        Public Const WORDTemplate As String = "DOC"
        Public Const HTMLTemplate As String = "HTM"
        ''' <summary>
        ''' Four characters rather than three. Code that takes the last three characters of a file
        ''' name to find its type would read "EPX" from "Sales.REPX" and never match this value. Use
        ''' Path.GetExtension and drop the dot instead.
        ''' </summary>
        Public Const ReportxTemplate As String = "REPX"
    End Class
#End Region

    ''' <summary>
    ''' URNs that name host menu and command items in the act-ui scheme. The string value, not the
    ''' constant name, is what identifies an item. Most names follow a PARENT_child pattern that
    ''' mirrors the path, but several values sit elsewhere in the tree, so never build a URN by
    ''' joining name parts. Nothing in this class checks the strings, so a mistyped value only shows
    ''' when the host fails to find the item.
    ''' </summary>
    Public Class ACTMenus
        ''' <summary>
        ''' Top-level File menu. Most children extend it by one segment; FILE_backup_database, for
        ''' example, is FILE_backup with "/database" appended.
        ''' </summary>
        Public Const FILE As String = "act-ui://com.act/application/menu/file"
        Public Const FILE_new As String = "act-ui://com.act/application/menu/file/new"
        Public Const FILE_open As String = "act-ui://com.act/application/menu/file/open"
        Public Const FILE_close As String = "act-ui://com.act/application/menu/file/close"
        Public Const FILE_save As String = "act-ui://com.act/application/menu/file/save"
        Public Const FILE_saveas As String = "act-ui://com.act/application/menu/file/saveas"
        ''' <summary>
        ''' Import and export add a dataexchange segment that does not appear in either constant
        ''' name. The real value is ".../file/dataexchange/newimport", not ".../file/newimport".
        ''' </summary>
        Public Const FILE_newimport As String = "act-ui://com.act/application/menu/file/dataexchange/newimport"
        Public Const FILE_newexport As String = "act-ui://com.act/application/menu/file/dataexchange/newexport"
        ''' <summary>
        ''' FILE_backup is itself a parent: FILE_backup_database and FILE_backup_personalfiles are
        ''' its two children. FILE_restore at 36 repeats the same two-child shape.
        ''' </summary>
        Public Const FILE_backup As String = "act-ui://com.act/application/menu/file/backup"
        Public Const FILE_backup_database As String = "act-ui://com.act/application/menu/file/backup/database"
        Public Const FILE_backup_personalfiles As String = "act-ui://com.act/application/menu/file/backup/personalfiles"
        Public Const FILE_restore As String = "act-ui://com.act/application/menu/file/restore"
        Public Const FILE_restore_database As String = "act-ui://com.act/application/menu/file/restore/database"
        Public Const FILE_restore_personalfiles As String = "act-ui://com.act/application/menu/file/restore/personalfiles"
        Public Const FILE_setpassword As String = "act-ui://com.act/application/menu/file/setpassword"
        Public Const FILE_print As String = "act-ui://com.act/application/menu/file/print"
        Public Const FILE_printcurrentwindow As String = "act-ui://com.act/application/menu/file/printcurrentwindow"
        Public Const FILE_exit As String = "act-ui://com.act/application/menu/file/exit"

        ''' <summary>
        ''' Edit menu. All of its children sit exactly one segment below ".../menu/edit", so here
        ''' the name and the path agree.
        ''' </summary>
        Public Const EDIT As String = "act-ui://com.act/application/menu/edit"
        Public Const EDIT_undo As String = "act-ui://com.act/application/menu/edit/undo"
        Public Const EDIT_undochangestocontact As String = "act-ui://com.act/application/menu/edit/undochangestocontact"
        Public Const EDIT_cut As String = "act-ui://com.act/application/menu/edit/cut"
        Public Const EDIT_copy As String = "act-ui://com.act/application/menu/edit/copy"
        Public Const EDIT_paste As String = "act-ui://com.act/application/menu/edit/paste"
        Public Const EDIT_sort As String = "act-ui://com.act/application/menu/edit/sort"
        Public Const EDIT_replacedata As String = "act-ui://com.act/application/menu/edit/replacedata"
        Public Const EDIT_swapdata As String = "act-ui://com.act/application/menu/edit/swapdata"
        Public Const EDIT_copydata As String = "act-ui://com.act/application/menu/edit/copydata"

        ''' <summary>
        ''' View menu. Its children mix view switches, tab toggles, an internet submenu and
        ''' navigation commands (back, forward, refresh).
        ''' </summary>
        Public Const VIEW As String = "act-ui://com.act/application/menu/view"
        Public Const VIEW_contactdetail As String = "act-ui://com.act/application/menu/view/contactdetail"
        Public Const VIEW_contactlist As String = "act-ui://com.act/application/menu/view/contactlist"
        Public Const VIEW_calendar As String = "act-ui://com.act/application/menu/view/calendar"
        ''' <summary>
        ''' The four calendar variants are named as children of VIEW_calendar but sit directly under
        ''' ".../menu/view/", e.g. ".../view/daycalendar", not ".../view/calendar/daycalendar".
        ''' </summary>
        Public Const VIEW_calendar_calendartoday As String = "act-ui://com.act/application/menu/view/calendartoday"
        Public Const VIEW_calendar_daycalendar As String = "act-ui://com.act/application/menu/view/daycalendar"
        Public Const VIEW_calendar_workweekcalendar As String = "act-ui://com.act/application/menu/view/workweekcalendar"
        Public Const VIEW_calendar_weekcalendar As String = "act-ui://com.act/application/menu/view/weekcalendar"
        Public Const VIEW_calendar_monthcalendar As String = "act-ui://com.act/application/menu/view/monthcalendar"
        Public Const VIEW_tasklist As String = "act-ui://com.act/application/menu/view/tasklist"
        Public Const VIEW_opportunitylist As String = "act-ui://com.act/application/menu/view/opportunitylist"
        Public Const VIEW_dashboard As String = "act-ui://com.act/application/menu/view/dashboard"
        Public Const VIEW_group As String = "act-ui://com.act/application/menu/view/group"
        Public Const VIEW_grouplist As String = "act-ui://com.act/application/menu/view/grouplist"
        Public Const VIEW_company As String = "act-ui://com.act/application/menu/view/company"
        Public Const VIEW_companylist As String = "act-ui://com.act/application/menu/view/companylist"
        Public Const VIEW_email As String = "act-ui://com.act/application/menu/view/email"
        Public Const VIEW_minicalendar As String = "act-ui://com.act/application/menu/view/minicalendar"
        Public Const VIEW_activitiestab As String = "act-ui://com.act/application/menu/view/activitiestab"
        Public Const VIEW_notestab As String = "act-ui://com.act/application/menu/view/notestab"
        Public Const VIEW_historytab As String = "act-ui://com.act/application/menu/view/historytab"
        Public Const VIEW_groupcompanytab As String = "act-ui://com.act/application/menu/view/groupcompanytab"
        Public Const VIEW_opportunitytab As String = "act-ui://com.act/application/menu/view/opportunitytab"
        Public Const VIEW_filteractivities As String = "act-ui://com.act/application/menu/view/filteractivities"
        ''' <summary>
        ''' Shares its exact value with TOOLS_customize_columns. In a Select Case that lists both,
        ''' the first matching Case wins, so the later branch can never run for this string.
        ''' </summary>
        Public Const VIEW_columns As String = "act-ui://com.act/application/menu/tools/customize/columns"
        ''' <summary>
        ''' Parent of the internet submenu. Its children are all one segment below
        ''' ".../view/internet", and each constant is named after its last segment.
        ''' </summary>
        Public Const VIEW_internet As String = "act-ui://com.act/application/menu/view/internet"
        Public Const VIEW_internet_act As String = "act-ui://com.act/application/menu/view/internet/act"
        Public Const VIEW_internet_actsupport As String = "act-ui://com.act/application/menu/view/internet/actsupport"
        Public Const VIEW_internet_actestore As String = "act-ui://com.act/application/menu/view/internet/actestore"
        Public Const VIEW_internet_actaddons As String = "act-ui://com.act/application/menu/view/internet/actaddons"
        Public Const VIEW_internet_actconsulting As String = "act-ui://com.act/application/menu/view/internet/actconsulting"
        Public Const VIEW_internet_acttraining As String = "act-ui://com.act/application/menu/view/internet/acttraining"
        Public Const VIEW_internet_actcommunity As String = "act-ui://com.act/application/menu/view/internet/actcommunity"
        Public Const VIEW_internet_bestsoftware As String = "act-ui://com.act/application/menu/view/internet/bestsoftware"
        Public Const VIEW_internet_mylinks As String = "act-ui://com.act/application/menu/view/internet/mylinks"
        Public Const VIEW_internet_netlinks As String = "act-ui://com.act/application/menu/view/internet/netlinks"
        ''' <summary>
        ''' Back, forward and refresh are plain View children even though they act as navigation
        ''' commands rather than view switches.
        ''' </summary>
        Public Const VIEW_back As String = "act-ui://com.act/application/menu/view/back"
        Public Const VIEW_forward As String = "act-ui://com.act/application/menu/view/forward"
        Public Const VIEW_refresh As String = "act-ui://com.act/application/menu/view/refresh"

        ''' <summary>
        ''' Lookup menu. Its subtree is the least regular in this class: group, company and advanced
        ''' entries split across several path branches.
        ''' </summary>
        Public Const LOOKUP As String = "act-ui://com.act/application/menu/lookup"
        Public Const LOOKUP_gotomyrecord As String = "act-ui://com.act/application/menu/lookup/gotomyrecord"
        Public Const LOOKUP_allcontacts As String = "act-ui://com.act/application/menu/lookup/allcontacts"
        Public Const LOOKUP_contact As String = "act-ui://com.act/application/menu/lookup/contact"
        Public Const LOOKUP_company As String = "act-ui://com.act/application/menu/lookup/company"
        Public Const LOOKUP_firstname As String = "act-ui://com.act/application/menu/lookup/firstname"
        Public Const LOOKUP_lastname As String = "act-ui://com.act/application/menu/lookup/lastname"
        Public Const LOOKUP_workphone As String = "act-ui://com.act/application/menu/lookup/workphone"
        Public Const LOOKUP_workcity As String = "act-ui://com.act/application/menu/lookup/workcity"
        Public Const LOOKUP_workstate As String = "act-ui://com.act/application/menu/lookup/workstate"
        Public Const LOOKUP_zip As String = "act-ui://com.act/application/menu/lookup/zip"
        Public Const LOOKUP_idstatus As String = "act-ui://com.act/application/menu/lookup/idstatus"
        Public Const LOOKUP_workemail As String = "act-ui://com.act/application/menu/lookup/workemail"
        Public Const LOOKUP_other As String = "act-ui://com.act/application/menu/lookup/other"
        Public Const LOOKUP_group As String = "act-ui://com.act/application/menu/lookup/group"
        ''' <summary>
        ''' These group lookups are true children, one segment below ".../lookup/group". The next
        ''' two constants, although named LOOKUP_group_*, are not.
        ''' </summary>
        Public Const LOOKUP_group_all As String = "act-ui://com.act/application/menu/lookup/group/all"
        Public Const LOOKUP_group_name As String = "act-ui://com.act/application/menu/lookup/group/name"
        Public Const LOOKUP_group_other As String = "act-ui://com.act/application/menu/lookup/group/other"
        ''' <summary>
        ''' Save-as-group sits directly under ".../lookup/", and LOOKUP_group_group on the next line
        ''' sits under ".../lookup/advancedquery/". Code that filters by the prefix
        ''' ".../lookup/group/" would miss both.
        ''' </summary>
        Public Const LOOKUP_group_saveasgroup As String = "act-ui://com.act/application/menu/lookup/saveasgroup"
        Public Const LOOKUP_group_group As String = "act-ui://com.act/application/menu/lookup/advancedquery/group"
        Public Const LOOKUP_companies As String = "act-ui://com.act/application/menu/lookup/companies"
        Public Const LOOKUP_companies_all As String = "act-ui://com.act/application/menu/lookup/companies/all"
        Public Const LOOKUP_companies_name As String = "act-ui://com.act/application/menu/lookup/companies/name"
        Public Const LOOKUP_companies_phone As String = "act-ui://com.act/application/menu/lookup/companies/phone"
        Public Const LOOKUP_companies_city As String = "act-ui://com.act/application/menu/lookup/companies/city"
        Public Const LOOKUP_companies_state As String = "act-ui://com.act/application/menu/lookup/companies/state"
        Public Const LOOKUP_companies_zip As String = "act-ui://com.act/application/menu/lookup/companies/zip"
        Public Const LOOKUP_companies_idstatus As String = "act-ui://com.act/application/menu/lookup/companies/idstatus"
        Public Const LOOKUP_companies_other As String = "act-ui://com.act/application/menu/lookup/companies/other"
        ''' <summary>
        ''' Same shape as the group case: save-as-company is under ".../lookup/", and
        ''' LOOKUP_companies_company is under ".../lookup/advancedquery/".
        ''' </summary>
        Public Const LOOKUP_companies_saveascompany As String = "act-ui://com.act/application/menu/lookup/saveascompany"
        Public Const LOOKUP_companies_company As String = "act-ui://com.act/application/menu/lookup/advancedquery/company"
        ''' <summary>
        ''' Opportunity lookups are regular: LOOKUP_opportunities plus one segment matching the name
        ''' suffix.
        ''' </summary>
        Public Const LOOKUP_opportunities As String = "act-ui://com.act/application/menu/lookup/opportunities"
        Public Const LOOKUP_opportunities_allopportunities As String = "act-ui://com.act/application/menu/lookup/opportunities/allopportunities"
        Public Const LOOKUP_opportunities_name As String = "act-ui://com.act/application/menu/lookup/opportunities/name"
        Public Const LOOKUP_opportunities_stage As String = "act-ui://com.act/application/menu/lookup/opportunities/stage"
        Public Const LOOKUP_opportunities_byproduct As String = "act-ui://com.act/application/menu/lookup/opportunities/byproduct"
        Public Const LOOKUP_opportunities_total As String = "act-ui://com.act/application/menu/lookup/opportunities/total"
        Public Const LOOKUP_opportunities_status As String = "act-ui://com.act/application/menu/lookup/opportunities/status"
        Public Const LOOKUP_opportunities_recordmanager As String = "act-ui://com.act/application/menu/lookup/opportunities/recordmanager"
        Public Const LOOKUP_opportunities_otherfields As String = "act-ui://com.act/application/menu/lookup/opportunities/otherfields"
        Public Const LOOKUP_keywordsearch As String = "act-ui://com.act/application/menu/lookup/keywordsearch"
        Public Const LOOKUP_annualevent As String = "act-ui://com.act/application/menu/lookup/annualevent"
        Public Const LOOKUP_previous As String = "act-ui://com.act/application/menu/lookup/previous"
        Public Const LOOKUP_byexample As String = "act-ui://com.act/application/menu/lookup/byexample"
        Public Const LOOKUP_contactactivity As String = "act-ui://com.act/application/menu/lookup/contactactivity"
        ''' <summary>
        ''' The LOOKUP_advanced_* names share a prefix, but their values spread over
        ''' ".../lookup/advancedquery/", ".../lookup/" and ".../lookup/synchronizedrecords/", so
        ''' none of them starts with LOOKUP_advanced's own value.
        ''' </summary>
        Public Const LOOKUP_advanced As String = "act-ui://com.act/application/menu/lookup/advanced"
        Public Const LOOKUP_advanced_contact As String = "act-ui://com.act/application/menu/lookup/advancedquery/contact"
        Public Const LOOKUP_advanced_workgroupusers As String = "act-ui://com.act/application/menu/lookup/workgroupusers"
        ''' <summary>
        ''' Contains capital letters in the path ("ContactsByAccess"), as does LOOKUP_IntelliFind.
        ''' Select Case and = on strings follow Option Compare, which is Binary by default, so under
        ''' default settings a lower-cased URN will not match.
        ''' </summary>
        Public Const LOOKUP_advanced_ContactsByAccess As String = "act-ui://com.act/application/menu/lookup/ContactsByAccess"
        Public Const LOOKUP_advanced_lastsynchronized As String = "act-ui://com.act/application/menu/lookup/synchronizedrecords/lastsynchronized"
        Public Const LOOKUP_advanced_synchset As String = "act-ui://com.act/application/menu/lookup/synchronizedrecords/synchset"
        Public Const LOOKUP_IntelliFind As String = "act-ui://com.act/application/menu/lookup/IntelliFind"

        ''' <summary>
        ''' The constant is plural but the path segment is singular ("contact"). Its children append
        ''' to ".../menu/contact".
        ''' </summary>
        Public Const CONTACTS As String = "act-ui://com.act/application/menu/contact"
        Public Const CONTACTS_new As String = "act-ui://com.act/application/menu/contact/new"
        Public Const CONTACTS_duplicate As String = "act-ui://com.act/application/menu/contact/duplicate"
        Public Const CONTACTS_delete As String = "act-ui://com.act/application/menu/contact/delete"
        Public Const CONTACTS_editcontactaccess As String = "act-ui://com.act/application/menu/contact/editcontactaccess"
        ''' <summary>
        ''' The edit-contact-access children are true children, one segment below
        ''' CONTACTS_editcontactaccess.
        ''' </summary>
        Public Const CONTACTS_editcontactaccess_makecontactspublic As String = "act-ui://com.act/application/menu/contact/editcontactaccess/makecontactspublic"
        Public Const CONTACTS_editcontactaccess_makecontactsprivate As String = "act-ui://com.act/application/menu/contact/editcontactaccess/makecontactsprivate"
        Public Const CONTACTS_editcontactaccess_addusersteams As String = "act-ui://com.act/application/menu/contact/editcontactaccess/addusersteams"
        Public Const CONTACTS_editcontactaccess_removeusersteams As String = "act-ui://com.act/application/menu/contact/editcontactaccess/removeusersteams"
        Public Const CONTACTS_editcontactaccess_createnewaccesslist As String = "act-ui://com.act/application/menu/contact/editcontactaccess/createnewaccesslist"
        Public Const CONTACTS_editcontactaccess_editaccesslist As String = "act-ui://com.act/application/menu/contact/editcontactaccess/editaccesslist"
        Public Const CONTACTS_insertnote As String = "act-ui://com.act/application/menu/contact/insertnote"
        Public Const CONTACTS_recordhistory As String = "act-ui://com.act/application/menu/contact/recordhistory"
        Public Const CONTACTS_attach As String = "act-ui://com.act/application/menu/contact/attach"
        ''' <summary>
        ''' The attach children sit beside CONTACTS_attach, not under it: ".../contact/attachfile"
        ''' rather than ".../contact/attach/attachfile".
        ''' </summary>
        Public Const CONTACTS_attach_attachfile As String = "act-ui://com.act/application/menu/contact/attachfile"
        Public Const CONTACTS_attach_attachshortcut As String = "act-ui://com.act/application/menu/contact/attachshortcut"
        Public Const CONTACTS_updatelinkedcontact As String = "act-ui://com.act/application/menu/contact/updatelinkedcontact"
        Public Const CONTACTS_showMapForEntity As String = "act-ui://com.act/application/menu/contact/showMapForEntity"
        Public Const CONTACTS_addsecondarycontact As String = "act-ui://com.act/application/menu/contact/addsecondarycontact"
        ''' <summary>
        ''' Opportunity commands on the contact menu. These are true children of
        ''' ".../contact/opportunity".
        ''' </summary>
        Public Const CONTACTS_opportunity As String = "act-ui://com.act/application/menu/contact/opportunity"
        Public Const CONTACTS_opportunity_newopportunity As String = "act-ui://com.act/application/menu/contact/opportunity/newopportunity"
        Public Const CONTACTS_opportunity_editopportunity As String = "act-ui://com.act/application/menu/contact/opportunity/editopportunity"
        Public Const CONTACTS_opportunity_deleteopportunity As String = "act-ui://com.act/application/menu/contact/opportunity/deleteopportunity"
        Public Const CONTACTS_opportunity_salesgraph As String = "act-ui://com.act/application/menu/contact/opportunity/salesgraph"
        Public Const CONTACTS_opportunity_pipeline As String = "act-ui://com.act/application/menu/contact/opportunity/pipeline"
        Public Const CONTACTS_opportunity_createquote As String = "act-ui://com.act/application/menu/contact/opportunity/createquote"
        Public Const CONTACTS_opportunity_productlist As String = "act-ui://com.act/application/menu/contact/opportunity/productlist"
        Public Const CONTACTS_opportunity_processlist As String = "act-ui://com.act/application/menu/contact/opportunity/processlist"
        Public Const CONTACTS_phonecontact As String = "act-ui://com.act/application/menu/contact/phonecontact"

        ''' <summary>
        ''' Group menu, singular "group" in the path. Its value is also the path prefix of every
        ''' COMPANIES constant, so a test like StartsWith(GROUPS) is true for company items too.
        ''' </summary>
        Public Const GROUPS As String = "act-ui://com.act/application/menu/group"
        Public Const GROUPS_newgroup As String = "act-ui://com.act/application/menu/group/newgroup"
        Public Const GROUPS_newsubgroup As String = "act-ui://com.act/application/menu/group/newsubgroup"
        Public Const GROUPS_duplicate As String = "act-ui://com.act/application/menu/group/duplicate"
        Public Const GROUPS_delete As String = "act-ui://com.act/application/menu/group/delete"
        Public Const GROUPS_createlookup As String = "act-ui://com.act/application/menu/group/createlookup"
        Public Const GROUPS_insertnote As String = "act-ui://com.act/application/menu/group/insertnote"
        Public Const GROUPS_recordhistory As String = "act-ui://com.act/application/menu/group/recordhistory"
        Public Const GROUPS_attach As String = "act-ui://com.act/application/menu/group/attach"
        Public Const GROUPS_attach_attachfile As String = "act-ui://com.act/application/menu/group/attachfile"
        Public Const GROUPS_attach_attachshortcut As String = "act-ui://com.act/application/menu/group/attachshortcut"
        Public Const GROUPS_move As String = "act-ui://com.act/application/menu/group/move"
        Public Const GROUPS_convert As String = "act-ui://com.act/application/menu/group/convert"
        Public Const GROUPS_membership As String = "act-ui://com.act/application/menu/group/membership"
        ''' <summary>
        ''' Membership children sit beside GROUPS_membership under ".../group/", not under
        ''' ".../group/membership/".
        ''' </summary>
        Public Const GROUPS_membership_addcontact As String = "act-ui://com.act/application/menu/group/addcontact"
        Public Const GROUPS_membership_addselected As String = "act-ui://com.act/application/menu/group/addselected"

        ''' <summary>
        ''' The company menu is nested under the group path (".../group/company"), which is why a
        ''' prefix test on GROUPS also matches it.
        ''' </summary>
        Public Const COMPANIES As String = "act-ui://com.act/application/menu/group/company"
        Public Const COMPANIES_newcompany As String = "act-ui://com.act/application/menu/group/company/newcompany"
        Public Const COMPANIES_newsubcompany As String = "act-ui://com.act/application/menu/group/company/newsubcompany"
        Public Const COMPANIES_duplicate As String = "act-ui://com.act/application/menu/group/company/duplicate"
        Public Const COMPANIES_delete As String = "act-ui://com.act/application/menu/group/company/delete"
        Public Const COMPANIES_createlookup As String = "act-ui://com.act/application/menu/group/company/createlookup"
        Public Const COMPANIES_insertnote As String = "act-ui://com.act/application/menu/group/company/insertnote"
        ''' <summary>
        ''' The one company item outside ".../group/company": record history is
        ''' ".../menu/company/recordhistory". A StartsWith(COMPANIES) test will not match it.
        ''' </summary>
        Public Const COMPANIES_recordhistory As String = "act-ui://com.act/application/menu/company/recordhistory"
        Public Const COMPANIES_attach As String = "act-ui://com.act/application/menu/group/company/attach"
        Public Const COMPANIES_attach_attachfile As String = "act-ui://com.act/application/menu/group/company/attachfile"
        Public Const COMPANIES_attach_attachshortcut As String = "act-ui://com.act/application/menu/group/company/attachshortcut"
        Public Const COMPANIES_linktocompany As String = "act-ui://com.act/application/menu/group/company/linktocompany"
        Public Const COMPANIES_unlinkfromcompany As String = "act-ui://com.act/application/menu/group/company/unlinkfromcompany"
        Public Const COMPANIES_companycontactmap As String = "act-ui://com.act/application/menu/group/company/companycontactmap"
        Public Const COMPANIES_updatelinkedcontacts As String = "act-ui://com.act/application/menu/group/company/updatelinkedcontacts"
        Public Const COMPANIES_createcontactfrom As String = "act-ui://com.act/application/menu/group/company/createcontactfrom"
        Public Const COMPANIES_createcompanyfrom As String = "act-ui://com.act/application/menu/group/company/createcompanyfrom"
        Public Const COMPANIES_move As String = "act-ui://com.act/application/menu/group/company/move"
        Public Const COMPANIES_membership As String = "act-ui://com.act/application/menu/group/company/membership"
        ''' <summary>
        ''' Like the group case, membership children sit beside COMPANIES_membership, not under it.
        ''' </summary>
        Public Const COMPANIES_membership_addcontact As String = "act-ui://com.act/application/menu/group/company/addcontact"
        Public Const COMPANIES_membership_addselected As String = "act-ui://com.act/application/menu/group/company/addselected"

        ''' <summary>
        ''' Schedule menu. Activity-type commands are one segment below it; management items sit
        ''' under ".../schedule/manage/".
        ''' </summary>
        Public Const SCHEDULE As String = "act-ui://com.act/application/menu/schedule"
        Public Const SCHEDULE_call As String = "act-ui://com.act/application/menu/schedule/call"
        Public Const SCHEDULE_meeting As String = "act-ui://com.act/application/menu/schedule/meeting"
        Public Const SCHEDULE_todo As String = "act-ui://com.act/application/menu/schedule/todo"
        Public Const SCHEDULE_other As String = "act-ui://com.act/application/menu/schedule/other"
        Public Const SCHEDULE_scheduleactivityseries As String = "act-ui://com.act/application/menu/schedule/scheduleactivityseries"
        Public Const SCHEDULE_rescheduleactivity As String = "act-ui://com.act/application/menu/schedule/rescheduleactivity"
        Public Const SCHEDULE_clearactivity As String = "act-ui://com.act/application/menu/schedule/clearactivity"
        Public Const SCHEDULE_sendactivity As String = "act-ui://com.act/application/menu/schedule/sendactivity"
        Public Const SCHEDULE_manage As String = "act-ui://com.act/application/menu/schedule/manage"
        ''' <summary>
        ''' Named as a manage child but sits directly under ".../schedule/", unlike the four manage
        ''' items that follow.
        ''' </summary>
        Public Const SCHEDULE_manage_activityseries As String = "act-ui://com.act/application/menu/schedule/activityseries"
        Public Const SCHEDULE_manage_customactivitytypes As String = "act-ui://com.act/application/menu/schedule/manage/customactivitytypes"
        Public Const SCHEDULE_manage_custompriorities As String = "act-ui://com.act/application/menu/schedule/manage/custompriorities"
        Public Const SCHEDULE_manage_resources As String = "act-ui://com.act/application/menu/schedule/manage/resources"
        Public Const SCHEDULE_manage_events As String = "act-ui://com.act/application/menu/schedule/manage/events"
        Public Const SCHEDULE_grantcalendaraccess As String = "act-ui://com.act/application/menu/schedule/grantcalendaraccess"

        ''' <summary>
        ''' Write menu. Most children are one segment below ".../menu/write".
        ''' </summary>
        Public Const WRITE As String = "act-ui://com.act/application/menu/write"
        Public Const WRITE_email As String = "act-ui://com.act/application/menu/write/email"
        Public Const WRITE_emailfromtemplate As String = "act-ui://com.act/application/menu/write/emailfromtemplate"
        Public Const WRITE_letter As String = "act-ui://com.act/application/menu/write/letter"
        Public Const WRITE_memorandum As String = "act-ui://com.act/application/menu/write/memorandum"
        Public Const WRITE_faxcoverletter As String = "act-ui://com.act/application/menu/write/faxcoverletter"
        Public Const WRITE_other As String = "act-ui://com.act/application/menu/write/other"
        ''' <summary>
        ''' Document and template creation go through an extra "new" segment, and the template value
        ''' adds "/document" as well. Copy these values exactly rather than building them from the
        ''' names.
        ''' </summary>
        Public Const WRITE_document As String = "act-ui://com.act/application/menu/write/new/document"
        Public Const WRITE_template As String = "act-ui://com.act/application/menu/write/new/template/document"
        Public Const WRITE_editdocumenttemplate As String = "act-ui://com.act/application/menu/write/editdocumenttemplate"
        Public Const WRITE_mailmerge As String = "act-ui://com.act/application/menu/write/mailmerge"

        ''' <summary>
        ''' Reports menu, singular "report" in the path. Contact report names are mixed case
        ''' ("contactReport"), so matching is case-sensitive under the default Option Compare.
        ''' </summary>
        Public Const REPORTS As String = "act-ui://com.act/application/menu/report"
        Public Const REPORTS_contactReport As String = "act-ui://com.act/application/menu/report/contactReport"
        Public Const REPORTS_contactDirectoryReport As String = "act-ui://com.act/application/menu/report/contactDirectoryReport"
        Public Const REPORTS_phoneListReport As String = "act-ui://com.act/application/menu/report/phoneListReport"
        Public Const REPORTS_activities As String = "act-ui://com.act/application/menu/report/activities"
        Public Const REPORTS_notesHistoryReport As String = "act-ui://com.act/application/menu/report/notesHistoryReport"
        Public Const REPORTS_historySummaryReport As String = "act-ui://com.act/application/menu/report/historySummaryReport"
        Public Const REPORTS_historySummaryClassicReport As String = "act-ui://com.act/application/menu/report/historySummaryClassicReport"
        Public Const REPORTS_historyTimeSpent As String = "act-ui://com.act/application/menu/report/historyTimeSpent"
        Public Const REPORTS_contactStatusReport As String = "act-ui://com.act/application/menu/report/contactStatusReport"
        Public Const REPORTS_sourceOfReferralsReport As String = "act-ui://com.act/application/menu/report/sourceOfReferralsReport"
        Public Const REPORTS_otherContactReports As String = "act-ui://com.act/application/menu/report/otherContactReports"
        ''' <summary>
        ''' Group, company and opportunity report submenus are true parents; each child adds one
        ''' segment to its parent's value.
        ''' </summary>
        Public Const REPORTS_group As String = "act-ui://com.act/application/menu/report/group"
        Public Const REPORTS_group_membership As String = "act-ui://com.act/application/menu/report/group/membership"
        Public Const REPORTS_group_summary As String = "act-ui://com.act/application/menu/report/group/summary"
        Public Const REPORTS_group_comprehensive As String = "act-ui://com.act/application/menu/report/group/comprehensive"
        Public Const REPORTS_group_list As String = "act-ui://com.act/application/menu/report/group/list"
        Public Const REPORTS_group_otherGroupReports As String = "act-ui://com.act/application/menu/report/group/otherGroupReports"
        Public Const REPORTS_company As String = "act-ui://com.act/application/menu/report/company"
        Public Const REPORTS_company_membership As String = "act-ui://com.act/application/menu/report/company/membership"
        Public Const REPORTS_company_summary As String = "act-ui://com.act/application/menu/report/company/summary"
        Public Const REPORTS_company_comprehensive As String = "act-ui://com.act/application/menu/report/company/comprehensive"
        Public Const REPORTS_company_list As String = "act-ui://com.act/application/menu/report/company/list"
        Public Const REPORTS_company_directory As String = "act-ui://com.act/application/menu/report/company/directory"
        Public Const REPORTS_company_otherCompanyReports As String = "act-ui://com.act/application/menu/report/company/otherCompanyReports"
        Public Const REPORTS_opportunity As String = "act-ui://com.act/application/menu/report/opportunity"
        Public Const REPORTS_opportunity_salesByRecordManagerReport As String = "act-ui://com.act/application/menu/report/opportunity/salesByRecordManagerReport"
        Public Const REPORTS_opportunity_totalByStatusReport As String = "act-ui://com.act/application/menu/report/opportunity/totalByStatusReport"
        Public Const REPORTS_opportunity_adjustedForProbablityReport As String = "act-ui://com.act/application/menu/report/opportunity/adjustedForProbablityReport"
        Public Const REPORTS_opportunity_pipelineReport As String = "act-ui://com.act/application/menu/report/opportunity/pipelineReport"
        Public Const REPORTS_opportunity_opportunitiesByRecordManagerReport As String = "act-ui://com.act/application/menu/report/opportunity/opportunitiesByRecordManagerReport"
        Public Const REPORTS_opportunity_opportunitiesByContactReport As String = "act-ui://com.act/application/menu/report/opportunity/opportunitiesByContactReport"
        Public Const REPORTS_opportunity_graph As String = "act-ui://com.act/application/menu/report/opportunity/graph"
        Public Const REPORTS_opportunity_pipeline As String = "act-ui://com.act/application/menu/report/opportunity/pipeline"
        Public Const REPORTS_opportunity_otherOpportunityReports As String = "act-ui://com.act/application/menu/report/opportunity/otherOpportunityReports"
        Public Const REPORTS_newTemplate As String = "act-ui://com.act/application/menu/report/newTemplate"
        Public Const REPORTS_editTemplate As String = "act-ui://com.act/application/menu/report/editTemplate"

        ''' <summary>
        ''' Tools menu. Several TOOLS_* values live outside ".../menu/tools": combine is under
        ''' contact, synchronize and its children are under file, and the Outlook parent is under
        ''' file.
        ''' </summary>
        Public Const TOOLS As String = "act-ui://com.act/application/menu/tools"
        Public Const TOOLS_spelling As String = "act-ui://com.act/application/menu/tools/spelling"
        Public Const TOOLS_definefields As String = "act-ui://com.act/application/menu/tools/definefields"
        Public Const TOOLS_designlayouts As String = "act-ui://com.act/application/menu/tools/designlayouts"
        Public Const TOOLS_designlayouts_contact As String = "act-ui://com.act/application/menu/tools/designlayouts/contact"
        Public Const TOOLS_designlayouts_group As String = "act-ui://com.act/application/menu/tools/designlayouts/group"
        Public Const TOOLS_designlayouts_company As String = "act-ui://com.act/application/menu/tools/designlayouts/company"
        Public Const TOOLS_designdashboards As String = "act-ui://com.act/application/menu/tools/designdashboards"
        ''' <summary>
        ''' User and team management include a "workgroup" segment that the constant names omit.
        ''' </summary>
        Public Const TOOLS_manageusers As String = "act-ui://com.act/application/menu/tools/workgroup/manageusers"
        Public Const TOOLS_manageteams As String = "act-ui://com.act/application/menu/tools/workgroup/manageteams"
        Public Const TOOLS_passwordpolicy As String = "act-ui://com.act/application/menu/tools/passwordpolicy"
        Public Const TOOLS_databasemaintenance As String = "act-ui://com.act/application/menu/tools/databasemaintenance"
        ''' <summary>
        ''' Database maintenance children are true children, one segment below
        ''' TOOLS_databasemaintenance.
        ''' </summary>
        Public Const TOOLS_databasemaintenance_checkup As String = "act-ui://com.act/application/menu/tools/databasemaintenance/checkup"
        Public Const TOOLS_databasemaintenance_lock As String = "act-ui://com.act/application/menu/tools/databasemaintenance/lock"
        Public Const TOOLS_databasemaintenance_remove As String = "act-ui://com.act/application/menu/tools/databasemaintenance/remove"
        Public Const TOOLS_databasemaintenance_delete As String = "act-ui://com.act/application/menu/tools/databasemaintenance/delete"
        Public Const TOOLS_databasemaintenance_locations As String = "act-ui://com.act/application/menu/tools/databasemaintenance/locations"
        Public Const TOOLS_convert As String = "act-ui://com.act/application/menu/tools/convert"
        Public Const TOOLS_scan As String = "act-ui://com.act/application/menu/tools/duplicatechecking/scan"
        ''' <summary>
        ''' The combine command lives on the contact branch (".../contact/combine"), even though it
        ''' is grouped with the tools constants here.
        ''' </summary>
        Public Const TOOLS_combine As String = "act-ui://com.act/application/menu/contact/combine"
        Public Const TOOLS_updateSalutationField As String = "act-ui://com.act/application/menu/tools/updateSalutationField"
        Public Const TOOLS_timer As String = "act-ui://com.act/application/menu/tools/timer"
        Public Const TOOLS_scheduler As String = "act-ui://com.act/application/menu/tools/scheduler"
        ''' <summary>
        ''' Synchronize and both of its children are under ".../menu/file/", and the children sit
        ''' beside the parent rather than under it.
        ''' </summary>
        Public Const TOOLS_synchronize As String = "act-ui://com.act/application/menu/file/synchronize"
        Public Const TOOLS_synchronize_synchronizenow As String = "act-ui://com.act/application/menu/file/synchronizenow"
        Public Const TOOLS_synchronize_synchronizeincoming As String = "act-ui://com.act/application/menu/file/synchronizeincoming"
        Public Const TOOLS_synchronizationpanel As String = "act-ui://com.act/application/menu/tools/synchronizationpanel"

        Public Const TOOLS_palmsetup As String = "act-ui://com.act/application/menu/tools/palmsetup"

        ''' <summary>
        ''' The Outlook activities parent is under ".../file/", while its two children are under
        ''' ".../tools/outlookactivities/". The children's values therefore do not start with the
        ''' parent's value.
        ''' </summary>
        Public Const TOOLS_outlookactivities As String = "act-ui://com.act/application/menu/file/outlookactivities"
        Public Const TOOLS_outlookactivities_updateOutlookActivities As String = "act-ui://com.act/application/menu/tools/outlookactivities/updateOutlookActivities"
        Public Const TOOLS_outlookactivities_removeOutlookActivities As String = "act-ui://com.act/application/menu/tools/outlookactivities/removeOutlookActivities"

        Public Const TOOLS_exportexcel As String = "act-ui://com.act/application/menu/tools/exportexcel"
        ''' <summary>
        ''' Customize submenu. All seven children are one segment below ".../tools/customize", and
        ''' TOOLS_customize_columns shares its value with VIEW_columns.
        ''' </summary>
        Public Const TOOLS_customize As String = "act-ui://com.act/application/menu/tools/customize"
        Public Const TOOLS_customize_columns As String = "act-ui://com.act/application/menu/tools/customize/columns"
        Public Const TOOLS_customize_menusAndToolbars As String = "act-ui://com.act/application/menu/tools/customize/menusAndToolbars"
        Public Const TOOLS_customize_navbar As String = "act-ui://com.act/application/menu/tools/customize/navbar"
        Public Const TOOLS_customize_showsmallbuttons As String = "act-ui://com.act/application/menu/tools/customize/showsmallbuttons"
        Public Const TOOLS_customize_showlargebuttons As String = "act-ui://com.act/application/menu/tools/customize/showlargebuttons"
        Public Const TOOLS_customize_resetBars As String = "act-ui://com.act/application/menu/tools/customize/resetBars"
        Public Const TOOLS_options As String = "act-ui://com.act/application/menu/tools/options"

        Public Const TOOLS_TLPMenu As String = "act-ui://com.act/application/menu/tools/TLPMenu"
        Public Const TOOLS_OLPMenu As String = "act-ui://com.act/application/menu/tools/OLPMenu"
        Public Const TOOLS_CLPMenu As String = "act-ui://com.act/application/menu/tools/CLPMenu"
        Public Const TOOLS_CVPMenu As String = "act-ui://com.act/application/menu/tools/CVPMenu"

        ''' <summary>
        ''' Window menu. The path segment "arangeicons" must be copied exactly as written, because
        ''' the string is compared as-is.
        ''' </summary>
        Public Const WINDOW As String = "act-ui://com.act/application/menu/window"
        Public Const WINDOW_cascade As String = "act-ui://com.act/application/menu/window/cascade"
        Public Const WINDOW_tilehoriz As String = "act-ui://com.act/application/menu/window/tilehoriz"
        Public Const WINDOW_tilevert As String = "act-ui://com.act/application/menu/window/tilevert"
        Public Const WINDOW_arangeicons As String = "act-ui://com.act/application/menu/window/arangeicons"
        Public Const WINDOW_removeall As String = "act-ui://com.act/application/menu/window/removeall"

        ''' <summary>
        ''' Help menu. Feature tour entries mostly sit directly under ".../help/", not under
        ''' ".../help/featuretours/".
        ''' </summary>
        Public Const HELP As String = "act-ui://com.act/application/menu/help"
        Public Const HELP_topics As String = "act-ui://com.act/application/menu/help/topics"
        Public Const HELP_howtousehelp As String = "act-ui://com.act/application/menu/help/howtousehelp"
        Public Const HELP_featuretours As String = "act-ui://com.act/application/menu/help/featuretours"
        Public Const HELP_featuretours_activities As String = "act-ui://com.act/application/menu/help/activities"
        Public Const HELP_featuretours_customization As String = "act-ui://com.act/application/menu/help/customization"
        ''' <summary>
        ''' These two tours use a singular "featuretour" segment, and the other tours use none; copy
        ''' each value as written.
        ''' </summary>
        Public Const HELP_featuretours_dashboard As String = "act-ui://com.act/application/menu/help/featuretour/dashboard"
        Public Const HELP_featuretours_dashboarddesigner As String = "act-ui://com.act/application/menu/help/featuretour/dashboarddesigner"
        Public Const HELP_featuretours_searchact As String = "act-ui://com.act/application/menu/help/searchact"
        Public Const HELP_featuretours_groupsandcompanies As String = "act-ui://com.act/application/menu/help/groupsandcompanies"
        Public Const HELP_featuretours_handheldinstall As String = "act-ui://com.act/application/menu/help/handheldinstall"
        Public Const HELP_featuretours_importingcontacts As String = "act-ui://com.act/application/menu/help/importingcontacts"
        Public Const HELP_featuretours_mailmerge As String = "act-ui://com.act/application/menu/help/mailmerge"
        Public Const HELP_featuretours_opportunitytracking As String = "act-ui://com.act/application/menu/help/opportunitytracking"
        Public Const HELP_featuretours_integrateactoutlookcalendars As String = "act-ui://com.act/application/menu/help/integrateactoutlookcalendars"
        Public Const HELP_featuretours_sharedatabase As String = "act-ui://com.act/application/menu/help/sharedatabase"
        Public Const HELP_featuretours_sync As String = "act-ui://com.act/application/menu/help/sync"
        Public Const HELP_onlinemanuals As String = "act-ui://com.act/application/menu/help/onlinemanuals"
        ''' <summary>
        ''' Online manual entries are true children of ".../help/onlinemanuals".
        ''' </summary>
        Public Const HELP_onlinemanuals_quickstart As String = "act-ui://com.act/application/menu/help/onlinemanuals/quickstart"
        Public Const HELP_onlinemanuals_quickreference As String = "act-ui://com.act/application/menu/help/onlinemanuals/quickreference"
        Public Const HELP_onlinemanuals_userguide As String = "act-ui://com.act/application/menu/help/onlinemanuals/userguide"
        Public Const HELP_startupwizard As String = "act-ui://com.act/application/menu/help/startupwizard"
        Public Const HELP_updateact As String = "act-ui://com.act/application/menu/help/updateact"
        Public Const HELP_serviceandsupport As String = "act-ui://com.act/application/menu/help/serviceandsupport"
        Public Const HELP_serviceandsupport_serviceandsupport As String = "act-ui://com.act/application/menu/help/serviceandsupport/serviceandsupport"
        Public Const HELP_serviceandsupport_contactinformation As String = "act-ui://com.act/application/menu/help/serviceandsupport/contactinformation"
        Public Const HELP_serviceandsupport_knowledgearticles As String = "act-ui://com.act/application/menu/help/serviceandsupport/knowledgearticles"
        ''' <summary>
        ''' Grouped with service and support but its value is on the view/internet branch. It
        ''' differs from VIEW_internet_actconsulting only by the trailing "services".
        ''' </summary>
        Public Const HELP_serviceandsupport_actconsultingservices As String = "act-ui://com.act/application/menu/view/internet/actconsultingservices"
        Public Const HELP_register As String = "act-ui://com.act/application/menu/help/register"
        Public Const HELP_actabout As String = "act-ui://com.act/application/menu/help/actabout"

        ''' <summary>
        ''' List and record navigation commands. PARENT is only a naming prefix, not a path segment:
        ''' two values sit under ".../contact/sortcriteria/" and five under ".../listView/", with
        ''' mixed-case segments.
        ''' </summary>
        Public Const PARENT_Next As String = "act-ui://com.act/application/menu/contact/sortcriteria/Next"
        Public Const PARENT_Previous As String = "act-ui://com.act/application/menu/contact/sortcriteria/Previous"
        Public Const PARENT_untagall As String = "act-ui://com.act/application/menu/listView/untagall"
        Public Const PARENT_tagall As String = "act-ui://com.act/application/menu/listView/tagall"
        Public Const PARENT_omitselected As String = "act-ui://com.act/application/menu/listView/omitselected"
        Public Const PARENT_lookupselected As String = "act-ui://com.act/application/menu/listView/lookupselected"
        Public Const PARENT_toggletagmode As String = "act-ui://com.act/application/menu/listView/toggletagmode"

        Private Sub GetACTURNS()

        End Sub
    End Class

    ''' <summary>
    ''' Type-name strings for the host's views, used as the key that SetExtendedSettings and
    ''' SetExtendedSettingsValue switch on.
    ''' </summary>
    Public Class ACTViews
        'Act view names
        Public Const WelcomeViewName As String = "Act.UI.IResourceView"
        Public Const ReportListViewName As String = "Act.UI.IReportListView"
        ''' <summary>
        ''' Unlike its neighbours, the value is not an "I"-prefixed interface name; it ends in
        ''' "DashboardViewName". Compare against this constant rather than building the expected
        ''' string.
        ''' </summary>
        Public Const DashboardViewName As String = "Act.UI.DashboardViewName"
        Public Const ContactDetailViewName As String = "Act.UI.IContactDetailView"
        Public Const ContactListViewName As String = "Act.UI.IContactListView"
        Public Const GroupDetailViewName As String = "Act.UI.IGroupDetailView"
        Public Const GroupListViewName As String = "Act.UI.IGroupListView"
        Public Const CompanyDetailViewName As String = "Act.UI.ICompanyDetailView"
        Public Const CompanyListViewName As String = "Act.UI.ICompanyListView"
        ''' <summary>
        ''' The calendar has a general name plus four variant names, so code that must react to any
        ''' calendar view has to test all five values.
        ''' </summary>
        Public Const CalendarViewName As String = "Act.UI.ICalendarView"
        Public Const CalendarViewDailyName As String = "Act.UI.ICalendarViewDaily"
        Public Const CalendarViewWorkWeekName As String = "Act.UI.ICalendarViewWorkWeek"
        Public Const CalendarViewWeeklyName As String = "Act.UI.ICalendarViewWeekly"
        Public Const CalendarViewMonthlyName As String = "Act.UI.ICalendarViewMonthly"
        Public Const TaskViewName As String = "Act.UI.ITaskView"
        ''' <summary>
        ''' Same text as the Case literal in both functions below. If this value changes, those
        ''' literals must change too, or the opportunity branch stops matching.
        ''' </summary>
        Public Const OpportunityViewName As String = "Act.UI.IOpportunityView"
        Public Const OpportunityDetailViewName As String = "Act.UI.IOpportunityDetailView"
        Public Const EmailViewName As String = "Act.UI.IEmailView"
        Public Const InternetServicesViewName As String = "Act.UI.IInternetServicesView"
        ''' <summary>
        ''' The only value outside the Act.UI namespace, and it uses a lower-case "i" prefix.
        ''' </summary>
        Public Const CustomViewName As String = "Gallanex.UI.iCustomView"
        Public Const HistoryListViewName As String = "Act.UI.IHistoryListView"
        Public Const NotesListViewName As String = "Act.UI.INotesListView"
        Public Const RelationListViewName As String = "Act.UI.IRelationListView"
    End Class

    ''' <summary>
    ''' English captions in singular and plural pairs, roughly one pair per entry in ACTViews. They
    ''' are fixed literals here, not read from any resource.
    ''' </summary>
    Public Class ACTMenuText
        Public Const ReportList As String = "Reports"
        Public Const Dashboard As String = "Dashboard"
        Public Const DashboardPlural As String = "Dashboards"
        Public Const Contact As String = "Contact"
        Public Const ContactPlural As String = "Contacts"
        Public Const ContactList As String = "Contact List"
        ''' <summary>
        ''' Plural list captions put the noun in the plural ("Contacts List"), not the word "List".
        ''' </summary>
        Public Const ContactListPlural As String = "Contacts List"
        Public Const Company As String = "Company"
        Public Const CompanyPlural As String = "Companies"
        Public Const CompanyList As String = "Company List"
        Public Const CompanyListPlural As String = "Companies List"
        Public Const Group As String = "Group"
        Public Const GroupPlural As String = "Groups"
        Public Const GroupList As String = "Group List"
        Public Const GroupListPlural As String = "Groups List"
        Public Const Opportunity As String = "Opportunity"
        Public Const OpportunityPlural As String = "Opportunities"
        Public Const OpportunityList As String = "Opportunity List"
        Public Const OpportunityListPlural As String = "Opportunities List"
        Public Const TaskList As String = "Task List"
        ''' <summary>
        ''' Here both words are pluralised ("Tasks Lists"), unlike the other list plurals.
        ''' </summary>
        Public Const TaskListPlural As String = "Tasks Lists"
        Public Const Calendar As String = "Calendar"
        Public Const CalendarPlural As String = "Calendars"
        ''' <summary>
        ''' For the calendar variants, email, internet services and custom, the plural equals the
        ''' singular. Code that picks a caption by count shows the same text for 1 and for 5.
        ''' </summary>
        Public Const CalendarDaily As String = "Daily"
        Public Const CalendarDailyPlural As String = "Daily"
        Public Const CalendarWorkWeek As String = "Work Week"
        Public Const CalendarWorkWeekPlural As String = "Work Week"
        Public Const CalendarWeekly As String = "Weekly"
        Public Const CalendarWeeklyPlural As String = "Weekly"
        Public Const CalendarMonthly As String = "Monthly"
        Public Const CalendarMonthlyPlural As String = "Monthly"
        Public Const Email As String = "Email View"
        Public Const EmailPlural As String = "Email View"
        ''' <summary>
        ''' Written without a space, unlike "Email View" above, so it cannot be split into words by
        ''' looking for spaces.
        ''' </summary>
        Public Const InternetServices As String = "InternetServices"
        Public Const InternetServicesPlural As String = "InternetServices"
        Public Const Custom As String = "Custom"
        Public Const CustomPlural As String = "Custom"
    End Class


#Region " ACT! Controller Programatic Calls "


    ''' <summary>
    ''' Opens a modal settings form for the opportunity list view and returns the text left in its
    ''' entity-name box. For example, with sViewName "Act.UI.IOpportunityView", sEntityPreference
    ''' "Caption" and sEntityText "Deals", the form opens and the box's final text is returned. For
    ''' any other view name, no form is shown and "" is returned.
    ''' </summary>
    Public Shared Function SetExtendedSettings(ByVal sViewName As String, _
                                               ByVal sEntityPreference As String, _
                                               ByVal sEntityText As String) As String
        ' Compared as exact strings with the Option Compare setting; under the default Binary
        ' mode, "act.ui.iopportunityview" goes to Case Else.
        Select Case sViewName
            Case "Act.UI.IOpportunityView"
                ' Using guarantees Dispose runs on every exit path, including the Return inside
                ' the block and an exception thrown from ShowDialog.
                Using MyframeExtendedSettings As New frmExtendedSettingsOLP
                    ' Called before ShowDialog, so the preference and text are handed over before
                    ' the form is displayed.
                    MyframeExtendedSettings.SetEntityName(sEntityPreference, sEntityText)
                    ' Blocks until the form closes. The DialogResult is not checked, so the box's
                    ' text is returned whether the user confirms or cancels.
                    MyframeExtendedSettings.ShowDialog()
                    ' A form shown with ShowDialog is hidden, not disposed, when it closes, so
                    ' txtEntityName can still be read here, before End Using disposes it.
                    Return MyframeExtendedSettings.txtEntityName.Text
                End Using
            ' An empty string here cannot be told apart from a dialog whose box was left empty;
            ' callers that need the difference must check sViewName themselves.
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Writes sEntityText under the key sEntityPreference in a Preferences_Impact store, for the
    ''' opportunity list view only. It keys on the same view name and takes the same preference/text
    ''' pair as SetExtendedSettings, so that function's return value fits sEntityText. Returns True
    ''' after the write completes, and False for other views or on any exception.
    ''' </summary>
    Public Shared Function SetExtendedSettingsValue(ByVal HostApplication As ActApplication, _
                                               ByVal HostFramework As ActFramework, _
                                             ByVal sViewName As String, _
                                              ByVal sEntityPreference As String, _
                                               ByVal sEntityText As String) As Boolean
        ' Same case-sensitive literal match as in SetExtendedSettings. Any other view, including a
        ' differently cased opportunity name, returns False without touching any store.
        Select Case sViewName
            Case "Act.UI.IOpportunityView"
                Try
                    ' The first argument is the Documents folder (SpecialFolder.Personal) followed
                    ' by a fixed relative folder. VB strings have no escape sequences, so the "\\"
                    ' stays as two backslashes and the path ends with a separator. For example,
                    ' <Documents> yields "<Documents>\Gallanex Impact
                    ' V4\\Gallanex.Views.OpportunityList\". The second argument is the workgroup
                    ' path of HostFramework's supplemental file manager, so a Nothing
                    ' HostFramework throws here and lands in the Catch.
                    Dim MyDataExtensionsSetting As Preferences_Impact = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.Views.OpportunityList\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
                    ' SetValue gets the same preference key and text that SetExtendedSettings
                    ' passes to its form.
                    MyDataExtensionsSetting.SetValue(sEntityPreference, sEntityText)
                    MyDataExtensionsSetting = Nothing

                    ' Reached only after both the constructor and SetValue return without
                    ' throwing, so True means the call completed, not that a stored value was read
                    ' back.
                    Return True
                Catch ex As Exception
                    ' Any exception, from building the path, constructing the store or SetValue,
                    ' becomes False and the exception is not kept. The caller cannot tell which
                    ' step failed.
                    Return False
                End Try
            Case Else
                ' Returns False without writing, which is indistinguishable from a failed write in
                ' the opportunity branch.
                Return False
        End Select
    End Function

#End Region


End Class
