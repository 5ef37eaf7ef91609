' Partial form code that refreshes company geocodes from postcode files, reacts to preference,
' tab-page and project-switch events, and downloads, previews and installs custom-table templates.
' GeocodeUpdateOneCompany reads one postcode file into a table, then pushes an update to each
' company while driving the dual progress form. The template handlers share one folder under the
' application startup path. Download fills that folder, and list selection picks a zip from a type
' subfolder and shows its preview image. Install reads the table names from that zip, asks for a
' password when the first read fails, builds a settings table, imports each table and then adds
' the relation tables.
#Region " Imports "

Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports Act.Framework.Companies
Imports DevExpress.Utils
Imports Act.Framework.CustomEntities
Imports System.IO.Compression
Imports System.Runtime.InteropServices
Imports Act.Framework
Imports Microsoft.Win32
Imports Gallanex.Common.Utilities
Imports System.Security.Permissions
Imports System.Data.Sql
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Toolkit
Imports DevExpress.XtraEditors
Imports Act.Framework.Projects
Imports System.Drawing
Imports DevExpress.XtraCharts
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports System.Drawing.Drawing2D
Imports Act.Shared.Collections
Imports Act.Framework.Activities
Imports Act.Shared.Extensions
Imports System.Data.OleDb
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports System.Net.NetworkInformation
Imports System.Net.Mail

#End Region

Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


#Region " Geocode "
    ''' <summary>
    ''' Refresh the geocode information on a list of companies
    ''' </summary>
    Private Function GeocodeUpdateOneCompany(ByVal filename As String, ByVal cCompanytList As CompanyList, ByVal PostCodeFieldCompany As CompanyFieldDescriptor, ByVal FirstDigits As Boolean) As Boolean
        ' Returns True only when the user stops the run at the Escape prompt. Finishing the loop,
        ' getting no table or hitting a caught error all fall through to the Boolean default of
        ' False. Bar 1 of oProgressBarDual steps once per file, and bar 2 tracks the companies
        ' within this file.
        Try
            Dim dt As DataTable = Nothing

            oProgressBarDual.ProgressBar1.PerformStep()
            oProgressBarDual.lblTop.Text = "Loading " & filename
            oProgressBarDual.lblBottom.Text = " "
            oProgressBarDual.ProgressBar2.Value = 0

            oProgressBarDual.Show()
            oProgressBarDual.Refresh()

            ' DoEvents lets the progress form repaint, and lets the Escape flag be set, before the
            ' slow file read.
            Application.DoEvents()

            ' Only a file name that contains the US postcode marker is read with the USA flag set;
            ' every other file is read with it cleared.
            Dim USA As Boolean = False
            If filename.Contains("US_UnitedStateAmerica_Postcodes") Then
                USA = True
            End If


            dt = GeoCode.ReadGeoCodesIntoTable(filename, USA)

            oProgressBarDual.lblTop.Text = "Updating " & filename
            oProgressBarDual.Show()
            oProgressBarDual.Refresh()
            Application.DoEvents()

            ' When the file yields no table, no company is touched and the function returns False.
            If dt IsNot Nothing Then

                Dim partialName As String = String.Empty
                oProgressBarDual.lblTop.Text = filename
                ' Bar 2 starts at 1 with a maximum of count + 1, so with a step of one it reaches
                ' the end on the last company; for 3 companies it runs 1, 2, 3, 4.
                oProgressBarDual.ProgressBar2.Maximum = cCompanytList.Count + 1

                oProgressBarDual.ProgressBar2.Value = 1
                oProgressBarDual.Show()
                oProgressBarDual.Refresh()
                Application.DoEvents()

                Dim cnt As Integer = 0
                Dim updateCnt As Integer = 0

                ' The first two characters of the selected install item, upper-cased, are passed
                ' to every company update. A value shorter than two characters throws here, and
                ' the outer handler logs it and ends the run.
                Dim geocodeInstalled As String = lstGeocodeInstall.SelectedItem.Value.ToString.ToUpper.Substring(0, 2)

                Dim listCompanys As New ArrayList

                For Each cCompany As Company In cCompanytList

                    ' On Yes the whole run stops and returns True. On No the flag is cleared, so
                    ' the loop goes on without asking again until Escape is pressed again.
                    If oProgressBarDual.EscapeKeyPressed Then
                        If MessageBox.Show("Stop populating Geocode values?", "Geocode", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Return True
                        Else
                            oProgressBarDual.EscapeKeyPressed = False
                        End If
                    End If


                    ' The label shows how many companies are finished, so the first company reads
                    ' "0 of N" because cnt is raised only after its update.
                    oProgressBarDual.lblBottom.Text = cnt.ToString("n0") & " of " & cCompanytList.Count.ToString("n0")
                    oProgressBarDual.ProgressBar2.PerformStep()
                    oProgressBarDual.Show()
                    oProgressBarDual.Refresh()

                    Application.DoEvents()

                    ' Each company is handled on its own: a failure is logged with the company
                    ' name and the loop moves on. The company is saved only when the geocode
                    ' helper returns True, and updateCnt counts those saves.
                    Try
                        If GeoCode.UpdateCompanygeocode(HostFramework, cCompany, String.Empty, PostCodeFieldCompany, latiFieldCompany, longFieldCompany, utcFieldCompany, geocodeInstalled, dt, FirstDigits) = True Then
                            cCompany.Update()
                            updateCnt += 1
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "UpdateCompanygeocode:" & cCompany.Name)
                    End Try

                    cnt += 1

                Next

            End If
        Catch ex As Exception
            LogError.Write(ex, "GeocodeUpdateOneCompany")
        End Try

    End Function

#End Region


#Region " Events "


#Region "Preferences"

    Private Sub uiChkSharePreferencesGlobal_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uiChkSharePreferencesGlobal.CheckedChanged
        ' Checked.ToString.ToUpper gives "TRUE" or "FALSE", which CBool turns back into a Boolean.
        ' The path box then shows the shared or the local preference folder to match.
        Preferences.SharedPreferences = CBool(uiChkSharePreferencesGlobal.Checked.ToString.ToUpper)
        If Preferences.SharedPreferences Then
            txtNetWorkPathsGlobal.Text = Preferences.PreferenceFolderShared
        Else
            txtNetWorkPathsGlobal.Text = Preferences.PreferenceFolder
        End If

    End Sub
#End Region

#Region " XtraTabControl1 "

    Private Sub XtraTabControl1_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles XtraTabControl1.SelectedPageChanged
        ' Deleted contacts are reloaded each time the Undelete page is shown, so the list reflects
        ' current deletions.
        Try
            If XtraTabControl1.SelectedTabPage Is TabUndelete Then
                LoadDeletedContacts()
            End If
        Catch ex As Exception
            LogError.Write(ex, "XtraTabControl1_SelectedPageChanged")
        End Try
    End Sub

    Private Sub XtraTabControl1_SelectedPageChanging(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangingEventArgs) Handles XtraTabControl1.SelectedPageChanging


        ' In the Changing event SelectedTabPage is still the page being left, so activity edits
        ' are written to the database before the Activities page is left.
        If XtraTabControl1.SelectedTabPage Is TabActivities Then
            UpdateDatabaseForEditActivities()
        End If

        Try
            ' The same four module columns in both grids get either the captions of the custom
            ' image buttons or the fixed defaults, followed by centred headers. A grid with no
            ' root table is skipped. A missing column name throws, is logged, and skips the rest
            ' of this block.
            If GridEXModulesv12.RootTable IsNot Nothing Then

                If UiChkbxCustomRenameViews.Checked Then
                    GridEXModulesv12.RootTable.Columns("ContactDetails").Caption = btnImageContact.Text
                    GridEXModulesv12.RootTable.Columns("GroupDetails").Caption = btnImageGroup.Text
                    GridEXModulesv12.RootTable.Columns("CompanyDetails").Caption = btnImageCompany.Text
                    GridEXModulesv12.RootTable.Columns("OppDetails").Caption = btnImageOpp.Text
                Else
                    GridEXModulesv12.RootTable.Columns("ContactDetails").Caption = "Contact"
                    GridEXModulesv12.RootTable.Columns("GroupDetails").Caption = "Group"
                    GridEXModulesv12.RootTable.Columns("CompanyDetails").Caption = "Company"
                    GridEXModulesv12.RootTable.Columns("OppDetails").Caption = "Opportunity"
                End If

                GridEXModulesv12.RootTable.Columns("ContactDetails").HeaderAlignment = TextAlignment.Center
                GridEXModulesv12.RootTable.Columns("GroupDetails").HeaderAlignment = TextAlignment.Center
                GridEXModulesv12.RootTable.Columns("CompanyDetails").HeaderAlignment = TextAlignment.Center
                GridEXModulesv12.RootTable.Columns("OppDetails").HeaderAlignment = TextAlignment.Center

            End If

            If GridEXCustomTablesv12.RootTable IsNot Nothing Then
                If UiChkbxCustomRenameViews.Checked Then
                    GridEXCustomTablesv12.RootTable.Columns("ContactDetails").Caption = btnImageContact.Text
                    GridEXCustomTablesv12.RootTable.Columns("GroupDetails").Caption = btnImageGroup.Text
                    GridEXCustomTablesv12.RootTable.Columns("CompanyDetails").Caption = btnImageCompany.Text
                    GridEXCustomTablesv12.RootTable.Columns("OppDetails").Caption = btnImageOpp.Text
                Else
                    GridEXCustomTablesv12.RootTable.Columns("ContactDetails").Caption = "Contact"
                    GridEXCustomTablesv12.RootTable.Columns("GroupDetails").Caption = "Group"
                    GridEXCustomTablesv12.RootTable.Columns("CompanyDetails").Caption = "Company"
                    GridEXCustomTablesv12.RootTable.Columns("OppDetails").Caption = "Opportunity"
                End If

                GridEXCustomTablesv12.RootTable.Columns("ContactDetails").HeaderAlignment = TextAlignment.Center
                GridEXCustomTablesv12.RootTable.Columns("GroupDetails").HeaderAlignment = TextAlignment.Center
                GridEXCustomTablesv12.RootTable.Columns("CompanyDetails").HeaderAlignment = TextAlignment.Center
                GridEXCustomTablesv12.RootTable.Columns("OppDetails").HeaderAlignment = TextAlignment.Center
            End If

            ' Custom mode copies the text and image from the buttons. Default mode clears the
            ' image so each page falls back to its named image key.
            If UiChkbxCustomRenameViews.Checked Then
                uitpContacts.Text = btnImageContact.Text
                uitpContacts.Image = btnImageContact.ImageOptions.Image
                uitpGroups.Text = btnImageGroup.Text
                uitpGroups.Image = btnImageGroup.ImageOptions.Image
                uitpCompanies.Text = btnImageCompany.Text
                uitpCompanies.Image = btnImageCompany.ImageOptions.Image
                uitpOpportunities.Text = btnImageOpp.Text
                uitpOpportunities.Image = btnImageOpp.ImageOptions.Image
            Else
                uitpContacts.Text = "Contact"
                uitpContacts.Image = Nothing
                uitpContacts.ImageKey = "Nav_Contact"
                uitpGroups.Text = "Group"
                uitpGroups.Image = Nothing
                uitpGroups.ImageKey = "Nav_group"
                uitpCompanies.Text = "Company"
                uitpCompanies.Image = Nothing
                uitpCompanies.ImageKey = "Nav_Company"
                uitpOpportunities.Text = "Opportunity"
                uitpOpportunities.Image = Nothing
                uitpOpportunities.ImageKey = "Nav_Opportunity"
            End If


        Catch ex As Exception
            LogError.Write(ex, "SelectedPageChanging")
        End Try

        ' This check sits outside the try, so it still runs when the caption updates fail. It
        ' selects the first row of the tab indicator grid when rows exist, and warns when the
        ' contact tab table has not been built yet.
        If XtraTabControl1.SelectedTabPage Is TabTabIndicator Then
            If GridEX_TabsContacts.RowCount > 0 Then
                GridEX_TabsContacts.Row = 0
            End If
            If dtTabsTableContacts Is Nothing Then

                MessageBox.Show("Please go to the 'Contact Details' view before setting these preferences.", "Tab Indicator", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End If


    End Sub


#End Region

#Region " Projects "


    Private Sub chkProjectMasterSwitch_CheckedChanged(sender As Object, e As EventArgs) Handles chkProjectMasterSwitch.CheckedChanged
        Try
            ' IIf returns Object, so CBool converts it; the three activity controls are enabled or
            ' disabled together with the master switch.
            cboActivityAttachedTo.Enabled = CBool(IIf(chkProjectMasterSwitch.Checked, True, False))
            btnActivityOptions.Enabled = CBool(IIf(chkProjectMasterSwitch.Checked, True, False))
            uiBtnActivityCalendarOptions.Enabled = CBool(IIf(chkProjectMasterSwitch.Checked, True, False))

        Catch ex As Exception
            LogError.Write(ex, "chkProjectMasterSwitch_CheckedChanged")
        End Try
    End Sub


#End Region

#Region " Web Templates "


    Private Sub uiBtnDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnDownload.Click
        Try
            ' The same template root is used by the install and list handlers, with a subfolder
            ' for each type beneath it.
            Dim path As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"

            If Not IO.Directory.Exists(path) Then
                IO.Directory.CreateDirectory(path)
            End If

            ' A count of -1 skips the summary message, but the template list is refreshed whenever
            ' no exception occurs. Any WebException is reported as no internet connection rather
            ' than logged.
            Dim downLoadCount As Integer = CustomSubEntity.DownloadWebTempaltes(path)
            If Not downLoadCount = -1 Then
                MessageBox.Show("Download complete. " + downLoadCount.ToString + " files downloaded.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            PopulateTemplates()

        Catch ex As WebException
            MessageBox.Show("Could not connect to the internet at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnGetMore_Click")
        End Try
    End Sub

    Private Sub uiBtnTemplateInstall_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnTemplateInstall.Click

        Try

            ' In user-instance mode the install is refused before any file is read.
            If ApplicationMode = Utilities.GallanexEnumorators.ApplicationMode.UserInstance = True Then
                MessageBox.Show("Impact Suite does not have access to modify custom tables.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim path As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"
            Dim zipFile As String = String.Empty
            Dim password As String = String.Empty

            ' Project and View templates share the import path and differ only in the subfolder
            ' that holds the zip named by the selected list item.
            Select Case DirectCast(cboTemplateTypes.EditValue, TemplateType)
                Case  _
                    TemplateType.Project, _
                    TemplateType.View

                    Select Case DirectCast(cboTemplateTypes.EditValue, TemplateType)
                        Case TemplateType.Project
                            zipFile = path & "Projects\" + lstTemplates.SelectedItem.value
                        Case TemplateType.View
                            zipFile = path & "Views\" + lstTemplates.SelectedItem.value
                    End Select


                    ' Holds one row per custom table in the zip: import name, whether it is new,
                    ' target name and the four parent flags. These rows drive the import loop
                    ' below.
                    Dim dt As New DataTable("CustomTable")

                    dt = New DataTable("CustomTable")
                    dt.Columns.Add("ImportTableName", GetType(String))
                    dt.Columns.Add("isNewTable", GetType(Boolean))
                    dt.Columns.Add("TableName", GetType(String))
                    dt.Columns.Add("AddtoContacts", GetType(Boolean))
                    dt.Columns.Add("AddtoCompanies", GetType(Boolean))
                    dt.Columns.Add("AddtoGroups", GetType(Boolean))
                    dt.Columns.Add("AddtoOpportunities", GetType(Boolean))

                    Dim enty As CustomEntityDescriptor = Nothing
                    Dim tables As New ArrayList
                    Dim inValidPassword As Boolean = False

                    ' The first attempt uses an empty password. Any exception here is taken to
                    ' mean the zip is protected, and the user is asked for a password.
                    Try
                        tables = CustomSubEntity.GetCustomTableNamesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, zipFile, password)
                    Catch ex As Exception
                        inValidPassword = True
                    End Try

                    If inValidPassword Then
                        Try
                            Dim oFrmPW As New frmEntitySettingsPassword
                            ' Cancelling the dialog leaves the password empty, so the retry
                            ' normally fails. Failures are told apart only by exact message text:
                            ' "No password set." and "Invalid password" show a prompt, and others
                            ' are logged. Every failure ends the install.
                            If oFrmPW.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                                password = oFrmPW.getPassword

                            End If
                            tables = CustomSubEntity.GetCustomTableNamesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, zipFile, password)
                        Catch ex As Exception
                            zipFile = String.Empty

                            If ex.Message = "No password set." Then
                                MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ElseIf ex.Message = "Invalid password" Then
                                MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else
                                LogError.Write(ex, "GetZipFile")
                            End If

                            Exit Sub

                        End Try
                    End If

                    For Each table As String In tables

                        enty = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, table)

                        ' A table that already exists keeps its current parents; with ParentEntity
                        ' = Contact Or Group, ToCont and ToGroup are True and ToComp and ToOpp are
                        ' False. A table not found in the database is marked new and attached to
                        ' all four entities.
                        If enty IsNot Nothing Then

                            Dim ToCont As Boolean = CBool(enty.ParentEntity And ParentEntity.Contact) = True
                            Dim ToComp As Boolean = CBool(enty.ParentEntity And ParentEntity.Company) = True
                            Dim ToGroup As Boolean = CBool(enty.ParentEntity And ParentEntity.Group) = True
                            Dim ToOpp As Boolean = CBool(enty.ParentEntity And ParentEntity.Opportunity) = True

                            dt.Rows.Add( _
                                table.ToString, _
                                False, _
                                table.ToString, _
                                ToCont, _
                                ToComp, _
                                ToGroup, _
                                ToOpp _
                            )

                        Else
                            dt.Rows.Add( _
                                table.ToString, _
                                True, _
                                table.ToString, _
                                True, _
                                True, _
                                True, _
                                True _
                            )
                        End If
                    Next

                    For Each dr As DataRow In dt.Rows

                        ' Rebuilds the flag set from the row, so the earlier Contact Or Group
                        ' example becomes Contact Or Group again, and a new table gets all four
                        ' flags.
                        Dim parentEntites As ParentEntity = 0
                        If CBool(dr.Item("AddtoContacts")) Then parentEntites = parentEntites Or ParentEntity.Contact
                        If CBool(dr.Item("AddtoCompanies")) Then parentEntites = parentEntites Or ParentEntity.Company
                        If CBool(dr.Item("AddtoGroups")) Then parentEntites = parentEntites Or ParentEntity.Group
                        If CBool(dr.Item("AddtoOpportunities")) Then parentEntites = parentEntites Or ParentEntity.Opportunity


                        ' The target name is case-adjusted, stripped of invalid characters and
                        ' then of spaces before it is validated. The name that is checked and
                        ' created can therefore differ from the one in the zip, which is still
                        ' passed as the import source.
                        Dim nameToMake As String = String.Empty
                        nameToMake = ProperCase(CStr(
                        dr.Item("TableName")))
                        nameToMake = StripInvalidCharacters(nameToMake)
                        nameToMake = nameToMake.Replace(" ", "")

                        ' A rejected name, a declined re-install or a failed import exits the
                        ' whole handler. Later tables, the relation tables and the completion
                        ' message are then skipped.
                        If CustomSubEntity.isGoodCustomTableName(nameToMake) = False Then
                            Exit Sub
                        End If

                        'check to see if name has already been used

                        If CustomSubEntity.GetCustomEntityDescriptor(HostFramework, nameToMake) IsNot Nothing Then
                            If MessageBox.Show("Custom table named '" & nameToMake & "' already exist in this database." & ControlChars.Cr & ControlChars.Cr & "Do you want to re-install?", "Installation Wizard", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                                Exit Sub
                            End If

                        End If

                        ' Answering No here skips only this table; the loop continues with the
                        ' next row.
                        If MessageBox.Show("Installing templates may take a minute or two. Please wait for the progress bar to complete.", "Installation Wizard", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                            Cursor.Current = Cursors.WaitCursor
                            Windows.Forms.Application.DoEvents()

                            ' Imports this table's settings from the zip under the new name and
                            ' parent flags, using the shared preference folder and the password
                            ' found above.
                            If CustomSubEntity.ImportCustomTableSettings( _
                                    HostFramework, _
                                    CStr(dr.Item("ImportTableName")), _
                                    nameToMake, _
                                    String.Empty, _
                                    parentEntites, _
                                    True, _
                                    Preferences.PreferenceFolderShared, _
                                    zipFile, _
                                    password, _
                                    True, _
                                    True, _
                                    True, _
                                    True, _
                                    True, _
                                    True, _
                                    True, _
                                    True, _
                                    True, _
                                    True, _
                                    True _
                                ) Then

                                'all done


                            Else
                                Exit Sub
                            End If
                        End If
                    Next

                    ' Relation and extended activity tables are added once, after every row has
                    ' been processed.
                    CustomSubEntityRelations.addRelationTable(HostFramework)
                    CustomSubEntityRelations.addExtendedActivityTable(HostFramework)
                ' Report templates are zips in the Tables subfolder. They open the entity
                ' definition screen, with the file name without its extension passed as the name.
                Case TemplateType.Report
                    zipFile = path & "Tables\" + lstTemplates.SelectedItem.value
                    CustomSubEntity.OpenDefineEntityGallanex(HostApplication, HostFramework, Nothing, Utilities.Computer.JustFileNameNoExt(zipFile), zipFile, Preferences)

                ' Charts, layouts, sales processes and customisations do no work here, but still
                ' reach the completion message and the preference reload.
                Case TemplateType.Charts

                Case TemplateType.Layout

                Case TemplateType.GroupLayout

                Case TemplateType.SalesProcess

                Case TemplateType.Customisation

            End Select


            ' Every install that gets this far reloads preferences, so the form reflects any new
            ' tables.
            MessageBox.Show("Installation complete.                                    ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            LoadPreferences()


        Catch ex As Exception
            ' Password errors that escape the inner handler get the same messages; everything else
            ' is logged.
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

#Region " Views "

    Private Sub lstTemplates_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstTemplates.SelectedIndexChanged
        Try
            ' Install stays disabled until the Project, View or Report case below enables it;
            ' Charts and the later types leave it off.
            If lstTemplates.SelectedItem Is Nothing Then
                uiBtnTemplateInstall.Enabled = False
                Exit Sub
            Else
                uiBtnTemplateInstall.Enabled = False
            End If

            Dim path As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"

            Select Case DirectCast(cboTemplateTypes.EditValue, TemplateType)
                Case TemplateType.Project
                    PictureBox1.Visible = True
                    uiBtnPreview.Visible = True
                    ' get the image from within a zip 
                    Dim imagepath As String = GetImageLocationFromZip(path & "Projects\" + lstTemplates.SelectedItem.value)
                    ' The preview image path comes from GetImageLocationFromZip. When no file
                    ' exists at that path, the picture box is cleared.
                    If File.Exists(imagepath) Then
                        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
                        PictureBox1.ImageLocation = imagepath
                    Else
                        PictureBox1.ImageLocation = ""
                    End If

                    uiBtnTemplateInstall.Enabled = True


                Case TemplateType.View
                    PictureBox1.Visible = True
                    uiBtnPreview.Visible = True
                    ' get the image from within a zip 
                    Dim imagepath As String = GetImageLocationFromZip(path & "Views\" + lstTemplates.SelectedItem.value)
                    If File.Exists(imagepath) Then
                        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
                        PictureBox1.ImageLocation = imagepath
                    Else
                        PictureBox1.ImageLocation = ""
                    End If

                    uiBtnTemplateInstall.Enabled = True

                ' Report templates have no preview, so the picture box and the preview button are
                ' hidden.
                Case TemplateType.Report
                    PictureBox1.Visible = False
                    uiBtnPreview.Visible = False
                    uiBtnTemplateInstall.Enabled = True

                Case TemplateType.Charts
                    PictureBox1.Visible = False
                    uiBtnPreview.Visible = False

                Case TemplateType.Layout
                    PictureBox1.Visible = False
                    uiBtnPreview.Visible = False

                Case TemplateType.GroupLayout
                    PictureBox1.Visible = False
                    uiBtnPreview.Visible = False

                Case TemplateType.SalesProcess
                    PictureBox1.Visible = False
                    uiBtnPreview.Visible = False

                Case TemplateType.Customisation
                    PictureBox1.Visible = False
                    uiBtnPreview.Visible = False

            End Select




        Catch ex As Exception
            LogError.Write(ex, "lstTemplates_SelectedIndexChanged")
        End Try

    End Sub

#End Region


#End Region


End Class
