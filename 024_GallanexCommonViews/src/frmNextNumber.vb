' Lets the user pick a numbering series for an opportunity and hands the chosen value back through
' SelectedNumber, closing with DialogResult OK. On load the series are read into DataSet1 from an
' XML file (with schema) under the network app-data folder, and five default series are seeded
' when the file does not exist yet. RefreshNextNumberList previews each row's NextNumber from its
' LastNumber using one of three modes: random, static or incremental. In incremental mode,
' <<field>> placeholders are merged against the opportunity's first contact, or the application's
' current contact if there is none. Select, Add, Change and Remove edit the rows and rewrite the
' whole file each time, so they rely on Load having set IncrementalFileNameandPath first.
Imports Act.Framework.Interfaces
Imports Act.Framework.Products
Imports Act.Framework.Projects
Imports Act.Framework.Opportunities
Imports Act.Framework.Persons.Contacts
Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls

Imports Gallanex.Common.DocEngine


Public Class frmNextNumber

    ''' <summary>
    ''' Read by the caller after an OK result; set by selection changes, by Select, or to one of two
    ''' fixed strings by the Untitled and same-name buttons.
    ''' </summary>
    Public Property SelectedNumber As String
    Public Property IncrementalFilePath As String
    ''' <summary>
    ''' Set once in Load and used by every WriteXml in the form, so any save before Load has run has
    ''' no path to write to.
    ''' </summary>
    Public Property IncrementalFileNameandPath As String

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private CurrentOpportunity As Opportunity
    ''' <summary>
    ''' Supplies the network data folder used by Load and stores the SeriesSwitch value; only the
    ''' checkbox handler checks it for Nothing.
    ''' </summary>
    Private PreferencesOLP As Classes.Preferences_OpportunityList

    ''' <summary>
    ''' Only stores the host objects; all folder and file work waits for the Load event.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, ByVal PreferencesOLP As Classes.Preferences_OpportunityList)
        ' This call is required by the Windows Form Designer.  
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.CurrentOpportunity = CurrentOpportunity
        Me.PreferencesOLP = PreferencesOLP
    End Sub

    Private Sub frmNextNumber_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Move the legacy Opportunities folder under Attachments to the Backup folder
            Dim LegacyDirectoryPlus As String = PreferencesOLP.AppDataFolderNetwork(HostFramework) & "\Attachments\_Opportunities\"
            Dim ConvertedDirectoryPlus As String = PreferencesOLP.AppDataFolderNetwork(HostFramework) & "\Backup\_Opportunities\"
            ' The move runs only when the Backup target is absent, so an existing Backup folder is
            ' never overwritten and the legacy folder is then left where it is.
            If IO.Directory.Exists(LegacyDirectoryPlus) And Not IO.Directory.Exists(ConvertedDirectoryPlus) Then
                IO.Directory.Move(LegacyDirectoryPlus, ConvertedDirectoryPlus)
            End If

            ' This is a file that stores the last number used for each series
            IncrementalFilePath = PreferencesOLP.AppDataFolderNetwork(HostFramework) & "\Backup\_Opportunities\"
            IncrementalFileNameandPath = IncrementalFilePath & "OpportunityNextNumber.xml"
            ' Ensures the folder exists so the first WriteXml below cannot fail on a missing
            ' directory.
            If Not Computer.FolderExists(IncrementalFilePath) Then
                IO.Directory.CreateDirectory(IncrementalFilePath)
            End If

            ' With no file present, seed two incremental series, one merge-only placeholder, one
            ' random series and one static series, then save with the schema so later ReadSchema
            ' loads restore the column types.
            If Not IO.File.Exists(IncrementalFileNameandPath) Then
                ' Create one for the first time
                Dim row As DataRow

                ' "Alpha Quote # auto-incremented" - initial value: "QU-" & Date.Now.Year.ToString & "-ABCC"

                row = DataSet1.Tables("NextNumber").NewRow()
                row("Description") = "Alpha Quote # auto-incremented"
                ' The year is fixed into the text when the file is created; a file created in year
                ' Y keeps "QU-Y-ABCC" as its base in later years.
                row("LastNumber") = "QU-" & Date.Now.Year.ToString & "-ABCC"
                row("NextNumber") = ""
                row("IsRandom") = False
                row("RandomLength") = 0
                row("IsStatic") = False
                DataSet1.Tables("NextNumber").Rows.Add(row)

                ' Invoice number auto-incremented

                row = DataSet1.Tables("NextNumber").NewRow()
                row("Description") = "Invoice number auto-incremented"
                row("LastNumber") = "INV-" & Date.Now.Year.ToString & "-1233"
                row("NextNumber") = ""
                row("IsRandom") = False
                row("RandomLength") = 0
                row("IsStatic") = False
                DataSet1.Tables("NextNumber").Rows.Add(row)

                ' Company from current contact
                row = DataSet1.Tables("NextNumber").NewRow()
                row("Description") = "Company from the current contact"
                ' Starts with << and ends with >>, so RefreshNextNumberList skips both
                ' GetNextNumber calls for it and only merges the contact field.
                row("LastNumber") = "<<Company>>"
                row("NextNumber") = ""
                row("IsRandom") = False
                row("RandomLength") = 0
                row("IsStatic") = False
                DataSet1.Tables("NextNumber").Rows.Add(row)

                ' Random generated number

                row = DataSet1.Tables("NextNumber").NewRow()
                row("Description") = "Randomly generated number"
                row("LastNumber") = ""
                row("NextNumber") = ""
                row("IsRandom") = True
                ' Passed to Numbers.GetRandomKeys on every refresh, so this row shows a fresh
                ' value each time the list is rebuilt.
                row("RandomLength") = 8
                row("IsStatic") = False
                DataSet1.Tables("NextNumber").Rows.Add(row)

                ' Does not increment, always 'Untitled'

                row = DataSet1.Tables("NextNumber").NewRow()
                row("Description") = "Does not increment, always 'Untitled'"
                row("LastNumber") = "Untitled"
                row("NextNumber") = ""
                row("IsRandom") = False
                row("RandomLength") = 0
                ' Static rows preview their LastNumber unchanged.
                row("IsStatic") = True
                DataSet1.Tables("NextNumber").Rows.Add(row)

                ' Write Schema
                DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)
            Else
                ' Populate the dataset
                DataSet1.ReadXml(IncrementalFileNameandPath, XmlReadMode.ReadSchema)
            End If

            ' Nested so a failure while building the list is logged under its own message instead
            ' of the general Load message.
            Try
                RefreshNextNumberList()
            Catch ex As Exception
                LogError.Write(ex, "Could not refresh the Netx Number List")
            End Try


        Catch ex As Exception
            LogError.Write(ex, "frmNextNumber_Load")
        End Try
    End Sub

    Private Sub RefreshNextNumberList()
        Try
            ' Selection events stay off while rows are rewritten and are re-attached before
            ' rebinding, so the rebind's selection updates SelectedNumber and the buttons.
            RemoveHandler GridEX1.SelectionChanged, AddressOf Me.GridEX1_SelectionChanged

            For Each row As DataRow In DataSet1.Tables("NextNumber").Rows
                ' Errors are logged and marked per row, so one bad row cannot be selected while the
                ' rest are still computed.
                Try
                    ' Clears errors from an earlier pass so a row that now computes cleanly
                    ' becomes selectable again; uiBtnSelect refuses rows with errors.
                    row.ClearErrors()
                    ' Handle IsStatic nulls
                    If row("IsStatic") Is DBNull.Value Then
                        row("IsStatic") = False
                    End If
                    ' Handle IsRandom nulls
                    If row("IsRandom") Is DBNull.Value Then
                        row("IsRandom") = False
                    End If

                    ' Random is tested first, so a row flagged both random and static is treated
                    ' as random.
                    If row("IsRandom") = True Then ' Random
                        row("NextNumber") = Numbers.GetRandomKeys(row("RandomLength"))
                    ElseIf row("IsStatic") = True Then ' Static
                        row("NextNumber") = row("LastNumber")
                    Else  ' Incremental
                        Dim stringfornext As String = Nothing
                        ' Placeholder mode needs both << and >> somewhere in LastNumber; anything
                        ' else falls to plain incrementing at the Else branch.
                        If row("LastNumber").ToString.IndexOf("<<") <> -1 And row("LastNumber").ToString.IndexOf(">>") <> -1 Then
                            stringfornext = row("LastNumber")
                            ' The result here is replaced by the next block whenever the text also
                            ' does not start with <<, so it only stands for text starting with <<
                            ' but not ending with >>.
                            If Not row("LastNumber").ToString.EndsWith(">>") Then
                                stringfornext = Numbers.GetNextNumber(row("LastNumber"))
                            End If
                            If Not row("LastNumber").ToString.StartsWith("<<") Then
                                ' Worked example: "Q-1<<City>>" gives GetNextNumber("Q-1") & " - "
                                ' & "<<City>>"; only the part before the first << is advanced.
                                stringfornext = Numbers.GetNextNumber(row("LastNumber").ToString.Substring(0, row("LastNumber").IndexOf("<<"))) & " - " & row("LastNumber").substring(row("LastNumber").indexof("<<"))
                            End If

                            Dim NewDocument As New Document

                            ' Each << gains the "[ACTFIELD]CONTACT " prefix before merging, e.g.
                            ' "<<Company>>" becomes "<<[ACTFIELD]CONTACT Company>>". The
                            ' opportunity's first contact is used, or the application's current
                            ' contact when the opportunity has none.
                            If CurrentOpportunity.GetContacts(Nothing).Count = 0 Then

                                stringfornext = Document.ContactMergeUsingBrackets(stringfornext.Replace("<<", "<<[ACTFIELD]CONTACT "), "<<", ">>", HostApplication.ApplicationState.CurrentContact)
                            Else
                                ' this small component inserts any fields for the primary contact that the user wants in the title.
                                stringfornext = Document.ContactMergeUsingBrackets(stringfornext.Replace("<<", "<<[ACTFIELD]CONTACT "), "<<", ">>", CurrentOpportunity.GetContacts(Nothing).Item(0))
                            End If

                            ' *** END OF MERGE HERE ***

                            If stringfornext IsNot Nothing Then
                                ' A Nothing result from the merge is shown as the literal "BLANK
                                ' FIELD" rather than left empty.
                                row("NextNumber") = stringfornext
                            Else
                                row("NextNumber") = "BLANK FIELD"
                            End If

                        Else
                            ' No placeholder: the whole LastNumber goes to Numbers.GetNextNumber.
                            row("NextNumber") = Numbers.GetNextNumber(row("LastNumber"))
                        End If
                    End If
                Catch ex As Exception
                    ' RowError marks the row for the grid and makes HasErrors true, which blocks
                    ' it in uiBtnSelect.
                    row.RowError = ex.Message
                    LogError.Write(ex, "RefreshNextNumberList")
                End Try
            Next
            AddHandler GridEX1.SelectionChanged, AddressOf Me.GridEX1_SelectionChanged

            ' Bound only after every row is computed, so the grid never shows half-filled
            ' previews.
            GridEX1.SetDataBinding(DataSet1.Tables("NextNumber"), "")
            GridEX1.Refetch()
        Catch ex As Exception
            LogError.Write(ex, "RefreshNextNumberList")
        End Try

    End Sub

    Private Sub uiBtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelect.Click
        ' Without a current, error-free row the click does nothing and the dialog stays open.
        If GridEX1.GetRow IsNot Nothing AndAlso Not GridEX1.GetRow.DataRow.Row.HasErrors Then
            ' Returns the previewed value, then advances LastNumber so the next opening continues
            ' from it.
            SelectedNumber = GridEX1.GetRow.DataRow("NextNumber")
            If GridEX1.GetRow.DataRow("LastNumber").ToString.IndexOf("<<") <> -1 And GridEX1.GetRow.DataRow("LastNumber").ToString.IndexOf(">>") <> -1 Then
                If Not GridEX1.GetRow.DataRow("LastNumber").ToString.StartsWith("<<") Then
                    ' Only the prefix is advanced and the placeholder is kept unmerged, so contact
                    ' text is never saved. "Q-1<<City>>" becomes GetNextNumber("Q-1") & "<<City>>"
                    ' without the " - " the preview inserts. Rows starting with << keep LastNumber
                    ' unchanged.
                    GridEX1.GetRow.DataRow("LastNumber") = Numbers.GetNextNumber(GridEX1.GetRow.DataRow("LastNumber").ToString.Substring(0, GridEX1.GetRow.DataRow("LastNumber").IndexOf("<<"))) & GridEX1.GetRow.DataRow("LastNumber").substring(GridEX1.GetRow.DataRow("LastNumber").indexof("<<"))
                Else
                    ' do nothing
                End If
            Else
                ' Covers incremental, random and static rows alike: the shown value becomes the
                ' base, which leaves static rows unchanged and stores the drawn key for random
                ' rows.
                GridEX1.GetRow.DataRow("LastNumber") = GridEX1.GetRow.DataRow("NextNumber")
            End If

            ' Saved before closing, so the advance persists whatever the caller does with the
            ' value.
            DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        ' The edit dialog is filled with prompt text as defaults and disposed by Using whether or
        ' not it is confirmed.
        Using frmNextNumberEditInstance As New frmNextNumberEdit(HostApplication, HostFramework, PreferencesOLP)
            ' Put here defaults
            frmNextNumberEditInstance.txtDescription.Text = "Enter description"
            frmNextNumberEditInstance.txtNumber.Text = "Enter last number used"
            frmNextNumberEditInstance.radRandom.Checked = False
            frmNextNumberEditInstance.numRandom.Value = 0

            ' Add ACT Fields Dropdown 
            frmNextNumberEditInstance.PopulateActFields()
            ' Show the dialog
            If frmNextNumberEditInstance.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim row As DataRow
                row = DataSet1.Tables("NextNumber").NewRow()
                row("Description") = frmNextNumberEditInstance.txtDescription.Text
                row("LastNumber") = frmNextNumberEditInstance.txtNumber.Text
                row("NextNumber") = ""
                row("IsRandom") = frmNextNumberEditInstance.radRandom.Checked
                row("RandomLength") = frmNextNumberEditInstance.numRandom.Value
                ' If the static option was chosen, its own text box replaces the LastNumber taken
                ' from txtNumber just above.
                row("IsStatic") = frmNextNumberEditInstance.RadStatic.Checked
                If frmNextNumberEditInstance.RadStatic.Checked Then
                    row("LastNumber") = frmNextNumberEditInstance.txtNumberStatic.Text
                End If
                DataSet1.Tables("NextNumber").Rows.Add(row)
                ' Write Schema
                DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)
                ' Saved first, then refreshed so the new row gets its NextNumber preview.
                RefreshNextNumberList()
            End If
        End Using
    End Sub

    Private Sub uiBtnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnChange.Click
        Try
            If GridEX1.GetRow IsNot Nothing Then
                Using frmNextNumberEditInstance As New frmNextNumberEdit(HostApplication, HostFramework, PreferencesOLP)
                    frmNextNumberEditInstance.txtDescription.Text = GridEX1.GetRow.DataRow("Description")
                    frmNextNumberEditInstance.txtNumber.Text = GridEX1.GetRow.DataRow("LastNumber")
                    frmNextNumberEditInstance.radRandom.Checked = GridEX1.GetRow.DataRow("IsRandom")
                    frmNextNumberEditInstance.numRandom.Value = GridEX1.GetRow.DataRow("RandomLength")
                    frmNextNumberEditInstance.RadStatic.Checked = GridEX1.GetRow.DataRow("IsStatic")
                    ' Both number boxes get LastNumber; the chosen option decides later which one
                    ' is read back.
                    frmNextNumberEditInstance.txtNumberStatic.Text = GridEX1.GetRow.DataRow("LastNumber")
                    ' Add ACT Fields Dropdown 
                    frmNextNumberEditInstance.PopulateActFields()


                    ' For a row ending in a placeholder, the ACT-field option is preselected with
                    ' the text between the first << and >>, e.g. "Q-1<<City>>": startpos 5, endpos
                    ' 9, giving "City".
                    If GridEX1.GetRow.DataRow("LastNumber").ToString.IndexOf("<<") <> -1 And GridEX1.GetRow.DataRow("LastNumber").ToString.IndexOf(">>") <> -1 Then
                        If GridEX1.GetRow.DataRow("LastNumber").ToString.EndsWith(">>") Then

                            Try
                                frmNextNumberEditInstance.radACTField.Checked = True
                                Dim tmpString = GridEX1.GetRow.DataRow("LastNumber").ToString
                                Dim startpos = GridEX1.GetRow.DataRow("LastNumber").ToString.IndexOf("<<") + 2
                                Dim endpos = GridEX1.GetRow.DataRow("LastNumber").ToString.IndexOf(">>")

                                Dim tmpString2 As String = tmpString.Substring(startpos, endpos - startpos)


                                frmNextNumberEditInstance.cboACTfields.SelectedText = tmpString2
                                frmNextNumberEditInstance.cboACTfields.Text = tmpString2
                            Catch
                            End Try
                        End If

                    End If

                    ' Show the dialog
                    If frmNextNumberEditInstance.ShowDialog() = Windows.Forms.DialogResult.OK Then


                        GridEX1.GetRow.DataRow("Description") = frmNextNumberEditInstance.txtDescription.Text
                        ' The row is rebuilt from the chosen field, keeping the old prefix only
                        ' when << appears after position 0 and >> exists. With "Company" chosen:
                        ' "Q-1<<City>>" becomes "Q-1<<Company>>", while "<<City>>" or "Q-7"
                        ' becomes "<<Company>>".
                        If frmNextNumberEditInstance.radACTField.Checked Then
                            Dim tmpLast As String = GridEX1.GetRow.DataRow("LastNumber").ToString
                            Dim tmpPrefix As String = ""
                            If tmpLast.IndexOf("<<") > 0 And tmpLast.IndexOf(">>") <> -1 Then tmpPrefix = tmpLast.Substring(0, tmpLast.IndexOf("<<"))
                            GridEX1.GetRow.DataRow("LastNumber") = tmpPrefix & "<<" & frmNextNumberEditInstance.cboACTfields.Text & ">>"
                        Else
                            GridEX1.GetRow.DataRow("LastNumber") = frmNextNumberEditInstance.txtNumber.Text
                        End If
                        GridEX1.GetRow.DataRow("IsRandom") = frmNextNumberEditInstance.radRandom.Checked
                        ' Later assignments override earlier ones: random empties LastNumber, and
                        ' static then puts its own text back and zeroes RandomLength.
                        If frmNextNumberEditInstance.radRandom.Checked Then
                            GridEX1.GetRow.DataRow("LastNumber") = String.Empty
                        End If
                        GridEX1.GetRow.DataRow("RandomLength") = frmNextNumberEditInstance.numRandom.Value
                        GridEX1.GetRow.DataRow("IsStatic") = frmNextNumberEditInstance.RadStatic.Checked
                        If frmNextNumberEditInstance.RadStatic.Checked Then
                            GridEX1.GetRow.DataRow("LastNumber") = frmNextNumberEditInstance.txtNumberStatic.Text
                            GridEX1.GetRow.DataRow("RandomLength") = 0
                        End If
                        ' Write Schema
                        DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)
                        ' Recomputes previews so the edited row shows its new NextNumber.
                        RefreshNextNumberList()

                    End If
                End Using

            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnChange_Click")
        End Try

    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        If GridEX1.GetRow IsNot Nothing Then

            ' The prompt shows the row's previewed NextNumber. Button2 is the default, so pressing
            ' Enter answers No.
            Dim tmpLine As String = "Remove series '" & GridEX1.GetRow.DataRow("NextNumber") & "' from the list?"

            If MessageBox.Show(tmpLine, "Impact - Opportunity Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' Deletion is enabled only around this call, so the grid blocks deleting rows by
                ' other means.
                GridEX1.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                GridEX1.Delete()
                GridEX1.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False

                ' Write Schema
                DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Attached by RefreshNextNumberList rather than Handles. It keeps Select, Change and Remove
    ''' enabled only while a row is current, and clears SelectedNumber otherwise.
    ''' </summary>
    Private Sub GridEX1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If GridEX1.GetRow IsNot Nothing Then
                SelectedNumber = GridEX1.GetRow.DataRow("NextNumber")
                uiBtnSelect.Enabled = True
                uiBtnChange.Enabled = True
                uiBtnRemove.Enabled = True
            Else
                SelectedNumber = ""
                uiBtnSelect.Enabled = False
                uiBtnChange.Enabled = False
                uiBtnRemove.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Bypasses the list and returns the fixed text without touching any row or the file.
    ''' </summary>
    Private Sub ButtonGallanex1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnUntitle.Click
        SelectedNumber = "Untitled"
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButtonGallanex2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnSameName.Click
        ' Returns a fixed marker string for the caller to interpret; no series is advanced or
        ' saved.
        SelectedNumber = "SAMEASLASTOPPNAME"
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the checkbox state as "SeriesSwitch" TRUE or FALSE when preferences are present.
    ''' Unchecking also shows where the option can be turned back on.
    ''' </summary>
    Private Sub CheckBoxGallanex1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGallanex1.CheckedChanged
        If PreferencesOLP IsNot Nothing Then
            If sender.checked = False Then
                MessageBox.Show("To turn this option 'ON' please go to the TOOLS menu and select: Impact - Opportunity Plus...", "Impact - Opportunity Plus", System.Windows.Forms.MessageBoxButtons.OK)
                PreferencesOLP.SetValue("SeriesSwitch", "FALSE")
            Else
                PreferencesOLP.SetValue("SeriesSwitch", "TRUE")
            End If
        End If
    End Sub

End Class
