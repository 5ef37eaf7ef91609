' Helpers on the partial Activities class that pick and launch an activity editor. GetEditStyle
' scans a rules table to decide whether an activity type uses the extended form or the host's
' standard dialog. EditActivityExtened finds or creates the extended sub-entity related to an
' activity and opens the extended edit form bound to it. InstallTemplates makes sure a calendar
' layout file exists, copying a template chosen from the activity name when it does not. Each
' function logs exceptions through LogError.
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework.MutableEntities
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.StatusBar
Imports Act.Framework.Files
Imports System.IO
Imports System.IO.Path
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Partial Public Class Activities
    ''' <summary>
    ''' Return values of GetEditStyle: Gallanex for an enabled matching rule, ACT otherwise.
    ''' </summary>
    Public Enum EditStyle
        ACT = 0
        Gallanex = 1
    End Enum

    ''' <summary>
    ''' Returns True only when a modal edit closes with OK. With no extended entity manager it falls
    ''' back to the host's standard activity dialog. In modeless mode it returns False at once while
    ''' the form stays open, so the result cannot signal a save there.
    ''' </summary>
    Friend Shared Function EditActivityExtened(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal Activity As Act.Framework.Activities.Activity, ByVal isNew As Boolean, ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean

        Try
            Dim NewMut As CustomSubEntityGallanex = Nothing
            Dim cel As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
            Dim r As DataRow = Nothing
            Dim bs As Object = Nothing
            Dim FrmActEntityEdit As frmSubEntityItemEditGallanexActivities = Nothing
            Dim PreferenceView As Preferences_View = Nothing
            Dim Imppref As Preferences_Impact = Nothing
            If cEntityManagerExtended Is Nothing Then
                If CommonPlugin.ACTAPP.UIActivityManager.EditActivity(Activity, False) = DialogResult.OK Then
                    Return True
                Else
                    Return False
                End If
            End If

            Dim EntityRef As Guid

            ' The first relation lookup for the activity id in the activity table is made with the
            ' final argument False; a Nothing result means no extended entity is linked yet.
            r = CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString(), EntityRef, ACTData.GALLANEX_EXTENDED_ACTIVITY, False)

            If r Is Nothing Then
                ' The new extended entity is tied to the current user's own contact record (as a
                ' one-item list) and to the activity.
                NewMut = CustomSubEntityRelations.setActivityExtenedEntity(HostFramework, EntityDataMode, cEntityManagerExtended, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord), Activity, cEntityManagerExtended, cEntityManagerRelation)

                ' Persists the new entity before the relation row is fetched again using its ID,
                ' this time with the final argument True.
                NewMut.Update()

                r = CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString(), NewMut.ID, ACTData.GALLANEX_EXTENDED_ACTIVITY, True)
            Else
                ' For an existing link, the ChildEntityID column holds the GUID of the extended
                ' entity to load.
                EntityRef = New Guid(r.Item("ChildEntityID").ToString)
                NewMut = CustomSubEntity.GetCustomSubEntityByGuid(EntityRef, cEntityManagerExtended)
            End If

            cel = Nothing
            ' The single entity is wrapped in a list and a BindingSource so the edit form can
            ' data-bind to it.
            cel = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(NewMut, cEntityManagerExtended)
            bs = New BindingSource
            bs.DataSource = cel

            ' Both preference objects read from the same per-user folder under Documents and from
            ' the workgroup supplemental file path.
            Dim apppref As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\"
            Dim Cworkgroup As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            PreferenceView = New Preferences_View(apppref, Cworkgroup, HostFramework.CurrentDatabase, ACTData.GALLANEX_EXTENDED_ACTIVITY, True, String.Empty)
            Imppref = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString)

            ' The activity type selects the skin name handed to the form.
            Dim ActivitySkinNamePreference As String = GetActivitySkinNamePreference(Activity.Type)

            FrmActEntityEdit = Nothing
            FrmActEntityEdit = New frmSubEntityItemEditGallanexActivities(CommonPlugin.ACTAPP, HostFramework, Activity, isNew, ACTData.GALLANEX_EXTENDED_ACTIVITY, cEntityManagerExtended, bs, NewMut, Nothing, Nothing, Nothing, PreferenceView, Imppref, Nothing, ActivitySkinNamePreference)
            If Not FrmActEntityEdit Is Nothing Then
                FrmActEntityEdit.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            End If
            ' Only the exact uppercase value "TRUE" opens the form modeless, and such a form is
            ' not disposed here; otherwise it is shown modally and disposed once closed.
            If Imppref.GetValue("MultipleEditFormsSwitch") = "TRUE" Then
                FrmActEntityEdit.Show()
            Else
                Dim EditResult As DialogResult = FrmActEntityEdit.ShowDialog()
                FrmActEntityEdit.Dispose()
                If EditResult = DialogResult.OK Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "EditActivityExtened")
        End Try
    End Function

    ''' <summary>
    ''' Returns DLYLayoutFileName unchanged if it exists; otherwise it copies a template there and
    ''' returns the path, or returns an empty string when no template is found. After an exception
    ''' it logs and returns Nothing.
    ''' </summary>
    Public Shared Function InstallTemplates(ByVal DLYLayoutFileName As String, ByVal ActivityName As String) As String
        Try
            If Not File.Exists(DLYLayoutFileName) Then
                Dim BTMLayoutFileName As String = String.Empty
                ' The bitmap goes beside the layout with the same base name and a .BMP extension,
                ' so Call.dly gets Call.BMP in the same folder.
                BTMLayoutFileName = Computer.JustPath(DLYLayoutFileName) & "\" & Computer.JustFileNameNoExt(DLYLayoutFileName) & ".BMP"
                Dim SourceDLYFile As String = Application.StartupPath & "\Plugins\Gallanex Computing\\CalendarTemplates\ToolkitExtended_Activity.dly"
                Dim SourceBTMFile As String = Application.StartupPath & "\Plugins\Gallanex Computing\g\CalendarTemplates\ToolkitExtended_Activity.bmp"
                ' Keywords are tested in order CALL, MEETING, TO-DO, VACATION, PERSONAL on the
                ' uppercased name, and the first match wins, so "Call about Meeting" uses the Call
                ' template.
                If ActivityName.ToUpper.Contains("CALL") Then
                    SourceDLYFile = Application.StartupPath & "\Plugins\Gallanex Computing\\CalendarTemplates\ToolkitExtended_Activity.Call.dly"
                    SourceBTMFile = Application.StartupPath & "\Plugins\Gallanex Computing\\CalendarTemplates\ToolkitExtended_Activity.Call.bmp"
                Else
                    If ActivityName.ToUpper.Contains("MEETING") Then
                        SourceDLYFile = Application.StartupPath & "\Plugins\Gallanex Computing\\CalendarTemplates\ToolkitExtended_Activity.Meeting.dly"
                        SourceBTMFile = Application.StartupPath & "\Plugins\Gallanex Computing\\CalendarTemplates\ToolkitExtended_Activity.Meeting.bmp"
                    Else
                        If ActivityName.ToUpper.Contains("TO-DO") Then
                            SourceDLYFile = Application.StartupPath & "\Plugins\Gallanex Computing\\CalendarTemplates\ToolkitExtended_Activity.To-Do.dly"
                            SourceBTMFile = Application.StartupPath & "\Plugins\Gallanex Computing\\CalendarTemplates\ToolkitExtended_Activity.To-Do.bmp"
                        Else
                            If ActivityName.ToUpper.Contains("VACATION") Then
                                SourceDLYFile = Application.StartupPath & "\Plugins\Gallanex Computing\\CalendarTemplates\ToolkitExtended_Activity.Vacation.dly"
                                SourceBTMFile = Application.StartupPath & "\Plugins\Gallanex Computing\\CalendarTemplates\ToolkitExtended_Activity.Vacation.bmp"
                            Else

                                If ActivityName.ToUpper.Contains("PERSONAL") Then
                                    SourceDLYFile = Application.StartupPath & "\Plugins\Gallanex Computing\\CalendarTemplates\ToolkitExtended_Activity.Personal_Activity.dly"
                                    SourceBTMFile = Application.StartupPath & "\Plugins\Gallanex Computing\\CalendarTemplates\ToolkitExtended_Activity.Personal_Activity.bmp"
                                Else
                                    SourceDLYFile = Application.StartupPath & "\Plugins\Gallanex Computing\\CalendarTemplates\ToolkitExtended_Activity.dly"
                                    SourceBTMFile = Application.StartupPath & "\Plugins\Gallanex Computing\\CalendarTemplates\ToolkitExtended_Activity.bmp"
                                End If
                            End If
                        End If
                    End If
                End If
                ' File.Copy does not overwrite; if a bitmap of that name already exists, the copy
                ' throws, the error is logged, and Nothing is returned even though the layout was
                ' copied.
                If File.Exists(SourceDLYFile) Then
                    File.Copy(SourceDLYFile, DLYLayoutFileName)
                    If File.Exists(SourceBTMFile) Then
                        File.Copy(SourceBTMFile, BTMLayoutFileName)
                    End If
                    Return DLYLayoutFileName
                Else
                    ' If the type-specific layout is missing, the generic layout is copied without
                    ' any bitmap.
                    SourceDLYFile = Application.StartupPath & "\Plugins\Gallanex Computing\\CalendarTemplates\ToolkitExtended_Activity.dly"
                    If File.Exists(SourceDLYFile) Then
                        File.Copy(SourceDLYFile, DLYLayoutFileName)
                        Return DLYLayoutFileName
                    Else
                        Return String.Empty
                    End If
                End If
            Else
                Return DLYLayoutFileName
            End If
        Catch ex As Exception
            LogError.Write(ex, "InstallTemplates")
        End Try
    End Function


    ''' <summary>
    ''' The first Rules row whose Column2 equals the type name, ignoring case, decides the style;
    ''' its isEnabled value chooses Gallanex or ACT. Rows with a null Column2 are skipped. No match,
    ''' or any exception such as a missing Rules table, gives ACT, so "Meeting" with isEnabled True
    ''' returns Gallanex for "MEETING".
    ''' </summary>
    Public Shared Function GetEditStyle(ByVal odsTypesEditForms As DataSet, ByVal ActivityTypeName As String) As EditStyle

        Try
            For Each r As DataRow In odsTypesEditForms.Tables("Rules").Rows
                If Not r.Item("Column2") Is DBNull.Value Then
                    If r.Item("Column2").ToString.ToUpper = ActivityTypeName.ToString.ToUpper Then
                        If r.Item("isEnabled") = True Then
                            Return EditStyle.Gallanex
                        Else
                            Return EditStyle.ACT
                        End If
                    End If
                End If
            Next
            Return EditStyle.ACT
        Catch ex As Exception
            LogError.Write(ex, "GetEditStyle")
        End Try
        Return EditStyle.ACT
    End Function
End Class
