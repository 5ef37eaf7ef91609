' A form that shows the assembly's about details, then lists contact associations in a grid. It
' finds every contact whose association field is not empty, splits that field's pipe-delimited
' value into sections, and looks up the contact behind each section's Guid, adding one table row
' per pair it finds. The constructor resolves the field first and runs the scan only if the field
' exists. Menu commands then work on the filled grid: sort, group, expand or collapse, refresh,
' print preview and Excel export. ExpandMode is shared by the expand and collapse handlers to step
' through grouping levels.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Lookups
Imports Act.Shared
Imports Janus.Data
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Preferences


Public Class frmAbout


#Region "Declarations"
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Name passed to GetContactFieldDescriptorByANY, so it may match an alias, display name,
    ''' column name or data member name of the contact field.
    ''' </summary>
    Private FieldName As String = "THE_ASSOCIATOR_GUIDS_BY_DC"
    ''' <summary>
    ''' Stays Nothing when no field matches; RefreshAssociations and PopulateAssociations depend on
    ''' it being set, so the constructor only calls them after checking it.
    ''' </summary>
    Private FieldGuid As ContactFieldDescriptor


    ''' <summary>
    ''' Result of the last lookup; RefreshAssociations uses it both to run the scan and to report
    ''' the contact count.
    ''' </summary>
    Private aContactlist As ContactList = Nothing

    Private Preferences As Preferences_Custom
    Private AssociationList As ContactList
    Private ReadOnly AssemblyInfo As AssemblyInfo = UpgradeTheAssociator.AssemblyInfo
#End Region
#Region "Constructors"

    ''' <summary>
    ''' Labels are filled from AssemblyInfo before the field lookup, so the about details show even
    ''' when the scan is skipped.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)
        Me.InitializeComponent()
        Me.HostFramework = HostFramework
        Me.HostApplication = HostApplication

        ' Preferences live in a per-product folder under the user's Personal folder and are later
        ' handed to PrintPreview.
        Preferences = New Preferences_Custom(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Computing\" & AssemblyInfo.Title & "\", String.Empty)

        ' Falls back to the assembly name when the title is empty.
        If AssemblyInfo.Title <> "" Then
            Me.Text = String.Format("About {0}", AssemblyInfo.Title)
        Else
            Me.Text = String.Format("About {0}", AssemblyInfo.AsmName)
        End If
        Me.lblTitle.Text = AssemblyInfo.Product
        Me.lblVersion.Text = String.Format("Version {0}", AssemblyInfo.Version.ToString)
        Me.lblCopyright.Text = String.Format("Copyright {0}", AssemblyInfo.Copyright.ToString)
        Me.lblCompany.Text = String.Format("Created by: {0}", AssemblyInfo.Company.ToString)


        FieldGuid = GetContactFieldDescriptorByANY(FieldName, Me.HostFramework)
        ' Without the field there is nothing to scan or export, so both buttons are disabled and
        ' the grid stays empty.
        If FieldGuid Is Nothing Then
            MessageBox.Show("There is no field in this database holding assocaitions.", "No associations", MessageBoxButtons.OK, MessageBoxIcon.Information)
            uiBtnConvert.Enabled = False
            uiBtnExport.Enabled = False
        Else
            RefreshAssociations()
        End If

        ' Hidden whatever the field lookup found.
        uiBtnConvert.Visible = False
    End Sub
#End Region
    ''' <summary>
    ''' Rebuilds the grid from scratch, so it serves both the first load and the Refresh menu
    ''' command.
    ''' </summary>
    Private Sub RefreshAssociations()
        Try

            ' The grid is detached before the table is cleared and refilled, then rebound at the
            ' end once all rows exist.
            GridEXAssociations.DataSource = Nothing

            Dim FieldColumn As CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(FieldGuid)

            ' One criterion: the association field's column is not empty. Contacts without stored
            ' associations are excluded before any parsing.
            Dim Criteria() As Criteria = {New Criteria(Act.Framework.Lookups.LogicalOperator.Null, 0, 0, FieldColumn, OperatorEnum.NotEmpty, ValueEnum.Value)}
            Dim Lookup As ContactLookup = Me.HostFramework.Lookups.LookupContactsReplace(Criteria, True, True)
            aContactlist = Lookup.GetContacts(Nothing)
            ' Clearing here keeps Refresh from appending duplicate rows to earlier results.
            dsAssociations.Tables(0).Rows.Clear()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Dim frmBar As New Gallanex.Common.Utilities.frmProgressBar
        frmBar.Text = "Analyzing associations "
        frmBar.Visible = True

        frmBar.ProgressBar1.Value = 0
        ' The bar's maximum is the contact count, so the loop advances it once per contact.
        frmBar.ProgressBar1.Maximum = aContactlist.Count
        frmBar.Show()
        frmBar.Refresh()
        Dim count As Integer = 0
        For Each cContact As Contact In aContactlist

            frmBar.ProgressBar1.PerformStep()

            ' Lets the progress window repaint and the UI stay responsive during a long scan.
            Application.DoEvents()
            PopulateAssociations(cContact)
        Next
        GridEXAssociations.SetDataBinding(dsAssociations.Tables(0), "")

        ' The counts differ because one contact can yield several rows. For example, 3 rows from 2
        ' contacts gives "3 associations found in 2 contacts.", and "n0" adds thousands
        ' separators.
        lblCount.Text = dsAssociations.Tables(0).Rows.Count.ToString("n0") & " associations found in " & aContactlist.Count.ToString("n0") & " contacts."




        frmBar.Close()



    End Sub

    ''' <summary>
    ''' Adds one row per referenced contact that still exists. Sections whose Guid matches no
    ''' contact are skipped without any message.
    ''' </summary>
    Public Sub PopulateAssociations(ByVal cContact As Contact)

        Dim Data As String = FieldGuid.GetValue(cContact)
        Dim Arr As Collection

        ' In Visual Basic, comparing a String with Nothing treats Nothing as an empty string, so
        ' both a null and an empty value skip the contact.
        If Data <> Nothing Then


            ' Splits on "|" with '"' as the quote character, so a quoted section can hold a pipe.
            Arr = UpgradeTheAssociator.SplitDelimitedLine(FieldGuid.GetValue(cContact), "|", """")

            ' Stops early so that no parent association is built for a value that yields no
            ' sections.
            If Arr.Count = 0 Then Return
            Dim Parent As New Association(Nothing, cContact, "Parent")

            For Each item In Arr
                ' Items are read late-bound through their section member, and empty sections are
                ' ignored.
                If Not item.section = String.Empty Then
                    Dim Child As New Association(Parent, item.section)
                End If
            Next

            ' Reads the child associations built from the parent in the loop above and resolves
            ' each one's Guid to a contact.
            For Each Assoc As Association In Parent.ChildContacts
                Dim aGuid() As Guid = {Assoc.Guid}
                ' Looks up a single ID, so at most the first match, AssocContact(0), is used.
                Dim AssocContact As ContactList = HostFramework.Contacts.GetContactsByID(Nothing, aGuid)
                If AssocContact.Count > 0 Then

                    Dim row As DataRow = dsAssociations.Tables(0).NewRow
                    row("TBL_CONTACT.COMPANYNAME") = cContact.Company
                    row("TBL_CONTACT.COMPANYID") = cContact.CompanyID
                    row("TBL_CONTACT.FULLNAME") = cContact.FullName
                    row("TBL_CONTACT.CONTACTID") = cContact.ID

                    ' The referral date is copied only when the contact has a value; otherwise the
                    ' column keeps the new row's default.
                    If Not GetContactFieldDescriptorByANY("Referral Date", Me.HostFramework).GetValue(cContact) Is Nothing Then row("TBL_CONTACT.REFERRALDATE") = GetContactFieldDescriptorByANY("Referral Date", Me.HostFramework).GetValue(cContact)
                    row("TBL_CONTACT.REFERRALCOMPANYNAME") = AssocContact(0).Company

                    row("TBL_CONTACT.REFERRALFULLNAME") = AssocContact(0).FullName
                    row("TBL_CONTACT.REFERRALCONTACTID") = AssocContact(0).ID
                    dsAssociations.Tables(0).Rows.Add(row)
                    ' Marks the rows as unchanged, so the table holds no pending edits when it is
                    ' later bound to the grid.
                    row.AcceptChanges()
                    dsAssociations.AcceptChanges()
                End If
            Next

        End If

    End Sub


    Private Sub uiBtnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnExport.Click
        'Export Lookup
        OpenExport()

    End Sub


    ''' <summary>
    ''' Routes toolbar and menu commands by key; Refresh reruns the whole scan, and Export shares
    ''' OpenExport with the button.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Select Case e.Command.Key
            Case mnuOrder.Key
                Me.OpenSort()
            Case mnuGroupBy.Key
                Me.OpenGroupBy()
            Case mnuColumns.Key
                Me.OpenCustomColumns()
            Case mnuExpand.Key
                Me.ExpandRows()
            Case mnuCollapse.Key
                Me.CollpaseRows()
            Case mnuRefresh.Key
                Me.RefreshAssociations()
            Case mnuPrint.Key
                Me.OpenPrintPreview()
            Case mnuExport.Key
                OpenExport()
        End Select
    End Sub




    ''' <summary>
    ''' Exports every grid row to a user-chosen .xls file, then opens it with the program Windows
    ''' associates with the file type.
    ''' </summary>
    Private Sub OpenExport()
        Dim Filename As String = String.Empty


        Try

            Dim dlg As New SaveFileDialog()
            dlg.Filter = "Excel (*.xls)|*.xls"
            dlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            dlg.FilterIndex = 1
            dlg.RestoreDirectory = True

            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Filename = dlg.FileName
            Else
                ' Cancelling the dialog ends the export before any file is touched.
                Return
            End If


            Dim Exporter As New Janus.Windows.GridEX.Export.GridEXExporter
            Exporter.GridEX = Me.GridEXAssociations
            ' AllRows together with IncludeCollapsedRows exports rows hidden by collapsed groups,
            ' not just the visible ones.
            Exporter.ExportMode = Janus.Windows.GridEX.ExportMode.AllRows
            Exporter.IncludeChildTables = True
            Exporter.IncludeCollapsedRows = True
            Exporter.IncludeExcelProcessingInstruction = True
            Exporter.IncludeFormatStyle = True
            Exporter.IncludeHeaders = True

            ' FileMode.Create overwrites an existing file with the same name.
            Dim stream As New System.IO.FileStream(Filename, System.IO.FileMode.Create, _
            System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
            Exporter.Export(stream)
            stream.Close()
            ' Runs only after the stream is closed, so the file is complete when it opens.
            System.Diagnostics.Process.Start(Filename)
        Catch ioEx As IO.IOException
            MessageBox.Show("The file " & Filename & " is open in Excel" & vbCr & vbCr & "Please save your export file to a different location.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub OpenPrintPreview()

        ' Passes the form's preferences and the current database with the grid to the shared print
        ' preview.
        PrintPreview(Me.HostApplication, Me.GridEXAssociations, Preferences, Me.HostFramework.CurrentDatabase)

    End Sub


    Private Sub OpenCustomColumns()

    End Sub


    Private Sub OpenSort()
        ' The sort dialog is set up for the associations table. Its result is not acted on here.
        Dim frm As New Gallanex.Common.GridEx.frmSort(Gallanex.Common.Classes.ACTData.ACTTableName.TBL_ASSOCIATIONS, True, "Prefix", "Contact")
        If frm.ShowDialog(Me.GridEXAssociations, Me.ParentForm) = Windows.Forms.DialogResult.OK Then

        End If

    End Sub


    Private Sub OpenGroupBy()
        Dim frm As New Gallanex.Common.GridEx.frmGroupBy(Me.GridEXAssociations)
        If frm.ShowDialog(Me.ParentForm) = Windows.Forms.DialogResult.OK Then

        End If

    End Sub
    ''' <summary>
    ''' Expansion level in table view: 0 nothing expanded, 1 groups expanded, 2 records expanded as
    ''' well. Only ExpandRows and CollpaseRows change it.
    ''' </summary>
    Private ExpandMode As Integer = 0
    ''' <summary>
    ''' Each call goes one level deeper: 0 to 1 expands groups, 1 to 2 expands records, and at 2 the
    ''' Expand command is disabled.
    ''' </summary>
    Private Sub ExpandRows()
        Try
            ' Expanding needs at least one group, so the user is offered the group-by dialog
            ' instead and the level stays unchanged.
            If Me.GridEXAssociations.RootTable.Groups.Count = 0 Then
                If MessageBox.Show("Expanding rows only works when you have a goup selected. Would you like to create a group now?", "Group by", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then Me.OpenGroupBy()
                Return
            End If

            If Me.GridEXAssociations.View = Janus.Windows.GridEX.View.TableView Then

                ' Both commands are enabled first, then Expand is switched off again once the
                ' deepest level is reached.
                mnuCollapse.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuExpand.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Select Case Me.ExpandMode


                    Case 0
                        Me.GridEXAssociations.ExpandGroups()
                        Me.GridEXAssociations.GroupMode = Janus.Windows.GridEX.GroupMode.Expanded
                        Me.ExpandMode += 1
                    Case 1
                        Me.GridEXAssociations.ExpandRecords()
                        Me.GridEXAssociations.GroupMode = Janus.Windows.GridEX.GroupMode.Expanded
                        Me.ExpandMode += 1

                End Select
                If Me.ExpandMode = 2 Then
                    mnuExpand.Enabled = Janus.Windows.UI.InheritableBoolean.False
                End If
            Else
                ' In card view the cards are expanded and ExpandMode is left unchanged.
                Me.GridEXAssociations.ExpandCards()

            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Steps back one level: at 2 or more it collapses records and drops to 1; at 1 it collapses
    ''' groups and drops to 0; at 0 it only collapses groups when they are expandable.
    ''' </summary>
    Private Sub CollpaseRows()
        Try
            If Me.GridEXAssociations.RootTable.Groups.Count = 0 Then
                If MessageBox.Show("Collapsing rows only works when you have a goup selected. Would you like to create a group now?", "Group By", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then Me.OpenGroupBy()
                Return
            End If
            If Me.GridEXAssociations.View = Janus.Windows.GridEX.View.TableView Then
                ' Re-enabling Expand here lets it be used again after a collapse from level 2.
                mnuCollapse.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuExpand.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Select Case Me.ExpandMode
                    Case 0
                        If Me.GridEXAssociations.ExpandableGroups = Janus.Windows.GridEX.InheritableBoolean.True Then
                            Me.GridEXAssociations.CollapseGroups()
                            Me.GridEXAssociations.GroupMode = Janus.Windows.GridEX.GroupMode.Collapsed
                        End If
                    Case 1
                        Me.GridEXAssociations.CollapseGroups()
                        Me.ExpandMode -= 1
                    Case Else 'greater
                        Me.GridEXAssociations.CollapseRecords()
                        Me.ExpandMode -= 1

                End Select

            Else
                Me.GridEXAssociations.CollapseCards()
            End If
        Catch ex As Exception

        End Try
    End Sub

#Region "Field Stuff"

    ''' <summary>
    ''' Tries the name as an alias, display name, column name and then data member name, all without
    ''' regard to case, and returns the first match or Nothing.
    ''' </summary>
    Private Function GetContactFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As ActFramework) As ContactFieldDescriptor
        Try
            Dim sFieldTable As String
            Dim sfieldcolumn As String
            Dim cField As ContactFieldDescriptor = Nothing


            ' A leading "Contact " is removed without regard to case, so "Contact Referral Date"
            ' is searched as "Referral Date".
            If sFieldName.ToUpper.StartsWith("CONTACT ") Then
                sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
            End If

            If cField Is Nothing Then cField = GetContactFieldDescriptorByAlias(HostFramework, sFieldName)

            If cField Is Nothing Then cField = GetContactFieldDescriptorByDisplayName(HostFramework, sFieldName)

            If cField Is Nothing Then cField = GetContactFieldDescriptorByColumnName(HostFramework, sFieldName)

            If cField Is Nothing Then cField = GetContactFieldDescriptorByDataMember(HostFramework, sFieldName)

            If cField Is Nothing Then
                ' Errors in these fallback lookups are swallowed, so the function returns Nothing
                ' instead of throwing.
                Try
                    If sFieldName.IndexOf(".") <> -1 Then
                        sFieldTable = sFieldName.Substring(0, sFieldName.IndexOf("."))
                        sfieldcolumn = sFieldName.Substring(sFieldName.IndexOf(".") + 1)
                        If cField Is Nothing Then cField = GetContactFieldDescriptorByColumnName(HostFramework, sFieldName)
                    End If
                    If cField Is Nothing Then
                        If sFieldName.StartsWith("CONTACT ") Then
                            cField = GetContactFieldDescriptorByColumnName(HostFramework, sFieldName.Substring(8))
                        End If
                    End If
                    If cField Is Nothing Then
                        If sFieldName.StartsWith("CONTACT ") Then
                            cField = GetContactFieldDescriptorByDataMember(HostFramework, sFieldName.Substring(8))
                        End If
                    End If
                    If cField Is Nothing Then
                        If sFieldName.StartsWith("CONTACT ") Then
                            cField = GetContactFieldDescriptorByDisplayName(HostFramework, sFieldName.Substring(8))
                        End If
                    End If

                Catch : End Try

            End If

            If cField Is Nothing Then
                Return Nothing
            Else
                Return cField
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Compares upper-cased names and returns the first descriptor that matches.
    ''' </summary>
    Private Function GetContactFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As ContactFieldDescriptor
        For Each cField As ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
            If sDisplayName.ToUpper = cField.DisplayName.ToUpper Then Return cField
        Next
        Return Nothing
    End Function

    Private Function GetContactFieldDescriptorByColumnName(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As ContactFieldDescriptor
        For Each cField As ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
            If sColumnName.ToUpper = cField.ColumnName.ToUpper Then Return cField
        Next

        Return Nothing

    End Function

    Private Function GetContactFieldDescriptorByAlias(ByVal HostFramework As ActFramework, ByVal sAlias As String) As ContactFieldDescriptor
        For Each cField As ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
            ' Fields without an alias are skipped, so ToUpper is never called on a null alias.
            If Not cField.Alias Is Nothing Then
                If sAlias.ToUpper = cField.Alias.ToUpper Then Return cField
            End If
        Next

        Return Nothing

    End Function
    ''' <summary>
    ''' Matches on the descriptor's Name, the last of the four lookups tried.
    ''' </summary>
    Private Function GetContactFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDatamember As String) As ContactFieldDescriptor
        For Each cField As ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
            If sDatamember.ToUpper = cField.Name.ToUpper Then Return cField
        Next
        Return Nothing
    End Function
#End Region


End Class
