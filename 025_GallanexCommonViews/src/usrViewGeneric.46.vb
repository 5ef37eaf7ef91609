' Handles the lookup side of a generic record view hosted in ACT. It resets every filter and the
' host lookup, saves the host's current lookup criteria to a query file whose extension depends on
' HostTableName, and runs a saved query from the queries grid to count its records and switch the
' grid layout. It also writes the grid's record IDs to a list file and opens the lookup rules
' form. Most paths branch on HostTableName across the four ACT tables Contact, Company, Group and
' Opportunity. They share the workgroup's Queries folder, the preferences objects and
' HostApplication.ApplicationState, and RefreshOptionsUI runs after a save succeeds and after the
' rules form closes.
Imports Act.Framework.Lookups
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.UI

Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Tab


Imports Gallanex.Common.Classes
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.GridEx

Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views.ListView
Imports Gallanex.Common.Views.DetailsListView
Imports Gallanex.Common.Views.CalendarView
Imports Gallanex.Common.Views.Dashboards
Imports Gallanex.Common.Views.KanbanView
Imports Gallanex.UI

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " PRIVATE VARIABLES "

#End Region

#Region "AVAILABLE USERS"

#Region " HOST PROPERTIES "

#End Region

#End Region

#Region "LOOKUP ACT"

#Region " LOOKUP ALL "
    ''' <summary>
    ''' Resets the view to show everything. It clears the grid filter, enables every available-user
    ''' rule and persists it, sets both custom panels to "&lt;&lt;ALL&gt;&gt;" and puts the date
    ''' range on row 0. It then asks the host for an unfiltered lookup, or refreshes the list itself
    ''' for any other table. Any exception is logged and swallowed, so a failure partway leaves the
    ''' earlier resets in place.
    ''' </summary>
    Friend Sub LookupAll()

        Dim rowItem As DataRow

        Try
            ' SelectionChanged is detached while the filters are reset, so setting
            ' GridEX_DateRange.Row to 0 below does not run the date-range handler partway through
            ' this reset. It is attached again in the Finally block.
            RemoveHandler GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged

            ' this should remove all the filtering
            usrGridExGeneric.GridEX.RootTable.FilterCondition = Nothing

            'saving available user list to file

            For Each rowItem In dsAvailableUsers.Tables("Rules").Rows
                ' Every rule row is switched on whatever its previous state; the flag is stored as
                ' the string "TRUE", not a Boolean.
                rowItem.Item("isEnabled") = "TRUE"
            Next

            ' The file is written before BindAvailUsers reads the same path, so the panel is
            ' rebound from disk. WriteSchema keeps column types so the file reads back with the
            ' same table shape.
            dsAvailableUsers.WriteXml(Preferences.AvailUsersFileName(EntityName), XmlWriteMode.WriteSchema)
            BindAvailUsers(Preferences.AvailUsersFileName(EntityName))

            ' The key is built from the field currently chosen for custom filter 1. For example,
            ' EntityName "Contact" with current field "City" sets "Contact.Filter1.City.Selected"
            ' to "<<ALL>>". BindPanelCustom1 runs afterwards so it binds with the new value.
            PreferencesEntity.SetValue(EntityName & ".Filter1." & PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected", "<<ALL>>")
            BindPanelCustom1()

            ' Same reset for the second custom filter, keyed by its own current field name.
            PreferencesEntity.SetValue(EntityName & ".Filter2." & PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected", "<<ALL>>")
            BindPanelCustom2()

            ' Row 0 is the first row of the date-range grid.
            GridEX_DateRange.Row = 0

            'set lookups blank
            Select Case HostTableName
                ' Only these four tables have a host lookup manager call; any other HostTableName
                ' falls to the Case Else and refreshes the list directly.
                Case ACTData.ACTTableName.Contact
                    HostApplication.UILookupManager.LookupAllContacts()
                Case ACTData.ACTTableName.Company
                    HostApplication.UILookupManager.LookupAllCompanies()
                Case ACTData.ACTTableName.Group
                    HostApplication.UILookupManager.LookupAllGroups()
                Case ACTData.ACTTableName.Opportunity
                    HostApplication.UILookupManager.LookupAllOpportunities()
                Case Else
                    RefreshList()
            End Select

        Catch ex As Exception
            LogError.Write(ex, "LookupAll")
        Finally
            ' Runs on success and on failure alike, so the date-range handler is attached again
            ' even when the reset threw.
            AddHandler GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' The edit button and a double-click on the queries grid both open the same rules form.
    ''' </summary>
    Private Sub uiBtnLookupEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnLookupEdit.Click
        OpenLookupRules()
    End Sub

#Region " LOOKUP--NEW "
    ''' <summary>
    ''' Only the four ACT tables have a save routine; for any other HostTableName the click does
    ''' nothing.
    ''' </summary>
    Private Sub uiBtnSaveLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSaveLookup.Click
        'save the active query as a file
        Select Case HostTableName
            Case ACTData.ACTTableName.Contact
                SaveLookupContact()
            Case ACTData.ACTTableName.Company
                SaveLookupCompany()
            Case ACTData.ACTTableName.Group
                SaveLookupGroup()
            Case ACTData.ACTTableName.Opportunity
                SaveLookupOpportunity()
        End Select
    End Sub
#End Region


    ''' <summary>
    ''' Saves the host's current contact lookup as a .qry file in the workgroup Queries folder. A
    ''' file name is suggested from the first criterion, and the criteria are written through
    ''' HostFramework.Lookups.SaveLookupCriteria. If no lookup is applied, it offers to create one
    ''' instead and saves nothing.
    ''' </summary>
    Private Sub SaveLookupContact()
        ' check to see if we have a query defined

        Dim SaveDlg As SaveFileDialog

        Try

            ' A SimpleContactQuery is treated as "no lookup applied". The method exits after the
            ' prompt whichever button is pressed; a Yes only starts the create-lookup flow.
            If TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Act.UI.UILookupManager.SimpleContactQuery Then
                If MessageBox.Show("No lookup applied at this time." & vbCr & vbCr & "Create new lookup?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    uiBtnCreateLookup_Click(Nothing, Nothing)
                End If
                Exit Sub
            End If


            SaveDlg = New SaveFileDialog

            ' A query of another type makes CType throw; the outer Catch logs it. A Nothing query
            ' casts to Nothing and reaches the message in the Else branch.
            Dim lk As Act.Framework.Lookups.ContactLookup = CType(HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Lookups.ContactLookup)
            If lk IsNot Nothing Then
                Dim Criteria() As Act.Framework.Lookups.Criteria

                Criteria = lk.GetLookupCriteria()
                SaveDlg.DefaultExt = "qry"

                SaveDlg.FileName = ""
                Dim filename As String = ""
                ' Building the suggested name is best effort: an empty criteria array or a Nothing
                ' column, operator or value throws here and is swallowed, leaving FileName blank.
                Try

                    ' The value is dropped when its text is "NOTHING" in any case. For example,
                    ' display name "City", operator text "Contains" and value "Bos" give "City
                    ' Contains Bos"; with value "nothing" the result is "City Contains".
                    If Criteria(0).Value.ToString.ToUpper = "NOTHING" Then
                        filename = CStr(Criteria(0).Column.DisplayName & " " & CStr(Criteria(0).Operator.ToString))
                    Else
                        filename = CStr(Criteria(0).Column.DisplayName & " " & CStr(Criteria(0).Operator.ToString) & " " & Criteria(0).Value.ToString)

                    End If

                    ' Each call passes one character, most of which Windows does not allow in file
                    ' names, so the suggestion can be given to the dialog.
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "/")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "\")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, ":")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "*")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "?")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "\")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "'")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, ">")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "<")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "|")

                    Try
                        ' If the dialog rejects the suggested name, it falls back to an empty name
                        ' rather than abandoning the save.
                        SaveDlg.FileName = filename
                    Catch ex As Exception
                        SaveDlg.FileName = ""

                    End Try


                Catch ex As Exception
                End Try


                ' The filter shows only .qry files, and DefaultExt adds ".qry" when the user types
                ' a name without an extension.
                SaveDlg.Filter = "ACT Lookup (*.qry)|*.qry"

                ' Set the initial directory.

                SaveDlg.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\"
                ' The window title is fixed text, separate from the filter and the extension.
                SaveDlg.Title = "Impact - Contact List Plus"

                ' Show the dialog and get result.

                If SaveDlg.ShowDialog(Me) = DialogResult.OK Then

                    ' FileMode.Create replaces any existing file of that name, and the Using block
                    ' closes the stream even if writing the criteria throws.
                    Using fs As New IO.FileStream(SaveDlg.FileName, IO.FileMode.Create)
                        HostFramework.Lookups.SaveLookupCriteria(Criteria, fs)
                    End Using

                    ' Runs only after a file was written; a cancelled dialog leaves the options as
                    ' they were.
                    RefreshOptionsUI()
                End If

            Else

                ' Reached when the current contact query casts to Nothing.
                MessageBox.Show("ACT! does not have a lookup at this time.", "Impact Suite", MessageBoxButtons.OK)


            End If

        Catch ex As Exception
            LogError.Write(ex, "SaveLookupContact")

        End Try

    End Sub

    ''' <summary>
    ''' Same flow as SaveLookupContact for the current company query, using the .cry extension.
    ''' GridEX_Queries_ColumnButtonClick appends ".CRY" for companies, and Windows matches file
    ''' extensions without regard to case, so saved files load back by their key.
    ''' </summary>
    Private Sub SaveLookupCompany()
        ' check to see if we have a query defined

        Dim SaveDlg As SaveFileDialog

        Try

            ' SimpleCompanyQuery plays the "no lookup applied" role here.
            If TypeOf HostApplication.ApplicationState.CurrentCompanyQuery Is Act.UI.UILookupManager.SimpleCompanyQuery Then
                If MessageBox.Show("No lookup applied at this time." & vbCr & vbCr & "Create new lookup?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    uiBtnCreateLookup_Click(Nothing, Nothing)
                End If
                Exit Sub
            End If


            SaveDlg = New SaveFileDialog

            Dim lk As Act.Framework.Lookups.CompanyLookup = CType(HostApplication.ApplicationState.CurrentCompanyQuery, Act.Framework.Lookups.CompanyLookup)
            If lk IsNot Nothing Then
                Dim Criteria() As Act.Framework.Lookups.Criteria

                Criteria = lk.GetLookupCriteria()
                ' The extension must agree with the filter below and with the extension the
                ' queries grid appends when it reopens the file.
                SaveDlg.DefaultExt = "cry"

                SaveDlg.FileName = ""
                Dim filename As String = ""
                Try

                    ' Same name rule as for contacts: the first criterion's column, operator and,
                    ' unless it reads "NOTHING", its value.
                    If Criteria(0).Value.ToString.ToUpper = "NOTHING" Then
                        filename = CStr(Criteria(0).Column.DisplayName & " " & CStr(Criteria(0).Operator.ToString))
                    Else
                        filename = CStr(Criteria(0).Column.DisplayName & " " & CStr(Criteria(0).Operator.ToString) & " " & Criteria(0).Value.ToString)

                    End If

                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "/")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "\")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, ":")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "*")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "?")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "\")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "'")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, ">")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "<")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "|")

                    Try
                        SaveDlg.FileName = filename
                    Catch ex As Exception
                        SaveDlg.FileName = ""

                    End Try


                Catch ex As Exception
                End Try



                SaveDlg.Filter = "ACT Lookup (*.cry)|*.cry"
                SaveDlg.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\"
                SaveDlg.Title = "Impact - Contact List Plus"

                If SaveDlg.ShowDialog(Me) = DialogResult.OK Then

                    ' Overwrites any existing .cry file of the chosen name.
                    Using fs As New IO.FileStream(SaveDlg.FileName, IO.FileMode.Create)
                        HostFramework.Lookups.SaveLookupCriteria(Criteria, fs)
                    End Using

                    RefreshOptionsUI()
                End If

            Else

                MessageBox.Show("ACT! does not have a lookup at this time.", "Impact Suite", MessageBoxButtons.OK)


            End If

        Catch ex As Exception
            LogError.Write(ex, "SaveLookupCompany")

        End Try

    End Sub

    ''' <summary>
    ''' Group version of the same save: it checks for SimpleGroupQuery, casts to GroupLookup and
    ''' writes a .gry file. The dialog title is "Impact Suite" here.
    ''' </summary>
    Private Sub SaveLookupGroup()

        ' check to see if we have a query defined

        Dim SaveDlg As SaveFileDialog

        Try
            If TypeOf HostApplication.ApplicationState.CurrentGroupQuery Is Act.UI.UILookupManager.SimpleGroupQuery Then
                If MessageBox.Show("No lookup applied at this time." & vbCr & vbCr & "Create new lookup?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    uiBtnCreateLookup_Click(Nothing, Nothing)
                End If
                Exit Sub
            End If


            SaveDlg = New SaveFileDialog

            Dim lk As Act.Framework.Lookups.GroupLookup = CType(HostApplication.ApplicationState.CurrentGroupQuery, Act.Framework.Lookups.GroupLookup)
            If lk IsNot Nothing Then
                Dim Criteria() As Act.Framework.Lookups.Criteria

                Criteria = lk.GetLookupCriteria()
                ' ".gry" pairs with the ".GRY" appended when group queries are run from the grid.
                SaveDlg.DefaultExt = "gry"

                SaveDlg.FileName = ""
                Dim filename As String = ""
                Try

                    ' First criterion only; a lookup with several criteria is still named after
                    ' its first one.
                    If Criteria(0).Value.ToString.ToUpper = "NOTHING" Then
                        filename = CStr(Criteria(0).Column.DisplayName & " " & CStr(Criteria(0).Operator.ToString))
                    Else
                        filename = CStr(Criteria(0).Column.DisplayName & " " & CStr(Criteria(0).Operator.ToString) & " " & Criteria(0).Value.ToString)

                    End If

                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "/")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "\")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, ":")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "*")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "?")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "\")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "'")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, ">")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "<")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "|")

                    Try
                        SaveDlg.FileName = filename
                    Catch ex As Exception
                        SaveDlg.FileName = ""

                    End Try

                Catch ex As Exception
                End Try


                SaveDlg.Filter = "ACT Lookup (*.gry)|*.gry"

                ' Set the initial directory.

                SaveDlg.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\"
                SaveDlg.Title = "Impact Suite"

                ' Show the dialog and get result.

                If SaveDlg.ShowDialog(Me) = DialogResult.OK Then

                    ' The criteria array from GetLookupCriteria is written unchanged; only the
                    ' suggested name is derived.
                    Using fs As New IO.FileStream(SaveDlg.FileName, IO.FileMode.Create)
                        HostFramework.Lookups.SaveLookupCriteria(Criteria, fs)
                    End Using

                    RefreshOptionsUI()
                End If

            Else

                MessageBox.Show("ACT! does not have a lookup at this time.", "Impact Suite", MessageBoxButtons.OK)


            End If

        Catch ex As Exception
            LogError.Write(ex, "SaveLookupGroup")

        End Try

    End Sub

    ''' <summary>
    ''' Opportunity version: it checks for SimpleOpportunityQuery, casts to OpportunityLookup and
    ''' writes a .ory file to the same Queries folder.
    ''' </summary>
    Private Sub SaveLookupOpportunity()
        ' check to see if we have a query defined

        Dim SaveDlg As SaveFileDialog


        Try

            If TypeOf HostApplication.ApplicationState.CurrentOpportunityQuery Is Act.UI.UILookupManager.SimpleOpportunityQuery Then
                If MessageBox.Show("No lookup applied at this time." & vbCr & vbCr & "Create new lookup?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    uiBtnCreateLookup_Click(Nothing, Nothing)
                End If
                Exit Sub
            End If


            SaveDlg = New SaveFileDialog

            Dim lk As Act.Framework.Lookups.OpportunityLookup = CType(HostApplication.ApplicationState.CurrentOpportunityQuery, Act.Framework.Lookups.OpportunityLookup)
            If lk IsNot Nothing Then
                Dim Criteria() As Act.Framework.Lookups.Criteria

                Criteria = lk.GetLookupCriteria()
                ' ".ory" pairs with the ".ORY" appended when opportunity queries are run from the
                ' grid.
                SaveDlg.DefaultExt = "ory"

                SaveDlg.FileName = ""
                Dim filename As String = ""
                Try

                    ' As in the other saves, a value whose text is "NOTHING" is left out of the
                    ' suggested name.
                    If Criteria(0).Value.ToString.ToUpper = "NOTHING" Then
                        filename = CStr(Criteria(0).Column.DisplayName & " " & CStr(Criteria(0).Operator.ToString))
                    Else
                        filename = CStr(Criteria(0).Column.DisplayName & " " & CStr(Criteria(0).Operator.ToString) & " " & Criteria(0).Value.ToString)

                    End If

                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "/")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "\")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, ":")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "*")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "?")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "\")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "'")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, ">")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "<")
                    filename = Gallanex.Common.Utilities.Strings.ReplaceCharacters(filename, "|")

                    Try
                        SaveDlg.FileName = filename
                    Catch ex As Exception
                        SaveDlg.FileName = ""

                    End Try


                Catch ex As Exception
                End Try


                SaveDlg.Filter = "ACT Lookup (*.ory)|*.ory"

                ' Set the initial directory.

                SaveDlg.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\"
                SaveDlg.Title = "Impact Suite"

                ' Show the dialog and get result.

                If SaveDlg.ShowDialog(Me) = DialogResult.OK Then

                    ' Any exception here, such as a denied path, is caught by the outer Catch and
                    ' logged, and RefreshOptionsUI is then skipped.
                    Using fs As New IO.FileStream(SaveDlg.FileName, IO.FileMode.Create)
                        HostFramework.Lookups.SaveLookupCriteria(Criteria, fs)
                    End Using

                    RefreshOptionsUI()
                End If

            Else

                MessageBox.Show("ACT! does not have a lookup at this time.", "Impact Suite", MessageBoxButtons.OK)


            End If

        Catch ex As Exception
            LogError.Write(ex, "SaveLookupOpportunity")

        End Try

    End Sub

    ''' <summary>
    ''' Runs the saved query on the clicked row. The row's Key plus the table's extension names a
    ''' file in the workgroup Queries folder. The record count it loads goes into the row's
    ''' FilterCount cell. If that worked and a layout file named after the row's Value1 exists, the
    ''' grid switches to that layout and the list is refreshed.
    ''' </summary>
    Private Sub GridEX_Queries_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Queries.ColumnButtonClick
        'grid row clicked
        'column = file name of query so load it into the active query
        Dim PathQueries As String
        Try

            ' For any other table the extension stays empty, so the path is just the folder plus
            ' the key, and the Select below loads nothing.
            PathQueries = String.Empty
            Select Case HostTableName
                Case ACTData.ACTTableName.Contact
                    PathQueries = ".QRY"
                Case ACTData.ACTTableName.Company
                    PathQueries = ".CRY"
                Case ACTData.ACTTableName.Group
                    PathQueries = ".GRY"
                Case ACTData.ACTTableName.Opportunity
                    PathQueries = ".ORY"
            End Select


            Dim CountOK As Boolean = False
            Dim keyValue As String
            Dim displayName As String
            Dim LayoutFileName As String

            ' The current row's bound object must be a myGridEXFormatCondition; any other type
            ' makes the cast throw and the handler logs the error.
            keyValue = CType(GridEX_Queries.GetRow.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Key
            displayName = CStr(CType(GridEX_Queries.GetRow.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Value1)

            LayoutFileName = String.Empty
            ' The layout file sits in the shared folder or the entity's local folder. For example,
            ' Value1 "Hot Leads" gives "<folder>Hot Leads.Layout".
            If Preferences.SharedPreferences Then
                LayoutFileName = PreferencesEntity.PreferenceFolderShared & displayName & ".Layout"
            Else
                LayoutFileName = Preferences.PreferenceFolderLocal(EntityName) & displayName & ".Layout"
            End If


            Select Case HostTableName
                Case ACTData.ACTTableName.Contact
                    ' For a workgroup path "C:\WG" and key "Hot Leads", the file is
                    ' "C:\WG\Queries\Hot Leads.QRY".
                    Dim lst As ContactList = GetContactListFromCriteria(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & keyValue & PathQueries, Nothing)
                    If lst IsNot Nothing Then
                        ' "N0" formats the count with group separators and no decimals; in an
                        ' en-US culture, 1234 becomes "1,234".
                        Me.GridEX_Queries.GetRow.Cells("FilterCount").Text = lst.Count.ToString("N0")
                        CountOK = True
                    End If
                Case ACTData.ACTTableName.Company
                    Dim lst As CompanyList = GetCompanyListFromCriteria(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & keyValue & PathQueries, Nothing, True)
                    If lst IsNot Nothing Then
                        Me.GridEX_Queries.GetRow.Cells("FilterCount").Text = lst.Count.ToString("N0")
                        CountOK = True
                    End If
                Case ACTData.ACTTableName.Group
                    Dim lst As GroupList = GetGroupListFromCriteria(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & keyValue & PathQueries, Nothing, True)
                    If lst IsNot Nothing Then
                        Me.GridEX_Queries.GetRow.Cells("FilterCount").Text = lst.Count.ToString("N0")
                        CountOK = True
                    End If
                Case ACTData.ACTTableName.Opportunity
                    Dim lst As OpportunityList = GetOpportunityListFromCriteria(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & keyValue & PathQueries, Nothing)
                    If lst IsNot Nothing Then
                        Me.GridEX_Queries.GetRow.Cells("FilterCount").Text = lst.Count.ToString("N0")
                        CountOK = True
                    End If
            End Select


            ' The layout switches only when the query produced a list and the layout file exists.
            ' Otherwise only the FilterCount cell changes.
            If CountOK Then
                If System.IO.File.Exists(LayoutFileName) Then
                    If Preferences.SharedPreferences Then
                        ' Only shared preferences distinguish the both-grids mode; with local
                        ' preferences the list-view layout name is always the one set. Only the
                        ' bare file name is stored, not the folder.
                        If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.BothGrids Then
                            Me.CurrentGridExLayoutFileNameBothView = displayName & ".Layout"
                        Else
                            Me.CurrentGridExLayoutFileNameListView = displayName & ".Layout"
                        End If
                    Else
                        Me.CurrentGridExLayoutFileNameListView = displayName & ".Layout"
                    End If

                    ' These run only after the layout name field above has been set, and
                    ' RefreshList comes last.
                    LoadColumnDropDown()
                    LayoutLoadGridEx()

                    RefreshList()
                End If

            End If


        Catch ex As Exception
            LogError.Write(ex, "GridEX_Queries_ColumnButtonClick")
        End Try
    End Sub



#Region " LOOKUP--SAVE "

    ''' <summary>
    ''' Asks for a .lst file in the workgroup Queries folder and hands the chosen path to
    ''' SaveContactList. Options are refreshed only when the dialog returns OK.
    ''' </summary>
    Private Sub SaveListContact()

        Dim SaveDlg As SaveFileDialog
        Try

            SaveDlg = New SaveFileDialog

            SaveDlg.DefaultExt = "lst"
            SaveDlg.FileName = ""
            SaveDlg.Filter = "ACT List (*.lst)|*.lst"
            SaveDlg.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\"
            SaveDlg.Title = "Impact - Contact List Plus"

            If SaveDlg.ShowDialog(Me) = DialogResult.OK Then
                SaveContactList(SaveDlg.FileName)
                RefreshOptionsUI()
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnSaveList_Click")

        End Try

    End Sub
    ''' <summary>
    ''' Writes one string ContactID per grid row, in grid row order, into a single-column DataSet
    ''' saved as XML with its schema. An empty grid still produces a file holding just the schema.
    ''' </summary>
    Private Sub SaveContactList(ByVal FileName As String)
        'save the contact list as a file
        Dim myDSAvailableUserRoles As New DataSet
        Dim myTableAvailableUserRoles As New DataTable
        Dim newColumn As DataColumn
        Dim myRow As DataRow

        myDSAvailableUserRoles.Tables.Add(myTableAvailableUserRoles)
        newColumn = myDSAvailableUserRoles.Tables(0).Columns.Add("ContactID", Type.GetType("System.String"))

        Dim i As Integer

        ' Iterates by index from 0 to RowCount - 1, so zero rows means no iterations.
        For i = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
            myRow = myDSAvailableUserRoles.Tables(0).NewRow

            Try
                ' ID is read late-bound from each row's bound object. Any row where that fails is
                ' skipped without logging, so the file can hold fewer IDs than the grid has rows.
                myRow.Item("ContactID") = Me.usrGridExGeneric.GridEX.GetRow(i).DataRow.ID.ToString

                myDSAvailableUserRoles.Tables(0).Rows.Add(myRow)
            Catch ex As Exception
            End Try
        Next

        Try
            ' A write failure is logged and not rethrown, so SaveListContact still calls
            ' RefreshOptionsUI afterwards.
            myDSAvailableUserRoles.WriteXml(FileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveContactList:WriteXML")

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Runs on mouse down and reacts only to the right button. Clicks in the filter row or table
    ''' header are ignored. Otherwise it enables three menu items and tags each with
    ''' "GridEX_Queries", marking which grid the shared context menu was opened from.
    ''' </summary>
    Private Sub GridEX_Queries_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Queries.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim zone As GridArea = GridEX_Queries.HitTest(e.X, e.Y)
            If zone = GridArea.Filter Then Exit Sub
            If zone = GridArea.TableHeader Then Exit Sub

            Me.mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectAll.Tag = "GridEX_Queries"
            Me.mnuSelectNone.Tag = "GridEX_Queries"
            Me.mnuSelectorRefresh.Tag = "GridEX_Queries"

            ContextMenuPanelGeneric.Show(Me)
        End If
    End Sub

    Private Sub GridEX_Queries_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Queries.DoubleClick
        OpenLookupRules()
    End Sub

    ''' <summary>
    ''' Opens the lookup rules form modally, passing the host objects, preferences, table name and
    ''' queries file. The queries array, main grid and queries dataset are assigned before BindGrid
    ''' so the form binds with them. A Yes result opens the host's advanced query. Options are
    ''' refreshed whatever the result.
    ''' </summary>
    Public Sub OpenLookupRules()
        Dim frm As New frmLookup(HostApplication, HostFramework, Me, Preferences, PreferencesEntity, HostTableName, PreferencesEntity.QueriesFileName)
        frm.AryConditions = AryQueries
        frm.oGrid = Me.usrGridExGeneric.GridEX
        frm.oDataSetACT = dsQueries
        frm.BindGrid()
        ' Only DialogResult.Yes opens the advanced query; OK, Cancel and closing the window do
        ' not.
        If frm.ShowDialog = Windows.Forms.DialogResult.Yes Then HostApplication.UILookupManager.ShowAdvancedQuery(Nothing)
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' before the options are refreshed.
        frm.Dispose()
        RefreshOptionsUI()
    End Sub

#End Region

End Class
