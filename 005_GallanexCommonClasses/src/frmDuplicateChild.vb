' A dialog that creates a new custom sub-entity table with the same structure as one picked from a
' dropdown, under a name the user types, and can also copy every record of the source table into
' it. The constructor stores the host objects and fills the dropdown. The OK button checks the
' name and then calls CreateNewTable. CreateNewTable sets the source descriptor, the source
' manager, the schema DataSet, the destination descriptor and the destination manager in that
' order, and each step reads the ones set before it.
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework.Security

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Extensions
Imports Act.Shared.Collections


Public Class frmDuplicateChild

#Region "Private Members"

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact

#End Region


#Region "Public Properties"

    Private Property SourceEntityDescriptor As CustomEntityDescriptor
    Private Property DestinationEntityDescriptor As CustomEntityDescriptor
    Private Property DestinationEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private Property SourceEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private Property SourceEntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private Property dsStructure As DataSet

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' The three host references are stored before PopulateDropDown runs, because filling the list
    ''' needs HostFramework.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences_Impact)

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        PopulateDropDown()

    End Sub

#End Region

#Region "Private Methods"

    Private Sub PopulateDropDown()
        Try
            cboEntityNames.DataSource = CustomSubEntity.GetCustomSubEntities(HostFramework, False, False)
            cboEntityNames.DisplayMember = "Displayname"
            ' If the returned list is empty, setting index 0 throws; the catch only logs it, so
            ' the form opens with no selection, and CreateNewTable later rejects that case.
            cboEntityNames.SelectedIndex = 0

        Catch ex As Exception
            LogError.Write(ex, "PopulateDropDown")
        End Try
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        

        ' The raw textbox text is checked here, not the trimmed and stripped form that
        ' CreateNewTable builds. A rejected name returns silently and leaves the dialog open.
        If CustomSubEntity.isGoodCustomTableName(Me.txtDisplayName.Text) = False Then
            'wrong
            Return
        End If


        ' The dialog closes with OK only when CreateNewTable succeeds. The form is disabled
        ' while it runs, so input processed during the copy cannot re-enter it.
        Me.Enabled = False
        Dim created As Boolean = CreateNewTable(Me.txtDisplayName.Text)
        Me.Enabled = True
        If Not created Then
            Return
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Function CreateNewTable(ByVal strTableName As String) As Boolean
        Try
            Dim strTableNameModified As String = ""
            Dim originalName As String = ""
            Dim strFieldMetaDataModified As String = ""
            Dim strFieldMetaData As String = ""
            Dim currentCursor As Cursor

            ' Get Custom Subentity Details
            If cboEntityNames.SelectedItem Is Nothing Then
                MessageBox.Show("please select a table from the dropdwon list.", "impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            ' Two names come from one input. For example, " Sales Notes " becomes the internal
            ' name "SalesNotes" after trimming, stripping and space removal (assuming the strip
            ' keeps letters and spaces). originalName keeps "Sales Notes" as the display name.
            strTableNameModified = strTableName.Trim
            strTableNameModified = Utilities.Strings.StripInvalidCharacters(strTableNameModified)
            strTableNameModified = strTableNameModified.Replace(" ", "")

            originalName = strTableName.Trim
            strFieldMetaData = String.Empty

            ' Set Wait Cursor
            currentCursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            ' The cast relies on the dropdown items being the CustomEntityDescriptor objects bound
            ' in PopulateDropDown.
            SourceEntityDescriptor = CType(cboEntityNames.SelectedItem, CustomEntityDescriptor)
            SourceEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, SourceEntityDescriptor.Name)


            ' Get the datastructure
            dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, SourceEntityManager, SourceEntityDescriptor)

            ' Every row of the first schema table has its FieldDescriptor value cleared, so the
            ' rows handed to NewSubEntity carry no source field descriptor objects.
            For Each dr As DataRow In dsStructure.Tables(0).Rows
                dr("FieldDescriptor") = Nothing
            Next

            ' strFieldMetaData is still empty here. The returned descriptor's Name is what the
            ' destination manager is later looked up by.
            DestinationEntityDescriptor = CustomSubEntity.NewSubEntity(Me.HostFramework, strTableNameModified, originalName, CType(15, ParentEntity), True, strFieldMetaData, dsStructure.Tables("Schema"))

            ' Now Copy data if specified
            If chkCopyData.Checked Then
                Dim oProgress As New Utilities.frmProgressBar
                DestinationEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, DestinationEntityDescriptor.Name)

                Dim DestinationEntity As CustomSubEntityGallanex = Nothing

                oProgress.Text = "Copying data ..."
                oProgress.Visible = True
                oProgress.ProgressBar1.Step = 1
                oProgress.ProgressBar1.Value = 1
                ' Maximum is the source record count, and Value starts at 1 and steps once per
                ' record. With 10 records it reaches 10 on the ninth step, and the tenth step
                ' stays at Maximum.
                oProgress.ProgressBar1.Maximum = CustomSubEntity.GetEntityList(SourceEntityManager, Nothing, Nothing).Count
                oProgress.Show()

                oProgress.Refresh()
                ' DoEvents lets the progress window paint before the loop. The caller has disabled
                ' this form, so processed input cannot start a second copy.
                Application.DoEvents()


                ' Each record is copied inside its own handler. A failing record is logged and
                ' skipped, and the loop goes on to the next one.
                For Each SourceEntity As Act.Framework.CustomEntities.CustomSubEntity In CustomSubEntity.GetEntityList(SourceEntityManager, Nothing, Nothing)

                    Try

                        oProgress.ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' The new record exists in memory from here on, but it is only saved by
                        ' the Update call at the end of this block; an exception before that
                        ' leaves it unsaved.
                        DestinationEntity = DestinationEntityManager.CreateCustomEntity

                        ' Each link type has its own logging handler, so a failure on companies does
                        ' not stop contacts, groups, opportunities or the field copy.
                        Try
                            ' Each getter is called up to three times. The null and zero-count
                            ' checks mean an empty link set is never passed to the setter.
                            If SourceEntity.GetCompanies(Nothing) IsNot Nothing Then
                                If SourceEntity.GetCompanies(Nothing).Count > 0 Then
                                    DestinationEntity.SetCompanies(SourceEntity.GetCompanies(Nothing))
                                End If
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "frmDuplicateChild:SetCompanies")
                        End Try

                        Try
                            If SourceEntity.GetContacts(Nothing) IsNot Nothing Then
                                If SourceEntity.GetContacts(Nothing).Count > 0 Then
                                    DestinationEntity.SetContacts(SourceEntity.GetContacts(Nothing))
                                End If
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "frmDuplicateChild:SetContacts")
                        End Try

                        Try
                            If SourceEntity.GetGroups(Nothing) IsNot Nothing Then
                                If SourceEntity.GetGroups(Nothing).Count > 0 Then
                                    DestinationEntity.SetGroups(SourceEntity.GetGroups(Nothing))
                                End If
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "frmDuplicateChild:SetGroups")
                        End Try

                        Try
                            If SourceEntity.GetOpportunities(Nothing) IsNot Nothing Then
                                If SourceEntity.GetOpportunities(Nothing).Count > 0 Then
                                    DestinationEntity.SetOpportunities(SourceEntity.GetOpportunities(Nothing))
                                End If
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "frmDuplicateChild:SetOpportunities")
                        End Try

                        Dim DestinationFieldDescriptor As CustomEntityFieldDescriptor = Nothing
                        ' Fields are matched by display name, not by position or internal name.
                        ' Source fields with no match in the destination, and read-only
                        ' destination fields, are left out.
                        For Each SourceFieldDescriptor As CustomEntityFieldDescriptor In SourceEntityManager.GetFieldDescriptors()

                            DestinationFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(SourceFieldDescriptor.DisplayName, DestinationEntityManager)

                            If DestinationFieldDescriptor Is Nothing And SourceFieldDescriptor.DisplayName.Contains("-") = True Then
                                ' When no match is found and the name contains a hyphen, a second
                                ' lookup replaces the hyphens with underscores, so "Due-Date" is
                                ' retried as "Due_Date".
                                DestinationFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(SourceFieldDescriptor.DisplayName.Replace("-", "_"), DestinationEntityManager)
                            End If

                            If DestinationFieldDescriptor IsNot Nothing Then
                                If Not DestinationFieldDescriptor.IsReadOnly Then
                                    DestinationFieldDescriptor.SetValue(DestinationEntity, SourceFieldDescriptor.GetValue(SourceEntity))
                                End If
                            End If


                        Next

                        ' The record manager is looked up from the source record's
                        ' RecordManagerID, so the copy keeps the source record's manager rather
                        ' than the current user.
                        DestinationEntity.SetRecordManager(HostFramework.Users.GetUser(SourceEntity.RecordManagerID))

                        ' Update writes the record, with its links, field values and manager, to
                        ' the database.
                        DestinationEntity.Update()

                    Catch ex As Exception
                        LogError.Write(ex, "frmSuplicateChild:subentity")
                    End Try

                Next
                ' Closing the progress window inside the copy branch means it only exists when
                ' chkCopyData is checked.
                oProgress.Close()
            End If

            ' Reset Cursor
            Cursor.Current = currentCursor

            ' The success message and the True result follow even when some records were skipped
            ' by the per-record handler.
            MessageBox.Show("Table duplicated. Your database has been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return True

        Catch ex As Exception
            ' Any exception outside the per-record handlers, such as during schema reading or
            ' table creation, is logged. The function then returns False, so the dialog stays
            ' open.
            LogError.Write(ex, "SaveView")
        End Try

        Return False
    End Function

#End Region



    Private Sub txtDisplayName_TextChanged(sender As Object, e As EventArgs) Handles txtDisplayName.TextChanged
        ' OK is enabled whenever the text is non-empty. Input made only of spaces still enables it
        ' and is left for isGoodCustomTableName to judge.
        If Me.txtDisplayName.TextLength = 0 Then
            Me.btnOK.Enabled = False
        Else
            Me.btnOK.Enabled = True
        End If

    End Sub
End Class
