' Lets the user pick a settings zip, lists the custom tables stored in it, and imports the chosen
' setting types for each checked table into the Act! database. The constructor calls GetZipFile at
' once: it asks for the zip, reads the table names (prompting for a password if the first read
' throws) and binds one grid row per table. A row is marked as new when no descriptor with that
' name exists. btnOK_Click validates every checked row before it imports any of them, then passes
' the chosen checkboxes, the shared preference folder, the zip path and the stored Password to
' ImportCustomTableSettings.
Imports System.IO
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports System.Collections
Imports Gallanex.Common.Classes.CustomControls

Public Class frmEntitySettingsImport
    Inherits FormGallanex

    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' Stays empty until the password dialog returns OK. It is kept between the browse step and the
    ''' import step, so a password typed while browsing is reused when OK is clicked.
    ''' </summary>
    Private Password As String = String.Empty
    Private _ZipFileNameAndPath As String = String.Empty
    ''' <summary>
    ''' The setter also writes the path into the text box, so clearing it after a failed password
    ''' read blanks the visible name too.
    ''' </summary>
    Private Property ZipFileNameAndPath As String
        Set(ByVal value As String)
            _ZipFileNameAndPath = value
            txtZipFileName.Text = value
        End Set
        Get
            Return _ZipFileNameAndPath
        End Get
    End Property

    ''' <summary>
    ''' Only checks that the path exists at the moment of the call. It does not check that the
    ''' archive opens or that the password is right.
    ''' </summary>
    Public ReadOnly Property GoodZip() As Boolean
        Get
            Return File.Exists(ZipFileNameAndPath)
        End Get
    End Property
    ''' <summary>
    ''' GetZipFile runs inside the constructor, so the file dialog and the grid binding happen
    ''' before the form is shown. The Load handler then checks the rows.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework, ByVal cPreferences_Toolkit As Preferences_Impact, ByVal DefaultEntityDescriptor As CustomEntityDescriptor)
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.Preferences = cPreferences_Toolkit
        GetZipFile()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Try
            ' The path can be empty here after a failed password read, or the file may have been
            ' moved since browsing.
            If Not File.Exists(ZipFileNameAndPath) Then
                MessageBox.Show("Zip file is missing: " & ZipFileNameAndPath, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' At least one of the ten setting types must be ticked, or there would be nothing to
            ' import for any table.
            If chkfileTypeDLY.Checked = False And chkfileTypeDOC.Checked = False And chkfileTypeDTB.Checked = False And chkfileTypeLAY.Checked = False And chkfileTypeMATH.Checked = False And chkfileTypeRULE.Checked = False And chkfileTypeTOOL.Checked = False And chkfileTypePICKLISTS.Checked = False And chkfileTypeRTF.Checked = False And chkfileTypeTPL.Checked = False Then
                MessageBox.Show("You must select at least one 'Settings Option'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim strNewTableName As String = String.Empty
            Dim CustomEntityDescriptor As CustomEntityDescriptor = Nothing

            'Validating
            Dim doImport As Boolean = True
            ' Counted during validation and tested only after the loop, so every checked row is
            ' validated before the empty-selection message can appear.
            Dim iSelectedCount As Integer = 0
            ' First pass checks rows only. Each failure exits before anything is imported, so a
            ' rejected row leaves the database untouched.
            For rowIndex As Integer = 0 To gridexImportTables.RowCount - 1
                Dim gridexRow As Janus.Windows.GridEX.GridEXRow = Nothing
                gridexRow = gridexImportTables.GetRow(rowIndex)
                If gridexRow.IsChecked = True Then
                    iSelectedCount += 1
                    ' A new-table row is checked against the name the user typed in TableName,
                    ' after invalid characters and all spaces are removed. For example, "Sales
                    ' Leads" becomes "SalesLeads".
                    If gridexRow.DataRow.item("isNewTable") = True Then
                        strNewTableName = String.Empty
                        strNewTableName = gridexRow.DataRow.item("TableName")
                        strNewTableName = Strings.StripInvalidCharacters(strNewTableName)
                        strNewTableName = strNewTableName.Replace(" ", "")

                        If strNewTableName = String.Empty Then
                            MessageBox.Show("Please enter the new table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        ' The reserved words are matched on the upper-cased name as substrings. So
                        ' "MyNotes" is rejected because it contains NOTE, and "historyLog" is
                        ' rejected because it contains HISTORY.
                        If strNewTableName.ToUpper.Contains("GALLANEX_") Then
                            MessageBox.Show("Invalid table name. Please remove 'Gallanex_' from the custom table name.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        If strNewTableName.ToUpper.Contains("OPPORTUNITY") Then
                            MessageBox.Show("Invalid table name. Please remove 'Opportunity' from the custom table name.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        If strNewTableName.ToUpper.Contains("ACTIVITY") Then
                            MessageBox.Show("Invalid table name. Please remove 'Activity' from the custom table name.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        If strNewTableName.ToUpper.Contains("NOTE") Then
                            MessageBox.Show("Invalid table name. Please remove 'Note' from the custom table name.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        If strNewTableName.ToUpper.Contains("HISTORY") Then
                            MessageBox.Show("Invalid table name. Please remove 'History' from the custom table name.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        If strNewTableName.ToUpper.Contains(" ") Then
                            MessageBox.Show("ACT! does not support spaces in the table name." & vbCr & vbCr & "Please rename your table without spaces.                                                              ", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If


                        ' A new name must not match a table that already has a descriptor.
                        If CustomSubEntity.GetCustomEntityDescriptor(HostFramework, strNewTableName) IsNot Nothing Then
                            MessageBox.Show("View name of '" & strNewTableName & "' already exist! Please enter a different name.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        ' Writes the cleaned name back into the row so the import pass uses
                        ' exactly what was validated.
                        gridexRow.DataRow.item("TableName") = strNewTableName
                    Else
                        ' For an existing-table row, the zip's table name must resolve to an
                        ' entity manager in the current database.
                        Dim mgr As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, gridexRow.DataRow.item("ImportTableName"))
                        If mgr Is Nothing Then
                            MessageBox.Show("Custom table: " + gridexRow.DataRow.item("ImportTableName") + " does not exists in the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    End If
                End If
            Next
            If iSelectedCount = 0 Then
                MessageBox.Show("Nothing selected to import.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Second pass does the import. If one row returns False the loop stops, but rows
            ' already imported stay imported, and the relation tables below are not added.
            For rowIndex As Integer = 0 To gridexImportTables.RowCount - 1
                Dim gridexRow As Janus.Windows.GridEX.GridEXRow = Nothing
                gridexRow = gridexImportTables.GetRow(rowIndex)
                If gridexRow.IsChecked = True Then
                    'Get parents
                    Dim parentEntities As ParentEntity = Nothing
                    ' All four parent entities are requested for every row. The per-row Addto
                    ' columns bound in the grid are not read here.
                    parentEntities = parentEntities + ParentEntity.Contact
                    parentEntities = parentEntities + ParentEntity.Company
                    parentEntities = parentEntities + ParentEntity.Group
                    parentEntities = parentEntities + ParentEntity.Opportunity

                    ' The target is TableName for a new table and ImportTableName otherwise, and
                    ' both are proper-cased. For example, an existing row "projects" imports into
                    ' ProperCase("projects"). The ten checkboxes and the overwrite flag pass
                    ' straight through.
                    If CustomSubEntity.ImportCustomTableSettings(HostFramework, ProperCase(gridexRow.DataRow.item("ImportTableName")), IIf(gridexRow.DataRow.item("isNewTable"), ProperCase(gridexRow.DataRow.item("TableName")), ProperCase(gridexRow.DataRow.item("ImportTableName"))), String.Empty, parentEntities, gridexRow.DataRow.item("isNewTable"), Preferences.PreferenceFolderShared, ZipFileNameAndPath, Password, chkfileTypeDTB.Checked, chkfileTypeDLY.Checked, chkfileTypeLAY.Checked, chkfileTypeRULE.Checked, chkfileTypeMATH.Checked, chkfileTypeDOC.Checked, chkfileTypeRTF.Checked, chkfileTypeTPL.Checked, chkfileTypeTOOL.Checked, chkfileTypePICKLISTS.Checked, chkOverwriteExisitingSettings.Checked) = False Then
                        Exit Sub
                    End If
                End If
            Next

            ' Runs once, after every checked row has imported.
            CustomSubEntityRelations.addRelationTable(HostFramework)
            CustomSubEntityRelations.addExtendedActivityTable(HostFramework)

            MessageBox.Show("Import complete.                                    ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' Password errors are recognised by exact message text. Any other message, or a
            ' reworded one, falls through to the error log without a dialog.
            If ex.Message = "No password set." Then
                MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf ex.Message = "Invalid password" Then
                MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                LogError.Write(ex, "btnOK_Click")
            End If
        End Try
    End Sub
    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        GetZipFile()
    End Sub
    ''' <summary>
    ''' Returns True when the dialog is cancelled (the grid is cleared but the previous path is
    ''' kept). It returns False only when reading the zip fails.
    ''' </summary>
    Private Function GetZipFile() As Boolean
        Try
            Dim ofl As New OpenFileDialog
            ofl.DefaultExt = "Zip"
            Dim initialDirectory As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\Projects"
            ' Collapses doubled backslashes, such as those produced when StartupPath already ends
            ' in a backslash. "C:\App\\Plugins" becomes "C:\App\Plugins".
            initialDirectory = initialDirectory.Replace("\\", "\")
            initialDirectory = initialDirectory.Replace("\\", "\")

            ofl.FileName = ""
            ' Falls back to My Documents when the plugin template folder is absent.
            If Not Directory.Exists(initialDirectory) Then initialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            ofl.InitialDirectory = initialDirectory

            ofl.Filter = "Zip Files|*.ZIP|All Files| *.*"
            ofl.Title = "Gallanex.UI.Impact.v5"
            If ofl.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ZipFileNameAndPath = ofl.FileName
                ' The controls are enabled before the names are read, so they stay enabled even if
                ' the password step later fails.
                btnOK.Enabled = True
                grpCustomTable.Enabled = True
                grpOptions.Enabled = True

                Dim customTableNames As New ArrayList
                Dim needPassword As Boolean = False
                Try
                    ' The first attempt uses the current Password, which is empty on the first
                    ' browse. Any exception, not only a password error, leads to the password
                    ' prompt.
                    customTableNames = CustomSubEntity.GetCustomTableNamesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, ZipFileNameAndPath, Password)
                Catch ex As Exception
                    needPassword = True
                End Try
                If needPassword = True Then
                    Try
                        ' If the prompt is cancelled, Password is unchanged and the retry uses it
                        ' as is. A failed retry clears the path, so OK then reports the zip as
                        ' missing.
                        Using frm As New frmEntitySettingsPassword
                            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                Password = frm.getPassword
                            End If
                        End Using
                        customTableNames = CustomSubEntity.GetCustomTableNamesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, ZipFileNameAndPath, Password)
                    Catch ex As Exception
                        ZipFileNameAndPath = String.Empty
                        If ex.Message = "No password set." Then
                            MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ElseIf ex.Message = "Invalid password" Then
                            MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            LogError.Write(ex, "GetZipFile")
                        End If
                        Return False
                    End Try
                End If
                ' Columns the grid binds to. btnOK_Click reads ImportTableName, isNewTable and
                ' TableName from these rows.
                Dim dt As New DataTable("CustomTable")
                dt.Columns.Add("ImportTableName", GetType(String))
                dt.Columns.Add("isNewTable", GetType(Boolean))
                dt.Columns.Add("TableName", GetType(String))
                dt.Columns.Add("AddtoContacts", GetType(Boolean))
                dt.Columns.Add("AddtoCompanies", GetType(Boolean))
                dt.Columns.Add("AddtoGroups", GetType(Boolean))
                dt.Columns.Add("AddtoOpportunities", GetType(Boolean))
                Dim entityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                For Each customTableName As String In customTableNames
                    entityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, customTableName.ToString)
                    ' For an existing table, the Addto flags are decoded from the descriptor's
                    ' ParentEntity bitmask. For example, a Contact-and-Company parent gives True,
                    ' True, False, False. TableName is left empty because no new name is needed.
                    If entityDescriptor IsNot Nothing Then
                        Dim AddtoContacts As Boolean = (entityDescriptor.ParentEntity And ParentEntity.Contact) = ParentEntity.Contact
                        Dim AddtoCompanies As Boolean = (entityDescriptor.ParentEntity And ParentEntity.Company) = ParentEntity.Company
                        Dim AddtoGroups As Boolean = (entityDescriptor.ParentEntity And ParentEntity.Group) = ParentEntity.Group
                        Dim AddtoOpportunities As Boolean = (entityDescriptor.ParentEntity And ParentEntity.Opportunity) = ParentEntity.Opportunity
                        dt.Rows.Add(customTableName.ToString, False, "", AddtoContacts, AddtoCompanies, AddtoGroups, AddtoOpportunities)
                    Else
                        'custom table is missing, so import it in as-is.
                        dt.Rows.Add(customTableName.ToString, True, customTableName.ToString, True, True, True, True)
                    End If
                Next
                ' Rebinding replaces any rows from an earlier browse.
                gridexImportTables.SetDataBinding(dt, "")
            Else
                gridexImportTables.DataSource = Nothing
            End If
            Return True
        Catch ex As Exception
            LogError.Write(ex, "GetZipFile")
        End Try
        Return False
    End Function

    Private Sub grpCustomTable_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles grpCustomTable.Enter

    End Sub

    ''' <summary>
    ''' Checks every row so all tables in the zip are selected by default. Errors here, such as when
    ''' nothing is bound after a cancelled browse, are ignored.
    ''' </summary>
    Private Sub frmEntitySettingsImport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            gridexImportTables.CheckAllRecords()
        Catch ex As Exception
        End Try
    End Sub
End Class
