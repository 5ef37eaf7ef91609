' Imports custom-table settings from a chosen zip file into the host framework. The constructor
' opens a file picker at once through GetZipFile, which reads the table names stored in the zip
' and binds one grid row per name. It first reads the zip with the current Password and asks for a
' password only if that read throws. Clicking OK checks every ticked row first, then imports each
' ticked row through CustomSubEntity.ImportCustomTableSettings. It then adds the relation and
' extended-activity links once. ZipFileNameAndPath and Password are set while browsing and reused
' by the import.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports System.IO

Imports Gallanex.Common.Utilities

Public Class frmEntitySettingsImport
    ''' <summary>
    ''' Framework instance passed to every CustomSubEntity lookup and import call, both when reading
    ''' the zip and when importing.
    ''' </summary>
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' Stays empty unless the first read of the zip throws and the user supplies a password; once
    ''' set, it is reused for later reads and for the import itself.
    ''' </summary>
    Private Password As String = String.Empty
    Private _ZipFileNameAndPath As String = String.Empty

    ''' <summary>
    ''' The setter also writes the bare file name into txtZipFileName, so assign through the
    ''' property rather than the field to keep the text box in step with the stored path.
    ''' </summary>
    Private Property ZipFileNameAndPath() As String
        Get
            Return _ZipFileNameAndPath
        End Get
        Set(ByVal value As String)
            _ZipFileNameAndPath = value
            Me.txtZipFileName.Text = Gallanex.Common.Utilities.Computer.JustFileName(value)
        End Set
    End Property

    ''' <summary>
    ''' True only when the stored path names an existing file; an empty or cleared path gives False.
    ''' </summary>
    Public ReadOnly Property GoodZip() As Boolean
        Get
            Return IO.File.Exists(ZipFileNameAndPath)
        End Get
    End Property

    Public Sub New(ByVal HostFramework As ActFramework, _
        ByVal cPreferences_Toolkit As Preferences_Impact, _
        ByVal DefaultEntityDescriptor As CustomEntityDescriptor)

        InitializeComponent()

        Me.HostFramework = HostFramework
        Me.Preferences = cPreferences_Toolkit

        If System.Reflection.Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
            Me.gridexImportTables.RootTable.Columns("AddtoOpportunities").Visible = True
        Else
            Me.gridexImportTables.RootTable.Columns("AddtoOpportunities").Visible = False
        End If

        ' The picker opens before the form is shown; cancelling leaves the grid unbound and OK
        ' then reports the missing zip.
        Call GetZipFile()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Checked again here because the path may be empty after a cancelled or failed browse,
            ' or the file may have been removed since it was chosen.
            If File.Exists(ZipFileNameAndPath) = False Then
                MessageBox.Show("Zip file is missing: " & ZipFileNameAndPath, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If _
                (chkfileTypeDLY.Checked = False And _
                 chkfileTypeDOC.Checked = False And _
                 chkfileTypeDTB.Checked = False And _
                 chkfileTypeLAY.Checked = False And _
                 chkfileTypeMATH.Checked = False And _
                chkfileTypeRULE.Checked = False And _
                 chkfileTypeTOOL.Checked = False And _
                 chkfileTypeTPL.Checked = False) Then
                MessageBox.Show("You must select at least one 'Settings Option'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim CheckCustomTableName As String = String.Empty
            Dim cDescriptor As CustomEntityDescriptor = Nothing
            Dim allowToContinue As Boolean = True

            ''-Validate that tables have a 'custom table name' specified
            Dim countRows As Integer = 0
            ' This first pass only validates and counts ticked rows, so a bad name stops the click
            ' before any table is imported.
            For loop1 As Integer = 0 To Me.gridexImportTables.RowCount - 1
                Dim row As Janus.Windows.GridEX.GridEXRow = Nothing
                row = Me.gridexImportTables.GetRow(loop1)
                If row.IsChecked Then
                    countRows = countRows + 1
                    ' For a new table the typed name is cleaned and every space is removed. For
                    ' example, "My Table" is tested as "MyTable".
                    If row.DataRow.item("isNewTable") = True Then
                        CheckCustomTableName = String.Empty
                        CheckCustomTableName = CStr(row.DataRow.item("TableName"))
                        CheckCustomTableName = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(CheckCustomTableName)
                        CheckCustomTableName = CheckCustomTableName.Replace(" ", "")

                        If CheckCustomTableName = String.Empty Then
                            MessageBox.Show("Please enter the new table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        ' ToUpper makes these substring checks case-insensitive, so "Notebook" is
                        ' rejected because it contains NOTE, and "MyHistoryLog" is rejected by the
                        ' HISTORY test.
                        If CheckCustomTableName.ToUpper.Contains("GALLANEX_") Then
                            MessageBox.Show("Invalid table name. Please remove 'Gallanex_' from the custom table name.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        If CheckCustomTableName.ToUpper.Contains("OPPORTUNITY") Then
                            MessageBox.Show("Invalid table name. Please remove 'Opportunity' from the custom table name.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        If CheckCustomTableName.ToUpper.Contains("ACTIVITY") Then
                            MessageBox.Show("Invalid table name. Please remove 'Activity' from the custom table name.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        If CheckCustomTableName.ToUpper.Contains("NOTE") Then
                            MessageBox.Show("Invalid table name. Please remove 'Note' from the custom table name.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        If CheckCustomTableName.ToUpper.Contains("HISTORY") Then
                            MessageBox.Show("Invalid table name. Please remove 'History' from the custom table name.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        If CheckCustomTableName.ToUpper.Contains(" ") Then
                            MessageBox.Show("ACT! does not support spaces in the table name." & Chr(13) _
                            & Chr(13) & "Please rename your table without spaces.                                                              ", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        ' A cleaned name that already has a custom entity descriptor is refused,
                        ' because importing would need a new, unused table name.
                        If CustomSubEntity.GetCustomEntityDescriptor(HostFramework, CheckCustomTableName) IsNot Nothing Then
                            MessageBox.Show("View name of '" & CheckCustomTableName & "' already exist! Please enter a different name.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        ' Writes the cleaned name back to the row, so the import pass below uses
                        ' the same value that passed these checks.
                        row.DataRow.item("TableName") = CheckCustomTableName
                    Else
                        ' An existing-table row must name a table the framework can already find
                        ' by its import name; otherwise the click stops.
                        If CustomSubEntity.GetEntityManager(HostFramework, row.DataRow.item("ImportTableName")) Is Nothing Then
                            MessageBox.Show("Custom table: " + row.DataRow.item("ImportTableName") + " does not exists in the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    End If
                End If
            Next

            ' Reached with zero only when no row is ticked, since any failing ticked row has
            ' already left the sub.
            If countRows = 0 Then
                MessageBox.Show("Nothing selected to import.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ''-Determine related entities
            For loop1 As Integer = 0 To Me.gridexImportTables.RowCount - 1
                Dim row As Janus.Windows.GridEX.GridEXRow = Nothing
                row = Me.gridexImportTables.GetRow(loop1)
                If row.IsChecked Then

                    ''--Determine related entities
                    Dim ParentEntity1 As ParentEntity
                    ' Starts from Nothing, which is zero for the enum, and adds the value of each
                    ' parent the row has ticked.
                    ParentEntity1 = Nothing
                    If row.DataRow.item("AddtoContacts") = True Then ParentEntity1 = ParentEntity1 + ParentEntity.Contact
                    If row.DataRow.item("AddtoCompanies") = True Then ParentEntity1 = ParentEntity1 + ParentEntity.Company
                    If row.DataRow.item("AddtoGroups") = True Then ParentEntity1 = ParentEntity1 + ParentEntity.Group

                    ' The Opportunity parent is added only on versions above 12, matching the
                    ' column shown in the constructor.
                    If System.Reflection.Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                        If row.DataRow.item("AddtoOpportunities") = True Then ParentEntity1 = ParentEntity1 + ParentEntity.Opportunity
                    End If

                    ' The target name is TableName for new tables and ImportTableName otherwise,
                    ' both proper-cased. A False result exits at once: later rows are skipped,
                    ' rows already imported stay imported, the link calls below do not run and the
                    ' dialog stays open.
                    If CustomSubEntity.ImportCustomTableSettings(HostFramework, _
                    Gallanex.Common.Utilities.Strings.ProperCase(row.DataRow.item("ImportTableName")), _
                    IIf(CBool(row.DataRow.item("isNewTable")), Gallanex.Common.Utilities.Strings.ProperCase(row.DataRow.item("TableName")), Gallanex.Common.Utilities.Strings.ProperCase(row.DataRow.item("ImportTableName"))), "", _
                      ParentEntity1, _
                    CBool(row.DataRow.item("isNewTable")), _
                    Preferences.PreferenceFolderShared, ZipFileNameAndPath, Password, _
                    Me.chkfileTypeDTB.Checked, Me.chkfileTypeDLY.Checked, Me.chkfileTypeLAY.Checked, _
                    Me.chkfileTypeRULE.Checked, Me.chkfileTypeMATH.Checked, Me.chkfileTypeDOC.Checked, _
                    Me.chkfileTypeTPL.Checked, Me.chkfileTypeTOOL.Checked, chkOverwriteExisitingSettings.Checked) Then
                    Else
                        Exit Sub
                    End If
                End If
            Next

            ''--Hook up any missing relationship links
            CustomSubEntityRelations.addRelationTable(HostFramework)
            ' These link calls run once, after every ticked row has imported successfully.
            CustomSubEntityRelations.addExtendedActivityTable(HostFramework)

            MessageBox.Show("Import complete.                                    ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Returning OK tells the caller the import finished.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' The two password cases are told apart by exact message text. Any other exception is
            ' only logged, and the dialog stays open.
            If ex.Message = "No password set." Then
                MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf ex.Message = "Invalid password" Then
                MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                LogError.Write(ex, "btnOK_Click")
            End If
        End Try
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Call GetZipFile()
    End Sub

    ''' <summary>
    ''' Returns True after a successful load or a cancelled picker, and False when reading the zip
    ''' or building the grid fails.
    ''' </summary>
    Private Function GetZipFile() As Boolean
        Try

            Dim openfiledlg As New OpenFileDialog
            openfiledlg.DefaultExt = "Zip"
            Dim sfilepath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\\Gallanex.Templates\CustomView Templates\"
            ' The literal holds three backslashes in a row. The first pass turns them into two,
            ' and the second pass into one, so both passes are needed.
            sfilepath = sfilepath.Replace("\\", "\")
            sfilepath = sfilepath.Replace("\\", "\")
            openfiledlg.FileName = ""
            openfiledlg.InitialDirectory = sfilepath
            openfiledlg.Filter = "Zip Files|*.ZIP|All Files| *.*"
            openfiledlg.Title = "Gallanex.UI.Impact.v4"

            ' On cancel the grid is unbound, but ZipFileNameAndPath keeps any earlier choice.
            If openfiledlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ZipFileNameAndPath = openfiledlg.FileName
                Me.btnOK.Enabled = True
                Me.grpCustomTable.Enabled = True
                Me.grpOptions.Enabled = True

                Dim owmcustomtables As New ArrayList
                Dim Conversion As Boolean = False
                ' Any failure of this first read, which uses the current Password, is taken to
                ' mean the zip needs a password.
                Try
                    owmcustomtables = CustomSubEntity.GetCustomTableNamesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, ZipFileNameAndPath, Password)
                Catch ex As Exception
                    ''--Check if the zip file has been encrypted
                    Conversion = True
                End Try

                If Conversion Then
                    Try
                        ' If the password dialog is cancelled, Password keeps its old value and
                        ' the retry below usually throws into the handler.
                        Using ofrm As New frmEntitySettingsPassword
                            If ofrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                Password = ofrm.getPassword
                            End If
                        End Using

                        owmcustomtables = CustomSubEntity.GetCustomTableNamesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, ZipFileNameAndPath, Password)
                    Catch exx As Exception
                        ' Clearing the path makes GoodZip False and makes OK report a missing zip
                        ' until another file is chosen.
                        ZipFileNameAndPath = String.Empty
                        If exx.Message = "No password set." Then
                            MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ElseIf exx.Message = "Invalid password" Then
                            MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            LogError.Write(exx, "GetZipFile")
                        End If
                        Return False
                    End Try
                End If

                ' These column names are the keys btnOK reads from each row, so renaming one here
                ' requires the same change there.
                Dim dt As New DataTable("CustomTable")
                dt.Columns.Add("ImportTableName", GetType(String))
                dt.Columns.Add("isNewTable", GetType(Boolean))
                dt.Columns.Add("TableName", GetType(String))
                dt.Columns.Add("AddtoContacts", GetType(Boolean))
                dt.Columns.Add("AddtoCompanies", GetType(Boolean))
                dt.Columns.Add("AddtoGroups", GetType(Boolean))
                dt.Columns.Add("AddtoOpportunities", GetType(Boolean))
                Dim cCustomEntityDescriptor As CustomEntityDescriptor = Nothing
                For Each name As String In owmcustomtables
                    cCustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, name.ToString)
                    ' Each parent flag is set only when its bit is present in the existing
                    ' descriptor's ParentEntity mask. Such a row is marked as an existing table
                    ' with a blank TableName.
                    If cCustomEntityDescriptor IsNot Nothing Then
                        Dim contacts As Boolean = ((cCustomEntityDescriptor.ParentEntity And ParentEntity.Contact) = ParentEntity.Contact)
                        Dim company As Boolean = ((cCustomEntityDescriptor.ParentEntity And ParentEntity.Company) = ParentEntity.Company)
                        Dim group As Boolean = ((cCustomEntityDescriptor.ParentEntity And ParentEntity.Group) = ParentEntity.Group)

                        Dim opportunity As Boolean = ((cCustomEntityDescriptor.ParentEntity And ParentEntity.Opportunity) = ParentEntity.Opportunity)

                        dt.Rows.Add(name.ToString, False, "", contacts, company, group, opportunity)
                    Else
                        ' A name with no descriptor becomes a new-table row. Its TableName
                        ' defaults to the import name, and all four parents start ticked.
                        dt.Rows.Add(name.ToString, True, name.ToString, True, True, True, True)
                    End If
                Next

                ' Rebinding replaces any rows left from an earlier browse.
                Me.gridexImportTables.SetDataBinding(dt, "")
            Else
                Me.gridexImportTables.DataSource = Nothing
            End If
            Return True
        Catch ex As Exception
            LogError.Write(ex, "GetZipFile")
            Return False
        End Try
    End Function

    Private Sub grpCustomTable_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpCustomTable.Enter

    End Sub

    Private Sub frmEntitySettingsImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Ticks every row by default; any exception here is ignored, so the form still loads.
            Me.gridexImportTables.CheckAllRecords()
        Catch ex As Exception
        End Try
    End Sub
End Class
