' Lets the user pick a settings zip and imports the custom table settings it contains into the
' host framework. The constructor opens the file picker straight away. Choosing a zip lists its
' table names in a grid, one row per table, marked as an existing table or a new one. If reading
' the zip fails, the user is asked for a password once and the read is retried; that password is
' kept and reused by the import. OK checks the zip, the option boxes and every checked row before
' importing anything, then imports each checked row and ensures the relation tables exist.
Option Explicit On
Imports Gallanex.Common.Utilities
Imports System.Runtime.InteropServices

Public Class frmEntitySettingsImport : Inherits CustomControls.FormGallanex
  Private HostFramework As Act.Framework.ActFramework
  Private Preferences As Preferences_Impact
  ''' <summary>
  ''' Stays empty until the password dialog returns OK, and is passed to both the zip listing call
  ''' and the import call.
  ''' </summary>
  Private Password As String = String.Empty
  Private _ZipFileNameAndPath As String = String.Empty
  ''' <summary>
  ''' The setter also writes the text box, so assigning an empty string clears the path the user
  ''' sees.
  ''' </summary>
  Private Property ZipFileNameAndPath As String
    Get
      Return Me._ZipFileNameAndPath
    End Get
    Set(ByVal value As String)
      Me._ZipFileNameAndPath = value
      Me.txtZipFileName.Text = value
    End Set
  End Property
  ''' <summary>
  ''' Checks only that the file exists, not that it is a readable settings zip.
  ''' </summary>
  Public ReadOnly Property GoodZip As Boolean
    Get
      Return System.IO.File.Exists(Me.ZipFileNameAndPath)
    End Get
  End Property

#Region " NEW "
  ''' <summary>
  ''' Import dialog.
  ''' </summary>
  Public Sub New(ByVal HostFramework As Act.Framework.ActFramework,
                 ByVal cPreferences_Toolkit As Preferences_Impact,
                 ByVal DefaultEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor)
    ' Must run before GetZipFile, because the property setter and GetZipFile both touch controls.
    ' The picker therefore appears during construction, before the form is shown.
    Me.InitializeComponent()
    Me.HostFramework = HostFramework
    Me.Preferences = cPreferences_Toolkit
    Me.GetZipFile()
  End Sub
#End Region

#Region " OK "
  Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
    Try
      ' Also catches the case where the password failed, since GetZipFile then sets the path to an
      ' empty string and File.Exists("") is False.
      If System.IO.File.Exists(Me.ZipFileNameAndPath) = False Then
        MessageBox.Show("Zip file is missing: " & Me.ZipFileNameAndPath, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return
      End If
      ' Uses And, which does not short-circuit, so every box is read; the condition is True only
      ' when no option is checked.
      If (Not Me.chkfileTypeDLY.Checked) And
            (Not Me.chkfileTypeDOC.Checked) And
            (Not Me.chkfileTypeDTB.Checked) And
            (Not Me.chkfileTypeLAY.Checked) And
            (Not Me.chkfileTypeMATH.Checked) And
            (Not Me.chkfileTypeRULE.Checked) And
            (Not Me.chkfileTypeTOOL.Checked) And
            (Not Me.chkfileTypePICKLISTS.Checked) And
            (Not Me.chkfileTypeRTF.Checked) And
            (Not Me.chkfileTypeTPL.Checked) Then
        MessageBox.Show("You must select at least one 'Settings Option'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return
      End If
      Dim NewCustomTableName As String = String.Empty
      Dim xCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
      Dim xCustomEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
      Dim ValidateSettingsOK As Boolean = True
      Dim ImportCount As Integer = 0
      ' First pass: each checked row is validated before any import runs, so a bad row stops the
      ' whole import with nothing written.
      For index As Integer = 0 To gridexImportTables.RowCount - 1
        xCustomEntityDescriptor = Nothing
        xCustomEntityManager = Nothing
        Dim xGridexRow As Janus.Windows.GridEX.GridEXRow = Nothing
        xGridexRow = gridexImportTables.GetRow(index)
        If xGridexRow.IsChecked Then
          ImportCount += 1
          ' A new table's name is cleaned first; for example "My Table" loses its space and
          ' becomes "MyTable" after the Replace.
          If xGridexRow.DataRow("isNewTable") = True Then
            NewCustomTableName = String.Empty
            NewCustomTableName = xGridexRow.DataRow("TableName") ' create a new table.
            NewCustomTableName = NewCustomTableName.StripInvalidCharacters
            NewCustomTableName = NewCustomTableName.Replace(" ", "")

            If CustomSubEntity.isGoodCustomTableName(NewCustomTableName) = False Then
              Exit Sub
            End If

            xCustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, NewCustomTableName)
            If xCustomEntityDescriptor IsNot Nothing Then
              'View name of 'NewCustomTableName' already exist! Please enter a different name.
              System.Windows.Forms.MessageBox.Show("View name of '" & NewCustomTableName & "' already exist! Please enter a different name.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Warning)
              Exit Sub
            End If
            ' The cleaned name is written back to the row so the second pass imports under the
            ' same name that was checked here.
            xGridexRow.DataRow("TableName") = NewCustomTableName
          Else

            'Does table name exists?
            xCustomEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, xGridexRow.DataRow("ImportTableName"))
            ' For an existing target, the table named in the zip must already be present in the
            ' database.
            If xCustomEntityManager Is Nothing Then
              MessageBox.Show("Custom table: " + xGridexRow.DataRow("ImportTableName") + " does not exists in the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
              Exit Sub
            End If
          End If
        End If
      Next

      ' Reached only when every row passed validation; zero checked rows means nothing would be
      ' imported.
      If ImportCount = 0 Then
        MessageBox.Show("Nothing selected to import.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return
      End If

      ' Second pass does the actual imports, in grid order.
      For index As Integer = 0 To gridexImportTables.RowCount - 1
        Dim xGridexRow As Janus.Windows.GridEX.GridEXRow = Nothing
        xGridexRow = gridexImportTables.GetRow(index)
        If xGridexRow.IsChecked Then
          ' The four parent entity values are added together, so every imported table is related
          ' to contacts, companies, groups and opportunities. The grid's AddtoX columns are not
          ' read here.
          Dim RelatedTo As Act.Framework.CustomEntities.ParentEntity = 0
          RelatedTo += Act.Framework.CustomEntities.ParentEntity.Contact
          RelatedTo += Act.Framework.CustomEntities.ParentEntity.Company
          RelatedTo += Act.Framework.CustomEntities.ParentEntity.Group
          RelatedTo += Act.Framework.CustomEntities.ParentEntity.Opportunity

          ' The target name is TableName for new rows and ImportTableName otherwise, both in
          ' ProperCase. The selected file-type boxes and the overwrite box are passed through
          ' unchanged for every row.
          If CustomSubEntity.ImportCustomTableSettings(Me.HostFramework,
                                                       CStr(xGridexRow.DataRow("ImportTableName")).ProperCase,
                                                       IIf(xGridexRow.DataRow("isNewTable"),
                                                           CStr(xGridexRow.DataRow("TableName")).ProperCase,
                                                           CStr(xGridexRow.DataRow("ImportTableName")).ProperCase),
                                                       String.Empty,
                                                       RelatedTo,
                                                       xGridexRow.DataRow("isNewTable"),
                                                       Me.Preferences.PreferenceFolderShared,
                                                       Me.ZipFileNameAndPath,
                                                       Me.Password,
                                                       Me.chkfileTypeDTB.Checked,
                                                       Me.chkfileTypeDLY.Checked,
                                                       Me.chkfileTypeLAY.Checked,
                                                       Me.chkfileTypeRULE.Checked,
                                                       Me.chkfileTypeMATH.Checked,
                                                       Me.chkfileTypeDOC.Checked,
                                                       Me.chkfileTypeRTF.Checked,
                                                       Me.chkfileTypeTPL.Checked,
                                                       Me.chkfileTypeTOOL.Checked,
                                                       Me.chkfileTypePICKLISTS.Checked,
                                                       Me.chkOverwriteExisitingSettings.Checked) = False Then
            ' Rows imported before this failure remain imported; later rows and the relation-table
            ' step are skipped.
            Exit Sub
          End If
        End If
      Next

      'Make sure the relationship table is create.
      CustomSubEntityRelations.addRelationTable(Me.HostFramework)
      ' Runs only after all checked rows have imported successfully.
      CustomSubEntityRelations.addExtendedActivityTable(Me.HostFramework)

      MessageBox.Show("Import complete.                                    ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

      ' Lets the caller of ShowDialog know that an import took place.
      Me.DialogResult = Windows.Forms.DialogResult.OK
      Me.Close()
    Catch ex As Exception
      ' Password problems are recognised by exact message text; any other exception is logged and
      ' the dialog stays open.
      If ex.Message = "No password set." Then
        MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      ElseIf ex.Message = "Invalid password" Then
        MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Else
        LogError.Write(ex, "btnOK_Click")
      End If
    End Try
  End Sub
#End Region

#Region " Browse "
  Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
    Me.GetZipFile()
  End Sub
#End Region

#Region " Get Zip File "
  ''' <summary>
  ''' Returns True when a zip was loaded or the picker was cancelled. Returns False when the
  ''' password retry fails or an unexpected error is logged.
  ''' </summary>
  Private Function GetZipFile() As Boolean
    Try
      Dim openFileDialog1 As New OpenFileDialog
      openFileDialog1.DefaultExt = "Zip"
      Dim DefaultPath As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\Projects"
      ' Two passes collapse runs of backslashes, e.g. four become two, then one.
      DefaultPath = DefaultPath.Replace("\\", "\")
      DefaultPath = DefaultPath.Replace("\\", "\")
      openFileDialog1.FileName = ""
      If IO.Directory.Exists(DefaultPath) = False Then
        ' Falls back to the user's documents folder when the plugin template folder is missing.
        DefaultPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
      End If
      openFileDialog1.InitialDirectory = DefaultPath
      openFileDialog1.Filter = "Zip Files|*.ZIP|All Files| *.*"
      openFileDialog1.Title = "Gallanex.UI.Impact.v11"

      ' On cancel the grid is emptied, but ZipFileNameAndPath keeps whatever value it had before.
      If openFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
        Me.ZipFileNameAndPath = openFileDialog1.FileName
        ' Enabled before the zip is read, so these stay enabled even if the password step fails;
        ' OK then reports the missing zip.
        Me.btnOK.Enabled = True
        Me.grpCustomTable.Enabled = True
        Me.grpOptions.Enabled = True

        Dim [imports] As New ArrayList
        Dim badPassword As Boolean = False
        ' The first attempt uses the current password, which is empty on first use. Any exception
        ' here is treated as a password problem.
        Try
          [imports] = CustomSubEntity.GetCustomTableNamesFromSettingsZip(Me.HostFramework, Me.Preferences.PreferenceFolderShared, Me.ZipFileNameAndPath, Me.Password)
        Catch ex As Exception
          badPassword = True
        End Try
        If badPassword Then
          Try
            ' If the user cancels, Password is unchanged and the retry below runs with the old
            ' value.
            Using dialog As New frmEntitySettingsPassword
              If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.Password = dialog.getPassword
              End If
            End Using
            [imports] = CustomSubEntity.GetCustomTableNamesFromSettingsZip(Me.HostFramework, Me.Preferences.PreferenceFolderShared, Me.ZipFileNameAndPath, Me.Password)
          Catch ex As Exception
            ' Clearing the path also clears the text box, leaving no zip selected.
            Me.ZipFileNameAndPath = String.Empty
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

        ' Column names must match those read in btnOK_Click: ImportTableName, isNewTable and
        ' TableName.
        Dim dt As New DataTable("CustomTable")
        dt.Columns.Add("ImportTableName", GetType(String))
        dt.Columns.Add("isNewTable", GetType(Boolean))
        dt.Columns.Add("TableName", GetType(String))
        dt.Columns.Add("AddtoContacts", GetType(Boolean))
        dt.Columns.Add("AddtoCompanies", GetType(Boolean))
        dt.Columns.Add("AddtoGroups", GetType(Boolean))
        dt.Columns.Add("AddtoOpportunities", GetType(Boolean))

        Dim xCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
        For Each item As String In [imports]
          xCustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, item.ToString)
          If xCustomEntityDescriptor IsNot Nothing Then
            ' Each flag tests one bit of the descriptor's ParentEntity; a descriptor with Contact
            ' and Group set gives True, False, True, False.
            Dim AddtoContacts As Boolean = (xCustomEntityDescriptor.ParentEntity And Act.Framework.CustomEntities.ParentEntity.Contact) = Act.Framework.CustomEntities.ParentEntity.Contact
            Dim AddtoCompanies As Boolean = (xCustomEntityDescriptor.ParentEntity And Act.Framework.CustomEntities.ParentEntity.Company) = Act.Framework.CustomEntities.ParentEntity.Company
            Dim AddtoGroups As Boolean = (xCustomEntityDescriptor.ParentEntity And Act.Framework.CustomEntities.ParentEntity.Group) = Act.Framework.CustomEntities.ParentEntity.Group
            Dim AddtoOpportunities As Boolean = (xCustomEntityDescriptor.ParentEntity And Act.Framework.CustomEntities.ParentEntity.Opportunity) = Act.Framework.CustomEntities.ParentEntity.Opportunity
            ' An existing table gets an empty TableName, because the import uses ImportTableName
            ' as its target.
            dt.Rows.Add(item.ToString, False, "", AddtoContacts, AddtoCompanies, AddtoGroups, AddtoOpportunities)
          Else
            ' A name not found in the database becomes a new table of the same name, related to
            ' all four parent entities.
            dt.Rows.Add(item.ToString, True, item.ToString, True, True, True, True)
          End If
        Next
        ' Rebinding replaces any rows from a previously chosen zip.
        Me.gridexImportTables.SetDataBinding(dt, "")
      Else
        Me.gridexImportTables.DataSource = Nothing
      End If
      Return True
    Catch ex As Exception
      LogError.Write(ex, "GetZipFile")
    End Try
    Return False
  End Function
#End Region

#Region " Grid Entre "
  Private Sub grpCustomTable_Enter(sender As Object, e As EventArgs) Handles grpCustomTable.Enter
  End Sub
#End Region

#Region " Load"
  Private Sub frmEntitySettingsImport_Load(sender As Object, e As EventArgs) Handles Me.Load
    Try
      ' Checks every row loaded by the constructor, so all listed tables start selected; any error
      ' here is ignored.
      Me.gridexImportTables.CheckAllRecords()
    Catch ex As Exception

    End Try
  End Sub
#End Region

End Class
