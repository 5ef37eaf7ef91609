' Shared helpers for Janus GridEX controls: three style presets, saving a grid's layout to a file,
' and adding, duplicating, editing and creating columns. Each preset overwrites the same group of
' grid properties, so the last preset called wins, except for properties that only some presets
' set (ColumnHeaders, AlternatingColors, GridLines, OfficeColorScheme), which keep earlier values.
' GridExColumnAdd builds a column, attaches it to the root table and then passes it to
' GridExColumnEdit, which opens the edit dialog and writes the chosen values back. The layout and
' column methods send errors to LogError and do not rethrow, while the style presets drop them.
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Database
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX

Partial Public Class GridExFunctions

#Region "GridEx Styles"

  'Default Style
  Public Shared Sub GridExSetDefaultStyleAOS(ByVal mGridEx As Janus.Windows.GridEX.GridEX)
    ' Applies the Office 2003 preset: flat header and selection colors with no gradients, column
    ' headers forced on and blank filler rows below the data. If any property throws, the
    ' assignments after it do not run and the exception is dropped, so the grid can end up partly
    ' styled.
    Try
      'ScrollBars
      mGridEx.ScrollBars = ScrollBars.Auto

      ' Only this preset assigns ColumnHeaders; the two Office 2010 presets leave it as the grid
      ' already has it.
      mGridEx.ColumnHeaders = InheritableBoolean.True
      mGridEx.RecordNavigator = False

      'Visual Objects
      mGridEx.VisualStyle = VisualStyle.Office2003
      ' ThemedArea.All lets the visual style theme every area, headers included, unlike the Office
      ' 2010 presets, which mask the headers out.
      mGridEx.ThemedAreas = ThemedArea.All

      ' Back color and gradient color are the same gray and the gradient mode is None, so headers
      ' draw as one flat color.
      mGridEx.HeaderFormatStyle.BackColor = Color.FromArgb(241, 241, 241)
      mGridEx.HeaderFormatStyle.BackColorGradient = Color.FromArgb(241, 241, 241)
      mGridEx.HeaderFormatStyle.BackgroundGradientMode = BackgroundGradientMode.None
      mGridEx.HeaderFormatStyle.Blend = -1
      mGridEx.HeaderFormatStyle.BlendGradient = -1
      mGridEx.HeaderFormatStyle.ForeColor = Color.FromArgb(64, 64, 64)

      'Style
      mGridEx.VisualStyleAreas.CardsStyle = VisualStyle.Office2003
      ' Checkboxes use the Office 2007 look in all three presets, while the other areas follow the
      ' preset's main style.
      mGridEx.VisualStyleAreas.CheckBoxStyle = VisualStyle.Office2007
      mGridEx.VisualStyleAreas.ControlBorderStyle = VisualStyle.Office2003
      mGridEx.VisualStyleAreas.EditControlsStyle = VisualStyle.Office2003
      mGridEx.VisualStyleAreas.GroupByBoxStyle = VisualStyle.Office2003
      mGridEx.VisualStyleAreas.GroupRowsStyle = VisualStyle.Office2003
      mGridEx.VisualStyleAreas.HeadersStyle = VisualStyle.Office2003
      mGridEx.VisualStyleAreas.ScrollBarsStyle = VisualStyle.Office2003
      mGridEx.VisualStyleAreas.TreeGliphsStyle = VisualStyle.Office2003

      'Selected Format Style
      mGridEx.SelectedFormatStyle.BackColor = Color.FromArgb(194, 224, 255)
      ' The selected row and the focused cell get the same single color, so in this preset the
      ' focused cell does not stand out from the rest of the selection.
      mGridEx.SelectedFormatStyle.BackColorGradient = Color.FromArgb(194, 224, 255)
      mGridEx.SelectedFormatStyle.BackgroundGradientMode = BackgroundGradientMode.None
      mGridEx.SelectedFormatStyle.ForeColor = Color.FromArgb(0, 0, 0)

      'Focus On Selected Cell
      mGridEx.FocusCellFormatStyle.BackColor = Color.FromArgb(194, 224, 255)
      mGridEx.FocusCellFormatStyle.BackColorGradient = Color.FromArgb(194, 224, 255)
      mGridEx.FocusCellFormatStyle.BackgroundGradientMode = BackgroundGradientMode.None
      mGridEx.FocusCellFormatStyle.ForeColor = Color.FromArgb(0, 0, 0)

      'Filter Row Format Style
      mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(201, 217, 238)
      mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)

      'GridEX BuiltInText  
      mGridEx.BuiltInTexts(GridEXBuiltInText.AddGroupByBoxText) = "Click here to add a group"
      ' Set to a single space in all three presets, unlike the other filter texts, which are
      ' words.
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowEqualsToNumericCondition) = " "
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionContainsText) = "Contains"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionContainsValueText) = "Contains Data"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionDoesNotContainText) = "Does Not Contain"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionDoesNotContainValueText) = "Does Not Contain Data"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionEndsWithText) = "Ends With"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsEqualToText) = "Equal to (=)"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsGreaterThanText) = "Greater Than"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsGreaterThanOrEqualToText) = "Greater Than or Equal To"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsLessThanText) = "Less Than"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsLessThanOrEqualToText) = "Less Than or Equal To"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsNotEqualToText) = "Not Equal to (!=)"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionStartsWithText) = "Starts With"

      'Totals Groups
      mGridEx.GroupTotals = GroupTotals.EnabledGroupExpanded

      'Total Row
      mGridEx.TotalRowFormatStyle.BackColor = Color.FromArgb(200, 216, 235)

      ' This is the only preset that turns EmptyRows on; the other two set it False.
      mGridEx.EmptyRows = True

    Catch ex As Exception
    End Try
  End Sub
  Public Shared Sub GridExSetDefaultStyle(ByVal mGridEx As Janus.Windows.GridEX.GridEX)
    ' Applies the Office 2010 preset with the Silver color scheme, alternating row colors,
    ' horizontal grid lines only and vertical gradients on the selection and focused cell. Like
    ' the other presets, it drops any exception and leaves the assignments before it in place.
    Try
      'ScrollBars
      mGridEx.ScrollBars = ScrollBars.Auto

      mGridEx.RecordNavigator = False

      'Visual Objects
      mGridEx.VisualStyle = VisualStyle.Office2010
      mGridEx.AlternatingColors = True
      mGridEx.GridLines = GridLines.Horizontal
      ' ThemedArea is a flag set, so All And Not ColumnHeaders clears only the header bit: every
      ' other area is themed, and the header colors assigned below are drawn as given.
      mGridEx.ThemedAreas = ThemedArea.All And Not ThemedArea.ColumnHeaders

      ' The group-by box uses the same color (200, 216, 235) as the total row set at the end.
      mGridEx.GroupByBoxFormatStyle.BackColor = Color.FromArgb(200, 216, 235)

      'Office 2010 Color Scheme
      mGridEx.OfficeColorScheme = OfficeColorScheme.Silver
      mGridEx.OfficeCustomColor = Color.FromArgb(190, 190, 190)
      mGridEx.HeaderFormatStyle.BackColor = Color.FromArgb(241, 241, 241)
      ' The gradient color differs slightly from BackColor, but with the mode set to None below,
      ' only BackColor is used.
      mGridEx.HeaderFormatStyle.BackColorGradient = Color.FromArgb(235, 235, 235)
      mGridEx.HeaderFormatStyle.BackgroundGradientMode = BackgroundGradientMode.None
      mGridEx.HeaderFormatStyle.Blend = -1
      mGridEx.HeaderFormatStyle.BlendGradient = -1
      mGridEx.HeaderFormatStyle.ForeColor = Color.FromArgb(64, 64, 64)

      'Style
      mGridEx.VisualStyleAreas.CardsStyle = VisualStyle.Office2010
      mGridEx.VisualStyleAreas.CheckBoxStyle = VisualStyle.Office2007
      mGridEx.VisualStyleAreas.ControlBorderStyle = VisualStyle.Office2010
      mGridEx.VisualStyleAreas.EditControlsStyle = VisualStyle.Office2010
      mGridEx.VisualStyleAreas.GroupByBoxStyle = VisualStyle.Office2010
      mGridEx.VisualStyleAreas.GroupRowsStyle = VisualStyle.Office2010
      mGridEx.VisualStyleAreas.HeadersStyle = VisualStyle.Office2010
      mGridEx.VisualStyleAreas.ScrollBarsStyle = VisualStyle.Office2010
      mGridEx.VisualStyleAreas.TreeGliphsStyle = VisualStyle.Office2010

      'Selected Format Style
      mGridEx.SelectedFormatStyle.BackColor = Color.FromArgb(200, 235, 252)
      mGridEx.SelectedFormatStyle.BackColorGradient = Color.FromArgb(193, 219, 252)
      ' Vertical mode blends BackColor (200, 235, 252) into BackColorGradient (193, 219, 252)
      ' across each selected row.
      mGridEx.SelectedFormatStyle.BackgroundGradientMode = BackgroundGradientMode.Vertical
      mGridEx.SelectedFormatStyle.ForeColor = Color.FromArgb(0, 0, 0)

      'Focus On Selected Cell
      mGridEx.FocusCellFormatStyle.BackColor = Color.FromArgb(200, 235, 252)
      mGridEx.FocusCellFormatStyle.BackColorGradient = Color.FromArgb(193, 219, 252)
      ' The focused cell repeats the selection gradient exactly, so it blends in with its selected
      ' row.
      mGridEx.FocusCellFormatStyle.BackgroundGradientMode = BackgroundGradientMode.Vertical
      mGridEx.FocusCellFormatStyle.ForeColor = Color.FromArgb(0, 0, 0)

      'Filter Row Format Style
      mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(201, 217, 238)
      mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)

      'GridEX BuiltInText  
      mGridEx.BuiltInTexts(GridEXBuiltInText.AddGroupByBoxText) = "Click here to add a group"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowEqualsToNumericCondition) = " "
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionContainsText) = "Contains"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionContainsValueText) = "Contains Data"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionDoesNotContainText) = "Does Not Contain"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionDoesNotContainValueText) = "Does Not Contain Data"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionEndsWithText) = "Ends With"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsEqualToText) = "Equal to (=)"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsGreaterThanText) = "Greater Than"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsGreaterThanOrEqualToText) = "Greater Than or Equal To"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsLessThanText) = "Less Than"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsLessThanOrEqualToText) = "Less Than or Equal To"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsNotEqualToText) = "Not Equal to (!=)"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionStartsWithText) = "Starts With"

      'Totals Groups
      mGridEx.GroupTotals = GroupTotals.EnabledGroupExpanded

      'Total Row
      mGridEx.TotalRowFormatStyle.BackColor = Color.FromArgb(200, 216, 235)

      ' Filler rows are off here and in the filters preset; only the AOS preset turns them on.
      mGridEx.EmptyRows = False

    Catch ex As Exception
    End Try
  End Sub
  Public Shared Sub GridExSetDefaultStyleFilters(ByVal mGridEx As Janus.Windows.GridEX.GridEX)
    ' Same values as GridExSetDefaultStyle, except that AlternatingColors and GridLines are not
    ' assigned. A grid keeps whatever row coloring and grid lines it already had, so calling this
    ' after GridExSetDefaultStyle leaves alternating colors on.
    Try
      'ScrollBars
      mGridEx.ScrollBars = ScrollBars.Auto

      mGridEx.RecordNavigator = False

      'Visual Objects
      mGridEx.VisualStyle = VisualStyle.Office2010
      mGridEx.ThemedAreas = ThemedArea.All And Not ThemedArea.ColumnHeaders

      mGridEx.GroupByBoxFormatStyle.BackColor = Color.FromArgb(200, 216, 235)

      'Office 2010 Color Scheme
      mGridEx.OfficeColorScheme = OfficeColorScheme.Silver
      mGridEx.OfficeCustomColor = Color.FromArgb(190, 190, 190)
      mGridEx.HeaderFormatStyle.BackColor = Color.FromArgb(241, 241, 241)
      mGridEx.HeaderFormatStyle.BackColorGradient = Color.FromArgb(235, 235, 235)
      mGridEx.HeaderFormatStyle.BackgroundGradientMode = BackgroundGradientMode.None
      mGridEx.HeaderFormatStyle.Blend = -1
      mGridEx.HeaderFormatStyle.BlendGradient = -1
      mGridEx.HeaderFormatStyle.ForeColor = Color.FromArgb(64, 64, 64)

      'Style
      mGridEx.VisualStyleAreas.CardsStyle = VisualStyle.Office2010
      mGridEx.VisualStyleAreas.CheckBoxStyle = VisualStyle.Office2007
      mGridEx.VisualStyleAreas.ControlBorderStyle = VisualStyle.Office2010
      mGridEx.VisualStyleAreas.EditControlsStyle = VisualStyle.Office2010
      mGridEx.VisualStyleAreas.GroupByBoxStyle = VisualStyle.Office2010
      mGridEx.VisualStyleAreas.GroupRowsStyle = VisualStyle.Office2010
      mGridEx.VisualStyleAreas.HeadersStyle = VisualStyle.Office2010
      mGridEx.VisualStyleAreas.ScrollBarsStyle = VisualStyle.Office2010
      mGridEx.VisualStyleAreas.TreeGliphsStyle = VisualStyle.Office2010

      'Selected Format Style
      mGridEx.SelectedFormatStyle.BackColor = Color.FromArgb(200, 235, 252)
      mGridEx.SelectedFormatStyle.BackColorGradient = Color.FromArgb(193, 219, 252)
      mGridEx.SelectedFormatStyle.BackgroundGradientMode = BackgroundGradientMode.Vertical
      mGridEx.SelectedFormatStyle.ForeColor = Color.FromArgb(0, 0, 0)

      'Focus On Selected Cell
      mGridEx.FocusCellFormatStyle.BackColor = Color.FromArgb(200, 235, 252)
      mGridEx.FocusCellFormatStyle.BackColorGradient = Color.FromArgb(193, 219, 252)
      mGridEx.FocusCellFormatStyle.BackgroundGradientMode = BackgroundGradientMode.Vertical
      mGridEx.FocusCellFormatStyle.ForeColor = Color.FromArgb(0, 0, 0)

      'Filter Row Format Style
      mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(201, 217, 238)
      mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)

      'GridEX BuiltInText  
      mGridEx.BuiltInTexts(GridEXBuiltInText.AddGroupByBoxText) = "Click here to add a group"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowEqualsToNumericCondition) = " "
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionContainsText) = "Contains"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionContainsValueText) = "Contains Data"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionDoesNotContainText) = "Does Not Contain"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionDoesNotContainValueText) = "Does Not Contain Data"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionEndsWithText) = "Ends With"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsEqualToText) = "Equal to (=)"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsGreaterThanText) = "Greater Than"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsGreaterThanOrEqualToText) = "Greater Than or Equal To"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsLessThanText) = "Less Than"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsLessThanOrEqualToText) = "Less Than or Equal To"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionIsNotEqualToText) = "Not Equal to (!=)"
      mGridEx.BuiltInTexts(GridEXBuiltInText.FilterRowStringConditionStartsWithText) = "Starts With"

      'Totals Groups
      mGridEx.GroupTotals = GroupTotals.EnabledGroupExpanded

      'Total Row
      mGridEx.TotalRowFormatStyle.BackColor = Color.FromArgb(200, 216, 235)

      ' Matches GridExSetDefaultStyle, so the two Office 2010 presets differ only in the two
      ' properties this one skips.
      mGridEx.EmptyRows = False

    Catch ex As Exception
    End Try
  End Sub

#End Region

#Region "Layouts"

  ''' <summary>
  ''' Writes the grid's current layout to the file named by LayoutName and replaces any existing
  ''' file. Nothing is written in portable mode or when the grid has no root table.
  ''' </summary>
  Public Shared Sub GridExSaveLayouts(ByVal LayoutName As String,
                                      ByVal mGridEx As Janus.Windows.GridEX.GridEX,
                                      ByVal ApplicationMode As GallanexEnumorators.ApplicationMode)
    Try
      ' Portable mode returns before any file access, so an existing layout file is neither
      ' deleted nor rewritten.
      If ApplicationMode = GallanexEnumorators.ApplicationMode.Portable_Mode Then
        Exit Sub
      End If
      ' With no root table, reading FilterCondition below would throw, so the method exits quietly
      ' instead.
      If mGridEx.RootTable Is Nothing Then Exit Sub
      Dim hGC As GridEXFilterCondition
      ' Kept in a local so the Finally block below can assign it back.
      hGC = mGridEx.RootTable.FilterCondition

      ' If the delete throws, for example on a locked file, control goes straight to the outer
      ' handlers and no stream is opened.
      If File.Exists(LayoutName) Then File.Delete(LayoutName)
      ' FileShare.ReadWrite lets other handles read or write the file while the layout is being
      ' written.
      Dim fsToLoadLayout As New FileStream(LayoutName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
      Try
        mGridEx.SaveLayoutFile(fsToLoadLayout)
      Finally
        ' Closing in Finally releases the file handle even when SaveLayoutFile throws; the
        ' exception then reaches the outer handlers.
        fsToLoadLayout.Close()
        ' The filter condition read before the save is assigned back to the root table afterwards,
        ' also when the save fails, so the grid keeps the same filter it had before.
        mGridEx.RootTable.FilterCondition = hGC
      End Try
      fsToLoadLayout = Nothing
    Catch ex As System.UnauthorizedAccessException
      LogError.MessageBox(ex, "GridExSaveLayouts")
    Catch ex As Exception
      LogError.Write(ex, "GridExSaveLayouts-" & LayoutName)
    End Try
  End Sub

#End Region

#Region "Columns"

  ''' <summary>
  ''' Add a new  GridEXColumn and edit it
  ''' </summary>
  Public Shared Sub GridExColumnAdd(
    ByVal HostApplication As Act.UI.ActApplication,
    ByVal HostFramework As ActFramework,
    ByVal sACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName,
    ByVal GridEx As Janus.Windows.GridEX.GridEX,
    ByVal sEntityName As String)
    ' The column is added to the grid before the dialog opens, so cancelling the dialog still
    ' leaves an "Untitled" column with an empty DataMember in the root table.
    Try
      'Create a new Column
      Dim column As New GridEXColumn
      column.Caption = "Untitled"
      column.DataMember = ""
      ' A fresh GUID string gives each added column its own key, even when several are added in a
      ' row.
      column.Key = Guid.NewGuid().ToString
      ' A non-Nothing Tag makes GridExColumnEdit skip its field-descriptor lookup, which runs only
      ' when Tag is Nothing.
      column.Tag = "TBL_CUSTOM"
      column.ShowInFieldChooser = True
      column.MaxLines = 5
      column.Visible = True
      column.DefaultGroupInterval = GroupInterval.None
      ' If the grid has no root table, this throws, the error is logged and the editor never
      ' opens.
      GridEx.RootTable.Columns.Add(column)
      ' The column is already attached at this point, so inside the editor column.GridEX is set
      ' and the header-lines value is applied.
      GridExColumnEdit(HostApplication, HostFramework, sACTDatabasesTypes, sEntityName, column)
    Catch ex As Exception
      LogError.Write(ex, "GridExColumnAdd")
    End Try
  End Sub

  ''' <summary>
  ''' Duplicate the Column with all properties
  ''' </summary>
  Public Shared Sub GridExColumnDuplicate(
    ByVal HostApplication As Act.UI.ActApplication,
    ByVal HostFramework As ActFramework,
    ByVal sACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName,
    ByVal sEntityName As String,
    ByVal columnToDup As GridEXColumn,
    ByVal GridEx As Janus.Windows.GridEX.GridEX)
    ' Copies a fixed list of properties onto a new column and adds it to the root table.
    ' Properties not listed here, such as ColumnType, CellStyle, CharacterCasing, InputMask,
    ' TotalFormatString and TextAlignment, keep GridEXColumn defaults on the copy.
    Try
      'Create a new Column based on the column that we want to duplicate
      'Copy all the properties
      Dim column As New GridEXColumn
      column.Caption = columnToDup.Caption
      column.DataMember = columnToDup.DataMember
      ' The copy gets its own GUID key, while caption and data member are copied, so the copy and
      ' the original show the same header and data.
      column.Key = Guid.NewGuid().ToString
      ' Tag is copied by reference, so when it holds a field-descriptor object, both columns refer
      ' to that same object.
      column.Tag = columnToDup.Tag
      column.ShowInFieldChooser = columnToDup.ShowInFieldChooser
      column.MaxLines = columnToDup.MaxLines
      column.Visible = columnToDup.Visible
      column.DefaultGroupInterval = columnToDup.DefaultGroupInterval
      column.CompareTarget = columnToDup.CompareTarget
      column.FormatString = columnToDup.FormatString
      column.FilterEditType = columnToDup.FilterEditType
      column.FilterRowButtonStyle = columnToDup.FilterRowButtonStyle
      column.FilterRowButtonStyle = columnToDup.FilterRowButtonStyle
      column.ActAsSelector = columnToDup.ActAsSelector
      column.AggregateFunction = columnToDup.AggregateFunction
      column.AllowDrag = columnToDup.AllowDrag
      column.AllowGroup = columnToDup.AllowGroup
      column.AllowRemove = columnToDup.AllowRemove
      column.AllowSize = columnToDup.AllowSize
      column.AllowSort = columnToDup.AllowSort
      column.AutoComplete = columnToDup.AutoComplete
      ' The copy is added to the collection here; this code does not place it next to the
      ' original.
      GridEx.RootTable.Columns.Add(column)
    Catch ex As Exception
      LogError.Write(ex, "GridExColumnDuplicate")
    End Try
  End Sub

  ''' <summary>
  ''' Edit the Grid Column
  ''' </summary>
  Public Shared Sub GridExColumnEdit(
    ByVal HostApplication As Object,
    ByVal HostFramework As ActFramework,
    ByVal sACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName,
    ByVal sEntityName As String,
    ByVal column As GridEXColumn)
    ' Fills an empty Tag from the data member, shows the edit dialog and, only when it returns OK,
    ' copies the dialog's values onto the column. Any exception is logged and the column keeps
    ' whatever was already assigned.
    Try
      ' The lookup is chosen by the data member's table prefix; for example, "TBL_COMPANY.X" goes
      ' to the company lookup. StartsWith is case-sensitive here, so "TBL_Contact.CON_Name"
      ' matches no branch, and any unmatched prefix leaves Tag as Nothing.
      If column.Tag Is Nothing Then
        Dim sDataMember As String = column.DataMember
        If sDataMember.StartsWith("TBL_CONTACT.") Then
          column.Tag = Classes.Contacts.GetContactFieldDescriptorByANY(column.DataMember, HostFramework)
        ElseIf sDataMember.StartsWith("TBL_COMPANY.") Then
          column.Tag = Classes.Companies.GetCompanyFieldDescriptorByANY(column.DataMember, HostFramework)
        ElseIf sDataMember.StartsWith("TBL_GROUP.") Then
          column.Tag = Classes.Groups.GetGroupFieldDescriptorByANY(column.DataMember, HostFramework)
        ElseIf sDataMember.StartsWith("TBL_OPPORTUNITY.") Then
          column.Tag = Classes.Opportunities.GetOpportunityFieldDescriptorByANY(column.DataMember, HostFramework)
        End If
      End If

      ' The dialog receives the column in its constructor and again through SetValues together
      ' with the entity name; this method writes values back only on an OK result.
      Dim frmColumnEdit As New Gallanex.Common.Views.frmSelectColumnEdit(HostApplication, HostFramework, column)
      frmColumnEdit.SetValues(column, sEntityName)
      If frmColumnEdit.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

        'Setting up the Column
        column.Caption = frmColumnEdit.GetCaption
        column.ColumnType = frmColumnEdit.GetColumnType

        'setup layout and spacing settings
        If frmColumnEdit.getDisplayButton = True Then
          column.ButtonDisplayMode = CellButtonDisplayMode.ShowOnlyWhenCurrent
          column.ButtonStyle = ButtonStyle.EllipsisButton
        Else
          column.ButtonStyle = ButtonStyle.Default
        End If
        column.DataMember = frmColumnEdit.GetDataMember
        column.CellStyle.BackColor = frmColumnEdit.GetColumColor
        column.TextAlignment = frmColumnEdit.GetTextAlignment
        column.AggregateFunction = frmColumnEdit.GetMathSelection
        column.HeaderToolTip = frmColumnEdit.GetMathField
        column.DefaultGroupInterval = frmColumnEdit.GetGroupSelection

        ' Only the exact strings "Lower", "Normal" and "Upper" match; any other value leaves
        ' CharacterCasing unchanged.
        Select Case frmColumnEdit.GetCasing
          Case Is = "Lower" : column.CharacterCasing = CharacterCasing.Lower
          Case Is = "Normal" : column.CharacterCasing = CharacterCasing.Normal
          Case Is = "Upper" : column.CharacterCasing = CharacterCasing.Upper
        End Select

        ' One format string drives both the cells and this column's total row.
        column.FormatString = frmColumnEdit.GetFormatString
        column.TotalFormatString = frmColumnEdit.GetFormatString
        column.InputMask = frmColumnEdit.GetInputMask
        ' HeaderLines belongs to the root table, so the value chosen while editing one column
        ' changes the header height for every column. It is skipped when the column is not
        ' attached to a grid.
        If column.GridEX IsNot Nothing Then column.GridEX.RootTable.HeaderLines = frmColumnEdit.GetMultiLineCaptionValue
        column.MaxLines = frmColumnEdit.GetMultiLineValue
        ' Word wrap is always forced on, so the MaxLines value above can spread text over several
        ' lines.
        column.WordWrap = True
        column.BoundImageSize = frmColumnEdit.GetBoundImageSize

      End If
      ' Runs after both an OK and a cancelled dialog, so the form is disposed on either path.
      frmColumnEdit.Dispose()
    Catch ex As Exception
      ' Logged under "EditColumnsDetails", not the method name, which matters when searching the
      ' log.
      LogError.Write(ex, "EditColumnsDetails")
    End Try
  End Sub

  ''' <summary>
  ''' GridExColumnCreate
  ''' </summary>
  ''' <param name="GridEx">Grid EX Object</param>
  ''' <param name="ACTFieldType">Field Type .ACTFieldType</param>
  ''' <param name="Entityname">Entity table name to create the table</param>
  ''' <param name="DataMember">Datamember name TBL_Contact.CON_Name</param>
  ''' <param name="AliasName">AliasName the short version</param>
  ''' <param name="Caption">Caption name to display</param>
  ''' <param name="isVisible">Visible for Auto Load</param>
  ''' <remarks>Create a new Column</remarks>
  Public Shared Function GridExColumnCreate(
    ByVal GridEx As Janus.Windows.GridEX.GridEX,
    ByVal ACTFieldType As FieldDataType,
    ByVal Entityname As String,
    ByVal DataMember As String,
    ByVal AliasName As String,
    ByVal Caption As String,
    ByVal isVisible As Boolean) As GridEXColumn

    ' Forwards to the eight-parameter overload with False as the final argument and returns
    ' whatever that overload returns.
    Dim newColumn = GridExColumnCreate(GridEx, ACTFieldType, Entityname, DataMember, AliasName, Caption, isVisible, False)
    Return newColumn

  End Function

#End Region

End Class
