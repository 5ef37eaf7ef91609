' Runs a multi-page install wizard that adds packaged custom-table templates to the current
' database. Both constructors restore the two skip checkboxes from preferences and move the wizard
' one page on. PopulateTemplates fills the template list from a folder under My Documents. Picking
' an entry, browsing for a file or pressing Next calls PopulateEntitySettings, which stores the
' chosen path in ZipFileNameAndPath and rebuilds odtCustomTable from the table names found in the
' package. The Finish handler then uses that path, the cached Password and odtCustomTable to
' import the tables, and the tables-only checkbox switches each of these steps between .dtb files
' and .zip packages.
Imports Gallanex.Common.Utilities

Public Class frmWelcomeWizard

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Preference store shared by the whole form: the constructors read the skip flags from it, the
    ''' checkbox handlers write them back, and its PreferenceFolderShared is passed to every package
    ''' read and import.
    ''' </summary>
    Dim Preferences As Preferences_Impact
    ''' <summary>
    ''' Empty until the password dialog returns OK. After that it is cached and reused for every
    ''' later package read and for the import at Finish, so the user is asked again only when a read
    ''' with the cached value fails.
    ''' </summary>
    Dim Password As String = String.Empty
    ''' <summary>
    ''' Path of the package currently chosen. PopulateEntitySettings and the list selection handler
    ''' set it. It is reset to empty when a password retry fails, and GoodZip then reports False.
    ''' </summary>
    Private _ZipFileNameAndPath As String = String.Empty
    ''' <summary>
    ''' One row per table listed in the package, rebuilt by PopulateEntitySettings. Finish loops
    ''' over its rows, so while it is still this initial empty table the loop imports nothing.
    ''' </summary>
    Dim odtCustomTable As New System.Data.DataTable("CustomTable")
    Private Property ZipFileNameAndPath() As String
        Get
            Return _ZipFileNameAndPath
        End Get
        Set(ByVal value As String)
            _ZipFileNameAndPath = value
        End Set
    End Property
    ''' <summary>
    ''' True only when the stored path names an existing file. An empty path gives False.
    ''' </summary>
    Public ReadOnly Property GoodZip() As Boolean
        Get
            Return IO.File.Exists(ZipFileNameAndPath)
        End Get
    End Property
    ''' <summary>
    ''' Preference values must equal "TRUE" exactly to tick a box, so "FALSE", any other text or a
    ''' missing key leaves the box unchanged. The per-database key ends with the current database
    ''' name, so each database keeps its own skip flag.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cPreferences_Toolkit As Preferences_Impact)

        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Preferences = cPreferences_Toolkit

        'find out if the SkipAlways checkbox is already checked
        If Preferences.GetValue("WelcomeWizard.SkipAlways") = "TRUE" Then chkSkipAlways.Checked = True
        If Preferences.GetValue("WelcomeWizard.SkipDatabase." & Me.HostFramework.CurrentDatabase) = "TRUE" Then chkSkipDatabase.Checked = True
        ' Starts the wizard one page in, so the form opens past its first page.
        ImportWizard.NavigateNext()
        AddHandler chkSkipDatabase.CheckedChanged, AddressOf chkSkipDatabase_CheckedChanged
        AddHandler chkSkipAlways.CheckedChanged, AddressOf chkSkipAlways_CheckedChanged

    End Sub
    ''' <summary>
    ''' Same setup as the first constructor, except that the caller fixes tables-only mode and the
    ''' checkbox is hidden, so the user cannot switch modes. The header text shows which mode was
    ''' chosen.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cPreferences_Toolkit As Preferences_Impact, ByVal CustomTableOnly As Boolean)

        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Preferences = cPreferences_Toolkit

        'find out if the SkipAlways checkbox is already checked
        If Preferences.GetValue("WelcomeWizard.SkipAlways") = "TRUE" Then chkSkipAlways.Checked = True
        If Preferences.GetValue("WelcomeWizard.SkipDatabase." & Me.HostFramework.CurrentDatabase) = "TRUE" Then chkSkipDatabase.Checked = True
        ' Setting Checked raises chkTablsOnly_CheckChanges when the value actually changes, and
        ' that handler refills the template list for the new mode.
        chkTablsOnly.Checked = CustomTableOnly
        chkTablsOnly.Visible = False
        If CustomTableOnly Then
            lblHeader.Text = "Impact Suite table wizard"
        Else
            lblHeader.Text = "Impact Suite template wizard"
        End If
        ImportWizard.NavigateNext()
        AddHandler chkSkipDatabase.CheckedChanged, AddressOf chkSkipDatabase_CheckedChanged
        AddHandler chkSkipAlways.CheckedChanged, AddressOf chkSkipAlways_CheckedChanged

    End Sub

    ''' <summary>
    ''' Fills the template list once the wizard loads, using whichever mode the constructor set.
    ''' </summary>
    Private Sub ImportWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportWizard.Load
        PopulateTemplates()
    End Sub
    ''' <summary>
    ''' Re-reads the stored package when the user leaves the template page. Cancelling the event on
    ''' failure keeps the wizard on this page, for example when a failed password retry has emptied
    ''' the path and the file-missing warning appears.
    ''' </summary>
    Private Sub wizSelectTemplate_NextButtonClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles wizSelectTemplate.NextButtonClick
        If PopulateEntitySettings(ZipFileNameAndPath) = False Then e.Cancel = True
    End Sub
    Private Sub wizSelectEntities_NextButtonClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub
    ''' <summary>
    ''' Installs the selected package. In tables-only mode the .dtb goes straight to
    ''' OpenDefineEntityGallanex, with its file name as the table name. Otherwise each row of
    ''' odtCustomTable is imported in order. A rejected name or a failed import leaves the loop
    ''' early, so rows already imported are not undone here and the relation tables are not added.
    ''' </summary>
    Private Sub ImportWizard_FinishButtonClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ImportWizard.FinishButtonClick
        ' Every exception from either branch lands in the single handler below. Two exact message
        ' texts become user warnings, anything else is logged, and in all these cases the form
        ' stays open.
        Try
            'import the settings
            If chkTablsOnly.Checked Then
                ' Tables-only mode runs none of the name checks below. The table name is the file
                ' name without its extension, so "C:\T\Projects.dtb" installs as "Projects", and
                ' no parent entity is passed.
                CustomSubEntity.OpenDefineEntityGallanex(HostApplication, HostFramework, Nothing, JustFileNameNoExt(ZipFileNameAndPath), ZipFileNameAndPath, Preferences)
            Else
                For Each row As DataRow In odtCustomTable.Rows
                    Dim ParentEntity As Act.Framework.CustomEntities.ParentEntity = Nothing
                    If Reflection.Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                        ParentEntity = Act.Framework.CustomEntities.ParentEntity.Contact Or _
                                        Act.Framework.CustomEntities.ParentEntity.Group Or _
                                        Act.Framework.CustomEntities.ParentEntity.Company Or _
                                        Act.Framework.CustomEntities.ParentEntity.Opportunity
                    Else
                        ParentEntity = Act.Framework.CustomEntities.ParentEntity.Contact Or _
                                       Act.Framework.CustomEntities.ParentEntity.Group Or _
                                       Act.Framework.CustomEntities.ParentEntity.Company
                    End If


                    Dim TableName As String = String.Empty
                    ' The target name is proper-cased, stripped of invalid characters and then
                    ' cleared of spaces. If ProperCase returns "My Table", the result is
                    ' "MyTable".
                    TableName = ProperCase(row("TableName"))
                    TableName = StripInvalidCharacters(TableName)
                    TableName = TableName.Replace(" ", "")
                    ' A name that normalizes to nothing stops the whole install at this row.
                    If TableName = String.Empty Then
                        MessageBox.Show("Please enter the new table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    ' The checks compare in upper case and match substrings, so case does not
                    ' matter and partial matches count. For example, "MyNotes" becomes "MYNOTES",
                    ' which contains "NOTE", and the name is refused.
                    If TableName.ToUpper.Contains("GALLANEX_") Then
                        MessageBox.Show("Invalid table name. Please remove 'Gallanex_' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    ElseIf TableName.ToUpper.Contains("OPPORTUNITY") Then
                        MessageBox.Show("Invalid table name. Please remove 'Opportunity' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    ElseIf TableName.ToUpper.Contains("ACTIVITY") Then
                        MessageBox.Show("Invalid table name. Please remove 'Activity' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    ElseIf TableName.ToUpper.Contains("NOTE") Then
                        MessageBox.Show("Invalid table name. Please remove 'Note' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    ElseIf TableName.ToUpper.Contains("HISTORY") Then
                        MessageBox.Show("Invalid table name. Please remove 'History' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    ElseIf TableName.ToUpper.Contains(" ") Then
                        MessageBox.Show("ACT! does not support spaces in the custom table names." & Chr(13) & Chr(13) & "Please rename your table without spaces.                                                              ", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    ElseIf CustomSubEntity.GetCustomEntityDescriptor(HostFramework, TableName) IsNot Nothing Then
                        MessageBox.Show("Custom table named '" & TableName & "' already exist!", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    End If
                    ' ImportTableName is the table's name inside the package, and TableName is the
                    ' normalized target name. The parent set comes from the version check above,
                    ' not from the row's Addto columns. A False result leaves the loop without
                    ' showing any message.
                    If CustomSubEntity.ImportCustomTableSettings(HostFramework, row("ImportTableName"), TableName, String.Empty, _
                        ParentEntity, True, Preferences.PreferenceFolderShared, ZipFileNameAndPath, _
                        Password, True, True, True, True, True, True, True, True, True) = True Then

                    Else
                        Exit Sub
                    End If
                Next
                ' Runs once, and only after every row has imported.
                CustomSubEntityRelations.addRelationTable(HostFramework)
                CustomSubEntityRelations.addExtendedActivityTable(HostFramework)

            End If

            MessageBox.Show("Installation complete.                                    ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Setting DialogResult before Close tells the caller that the install succeeded.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' The two password cases are recognized only by exact message text. A different
            ' wording from the import code would fall through to logging.
            If ex.Message = "No password set." Then
                MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf ex.Message = "Invalid password" Then
                MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                Gallanex.Common.Utilities.LogError.Write(ex, "btnOK_Click")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Switching modes refills the list with the other file extension.
    ''' </summary>
    Private Sub chkTablsOnly_CheckChanges(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTablsOnly.CheckedChanged

        PopulateTemplates()

    End Sub
    ''' <summary>
    ''' Returns True when the package could be read. FileName is stored in ZipFileNameAndPath before
    ''' any check, so later preview and Finish calls see it even when this returns False.
    ''' </summary>
    Private Function PopulateEntitySettings(ByVal FileName As String) As Boolean


        Try
            ZipFileNameAndPath = FileName
            If IO.File.Exists(ZipFileNameAndPath) = False Then
                MessageBox.Show("Zip file is missing: " & ZipFileNameAndPath, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' Tables-only mode just lists the file name. odtCustomTable is left as it was, because
            ' Finish does not use it in this mode.
            If chkTablsOnly.Checked = True Then
                lslTablesToInstall.Items.Clear()
                lslTablesToInstall.Items.Add(JustFileNameNoExt(ZipFileNameAndPath))
                Return True
            End If

            Dim asTableList As New ArrayList
            Dim bError As Boolean = False
            ' The first attempt uses the cached Password. Any exception, not only a password
            ' error, leads to exactly one password prompt and one retry.
            Try
                asTableList = CustomSubEntity.GetCustomTableNamesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, ZipFileNameAndPath, Password)
            Catch ex As Exception
                bError = True
            End Try
            If bError Then
                Try
                    Using x As New frmEntitySettingsPassword
                        ' If the dialog is cancelled, Password keeps its old value and the retry
                        ' below uses that value.
                        If x.ShowDialog = Windows.Forms.DialogResult.OK Then Password = x.getPassword
                    End Using
                    asTableList = CustomSubEntity.GetCustomTableNamesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, ZipFileNameAndPath, Password)
                Catch ex As Exception
                    ' A failed retry clears the stored path, so GoodZip turns False and the next
                    ' Next click reports the file as missing.
                    ZipFileNameAndPath = String.Empty
                    If ex.Message = "No password set." Then
                        MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ElseIf ex.Message = "Invalid password" Then
                        MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        Gallanex.Common.Utilities.LogError.Write(ex, "GetZipFile")
                    End If
                    Return False
                End Try
            End If
            'install tables
            odtCustomTable = New System.Data.DataTable("CustomTable")
            odtCustomTable.Columns.Add("ImportTableName", GetType(String))
            odtCustomTable.Columns.Add("isNewTable", GetType(Boolean))
            odtCustomTable.Columns.Add("TableName", GetType(String))
            odtCustomTable.Columns.Add("AddtoContacts", GetType(Boolean))
            odtCustomTable.Columns.Add("AddtoCompanies", GetType(Boolean))
            odtCustomTable.Columns.Add("AddtoGroups", GetType(Boolean))
            odtCustomTable.Columns.Add("AddtoOpportunities", GetType(Boolean))
            Dim ceDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
            Dim bPIsContact As Boolean
            Dim bPIsCompany As Boolean
            Dim bPIsGroup As Boolean
            Dim bPIsOpportunity As Boolean
            lslTablesToInstall.Items.Clear()
            ' A name that already exists in the database is marked as not new, and its Addto flags
            ' are copied from the existing parent mask. For example, Contact Or Company gives
            ' True, True, False, False for contacts, companies, groups and opportunities. An
            ' unknown name becomes a new table with all four flags True.
            For Each TableName As String In asTableList

                ceDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, TableName)
                lslTablesToInstall.Items.Add(TableName)
                If ceDescriptor IsNot Nothing Then
                    bPIsContact = CBool(ceDescriptor.ParentEntity And Act.Framework.CustomEntities.ParentEntity.Contact)
                    bPIsCompany = CBool(ceDescriptor.ParentEntity And Act.Framework.CustomEntities.ParentEntity.Company)
                    bPIsGroup = CBool(ceDescriptor.ParentEntity And Act.Framework.CustomEntities.ParentEntity.Group)
                    bPIsOpportunity = CBool(ceDescriptor.ParentEntity And Act.Framework.CustomEntities.ParentEntity.Opportunity)

                    odtCustomTable.Rows.Add(TableName.ToString(), False, TableName.ToString(), bPIsContact, bPIsCompany, bPIsGroup, bPIsOpportunity)

                Else

                    odtCustomTable.Rows.Add(TableName.ToString(), True, TableName.ToString(), True, True, True, True)
                End If

            Next

            Return True
        Catch ex As Exception
            LogError.Write(ex, "PopulateEntitySettings")
        End Try
        ' Reached only when the outer catch has logged an exception.
        Return False

    End Function

    ''' <summary>
    ''' Lists template names without extension from a fixed folder under My Documents: .dtb files in
    ''' tables-only mode, .zip files otherwise. If the folder is missing, the list is left
    ''' empty.
    ''' </summary>
    Private Sub PopulateTemplates()
        ' Both branches differ only in the file pattern. Next is enabled only when at least one
        ' template is found. Selecting index 0 then raises SelectedIndexChanged, which loads that
        ' first package.
        If chkTablsOnly.Checked Then
            lstTemplates.Items.Clear()

            lstTemplates.Items.Clear()
            Dim strFolderName As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.Templates\CustomView Templates\"
            Dim TemplateFolder As New IO.DirectoryInfo(strFolderName)
            If TemplateFolder.Exists Then
                For Each fi As IO.FileInfo In TemplateFolder.GetFiles("*.dtb")
                    lstTemplates.Items.Add(JustFileNameNoExt(fi.Name))
                Next
            End If
            If lstTemplates.Items.Count = 0 Then
                wizSelectTemplate.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
            Else
                wizSelectTemplate.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
                lstTemplates.SelectedIndex = 0
            End If

        Else

            lstTemplates.Items.Clear()

            lstTemplates.Items.Clear()
            Dim strFolderName As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.Templates\CustomView Templates\"
            Dim TemplateFolder As New IO.DirectoryInfo(strFolderName)
            If TemplateFolder.Exists Then
                For Each fi As IO.FileInfo In TemplateFolder.GetFiles("*.zip")
                    lstTemplates.Items.Add(JustFileNameNoExt(fi.Name))
                Next
            End If
            If lstTemplates.Items.Count = 0 Then
                wizSelectTemplate.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
            Else
                wizSelectTemplate.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
                lstTemplates.SelectedIndex = 0
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens a file dialog whose filter follows the mode. Only a file that PopulateEntitySettings
    ''' accepts is added to the list, as a full path rather than a bare name. Selecting that item
    ''' runs the selection handler, which sees that the file exists and uses the path as it is.
    ''' </summary>
    Private Function GetZipFile() As Boolean
        Try

            Dim ofdSettingsZip As New OpenFileDialog
            If chkTablsOnly.Checked Then
                ofdSettingsZip.DefaultExt = "dtb"
                ofdSettingsZip.Filter = "Table templates|*.DTB|All Files| *.*"
            Else
                ofdSettingsZip.DefaultExt = "Zip"
                ofdSettingsZip.Filter = "Zip Files|*.ZIP|All Files| *.*"
            End If

            ofdSettingsZip.FileName = ""
            ofdSettingsZip.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyComputer)
            ofdSettingsZip.Title = "Gallanex.UI.Impact.v4"
            If ofdSettingsZip.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                If PopulateEntitySettings(ofdSettingsZip.FileName) = True Then
                    lstTemplates.Items.Add(ofdSettingsZip.FileName)
                    lstTemplates.SelectedIndex = lstTemplates.Items.Count - 1
                    Return True
                End If
            End If
            Return False
        Catch ex As Exception
            LogError.Write(ex, "GetZipFile")
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Creates the template folder when it is missing, then downloads templates into it. A result
    ''' of -1 suppresses the completion message. The list is refreshed either way, so new files
    ''' appear at once.
    ''' </summary>
    Private Sub uiBtnDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnDownload.Click
        Try
            Dim strTemplateFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\\Gallanex.Templates\CustomView Templates\"
            If IO.Directory.Exists(strTemplateFolder) = False Then IO.Directory.CreateDirectory(strTemplateFolder)
            Dim intDownloadedFiles As Integer = CustomSubEntity.DownloadWebTempaltes(strTemplateFolder)
            If intDownloadedFiles <> -1 Then MessageBox.Show("Download complete. " & intDownloadedFiles.ToString() & " files downloaded.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

            PopulateTemplates()
        Catch ex As System.Net.WebException
            MessageBox.Show("Could not connect to the internet at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnGetMore_Click")
        End Try
    End Sub

    Private Sub uiBtnGetZipFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnGetZipFile.Click
        GetZipFile()
    End Sub

    ''' <summary>
    ''' List items are either bare names from the template folder or full paths added by GetZipFile,
    ''' and File.Exists tells the two apart. A bare name is turned into a path by adding the folder
    ''' in front and the mode's extension at the end.
    ''' </summary>
    Private Sub lstTemplates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTemplates.SelectedIndexChanged

        Try

            If chkTablsOnly.Checked Then
                ' Table templates have no preview image, so the picture and preview button are
                ' hidden.
                PictureBox1.Visible = False
                uiBtnPreview.Visible = False
                If lstTemplates.SelectedItem Is Nothing Then Exit Sub
                If IO.File.Exists(lstTemplates.SelectedItem) = False Then
                    Dim TemplateFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.Templates\CustomView Templates\"
                    ' If loading fails, the path is set again here because a failed password retry
                    ' inside PopulateEntitySettings empties it. This keeps the selection pointing
                    ' at the chosen file.
                    If PopulateEntitySettings(TemplateFolder + lstTemplates.SelectedItem + ".DTB") = False Then
                        ZipFileNameAndPath = TemplateFolder + lstTemplates.SelectedItem + ".DTB"
                    End If
                Else
                    ZipFileNameAndPath = lstTemplates.SelectedItem
                End If
            Else
                PictureBox1.Visible = True
                uiBtnPreview.Visible = True
                ' In package mode, having no selection disables Next so the wizard cannot move on
                ' without a package.
                If lstTemplates.SelectedItem = Nothing Then
                    wizSelectTemplate.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
                    Exit Sub
                Else
                    wizSelectTemplate.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True

                End If

                If IO.File.Exists(lstTemplates.SelectedItem) = False Then
                    Dim TemplateFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.Templates\CustomView Templates\"
                    If PopulateEntitySettings(TemplateFolder + lstTemplates.SelectedItem + ".zip") = False Then
                        ZipFileNameAndPath = TemplateFolder + lstTemplates.SelectedItem + ".zip"
                    End If
                Else
                    ZipFileNameAndPath = lstTemplates.SelectedItem
                End If

                ' Shows the first PNG found in the package, zoomed to fit. When there is none, the
                ' image is cleared.
                Dim strLoactionOfPicture As String = GetImageLocationFromZip()
                If IO.File.Exists(strLoactionOfPicture) = True Then
                    PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
                    PictureBox1.ImageLocation = strLoactionOfPicture
                Else
                    PictureBox1.ImageLocation = ""
                End If

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "lstTemplates_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Opens a web page with the system's default handler.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.vendor.example/Reseller.aspx")

    End Sub

    ''' <summary>
    ''' Opens the help page with the system's default handler.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        System.Diagnostics.Process.Start("http://help.vendor.example/helpconsole2008/Toolkit/default.aspx?pageid=Welcome")
    End Sub
    Private Sub chkSkipDatabase_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSkipDatabase.CheckedChanged
        ' Writes "TRUE" or "FALSE" under the current database's key. Because the constructors only
        ' test for "TRUE", a stored "FALSE" behaves like an unset key.
        Preferences.SetValue("WelcomeWizard.SkipDatabase." & HostFramework.CurrentDatabase, IIf(chkSkipDatabase.Checked, "TRUE", "FALSE"))
    End Sub

    Private Sub chkSkipAlways_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSkipAlways.CheckedChanged
        Preferences.SetValue("WelcomeWizard.SkipAlways", IIf(chkSkipAlways.Checked, "TRUE", "FALSE"))
    End Sub

    Private Sub ImportWizard_CancelButtonClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ImportWizard.CancelButtonClick
        ' Button2 makes No the default answer, so pressing Enter does not cancel. Only Yes closes
        ' the form.
        If MessageBox.Show("Are you sure you want to cancel the installation wizard?", "Installation Wizard", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then Me.Close()
    End Sub

    ''' <summary>
    ''' Pulls the preview again from the current package and opens it with the system's default
    ''' viewer.
    ''' </summary>
    Private Sub uiBtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnPreview.Click
        Try
            Dim strFileName As String = GetImageLocationFromZip()
            If IO.File.Exists(strFileName) Then
                System.Diagnostics.Process.Start(strFileName)
            Else
                MessageBox.Show("No preview available.", "Preview", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnPreview_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Asks the package for its PNG files and returns the first path, or an empty string when there
    ''' are none. It uses the same single password prompt and retry as PopulateEntitySettings. A
    ''' failed retry clears the stored path and leaves the list empty, so the result is an empty
    ''' string.
    ''' </summary>
    Private Function GetImageLocationFromZip() As String
        Try
            Dim asTableList As New ArrayList
            Dim bError As Boolean = False
            Try
                asTableList = CustomSubEntity.GetFilesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, ZipFileNameAndPath, Password, "PNG", True)
            Catch ex As Exception
                bError = True
            End Try
            If bError Then
                Try
                    Using x As New frmEntitySettingsPassword
                        If x.ShowDialog = Windows.Forms.DialogResult.OK Then Password = x.getPassword
                    End Using
                    asTableList = CustomSubEntity.GetFilesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, ZipFileNameAndPath, Password, "PNG", True)
                Catch ex As Exception
                    ZipFileNameAndPath = String.Empty
                    If ex.Message = "No password set." Then
                        MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ElseIf ex.Message = "Invalid password" Then
                        MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        Gallanex.Common.Utilities.LogError.Write(ex, "GetZipFile")
                    End If
                End Try
            End If
            If asTableList.Count > 0 Then
                Return CStr(asTableList(0))
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetImageLocation")
        End Try
        Return String.Empty

    End Function
End Class
