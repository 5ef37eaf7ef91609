' Duplicates a custom sub-entity table in the Act! database under a new name and can also copy its
' records. The user picks a source table from the dropdown filled by the constructor, types a name
' and ticks the parent entity types the new table links to, while the check-box and text handlers
' switch the save button on or off. On save, uiBtnSave_Click checks the name and passes control to
' btnOK_Click, which calls CreateNewTable. CreateNewTable reads the source schema into private
' properties, creates the new table from it and, if asked, walks the source records to copy their
' links, field values and record manager.
Imports Act.Framework.CustomEntities
Imports Act.UI

Public Class frmDuplicateChildv10

#Region " Variables "
    ''' <summary>
    ''' Host objects passed into the constructor; every lookup, creation and user query in this form
    ''' goes through HostFramework.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact
#End Region
#Region " Functions "
    ''' <summary>
    ''' Builds the parent flag set by OR-ing one flag for each ticked box, starting from zero, so
    ''' ticking Contacts and Groups gives Contacts Or Groups. With no box ticked the result stays
    ''' zero, and after an exception Nothing also comes back as zero for this enum.
    ''' </summary>
    Private Function getParentEntities() As ParentEntity
        Try
            Dim eReturnedValue As Act.Framework.CustomEntities.ParentEntity = 0
            If chkContacts.Checked = True Then eReturnedValue = eReturnedValue Or Act.Framework.CustomEntities.ParentEntity.Contacts
            If chkCompanies.Checked = True Then eReturnedValue = eReturnedValue Or Act.Framework.CustomEntities.ParentEntity.Companies
            If chkGroups.Checked = True Then eReturnedValue = eReturnedValue Or Act.Framework.CustomEntities.ParentEntity.Groups
            If chkOpps.Checked = True Then eReturnedValue = eReturnedValue Or Act.Framework.CustomEntities.ParentEntity.Opportunities
            Return eReturnedValue
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "frmNewTableName:getParentEntities")
        End Try

        Return Nothing
    End Function
#End Region
    ''' <summary>
    ''' CreateNewTable fills these properties: the source table picked in the dropdown, the table it
    ''' creates, their entity managers and the schema read from the source.
    ''' </summary>
    Private Property SourceEntityDescriptor() As CustomEntityDescriptor

    Private Property DestinationEntityDescriptor() As CustomEntityDescriptor
    Private Property DestinationEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private Property SourceEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private Property SourceEntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    Private Property dsStructure() As DataSet

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Preferences_Impact)
        ' Diese Funktion setzt Windows Forms-Designer voraus.
        InitializeComponent()

        ' The variables are initilized here.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        ' Populates the dropdown menu on load with available custom tables.
        PopulateDropDown()
    End Sub
    ''' <summary>
    ''' If the list is empty, setting SelectedIndex to 0 throws and is logged, so nothing is
    ''' selected; CreateNewTable later catches this with its SelectedItem check.
    ''' </summary>
    Private Sub PopulateDropDown()

        Try

            ' Populates the dropdown menu with available custom tables.
            cboEntityNames.DataSource = CustomSubEntity.GetCustomSubEntities(HostFramework, False, False)
            cboEntityNames.DisplayMember = "Displayname"

            ' Sets the first Entity as default
            cboEntityNames.SelectedIndex = 0

        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "PopulateDropDown")
        End Try

    End Sub
    ''' <summary>
    ''' Has no Handles clause and is reached only from uiBtnSave_Click. It runs the name check again
    ''' and then closes the form with OK whatever CreateNewTable returns.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs)
        If CustomSubEntity.isGoodCustomTableName(txtDisplayName.Text) = False Then Exit Sub
        CreateNewTable(txtDisplayName.Text)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns True after the table is created, with or without copied data, and False when no
    ''' source is selected or any step up to table creation throws. The user sees a message box in
    ''' each case.
    ''' </summary>
    Private Function CreateNewTable(ByVal strTableName As String) As Boolean
        Try

            If cboEntityNames.SelectedItem Is Nothing Then
                MessageBox.Show("please select a table from the dropdwon list.", "impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            'Here we call the table creator.
            Dim sSystemName As String = strTableName.Trim()
            ' System name is trimmed, stripped by StripInvalidCharacters and then has its spaces
            ' removed, so " Project Notes " becomes "ProjectNotes" as long as the stripping keeps
            ' letters. The display name keeps its inner spaces.
            sSystemName = Global.Gallanex.Common.Utilities.Strings.StripInvalidCharacters(sSystemName)
            sSystemName = sSystemName.Replace(" ", "")
            Dim sDisplayName As String = strTableName.Trim()
            Dim sDescription As String = String.Empty
            ' Wait cursor is shown while the schema is read and records are copied, and the saved
            ' cursor is put back on the success path.
            Dim OldCursor As Cursor = Cursor.Current
            'Get source Entity Descriptor
            Cursor.Current = Cursors.WaitCursor
            Me.SourceEntityDescriptor = CType(cboEntityNames.SelectedItem, CustomEntityDescriptor)
            Me.SourceEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, SourceEntityDescriptor.Name)

            ' The schema is read from the source table, and each row's FieldDescriptor cell is
            ' cleared before the "Schema" table is handed to NewSubEntity.
            dsStructure = DataSchema.PopulateSchemaFromCustomEntity(Me.HostFramework, Me.SourceEntityManager, Me.SourceEntityDescriptor)
            For Each Row As DataRow In dsStructure.Tables(0).Rows
                Row.Item("FieldDescriptor") = Nothing
            Next

            ' If this throws, the outer Catch logs it, tells the user and returns False, and no data is copied.
            DestinationEntityDescriptor = CustomSubEntity.NewSubEntity(HostFramework, sSystemName, sDisplayName, getParentEntities(), True, sDescription, dsStructure.Tables("Schema"))
            'If there is an error here, then the table was not created 
            If chkCopyData.Checked = True Then 'copy All existing data
                ' Progress form counts the source records. Step 1, a start value of 1 and a
                ' maximum equal to the record count mean that with 3 records the bar reads 2, 3,
                ' 3, because PerformStep stops at Maximum.
                Dim frmProgress As New Global.Gallanex.Common.Utilities.frmProgressBar
                Me.DestinationEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.DestinationEntityDescriptor.Name)
                Dim NewEntity As CustomSubEntityGallanex = Nothing
                frmProgress.Text = "Copying data ..."
                frmProgress.Visible = True
                frmProgress.ProgressBar1.Step = 1
                frmProgress.ProgressBar1.Value = 1
                ' The source list is fetched here for the count and again for the loop, so the two
                ' can differ if records change in between.
                frmProgress.ProgressBar1.Maximum = CustomSubEntity.GetEntityList(Me.SourceEntityManager, Nothing, Nothing).Count
                frmProgress.Show()
                frmProgress.Refresh()
                Application.DoEvents()
                ' Every source record has its own Try, so a failure logs that record and moves on
                ' to the next. Records that fail part-way are not rolled back.
                For Each OldEntity As Act.Framework.CustomEntities.CustomSubEntity In CustomSubEntity.GetEntityList(Me.SourceEntityManager, Nothing, Nothing)
                    Try
                        frmProgress.ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' One new destination record is created for each source record before
                        ' anything is copied into it.
                        NewEntity = Me.DestinationEntityManager.CreateCustomEntity()
                        ' Each link type has its own Try, so a failure copying one kind of link
                        ' does not stop the others. These failures are logged.
                        Try
                            ' Links are copied only for the parent types ticked on the form, and
                            ' only when the source record has a non-empty list for that type.
                            If chkCompanies.Checked = True Then
                                If OldEntity.GetCompanies(Nothing) IsNot Nothing Then
                                    If OldEntity.GetCompanies(Nothing).Count > 0 Then
                                        NewEntity.SetCompanies(OldEntity.GetCompanies(Nothing))

                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            Global.Gallanex.Common.Utilities.LogError.Write(ex, "frmDuplicateChildv10:SetCompanies")
                        End Try
                        Try
                            If chkContacts.Checked = True Then
                                If OldEntity.GetContacts(Nothing) IsNot Nothing Then
                                    If OldEntity.GetContacts(Nothing).Count > 0 Then
                                        NewEntity.SetContacts(OldEntity.GetContacts(Nothing))

                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            Global.Gallanex.Common.Utilities.LogError.Write(ex, "frmDuplicateChildv10:SetContacts")
                        End Try
                        Try
                            If chkGroups.Checked = True Then
                                If OldEntity.GetGroups(Nothing) IsNot Nothing Then
                                    If OldEntity.GetGroups(Nothing).Count > 0 Then
                                        NewEntity.SetGroups(OldEntity.GetGroups(Nothing))

                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            Global.Gallanex.Common.Utilities.LogError.Write(ex, "frmDuplicateChildv10:SetGroups")
                        End Try
                        Try
                            If chkOpps.Checked = True Then
                                If OldEntity.GetOpportunities(Nothing) IsNot Nothing Then
                                    If OldEntity.GetOpportunities(Nothing).Count > 0 Then
                                        NewEntity.SetOpportunities(OldEntity.GetOpportunities(Nothing))

                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            Global.Gallanex.Common.Utilities.LogError.Write(ex, "frmDuplicateChildv10:SetOpportunities")
                        End Try

                        Dim newFieldDescriptior As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
                        ' Fields are matched by the source field's display name through
                        ' GetFieldDescriptorByANYString. Source fields with no match in the
                        ' destination are skipped.
                        For Each oldFieldDescriptor As CustomEntityFieldDescriptor In SourceEntityManager.GetFieldDescriptors()
                            newFieldDescriptior = CustomSubEntity.GetFieldDescriptorByANYString(oldFieldDescriptor.DisplayName, Me.DestinationEntityManager)
                            ' Fallback lookup swaps hyphens for underscores, so a source field
                            ' "Due-Date" can match a destination field "Due_Date".
                            If newFieldDescriptior Is Nothing And oldFieldDescriptor.DisplayName.Contains("-") Then
                                'try string replace - with _
                                newFieldDescriptior = CustomSubEntity.GetFieldDescriptorByANYString(oldFieldDescriptor.DisplayName.Replace("-", "_"), Me.DestinationEntityManager)
                            End If
                            If newFieldDescriptior IsNot Nothing Then
                                ' Read-only destination fields are left alone, since their values
                                ' cannot be set this way.
                                If newFieldDescriptior.IsReadOnly = False Then
                                    '-------------------------------
                                    'this sets the value 
                                    newFieldDescriptior.SetValue(NewEntity, oldFieldDescriptor.GetValue(OldEntity))
                                    '-------------------------------
                                End If
                            End If
                        Next

                        ' Record manager is looked up by the source record's manager ID, so the
                        ' copy keeps the same owning user.
                        NewEntity.SetRecordManager(HostFramework.Users.GetUser(OldEntity.RecordManagerID))
                        ' Update saves the new record with its links, fields and manager. Until
                        ' this runs the record is only built in memory.
                        NewEntity.Update()

                    Catch ex As Exception
                        Global.Gallanex.Common.Utilities.LogError.Write(ex, "frmSuplicateChild:subentity")
                    End Try
                Next
                frmProgress.Close()
            End If
            Cursor.Current = OldCursor
            ' Reaching this point means the table exists, even if some records failed to copy and
            ' were only logged.
            MessageBox.Show("Table duplicated. Your database has been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return True

        Catch ex As Exception
            ' Any failure before or during NewSubEntity ends up here. The user is told the
            ' duplication failed and False is returned.
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "CreateNewTable")
            MessageBox.Show("The table could not be duplicated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Save is enabled only while the name box has text. The check-box handler also sets Enabled,
    ''' so whichever handler runs last decides the state.
    ''' </summary>
    Private Sub txtDisplayName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDisplayName.TextChanged
        uiBtnSave.Enabled = (txtDisplayName.TextLength <> 0)
    End Sub

    Private Sub uiBtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnSave.Click

        Try
            ' Name checks run in order: isGoodCustomTableName, then empty or "(BLANK)" in any case
            ' such as "(blank)", then an existing table with the same display name. Each failure
            ' returns before anything is created.
            If CustomSubEntity.isGoodCustomTableName(txtDisplayName.Text) = False Then Exit Sub
            ' Checks if the name is blank.
            If txtDisplayName.Text = String.Empty Or txtDisplayName.Text.ToUpper = "(BLANK)" Then
                MessageBox.Show("Table name can not be blank!                                     " & vbCr & vbCr & "Please enter a name for this table.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtDisplayName.Focus()
                Exit Sub
            End If

            ' Checks if the table already exists.
            If CustomSubEntity.GetCustomEntityDescriptor(HostFramework, txtDisplayName.Text) IsNot Nothing Then
                ' A table with this display name already exists, so the user must pick another
                ' name.
                MessageBox.Show("A table named '" & txtDisplayName.Text & "' already exist!                      " & vbCr & vbCr & "Please enter a different name for this table.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtDisplayName.Focus()
                Exit Sub
            End If


        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnSave_Click")
        End Try

        ' Finally creates the table and closes the form.
        btnOK_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Shared by all four parent check boxes. Save stays disabled until at least one parent type is
    ''' ticked.
    ''' </summary>
    Private Sub chkContacts_CheckedChanged(sender As Object, e As EventArgs) Handles chkContacts.CheckedChanged, chkCompanies.CheckedChanged, chkGroups.CheckedChanged, chkOpps.CheckedChanged
        If chkCompanies.Checked = False And chkContacts.Checked = False And chkGroups.Checked = False And chkOpps.Checked = False Then
            uiBtnSave.Enabled = False
        Else
            uiBtnSave.Enabled = True
        End If
        lblWarning.Text = ""
        ' Warning appears when Groups or Opportunities is ticked, or when Companies is ticked
        ' without Contacts. It is only a notice, and Save stays available.
        If chkGroups.Checked = True Or chkOpps.Checked = True Or (chkCompanies.Checked = True And chkContacts.Checked = False) Then
            lblWarning.Text = "ACT! does not support this configuration in the Groups lookup criteria."
        End If
    End Sub
End Class
