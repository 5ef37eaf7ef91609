' Lets the user pick a document number from a list of numbering series kept as a DataSet in
' NextNumber.xml in the shared preferences folder. Load creates the file with default series or
' reads it. RefreshNextNumberList then computes each row's NextNumber from its LastNumber.
' Choosing a row stores the NextNumber in SelectedNumber, advances the row's LastNumber, rewrites
' the whole file and closes with OK, so the caller reads SelectedNumber only after an OK result.
' New, Edit and Delete change the same table, and each writes the file back at once.
Imports Gallanex.Common.Utilities

Public Class frmNextNumber
    Inherits Common.Classes.CustomControls.FormGallanex

    Private _SelectedNumber As String
    Private _IncrementalFilePath As String
    ''' <summary>
    ''' Full path of the series file, set in Load and reused by every later WriteXml.
    ''' </summary>
    Private _IncrementalFileNameandPath As String
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Its contacts decide which contact an embedded field token is merged against.
    ''' </summary>
    Private CurrentOpportunity As Act.Framework.Opportunities.Opportunity
    Private PreferencesEntity As Classes.Preferences_View


    Public Property SelectedNumber() As String
        Get
            Return _SelectedNumber
        End Get
        Set(ByVal value As String)
            _SelectedNumber = value
        End Set
    End Property
    Public Property IncrementalFilePath() As String
        Get
            Return _IncrementalFilePath
        End Get
        Set(ByVal value As String)
            _IncrementalFilePath = value
        End Set
    End Property
    Public Property IncrementalFileNameandPath() As String
        Get
            Return _IncrementalFileNameandPath
        End Get
        Set(ByVal value As String)
            _IncrementalFileNameandPath = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the host objects for later use; Load dereferences PreferencesEntity, so it must not
    ''' be Nothing.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, ByVal PreferencesEntity As Classes.Preferences_View)

        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.CurrentOpportunity = CurrentOpportunity
        Me.PreferencesEntity = PreferencesEntity

    End Sub

    Private Sub frmNextNumber_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The folder and file name are joined with no separator, so PreferenceFolderShared is
            ' expected to end with one.
            IncrementalFileNameandPath = PreferencesEntity.PreferenceFolderShared + "NextNumber.xml"
            If Not IO.File.Exists(IncrementalFileNameandPath) Then
                'quote
                Dim mRow1 As System.Data.DataRow
                ' With no file yet, five default series are seeded: two incrementing prefixes, a
                ' contact field token, a random series and a static value. The seeded prefixes
                ' embed the current year.
                mRow1 = DataSet1.Tables("NextNumber").NewRow
                mRow1.Item("Description") = "Alpha Quote # auto-incremented"
                mRow1.Item("LastNumber") = "QU-" + Now.Year.ToString + "-ABCC"
                mRow1.Item("NextNumber") = ""
                mRow1.Item("IsRandom") = False
                mRow1.Item("RandomLength") = 0
                mRow1.Item("IsStatic") = False
                DataSet1.Tables("NextNumber").Rows.Add(mRow1)
                'invoicess
                mRow1 = DataSet1.Tables("NextNumber").NewRow
                mRow1.Item("Description") = "Invoice number auto-incremented"
                mRow1.Item("LastNumber") = "INV-" + Now.Year.ToString + "-1233"
                mRow1.Item("NextNumber") = ""
                mRow1.Item("IsRandom") = False
                mRow1.Item("RandomLength") = 0
                mRow1.Item("IsStatic") = False
                DataSet1.Tables("NextNumber").Rows.Add(mRow1)
                'company
                mRow1 = DataSet1.Tables("NextNumber").NewRow
                mRow1.Item("Description") = "Company from the current contact"
                mRow1.Item("LastNumber") = "<<Company>>"
                mRow1.Item("NextNumber") = ""
                mRow1.Item("IsRandom") = False
                mRow1.Item("RandomLength") = 0
                mRow1.Item("IsStatic") = False
                DataSet1.Tables("NextNumber").Rows.Add(mRow1)
                'random number
                mRow1 = DataSet1.Tables("NextNumber").NewRow
                mRow1.Item("Description") = "Randomly generated number"
                mRow1.Item("LastNumber") = ""
                mRow1.Item("NextNumber") = ""
                mRow1.Item("IsRandom") = True
                mRow1.Item("RandomLength") = 8
                mRow1.Item("IsStatic") = False
                DataSet1.Tables("NextNumber").Rows.Add(mRow1)
                'static
                mRow1 = DataSet1.Tables("NextNumber").NewRow
                mRow1.Item("Description") = "Does not increment, always 'Untitled'"
                mRow1.Item("LastNumber") = "Untitled"
                mRow1.Item("NextNumber") = ""
                mRow1.Item("IsRandom") = False
                mRow1.Item("RandomLength") = 0
                mRow1.Item("IsStatic") = True
                DataSet1.Tables("NextNumber").Rows.Add(mRow1)

                ' The schema is written with the data so the ReadXml with ReadSchema on later
                ' loads restores the column types.
                DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)
            Else
                DataSet1.ReadXml(IncrementalFileNameandPath, XmlReadMode.ReadSchema)
            End If

            Try
                ' Has its own handler, so a failure while computing numbers is logged separately
                ' from a failure to load the file.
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
            ' Keeps selection events out while rows are rewritten; on the first call from Load no
            ' handler is attached yet, and removing it then does nothing.
            RemoveHandler GridEX1.SelectionChanged, AddressOf GridEX1_SelectionChanged
            Dim mRow As DataRow
            ' A failure on one row is logged and marked on the row, which then cannot be
            ' selected; the remaining rows are still computed.
            For Each mRow In DataSet1.Tables("NextNumber").Rows
                Try
                    mRow.ClearErrors()
                    ' Rows read back with no value in these flags are treated as False, so the
                    ' CBool calls below do not fail.
                    If mRow("IsStatic") Is DBNull.Value Then mRow("IsStatic") = False
                    If mRow("IsRandom") Is DBNull.Value Then mRow("IsRandom") = False
                    If CBool(mRow("IsRandom")) Then
                        ' Random series get a fresh value on every refresh, with RandomLength
                        ' passed through as the length argument (8 for the seeded row).
                        mRow("NextNumber") = Utilities.Numbers.GetRandomKeys(mRow("RandomLength"))
                    Else
                        If CBool(mRow("IsStatic")) Then
                            ' Static series always offer their stored text unchanged.
                            mRow("NextNumber") = mRow("LastNumber")
                        Else
                            'check if is a ACT Field
                            If (mRow.Item("LastNumber").ToString.IndexOf("<<") <> -1) And (mRow.Item("LastNumber").ToString.IndexOf(">>") <> -1) Then


                                Dim sReturns As String
                                sReturns = mRow("LastNumber")
                                If Not mRow("LastNumber").ToString.EndsWith(">>") Then

                                    ' A token that does not close the string is advanced as a
                                    ' whole. The prefix case below overrides this result when the
                                    ' string does not start with the token.
                                    sReturns = Utilities.Numbers.GetNextNumber(mRow("LastNumber"))
                                End If

                                If Not mRow("LastNumber").ToString.StartsWith("<<") Then
                                    ' The part before the token is advanced, and the token part is
                                    ' appended after " - ". For "QU-0041<<Company>>" this gives
                                    ' GetNextNumber("QU-0041") + " - <<Company>>".
                                    sReturns = Utilities.Numbers.GetNextNumber(mRow("LastNumber").ToString.Substring(0, mRow.Item("LastNumber").indexof("<<"))) + " - " + mRow("LastNumber").substring(mRow.Item("LastNumber").indexof("<<"))
                                End If

                                ' DocEngine preferences are loaded from the support folder and
                                ' passed to the merge call.
                                Dim p As New DocEngine.PreferencesDataSet(Utilities.GallanexEnumorators.GetPreferencePath + "\" + Utilities.GallanexEnumorators.GallanexSupportFolder + "\Gallanex.Common.DocEngine\")
                                Dim dj As New DocEngine.Document

                                'replace the value
                                If CurrentOpportunity.GetContacts(Nothing).Count = 0 Then
                                    sReturns = DocEngine.Document.ContactMergeUsingBrackets(Me.HostApplication, Me.HostFramework, sReturns.Replace("<<", "<<[ACTFIELD]CONTACT "), "<<", ">>", Me.HostApplication.ApplicationState.CurrentContact, p)
                                Else
                                    sReturns = DocEngine.Document.ContactMergeUsingBrackets(Me.HostApplication, Me.HostFramework, sReturns.Replace("<<", "<<[ACTFIELD]CONTACT "), "<<", ">>", Me.CurrentOpportunity.GetContacts(Nothing)(0), p)
                                End If
                                ' A merge that returns Nothing is shown as the literal "BLANK
                                ' FIELD" rather than an empty cell.
                                If Not sReturns Is Nothing Then
                                    mRow("NextNumber") = sReturns
                                Else
                                    mRow("NextNumber") = "BLANK FIELD"

                                End If
                            Else
                                ' Plain series take their next value from GetNextNumber applied to
                                ' LastNumber.
                                mRow("NextNumber") = Utilities.Numbers.GetNextNumber(mRow.Item("LastNumber"))

                            End If
                        End If
                    End If
                Catch ex As Exception
                    mRow.RowError = ex.Message
                    LogError.Write(ex, "RefreshNextNumberList")
                End Try

            Next

            ' Reattached before rebinding, so selections in the rebound grid update SelectedNumber
            ' and the buttons again.
            AddHandler GridEX1.SelectionChanged, AddressOf GridEX1_SelectionChanged
            GridEX1.SetDataBinding(DataSet1.Tables("NextNumber"), "")
            GridEX1.Refetch()
        Catch ex As Exception
            LogError.Write(ex, "RefreshNextNumberList")

        End Try

    End Sub
    Private Sub uiBtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelect.Click
        ' Rows whose number could not be computed carry a RowError and are refused here.
        If Not GridEX1.GetRow Is Nothing AndAlso Not GridEX1.GetRow.DataRow.Row.HasErrors Then
            SelectedNumber = GridEX1.GetRow.DataRow.item("NextNumber")
            'check for actfield
            If (GridEX1.GetRow.DataRow.item("LastNumber").ToString.IndexOf("<<") <> -1) And (GridEX1.GetRow.DataRow.item("LastNumber").ToString.IndexOf(">>") <> -1) Then
                ' For a token with a prefix, only the prefix is advanced and the token is appended
                ' directly, without the " - " used in the displayed value. A row that starts with
                ' the token keeps its LastNumber unchanged.
                If Not GridEX1.GetRow.DataRow.item("LastNumber").ToString.StartsWith("<<") Then
                    GridEX1.GetRow.DataRow.item("LastNumber") = Utilities.Numbers.GetNextNumber(GridEX1.GetRow.DataRow.item("LastNumber").ToString.Substring(0, GridEX1.GetRow.DataRow.item("LastNumber").indexof("<<"))) + GridEX1.GetRow.DataRow.item("LastNumber").substring(GridEX1.GetRow.DataRow.item("LastNumber").indexof("<<"))
                End If
            Else
                ' The chosen value becomes the new LastNumber, so the next refresh advances from
                ' it. Static rows stay as they were because their NextNumber equals LastNumber.
                GridEX1.GetRow.DataRow.item("LastNumber") = GridEX1.GetRow.DataRow.item("NextNumber")
            End If

            ' The whole table is saved, including the NextNumber values computed for display.
            DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Wired only through AddHandler in RefreshNextNumberList, not by a Handles clause. It keeps
    ''' SelectedNumber and the three row buttons in step with the current grid row.
    ''' </summary>
    Private Sub GridEX1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not GridEX1.GetRow Is Nothing Then
                SelectedNumber = GridEX1.GetRow.DataRow.item("NextNumber")
                uiBtnSelect.Enabled = True
                UiBtnEdit.Enabled = True
                UiBtnDelete.Enabled = True
            Else
                SelectedNumber = ""
                uiBtnSelect.Enabled = False
                UiBtnEdit.Enabled = False
                UiBtnDelete.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_SelectionChanged")
        End Try
    End Sub

    Private Sub ButtonGallanex1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnUntitle.Click
        ' Returns a fixed value without touching the list or the file.
        SelectedNumber = "Untitled"
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButtonGallanex2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnSameName.Click
        ' The caller receives this literal marker string instead of a number from the list.
        SelectedNumber = "SAMEASLASTOPPNAME"
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    'edit buttons
    Private Sub UiBtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnNew.Click
        ' The dialog starts with prompt text and random off; Using disposes it whatever the
        ' result.
        Using frmNew As New frmNextNumberEdit(HostApplication, HostFramework, PreferencesEntity)
            frmNew.txtDescription.Text = "Enter description"
            frmNew.txtNumber.Text = "Enter last number used"
            frmNew.radRandom.Checked = False
            frmNew.numRandom.Value = 0
            frmNew.PopulateActFields()
            If frmNew.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim mRow1 As System.Data.DataRow
                mRow1 = DataSet1.Tables("NextNumber").NewRow
                mRow1.Item("Description") = frmNew.txtDescription.Text
                mRow1.Item("LastNumber") = frmNew.txtNumber.Text
                mRow1.Item("NextNumber") = ""
                mRow1.Item("IsRandom") = frmNew.radRandom.Checked
                mRow1.Item("RandomLength") = frmNew.numRandom.Value
                mRow1.Item("IsStatic") = frmNew.RadStatic.Checked
                ' A static series stores the static text box value in place of txtNumber.
                If frmNew.RadStatic.Checked Then
                    mRow1.Item("LastNumber") = frmNew.txtNumberStatic.Text
                End If
                DataSet1.Tables("NextNumber").Rows.Add(mRow1)
                ' Saved before the refresh, so the new row's NextNumber is still empty in the file
                ' until the next write.
                DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)
                RefreshNextNumberList()
            End If
        End Using
    End Sub

    Private Sub UiBtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnEdit.Click
        Try
            If Not GridEX1.GetRow Is Nothing Then
                Using frmReg As New frmNextNumberEdit(HostApplication, HostFramework, PreferencesEntity)
                    frmReg.txtDescription.Text = GridEX1.GetRow.DataRow.item("Description")
                    frmReg.txtNumber.Text = GridEX1.GetRow.DataRow.item("LastNumber")
                    frmReg.radRandom.Checked = GridEX1.GetRow.DataRow.item("IsRandom")
                    frmReg.numRandom.Value = GridEX1.GetRow.DataRow.item("RandomLength")
                    'static
                    frmReg.RadStatic.Checked = GridEX1.GetRow.DataRow.item("IsStatic")
                    frmReg.txtNumberStatic.Text = GridEX1.GetRow.DataRow.item("LastNumber")
                    frmReg.PopulateActFields()
                    ' Only a row whose token ends the string is preloaded as a field choice.
                    ' Otherwise the dialog shows the raw LastNumber text.
                    If (GridEX1.GetRow.DataRow.item("LastNumber").ToString.IndexOf("<<") <> -1) And (GridEX1.GetRow.DataRow.item("LastNumber").ToString.IndexOf(">>") <> -1) Then


                        If GridEX1.GetRow.DataRow.item("LastNumber").ToString.EndsWith(">>") Then
                            'set it up
                            Dim Field As String
                            Try
                                frmReg.radACTField.Checked = True
                                ' The field name is taken between the first "<<" and the first
                                ' ">>". For "QU-0041<<Company>>", "<<" is at 7 and ">>" at 16, so
                                ' Substring(9, 7) gives "Company". A parse failure is swallowed so
                                ' the dialog still opens.
                                Field = GridEX1.GetRow.DataRow.item("LastNumber").ToString.Substring(GridEX1.GetRow.DataRow.item("LastNumber").ToString.IndexOf("<<") + 2, GridEX1.GetRow.DataRow.item("LastNumber").ToString.IndexOf(">>") - GridEX1.GetRow.DataRow.item("LastNumber").ToString.IndexOf("<<") - 2)
                                frmReg.cboACTfields.SelectedText = Field
                                frmReg.cboACTfields.Text = Field
                            Catch ex As Exception
                            End Try

                        End If
                    End If
                    If frmReg.ShowDialog = Windows.Forms.DialogResult.OK Then

                        GridEX1.GetRow.DataRow.item("Description") = frmReg.txtDescription.Text
                        If frmReg.radACTField.Checked Then
                            ' Saving a field keeps the prefix before the token, as in "QU-0041<<name>>".
                            Dim FieldToSave As String = "<<" + frmReg.cboACTfields.Text + ">>"
                            Dim LastNumber As String = GridEX1.GetRow.DataRow.item("LastNumber").ToString
                            ' IndexOf("<<") > 0 means text precedes the token. That prefix is
                            ' taken from the stored LastNumber, not from the dialog's number box.
                            If LastNumber.IndexOf("<<") > 0 And LastNumber.IndexOf(">>") <> -1 Then FieldToSave = LastNumber.Substring(0, LastNumber.IndexOf("<<")) + FieldToSave
                            GridEX1.GetRow.DataRow.item("LastNumber") = FieldToSave
                        Else
                            GridEX1.GetRow.DataRow.item("LastNumber") = frmReg.txtNumber.Text
                        End If
                        GridEX1.GetRow.DataRow.item("IsRandom") = frmReg.radRandom.Checked
                        ' The order of these assignments sets precedence. A random series is
                        ' stored with an empty LastNumber, and a static series then overwrites
                        ' LastNumber with its text and zeroes RandomLength.
                        If frmReg.radRandom.Checked Then
                            GridEX1.GetRow.DataRow.item("LastNumber") = String.Empty
                        End If
                        GridEX1.GetRow.DataRow.item("RandomLength") = frmReg.numRandom.Value
                        GridEX1.GetRow.DataRow.item("IsStatic") = frmReg.RadStatic.Checked
                        If frmReg.RadStatic.Checked Then
                            GridEX1.GetRow.DataRow.item("LastNumber") = frmReg.txtNumberStatic.Text
                            GridEX1.GetRow.DataRow.item("RandomLength") = 0

                        End If
                        ' Saved before the refresh, so the file holds the edited LastNumber and
                        ' the NextNumber values left over from the previous refresh.
                        DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)

                        RefreshNextNumberList()
                    End If
                End Using

            End If
        Catch ex As Exception
            LogError.Write(ex, "UiBtnEdit_Click")

        End Try

    End Sub

    Private Sub UiBtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnDelete.Click
        Dim msg As String
        If Not GridEX1.GetRow Is Nothing Then
            ' The prompt names the series by its current NextNumber, so a random series shows the
            ' value generated at the last refresh.
            msg = "Remove series '" + GridEX1.GetRow.DataRow.item("NextNumber") + "' from the list?"
            If MessageBox.Show(msg, "I-Opportunity ", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' Deletion is enabled only for this call and switched off again, so the grid
                ' allows no deletes of its own. The file is rewritten without a refresh.
                GridEX1.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                GridEX1.Delete()
                GridEX1.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)
            End If
        End If
    End Sub


End Class
