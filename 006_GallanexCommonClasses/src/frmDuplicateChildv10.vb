' Implements a dialog that copies an existing custom sub-entity table's structure into a new table
' under a name the user types, and can also copy every record with its parent links, record
' manager and matching field values. The constructor fills the table dropdown, and the name box
' and parent checkboxes switch the save button on or off. uiBtnSave_Click checks that the name is
' valid, not blank and not already used, then hands off to btnOK_Click, which calls CreateNewTable
' and closes the dialog with OK. CreateNewTable keeps the source and destination descriptors,
' managers and schema in the private properties below. The same parent checkboxes set the new
' table's parent types in getParentEntities and choose which parent links are copied for each
' record.
Option Explicit On

Imports System.Windows.Forms
Imports Gallanex.Common.Components
Imports Act.Framework.CustomEntities
Imports Act.Framework

Public Class frmDuplicateChildv10

#Region "member variables..."

    ''' <summary>
    ''' Host objects passed to the constructor; HostFramework is used for every entity, schema and
    ''' user lookup in the dialog.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    ''' <summary>
    ''' Descriptor of the table created by CreateNewTable; it is only set after NewSubEntity
    ''' succeeds.
    ''' </summary>
    Private _DestinationEntityDescriptor As CustomEntityDescriptor
    Private _DestinationEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _SourceEntityDescriptor As CustomEntityDescriptor
    ''' <summary>
    ''' Manager of the table picked in cboEntityNames; it supplies the schema, the records to copy
    ''' and the field descriptors read during the copy.
    ''' </summary>
    Private _SourceEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _SourceEntityList As CustomEntityList(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Schema built from the source table, with its FieldDescriptor column cleared before it is
    ''' passed to NewSubEntity.
    ''' </summary>
    Private _dsStructure As System.Data.DataSet

#End Region


#Region "code to set up parent entities ..."

    ''' <summary>
    ''' Builds the parent-type value for the new table by adding one ParentEntity member for each
    ''' checked box; with no box checked the result is 0.
    ''' </summary>
    Private Function getParentEntities() As Act.Framework.CustomEntities.ParentEntity
        Try
            Dim intParIs As Act.Framework.CustomEntities.ParentEntity = 0

            If Me.chkContacts.Checked Then
                intParIs += Act.Framework.CustomEntities.ParentEntity.Contact
            End If

            If Me.chkCompanies.Checked Then
                intParIs += Act.Framework.CustomEntities.ParentEntity.Company
            End If

            If Me.chkGroups.Checked Then
                intParIs += Act.Framework.CustomEntities.ParentEntity.Group
            End If

            If Me.chkOpps.Checked Then
                intParIs += Act.Framework.CustomEntities.ParentEntity.Opportunity
            End If

            Return intParIs
        Catch ex As Exception
            Utilities.LogError.Write(ex, "frmNewTableName:getParentEntities")
        End Try
        ' Reached only when the Try block throws, so a failure yields 0 instead of a partial
        ' value.
        getParentEntities = 0
    End Function

#End Region

#Region "define object properties and variables..."

    Private Property SourceEntityDescriptor() As CustomEntityDescriptor
        Get
            Return _SourceEntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _SourceEntityDescriptor = value
        End Set
    End Property

    Private Property DestinationEntityDescriptor() As CustomEntityDescriptor
        Get
            Return _DestinationEntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _DestinationEntityDescriptor = value
        End Set
    End Property

    Private Property DestinationEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _DestinationEntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _DestinationEntityManager = value
        End Set
    End Property

    Private Property SourceEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _SourceEntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _SourceEntityManager = value
        End Set
    End Property

    Private Property SourceEntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _SourceEntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _SourceEntityList = value
        End Set
    End Property

    Private Property dsStructure() As DataSet
        Get
            Return _dsStructure
        End Get
        Set(ByVal value As DataSet)
            _dsStructure = value
        End Set
    End Property

#End Region

#Region "class methods..."

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                  ByVal HostFramework As Act.Framework.ActFramework, _
                  ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact)

        'build dialog..
        Me.InitializeComponent()

        'set defaults...
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        PopulateDropDown()

    End Sub

    ''' <summary>
    ''' Fills cboEntityNames with the existing custom sub-entities; each item is a descriptor, which
    ''' CreateNewTable later reads back from SelectedItem.
    ''' </summary>
    Private Sub PopulateDropDown()

        Try
            Me.cboEntityNames.DataSource = CustomSubEntity.GetCustomSubEntities(Me.HostFramework, False, False)
            Me.cboEntityNames.DisplayMember = "Displayname"
            ' If the list is empty, setting index 0 throws; the exception is only logged and the
            ' combo stays empty.
            Me.cboEntityNames.SelectedIndex = 0
        Catch ex As Exception
            Utilities.LogError.Write(ex, "PopulateDropDown")
        End Try

    End Sub


    ''' <summary>
    ''' uiBtnSave_Click calls this once its checks pass; it creates the table, sets DialogResult and
    ''' calls Close.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Checks the name again, because this handler can be reached without the checks in
        ' uiBtnSave_Click.
        If CustomSubEntity.isGoodCustomTableName(txtDisplayName.Text) = False Then
            Exit Sub
        Else
            Me.CreateNewTable(Me.txtDisplayName.Text)
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns True when the table is created and any record copy has run; any exception outside
    ''' the per-record blocks is logged and gives False.
    ''' </summary>
    Private Function CreateNewTable(ByVal strTableName As String) As Boolean

        Try
            If Me.cboEntityNames.SelectedItem Is Nothing Then
                MessageBox.Show("please select a table from the dropdwon list.", "impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            ' The internal key is the trimmed name with invalid characters stripped and spaces
            ' removed, while the plural keeps the trimmed text; for example " Service Calls "
            ' gives the plural "Service Calls" and, if stripping changes nothing, the key
            ' "ServiceCalls".
            Dim strKey As String = strTableName.Trim
            strKey = Utilities.Strings.StripInvalidCharacters(strKey)
            strKey = strKey.Replace(" ", "")
            Dim strPlural As String = strTableName.Trim
            Dim strDescription As String = String.Empty

            ' The wait cursor stays on for the schema build and the whole copy, and the saved
            ' cursor is put back just before the success message.
            Dim strOldCursor As Windows.Forms.Cursor = Windows.Forms.Cursor.Current
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' SelectedItem holds one of the descriptors bound in PopulateDropDown, so it can be
            ' stored as the source descriptor.
            Me.SourceEntityDescriptor = Me.cboEntityNames.SelectedItem
            Me.SourceEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.SourceEntityDescriptor.Name)

            Me.dsStructure = DataSchema.PopulateSchemaFromCustomEntity(Me.HostFramework, Me.SourceEntityManager, Me.SourceEntityDescriptor)

            ' Empties each row's FieldDescriptor cell, so the schema given to NewSubEntity carries
            ' the field definitions without the source table's descriptor objects.
            For Each row As System.Data.DataRow In Me.dsStructure.Tables(0).Rows
                row("FieldDescriptor") = Nothing
            Next

            'setup the new table
            Me.DestinationEntityDescriptor = CustomSubEntity.NewSubEntity(Me.HostFramework, _
                                                            strKey, _
                                                            strPlural, _
                                                            Me.getParentEntities, _
                                                            True, _
                                                            strDescription, _
                                                            Me.dsStructure.Tables("Schema"))


            ' Record copy runs only when requested; otherwise the new table gets the structure
            ' alone.
            If Me.chkCopyData.Checked Then

                Dim frmP As New Utilities.frmProgressBar

                'get destination entity manager from newly created table
                Me.DestinationEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, DestinationEntityDescriptor.Name)

                'get custom entity...
                Dim objEntity As CustomSubEntityGallanex = Nothing

                frmP.Text = "Copying data ..."
                frmP.Visible = True
                frmP.ProgressBar1.Step = 1
                frmP.ProgressBar1.Value = 1
                ' The maximum is the source record count from a separate GetEntityList call, and
                ' the bar starts at 1 and moves one step per record.
                frmP.ProgressBar1.Maximum = CustomSubEntity.GetEntityList(SourceEntityManager, Nothing, Nothing).Count
                frmP.Show()
                frmP.Refresh()
                Application.DoEvents()

                ' Each record has its own Try, so a failure on one record is logged and the loop
                ' goes on to the next.
                For Each sub_e As Act.Framework.CustomEntities.CustomSubEntity In CustomSubEntity.GetEntityList(Me.SourceEntityManager, Nothing, Nothing)
                    Try
                        frmP.ProgressBar1.PerformStep()
                        Application.DoEvents()


                        'create new child record
                        objEntity = Me.DestinationEntityManager.CreateCustomEntity

                        'copy parent(s)

                        'Add a "Try Catch" because in the case of a contact being deleted, the call to GetContacts results in name error
                        Try
                            ' Each parent type is copied in its own Try, so an error reading one
                            ' kind of link does not stop the other links or the field copy; a link
                            ' is set only when its box is checked and the source returns a
                            ' non-empty list.
                            If chkContacts.Checked Then
                                If sub_e.GetContacts(Nothing) IsNot Nothing Then
                                    If sub_e.GetContacts(Nothing).Count > 0 Then

                                        objEntity.SetContacts(sub_e.GetContacts(Nothing))
                                    End If
                                End If
                            End If
                        Catch ex2 As Exception
                            Utilities.LogError.Write(ex2, "frmDuplicateChildv10:SetContacts")
                        End Try

                        Try
                            If chkCompanies.Checked Then
                                If sub_e.GetCompanies(Nothing) IsNot Nothing Then
                                    If sub_e.GetCompanies(Nothing).Count > 0 Then

                                        objEntity.SetCompanies(sub_e.GetCompanies(Nothing))
                                    End If
                                End If
                            End If
                        Catch ex2 As Exception
                            Utilities.LogError.Write(ex2, "frmDuplicateChildv10:SetCompanies")
                        End Try

                        Try
                            If chkGroups.Checked Then
                                If sub_e.GetGroups(Nothing) IsNot Nothing Then
                                    If sub_e.GetGroups(Nothing).Count > 0 Then

                                        objEntity.SetGroups(sub_e.GetGroups(Nothing))
                                    End If
                                End If
                            End If
                        Catch ex2 As Exception
                            Utilities.LogError.Write(ex2, "frmDuplicateChildv10:SetGroups")
                        End Try

                        Try
                            If chkOpps.Checked Then
                                If sub_e.GetOpportunities(Nothing) IsNot Nothing Then
                                    If sub_e.GetOpportunities(Nothing).Count > 0 Then

                                        objEntity.SetOpportunities(sub_e.GetOpportunities(Nothing))
                                    End If
                                End If
                            End If
                        Catch ex2 As Exception
                            Utilities.LogError.Write(ex2, "frmDuplicateChildv10:SetOpportunities")
                        End Try

                        'copy fields from original record
                        Dim fldOriginal As CustomEntityFieldDescriptor = Nothing
                        ' Despite the names, fldNew walks the source table's fields and
                        ' fldOriginal is the match found in the new table by display name.
                        For Each fldNew As CustomEntityFieldDescriptor In Me.SourceEntityManager.GetFieldDescriptors
                            fldOriginal = CustomSubEntity.GetFieldDescriptorByANYString(fldNew.DisplayName, Me.DestinationEntityManager)

                            ' When there is no match and the name has a hyphen, the lookup is
                            ' retried with hyphens changed to underscores, so "Start-Date" in the
                            ' source is matched to "Start_Date" in the new table.
                            If fldOriginal Is Nothing And fldNew.DisplayName.Contains("-") Then
                                fldOriginal = CustomSubEntity.GetFieldDescriptorByANYString(fldNew.DisplayName.Replace("-", "_"), Me.DestinationEntityManager)
                            End If

                            If Not fldOriginal Is Nothing Then
                                ' Read-only fields in the new table are skipped, and fields with
                                ' no match at all are not copied.
                                If fldOriginal.IsReadOnly = False Then
                                    fldOriginal.SetValue(objEntity, fldNew.GetValue(sub_e))
                                End If
                            End If

                        Next

                        'set record manager...
                        objEntity.SetRecordManager(Me.HostFramework.Users.GetUser(sub_e.RecordManagerID))

                        'save record
                        objEntity.Update()

                    Catch ex As Exception
                        Utilities.LogError.Write(ex, "frmSuplicateChild:subentity")
                    End Try

                Next

                frmP.Close()

            End If

            Windows.Forms.Cursor.Current = strOldCursor
            MessageBox.Show("Table duplicated. Your database has been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return True

        Catch ex As Exception
            Utilities.LogError.Write(ex, "SaveView")
        End Try

        Return False

    End Function

    ''' <summary>
    ''' TextLength converts to Boolean, so any text enables save and an empty box disables it; a
    ''' later checkbox change can set it again.
    ''' </summary>
    Private Sub txtDisplayName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDisplayName.TextChanged

        Me.uiBtnSave.Enabled = txtDisplayName.TextLength
    End Sub

    ''' <summary>
    ''' Runs the name checks in order: valid table name, not blank or "(BLANK)" in any case, then no
    ''' existing table with that name; each failure keeps the dialog open.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click

        Try

            If CustomSubEntity.isGoodCustomTableName(Me.txtDisplayName.Text) = False Then
                Exit Sub
            End If

            If Me.txtDisplayName.Text = String.Empty Or Me.txtDisplayName.Text.ToUpper = "(BLANK)" Then
                MessageBox.Show("Table name can not be blank!                                     " & vbCr & vbCr & "Please enter a name for this table.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txtDisplayName.Focus()
                Exit Sub
            End If

            ' A descriptor returned for the typed name means a table with that name already
            ' exists.
            If CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.txtDisplayName.Text) IsNot Nothing Then
                MessageBox.Show("A table named '" & Me.txtDisplayName.Text & "' already exist!                      " & vbCr & vbCr & "Please enter a different name for this table.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txtDisplayName.Focus()
                Exit Sub
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "uiBtnSave_Click")
        End Try

        Me.btnOK_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Shared by all four parent checkboxes: save is disabled only while no parent type is checked.
    ''' </summary>
    Private Sub chkContacts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOpps.CheckedChanged, chkGroups.CheckedChanged, chkCompanies.CheckedChanged, chkContacts.CheckedChanged

        If Me.chkCompanies.Checked = False And _
           Me.chkContacts.Checked = False And _
           Me.chkGroups.Checked = False And _
           Me.chkOpps.Checked = False Then
            Me.uiBtnSave.Enabled = False
        Else
            Me.uiBtnSave.Enabled = True
        End If
        Me.lblWarning.Text = ""
        ' Because And binds tighter than Or, the warning shows when Groups or Opportunities is
        ' checked, or when Companies is checked while Contacts is not.
        If Me.chkGroups.Checked = True Or Me.chkOpps.Checked = True Or Me.chkCompanies.Checked = True And Me.chkContacts.Checked = False Then
            Me.lblWarning.Text = "ACT! does not support this configuration in the Groups lookup criteria."
        End If

    End Sub

#End Region


End Class
