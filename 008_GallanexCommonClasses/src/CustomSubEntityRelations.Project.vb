Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views

''' <summary>
''' The project-link calls without a relation manager (and TrackActivityIntoProject without an
''' application mode), as 008's version of this class has them and the views call them: the
''' relation manager is looked up by its table name.
''' </summary>
Partial Public Class CustomSubEntityRelations

    Public Shared Function isActivityAttachedToProject(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework _
                                                        , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                                        , ByVal Activity As Activity _
                                                        , ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Dim EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
        Return isActivityAttachedToProject(HostApplication, HostFramework, EntityDataMode, Activity, EntityManagerProject, EntityManagerRelation)
    End Function

    Public Shared Function getProjectSubEntity(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework _
                                    , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                    , ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                    , ByVal Activity As Activity) As CustomSubEntityGallanex
        Try
            ' AndAlso skips the relation lookup when there is no project manager. Both that case
            ' and an unlinked activity return Nothing.
            If (EntityManagerProject IsNot Nothing) AndAlso (isActivityAttachedToProject(HostApplication, HostFramework, EntityDataMode, Activity, EntityManagerProject)) Then
                Return getProjectActitityIsAttachedTo(HostFramework, EntityDataMode, Activity.ActivityId, EntityManagerProject)
            End If
            Return Nothing
        Catch ex As Exception
            ' After an exception the error is logged and the result is Nothing.
            LogError.Write(ex, "getProjectSubEntity")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Shows the project picker only when the activity has no project link yet, and links the
    ''' first picked project. Returns True when the activity has a project link afterwards.
    ''' </summary>
    Public Shared Function TrackActivityIntoProject(ByVal HostApplication As Object, ByVal HostFramework As ActFramework _
                                        , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                        , ByVal Activity As Activity _
                                        , ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                        , ByVal Preferences As Preferences_Impact) As Boolean
        ' The lookup always uses PushNew and passes no project, whatever EntityDataMode was given.
        Dim drowRelation As DataRow = getActivityAttachedToProject(HostFramework, GallanexEnumorators.EntityDataMode.PushNew, Activity, Nothing, Nothing)

        If drowRelation Is Nothing Then
            Dim frmEntityPicker As New frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CUSTOM, EntityManagerProject.ManagedEntity.Name, Nothing, False, GallanexEnumorators.HostApplicationType.Application)
            Dim frmEntityPickerDialogResult As DialogResult = frmEntityPicker.ShowDialog

            If frmEntityPickerDialogResult = DialogResult.OK Then
                ' Only the first selected entity is linked to the activity.
                drowRelation = setActivityAttachedToProject(HostFramework, EntityDataMode, Activity, frmEntityPicker.SelectedEntityList(0).ID, EntityManagerProject.ManagedEntity.Name)
            ElseIf frmEntityPickerDialogResult = DialogResult.Abort Then
                MessageBox.Show("Not implemented at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            frmEntityPicker.Dispose()
        End If
        Return drowRelation IsNot Nothing
    End Function

End Class
