' Copies a batch of records chosen in a selection dialog into new child records of this control's
' custom table. The user picks a parent entity type and its records. The chosen type is saved in
' network preferences so the dialog opens on it next time. For each selected record, a new child
' is created through SubItemNew, its writable fields are copied by matching alias against the
' child manager, the configured math rows are applied and the record is updated. A progress form
' is shown for large batches, and the UI is refreshed afterwards.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.UI
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports System.Drawing.Design

Namespace CustomControls
Partial Public Class AttachedToCustomTable
    Inherits usrAttachedToCustomTable

#Region "Private"

#End Region

#Region "Public SubItemBatch()"

    Public Sub SubItemBatch()
        Try
            Dim Selection As New frmSelectEntityAndSubItemBatch(HostApplication, HostFramework, PreferencesNetwork, Me.PreferencesNetwork.GetValue("AddNewBatch.Entityname"))

            If Selection.ShowDialog(DirectCast(HostApplication, Form)) = DialogResult.OK Then
                Dim oldCursor As Cursor = Cursor.Current

                ' With no parent type chosen, only the message appears and no records are created,
                ' but RefreshUI below still runs.
                If Selection.GetSelectedParentEntityName = String.Empty Then
                    MessageBox.Show("You must select at least one.", "Gallanex.UI.Impact.v12", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Else
                    Cursor.Current = Cursors.WaitCursor
                    Me.PreferencesNetwork.SetValue("AddNewBatch.Entityname", Selection.GetSelectedParentEntityName.ToString) 'Store the entity type (parent) so that the user's settings will be remembered for the next add.

                    Dim oParentList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                    Dim oChildManagerParent As CustomSubEntityManager(Of CustomSubEntityGallanex)

                    ' This manager supplies the source field descriptors; if it is Nothing, no
                    ' fields are copied, though math rows and Update still run for each new
                    ' record.
                    oChildManagerParent = CustomSubEntity.GetEntityManager(HostFramework, Selection.GetSelectedParentEntityName)

                    oParentList = DirectCast(Selection.GetCustomSubEntityList, CustomEntityList(Of CustomSubEntityGallanex))
                    ' For example, 6 selected records show a progress form whose maximum is 6,
                    ' while 5 or fewer show none.
                    If oParentList.Count > 5 Then
                        oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                        oProgressBar.Text = "Impact Suite: adding..."
                        oProgressBar.Visible = True
                        oProgressBar.ProgressBar1.Value = 0
                        oProgressBar.ProgressBar1.Maximum = oParentList.Count
                        oProgressBar.Show()
                        oProgressBar.Refresh()
                    End If


                    Cursor.Current = Cursors.WaitCursor
                    For Each oOldChild As CustomSubEntityGallanex In oParentList
                        If oProgressBar IsNot Nothing Then
                            If oProgressBar.Visible Then
                                ' The bar advances at the start of each iteration, before the
                                ' record is created, so it moves even when SubItemNew returns
                                ' Nothing.
                                oProgressBar.ProgressBar1.PerformStep()
                            End If
                        End If
                        Dim NewSubItem As CustomSubEntityGallanex = Nothing

                        ' A Nothing result skips this selected record entirely.
                        NewSubItem = SubItemNew(False)

                        If NewSubItem IsNot Nothing Then
                            If oChildManagerParent IsNot Nothing Then
                                For Each oCurrentField As CustomEntityFieldDescriptor In oChildManagerParent.GetFieldDescriptors
                                    If oCurrentField.IsReadOnly = False Then '--------------------------------------and has a write-able field
                                        ' Both sides are uppercased, so the match below ignores
                                        ' case: a display name of "positionInList" still falls
                                        ' into the excluded group, leaving list position, colour
                                        ' and link IDs to the new record.
                                        Dim CurrentFieldName As String = oCurrentField.DisplayName.ToUpper
                                        Select Case CurrentFieldName
                                            Case ("ColorInList").ToUpper,
                                                ("PositionInList").ToUpper,
                                                ("ChildEntityID").ToUpper, ("ChildEntityName").ToUpper,
                                                ("ParentEntityID").ToUpper, ("ParentEntityName").ToUpper
                                                'Don't copy these fields.
                                            Case Else
                                                ' The target field is found by the source field's
                                                ' alias in this control's child manager; source
                                                ' fields with no counterpart are skipped.
                                                Dim ToFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(oCurrentField.Alias, Me.ChildEntityManager)
                                                If ToFieldDescriptor IsNot Nothing Then
                                                    'copy the field from the selected record to the new record.
                                                    ToFieldDescriptor.SetValue(NewSubItem, oCurrentField.GetValue(oOldChild))
                                                End If
                                        End Select

                                    End If
                                Next
                            End If

                            'Set math functions:
                            Try
                                Cursor.Current = Cursors.WaitCursor
                                ' The math rows come from preferences keyed by EntityName. Any
                                ' exception abandons the remaining rows for this record only, and
                                ' the record is still saved below.
                                For Each oRow As DataRow In Me.PreferencesNetwork.GetMathFunctionsDataSet(EntityName).Tables(0).Rows
                                    Math.CalculateMathRow(HostApplication, HostFramework, oRow, NewSubItem, Me.ChildEntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Nothing)
                                Next
                            Catch ex As Exception
                                'No Math
                            End Try


                            ' Persists the copied and calculated values; nothing is saved for a
                            ' record before this call.
                            NewSubItem.Update()
                        End If
                    Next

                    If oProgressBar IsNot Nothing Then
                        oProgressBar.Close()
                    End If

                End If


                RefreshUI(EntityBindingSource)

                ' The cursor is restored only on the OK path; if an exception is thrown, this line
                ' is skipped.
                Cursor.Current = oldCursor
            End If
        Catch Ex As PermissionDeniedException
            ' Permission failures are shown to the user, while any other exception is only logged
            ' under the "AttachToParent" tag.
            MessageBox.Show(Ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch Ex As Exception
            LogError.Write(Ex, "AttachToParent")
        End Try

    End Sub


#End Region

End Class
End Namespace
