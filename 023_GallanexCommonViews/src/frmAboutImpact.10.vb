' Handles template preview, custom-table creation and import, and sync-package actions on a form.
' Preview picks the first PNG inside a template zip and opens it with the shell. Reading any
' settings zip is tried first with no password, then retried once with a password the user types.
' New tables are built from a blank or template schema, and imported tables come from a settings
' zip. Both paths then claim a free Custom1–Custom15 view slot in preferences, offer to copy an
' icon, and call LoadPreferences. The sync package zips a folder under the workgroup path into its
' Layouts folder.
Imports System.Data
Imports Act.Framework
Imports System.Windows.Forms
Imports System.Collections
Imports Act.Framework.Persistence
Imports System.IO
Imports Act.Framework.Providers
Imports Act.Framework.Saving
Imports System.Linq
Imports Act.UI
Imports Act.Framework.Constants
Imports System.Diagnostics
Imports Act.UI.Layout
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.Zip
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Utilities
Imports Act.Framework.ActEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Settings
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.UI
Imports DevComponents.DotNetBar


Partial Public Class frmAboutImpact
	Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Properties "
  ''' <summary>
  ''' Holds the schema DataSet that CreateNewTable loads from a template or the "_BLANK" structure;
  ''' only its "Schema" table is handed on when the table is created.
  ''' </summary>
  Dim WithEvents dsStructure As DataSet

#End Region

#Region " Template Selection "
  ''' <summary>
  ''' Builds the zip path from the template type chosen in the combo and the selected list item's
  ''' value, then opens the preview image with the program the shell associates with it.
  ''' </summary>
  Private Sub uiBtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnPreview.Click
    Try

      Dim templateLocation As String = Application.StartupPath & "\Plugins\Gallanex Computing\"
      Dim TemplateFileName As String = String.Empty

      ' Only Projects and Views have a template folder here; every other type leaves
      ' TemplateFileName empty, so File.Exists is False and the "No preview available." message is
      ' shown.
      Select Case DirectCast(Me.cboTemplateTypes.EditValue, GallanexEnumorators.TemplateType)

        Case GallanexEnumorators.TemplateType.Projects
          TemplateFileName = GetImageLocationFromZip(templateLocation + "CustomViewTemplates\Projects\" + Me.lstTemplates.SelectedItem.value)

        Case GallanexEnumorators.TemplateType.Views
          TemplateFileName = GetImageLocationFromZip(templateLocation + "CustomViewTemplates\Views\" + Me.lstTemplates.SelectedItem.value)

        Case GallanexEnumorators.TemplateType.Dashboards
        Case GallanexEnumorators.TemplateType.ContactSheets
        Case GallanexEnumorators.TemplateType.FindResults
        Case GallanexEnumorators.TemplateType.HTMLs
        Case GallanexEnumorators.TemplateType.Lists
        Case GallanexEnumorators.TemplateType.Spreadsheets

      End Select

      If IO.File.Exists(TemplateFileName) Then
        Process.Start(TemplateFileName)
      Else
        MessageBox.Show("No preview available.", "Preview", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If
    Catch ex As Exception
      LogError.Write(ex, "uiBtnPreview_Click")
    End Try
  End Sub

  ''' <summary>
  ''' Returns the path of the first PNG listed from the zip, or an empty string when nothing is
  ''' found or an error is logged.
  ''' </summary>
  Private Function GetImageLocationFromZip(ByVal ZipFileNameAndPath As String) As String
    Try
      Dim FileList As New ArrayList
      Dim CheckPassword As Boolean = False
      Dim pwd As String

      ' Any exception on the first, password-less attempt is treated as a sign that the zip needs
      ' a password, so a second attempt follows with user input.
      Try
        FileList = CustomSubEntity.GetFilesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, ZipFileNameAndPath, String.Empty, "PNG", True)
      Catch ex As Exception
        CheckPassword = True
      End Try

      If CheckPassword = True Then
        Try
          Dim frmPWD As New frmEntitySettingsPassword
          If frmPWD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            pwd = frmPWD.getPassword
          End If

          ' The retry runs even when the password dialog is cancelled, so the cancel case ends in
          ' the exception handler below.
          FileList = CustomSubEntity.GetFilesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, ZipFileNameAndPath, CStr(pwd), "PNG", True)

        Catch ex As Exception

          ' The two password failures are told apart only by their exact exception message text;
          ' any other message is logged instead of shown.
          If ex.Message = "No password set." Then

            MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
          ElseIf ex.Message = "Invalid password" Then

            MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
          Else
            LogError.Write(ex, "GetZipFile")
          End If

        End Try
      End If

      If FileList.Count > 0 Then
        Return CStr(FileList.Item(0))
      Else
        Return String.Empty
      End If

    Catch ex As Exception
      LogError.Write(ex, "GetImageLocation")
    End Try

    Return String.Empty

  End Function

#End Region

#Region " Tab Control "

  ''' <summary>
  ''' Moves focus to the first child control on the newly selected page that can take it, so the
  ''' user can type straight away; pages with no controls are skipped.
  ''' </summary>
  Private Sub UiTab2_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs)
    Try
      If e.Page.Controls.Count <> 0 Then
        Dim i As Integer = 0
        For i = 0 To e.Page.Controls.Count - 1
          If e.Page.Controls(i).CanFocus Then
            e.Page.Controls(i).Focus()
            Exit For
          End If
        Next
      End If
    Catch ex As Exception
      'Just swallow it.
    End Try

  End Sub

  Public Shared Sub LeftJustifyTabText(ByVal tab As Janus.Windows.UI.Tab.UITab)
    Try

    Catch ex As Exception
      'Swallow it
    End Try
  End Sub

#End Region

#Region " Table Management "

  ''' <summary>
  ''' Passes empty strings, so File.Exists fails in CreateNewTable and the schema comes from the
  ''' "_BLANK" structure.
  ''' </summary>
  Private Sub uiBtnTableCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTableCreatev12.Click
    CreateNewTable(String.Empty, String.Empty)
  End Sub

  ''' <summary>
  ''' Switches to the solutions page and marks its nav button as the active one by making its font
  ''' bold after the others are reset.
  ''' </summary>
  Private Sub uiBtnTableCreateTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTableCreateTemplatev12.Click
    Try

      Me.XtraTabControl1.SelectedTabPage = Me.TabSolutions

      'Reset nav Bar
      ResetNavButtons()
      Me.btnSolutions.Font = New Font("Tahoma", 8.25, FontStyle.Bold)

    Catch ex As Exception
      LogError.Write(ex, "uiBtnTableCreateTemplate_Click")
    End Try
  End Sub


  ''' <summary>
  ''' Returns False when the application mode blocks custom tables. Returns True after creation. If
  ''' the name dialog is not confirmed or an exception is logged, control reaches the end and the
  ''' Boolean default, False, is returned.
  ''' </summary>
  Private Function CreateNewTable(ByVal tempTableName As String, ByVal TemplateFileName As String) As Boolean
    Try
      If ApplicationMode = GallanexEnumorators.ApplicationMode.ImpactOEM Then
        MessageBox.Show("Impact Suite does not have access to modify custom tables.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
      End If

      Dim frm As New frmNewTableName(HostFramework, tempTableName)

      frm.ShowDialog(HostApplication)

      If frm.DialogResult = DialogResult.OK Then

        ' The stored name is cleaned for the database, and all spaces are removed, so "Sales
        ' Leads" becomes "SalesLeads". The description on the next line keeps the typed text with
        ' its spaces.
        Dim NewTableName As String = frm.NewTableName.Trim

        'Make sure the TableName is valid for the database!
        NewTableName = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(NewTableName)
        NewTableName = NewTableName.Replace(" ", "")

        Dim NewTableDecription As String = frm.NewTableName.Trim

        Dim customImageKey As String = String.Empty

        'Display an hourglass cursor
        Dim curPrevious As Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' A template file that exists supplies the structure under tempTableName; otherwise the
        ' "_BLANK" structure with no file is used.
        If IO.File.Exists(TemplateFileName) Then
          dsStructure = DataSchema.PopulateDataSetfromTemplate(HostFramework, tempTableName, TemplateFileName)
        Else
          dsStructure = DataSchema.PopulateDataSetfromTemplate(HostFramework, "_BLANK", String.Empty)
        End If


        'Create the new table
        CustomSubEntity.NewSubEntity(HostFramework, NewTableName, NewTableDecription, frm.getParentEntities, True, customImageKey, dsStructure.Tables("Schema"))


        'Reset cursor
        System.Windows.Forms.Cursor.Current = curPrevious

        'Set the MasterSwitch
        Preferences.SetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Gallanex.UI.iCustomView_" & NewTableName, "TRUE")
        'Set the Custom View
        Preferences.SetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch." & "act-ui://com.act/application/menu/view/" & NewTableName, "TRUE")

        'Update the Preferences
        Dim Empty As Integer = 0
        ' Scans view slots 1 to 15 for the first one whose ViewKey is "(none)". If no slot is
        ' free, Empty stays 0 and the key is written as "Custom0".
        For x = 1 To 15
          If Preferences.GetValue(HostFramework.CurrentDatabase & ".Custom" & x.ToString & ".ViewKey") = "(none)" Then
            Empty = x
            Exit For
          End If
        Next

        Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom" & Empty.ToString & ".ViewKey", NewTableName)
        Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom" & Empty.ToString & ".ViewDisplayName", NewTableName)


        If MessageBox.Show("Table created!" & vbCr & vbCr & "Would you like to select a custom icon for your new custom table?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
          'Set an Icon for the new custom view
          GetCustomTableImage(NewTableName)
        End If

        ' Reloads preferences so the form reflects the new slot and switches.
        LoadPreferences()

        Return True

      End If
    Catch ex As Exception
      LogError.Write(ex, "SaveView")
    End Try
  End Function

  ''' <summary>
  ''' Copies the chosen image into the shared preference folder as "&lt;name&gt;.jpg", whatever the
  ''' source format.
  ''' </summary>
  Private Sub GetCustomTableImage(ByVal EntitytName As String)
    Try

      Dim sAppPath As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewIcons\"

      Dim ofd As New OpenFileDialog
      ofd.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
      ofd.InitialDirectory = sAppPath
      ofd.Title = "Impact Suite"
      If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
        Try
          ' File.Copy without the overwrite flag throws when the target exists, so an earlier icon
          ' for this table is deleted first.
          If IO.File.Exists(Preferences.PreferenceFolderShared & EntitytName & ".jpg") Then
            IO.File.Delete(Preferences.PreferenceFolderShared & EntitytName & ".jpg")
          End If
          IO.File.Copy(ofd.FileName, Preferences.PreferenceFolderShared & EntitytName & ".jpg")

        Catch ex As Exception
          ' Copy failures are shown to the user here rather than logged, so the outer handler only
          ' sees dialog errors.
          MessageBox.Show(ex.Message, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
      End If

    Catch ex As Exception
      LogError.Write(ex, "GetCustomTableImage")
    End Try
  End Sub


  ''' <summary>
  ''' Imports one or more custom tables from a settings zip, then adds the relation and extended
  ''' activity tables and reloads preferences.
  ''' </summary>
  Private Sub uiBtnTableCreateImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTableCreateImportv12.Click
    Try

      Dim ofd As New OpenFileDialog
      ofd.DefaultExt = "Zip"

      Dim App = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\Projects"
      ' Collapses doubled backslashes in the default folder path; when that folder is absent, the
      ' dialog starts in My Documents.
      App = App.Replace("\\", "\")
      App = App.Replace("\\", "\")
      ofd.FileName = ""

      If Directory.Exists(App) = False Then
        App = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
      End If
      ofd.InitialDirectory = App
      ofd.Filter = "Zip Files|*.ZIP|All Files| *.*"
      ofd.Title = "Impact Suite"

      Dim result As DialogResult = ofd.ShowDialog(Me)
      If result = DialogResult.OK Then
        Dim pwd As String = String.Empty
        Dim FullPathFileName As String = String.Empty

        'Store the name
        FullPathFileName = ofd.FileName

        Dim TableNames As New ArrayList
        Dim CheckPassword As Boolean = False
        ' As in GetImageLocationFromZip, an exception with the empty password leads to one retry
        ' with a password from the user.
        Try
          TableNames = CustomSubEntity.GetCustomTableNamesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, FullPathFileName, pwd)
        Catch ex As Exception
          CheckPassword = True
        End Try

        If CheckPassword = True Then
          Try
            Dim frmPWD As New frmEntitySettingsPassword
            If frmPWD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
              pwd = frmPWD.getPassword
            End If

            TableNames = CustomSubEntity.GetCustomTableNamesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, FullPathFileName, CStr(pwd))

          Catch ex As Exception
            ' After a failed retry the path is cleared and TableNames is still the empty list it
            ' started as, so the per-table loop below adds nothing.
            FullPathFileName = String.Empty

            If ex.Message = "No password set." Then

              MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf ex.Message = "Invalid password" Then

              MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
              LogError.Write(ex, "GetZipFile")
            End If

          End Try
        End If

        'Make a new datatable to store the names
        Dim dt As New DataTable("CustomTable")
        dt.Columns.Add("ImportTableName", GetType(String))
        dt.Columns.Add("isNewTable", GetType(Boolean))
        dt.Columns.Add("TableName", GetType(String))
        dt.Columns.Add("AddtoContacts", GetType(Boolean))
        dt.Columns.Add("AddtoCompanies", GetType(Boolean))
        dt.Columns.Add("AddtoGroups", GetType(Boolean))
        dt.Columns.Add("AddtoOpportunities", GetType(Boolean))

        Dim desc As CustomEntityDescriptor = Nothing

        Dim HasContacts As Boolean
        Dim HasCompany As Boolean
        Dim HasGroup As Boolean
        Dim HasOpps As Boolean

        ' For a name that already exists in the database, each Add-to column is set by testing one
        ' bit of the descriptor's parent flags. For example, a value holding Contacts gives
        ' (Contacts And value) = Contacts, which is True. A name with no descriptor is marked new
        ' and gets all four parents.
        For Each st As String In TableNames
          desc = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, st.ToString)
          If desc IsNot Nothing Then
            HasContacts = (Act.Framework.CustomEntities.ParentEntity.Contacts And CType(desc.ParentEntity, Act.Framework.CustomEntities.ParentEntity)) = Act.Framework.CustomEntities.ParentEntity.Contacts
            HasCompany = (Act.Framework.CustomEntities.ParentEntity.Companies And CType(desc.ParentEntity, Act.Framework.CustomEntities.ParentEntity)) = Act.Framework.CustomEntities.ParentEntity.Companies
            HasGroup = (Act.Framework.CustomEntities.ParentEntity.Groups And CType(desc.ParentEntity, Act.Framework.CustomEntities.ParentEntity)) = Act.Framework.CustomEntities.ParentEntity.Groups
            HasOpps = (Act.Framework.CustomEntities.ParentEntity.Opportunities And CType(desc.ParentEntity, Act.Framework.CustomEntities.ParentEntity)) = Act.Framework.CustomEntities.ParentEntity.Opportunities
            dt.Rows.Add(st.ToString(), False, st.ToString(), HasContacts, HasCompany, HasGroup, HasOpps)
          Else
            dt.Rows.Add(st.ToString(), True, st.ToString(), True, True, True, True)
          End If
        Next

        For Each row As DataRow In dt.Rows
          ' p starts at the enum's zero value, and each checked column ORs in one parent, so a row
          ' with only contacts and groups yields Contact Or Group.
          Dim p As ParentEntity = Nothing

          ' A table already in the database keeps its own parents; a new one gets all four.
          If CBool(row("AddtoContacts")) Then p = p Or ParentEntity.Contact
          If CBool(row("AddtoCompanies")) Then p = p Or ParentEntity.Company
          If CBool(row("AddtoGroups")) Then p = p Or ParentEntity.Group
          If CBool(row("AddtoOpportunities")) Then p = p Or ParentEntity.Opportunity
          Dim t As String = String.Empty
          'Get the TabName by removing the spaces and Proper casing
          t = Gallanex.Common.Utilities.Strings.ProperCase(CStr(row("TableName")))
          t = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(t)
          t = t.Replace(" ", "")

          If Not CustomSubEntity.isGoodCustomTableName(t) Then
            ' Leaving here ends the whole handler, so later rows are not imported and the relation
            ' tables and preference reload below are skipped.
            Return
          Else
            ' An existing table with the same name needs the user's consent to re-install;
            ' answering No ends the handler the same way.
            If CustomSubEntity.GetCustomEntityDescriptor(HostFramework, CStr(t)) IsNot Nothing Then
              Dim msg = MessageBox.Show("Custom table named '" & t & "' already exist in this database." & vbCr & vbCr & "Do you want to re-install?", "Installation Wizard", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
              If msg = Windows.Forms.DialogResult.No Then Return
            End If
          End If

          Dim ImportTableName As String = CStr(row("ImportTableName"))

          'Display an hourglass cursor
          System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
          ' DoEvents gives the UI a chance to repaint with the wait cursor before the import
          ' blocks.
          System.Windows.Forms.Application.DoEvents()

          ' The password found earlier is passed on, so a protected zip opens without asking
          ' again; a False result stops the handler.
          If CustomSubEntity.ImportCustomTableSettings(HostFramework, ImportTableName, t, String.Empty, p, True, Preferences.PreferenceFolderShared, FullPathFileName, pwd, True, True, True, True, True, True, True, True, True, True, True) Then
          Else
            Return
          End If

          'Update the Preferences
          Dim Empty As Integer = 0
          ' Same free-slot search as in CreateNewTable: the first "(none)" slot from 1 to 15, else
          ' 0.
          For x = 1 To 15
            If Preferences.GetValue(HostFramework.CurrentDatabase & ".Custom" & x.ToString & ".ViewKey") = "(none)" Then
              Empty = x
              Exit For
            End If
          Next

          Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom" & Empty.ToString & ".ViewKey", t)
          Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom" & Empty.ToString & ".ViewDisplayName", t)


          If MessageBox.Show(t & " table created!" & vbCr & vbCr & "Would you like to select a custom icon for your new custom table?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            'Set an Icon for the new custom view
            GetCustomTableImage(t)
          End If


        Next

        ' Runs once after all rows have been handled, not once per imported table.
        CustomSubEntityRelations.addRelationTable(HostFramework)
        CustomSubEntityRelations.addExtendedActivityTable(HostFramework)

        LoadPreferences()
      Else
        Return
      End If

    Catch ex As Exception
      LogError.Write(ex, "uiBtnTableCreateImport_Click")
    End Try
  End Sub

#End Region

#Region " Sync Package "

  ''' <summary>
  ''' Packages the workgroup folder so remote databases can pick up the shared items.
  ''' </summary>
  Private Sub uiBtnSyncPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSyncPackage.Click

    ' The package is refused while shared preferences are off, since it would carry nothing that
    ' remote users read.
    If Me.uiChkSharePreferencesGlobal.Checked = False Then
      MessageBox.Show("Share preferences needs to be checked to create sync package.", "Gallanex.UI.Impact.v12", MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Exit Sub
    End If

    ' The archive is written to the Layouts folder, outside the folder being zipped, so it is not
    ' packed into itself.
    Dim ZipFileNameAndPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\" & "Layouts" & "\" & "Gallanex.UI.Impact.v12" & ".zip"


    ' Zips the workgroup's Gallanex folder into Layouts with no password. This requires shared
    ' preferences, since remote users read shared items only.
    If Not ZipUtil.ZipFiles(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\" & "Gallanex" & "\", ZipFileNameAndPath, String.Empty) Then

      MessageBox.Show("The backup and sync zip files have NOT been saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

    Else

      MessageBox.Show("Sync package has been saved.  Users of remote databases need to have shared preferences on to see synced items.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End If

  End Sub



  ''' <summary>
  ''' Opens the support help page in the default browser.
  ''' </summary>
  Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
    System.Diagnostics.Process.Start("http://www.helpdesk.example/Support/attaching_activities.htm")
  End Sub

#End Region


End Class
