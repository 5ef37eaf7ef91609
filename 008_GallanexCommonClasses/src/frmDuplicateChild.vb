' Duplicates an ACT custom sub-entity table: the user picks a source table from the dropdown,
' types a new table name, and on OK the name is validated before a new table is built from the
' source's schema. If "copy data" is checked, each source record is then re-created in the new
' table with its company, contact, group and opportunity links and its field values. The
' constructor fills the dropdown, and the OK handler runs CheckTableName before CreateNewTable.
' The private descriptor, manager and schema properties are filled and read only within one
' CreateNewTable run, and each OK click overwrites them.
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports ACT.UI

Public Class frmDuplicateChild

    Private HostApplication As ActApplication
    ''' <summary>
    ''' Every framework lookup in this form goes through this field, so the constructor must set it
    ''' before calling PopulateDropDown.
    ''' </summary>
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact

    'New
    Private Property SourceEntityDescriptor() As CustomEntityDescriptor
    ''' <summary>
    ''' Set during a duplication run once the new table has been created.
    ''' </summary>
    Private Property DestinationEntityDescriptor() As CustomEntityDescriptor
    Private Property DestinationEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private Property SourceEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private Property SourceEntityList As CustomEntityList(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Schema copied from the source table; its rows become the field definitions of the new table.
    ''' </summary>
    Private Property dsStructure() As DataSet

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences_Impact)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call. 
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        ' Must come after the field assignments above, because PopulateDropDown reads
        ' HostFramework.
        PopulateDropDown()


    End Sub

    ''' <summary>
    ''' Binds the existing sub-entity descriptors and preselects the first one. With an empty list,
    ''' setting SelectedIndex to 0 throws; the exception is logged, and CreateNewTable later refuses
    ''' the empty selection.
    ''' </summary>
    Private Sub PopulateDropDown()
        Try
            cboEntityNames.DataSource = CustomSubEntity.GetCustomSubEntities(HostFramework, False, False)
            cboEntityNames.DisplayMember = "Displayname"
            cboEntityNames.SelectedIndex = 0
        Catch ex As Exception
            LogError.Write(ex, "PopulateDropDown")
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The raw text is passed on, and trimming happens inside CreateNewTable. The dialog
        ' closes with OK only once the table is created, so a refused name or a failed copy
        ' keeps it open. The form is disabled during the copy, so input handled by DoEvents
        ' cannot re-enter it.
        If Not CheckTableName() Then Return
        Me.Enabled = False
        Dim created As Boolean = CreateNewTable(txtDisplayName.Text)
        Me.Enabled = True
        If created Then Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Runs the checks in a fixed order, and the first failing one shows its message and returns
    ''' False. All checks read the raw, untrimmed text and compare in upper case, so "myGALLANEX_x"
    ''' and "gallanex_x" are both refused by the Contains test.
    ''' </summary>
    Private Function CheckTableName() As Boolean
        Try
            ' The limit is 24 characters, so a 25-character name is refused.
            If txtDisplayName.Text.Length() > 24 Then
                MessageBox.Show("Table name is too long. Tables names must be less then 25 characters..", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If (txtDisplayName.Text.ToUpper.Contains("GALLANEX_")) Then
                MessageBox.Show("Invalid table name. Please remove 'Gallanex_' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' Tested before "Note" so that names such as "NotesLog" get the more specific message,
            ' although the "Note" test would refuse them too.
            If (txtDisplayName.Text.ToUpper.StartsWith("Notes".ToUpper)) Then
                MessageBox.Show("Invalid table name. Please remove 'Notes' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If (txtDisplayName.Text.ToUpper.StartsWith("Note".ToUpper)) Then
                MessageBox.Show("Invalid table name. Please remove 'Note' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If (txtDisplayName.Text.ToUpper.StartsWith("History".ToUpper)) Then
                MessageBox.Show("Invalid table name. Please remove 'History' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' Contains rather than StartsWith, so "MyActivityList" is refused as well.
            If (txtDisplayName.Text.ToUpper.Contains("Activity".ToUpper)) Then
                MessageBox.Show("Invalid table name. Please remove 'Activity' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If (txtDisplayName.Text.ToUpper.Contains("Opportunity".ToUpper)) Then
                MessageBox.Show("Invalid table name. Please remove 'Opportunity' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If (txtDisplayName.Text.ToUpper.Contains("Document".ToUpper)) Then
                MessageBox.Show("Invalid table name. Please remove 'Document' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If (txtDisplayName.Text.ToUpper.Contains("Documents".ToUpper)) Then
                MessageBox.Show("Invalid table name. Please remove 'Documents' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' The text is not trimmed here, so leading or trailing spaces also fail this test.
            If (txtDisplayName.Text.ToUpper.Contains(" ")) Then
                MessageBox.Show("ACT! does not support spaces in the table name." & vbCr _
                & vbCr & "Please rename your table without spaces." _
                & "                                                              ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' Empty text passes every earlier test, because Length is 0 and Contains finds
            ' nothing, so this test is what catches it. "(blank)" in any casing is refused as
            ' well.
            If txtDisplayName.Text = String.Empty Or txtDisplayName.Text.ToUpper() = "(BLANK)" Then
                MessageBox.Show("Table name can not be blank!" _
                & "                                     " & vbCr _
                & vbCr & "Please enter a name for this table.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDisplayName.Focus()
                Return False
            End If

            ' A non-Nothing descriptor for the typed name means a table with that name already
            ' exists. If the lookup throws, the Catch below returns False, which also blocks
            ' creation.
            If (Not (CustomSubEntity.GetCustomEntityDescriptor(HostFramework, txtDisplayName.Text()) Is Nothing)) Then
                MessageBox.Show("A table named '" & txtDisplayName.Text() & "' already exist!" _
                        & "                      " & vbCr _
                        & vbCr & "Please enter a different name for this table.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDisplayName.Focus()
                Return False
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "CheckTableName")
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns True once the new table exists and, when requested, the copy loop has finished.
    ''' Per-record failures inside the loop are only logged and do not change the result. Any other
    ''' exception shows a failure message and returns False.
    ''' </summary>
    Private Function CreateNewTable(ByVal strTableName As String) As Boolean
        Dim CustomName As String
        Dim DisplayName As String
        Dim TabCustomName As String
        Dim Cursor As System.Windows.Forms.Cursor
        Try
            ' Checked before anything is created, so no table is made without a source.
            If (cboEntityNames.SelectedItem Is Nothing) Then
                MessageBox.Show("please select a table from the dropdwon list.", "impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            ' The custom name is the trimmed text with invalid characters stripped and spaces
            ' removed. The display name keeps the trimmed text as typed.
            TabCustomName = strTableName.Trim()
            TabCustomName = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(TabCustomName)
            TabCustomName = TabCustomName.Replace(" ", "")
            DisplayName = strTableName.Trim()
            CustomName = String.Empty
            ' The current cursor is kept so the wait cursor can be replaced with it after the work
            ' is done.
            Cursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'Use the dropdown list instead.
            SourceEntityDescriptor = cboEntityNames.SelectedItem
            ' The manager is looked up by the descriptor's Name, not by the DisplayName shown in
            ' the dropdown.
            SourceEntityManager = CustomSubEntity.GetEntityManager(HostFramework, SourceEntityDescriptor.Name)

            'Create new data structure based upon the selected field.
            dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, SourceEntityManager, SourceEntityDescriptor)

            Dim row As DataRow
            For Each row In dsStructure.Tables(0).Rows
                'remove the column/field from the array after creating it
                '--Removing the Descriptor from the row allows us
                '--To simply call Me.NewFieldFromRow(row) to instruct
                '--the underlying code that it needs to add a field
                row("FieldDescriptor") = Nothing
            Next

            ' The new table is always attached to contacts, companies, groups and opportunities
            ' together, whatever the source table was attached to. It is created before any data
            ' is copied, so it remains even if copying records later fails.
            DestinationEntityDescriptor = CustomSubEntity.NewSubEntity(HostFramework, TabCustomName, DisplayName, ParentEntity.Contact Or ParentEntity.Company Or ParentEntity.Group Or ParentEntity.Opportunity, True, CustomName, dsStructure.Tables("Schema"))

            If chkCopyData.Checked Then
                Dim frmProgress As New frmProgressBar
                DestinationEntityManager = CustomSubEntity.GetEntityManager(HostFramework, DestinationEntityDescriptor.Name)
                Dim NewCustomSubEntity As CustomSubEntityGallanex = Nothing
                With frmProgress
                    .Text = "Copying data ..."
                    .Visible = True
                    .ProgressBar1.Step = 1
                    .ProgressBar1.Value = 1
                    ' The source list is fetched here for the count and fetched again by the loop.
                    ' Value starts at 1 and PerformStep adds 1 per record, capped at Maximum. With
                    ' 10 records, the bar reaches 10 after the ninth step and stays there.
                    .ProgressBar1.Maximum = CustomSubEntity.GetEntityList(SourceEntityManager, Nothing, Nothing).Count
                    .Show()
                    .Refresh()
                    ' DoEvents lets the progress window paint while the main form is disabled by
                    ' btnOK_Click.
                    Application.DoEvents()
                End With
                'Create listing of records in source Entitylist and create the required child records
                For Each OriginalCustomSubEntity As Act.Framework.CustomEntities.CustomSubEntity In CustomSubEntity.GetEntityList(SourceEntityManager, Nothing, Nothing)
                    ' Each record has its own Try, so a failure is logged and the loop moves on to
                    ' the next source record.
                    Try
                        frmProgress.ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' One destination record is created per source record, and its links and
                        ' fields are filled in before Update at the end of this iteration.
                        NewCustomSubEntity = DestinationEntityManager.CreateCustomEntity

                        'copy companies and contacts
                        Try
                            ' Each link type has its own Try with a logging Catch, so a failure in
                            ' one leaves the other links and the field copy running.
                            If Not OriginalCustomSubEntity.GetCompanies(Nothing) Is Nothing AndAlso OriginalCustomSubEntity.GetCompanies(Nothing).Count > 0 Then
                                NewCustomSubEntity.SetCompanies(OriginalCustomSubEntity.GetCompanies(Nothing))
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "frmDuplicateChild:SetCompanies")
                        End Try
                        Try
                            If Not OriginalCustomSubEntity.GetContacts(Nothing) Is Nothing AndAlso OriginalCustomSubEntity.GetContacts(Nothing).Count > 0 Then
                                NewCustomSubEntity.SetContacts(OriginalCustomSubEntity.GetContacts(Nothing))
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "frmDuplicateChild:SetContacts")
                        End Try

                        Try

                            If Not OriginalCustomSubEntity.GetGroups(Nothing) Is Nothing AndAlso OriginalCustomSubEntity.GetGroups(Nothing).Count > 0 Then
                                NewCustomSubEntity.SetGroups(OriginalCustomSubEntity.GetGroups(Nothing))
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "frmDuplicateChild:SetGroups")
                        End Try
                        Try

                            If Not OriginalCustomSubEntity.GetOpportunities(Nothing) Is Nothing AndAlso OriginalCustomSubEntity.GetOpportunities(Nothing).Count > 0 Then
                                NewCustomSubEntity.SetOpportunities(OriginalCustomSubEntity.GetOpportunities(Nothing))
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "frmDuplicateChild:SetOpportunities")
                        End Try

                        ' Fields are matched by the source field's display name, because the
                        ' destination fields are new definitions built from the copied schema.
                        Dim fdm As CustomEntityFieldDescriptor = Nothing

                        'set field values
                        For Each fd As CustomEntityFieldDescriptor In SourceEntityManager.GetFieldDescriptors()
                            fdm = CustomSubEntity.GetFieldDescriptorByANYString(fd.DisplayName, DestinationEntityManager)
                            ' Source fields with no match in the destination, and destination
                            ' fields that are read-only, are skipped without error.
                            If fdm IsNot Nothing Then
                                If Not (fdm.IsReadOnly) Then
                                    fdm.SetValue(NewCustomSubEntity, fd.GetValue(OriginalCustomSubEntity))
                                End If
                            End If
                        Next

                        'Just to be safe, in case the set value for owner didn't work.
                        NewCustomSubEntity.SetRecordManager(HostFramework.Users.GetUser(OriginalCustomSubEntity.RecordManagerID))
                        ' Saves the record after all links, fields and the record manager have
                        ' been set; if it throws, the per-record Catch logs the error.
                        NewCustomSubEntity.Update()
                    Catch ex As Exception
                        LogError.Write(ex, "frmSuplicateChild:subentity")
                    End Try
                Next OriginalCustomSubEntity
                frmProgress.Close()
            End If

            ' The success message appears even when some records failed, since those failures were
            ' only logged.
            System.Windows.Forms.Cursor.Current = Cursor
            MessageBox.Show("Table duplicated. Your database has been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        Catch ex As Exception
            LogError.Write(ex, "CreateNewTable")
            MessageBox.Show("The table could not be duplicated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return False
    End Function

    Private Sub txtDisplayName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDisplayName.TextChanged
        ' OK is enabled for any non-empty text; whitespace-only text still reaches CheckTableName,
        ' which refuses spaces.
        btnOK.Enabled = Not (txtDisplayName.TextLength = 0)
    End Sub

End Class
