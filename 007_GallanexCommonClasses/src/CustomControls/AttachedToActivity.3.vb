' Refreshes the embedded task list so it shows the activities under the entity that is current in
' the binding source. A chain of guards stops the refresh early: narrow split view, a closed form,
' no current entity, or a disabled control. If the extended custom tables are missing, the user is
' asked whether to install them. The task list then gets its parent entity ID and name and a
' status mode, and is reloaded; any exception is logged rather than raised.
#Region " Imports "

Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework
Imports Gallanex.Common.Utilities

#End Region

Namespace CustomControls
    Partial Public Class AttachedToActivity
        Inherits System.Windows.Forms.UserControl

        Private Sub RefreshUI(ByVal sender As Object)

            Try

                ' Only outside frmSubEntityItemEditGallanex does it look up the
                ' usrSubEntityItemEditGallanex control by name, and that control's narrow split
                ' mode suppresses the refresh.
                If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex = False Then
                    Dim usr As usrSubEntityItemEditGallanex = ACTAPPFunctions.FindControlByName("usrSubEntityItemEditGallanex", Me.ParentForm)
                    If usr IsNot Nothing Then
                        If usr.SplitContainerViewMode = SplitterMode.Narrow Then
                            Exit Sub
                        End If
                    End If
                End If

                ' The three guards must pass in this order, since EntityBindingSource.Current is
                ' read only after the source itself is known to exist.
                If Not FormOpen Then Exit Sub
                If EntityBindingSource Is Nothing Then Exit Sub
                If EntityBindingSource.Current Is Nothing Then Exit Sub ''unable to refresh the entity manager grid

                If Me.Enabled = True Then
                    If Not CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework) Then
                        Dim result As Boolean = MessageBox.Show("Could not list activities because activity tracking is not enabled." _
                         & vbCr & vbCr & "Enable activity tracking now?", "Gallanex.UI.Impact.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes
                        ' On Yes, the tables are installed and the refresh goes on without
                        ' checking them again.
                        If result Then
                            Try
                                ' Preferences are read from a Gallanex folder under My Documents
                                ' and from the workgroup path of the host's supplemental file
                                ' manager.
                                Dim pref As New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
                                CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework, Nothing, pref, Nothing, False, False)
                            Catch ex As Exception
                                ' A failed setup is logged and reported, and the refresh is skipped.
                                LogError.Write(ex, "ExtendedCustomTablesInstalled")
                                MessageBox.Show("Activity tracking could not be enabled.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End Try
                        Else
                            ' Declining disables the control, so later calls leave through the
                            ' Else branch until something enables it again.
                            Me.Enabled = False
                            Exit Sub
                        End If
                    End If
                Else
                    Exit Sub
                End If

                If EntityManager Is Nothing Then
                    ' The catch below logs this exception instead of passing it to the caller.
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If



                ''Activities Under Entity (Task List)
                UsrViewTaskList.ParentEntityID = EntityBindingSource.Current.ID
                ' The cast expects a manager of CustomSubEntityGallanex; any other type throws and
                ' is logged below.
                UsrViewTaskList.ParentEntityName = CType(EntityManager, CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name

                ' An ACTUsersColumns value not matching one of the three captions leaves
                ' ActivityStatusMode as it was.
                Select Case ACTUsersColumns
                    Case "All Activities"
                        Me.UsrViewTaskList.ActivityStatusMode = ActivityStatusMode.AllActivities
                    Case "Open Activities"
                        Me.UsrViewTaskList.ActivityStatusMode = ActivityStatusMode.OpenActivities
                    Case "Cleared Activities with History"
                        Me.UsrViewTaskList.ActivityStatusMode = ActivityStatusMode.ClearedActivitieswithHistory
                End Select

                ' Runs only after the parent ID, name and mode are set, so the reload uses all
                ' three.
                UsrViewTaskList.RefreshTaskListOnly()

            Catch ex As Exception
                LogError.Write(ex, "RefreshUI")
            End Try

        End Sub
    End Class
End Namespace
