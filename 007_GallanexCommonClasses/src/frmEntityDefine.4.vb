' Handles the actions of the custom-table definition form: deleting a table, exporting and
' importing its schema, exporting and importing its layout, editing fields and interface options,
' and opening the setup wizards. Most handlers change the form's shared state (EntityDescriptor,
' isNew, ParentEntity, the template name and path) and then call RefreshGUI, so that state has to
' be set before RefreshGUI runs. isNew marks a table that is not yet saved: export writes
' dsStructure directly, import may overwrite it, and layout import and export are refused while it
' is set. Several buttons and link labels call one shared worker method, so behaviour changes
' belong in the worker. Many handlers log exceptions through LogError under a tag instead of
' rethrowing them.
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes.Objects

Partial Public Class frmEntityDefine
    Inherits System.Windows.Forms.Form

#Region "Tables Get"

    ''' <summary>
    ''' Deletes the current custom table only after three checks pass: the host session must be
    ''' allowed to modify the database, a second logon with credentials typed into a dialog must
    ''' succeed with the same right, and the user must confirm. The second logon opens a separate
    ''' ActFramework on the same PAD file and is logged off before anything is deleted. The deletion
    ''' itself runs through HostFramework.
    ''' </summary>
    Private Sub TableDelete()
        Try
            ' If the host session cannot modify the database, the user only gets a message; the
            ' Else branch below says whether the database is a subscriber copy or the user lacks
            ' privileges.
            Dim canediT As Boolean = ACTData.CanUserModifyDatabase(HostFramework)
            If canediT = True Then

                Dim frmLogin As frmLoginDeleteEntity = New frmLoginDeleteEntity
                frmLogin.Label1.Text = "You are about to delete the custom table: " & Me.EntityDescriptor.Name.ToString.ToUpper
                If frmLogin.ShowDialog() = DialogResult.OK Then
                    Dim loginFrame As New ActFramework
                    Try
                        ' A failed logon shows a warning and is not rethrown, so IsLoggedOn below
                        ' decides whether the delete continues.
                        loginFrame.LogOn(HostApplication.PADFileToOpen, frmLogin.txtUsername.Text, frmLogin.txtPassword.Text)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Try

                    If loginFrame.IsLoggedOn = True Then
                        ' Checks rights again for the typed credentials, so the person confirming
                        ' the delete must also be able to modify the database.
                        canediT = ACTData.CanUserModifyDatabase(loginFrame)
                        If canediT = True Then
                            ' The verification session is closed before any data changes, so only
                            ' HostFramework performs the deletion.
                            loginFrame.LogOff()
                            loginFrame = Nothing

                            If MessageBox.Show("This action deletes the custom table and all the data from the custom table." & vbCr & vbCr & "Do you want to delete this table?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                                Dim CurrentCursor As Cursor = Cursor.Current
                                Cursor.Current = Cursors.WaitCursor

                                'Remove all customviews pointing to this 
                                For Each row As DataRow In Me.dsEntities.Tables("CustomViews").Rows
                                    ' Custom-view rows are matched by exact, case-sensitive name,
                                    ' unlike the case-insensitive matches used elsewhere in this
                                    ' file.
                                    If row.Item("Name") = Me.EntityDescriptor.Name Then
                                        row.Delete()
                                    End If
                                Next
                                ' AcceptChanges commits the deletions in memory, so the rows leave
                                ' the table instead of staying marked as Deleted; this method does
                                ' not persist the dataset through Preferences.
                                Me.dsEntities.Tables("CustomViews").AcceptChanges()

                                ' Removes the sub-entity, and with it the table's data, from the
                                ' database through the host session.
                                CustomSubEntity.SubEntityDelete(HostFramework, Me.EntityDescriptor.Name)

                                'Reset UI. We Don't Always Want a Table
                                Preferences.SetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Gallanex.UI.iCustomView_" & Me.EntityDescriptor.Name, "FALSE")
                                ' Together with the MasterSwitch key above, turns off this table's
                                ' preference switches. Both keys are built from the current
                                ' database name and the table name, for example a table named
                                ' Orders gives a key ending in "menu/view/Orders".
                                Preferences.SetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch.act-ui://com.act/application/menu/view/" & Me.EntityDescriptor.Name, "FALSE")
                                ' Empties the table picker so the deleted table cannot stay
                                ' selected in it.
                                Me.uicboCustomTables.Items.Clear()

                                Cursor.Current = CurrentCursor
                                MessageBox.Show("Delete completed. Your database has been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)


                            End If
                        Else
                            loginFrame.LogOff()
                            loginFrame = Nothing
                        End If
                    End If

                End If

                ' These three steps run whenever the host session has modify rights, even if the
                ' dialog was cancelled, the logon failed or the confirmation was declined, so the
                ' form always ends this path with no table selected.
                isNew = False
                Me.EntityDescriptor = Nothing
                RefreshGUI()
            Else
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            ' Any exception, including a failure inside the delete steps, is logged and not shown,
            ' so the user may not see that the delete stopped partway.
            LogError.Write(ex, "DeleteTable")
        End Try
    End Sub

    Private Sub uiBtnCustomViewDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.TableDelete()

    End Sub

    ''' <summary>
    ''' Finds the first row in the first table of dsEntities whose Name matches the current table,
    ''' ignoring case, and opens the interface-options dialog on that row. Only a Yes result saves
    ''' the whole dataset through Preferences and refreshes the form. If no table is selected,
    ''' reading the name throws and the error is logged.
    ''' </summary>
    Private Sub uiBtnCustomViewEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            'Save new interfaceoptions
            For Each row As DataRow In Me.dsEntities.Tables(0).Rows
                If Me.EntityDescriptor.Name.ToString.ToUpper = row.Item("Name").ToString.ToUpper Then
                    Dim frm As frmEntityDefineInterfaceOptions = New frmEntityDefineInterfaceOptions(HostFramework, Me.EntityDescriptor, row, Me.Preferences)
                    If frm.ShowDialog = Windows.Forms.DialogResult.Yes Then
                        Me.Preferences.SaveSubEntitiesDataSet(dsEntities)
                        RefreshGUI()
                    End If
                    Exit For
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCustomViewNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new table: clears the selection, sets the placeholder name "Untitled", which
    ''' TableImport later checks for, and sets isNew. Setting the text also raises TextChanged,
    ''' which enables Save.
    ''' </summary>
    Private Sub uiBtnCustomViewNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFirstBlank.Click
        Try
            Me.EntityDescriptor = Nothing
            Me.txtDisplayName.Text = "Untitled"
            Me.isNew = True
            RefreshGUI()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnCustomViewNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Items in the combo are either ObjectNamed parent entries, whose value becomes ParentEntity
    ''' with no table selected, or table descriptors, which reset ParentEntity to 0. A Nothing
    ''' selection is not ObjectNamed, so it sets EntityDescriptor to Nothing. The late-bound
    ''' sender.selecteditem needs Option Strict Off.
    ''' </summary>
    Private Sub uicboCustomTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If TypeOf sender.selecteditem Is ObjectNamed Then
                Me.EntityDescriptor = Nothing
                Me.ParentEntity = sender.selecteditem.value
            Else
                Me.EntityDescriptor = sender.selecteditem
                Me.ParentEntity = 0
            End If

            RefreshGUI()
        Catch ex As Exception
            ' Unlike the other handlers here, this one rethrows to its caller instead of logging.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' For a new table, Yes closes the form only if SaveView succeeds, No closes without saving,
    ''' and Cancel returns before EntityDefineSaved is raised. In every other case EntityDefineSaved
    ''' is raised after the Close call, including when a save attempt failed and the form stayed
    ''' open.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        Try

            If Me.isNew = True Then
                Select Case MessageBox.Show("Save changes to the custom table?", "Impact Suite", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case Windows.Forms.DialogResult.Yes
                        If Me.SaveView Then
                            Me.Close()
                        End If

                    Case Windows.Forms.DialogResult.No
                        Me.Close()

                    Case Windows.Forms.DialogResult.Cancel
                        Exit Sub
                End Select
            Else
                Me.Close()
            End If

            RaiseEvent EntityDefineSaved()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnClose_Click")
            MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Once the user confirms, the form leaves new mode and falls back to the first existing
    ''' sub-entity, clearing the template name and path. If no sub-entities exist, EntityDescriptor
    ''' is left unchanged. RefreshGUI runs whatever the user answers.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Try
            If Me.isNew = True Then
                If MessageBox.Show("Cancel adding new table?" & vbCr & vbCr & "No changes will be made to your database.", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Me.isNew = False
                    If Me.HostFramework.CustomEntities.GetCustomSubEntities().Length = 0 Then
                        'There are no other CustomSubEntities
                    Else
                        Me.EntityDescriptor = Me.HostFramework.CustomEntities.GetCustomSubEntities()(0)
                        Me.TemplateNameandPath = Nothing
                        Me.TemplateName = Nothing

                    End If

                End If
            End If
            RefreshGUI()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The display name is read before SaveView runs, and after a successful save the picker entry
    ''' with that display name, ignoring case, is selected. Save stays disabled until the name text
    ''' changes again. obj.displayname is late-bound.
    ''' </summary>
    Private Sub uibtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnSave.Click
        Try

            Dim DisplayName As String = txtDisplayName.Text
            If Me.SaveView = True Then

                For Each obj In Me.uicboCustomTables.Items
                    If obj.displayname.ToString.ToUpper = DisplayName.ToUpper Then
                        Me.uicboCustomTables.SelectedItem = obj
                        Exit For
                    End If
                Next

                MessageBox.Show("Table created! Your database has been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                uibtnSave.Enabled = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "uibtnSave_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Writes the table schema to a user-chosen .DTB file as XML with the schema embedded. An
    ''' unsaved table writes the working dsStructure. A saved table has its schema rebuilt from the
    ''' entity through DataSchema.
    ''' </summary>
    Private Sub TableExport()
        Try
            Dim mydirPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Templates\CustomView Templates\"

            ' The extension is uppercased only for the dialog filter text and pattern, for example
            ' "(*.DTB)|*.DTB".
            Dim CustomFiletype As String = "dtb"
            CustomFiletype = CustomFiletype.ToUpper
            Dim CustomDialog As New SaveFileDialog
            CustomDialog.Filter = "ACT DataSchema Template (*." & CustomFiletype & ")|*." & CustomFiletype
            CustomDialog.InitialDirectory = mydirPath
            CustomDialog.CreatePrompt = False
            CustomDialog.Title = "Impact Suite"
            If CustomDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If isNew = True Then
                    Me.dsStructure.WriteXml(CustomDialog.FileName, System.Data.XmlWriteMode.WriteSchema)
                Else


                    Dim ds As New DataSet


                    ds = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, Me.EntityManager, EntityDescriptor)


                    Dim row As DataRow
                    ' Blanks the FieldDescriptor column in every row before writing, so that
                    ' column is empty in the exported file.
                    For Each row In ds.Tables(0).Rows
                        row.Item("FieldDescriptor") = Nothing

                    Next

                    ds.WriteXml(CustomDialog.FileName, System.Data.XmlWriteMode.WriteSchema)
                    ds = Nothing
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "TableExport")
        End Try
    End Sub

    Private Sub llTableExport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llTableExport.LinkClicked
        Me.TableExport()
    End Sub
    Private Sub uiBtnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.TableExport()

    End Sub


    ''' <summary>
    ''' Lets the user choose a .DTB template to start a table from. A warning appears only when the
    ''' table is unsaved and its working structure already has rows; confirming replaces those
    ''' fields. For a saved table, no warning is shown and choosing a file switches the form into
    ''' new mode.
    ''' </summary>
    Private Sub TableImport()
        Try


            If isNew = True Then

                If Not dsStructure Is Nothing Then
                    If dsStructure.Tables("Schema").Rows.Count <> 0 Then
                        If MessageBox.Show("Importing replaces all fields with fields from the template." & vbCr & vbCr & "Continue with importing?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                End If

            Else

            End If

            Dim mydirPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Templates\CustomView Templates\"

            Dim CustomFiletype As String = "dtb"
            CustomFiletype = CustomFiletype.ToUpper
            Dim CustomDialog As New OpenFileDialog
            CustomDialog.Filter = "ACT! Data Schema Template (*." & CustomFiletype & ")|*." & CustomFiletype
            CustomDialog.InitialDirectory = mydirPath

            CustomDialog.Title = "Impact Suite"
            If CustomDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Keeps the template's file name without extension and its full path; RefreshGUI
                ' runs after both are set.
                TemplateName = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(CustomDialog.FileName)
                TemplateNameandPath = CustomDialog.FileName
                Me.isNew = True
                RefreshGUI()
                ' Only the "Untitled" placeholder is replaced by the template's name, so a name
                ' the user has typed is kept. This runs after RefreshGUI.
                If Me.txtDisplayName.Text = "Untitled" Then
                    Me.txtDisplayName.Text = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(CustomDialog.FileName)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "TableImport")
        End Try
    End Sub
    Private Sub llIMportTable_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llTableImport.LinkClicked
        Me.TableImport()
    End Sub
    Private Sub uiBtnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFirstTable.Click
        Me.TableImport()


    End Sub

#End Region

    ''' <summary>
    ''' Opens the layout-import dialog for the current table's descriptor, then refreshes the form
    ''' because the layout may have changed. If reading the name throws, for example when no table
    ''' is selected, the error is ignored and the lookup runs with the initial value.
    ''' </summary>
    Private Sub ViewImport()
        Try
            Dim vEntityDescriptor As Object
            Dim strEntityDescriptor As String = String.Empty
            Try
                strEntityDescriptor = EntityDescriptor.Name
            Catch ex As Exception

            End Try

            vEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, strEntityDescriptor)
            Dim frm As frmEntitySettingsImport = New frmEntitySettingsImport(HostFramework, Me.Preferences, vEntityDescriptor)
            frm.ShowDialog()
            RefreshGUI()

        Catch ex As Exception
            LogError.Write(ex, "ViewImport")
        End Try

    End Sub

    ''' <summary>
    ''' Layout export needs a saved table, so unsaved tables get a warning instead;
    ''' uiBtnExportLayout_Click applies the same check.
    ''' </summary>
    Private Sub llExportLayout_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llExportLayout.LinkClicked
        If Me.isNew = True Then
            MessageBox.Show("Please save your custom table before exporting the layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Me.ViewExport()
        End If
    End Sub
    Private Sub uiBtnExportLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.isNew = True Then
            MessageBox.Show("Please save your custom table before exporting the layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Else
            Me.ViewExport()
        End If
    End Sub

    ''' <summary>
    ''' Same descriptor lookup as ViewImport. The form is not refreshed afterwards because export
    ''' changes no form state.
    ''' </summary>
    Private Sub ViewExport()
        Try
            Dim vEntityDescriptor As Object
            Dim strEntityDescriptor As String = String.Empty
            Try
                strEntityDescriptor = EntityDescriptor.Name
            Catch ex As Exception

            End Try

            vEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, strEntityDescriptor)
            Dim frm As frmEntitySettingsExport = New frmEntitySettingsExport(HostFramework, Me.Preferences, vEntityDescriptor)
            frm.ShowDialog()

        Catch ex As Exception
            LogError.Write(ex, "ViewExport")
        End Try

    End Sub

    ''' <summary>
    ''' Layout import also needs a saved table; uiBtnImportLayout_Click repeats this check.
    ''' </summary>
    Private Sub llImportLayout_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llImportLayout.LinkClicked
        If Me.isNew = True Then
            MessageBox.Show("Please save your custom table before importing the layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Me.ViewImport()
        End If
    End Sub

    Private Sub uiBtnImportLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFirstImport.Click
        If Me.isNew = True Then
            MessageBox.Show("Please save your custom table before importing the layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Else
            Me.ViewImport()
        End If
    End Sub

#Region "Fields Get"

    Private Sub llDeleteField_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDeleteField.LinkClicked
        Me.FieldDelete()
    End Sub

    Private Sub llEditField_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llEditField.LinkClicked
        Me.FieldEdit()
    End Sub

    Private Sub llCreateNewField_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llCreateNewField.LinkClicked
        Me.FieldNew()
    End Sub

    Private Sub llFieldSecurity_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llFieldSecurity.LinkClicked
        Me.FieldSecurity()
    End Sub

    ''' <summary>
    ''' Save is enabled only while the display name is not empty.
    ''' </summary>
    Private Sub txtDisplayName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDisplayName.TextChanged
        If txtDisplayName.Text.Length = 0 Then
            uibtnSave.Enabled = False
        Else
            uibtnSave.Enabled = True

        End If

    End Sub

    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        If e.Command.Key = "mnuCustomizeColumns" Then

        End If

        ' Dispatches toolbar and menu commands by key; the customize-columns command does nothing
        ' here.
        Select Case e.Command.Key
            Case mnuPrint.Key
                Try
                    ' Passes the current table's name to the print preview. With no table
                    ' selected, reading the name throws and the error is logged under its own tag.
                    GridExFunctions.PrintPreview(HostApplication, GridEX1, Nothing, Me.EntityDescriptor.Name)
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "GridExPrintPreview")
                End Try
            Case mnuCustomizeColumns.Key
                Exit Sub
            Case mnuFieldSecurity.Key
                Me.FieldSecurity()

            Case mnuDeleteField.Key
                Me.FieldDelete()

            Case mnuFieldEdit.Key
                Me.FieldEdit()

            Case mnuFieldNew.Key
                Me.FieldNew()

        End Select


    End Sub

    ''' <summary>
    ''' A change to the checkbox only rebuilds the display.
    ''' </summary>
    Private Sub chkHideSystemFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshGUI()

    End Sub
#End Region

    ''' <summary>
    ''' Same steps as uiBtnCustomViewNew_Click, reached from the create-new-table link.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llCreateNewTable.LinkClicked
        Try
            Me.EntityDescriptor = Nothing
            Me.txtDisplayName.Text = "Untitled"
            Me.isNew = True
            RefreshGUI()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnCustomViewNew_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Same lookup and save as uiBtnCustomViewEdit_Click: the first row whose name matches,
    ''' ignoring case, is edited, and the dataset is saved only on Yes.
    ''' </summary>
    Private Sub llInterfaceOptions_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llInterfaceOptions.LinkClicked
        Try

            'Save new interfaceoptions
            For Each row As DataRow In Me.dsEntities.Tables(0).Rows
                If Me.EntityDescriptor.Name.ToString.ToUpper = row.Item("Name").ToString.ToUpper Then
                    Dim frm As frmEntityDefineInterfaceOptions = New frmEntityDefineInterfaceOptions(HostFramework, Me.EntityDescriptor, row, Me.Preferences)
                    If frm.ShowDialog = Windows.Forms.DialogResult.Yes Then
                        Me.Preferences.SaveSubEntitiesDataSet(dsEntities)
                        RefreshGUI()
                    End If
                    Exit For
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCustomViewNew_Click")
        End Try
    End Sub

    Private Sub llDeleteTable_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDeleteTable.LinkClicked
        Me.TableDelete()
    End Sub

    ''' <summary>
    ''' The table-wizard handlers pass True as the last argument and the template-wizard handlers
    ''' pass False. Each refreshes the form after the wizard closes.
    ''' </summary>
    Private Sub uiBtnTableWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim frmWizard As New frmWelcomeWizard(HostApplication, HostFramework, Me.Preferences, True)
            frmWizard.ShowDialog()
            RefreshGUI()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnTableWizard_Click")
        End Try
    End Sub
    Private Sub llTableWizard_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llTableWizard.LinkClicked
        Try
            Dim frmWizard As New frmWelcomeWizard(HostApplication, HostFramework, Me.Preferences, True)
            frmWizard.ShowDialog()
            RefreshGUI()
        Catch ex As Exception
            LogError.Write(ex, "llTableWizard_LinkClicked")
        End Try
    End Sub


    Private Sub llTemplateWizard_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llTemplateWizard.LinkClicked
        Try
            Dim frmWizard As New frmWelcomeWizard(HostApplication, HostFramework, Me.Preferences, False)
            frmWizard.ShowDialog()
            RefreshGUI()
        Catch ex As Exception
            LogError.Write(ex, "llTableWizard_LinkClicked")
        End Try
    End Sub
    ''' <summary>
    ''' Before opening the template wizard, offers to download templates into the user's templates
    ''' folder, creating the folder if needed. A return value of -1 from the download shows no
    ''' message. A WebException produces a connection message, and other errors are logged. The
    ''' wizard opens whether the download was declined, succeeded or failed.
    ''' </summary>
    Private Sub uiBtnTemlateWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFirstTemplate.Click
        Try
            If MessageBox.Show("Download new templates from the internet?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                Try
                    Dim destFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\" & "\Gallanex.Templates\CustomView Templates\"
                    If System.IO.Directory.Exists(destFolder) = False Then
                        System.IO.Directory.CreateDirectory(destFolder)
                    End If

                    Dim SectionsMoved As Integer = CustomSubEntity.DownloadWebTempaltes(destFolder)
                    If SectionsMoved <> -1 Then
                        MessageBox.Show("Download complete. " & SectionsMoved.ToString & " files downloaded.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If

                Catch ex As System.Net.WebException
                    MessageBox.Show("Could not connect to the internet at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Catch ex As Exception
                    LogError.Write(ex, "uiBtnTemlateWizard_Click:Download")
                End Try
            End If

            Dim frmWizard As New frmWelcomeWizard(HostApplication, HostFramework, Me.Preferences, False)
            frmWizard.ShowDialog()

            RefreshGUI()


        Catch ex As Exception
            LogError.Write(ex, "llTableWizard_LinkClicked")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the help page in the default browser through the shell.
    ''' </summary>
    Private Sub llWhatIs_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llWhatIs.LinkClicked
        Diagnostics.Process.Start("http://www.vendor.example/HelpConsole2008/Toolkit/default.aspx?pageid=what_is_a_custom_table?")

    End Sub


    Private Sub llWhatIsCustomView_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llWhatIsCustomView.LinkClicked
        Diagnostics.Process.Start("http://www.vendor.example/HelpConsole2008/Toolkit/default.aspx?pageid=what_is_a_custom_view?")

    End Sub


    ''' <summary>
    ''' The layout-design button and LinkLabel4 both call OpenEditForm, and LinkLabel5 calls
    ''' OpenCreateForm.
    ''' </summary>
    Private Sub uiBtnLayoutDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenEditForm()

    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        OpenEditForm()
    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        OpenCreateForm()
    End Sub
End Class
