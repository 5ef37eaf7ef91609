' The wizard form gathers a new report's settings and hands them back to its caller through
' read-only properties. The constructor stores the connection and folder values, fills the combo
' boxes and panels, and sets defaults. Back and Next move a panel counter and let UpdatePanels
' redraw. getTableInformation walks the chosen table tree and builds one delimited string from it.
' For each node, it reads the fields, grouping, sorting and parent filter by position from
' per-table list boxes: 0 is the parent table and 1 to 3 are the children.
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls

Partial Public Class frmWizard
    Inherits System.Windows.Forms.Form

#Region "wizard options"
    ''' <summary>
    ''' Starts empty and is returned unchanged by getReportNameandPath.
    ''' </summary>
    Public ReportNameandPath As String = String.Empty
    ''' <summary>
    ''' These five values are copied from the constructor's arguments once, in New.
    ''' </summary>
    Private CurrentPadFile As String = String.Empty
    Private CurrentDatabase As String = String.Empty
    Private CurrentConnectionString As String = String.Empty
    Private CurrentReportsFolder As String = String.Empty
    Private CurrentUserName As String = String.Empty
#End Region

#Region "Variables"
    ''' <summary>
    ''' The panel number is 1-based and starts on the first of the _iPanelCount panels; Back and
    ''' Next move it by exactly one before UpdatePanels runs.
    ''' </summary>
    Private _iCurrentPanel As Integer = 1
    Private _iPanelCount As Integer = 8
    ''' <summary>
    ''' The typed-search buffer is cleared whenever TimerKeyPress fires.
    ''' </summary>
    Private m_SearchString As String = String.Empty
    'these are the actual type of reports that will be used for the wizard
    Private ReportType As Gallanex.Common.Reporting.ReportType = Gallanex.Common.Reporting.ReportType.Standard
#End Region


    ''' <summary>
    ''' InitializeComponent must run first, because every later step reads or fills controls it
    ''' creates.
    ''' </summary>
    Public Sub New(ByVal ParentTableName As String, ByVal CurrentPadFile As String, ByVal CurrentDatabase As String, ByVal CurrentConnectionString As String, ByVal CurrentReportsFolder As String, ByVal CurrentUserName As String, ByVal PreferencesStandAlone As Gallanex.Common.Reporting.Preferences_StandAlone)
        ' This call is required by the designer.
        InitializeComponent()
        Me.CurrentPadFile = CurrentPadFile
        Me.CurrentDatabase = CurrentDatabase
        Me.CurrentConnectionString = CurrentConnectionString
        Me.CurrentReportsFolder = CurrentReportsFolder
        Me.CurrentUserName = CurrentUserName
        Me.PreferencesStandAlone = PreferencesStandAlone
        PopulateReportTypes()
        UpdatePanels(True)
        PopulateParentTable(ParentTableName)
        PopulateCategory()
        PopulateReportStyle()
        PopulateScriptlanguage()
        PopulateChildTables()
        UpdatePicPreview()
        ' This sets Standard explicitly, matching the ReportType field's starting value.
        UpdateReportType(Gallanex.Common.Reporting.ReportType.Standard)

        ' Index 1 is the default parent filter for all three child tables, so getParentFilter
        ' returns "1" for children 1 to 3 until the user changes them.
        cboParentFilter1.SelectedIndex = 1
        cboParentFilter2.SelectedIndex = 1
        cboParentFilter3.SelectedIndex = 1

        'multicolumn report options
        cboMultiColumnMode.Items.Clear()
        ' The items are the enum values themselves, so getMultiColumnMode can turn SelectedItem
        ' back into the enum with CInt.
        cboMultiColumnMode.Items.Add(DevExpress.XtraReports.UI.MultiColumnMode.None)
        cboMultiColumnMode.Items.Add(DevExpress.XtraReports.UI.MultiColumnMode.UseColumnCount)
        cboMultiColumnMode.Items.Add(DevExpress.XtraReports.UI.MultiColumnMode.UseColumnWidth)

        cboMultiColumnLayout.Items.Clear()
        cboMultiColumnLayout.Items.Add(DevExpress.XtraPrinting.ColumnLayout.AcrossThenDown)
        cboMultiColumnLayout.Items.Add(DevExpress.XtraPrinting.ColumnLayout.DownThenAcross)

        ' The defaults are None and AcrossThenDown, the first item of each list.
        cboMultiColumnMode.SelectedIndex = 0
        cboMultiColumnLayout.SelectedIndex = 0
    End Sub

#Region "get table information"

    ''' <summary>
    ''' constructs the table information 
    ''' </summary>
    Public ReadOnly Property getTableInformation() As String
        Get


            ' This accumulates one record per tree node; it stays empty if GetChildren yields no
            ' nodes.
            Dim getTableInformationDoubleDoubleDouble As String = String.Empty
            Dim DeveloperName As String
            Dim Sourcecode, DescriptionTranslated, SortingTranslated As String
            Dim rowindex As Integer
            Dim TempString As String = String.Empty

            ' Every record carries this same object name and type.
            Dim objectname As String = "ACTLOGON"
            Dim objecttype As String = "OleDb.OleDbDataAdapter"
            Dim objectparent As String = String.Empty
            Dim objecttext, objecttextdescription As String
            Dim Custom1 As String = String.Empty
            Dim Custom2 As String = String.Empty

            Dim ImmediateParent As String = String.Empty
            Dim ImmediateParentdescription As String = String.Empty


            Dim tablename1 As String = String.Empty
            Dim parentfield1 As String = String.Empty
            Dim parentfields2 As String = String.Empty
            Dim Cascade2 As String = "0"


            Dim FilteredFields1 As String = String.Empty
            Dim Grouping1 As String = String.Empty
            Dim Sorting1 As String = String.Empty
            Dim Visible1 As String = "TRUE"
            Dim Formula1 As String = String.Empty
            Dim LineageTextDescriptive1, LineageTextTranslated1 As String
            Dim LineageTextFamilyTree1 As String = String.Empty
            Dim GrandParent As String = String.Empty
            LineageTextDescriptive1 = String.Empty
            LineageTextTranslated1 = String.Empty
            LineageTextFamilyTree1 = String.Empty

            ' rowindex 0 is written as the parent table; 1, 2 and 3 map to the child list boxes
            ' and filter combos. A fifth node would get empty fields, grouping and sorting, and a
            ' "0" filter.
            rowindex = 0
            ' lstChildrenSelected must hold at least one root node, since Nodes(0) is read
            ' directly.
            For Each objChildTreeNode As TreeNode In GetChildren(lstChildrenSelected.Nodes(0))
                ' Each pass resets every value, so nothing from the previous node leaks into this
                ' record.
                objectname = "ACTLOGON"
                objecttype = "OleDb.OleDbDataAdapter"
                TempString = String.Empty
                ImmediateParent = String.Empty
                objectparent = String.Empty
                Custom1 = String.Empty
                Custom2 = String.Empty
                ImmediateParentdescription = String.Empty
                tablename1 = String.Empty
                GrandParent = String.Empty
                parentfield1 = String.Empty
                parentfields2 = String.Empty
                Cascade2 = "0"
                DeveloperName = String.Empty

                Sourcecode = String.Empty
                DescriptionTranslated = String.Empty
                SortingTranslated = String.Empty
                Visible1 = "TRUE"
                FilteredFields1 = String.Empty
                LineageTextDescriptive1 = String.Empty
                LineageTextFamilyTree1 = String.Empty
                FilteredFields1 = String.Empty
                Grouping1 = String.Empty
                Sorting1 = String.Empty
                Visible1 = "TRUE"
                Formula1 = String.Empty
                LineageTextDescriptive1 = String.Empty
                LineageTextFamilyTree1 = String.Empty
                LineageTextTranslated1 = String.Empty

                FilteredFields1 = getFields(rowindex)
                Grouping1 = getGrouping(rowindex)
                Sorting1 = getSorting(rowindex)
                Visible1 = "TRUE"
                Formula1 = String.Empty
                LineageTextDescriptive1 = String.Empty
                LineageTextFamilyTree1 = String.Empty

                'setup the parts that are unique to the parent report or not
                If rowindex = 0 Then
                    ' The first record takes its names from lstParentTable's selection, not from
                    ' the node, so a parent table must be selected.
                    objecttext = lstParentTable.SelectedItem.ToString
                    objecttextdescription = lstParentTable.SelectedItem.ToString
                Else
                    objecttext = objChildTreeNode.Text
                    ' The tree path uses "\" between levels and becomes dotted, e.g. "A\B" turns
                    ' into "A.B".
                    objecttextdescription = objChildTreeNode.FullPath.Replace("\", ".")

                    ' Children store their filter choice both here and again as the tenth value of
                    ' the record.
                    Cascade2 = getParentFilter(rowindex)
                    Select Case ReportType
                        Case Gallanex.Common.Reporting.ReportType.MasterDetail
                            If ImmediateParent = String.Empty Then
                                ImmediateParent = lstParentTable.SelectedItem.ToString
                                parentfield1 = ImmediateParent + "ID"
                                parentfields2 = ImmediateParent + "ID"
                            Else
                                parentfield1 = "ParentEntityID"
                                parentfields2 = ImmediateParent + "ID"
                            End If
                            ImmediateParentdescription = ImmediateParent
                            ImmediateParent = objChildTreeNode.Text
                        Case Else

                            ImmediateParentdescription = lstParentTable.SelectedItem.ToString
                            parentfield1 = lstParentTable.SelectedItem.ToString + "ID"
                            parentfields2 = lstParentTable.SelectedItem.ToString + "ID"
                            Cascade2 = "TRUE"
                    End Select

                    ' Whatever the Select Case chose, these lines set the description, both parent
                    ' fields and Cascade2 again for every child node. The record therefore always
                    ' describes the node's own parent in the tree.
                    ImmediateParentdescription = objChildTreeNode.Parent.Text
                    ' If either the parent or the node itself is an ACT entity, the link field is
                    ' the parent's name plus "ID" (a parent "X" gives "XID"); otherwise the
                    ' generic "ParentEntityID" is used.
                    If (Gallanex.Common.Reporting.Data.isParentACTEntity(objChildTreeNode.Parent.Text)) Then
                        parentfield1 = objChildTreeNode.Parent.Text + "ID"
                    ElseIf (Gallanex.Common.Reporting.Data.isParentACTEntity(objChildTreeNode.Text)) Then
                        parentfield1 = objChildTreeNode.Parent.Text + "ID"
                    Else
                        parentfield1 = "ParentEntityID"
                    End If
                    ' The parent-side field is always the parent's name plus "ID", whichever
                    ' branch was taken above.
                    parentfields2 = objChildTreeNode.Parent.Text + "ID"
                    Cascade2 = "TRUE"
                End If
                Custom2 = String.Empty

                ' Each node adds one record: delimiterTable goes only between records, never in
                ' front of the first, and the sixteen values inside a record are joined by
                ' delimiterProperty in the order TableInfoClass reads them (the tenth, the parent
                ' filter's index, is its RelationParentFilter). That order is positional, so moving,
                ' adding or dropping a value shifts the meaning of every later slot for anything that
                ' splits this string.
                getTableInformationDoubleDoubleDouble += IIf(getTableInformationDoubleDoubleDouble = String.Empty, String.Empty, Gallanex.Common.Reporting.TableInfoClass.delimiterTable) & objectname & Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & objecttype & _
                      Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & Custom1 & Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & objecttext & Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & _
                      ImmediateParentdescription & Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & objecttextdescription & Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & _
                      parentfield1 & Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & parentfields2 & Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & _
                      Cascade2 & Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & getParentFilter(rowindex) & Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & FilteredFields1 & Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & _
                      Grouping1 & Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & Sorting1 & Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & _
                      Visible1 & Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & Formula1 & Gallanex.Common.Reporting.TableInfoClass.delimiterProperty & _
                      LineageTextDescriptive1

                ' The counter advances only after the record is appended, so the first node stays
                ' at position 0.
                rowindex += 1
            Next
            Return getTableInformationDoubleDoubleDouble
        End Get
    End Property

#End Region

#Region "get fields from listboxes"

    ''' <summary>
    ''' gets the selected fields for the desired listbox
    ''' </summary>
    ''' <param name="listbox">the listbox that we are drawing from</param>
    ''' <returns>a comma separated list of fields</returns>
    Private Function GetSelectedFields(ByVal listbox As ListBox) As String
        ' Every item in the list is joined, not just the highlighted ones; items with values A, B
        ' and C give "A,B,C".
        Try
            Dim value As String = String.Empty
            ' An empty list returns an empty string.
            If listbox.Items.Count > 0 Then
                ' Each item must be an ObjectNamed. Any other item throws here, and the catch
                ' below logs it and returns an empty string rather than a partial list.
                For Each objObjectNamed As Gallanex.Common.Utilities.Objects.ObjectNamed In listbox.Items
                    value += IIf(value = String.Empty, "", ",") & objObjectNamed.Value.ToString
                Next
            End If
            Return value
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetSelectedFields")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' get fields 
    ''' </summary>
    Default Public ReadOnly Property getFields(ByVal position As Integer) As String
        Get
            ' As the class's Default property, an index on the form itself, such as frm(1), reads
            ' the first child table's fields. Positions outside 0 to 3 return an empty string.
            Select Case position
                Case 0
                    Return GetSelectedFields(lbSelectedParentFields)
                Case 1
                    Return GetSelectedFields(lbSelectedChild1Fields)
                Case 2
                    Return GetSelectedFields(lbSelectedChild2Fields)
                Case 3
                    Return GetSelectedFields(lbSelectedChild3Fields)
            End Select
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Sorting uses the same position mapping as getFields; unknown positions give an empty string.
    ''' </summary>
    Public ReadOnly Property getSorting(ByVal position As Integer) As String
        Get
            Select Case position
                Case 0
                    Return GetSelectedFields(lbSelectedParentFieldsSorting)
                Case 1
                    Return GetSelectedFields(lbSelectedChild1FieldsSorting)
                Case 2
                    Return GetSelectedFields(lbSelectedChild2FieldsSorting)
                Case 3
                    Return GetSelectedFields(lbSelectedChild3FieldsSorting)
            End Select
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Grouping follows the same 0-to-3 mapping; other positions give an empty string.
    ''' </summary>
    Public ReadOnly Property getGrouping(ByVal position As Integer) As String
        Get
            Select Case position
                Case 0
                    Return GetSelectedFields(lbSelectedParentFieldsGrouping)
                Case 1
                    Return GetSelectedFields(lbSelectedChild1FieldsGrouping)
                Case 2
                    Return GetSelectedFields(lbSelectedChild2FieldsGrouping)
                Case 3
                    Return GetSelectedFields(lbSelectedChild3FieldsGrouping)
            End Select
            Return String.Empty
        End Get
    End Property


    ''' <summary>
    ''' gets the parent filter or only show those parent rows that have child relationships
    ''' </summary>
    ''' <param name="childposition">the zero based index</param>
    Public ReadOnly Property getParentFilter(ByVal childposition As Integer) As String
        Get
            ' Position 0 (the parent) and anything above 3 return "0". ToUpper changes nothing on
            ' a number. An empty combo would give "-1".
            Select Case childposition
                Case 1
                    Return cboParentFilter1.SelectedIndex.ToString.ToUpper
                Case 2
                    Return cboParentFilter2.SelectedIndex.ToString.ToUpper
                Case 3
                    Return cboParentFilter3.SelectedIndex.ToString.ToUpper
            End Select
            Return "0"
        End Get
    End Property

    ''' <summary>
    ''' returns the report name and type back to the main window
    ''' </summary>
    ''' <returns>just the name of the file</returns>
    Public ReadOnly Property getReportName() As String
        Get
            ' ".repx" is appended only when missing; the check is case-sensitive, so "Sales.REPX"
            ' becomes "Sales.REPX.repx".
            Return IIf(txtReportName.Text.Trim.EndsWith(".repx") = True, txtReportName.Text.Trim, txtReportName.Text.Trim & ".repx")
        End Get
    End Property

    Public ReadOnly Property getReportNameandPath() As String
        Get
            Return ReportNameandPath
        End Get
    End Property

    Public ReadOnly Property getCascade() As Boolean
        Get
            ' Only a MasterDetail report cascades; every other type returns False.
            If ReportType = Gallanex.Common.Reporting.ReportType.MasterDetail Then Return True

            Return False
        End Get
    End Property

    Public ReadOnly Property getCategory() As String
        Get
            Return cboCategory.Text.ToString
        End Get
    End Property

    Public ReadOnly Property getDescription() As String
        Get
            Return txtDescription.Text
        End Get
    End Property

    Public ReadOnly Property getAuthor() As String
        Get
            Return txtAuthor.Text
        End Get
    End Property

    Public ReadOnly Property getSecurity() As Gallanex.Common.Reporting.Data.SecurityRoles
        Get
            ' The selected item is converted with CInt to the enum's underlying value; with no
            ' selection, CInt(Nothing) yields 0.
            Return CInt(cboSecurity.SelectedItem)
        End Get
    End Property

    Public ReadOnly Property getScriptLanguage() As DevExpress.XtraReports.ScriptLanguage
        Get
            ' This uses the same CInt conversion as getSecurity, so an empty selection maps to the
            ' enum's 0 value.
            Return CInt(cboScriptlanguage.SelectedItem)
        End Get
    End Property

    Public ReadOnly Property GetApplyOddEvenStyle() As Boolean
        Get
            Return chkApplyOddEvenStyle.Checked
        End Get
    End Property

    Public ReadOnly Property getLandscape() As Boolean
        Get
            Return radOrientationLandscape.Checked
        End Get
    End Property

    Public ReadOnly Property getReportStyle() As Gallanex.Common.Reporting.ReportStyle
        Get
            ' The selected item is turned into a ReportStyle through CInt; no selection gives the
            ' value 0.
            Return CInt(cboReportStyle.SelectedItem)
        End Get
    End Property

    Public ReadOnly Property getReportType() As Gallanex.Common.Reporting.ReportType
        Get
            Return ReportType
        End Get
    End Property

    Public ReadOnly Property getMultiColumnMode() As DevExpress.XtraReports.UI.MultiColumnMode
        Get
            ' The combo is honoured only for MultiColumnreport. Any other report type returns
            ' None, whatever is selected.
            If ReportType = Gallanex.Common.Reporting.ReportType.MultiColumnreport Then
                Return CInt(cboMultiColumnMode.SelectedItem)
            End If
            Return DevExpress.XtraReports.UI.MultiColumnMode.None
        End Get
    End Property

    Public ReadOnly Property getMultiColumnLayout() As DevExpress.XtraPrinting.ColumnLayout
        Get
            ' With nothing selected, the layout falls back to AcrossThenDown, the same as the
            ' constructor's default.
            If cboMultiColumnLayout.SelectedItem Is Nothing Then Return DevExpress.XtraPrinting.ColumnLayout.AcrossThenDown
            Return CInt(cboMultiColumnLayout.SelectedItem)
        End Get
    End Property

    Public ReadOnly Property getMultiColumnCount() As Integer
        Get
            ' Convert.ToInt32 rounds a fractional value to the nearest integer, with halves going
            ' to the even one, so 2.5 becomes 2.
            Return Convert.ToInt32(numMultiColumnCount.Value)
        End Get
    End Property

    Public ReadOnly Property getMultiColumnWidth() As Integer
        Get
            ' The width is rounded the same way as the column count before it is returned.
            Return Convert.ToInt32(numMultiColumnWidth.Value)
        End Get
    End Property

    Public ReadOnly Property getMultiColumnSpacing() As Integer
        Get
            ' The spacing is also rounded to a whole number with Convert.ToInt32.
            Return Convert.ToInt32(numMultiColumnSpacing.Value)
        End Get
    End Property

#End Region

    Private Sub TimerKeyPress_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerKeyPress.Tick
        ' The timer stops itself, so the search buffer is cleared only once per pause in typing.
        TimerKeyPress.Enabled = False
        m_SearchString = String.Empty
    End Sub

    Private Sub uiBtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnBack.Click
        ' The counter changes before UpdatePanels runs, and False tells it the move is backwards.
        _iCurrentPanel = _iCurrentPanel - 1
        UpdatePanels(False)
    End Sub
    Private Sub uiBtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNext.Click
        ' The counter is raised first, then UpdatePanels(True) shows the next panel, as the
        ' constructor does on opening.
        _iCurrentPanel = _iCurrentPanel + 1
        UpdatePanels(True)
    End Sub
End Class
