Imports System.Data.SqlClient
Imports Act.Framework.ActFramework
Imports Gallanex.Common.Utilities
Imports System.IO
Imports Act.UI
Imports Act.Framework.Items
Imports Act.Shared.Collections
Imports Act.Framework.Opportunities
Imports Act.Framework
Imports Act.Shared.IData
Imports geneva.Extensions.DataList
Imports geneva.Extensions.ActData
Imports Act.Framework.Users
Imports Act.Framework.Events

Partial Public Class frmNextNumber
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Properties"
    ''' <summary>
    ''' Holds the value the dialog offers as its result when it closes with OK; it is set from the
    ''' highlighted row, by the select button, or to fixed text by the Untitled and same-name
    ''' buttons.
    ''' </summary>
    Private _SelectedNumber As String

    Public Property SelectedNumber() As String
        Get
            Return _SelectedNumber
        End Get
        Set(ByVal value As String)
            _SelectedNumber = value
        End Set
    End Property
    Private _IncrementalFilePath As String

    Public Property IncrementalFilePath() As String
        Get
            Return _IncrementalFilePath
        End Get
        Set(ByVal value As String)
            _IncrementalFilePath = value
        End Set
    End Property
    ''' <summary>
    ''' Full path of the template file; it is set on Load and reused by every later WriteXml in this
    ''' form.
    ''' </summary>
    Private _IncrementalFileNameandPath As String

    Public Property IncrementalFileNameandPath() As String
        Get
            Return _IncrementalFileNameandPath
        End Get
        Set(ByVal value As String)
            _IncrementalFileNameandPath = value
        End Set
    End Property

    ''' <summary>
    ''' Host objects kept from the constructor; the refresh passes them into the contact merge, and
    ''' the New and Edit buttons pass them to the editor form.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private CurrentOpportunity As Opportunity
    Private PreferencesEntity As Object  ' a view's Preferences_View or the opportunity list's Preferences_OpportunityList (both give PreferenceFolderShared)
#End Region

    ''' <summary>
    ''' Only stores the host objects and preferences; no file is read until the Load event.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal CurrentOpportunity As Opportunity, ByVal PreferencesEntity As Object)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.CurrentOpportunity = CurrentOpportunity
        Me.PreferencesEntity = PreferencesEntity
    End Sub

    Private Sub frmNextNumber_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim NewNumberRow As DataRow
            ' PreferencesEntity is late-bound, so any object exposing PreferenceFolderShared
            ' works; the folder text is joined directly to the file name, so it must already end
            ' with a path separator.
            IncrementalFileNameandPath = PreferencesEntity.PreferenceFolderShared & "NextNumber.xml"

            '*** If file does not exist, insert a few default values.
            If Not IO.File.Exists(IncrementalFileNameandPath) Then
                '*** Insert Default Templates ***
                NewNumberRow = DataSet1.Tables("NextNumber").NewRow()
                ' Each default row fills every column and leaves NextNumber empty for the refresh
                ' to compute.
                NewNumberRow("Description") = "Alpha Quote # auto-incremented"
                NewNumberRow("LastNumber") = "QU-" & Now.Year.ToString & "-ABCC"
                NewNumberRow("NextNumber") = ""
                NewNumberRow("IsRandom") = False
                NewNumberRow("RandomLength") = 0
                NewNumberRow("IsStatic") = False
                DataSet1.Tables("NextNumber").Rows.Add(NewNumberRow)
                '*** Insert Default Templates ***
                NewNumberRow = DataSet1.Tables("NextNumber").NewRow()
                NewNumberRow("Description") = "Invoice number auto-incremented"
                NewNumberRow("LastNumber") = "INV-" & Now.Year.ToString & "-1233"
                NewNumberRow("NextNumber") = ""
                NewNumberRow("IsRandom") = False
                NewNumberRow("RandomLength") = 0
                NewNumberRow("IsStatic") = False
                DataSet1.Tables("NextNumber").Rows.Add(NewNumberRow)
                '*** Insert Default Templates ***
                NewNumberRow = DataSet1.Tables("NextNumber").NewRow()
                NewNumberRow("Description") = "Company from the current contact"
                ' A LastNumber wrapped in << >> is a contact field that the refresh merges rather
                ' than a counter.
                NewNumberRow("LastNumber") = "<<Company>>"
                NewNumberRow("NextNumber") = ""
                NewNumberRow("IsRandom") = False
                NewNumberRow("RandomLength") = 0
                NewNumberRow("IsStatic") = False
                DataSet1.Tables("NextNumber").Rows.Add(NewNumberRow)
                '*** Insert Default Templates ***
                NewNumberRow = DataSet1.Tables("NextNumber").NewRow()
                NewNumberRow("Description") = "Randomly generated number"
                NewNumberRow("LastNumber") = ""
                NewNumberRow("NextNumber") = ""
                NewNumberRow("IsRandom") = True
                ' Random rows ignore LastNumber; RandomLength is the length passed to the key
                ' generator.
                NewNumberRow("RandomLength") = 8
                NewNumberRow("IsStatic") = False
                DataSet1.Tables("NextNumber").Rows.Add(NewNumberRow)
                '*** Insert Default Templates ***
                NewNumberRow = DataSet1.Tables("NextNumber").NewRow()
                NewNumberRow("Description") = "Does not increment, always 'Untitled'"
                NewNumberRow("LastNumber") = "Untitled"
                NewNumberRow("NextNumber") = ""
                NewNumberRow("IsRandom") = False
                NewNumberRow("RandomLength") = 0
                ' Static rows reuse LastNumber as NextNumber every time, so selecting them never
                ' changes the stored value.
                NewNumberRow("IsStatic") = True
                DataSet1.Tables("NextNumber").Rows.Add(NewNumberRow)

                ' The file is written with its schema so that the ReadSchema load on later
                ' openings restores the column types that the Boolean and numeric checks in the
                ' refresh rely on.
                DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)
            Else
                DataSet1.ReadXml(IncrementalFileNameandPath, XmlReadMode.ReadSchema)
            End If

            ' The refresh has its own handler, so a failure there is logged under a different
            ' message while the loaded data stays in DataSet1.
            Try
                RefreshNextNumberList()
            Catch ex As Exception
                LogError.Write(ex, "Could not refresh the Netx Number List")
            End Try
        Catch ex As Exception
            LogError.Write(ex, "frmNextNumber_Load")
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes NextNumber for every template row and rebinds the grid; it is called after Load,
    ''' New and Edit so the shown numbers follow the saved LastNumber values.
    ''' </summary>
    Private Sub RefreshNextNumberList()
        Try
            Dim MyObject As String
            Dim MyDoc As Gallanex.Common.DocEngine.Document
            Dim MyPreferencesEntity As Gallanex.Common.DocEngine.PreferencesDataSet

            ' The selection handler is detached while rows are rewritten so it does not fire for
            ' each change, and it is reattached before the rebinding. Removing it first also keeps
            ' a single subscription across repeated refreshes.
            RemoveHandler GridEX1.SelectionChanged, AddressOf GridEX1_SelectionChanged

            For Each Row As DataRow In DataSet1.Tables("NextNumber").Rows
                '*** Calculate the next number. ***
                Try
                    ' Errors from an earlier refresh are cleared; a row that fails again gets the
                    ' message in RowError, and the select button refuses rows with errors.
                    Row.ClearErrors()
                    ' A null flag is stored back as False so the equality tests below never
                    ' compare against DBNull.
                    If Row("IsStatic") Is DBNull.Value Then
                        Row("IsStatic") = False
                    End If

                    If Row("IsRandom") Is DBNull.Value Then
                        Row("IsRandom") = False
                    End If

                    If Row("IsRandom") = True Then
                        ' A fresh key is generated on every refresh; SelectedNumber is read from
                        ' the row as it stands when selected.
                        Row("NextNumber") = Numbers.GetRandomKeys(CInt(Row("RandomLength")))
                    Else
                        If Row("IsStatic") = True Then
                            Row("NextNumber") = Row("LastNumber")
                        Else

                            ' Field templates need both markers; text with only one of them falls
                            ' through to plain incrementing.
                            If (Row("LastNumber").ToString.IndexOf("<<") <> -1 And Row("LastNumber").ToString.IndexOf(">>") <> -1) Then
                                '*** If starts with << then a field is coming. ***
                                MyObject = Row("LastNumber")
                                ' A template with text after the closing marker is passed whole to
                                ' GetNextNumber before the merge.
                                If Not (Row("LastNumber").ToString.EndsWith(">>")) Then
                                    MyObject = Numbers.GetNextNumber(Row("LastNumber"))
                                End If
                                ' Example: for INV-<<Company>> the prefix INV- goes through
                                ' Numbers.GetNextNumber and is joined to <<Company>> with a spaced
                                ' hyphen, replacing what the previous branch set.
                                If Not (Row("LastNumber").ToString.StartsWith("<<")) Then
                                    '*** If the field in not at the begining, save the first part. ***
                                    MyObject = Numbers.GetNextNumber(Row("LastNumber").ToString.Substring(0, Row("LastNumber").indexof("<<"))) + " - " + Row("LastNumber").Substring(Row("LastNumber").indexof("<<"))
                                End If

                                '*** Replace the field with the actual data. ***
                                MyPreferencesEntity = New Gallanex.Common.DocEngine.PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\Gallanex.Common.DocEngine\")
                                MyDoc = New Gallanex.Common.DocEngine.Document()

                                ' The merge uses the opportunity's first contact, or the
                                ' application's current contact when the opportunity has none.
                                ' Before merging, each << becomes <<[ACTFIELD]CONTACT , so
                                ' <<Company>> is passed as <<[ACTFIELD]CONTACT Company>>.
                                If CurrentOpportunity.GetContacts(Nothing).Count = 0 Then
                                    MyObject = MyDoc.ContactMergeUsingBrackets(HostApplication, HostFramework, MyObject.Replace("<<", "<<[ACTFIELD]CONTACT "), "<<", ">>", HostApplication.ApplicationState.CurrentContact, MyPreferencesEntity)
                                Else
                                    MyObject = MyDoc.ContactMergeUsingBrackets(HostApplication, HostFramework, MyObject.Replace("<<", "<<[ACTFIELD]CONTACT "), "<<", ">>", CurrentOpportunity.GetContacts(Nothing)(0), MyPreferencesEntity)
                                End If

                                ' A null merge result is shown as BLANK FIELD instead of leaving
                                ' the previous value.
                                If Not MyObject Is Nothing Then
                                    Row("NextNumber") = MyObject
                                Else
                                    Row("NextNumber") = "BLANK FIELD"
                                End If
                            Else
                                ' For plain series NextNumber is whatever Numbers.GetNextNumber
                                ' derives from LastNumber; LastNumber itself only advances when
                                ' the row is selected.
                                Row("NextNumber") = Numbers.GetNextNumber(Row("LastNumber"))
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' One bad row does not stop the loop; the message shows on that row and blocks
                    ' its selection.
                    Row.RowError = ex.Message
                    LogError.Write(ex, "RefreshNextNumberList")
                End Try
            Next

            AddHandler GridEX1.SelectionChanged, AddressOf GridEX1_SelectionChanged

            ' Rebinding to the same table makes the grid show the recomputed NextNumber values.
            GridEX1.SetDataBinding(DataSet1.Tables("NextNumber"), "")
            GridEX1.Refetch()

        Catch ex As Exception
            LogError.Write(ex, "RefreshNextNumberList")
        End Try
    End Sub

    ''' <summary>
    ''' Accepts the highlighted template only if the refresh left it without errors; otherwise
    ''' nothing happens and the dialog stays open.
    ''' </summary>
    Private Sub uiBtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelect.Click
        If Not GridEX1.GetRow Is Nothing AndAlso Not GridEX1.GetRow.DataRow.Row.HasErrors Then
            ' The returned number is the value computed by the last refresh, not a newly generated
            ' one.
            SelectedNumber = GridEX1.GetRow.DataRow.Item("NextNumber")
            ' For a field template only the prefix advances: INV-<<Company>> becomes the
            ' GetNextNumber result for INV- followed by <<Company>>, while a template that starts
            ' with << stays as it is.
            If (GridEX1.GetRow.DataRow.Item("LastNumber").ToString.IndexOf("<<") <> -1 And GridEX1.GetRow.DataRow.Item("LastNumber").ToString.IndexOf(">>") <> -1) Then
                '*** If starts with << then a field is coming. ***
                If Not (GridEX1.GetRow.DataRow.Item("LastNumber").ToString.StartsWith("<<")) Then
                    '*** If the field in not at the begining, save the first part. ***
                    GridEX1.GetRow.DataRow.Item("LastNumber") = Numbers.GetNextNumber(GridEX1.GetRow.DataRow.Item("LastNumber").ToString.Substring(0, GridEX1.GetRow.DataRow.Item("LastNumber").indexof("<<"))) + GridEX1.GetRow.DataRow.Item("LastNumber").Substring(GridEX1.GetRow.DataRow.Item("LastNumber").indexof("<<"))
                End If


            Else
                ' Other templates store the issued value as the new LastNumber, so the next
                ' refresh counts on from it; for static rows the two values are already equal.
                GridEX1.GetRow.DataRow.Item("LastNumber") = GridEX1.GetRow.DataRow.Item("NextNumber")
            End If

            '*** Update the number so it will be considered from now on ***
            DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)
            ' OK tells the caller to read SelectedNumber.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Keeps SelectedNumber in step with the highlighted row and enables Select, Edit and Delete
    ''' only while a row is highlighted; it is attached by RefreshNextNumberList, not through
    ''' Handles.
    ''' </summary>
    Private Sub GridEX1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not GridEX1.GetRow Is Nothing Then
                SelectedNumber = GridEX1.GetRow.DataRow.Item("NextNumber")
                Me.uiBtnSelect.Enabled = True
                Me.UiBtnEdit.Enabled = True
                Me.UiBtnDelete.Enabled = True
            Else
                SelectedNumber = ""
                Me.uiBtnSelect.Enabled = False
                Me.UiBtnEdit.Enabled = False
                Me.UiBtnDelete.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the fixed text Untitled without touching the template file.
    ''' </summary>
    Private Sub ButtonGallanex1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnUntitle.Click
        SelectedNumber = "Untitled"
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the fixed token SAMEASLASTOPPNAME instead of a number; the file is not changed.
    ''' </summary>
    Private Sub ButtonGallanex2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnSameName.Click
        SelectedNumber = "SAMEASLASTOPPNAME"
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the template editor with prompt texts. On OK it appends a row built from the editor,
    ''' saves the file and recomputes NextNumber.
    ''' </summary>
    Private Sub UiBtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnNew.Click
        Dim NewNumberRow As DataRow
        Using frmNextEdit As New frmNextNumberEdit(HostApplication, HostFramework, PreferencesEntity)

            '*** Show form ***
            frmNextEdit.txtDescription.Text = "Enter description"
            frmNextEdit.txtNumber.Text = "Enter last number used"
            frmNextEdit.radRandom.Checked = False
            frmNextEdit.numRandom.Value = 0
            frmNextEdit.PopulateActFields()

            '*** Create a new template ***
            If frmNextEdit.ShowDialog = Windows.Forms.DialogResult.OK Then
                NewNumberRow = DataSet1.Tables("NextNumber").NewRow()
                NewNumberRow("Description") = frmNextEdit.txtDescription.Text
                NewNumberRow("LastNumber") = frmNextEdit.txtNumber.Text
                ' NextNumber starts empty; the refresh below computes it.
                NewNumberRow("NextNumber") = ""
                NewNumberRow("IsRandom") = frmNextEdit.radRandom.Checked
                NewNumberRow("RandomLength") = frmNextEdit.numRandom.Value
                NewNumberRow("IsStatic") = frmNextEdit.RadStatic.Checked
                ' For static templates the value comes from the separate static text box and
                ' overrides the number text set above.
                If frmNextEdit.RadStatic.Checked Then
                    NewNumberRow("LastNumber") = frmNextEdit.txtNumberStatic.Text
                End If

                '*** Add the template to the table. ***
                DataSet1.Tables("NextNumber").Rows.Add(NewNumberRow)

                '*** Save the new file ***
                DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)

                '*** Reload templates and show them in the temlates gridex ***
                RefreshNextNumberList()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Loads the highlighted row into the editor; on OK it writes the edited values back, saves the
    ''' file and recomputes.
    ''' </summary>
    Private Sub UiBtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnEdit.Click
        Try
            If Not GridEX1.GetRow Is Nothing Then
                Using frmNextEdit As New frmNextNumberEdit(HostApplication, HostFramework, PreferencesEntity)
                    frmNextEdit.txtDescription.Text = GridEX1.GetRow.DataRow.Item("Description")
                    frmNextEdit.txtNumber.Text = GridEX1.GetRow.DataRow.Item("LastNumber")
                    frmNextEdit.radRandom.Checked = GridEX1.GetRow.DataRow.Item("IsRandom")
                    frmNextEdit.numRandom.Value = GridEX1.GetRow.DataRow.Item("RandomLength")
                    frmNextEdit.RadStatic.Checked = GridEX1.GetRow.DataRow.Item("IsStatic")
                    ' The same LastNumber fills both the counter box and the static box; the mode
                    ' chosen on OK decides which one is kept.
                    frmNextEdit.txtNumberStatic.Text = GridEX1.GetRow.DataRow.Item("LastNumber")
                    frmNextEdit.PopulateActFields()

                    ' A template ending in a field preselects the field option and puts the name
                    ' found between the markers into the combo box.
                    If GridEX1.GetRow.DataRow.Item("LastNumber").ToString.IndexOf("<<") <> -1 And GridEX1.GetRow.DataRow.Item("LastNumber").ToString.IndexOf(">>") <> -1 Then
                        '*** If starts with << then a field is coming. ***
                        If GridEX1.GetRow.DataRow.Item("LastNumber").ToString.EndsWith(">>") Then
                            Dim SelectedValue As String

                            ' A failure while preselecting is ignored so the editor still opens.
                            Try
                                frmNextEdit.radACTField.Checked = True
                                Dim str As String = GridEX1.GetRow.DataRow.Item("LastNumber").ToString
                                ' Example: for <<Company>> pos2 is 2 and pos3 is 9 minus 2, so
                                ' Substring(2, 7) yields Company.
                                Dim pos2 As Integer = GridEX1.GetRow.DataRow.Item("LastNumber").ToString.IndexOf("<<") + 2
                                Dim pos3 As Integer = GridEX1.GetRow.DataRow.Item("LastNumber").ToString.IndexOf(">>") - pos2
                                SelectedValue = str.Substring(pos2, pos3)
                                frmNextEdit.cboACTfields.SelectedText = SelectedValue
                                frmNextEdit.cboACTfields.Text = SelectedValue

                            Catch
                            End Try
                        End If
                    End If

                    If frmNextEdit.ShowDialog = Windows.Forms.DialogResult.OK Then
                        '*** Update the template ***
                        GridEX1.GetRow.DataRow.Item("Description") = frmNextEdit.txtDescription.Text


                        ' The order of the writes below decides LastNumber. Field mode keeps any text
                        ' before "<<", Random then clears it, and Static overrides both.
                        If frmNextEdit.radACTField.Checked Then
                            ' Example: an old LastNumber of INV-<<Company>> with City chosen gives
                            ' the prefix INV- and the new value INV-<<City>>; a field at position
                            ' 0 gives no prefix.
                            Dim Prefix As String = ""
                            Dim LastNumber As String = GridEX1.GetRow.DataRow.Item("LastNumber").ToString
                            If LastNumber.IndexOf("<<") > 0 And LastNumber.IndexOf(">>") <> -1 Then Prefix = LastNumber.Substring(0, LastNumber.IndexOf("<<"))
                            GridEX1.GetRow.DataRow.Item("LastNumber") = Prefix & "<<" & frmNextEdit.cboACTfields.Text & ">>"
                        Else
                            GridEX1.GetRow.DataRow.Item("LastNumber") = frmNextEdit.txtNumber.Text
                        End If

                        GridEX1.GetRow.DataRow.Item("IsRandom") = frmNextEdit.radRandom.Checked
                        If (frmNextEdit.radRandom.Checked = True) Then
                            GridEX1.GetRow.DataRow.Item("LastNumber") = String.Empty
                        End If
                        ' RandomLength is saved whatever the mode; only the static branch below
                        ' resets it to 0.
                        GridEX1.GetRow.DataRow.Item("RandomLength") = frmNextEdit.numRandom.Value
                        GridEX1.GetRow.DataRow.Item("IsStatic") = frmNextEdit.RadStatic.Checked

                        If frmNextEdit.RadStatic.Checked Then
                            GridEX1.GetRow.DataRow.Item("LastNumber") = frmNextEdit.txtNumberStatic.Text
                            GridEX1.GetRow.DataRow.Item("RandomLength") = 0
                        End If


                        '*** Save the new file ***
                        DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)

                        '*** Reload templates and show them in the temlates gridex ***
                        RefreshNextNumberList()

                    End If
                End Using
            End If
        Catch ex As Exception
            LogError.Write(ex, "UiBtnEdit_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation using the row's NextNumber, with No as the default button. It then
    ''' removes the highlighted row through the grid and rewrites the file from DataSet1.
    ''' </summary>
    Private Sub UiBtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnDelete.Click

        If Not GridEX1.GetRow Is Nothing Then

            Dim strMesage As String = "Remove series '" + GridEX1.GetRow.DataRow.Item("NextNumber") + "' from the list?"
            If MessageBox.Show(strMesage, "Impact - Opportunity Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                GridEX1.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                GridEX1.Delete()
                GridEX1.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                DataSet1.WriteXml(IncrementalFileNameandPath, XmlWriteMode.WriteSchema)
            End If

        End If

    End Sub
End Class
