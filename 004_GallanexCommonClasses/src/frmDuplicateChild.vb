' Creates a new custom sub-entity table with the same fields as an existing one, and can also copy
' that table's records into it. The constructor fills the drop-down with source tables. The OK
' button checks the entered name, disables the form and calls CreateNewTable. CreateNewTable reads
' the source schema into a DataSet, creates the new sub-entity from it and, if the copy box is
' checked, rebuilds each source record in the new table. The descriptor, manager and schema
' properties are filled during CreateNewTable and stay set on the form afterwards.
Option Strict On
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports Act.UI
Imports Act.Framework.MutableEntities

Public Class frmDuplicateChild

    ''' <summary>
    ''' Host objects come from the constructor; HostFramework is passed to the sub-entity lookups,
    ''' the creation call and the user lookup below.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' The source descriptor comes from the selected drop-down item and the destination descriptor
    ''' from the table just created; each manager is resolved from its descriptor's Name.
    ''' </summary>
    Private Property SourceEntityDescriptor As CustomEntityDescriptor
    Private Property DestinationEntityDescriptor As CustomEntityDescriptor
    Private Property DestinationEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private Property SourceEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private Property SourceEntityList As CustomEntityList(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Schema of the source table, built from the source manager and descriptor, whose "Schema"
    ''' table defines the new table's fields.
    ''' </summary>
    Private Property dsStructure As DataSet


    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences_Impact)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        ' Runs after InitializeComponent so cboEntityNames exists when its data source is set.
        PopulateDropDown()
    End Sub

    Private Sub PopulateDropDown()
        Try
            cboEntityNames.DataSource = CustomSubEntity.GetCustomSubEntities(HostFramework, False, False)
            cboEntityNames.DisplayMember = "Displayname"
            ' On an empty list this assignment throws, so the error is logged and the dialog opens
            ' with nothing selected.
            cboEntityNames.SelectedIndex = 0
        Catch ex As Exception
            Call LogError.Write(ex, "PopulateDropDown")
        End Try

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' If the name fails the check, the dialog stays open and nothing is created.
        If Not CustomSubEntity.isGoodCustomTableName(txtDisplayName.Text) Then Exit Sub
        ' The form is disabled during the copy, so input handled by DoEvents cannot re-enter it.
        Me.Enabled = False
        Dim created As Boolean = CreateNewTable(txtDisplayName.Text)
        Me.Enabled = True
        ' On failure the dialog stays open so the user can retry; on success, DialogResult OK
        ' tells the caller the table was made.
        If Not created Then Exit Sub
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns True once the table is created and any requested copy loop has run. A record that
    ''' fails is logged and skipped, so True does not mean every record was copied. Returns False
    ''' when no source is selected, because Exit Function leaves the default, or when an exception
    ''' reaches the outer Catch.
    ''' </summary>
    Private Function CreateNewTable(ByVal strTableName As String) As Boolean
        Dim strValue As String
        Dim sDisplayName As String
        Dim sDescription As String

        Try
            If cboEntityNames.SelectedItem Is Nothing Then
                MessageBox.Show("please select a table from the dropdwon list.", "impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If

            ' The internal name is trimmed, stripped of characters and freed of spaces, while the
            ' display name is only trimmed; for example, " My Table " keeps "My Table" as its
            ' display name.
            strValue = strTableName.Trim
            strValue = Strings.StripInvalidCharacters(strValue)
            strValue = strValue.Replace(" ", "")
            sDisplayName = strTableName.Trim
            sDescription = String.Empty
            ' The previous cursor is kept so it can be restored after the copy.
            Dim c As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            SourceEntityDescriptor = DirectCast(cboEntityNames.SelectedItem, CustomEntityDescriptor)
            SourceEntityManager = CustomSubEntity.GetEntityManager(HostFramework, SourceEntityDescriptor.Name)

            dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, SourceEntityManager, SourceEntityDescriptor)
            For Each mydr As DataRow In dsStructure.Tables(0).Rows
                ' Each row keeps its field definition but loses its FieldDescriptor object, so the
                ' schema passed on holds no source descriptors.
                mydr.Item("FieldDescriptor") = Nothing
            Next

            DestinationEntityDescriptor = CustomSubEntity.NewSubEntity(HostFramework, strValue, sDisplayName, CustomEntities.ParentEntity.None, True, sDescription, dsStructure.Tables("Schema"))
            If chkCopyData.Checked Then
                With New frmProgressBar
                    DestinationEntityManager = CustomSubEntity.GetEntityManager(HostFramework, DestinationEntityDescriptor.Name)

                    Dim entity As CustomSubEntityGallanex = Nothing


                    .Text = "Copying data ..."
                    .Visible = True
                    .ProgressBar1.Step = 1
                    .ProgressBar1.Value = 1
                    ' One PerformStep runs per source record, so the bar's maximum is the source
                    ' record count.
                    .ProgressBar1.Maximum = CustomSubEntity.GetEntityList(SourceEntityManager, Nothing, Nothing).Count
                    .Show()
                    .Refresh()
                    ' Lets the progress form paint before the loop; the dialog itself is disabled
                    ' by btnOK_Click.
                    Application.DoEvents()

                    For Each sourceENT As Act.Framework.CustomEntities.CustomSubEntity In CustomSubEntity.GetEntityList(SourceEntityManager, Nothing, Nothing)
                        ' Each record has its own Try, so one failing record is logged and the
                        ' loop moves on to the next.
                        Try
                            .ProgressBar1.PerformStep()
                            Application.DoEvents()
                            entity = DestinationEntityManager.CreateCustomEntity()
                            Try
                                ' Each link type has its own Try, so a failure with companies does
                                ' not stop contacts, groups or opportunities. These failures are
                                ' logged, and empty lists are not set.
                                If Not sourceENT.GetCompanies(Nothing) Is Nothing Then
                                    If sourceENT.GetCompanies(Nothing).Count > 0 Then
                                        entity.SetCompanies(sourceENT.GetCompanies(Nothing))
                                    End If

                                End If

                            Catch ex As Exception
                                Call LogError.Write(ex, "frmDuplicateChild:SetCompanies")
                            End Try

                            Try
                                If Not sourceENT.GetContacts(Nothing) Is Nothing Then
                                    If sourceENT.GetContacts(Nothing).Count > 0 Then
                                        entity.SetContacts(sourceENT.GetContacts(Nothing))
                                    End If
                                End If
                            Catch ex As Exception
                                Call LogError.Write(ex, "frmDuplicateChild:SetContacts")
                            End Try

                            Try
                                If Not sourceENT.GetGroups(Nothing) Is Nothing Then
                                    If sourceENT.GetGroups(Nothing).Count > 0 Then
                                        entity.SetGroups(sourceENT.GetGroups(Nothing))
                                    End If
                                End If
                            Catch ex As Exception
                                Call LogError.Write(ex, "frmDuplicateChild:SetGroups")
                            End Try


                            Try
                                If Not sourceENT.GetOpportunities(Nothing) Is Nothing Then
                                    If sourceENT.GetOpportunities(Nothing).Count > 0 Then
                                        entity.SetOpportunities(sourceENT.GetOpportunities(Nothing))
                                    End If
                                End If
                            Catch ex As Exception
                                Call LogError.Write(ex, "frmDuplicateChild:SetOpportunities")
                            End Try


                            Dim newFieldDesc As CustomEntityFieldDescriptor = Nothing
                            ' Fields are matched by display name. When no match is found and the
                            ' name contains "-", the lookup is retried with "_": for example,
                            ' "Due-Date" is tried again as "Due_Date". Unmatched fields and
                            ' read-only destination fields are left unset.
                            For Each oldFieldDesc As CustomEntityFieldDescriptor In SourceEntityManager.GetFieldDescriptors
                                newFieldDesc = CustomSubEntity.GetFieldDescriptorByANYString(oldFieldDesc.DisplayName, DestinationEntityManager)
                                If newFieldDesc Is Nothing And oldFieldDesc.DisplayName.Contains("-") Then
                                    newFieldDesc = CustomSubEntity.GetFieldDescriptorByANYString(oldFieldDesc.DisplayName.Replace("-", "_"), DestinationEntityManager)
                                End If
                                If Not newFieldDesc Is Nothing Then
                                    If Not newFieldDesc.IsReadOnly Then newFieldDesc.SetValue(entity, oldFieldDesc.GetValue(sourceENT))
                                End If
                            Next

                            ' The record manager is found from the source record's ID, and Update
                            ' saves the new record once its links, fields and manager are all set.
                            entity.SetRecordManager(HostFramework.Users.GetUser(sourceENT.RecordManagerID))
                            entity.Update()
                        Catch ex As Exception
                            Call LogError.Write(ex, "frmSuplicateChild:subentity")
                        End Try
                    Next

                    ' Closes the progress form once every source record has been tried.
                    .Close()
                End With
            End If
            ' Restores the cursor saved before the copy.
            Cursor.Current = c
            MessageBox.Show("Table duplicated. Your database has been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        Catch ex As Exception
            Call LogError.Write(ex, "SaveView")
        End Try
        Return False
    End Function

    Private Sub txtDisplayName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDisplayName.TextChanged

        ' OK is enabled only while the name box has text; the stricter name check happens in
        ' btnOK_Click.
        If txtDisplayName.TextLength = 0 Then btnOK.Enabled = False Else btnOK.Enabled = True


    End Sub
End Class
