' Code-behind for an activity sub-entity edit form that ties a bound custom entity item to an Act
' activity, or to a template when no activity exists. FieldCalculationType classifies a field by
' scanning the cached math-function formulas for this entity. The binding-source and validation
' handlers rethrow changes as this form's own events. SaveChanges validates, lets listeners
' cancel, pushes control values and contact lists into the activity, checks times, then updates
' the bound item and the activity in that order.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Enums
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Act.Framework.MutableEntities

Partial Public Class frmSubEntityItemEditGallanexActivities
    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex




    ''' <summary>
    ''' Returns 1 if an active, field-changed formula reads the field, 0 if its result field names
    ''' the field, -9 or -8 for the same matches in other rows, and -1 when nothing matches or the
    ''' field is unknown.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer

        Try

            ' Loaded lazily once and reused on later calls, so formula edits made after the first
            ' call are not seen by this form.
            If oDSMathFunctions Is Nothing Then oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
            Dim Field As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, EntityManager)

            If Not Field Is Nothing Then


                ' Starts at -1 so that "no match" is distinguishable from the 1 and 0 codes.
                Dim iTmp As Integer = -1
                For Each r As DataRow In oDSMathFunctions.Tables(0).Rows

                    ' Within one row the ResultField tests run after the Formula tests, so a field
                    ' that is both read and written by a formula ends as 0. For example, Formula
                    ' "x.Amount*2" with ResultField "Amount" gives 1 and then 0.
                    If r.Item("Active") = True And r.Item("ActiveFieldChanged") = True Then

                        If Field.Alias = Nothing Then
                            ' Formula matches need a leading dot, so "x.Amount" matches Amount but
                            ' plain "Amount" does not.
                            If r.Item("Formula").ToUpper().indexof("." & Field.DisplayName.ToUpper().Trim) <> -1 Then iTmp = 1

                            If r.Item("Formula").ToUpper().indexof("." & Field.ColumnName.ToUpper().Trim) <> -1 Then iTmp = 1

                            ' ResultField is matched as a substring without a dot, so field
                            ' "Total" also matches a ResultField of "SubTotal".
                            If r.Item("resultfield").toupper.indexof(Field.DisplayName.ToUpper().Trim) <> -1 Then iTmp = 0

                            If r.Item("ResultField").ToUpper().indexof(Field.ColumnName.ToUpper().Trim) <> -1 Then iTmp = 0
                        Else
                            If r.Item("Formula").ToUpper().indexof("." & Field.Alias.ToUpper().Trim) <> -1 Then iTmp = 1

                            If r.Item("Formula").ToUpper().indexof("." & Field.DisplayName.ToUpper().Trim) <> -1 Then iTmp = 1

                            If r.Item("Formula").ToUpper().indexof("." & Field.ColumnName.ToUpper().Trim) <> -1 Then iTmp = 1

                            If r.Item("ResultField").ToUpper().indexof(Field.Alias.ToUpper().Trim) <> -1 Then iTmp = 0

                            If r.Item("ResultField").ToUpper().indexof(Field.DisplayName.ToUpper().Trim) <> -1 Then iTmp = 0

                            If r.Item("ResultField").ToUpper().indexof(Field.ColumnName.ToUpper().Trim) <> -1 Then iTmp = 0

                        End If

                    Else

                        ' Other rows only fill in a code while nothing has been found yet. A later
                        ' active row can still overwrite -9 or -8 with 1 or 0.
                        If iTmp = -1 Then
                            If r.Item("Formula").ToUpper().indexof("." & Field.DisplayName.ToUpper().Trim) <> -1 Then iTmp = -9

                            If r.Item("ResultField").ToUpper().indexof(Field.DisplayName.ToUpper().Trim) <> -1 Then iTmp = -8

                        End If

                    End If


                Next

                ' Rows are not short-circuited, so the value comes from the last row that matched.
                Return iTmp

            Else
                Return -1
            End If

        Catch ex As Exception
        End Try
        ' Reached only when an exception was swallowed above, so lookup or data errors read as "no
        ' calculation".
        Return -1

    End Function

#Region " DataSource Events "

    Private Sub _EntityBindingSource_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError
        Dim asdf As String = "D"
    End Sub

    Private Sub _EntityBindingSource_DataMemberChanged(sender As Object, e As EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim asdf As String = "D"
    End Sub

    Private Sub _EntityBindingSource_CurrentItemChanged(sender As Object, e As System.EventArgs) Handles _EntityBindingSource.CurrentItemChanged
        ' Passes the new current row together with the parent item and manager, so handlers can
        ' reach the whole sub-entity context.
        Dim CustomEntityEvent As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentSubItemChanged(EntityBindingSource.Current, CustomEntityEvent)
    End Sub

    ''' <summary>
    ''' Public and declared without Handles, so it only fires for controls whose Validating event is
    ''' wired to it elsewhere.
    ''' </summary>
    Public Sub cControl_Validating(sender As Object, e As EventArgs)
        Dim CustomEntityEvent As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidating(sender, CustomEntityEvent)
    End Sub

    Public Sub cControl_Validated(sender As Object, e As EventArgs)
        Dim CustomEntityEvent As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidating(sender, CustomEntityEvent)
    End Sub

    Public Function SaveChanges(ByVal lUpdate As Boolean) As Boolean

        ' Delegates to the private overload; the flag does not change the save path.
        Return SaveChanges()

    End Function

    Private Function SaveChanges() As Boolean

        Try
            ' Form validation runs first; a False here returns without raising any events.
            Dim bValid As Boolean = Validate()
            If bValid Then
                '-Raises an event so outside users can do any necessary processing before the data is saved
                Dim CustomEntityEvent As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityBeforeSave(EntityBindingSource.Current, CustomEntityEvent)
                ' A listener setting Cancel skips the save and marks the current item dirty so it
                ' is still treated as unsaved.
                If Not CustomEntityEvent.Cancel Then
                    '-Make sure all changes are in the data souce before saving
                    For Each oControl As Control In Me.Controls
                        SaveActivityFields(oControl)
                    Next


                    ' With no existing Activity, edits go to ActivityTemplate. The contact list is
                    ' replaced only when at least one of the two lists is set, as users first and
                    ' then non-users.
                    If Activity Is Nothing Then
                        If Not UserList Is Nothing Or Not NonUsersList Is Nothing Then
                            ' Empties the collection before re-adding, so contacts already on the
                            ' activity are not kept twice.
                            While ActivityTemplate.ActivityContacts.Count <> 0
                                ActivityTemplate.ActivityContacts.RemoveAt(0)
                            End While
                            If Not UserList Is Nothing Then
                                For Each U As Contact In UserList
                                    ActivityTemplate.ActivityContacts.Add(U)
                                Next
                            End If

                            If Not NonUsersList Is Nothing Then
                                For Each U As Contact In NonUsersList
                                    ActivityTemplate.ActivityContacts.Add(U)
                                Next
                            End If

                        End If
                    Else
                        If Not UserList Is Nothing Or Not NonUsersList Is Nothing Then
                            While Activity.ActivityContacts.Count <> 0
                                Activity.ActivityContacts.RemoveAt(0)
                            End While
                            If Not UserList Is Nothing Then
                                For Each U As Contact In UserList
                                    Activity.ActivityContacts.Add(U)
                                Next
                            End If
                            If Not NonUsersList Is Nothing Then
                                For Each U As Contact In NonUsersList
                                    Activity.ActivityContacts.Add(U)
                                Next
                            End If
                        End If

                    End If

                    ' This check runs after the contacts were rewritten, so returning False leaves
                    ' the changed contact list on the in-memory activity.
                    If Activity Is Nothing Then
                        If ActivityTemplate.EndTime < ActivityTemplate.StartTime Then
                            MessageBox.Show("End time cannot be before start time", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If
                    Else
                        If Activity.EndTime < Activity.StartTime Then
                            MessageBox.Show("End time cannot be before start time", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If

                    End If

                    If Activity Is Nothing Then
                        ContactList = Activities.GetContacts(HostFramework, ActivityTemplate)
                    Else

                        ContactList = Activities.GetContacts(HostFramework, Activity)
                    End If


                    ' An empty result leaves the bound item's contacts unchanged instead of
                    ' clearing them.
                    If Not ContactList Is Nothing Then
                        If ContactList.Count <> 0 Then
                            EntityBindingSource.Current.setContacts(ContactList)
                        End If
                    End If


                    ' A form closing with Cancel still updates the activity below but not the
                    ' bound entity item.
                    If DialogResult <> Windows.Forms.DialogResult.Cancel Then EntityBindingSource.Current.Update()

                    If Activity Is Nothing Then
                        ActivityTemplate.Update()
                    Else
                        Activity.Update()
                    End If

                    RaiseEvent CustomSubEntitySave(EntityBindingSource.Current, CustomEntityEvent)
                    ' Cleared only after both updates and the save event succeed. An exception
                    ' above skips this and returns False.
                    Me.isDirty(EntityBindingSource.Current) = False
                    Return True
                Else
                    Me.isDirty(EntityBindingSource.Current) = True
                    Return False

                End If
            Else
                Return False

            End If
        Catch ex As System.OutOfMemoryException
            ' Reports memory exhaustion to the user; all other errors are only logged. Both paths
            ' fall through to return False.
            MessageBox.Show(ex.Message + vbCr + vbCr + "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "SaveChanges")
        End Try

        Return False
    End Function


#End Region

End Class
