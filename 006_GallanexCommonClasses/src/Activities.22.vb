' Opens an activity, or an activity template, in an extended edit form backed by a custom
' sub-entity record tied to that activity. The form also loads a per-type ".dly" layout file. Each
' EditActivityExtened call follows the same path: find or create the sub-entity, wrap it in a
' one-item entity list, bind it through a BindingSource, build the preference objects, then
' construct the form. The shared "MultipleEditFormsSwitch" preference decides whether the form
' opens modeless, which returns False at once, or modal, which returns True only on OK.
' InstallTemplates copies a master layout when a type's ".dly" file is absent. GetEditStyle picks
' ACT, Impact or Mobile styling from a rules DataSet, and CenterForm positions a form over a
' parent or the current screen.
#Region "Imports"

Imports System.IO
Imports System.Drawing
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.Utilities
Imports Act.Framework.Activities
Imports Act.Framework.About
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit
Imports System.Net.Mail
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Data
Imports GeoTimeZone
Imports System.Globalization
Imports System.Web
Imports System.Windows.Forms
Imports Act.Shared.ComponentModel

#End Region 'Imports

Partial Public Class Activities
    ''' <summary>
    ''' ACT, Impact and Mobile take the implicit values 0, 1 and 2. They are the only styles the
    ''' methods here compare against or return.
    ''' </summary>
    Enum EditStyle As Integer
        ACT
        Impact
        Mobile
        ' Styles the views name that no folder declares; new values, none equal to an existing
        ' member's, so EditActivity gives them to the extended edit form (its Case Else).
        Modal = 3
        Classic = 4
        AllFields = 5
        [Default] = 6
        AllTabs = 7
        [New] = 8
        NewNoCustom = 9
        notshow = 10
        [ReadOnly] = 11
        Impact_DefaultBlank = 12
        Dialog = 13
        Simple = 14
        ES_FULL_DIALOG = 15
        New_Window = 16
        New_Inline = 17
        AddNewSlim = 18
        [Private] = 19
        Modeless = 20
        Form = 21
        Dialogue = 22
        ' Script's names: Standard is ACT's own dialog; ExtendedOld, the extended form mobile use gets.
        Standard = ACT
        ExtendedOld = 23
    End Enum
    Public Delegate Sub EventHandlerEntity(ByVal Activity As Act.Framework.Activities.Activity)
    ''' <summary>
    ''' Edits a template instead of an existing activity, so there is no relation row to look up and
    ''' a sub-entity is built from the template. Returns True for a Nothing template or an OK from
    ''' the modal form. Returns False for a modeless open, a cancel, or any logged failure.
    ''' </summary>
    Public Shared Function EditActivityExtened(ByRef ActApplication As Act.UI.ActApplication,
                                      ByVal HostFramework As ActFramework,
                                      ByVal EntityDataMode As GallanexEnumorators.EntityDataMode,
                                      ByVal cActivityTemplate As Act.Framework.Activities.ActivityTemplate,
                                      ByVal isNew As Boolean,
                                      cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                      cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                      ByVal EditStyle As EditStyle) As Boolean
        Try

            ' A missing template counts as nothing to edit and is reported as success.
            If cActivityTemplate Is Nothing Then Return True
            ' An unalarmed template is given LeadMinutes -1 before the form reads it, replacing
            ' any lead time it carried.
            If cActivityTemplate.IsAlarmed = False Then cActivityTemplate.LeadMinutes = -1
            Dim SubEntityActivityExtended As Gallanex.Common.Classes.CustomSubEntityGallanex = Nothing
            Dim dr As DataRow = Nothing
            ' dr is never assigned in this overload, so this block runs on every call. The
            ' sub-entity is created for the current user's own contact record and saved with
            ' Update before the entity list is built from it.
            If dr Is Nothing Then 'create sub entity if it doesn't already exist so the user can change these defaults.
                Try

                    SubEntityActivityExtended = CustomSubEntityRelations.setActivityExtenedEntity(ActApplication, HostFramework, EntityDataMode, cEntityManagerExtended, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord), cActivityTemplate, cEntityManagerExtended, cEntityManagerRelation)

                    If SubEntityActivityExtended IsNot Nothing Then
                        SubEntityActivityExtended.Update()
                    End If
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "EditActivityExtened:dr Is Nothing")
                End Try
            End If

            Dim cEntityListActivityExtened As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
            ' If creation failed above, SubEntityActivityExtended is still Nothing here and is
            ' passed on as it is.
            cEntityListActivityExtened = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityAsCustomEntityList(SubEntityActivityExtended, cEntityManagerExtended)

            Dim EntityBindingSource As New System.Windows.Forms.BindingSource
            EntityBindingSource.DataSource = cEntityListActivityExtened

            Dim PreferenceFolderPref As String = ""
            Dim PreferenceFolderWorkgroup As String = ""
            Dim PreferenceView As Preferences_View = Nothing
            Dim PreferenceImpact As Preferences_Impact = Nothing
            Dim ControlFileName As String = String.Empty
            Try
                ' The personal preference folder is the preference path plus the support folder
                ' plus "Gallanex.UI.Toolkit\". The workgroup folder comes from ACT's supplemental
                ' file manager.
                PreferenceFolderPref = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\"
                PreferenceFolderWorkgroup = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                PreferenceView = New Preferences_View(PreferenceFolderPref, PreferenceFolderWorkgroup, HostFramework.CurrentDatabase, ACTData.GALLANEX_EXTENDED_ACTIVITY, True, String.Empty)
                PreferenceImpact = New Gallanex.Common.Classes.Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\",
                                                                               HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                ' The layout file is named after the activity type, with spaces turned into
                ' underscores and invalid characters stripped. For example, type "Phone Call" on a
                ' desktop gives "<shared folder>\CALENDAR\Phone_Call.dly".
                If EditStyle = EditStyle.Mobile Then
                    ControlFileName = PreferenceImpact.PreferenceFolderShared & "\CALENDARMOBILE\" & Gallanex.Common.Utilities.Strings.StripInvalidCharacters(cActivityTemplate.Type.Name.ToString.Replace(" ", "_"), "") & ".dly"
                Else
                    ControlFileName = PreferenceImpact.PreferenceFolderShared & "\CALENDAR\" & Gallanex.Common.Utilities.Strings.StripInvalidCharacters(cActivityTemplate.Type.Name.ToString.Replace(" ", "_"), "") & ".dly"
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "EditActivityExtened:sPreferenceFolder")
            End Try

            ' If construction throws, oEntityDialog stays Nothing. The Show or ShowEntityDialog
            ' call below then throws, the error is logged, and the method ends at Return False.
            Dim oEntityDialog As frmSubEntityItemEditGallanexActivities = Nothing
            Try
                oEntityDialog = New frmSubEntityItemEditGallanexActivities(ActApplication, HostFramework, cActivityTemplate, isNew, ACTData.GALLANEX_EXTENDED_ACTIVITY, cEntityManagerExtended, EntityBindingSource, SubEntityActivityExtended, Nothing, Nothing, Nothing, PreferenceView, PreferenceImpact, Nothing, ControlFileName)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "EditActivityExtened:frmSubEntityItemEditGallanexActivities")
            End Try


            ' If building the preferences failed above, PreferenceImpact is Nothing and the
            ' form is shown modally.
            If PreferenceImpact IsNot Nothing AndAlso PreferenceImpact.GetValue("MultipleEditFormsSwitch") = "TRUE" Then
                ' In the modeless branch the form outlives this call, so it is not disposed here
                ' and no dialog result exists yet. False is returned immediately.
                Try
                    oEntityDialog.Show(ActApplication)
                    Return False
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "EditActivityExtened:oEntityDialog.ShowDialog=TRUE")
                End Try


            Else

                Try
                    oEntityDialog.StartPosition = FormStartPosition.CenterScreen
                    ' Only DialogResult.OK counts as a saved edit; any other result returns False.
                    If oEntityDialog.ShowEntityDialog = Windows.Forms.DialogResult.OK Then
                        Return True
                    Else
                        Return False
                    End If

                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "EditActivityExtened:oEntityDialog.ShowDialog")
                Finally
                    ' Finally runs after either Return above, so the modal form is disposed on
                    ' every exit, including OK.
                    If oEntityDialog IsNot Nothing Then oEntityDialog.Dispose()
                End Try
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "EditActivityExtened")
        End Try
        ' Reached only after an exception has been logged in one of the branches above.
        Return False
    End Function
    ''' <summary>
    ''' Centers frm over the parent's client area in screen coordinates when a parent is given.
    ''' Otherwise it centers frm in the working area of the screen that holds frm's current
    ''' location.
    ''' </summary>
    Public Shared Sub CenterForm(ByVal frm As Form, Optional parent As Form = Nothing)
        Dim bounds As Rectangle
        If parent IsNot Nothing Then
            bounds = parent.RectangleToScreen(parent.ClientRectangle)
        Else
            ' Screen.FromPoint chooses the monitor from frm's present top-left corner, so a form
            ' still at its default location is centered on whichever screen that point falls on.
            bounds = Screen.FromPoint(frm.Location).WorkingArea
        End If
        ' Integer division keeps the position whole. For example, bounds Left 100 and Width 800
        ' with a form 300 wide gives x = 100 + 500 \ 2 = 350. A form wider than the bounds gets a
        ' negative offset and starts left of the bounds.
        Dim x = bounds.Left + (bounds.Width - frm.Width) \ 2
        Dim y = bounds.Top + (bounds.Height - frm.Height) \ 2
        frm.Location = New Point(x, y)
    End Sub
    ''' <summary>
    ''' Opens an existing activity. The sub-entity is found through its relation row, or created and
    ''' linked when none exists. If the extended entity type cannot be resolved, ACT's own activity
    ''' dialog is used instead. The return value follows the same rules as the template overload.
    ''' </summary>
    Friend Shared Function EditActivityExtened(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal Activity As Act.Framework.Activities.Activity, ByVal isNew As Boolean, ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EditStyle As EditStyle) As Boolean
        Try
            ' A missing activity is treated as nothing to edit and reported as success.
            If Activity Is Nothing Then Return True

            ' Managers passed in as Nothing are looked up by entity name, so callers may pass
            ' Nothing for either one.
            If cEntityManagerExtended Is Nothing Then cEntityManagerExtended = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            If cEntityManagerRelation Is Nothing Then cEntityManagerRelation = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            Dim SubEntityActivityExtended As Gallanex.Common.Classes.CustomSubEntityGallanex = Nothing
            ' A Nothing manager after the lookup means the extended entity is unavailable, so
            ' ACT's standard dialog handles the edit and True means the user pressed OK.
            If cEntityManagerExtended Is Nothing Then
                If HostApplication.UIActivityManager.EditActivity(Activity, False) = DialogResult.OK Then
                    Return True
                Else
                    Return False
                End If
            Else
                Dim dr As DataRow = Nothing

                Try
                    ' If the lookup throws, the error is logged and the method returns False
                    ' without creating a linked record.
                    dr = CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, Nothing, ACTData.GALLANEX_EXTENDED_ACTIVITY, False)
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "EditActivityExtened:GetRelationRow")
                    Return False
                End Try

                If dr Is Nothing Then 'create sub entity if it doesn't already exist so the user can change these defaults.
                    Try
                        SubEntityActivityExtended = CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, cEntityManagerExtended, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord), Activity, cEntityManagerExtended, cEntityManagerRelation)

                        If SubEntityActivityExtended IsNot Nothing Then
                            SubEntityActivityExtended.Update()
                        End If
                        ' After creating the record, the relation row is fetched again using the
                        ' new sub-entity's ID, this time with the final flag True. If
                        ' setActivityExtenedEntity returned Nothing, reading .ID throws and the
                        ' error is logged. SubEntityActivityExtended then stays Nothing, and the
                        ' next block tries to create the record again.
                        dr = CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, SubEntityActivityExtended.ID, ACTData.GALLANEX_EXTENDED_ACTIVITY, True)
                    Catch ex As Exception
                        Gallanex.Common.Utilities.LogError.Write(ex, "EditActivityExtened:dr Is Nothing")
                    End Try

                Else

                    Try
                        ' ChildEntityID must hold a Guid string. If it does not parse, or the
                        ' lookup fails, the error is logged and the block below creates a
                        ' replacement sub-entity.
                        SubEntityActivityExtended = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(dr.Item("ChildEntityID").ToString), cEntityManagerExtended)
                    Catch ex As Exception
                        Gallanex.Common.Utilities.LogError.Write(ex, "EditActivityExtened:dr NOT Nothing")
                    End Try

                End If
                ' This check covers both a link whose child record could not be loaded and a
                ' creation attempt above that produced nothing.
                If SubEntityActivityExtended Is Nothing Then 'create sub entity if it doesn't already exist so the user can change these defaults.
                    Try
                        SubEntityActivityExtended = CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, cEntityManagerExtended, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord), Activity, cEntityManagerExtended, cEntityManagerRelation)

                        If SubEntityActivityExtended IsNot Nothing Then
                            SubEntityActivityExtended.Update()
                        End If
                        dr = CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, SubEntityActivityExtended.ID, ACTData.GALLANEX_EXTENDED_ACTIVITY, True)
                    Catch ex As Exception
                        Gallanex.Common.Utilities.LogError.Write(ex, "EditActivityExtened:SubEntityActivityExtended Is Nothing")
                    End Try
                End If

                Dim cEntityListActivities As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                Try
                    ' The form binds to a one-item list instead of the entity itself. If the
                    ' sub-entity is still Nothing, that value goes to the list builder and any
                    ' resulting error is logged.
                    cEntityListActivities = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityAsCustomEntityList(SubEntityActivityExtended, cEntityManagerExtended)
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "EditActivityExtened:cEntityListActivities")
                End Try

                Dim EntityBindingSource As New System.Windows.Forms.BindingSource
                Try
                    EntityBindingSource.DataSource = cEntityListActivities
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "EditActivityExtened:EntityBindingSource")
                End Try


                Dim PreferenceFolderPref As String = ""
                Dim PreferenceFolderWorkgroup As String = ""
                Dim PreferenceView As Preferences_View = Nothing
                Dim PreferenceImpact As Preferences_Impact = Nothing
                Dim ControlFileName As String = ""
                Try
                    PreferenceFolderPref = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\"
                    PreferenceFolderWorkgroup = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    PreferenceView = New Preferences_View(PreferenceFolderPref, PreferenceFolderWorkgroup, HostFramework.CurrentDatabase, ACTData.GALLANEX_EXTENDED_ACTIVITY, True, String.Empty)
                    PreferenceImpact = New Gallanex.Common.Classes.Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\",
                                                                                           HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                    ' The file name is built the same way as in the template overload: Mobile
                    ' style reads from CALENDARMOBILE, and every other style reads from CALENDAR.
                    If EditStyle = EditStyle.Mobile Then
                        ControlFileName = PreferenceImpact.PreferenceFolderShared & "\CALENDARMOBILE\" & Gallanex.Common.Utilities.Strings.StripInvalidCharacters(Activity.Type.Name.ToString.Replace(" ", "_"), "") & ".dly"
                    Else
                        ControlFileName = PreferenceImpact.PreferenceFolderShared & "\CALENDAR\" & Gallanex.Common.Utilities.Strings.StripInvalidCharacters(Activity.Type.Name.ToString.Replace(" ", "_"), "") & ".dly"
                    End If
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "EditActivityExtened:sPreferenceFolder")
                End Try

                Dim oEntityDialog As frmSubEntityItemEditGallanexActivities = Nothing
                ' This construction has no local Try, so a failure here goes to the outer handler
                ' and the method returns False.
                oEntityDialog = New frmSubEntityItemEditGallanexActivities(HostApplication, HostFramework, Activity, isNew, ACTData.GALLANEX_EXTENDED_ACTIVITY, cEntityManagerExtended, EntityBindingSource, SubEntityActivityExtended, Nothing, Nothing, Nothing, PreferenceView, PreferenceImpact, Nothing, ControlFileName)
                ' The form is made resizable here, unlike in the template overload.
                oEntityDialog.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable

                ' If building the preferences failed, PreferenceImpact is Nothing and this call
                ' throws. The outer handler then logs it and returns False without showing any
                ' form.
                If PreferenceImpact.GetValue("MultipleEditFormsSwitch") = "TRUE" Then
                    ' The modeless form is owned by the host window, stays open after this
                    ' returns, and is not disposed here.
                    oEntityDialog.Show(HostApplication)
                    Return False
                Else
                    Try
                        ' The comparison is evaluated before Finally disposes the form, so the
                        ' result reflects the dialog's outcome.
                        Return oEntityDialog.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK
                    Finally
                        oEntityDialog.Dispose()
                    End Try
                End If

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "EditActivityExtened")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Returns a path to an existing or newly copied layout file, or String.Empty when no master
    ''' template exists. Returns Nothing when an exception was logged, so callers can tell those
    ''' three outcomes apart.
    ''' </summary>
    Public Shared Function InstallTemplates(ByVal DLYLayoutFileName As String, ByVal ActivityName As String) As String
        Try
            ' An existing file is returned untouched, so layouts the user has customized are never
            ' replaced.
            If File.Exists(DLYLayoutFileName) = False Then 'the template file is not there so create it from Template in Gallanex Software significant file folder
                Dim TemplateFile As String = String.Empty
                If Gallanex.Common.Utilities.Computer.isMobile() Then
                    ' Mobile computers first try the mobile master template from the plugin's
                    ' CalendarTemplates folder under the application startup path.
                    TemplateFile = Application.StartupPath & "\\Plugins\Gallanex Computing\CalendarTemplates\_masterActivityMobile.dly"
                Else
                    TemplateFile = Application.StartupPath & "\\Plugins\Gallanex Computing\CalendarTemplates\_masterActivity.dly"
                End If
                If File.Exists(TemplateFile) Then
                    'create the directory if it doesn't exist
                    If System.IO.Directory.Exists(Gallanex.Common.Utilities.Computer.JustPath(DLYLayoutFileName)) = False Then
                        ' The target folder is created first because File.Copy does not create
                        ' missing directories.
                        System.IO.Directory.CreateDirectory(Gallanex.Common.Utilities.Computer.JustPath(DLYLayoutFileName))
                    End If
                    ' File.Copy is called without overwrite, which is valid here because the
                    ' destination was just found not to exist.
                    File.Copy(TemplateFile, DLYLayoutFileName)
                    Return DLYLayoutFileName
                Else
                    ' When the first master is missing, the desktop master is tried, so a mobile
                    ' computer falls back to the desktop layout. On a desktop this repeats the
                    ' same check.
                    TemplateFile = Application.StartupPath & "\\Plugins\Gallanex Computing\CalendarTemplates\_masterActivity.dly"
                    If File.Exists(TemplateFile) Then
                        'create the directory if it doesn't exist
                        If System.IO.Directory.Exists(Gallanex.Common.Utilities.Computer.JustPath(DLYLayoutFileName)) = False Then
                            System.IO.Directory.CreateDirectory(Gallanex.Common.Utilities.Computer.JustPath(DLYLayoutFileName))
                        End If
                        File.Copy(TemplateFile, DLYLayoutFileName)
                        Return DLYLayoutFileName
                    Else
                        Return String.Empty
                    End If
                End If

            Else
                Return DLYLayoutFileName

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "InstallTemplates")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Mobile computers always get Mobile, whatever the rules say. Otherwise the first row of the
    ''' "Rules" table whose Column2 matches the type name, ignoring case, decides between Impact
    ''' (isEnabled True) and ACT.
    ''' </summary>
    Public Shared Function GetEditStyle(odsTypesEditForms As DataSet, ActivityTypeName As String) As EditStyle
        Try
            If Gallanex.Common.Utilities.Computer.isMobile Then Return EditStyle.Mobile
            ' A missing "Rules" table or a Nothing DataSet throws. The error is logged and ACT is
            ' returned.
            For Each dr As DataRow In odsTypesEditForms.Tables("Rules").Rows
                ' Rows with a null Column2 are skipped and never match any type.
                If dr.Item("Column2") Is DBNull.Value = False Then
                    ' Both sides are upper-cased, so a Column2 of "meeting" matches type
                    ' "Meeting". If that row has isEnabled True, the result is Impact.
                    If dr.Item("Column2").ToString.ToUpper = ActivityTypeName.ToString.ToUpper Then
                        If dr.Item("isEnabled") = True Then
                            Return EditStyle.Impact
                        Else
                            Return EditStyle.ACT
                        End If
                    End If
                End If
            Next
            ' No matching row means the activity type keeps ACT's standard editing.
            Return EditStyle.ACT
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetEditStyle")
        End Try
        Return EditStyle.ACT
    End Function
End Class
