' An admin form for choosing each workgroup user's Impact mode and, for Runtime users, which
' module views they get. The constructor merges the host's available users with the saved user
' list in Users.Admin.XML and binds that list to the users grid. Selecting a user first saves the
' previous user's settings, then points UsersViewOptionsFile at the new user's XML file and lets
' SetGridExMode decide from AppMode whether to load that file into the modules grid.
' SavePreferences writes the user list and the loaded views table, and runs on selection change,
' Apply, OK and the All On/All Off buttons.
Imports System.IO
Imports Act.Framework

Public Class frmAboutImpactAdmin
    Inherits Classes.CustomControls.FormGallanex

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private PluginMode As Utilities.GallanexEnumorators.PluginMode

    ''' <summary>
    ''' Builds the Users folder under the workgroup's supplemental file path and creates it if it is
    ''' missing, so every read of this property, and of UsersAdminFile, can create that folder.
    ''' </summary>
    Private ReadOnly Property UserDirectory
        Get
            Dim lstrUserDirectory As String

            lstrUserDirectory = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"

            If Not (Directory.Exists(lstrUserDirectory)) Then
                Directory.CreateDirectory(lstrUserDirectory)
            End If

            Return lstrUserDirectory
        End Get
    End Property


    Private ReadOnly Property UsersAdminFile As String
        Get
            Return UserDirectory + "Users.Admin.XML"
        End Get
    End Property

    ''' <summary>
    ''' The view-options file of the selected user, set on each selection change; AvailViewsFile is
    ''' the file the table in AvailViewsDataTable was last loaded from, so saves go back to that
    ''' file.
    ''' </summary>
    Private Property UsersViewOptionsFile As String
    Private AvailViewsFile As String
    Private Preferences As Classes.Preferences_Impact
    Private odsAvailUsers As DataTable = New DataTable("AvailUsers")
    Private AvailViewsDataTable As Classes.ModuleOptions.AvailViewsDataTable
    ''' <summary>
    ''' Set only at the end of a full LoadAvailUsers, so SavePreferences never writes the admin file
    ''' from a table whose load stopped partway.
    ''' </summary>
    Private UsersLoaded As Boolean = False

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                  ByVal HostFramework As Act.Framework.ActFramework, _
                  ByVal PluginMode As Utilities.GallanexEnumorators.PluginMode, _
                    ByVal AvailViewsDataTable As Classes.ModuleOptions.AvailViewsDataTable, _
                   ByVal Preferences As Classes.Preferences_Impact)

        MyBase.New()

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PluginMode = PluginMode
        Me.AvailViewsDataTable = AvailViewsDataTable
        Me.Preferences = Preferences

        GridEx.GridExFunctions.GridExSetDefaultStyle(Me.GridEXUsers)
        GridEx.GridExFunctions.GridExSetDefaultStyle(Me.GridEXModules)


        ' Reading the users also writes the merged list back to the admin file before the form is
        ' shown.
        LoadAvailUsers(UsersAdminFile)

    End Sub
    Private Sub SavePreferences()
        Try
            ' With WriteSchema, the column types go into the file too, so AppMode reads back as an
            ' Integer.
            If UsersLoaded Then odsAvailUsers.WriteXml(UsersAdminFile, XmlWriteMode.WriteSchema)
            ' This stays Nothing until a user's modules have been loaded once. Until then only the user
            ' list is saved. An empty table is a failed load (a load always adds the built-in views).
            If (AvailViewsFile IsNot Nothing) AndAlso AvailViewsDataTable.Rows.Count > 0 Then
                AvailViewsDataTable.WriteXml(AvailViewsFile, XmlWriteMode.WriteSchema)
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "SavePreferences")
            MessageBox.Show("The settings could not be saved: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub LoadAvailViews()
        Try
            ' AvailViewsFile is set only after the load returns; if the load throws, saves still
            ' go to the previous file and the grid keeps its old binding.
            AvailViewsDataTable = Me.Preferences.LoadModulesDataSet(HostFramework, UsersViewOptionsFile)
            AvailViewsFile = UsersViewOptionsFile
            GridEXModules.SetDataBinding(AvailViewsDataTable, "")
        Catch ex As Exception
            Utilities.LogError.Write(ex, "LoadViews")
        End Try
    End Sub

    Private Sub GridEXAvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXUsers.CellValueChanged
        Try
            ' UpdateData commits the edited combo value to the DataRow, so SetGridExMode reads the
            ' new AppMode rather than the old one.
            GridEXUsers.UpdateData()
            SetGridExMode()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEXAvailUsers_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEXAvailUsers_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXUsers.SelectionChanged
        Try

            ' Saving before UsersViewOptionsFile changes writes the previously loaded views to the
            ' previous user's file, since SavePreferences uses AvailViewsFile.
            SavePreferences()
            ' The file name uses UserID, which LoadAvailUsers rewrote to the user's ContactId, so
            ' a user's file keeps its name across loads.
            UsersViewOptionsFile = UserDirectory + GridEXUsers.GetRow.DataRow.Item("UserID") + ".xml"
            SetGridExMode()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEXAvailUsers_SelectionChanged")
        End Try
    End Sub
    Private Sub SetGridExMode()
        Try
            Dim AppMode
            AppMode = GridEXUsers.GetRow.DataRow.Item("AppMode")
            ' 0 disables and unbinds the modules grid and shows a message, 1 enables it and loads
            ' the user's views, 2 shows the Designer message; 3 (LockDown) matches no branch, so
            ' the grid and label keep their previous state.
            If AppMode = 0 Then '-> ByPassed
                GridEXModules.Enabled = False
                GridEXModules.SetDataBinding(Nothing, "")
                lblAppMode.Text = "Impact will not be activated for this user."
                lblAppMode.Visible = True
                lblAppMode.BringToFront()

            ElseIf AppMode = 1 Then '-> Runtime
                GridEXModules.Enabled = True
                lblAppMode.Text = ""
                lblAppMode.Visible = False

                LoadAvailViews()

            ElseIf AppMode = 2 Then '-> Designer
                GridEXModules.Enabled = False
                GridEXModules.SetDataBinding(Nothing, "")
                lblAppMode.Text = "In 'Design' mode this user can change all settings. Use the dropdown and set the product mode to 'Runtime' to limit access."
                lblAppMode.Visible = True
                lblAppMode.BringToFront()

            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "SetGridExMode")
        End Try
    End Sub
    Private Sub LoadAvailUsers(ByVal FileName As String)

        ' A new table each call, with UserID and UserName as strings and AppMode as Integer,
        ' before any saved rows are read into it.
        odsAvailUsers = New DataTable("AvailUsers")
        odsAvailUsers.Columns.Add("UserID", GetType(String))
        odsAvailUsers.Columns.Add("UserName", GetType(String))
        odsAvailUsers.Columns.Add("AppMode", GetType(Integer))
        Try

            Dim blnFound As Boolean
            Dim dr As DataRow
            Dim intCounter, intCounter2 As Integer
            Dim arDeletes As ArrayList

            If IO.File.Exists(FileName) Then
                odsAvailUsers.ReadXml(FileName)
            End If
            blnFound = False
            intCounter = 1
            For Each objAvailUser As ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers


                blnFound = False

                For Each dr In odsAvailUsers.Rows
                    ' A stored row matches when its UserID text equals the user's Key or its
                    ' ContactId (which saved rows hold). UserID is then rewritten with ContactId,
                    ' the value the per-user file name is built from.
                    If dr("UserID").ToString = objAvailUser.Key.ToString OrElse dr("UserID").ToString = objAvailUser.ContactId.ToString Then
                        dr("UserID") = objAvailUser.ContactId
                        dr("UserName") = objAvailUser.Name
                        dr.AcceptChanges()
                        blnFound = True
                        Exit For
                    End If
                Next

                If blnFound = False Then
                    Dim drnew As DataRow
                    drnew = odsAvailUsers.NewRow()
                    drnew("UserID") = objAvailUser.ContactId
                    drnew("UserName") = objAvailUser.Name
                    drnew("AppMode") = 2 '-> Designer
                    odsAvailUsers.Rows.Add(drnew)
                    intCounter = intCounter + 1
                End If

            Next

            arDeletes = New ArrayList
            ' Prune step: a stored row stays only if its UserName equals some available user's
            ' Name. For example, a saved row named Ann with no available user named Ann is
            ' removed. Rows are gathered first and removed after the loop so removal does not
            ' shift the indexes being walked.
            For intCounter = 0 To odsAvailUsers.Rows.Count - 1
                blnFound = False
                dr = odsAvailUsers.Rows(intCounter)

                For Each objAvailUsers As ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers
                    If dr("UserName").ToString = objAvailUsers.Name Then
                        blnFound = True
                        Exit For
                    End If
                Next
                If blnFound = False Then
                    arDeletes.Add(odsAvailUsers.Rows(intCounter))
                End If

            Next

            For intCounter2 = 0 To arDeletes.Count - 1
                odsAvailUsers.Rows.Remove(arDeletes(intCounter2))
            Next

            ' AcceptChanges clears the row states before the merged table is written back to the
            ' same file.
            odsAvailUsers.AcceptChanges()
            odsAvailUsers.WriteXml(FileName, XmlWriteMode.WriteSchema)

            ' The rows are cleared and read back from the file just written, so the grid shows
            ' exactly what is on disk.
            odsAvailUsers.Rows.Clear()
            odsAvailUsers.ReadXml(FileName)

            Dim col As Janus.Windows.GridEX.GridEXColumn
            ' The AppMode column becomes a combo limited to the four codes below; comparing by
            ' text makes sort and filter use the shown names, not the numbers.
            col = GridEXUsers.RootTable.Columns("AppMode")
            col.HasValueList = True
            col.LimitToList = True

            col.EditType = Janus.Windows.GridEX.EditType.Combo
            col.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text

            Dim items As Janus.Windows.GridEX.GridEXValueListItemCollection
            items = col.ValueList
            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(0, "ByPassed"))
            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(1, "Runtime"))
            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(2, "Designer"))
            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(3, "LockDown"))

            ' Binding to the users grid can raise SelectionChanged, which saves, sets the user's
            ' file and applies the mode.
            GridEXUsers.SetDataBinding(odsAvailUsers, "")
            UsersLoaded = True

        Catch ex As Exception
            Utilities.LogError.Write(ex, "LoadAvailUsers")
        End Try
    End Sub


    Private Sub uiNtbApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiNtbApply.Click
        SavePreferences()
    End Sub
    ''' <summary>
    ''' OK saves and closes; Cancel only closes, but anything already saved by Apply, a selection
    ''' change or the All buttons stays on disk.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        SavePreferences()

        Me.Close()
    End Sub

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

    Private Sub uiBtnAllOninRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAllOninRows.Click

        ' Turns ListView on for every row of the loaded views and saves at once, so no Apply is
        ' needed.
        For Each dr As Classes.ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
            dr.ListView = True
        Next
        SavePreferences()


    End Sub
    ''' <summary>
    ''' Turns ListView off for every row and saves at once.
    ''' </summary>
    Private Sub uiBtnAllOffinRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAllOffinRow.Click
        For Each dr As Classes.ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
            dr.ListView = False
        Next
        SavePreferences()
    End Sub

    Private Sub gridEX1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXModules.MouseMove
        ' Only while no mouse button is down, the pointer turns into a hand over a cell in one of
        ' the six toggle columns that the Click handler flips, and back to the default elsewhere.
        If e.Button() = Windows.Forms.MouseButtons.None Then
            Dim cursor As Windows.Forms.Cursor
            cursor = Cursors.Default

            If GridEXModules.HitTest(e.X, e.Y) = Janus.Windows.GridEX.GridArea.Cell Then
                Dim column As Janus.Windows.GridEX.GridEXColumn
                column = GridEXModules.ColumnFromPoint(e.X, e.Y)
                If ((Not IsNothing(column) AndAlso column.Key = "ListView") Or _
                    (Not IsNothing(column) AndAlso column.Key = "MultiMonitor") Or _
                    (Not IsNothing(column) AndAlso column.Key = "ContactDetails") Or _
                    (Not IsNothing(column) AndAlso column.Key = "CompanyDetails") Or _
                    (Not IsNothing(column) AndAlso column.Key = "GroupDetails") Or _
                    (Not IsNothing(column) AndAlso column.Key = "OppDetails")) Then

                    cursor = Cursors.Hand
                End If

            End If

            GridEXModules.Cursor = cursor

        End If

    End Sub

    Private Sub GridEXViews_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXModules.Click
        Dim column As Janus.Windows.GridEX.GridEXColumn
        ' HitTest and ColumnFromPoint are called without coordinates here, so they use the current
        ' pointer position inside the modules grid.
        If GridEXModules.HitTest() = Janus.Windows.GridEX.GridArea.Cell Then
            column = GridEXModules.ColumnFromPoint
            If ((Not IsNothing(column) AndAlso column.Key = "ListView") Or _
                (Not IsNothing(column) AndAlso column.Key = "MultiMonitor") Or _
                (Not IsNothing(column) AndAlso column.Key = "ContactDetails") Or _
                (Not IsNothing(column) AndAlso column.Key = "CompanyDetails") Or _
                (Not IsNothing(column) AndAlso column.Key = "GroupDetails") Or _
                (Not IsNothing(column) AndAlso column.Key = "OppDetails")) Then

                ' Flips the cell's Boolean value, so a single click works like a check box for
                ' these columns.
                GridEXModules.SetValue(column, Not CType(GridEXModules.GetValue(column), Boolean))
            End If

        End If
    End Sub

    Private Sub GridEXModules_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXModules.DoubleClick
        EditModule()

    End Sub

    Private Sub btnModuleSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnModuleSettings.Click
        EditModule()
    End Sub

    Private Sub EditModule()
    End Sub


    Private Sub GridEXModules_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXModules.FormattingRow

        Try
            ' Only custom-table views are changed. ParentEntity is read as bit flags: 1 contact, 2
            ' group, 4 company, 8 opportunity. For example, 5 enables ContactDetails and
            ' CompanyDetails and clears the image of GroupDetails and OppDetails.
            If e.Row.DataRow("ViewIsCustomTable") = True Then
                Dim mobjCustomTableDesc As Act.Framework.CustomEntities.CustomEntityDescriptor

                mobjCustomTableDesc = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, e.Row.DataRow("ViewCustomTableName"))

                If (CInt(mobjCustomTableDesc.ParentEntity) And 1) = 1 Then
                    e.Row.Cells("ContactDetails").Enabled = True
                Else
                    e.Row.Cells("ContactDetails").Image = Nothing
                End If

                If (CInt(mobjCustomTableDesc.ParentEntity) And 4) = 4 Then
                    e.Row.Cells("CompanyDetails").Enabled = True
                Else
                    e.Row.Cells("CompanyDetails").Image = Nothing
                End If
                If (CInt(mobjCustomTableDesc.ParentEntity) And 2) = 2 Then
                    e.Row.Cells("GroupDetails").Enabled = True
                Else
                    e.Row.Cells("GroupDetails").Image = Nothing
                End If

                If (CInt(mobjCustomTableDesc.ParentEntity) And 8) = 8 Then
                    e.Row.Cells("OppDetails").Enabled = True
                Else
                    e.Row.Cells("OppDetails").Image = Nothing
                End If
            End If
        Catch ex As Exception
            'just ignore formatting problems
        End Try

    End Sub


End Class
