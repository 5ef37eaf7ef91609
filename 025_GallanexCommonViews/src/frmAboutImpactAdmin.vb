' Lets an administrator give each user an application mode and, for Runtime users, choose which
' module views that user sees. At construction the form merges the saved users list with the
' host's available users, rewrites that list and binds it to the users grid. Selecting a user
' first saves pending edits, then points the per-user file at that user's ID. When the user's mode
' is Runtime, it loads that user's modules table into the second grid; the other modes leave that
' grid empty and disabled. Grid edits land in the bound tables and are written back by
' SavePreferences, which row changes, Apply, OK and the All buttons call.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx.GridExFunctions

Public Class frmAboutImpactAdmin

    Private HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Supplies the workgroup path for the users folder, the list of available users and the custom
    ''' entity descriptors.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
    Private PluginMode As Gallanex.Common.Utilities.GallanexEnumorators.PluginMode
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    ''' <summary>
    ''' Users list bound to the users grid; LoadAvailUsers replaces this instance with a freshly
    ''' built table.
    ''' </summary>
    Private odsAvailUsers As New DataTable("AvailUsers")
    ''' <summary>
    ''' Starts as the table passed to the constructor and is replaced by each LoadAvailViews, so the
    ''' All buttons and EditModule act on whichever user's table was loaded last.
    ''' </summary>
    Private AvailViewsDataTable As Gallanex.Common.Classes.ModuleOptions.AvailViewsDataTable
    ''' <summary>
    ''' Set only at the end of a successful LoadAvailUsers, so SavePreferences never writes the
    ''' users file from a table that was not fully built.
    ''' </summary>
    Private UsersLoaded As Boolean = False


    ''' <summary>
    ''' Returns the users folder under the workgroup's supplemental files, ending in a backslash so
    ''' file names can be appended directly. It creates the folder when missing, so reads and writes
    ''' in it do not fail on a missing path.
    ''' </summary>
    Private ReadOnly Property UserDirectory()
        Get
            Dim FileName As String = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"
            If System.IO.Directory.Exists(FileName) = False Then
                Call System.IO.Directory.CreateDirectory(FileName)
            End If
            Return FileName
        End Get
    End Property
    Private ReadOnly Property UsersAdminFile() As String
        Get
            ' Shared list of all users and their modes, as opposed to the per-user files named
            ' after each UserID.
            Return UserDirectory + "Users.Admin.XML"
        End Get
    End Property
    ''' <summary>
    ''' This stays Nothing until a user row is selected.
    ''' </summary>
    Private Property UsersViewOptionsFile() As String
    ' The file whose modules table is loaded: SavePreferences writes the table back there only, and
    ' skips it while this is Nothing (no user's modules loaded yet).
    Private AvailViewsFile As String
    ''' <summary>
    ''' The host objects are stored before LoadAvailUsers runs, because it needs HostFramework for
    ''' the folder and the user list. The grids get their default style before being bound, and
    ''' loading here already rewrites the users file with the merged list.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                   ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal PluginMode As Gallanex.Common.Utilities.GallanexEnumorators.PluginMode, _
                   ByVal AvailViewsDataTable As Gallanex.Common.Classes.ModuleOptions.AvailViewsDataTable, _
                   ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PluginMode = PluginMode
        Me.AvailViewsDataTable = AvailViewsDataTable
        Me.Preferences = Preferences

        GridExSetDefaultStyle(GridEXUsers)
        GridExSetDefaultStyle(GridEXModules)
        LoadAvailUsers(UsersAdminFile)

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Both files are written with their schema so ReadXml can restore the column types. Errors are
    ''' logged and shown, not raised, so OK and Apply still go ahead when a write fails.
    ''' </summary>
    Private Sub SavePreferences()
        Try
            ' Writes the users list, including AppMode choices made in the grid, back to the
            ' shared admin file.
            If UsersLoaded Then odsAvailUsers.WriteXml(UsersAdminFile, XmlWriteMode.WriteSchema)

            ' An empty table is a failed load (a load always adds the built-in views): not written.
            If AvailViewsFile IsNot Nothing AndAlso AvailViewsDataTable.Rows.Count > 0 Then
                AvailViewsDataTable.WriteXml(AvailViewsFile, XmlWriteMode.WriteSchema)
            End If

        Catch ex As Exception
            LogError.Write(ex, "SavePreferences")
            MessageBox.Show("The settings could not be saved: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the modules table with the selected user's. The file is recorded only after the
    ''' load returns, so if the load throws, the table and AvailViewsFile both keep their earlier
    ''' values and a save still pairs a table with the file it came from.
    ''' </summary>
    Private Sub LoadAvailViews()
        Try
            AvailViewsDataTable = Preferences.LoadModulesDataSet(HostFramework, UsersViewOptionsFile)
            AvailViewsFile = UsersViewOptionsFile

            GridEXModules.SetDataBinding(AvailViewsDataTable, "")

        Catch ex As Exception
            LogError.Write(ex, "LoadViews")
        End Try
    End Sub

    Private Sub GridEXAvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXUsers.CellValueChanged
        Try
            ' Pushes the just-edited cell into the bound DataRow, so SetGridExMode reads the new
            ' AppMode rather than the row's previous value.
            GridEXUsers.UpdateData()

            SetGridExMode()
        Catch ex As Exception
            LogError.Write(ex, "GridEXAvailUsers_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEXAvailUsers_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXUsers.SelectionChanged
        Try
            ' The save runs while AvailViewsFile and AvailViewsDataTable still belong to the
            ' previous user, so that user's edits are written before SetGridExMode may load
            ' another table.
            SavePreferences()
            ' The per-user modules file is the UserID plus .xml in the users folder; for example,
            ' UserID U1 gives ...\Gallanex\Impact\Users\U1.xml.
            UsersViewOptionsFile = UserDirectory() + GridEXUsers.GetRow.DataRow.item("UserID") + ".xml"
            SetGridExMode()
        Catch ex As Exception
            LogError.Write(ex, "GridEXAvailUsers_SelectionChanged")
        End Try
    End Sub

    Private Sub SetGridExMode()
        Try
            ' Reads AppMode from the selected user row; a value matching none of the three modes
            ' leaves the grid and the label as they were.
            Dim mode As Object = GridEXUsers.GetRow.DataRow.item("AppMode")
            Select Case mode
                Case Is = Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.ByPassed
                    ' The modules grid is emptied and locked, and the label is brought over it to
                    ' say why.
                    GridEXModules.Enabled = False
                    GridEXModules.SetDataBinding(Nothing, "")
                    lblAppMode.Text = "Impact will not be activated for this user."
                    lblAppMode.Visible = True
                    lblAppMode.BringToFront()
                Case Is = Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Runtime
                    GridEXModules.Enabled = True
                    lblAppMode.Text = ""
                    lblAppMode.Visible = False
                    ' Only Runtime users get a modules table to edit; it is reloaded from the
                    ' user's file each time this case is reached.
                    LoadAvailViews()
                Case Is = Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Designer
                    ' Designer users can change all settings themselves, so the grid is emptied
                    ' and disabled as for ByPassed, with a different message.
                    GridEXModules.Enabled = False
                    GridEXModules.SetDataBinding(Nothing, "")
                    lblAppMode.Text = "In 'Design' mode this user can change all settings. Use the dropdown and set the product mode to 'Runtime' to limit access."
                    lblAppMode.Visible = True
                    lblAppMode.BringToFront()
            End Select
        Catch ex As Exception
            LogError.Write(ex, "SetGridExMode")
        End Try
    End Sub
    ''' <summary>
    ''' The columns are declared before ReadXml, so the table has all three with their types even
    ''' when no file exists yet.
    ''' </summary>
    Private Sub LoadAvailUsers(ByVal FileName As String)
        odsAvailUsers = New DataTable("AvailUsers")
        odsAvailUsers.Columns.Add("UserID", GetType(String))
        odsAvailUsers.Columns.Add("UserName", GetType(String))
        odsAvailUsers.Columns.Add("AppMode", GetType(Integer))
        Try
            If System.IO.File.Exists(FileName) = True Then
                odsAvailUsers.ReadXml(FileName)
            End If
            Dim NewUser As Boolean = False
            Dim AvailUser As Act.Framework.ActivityAvailUsers.AvailUser
            Dim I As Integer = 1
            Dim Row As DataRow

            ' A saved row matches a host user when its UserID equals either the user's Key or
            ' ContactId. A matching row is rewritten to the ContactId and the current name, so
            ' rows stored under the Key move to ContactId. Unmatched host users are appended.
            For Each AvailUser In HostFramework.Activities.GetAvailUsers
                NewUser = False
                For Each Row In odsAvailUsers.Rows
                    If Row.Item("UserID") = AvailUser.Key.ToString OrElse Row.Item("UserID") = AvailUser.ContactId.ToString Then
                        ' Grab the most recent user's name 
                        Row.Item("UserID") = AvailUser.ContactId
                        Row.Item("UserName") = AvailUser.Name
                        ' Keeps the refreshed row from counting as an edit; only appended rows
                        ' stay pending until the table-wide AcceptChanges below.
                        Row.AcceptChanges()
                        NewUser = True
                        Exit For
                    End If
                Next
                If NewUser = False Then
                    Dim dr As DataRow = odsAvailUsers.NewRow
                    dr.Item("UserID") = AvailUser.ContactId
                    dr.Item("UserName") = AvailUser.Name
                    ' New users start in Designer mode, for which SetGridExMode shows no modules
                    ' grid.
                    dr.Item("AppMode") = Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Designer
                    odsAvailUsers.Rows.Add(dr)
                    I += 1
                End If
            Next
            'Remove users from odsAvail that no longer exist
            Dim RemoveXML As New ArrayList
            ' Keeps a row only if its UserName equals some host user's Name. Rows are collected
            ' first and removed afterwards, since removing inside this indexed loop would shift
            ' the indices. Example: saved rows A and C with host users A and B leave A refreshed,
            ' B appended, C removed.
            For I = 0 To odsAvailUsers.Rows.Count - 1
                NewUser = False
                Row = odsAvailUsers.Rows(I)
                For Each AvailUser In HostFramework.Activities.GetAvailUsers
                    If Row.Item("UserName") = AvailUser.Name Then
                        NewUser = True
                        Exit For
                    End If
                Next
                If NewUser = False Then
                    RemoveXML.Add(odsAvailUsers.Rows(I))
                End If
            Next
            For I = 0 To RemoveXML.Count - 1
                odsAvailUsers.Rows.Remove(RemoveXML.Item(I))
            Next
            odsAvailUsers.AcceptChanges()
            ' The merged list is written with its schema and read straight back, so the bound
            ' table holds what is on disk.
            odsAvailUsers.WriteXml(FileName, XmlWriteMode.WriteSchema)
            odsAvailUsers.Rows.Clear()
            odsAvailUsers.ReadXml(FileName)

            ' Shows AppMode as a combo limited to the three modes. Each list item maps the stored
            ' integer to its name, and CompareTarget Text makes sorting and comparisons use that
            ' name.
            Dim col As Janus.Windows.GridEX.GridEXColumn = GridEXUsers.RootTable.Columns("AppMode")
            col.HasValueList = True
            col.LimitToList = True
            col.EditType = Janus.Windows.GridEX.EditType.Combo
            col.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
            Dim valueList As Janus.Windows.GridEX.GridEXValueListItemCollection
            valueList = col.ValueList
            valueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.ByPassed, "ByPassed"))
            valueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Runtime, "Runtime"))
            valueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Designer, "Designer"))

            GridEXUsers.SetDataBinding(odsAvailUsers, "")
            ' Reached only when every step above succeeded; any exception leaves this False and
            ' keeps SavePreferences from writing the users file.
            UsersLoaded = True


        Catch ex As Exception
            LogError.Write(ex, "LoadAvailUsers")

        End Try

    End Sub


    ''' <summary>
    ''' Apply saves without closing the form.
    ''' </summary>
    Private Sub uiNtbApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiNtbApply.Click
        SavePreferences()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        SavePreferences()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel closes without saving, but edits already written by a row change or an All button
    ''' stay on disk.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Turns ListView on for every row of the current modules table and saves at once. Before any
    ''' user's modules are loaded, the save skips the modules file because AvailViewsFile is
    ''' Nothing.
    ''' </summary>
    Private Sub uiBtnAllOninRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAllOninRows.Click
        For Each Row As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
            Row.ListView = True
        Next
        SavePreferences()
    End Sub

    ''' <summary>
    ''' Same as the All On button, with ListView turned off.
    ''' </summary>
    Private Sub uiBtnAllOffinRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAllOffinRow.Click
        For Each Row As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
            Row.ListView = False
        Next
        SavePreferences()
    End Sub


    ''' <summary>
    ''' Shows a hand cursor over cells of the same six boolean columns that a click toggles in
    ''' GridEXViews_Click.
    ''' </summary>
    Private Sub gridEX1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXModules.MouseMove

        ' if we haven't pressed a button
        If (e.Button = Windows.Forms.MouseButtons.None) Then
            ' don't show any cursor (use the default cursor)
            Dim Cursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursors.Default
            ' check if we are showing the cursor over a cell or checkbox
            If GridEXModules.HitTest(e.X, e.Y) = Janus.Windows.GridEX.GridArea.Cell Then
                Dim Clickable As Boolean = False
                Dim col As Janus.Windows.GridEX.GridEXColumn = GridEXModules.ColumnFromPoint(e.X, e.Y)
                Clickable = Clickable Or If(IsNothing(col) = False AndAlso col.Key = "ListView", True, False)
                Clickable = Clickable Or If(IsNothing(col) = False AndAlso col.Key = "MultiMonitor", True, False)
                Clickable = Clickable Or If(IsNothing(col) = False AndAlso col.Key = "ContactDetails", True, False)
                Clickable = Clickable Or If(IsNothing(col) = False AndAlso col.Key = "CompanyDetails", True, False)
                Clickable = Clickable Or If(IsNothing(col) = False AndAlso col.Key = "GroupDetails", True, False)
                Clickable = Clickable Or If(IsNothing(col) = False AndAlso col.Key = "OppDetails", True, False)
                If Clickable = True Then
                    Cursor = System.Windows.Forms.Cursors.Hand
                End If
            End If
            GridEXModules.Cursor = Cursor
        End If
    End Sub
    ''' <summary>
    ''' A single click on a cell of one of the six boolean columns flips its value in the current
    ''' row; CBool turns the stored value into a Boolean first. Other columns are left for selection
    ''' and double-click editing.
    ''' </summary>
    Private Sub GridEXViews_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXModules.Click
        If GridEXModules.HitTest = Janus.Windows.GridEX.GridArea.Cell Then
            Dim col As Janus.Windows.GridEX.GridEXColumn = GridEXModules.ColumnFromPoint
            Dim Clickable As Boolean = False
            Clickable = Clickable Or If(IsNothing(col) = False AndAlso col.Key = "ListView", True, False)
            Clickable = Clickable Or If(IsNothing(col) = False AndAlso col.Key = "MultiMonitor", True, False)
            Clickable = Clickable Or If(IsNothing(col) = False AndAlso col.Key = "ContactDetails", True, False)
            Clickable = Clickable Or If(IsNothing(col) = False AndAlso col.Key = "CompanyDetails", True, False)
            Clickable = Clickable Or If(IsNothing(col) = False AndAlso col.Key = "GroupDetails", True, False)
            Clickable = Clickable Or If(IsNothing(col) = False AndAlso col.Key = "OppDetails", True, False)
            If Clickable = True Then
                GridEXModules.SetValue(col, Not CBool(GridEXModules.GetValue(col)))
            End If

        End If

    End Sub
    ''' <summary>
    ''' Double-click and the settings button both open the same editor for the current row.
    ''' </summary>
    Private Sub GridEXModules_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXModules.DoubleClick
        EditModule()
    End Sub
    Private Sub btnModuleSettings_Click(sender As Object, e As System.EventArgs) Handles btnModuleSettings.Click
        EditModule()
    End Sub
    ''' <summary>
    ''' Seeds the editor from the current row's six columns and hides detail boxes for parent
    ''' entities the row's custom table lacks. It writes all six back only when the dialog returns
    ''' OK, and they reach disk on the next SavePreferences.
    ''' </summary>
    Private Sub EditModule()
        Try
            Dim EditModuleForm As New frmAboutImpactEditModule
            EditModuleForm.chkListView.EditValue = GridEXModules.GetValue(GridEXModules.RootTable.Columns("ListView"))
            EditModuleForm.chkMultiMonitor.EditValue = GridEXModules.GetValue(GridEXModules.RootTable.Columns("MultiMonitor"))
            EditModuleForm.chkContact.Checked = GridEXModules.GetValue(GridEXModules.RootTable.Columns("ContactDetails"))
            EditModuleForm.chkCompany.Checked = GridEXModules.GetValue(GridEXModules.RootTable.Columns("CompanyDetails"))
            EditModuleForm.chkGroup.Checked = GridEXModules.GetValue(GridEXModules.RootTable.Columns("GroupDetails"))
            EditModuleForm.chkOpportunity.Checked = GridEXModules.GetValue(GridEXModules.RootTable.Columns("OppDetails"))
            ' The descriptor comes from the row's ViewCustomTableName; when none is found, the
            ' checkbox visibility is left as the editor set it.
            Dim ced As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, GridEXModules.GetRow.DataRow("ViewCustomTableName"))
            If ced IsNot Nothing Then
                ' ParentEntity is a flag set, and masking with one flag then comparing to it tests
                ' that flag alone. For example, Contact Or Company shows the Contact and Company
                ' boxes and hides Group and Opportunity; the Project flag drives the Opportunity
                ' box.
                If (ced.ParentEntity And Act.Framework.CustomEntities.ParentEntityRefType.Contact) = Act.Framework.CustomEntities.ParentEntityRefType.Contact Then
                    EditModuleForm.chkContact.Visible = True
                Else
                    EditModuleForm.chkContact.Visible = False
                End If
                If (ced.ParentEntity And Act.Framework.CustomEntities.ParentEntityRefType.Company) = Act.Framework.CustomEntities.ParentEntityRefType.Company Then
                    EditModuleForm.chkCompany.Visible = True
                Else
                    EditModuleForm.chkCompany.Visible = False
                End If
                If (ced.ParentEntity And Act.Framework.CustomEntities.ParentEntityRefType.Group) = Act.Framework.CustomEntities.ParentEntityRefType.Group Then
                    EditModuleForm.chkGroup.Visible = True
                Else
                    EditModuleForm.chkGroup.Visible = False
                End If
                If (ced.ParentEntity And Act.Framework.CustomEntities.ParentEntityRefType.Project) = Act.Framework.CustomEntities.ParentEntityRefType.Project Then
                    EditModuleForm.chkOpportunity.Visible = True
                Else
                    EditModuleForm.chkOpportunity.Visible = False
                End If
            End If
            If EditModuleForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                GridEXModules.SetValue(GridEXModules.RootTable.Columns("ListView"), EditModuleForm.chkListView.EditValue)
                GridEXModules.SetValue(GridEXModules.RootTable.Columns("MultiMonitor"), EditModuleForm.chkMultiMonitor.EditValue)
                GridEXModules.SetValue(GridEXModules.RootTable.Columns("ContactDetails"), EditModuleForm.chkContact.Checked)
                GridEXModules.SetValue(GridEXModules.RootTable.Columns("CompanyDetails"), EditModuleForm.chkCompany.Checked)
                GridEXModules.SetValue(GridEXModules.RootTable.Columns("GroupDetails"), EditModuleForm.chkGroup.Checked)
                GridEXModules.SetValue(GridEXModules.RootTable.Columns("OppDetails"), EditModuleForm.chkOpportunity.Checked)
            End If
        Catch ex As Exception
            LogError.Write(ex, "EditModule")
        End Try
    End Sub
    ''' <summary>
    ''' For rows backed by a custom table, enables each detail cell whose parent entity the table
    ''' has and removes the image from the others. Rows whose ViewIsCustomTable is False keep the
    ''' grid's default formatting.
    ''' </summary>
    Private Sub GridEXModules_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXModules.FormattingRow
        Try
            If e.Row.DataRow("ViewIsCustomTable") = True Then
                Dim ced As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, e.Row.DataRow("ViewCustomTableName"))
                If (ced.ParentEntity And Act.Framework.CustomEntities.ParentEntityRefType.Contact) = Act.Framework.CustomEntities.ParentEntityRefType.Contact Then
                    e.Row.Cells("ContactDetails").Enabled = True
                Else
                    e.Row.Cells("ContactDetails").Image = Nothing
                End If
                If (ced.ParentEntity And Act.Framework.CustomEntities.ParentEntityRefType.Company) = Act.Framework.CustomEntities.ParentEntityRefType.Company Then
                    e.Row.Cells("CompanyDetails").Enabled = True
                Else
                    e.Row.Cells("CompanyDetails").Image = Nothing
                End If
                If (ced.ParentEntity And Act.Framework.CustomEntities.ParentEntityRefType.Group) = Act.Framework.CustomEntities.ParentEntityRefType.Group Then
                    e.Row.Cells("GroupDetails").Enabled = True
                Else
                    e.Row.Cells("GroupDetails").Image = Nothing
                End If
                If (ced.ParentEntity And Act.Framework.CustomEntities.ParentEntityRefType.Project) = Act.Framework.CustomEntities.ParentEntityRefType.Project Then
                    e.Row.Cells("OppDetails").Enabled = True
                Else
                    e.Row.Cells("OppDetails").Image = Nothing
                End If
            End If
        Catch ex As Exception
            ' Don't log as this is run by a grid cell.
        End Try
    End Sub
End Class
