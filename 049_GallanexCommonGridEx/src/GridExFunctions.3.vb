' Applies fixed visual styles to Janus GridEX grids, saves a grid's layout to a file, and builds,
' copies and edits grid columns that are bound to ACT entity fields. All members are shared and
' work on the grid or column they are given, so they keep no state of their own. Column keys are
' either an entity-prefixed field name ("Entity Field") set by GridExColumnCreate, or a fresh GUID
' for columns added or copied by hand. GridExColumnAdd inserts a placeholder column and then hands
' it to GridExColumnEdit, whose dialog fills in the real settings.
#Region " Imports "

Imports Janus.Windows
Imports Janus.Data
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.DatabaseObjects
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Act.UI
#End Region

Partial Public Class GridExFunctions
    ''' <summary>
    ''' Office 2003 look with flat, ungraded colours and empty rows drawn below the data;
    ''' GridExSetDefaultStyle is the Office 2007 variant, which also uses a custom Office colour
    ''' scheme and vertical gradients.
    ''' </summary>
    Public Shared Sub GridExSetDefaultStyleAOS(ByVal mGridEx As Janus.Windows.GridEX.GridEX)
        Try
            'Scrolling
            mGridEx.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
            ' Column headers are switched on explicitly only in this variant;
            ' GridExSetDefaultStyle leaves that property as the grid already has it.
            mGridEx.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            mGridEx.RecordNavigator = False
            mGridEx.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            ' The themed areas are given as a combined integer cast to the flag enum, and the
            ' value differs from the one used in GridExSetDefaultStyle.
            mGridEx.ThemedAreas = CType(1023, Janus.Windows.GridEX.ThemedArea)

            'Default format of headers
            mGridEx.HeaderFormatStyle.BackColor = Color.FromArgb(CType(241, Byte), CType(241, Byte), CType(241, Byte))
            ' Colour and gradient colour are the same grey (241,241,241) and the gradient mode is
            ' None, so headers draw as one flat colour.
            mGridEx.HeaderFormatStyle.BackColorGradient = Color.FromArgb(CType(241, Byte), CType(241, Byte), CType(241, Byte))
            mGridEx.HeaderFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.None
            mGridEx.HeaderFormatStyle.Blend = -1
            mGridEx.HeaderFormatStyle.BlendGradient = -1
            mGridEx.HeaderFormatStyle.ForeColor = Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))

            'VisualStyleAreas
            mGridEx.VisualStyleAreas.CardsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            ' Check boxes keep the OfficeXP style in both style methods, while every other area
            ' follows the grid's main visual style.
            mGridEx.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.OfficeXP
            mGridEx.VisualStyleAreas.ControlBorderStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            mGridEx.VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            mGridEx.VisualStyleAreas.GroupByBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            mGridEx.VisualStyleAreas.GroupRowsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            mGridEx.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            mGridEx.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            mGridEx.VisualStyleAreas.TreeGliphsStyle = Janus.Windows.GridEX.VisualStyle.Office2003

            'Default background color selected items
            mGridEx.SelectedFormatStyle.BackColor = Color.FromArgb(CType(194, Byte), CType(224, Byte), CType(255, Byte))
            ' Selected rows and the focused cell share the same flat light blue (194,224,255), so
            ' the focused cell does not stand out from its selected row.
            mGridEx.SelectedFormatStyle.BackColorGradient = Color.FromArgb(CType(194, Byte), CType(224, Byte), CType(255, Byte))
            mGridEx.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.None
            mGridEx.SelectedFormatStyle.ForeColor = Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(0, Byte))

            'Default style focus cell
            mGridEx.FocusCellFormatStyle.BackColor = Color.FromArgb(CType(194, Byte), CType(224, Byte), CType(255, Byte))
            mGridEx.FocusCellFormatStyle.BackColorGradient = Color.FromArgb(CType(194, Byte), CType(224, Byte), CType(255, Byte))
            mGridEx.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.None
            mGridEx.FocusCellFormatStyle.ForeColor = Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(0, Byte))

            'Default style of filter rows
            mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(CType(201, Byte), CType(217, Byte), CType(238, Byte))
            mGridEx.FilterRowFormatStyle.BackColor = Color.Yellow

            ' These replace the grid's built-in prompt texts in the filter row with fixed English
            ' strings, whatever the user's language.
            mGridEx.BuiltInTexts.Item(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowClickHereToAddAGroup) = "Click here to add a group"
            mGridEx.BuiltInTexts.Item(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowEnterLookupText) = "Enter lookup text on this line, then hit the 'Enter' key"

            ' Group totals are shown only while a group's detail rows are expanded.
            mGridEx.GroupTotals = Janus.Windows.GridEX.GroupTotals.WhenDetailsAreExpanded

            mGridEx.TotalRowFormatStyle.BackColor = Color.FromArgb(CType(200, Byte), CType(216, Byte), CType(235, Byte))

            ' True makes the grid draw empty placeholder rows below the last record;
            ' GridExSetDefaultStyle sets False instead.
            mGridEx.EmptyRows = True
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Office 2007 look used as the standard grid style. Selection and focus are drawn as a
    ''' vertical gradient, and no empty rows are drawn below the data.
    ''' </summary>
    Public Shared Sub GridExSetDefaultStyle(ByVal mGridEx As Janus.Windows.GridEX.GridEX)
        Try
            'Scrolling
            mGridEx.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
            mGridEx.RecordNavigator = False
            mGridEx.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
            ' The themed areas are a combined integer cast to the flag enum, different from the
            ' value used in the Office 2003 variant.
            mGridEx.ThemedAreas = CType(1015, Janus.Windows.GridEX.ThemedArea)


            ' The group-by box uses the same blue-grey (200,216,235) as the total row set below,
            ' so both bands match.
            mGridEx.GroupByBoxFormatStyle.BackColor = Color.FromArgb(CType(200, Byte), CType(216, Byte), CType(235, Byte))

            'Default format of headers
            mGridEx.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
            ' With the Custom colour scheme the Office 2007 chrome is built from this single grey
            ' base colour instead of a preset scheme.
            mGridEx.OfficeCustomColor = Color.FromArgb(CType(190, Byte), CType(190, Byte), CType(190, Byte))
            mGridEx.HeaderFormatStyle.BackColor = Color.FromArgb(CType(241, Byte), CType(241, Byte), CType(241, Byte))
            mGridEx.HeaderFormatStyle.BackColorGradient = Color.FromArgb(CType(235, Byte), CType(235, Byte), CType(235, Byte))
            mGridEx.HeaderFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.None
            mGridEx.HeaderFormatStyle.Blend = -1
            mGridEx.HeaderFormatStyle.BlendGradient = -1
            mGridEx.HeaderFormatStyle.ForeColor = Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))

            'VisualStyleAreas
            mGridEx.VisualStyleAreas.CardsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
            mGridEx.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.OfficeXP
            mGridEx.VisualStyleAreas.ControlBorderStyle = Janus.Windows.GridEX.VisualStyle.Office2007
            mGridEx.VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
            mGridEx.VisualStyleAreas.GroupByBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2007
            mGridEx.VisualStyleAreas.GroupRowsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
            mGridEx.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2007
            mGridEx.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
            mGridEx.VisualStyleAreas.TreeGliphsStyle = Janus.Windows.GridEX.VisualStyle.Office2007

            'Default background color selected items
            mGridEx.SelectedFormatStyle.BackColor = Color.FromArgb(CType(200, Byte), CType(235, Byte), CType(252, Byte))
            mGridEx.SelectedFormatStyle.BackColorGradient = Color.FromArgb(CType(193, Byte), CType(219, Byte), CType(252, Byte))
            ' Selection shades vertically from (200,235,252) at the top to (193,219,252) at the
            ' bottom.
            mGridEx.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical
            mGridEx.SelectedFormatStyle.ForeColor = Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(0, Byte))

            'Default style focus cell
            mGridEx.FocusCellFormatStyle.BackColor = Color.FromArgb(CType(200, Byte), CType(235, Byte), CType(252, Byte))
            mGridEx.FocusCellFormatStyle.BackColorGradient = Color.FromArgb(CType(193, Byte), CType(219, Byte), CType(252, Byte))
            ' The focused cell uses exactly the same gradient as a selected row.
            mGridEx.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical
            mGridEx.FocusCellFormatStyle.ForeColor = Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(0, Byte))

            'Default style of filter rows
            mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(CType(201, Byte), CType(217, Byte), CType(238, Byte))
            mGridEx.FilterRowFormatStyle.BackColor = Color.Yellow

            mGridEx.BuiltInTexts.Item(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowClickHereToAddAGroup) = "Click here to add a group"
            mGridEx.BuiltInTexts.Item(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowEnterLookupText) = "Enter lookup text on this line, then hit the 'Enter' key"

            mGridEx.GroupTotals = Janus.Windows.GridEX.GroupTotals.WhenDetailsAreExpanded

            mGridEx.TotalRowFormatStyle.BackColor = Color.FromArgb(CType(200, Byte), CType(216, Byte), CType(235, Byte))
            ' False here, unlike the Office 2003 variant, so no filler rows are drawn below the
            ' data.
            mGridEx.EmptyRows = False
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Writes the grid's current layout to the file path in LayoutName, replacing any existing
    ''' file. Grids without a root table are skipped, because there is nothing to save and the
    ''' filter condition below could not be read.
    ''' </summary>
    Public Shared Sub GridExSaveLayouts(ByVal LayoutName As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX)
        Try
            If mGridEx.RootTable Is Nothing Then Exit Sub
            Dim ms As IO.FileStream  'Direct copy from GridEx Grid
            Dim fl As Janus.Windows.GridEX.GridEXFilterCondition

            ' The filter condition is read before the save and assigned back afterwards, so
            ' the grid keeps the filter it had when the layout was written, also when the save
            ' fails.
            fl = CType(mGridEx.RootTable.FilterCondition, Janus.Windows.GridEX.GridEXFilterCondition)

            ' The old file is removed first, and FileMode.Create would also truncate a file that
            ' still existed.
            If IO.File.Exists(LayoutName) Then IO.File.Delete(LayoutName)

            ' ReadWrite sharing lets other readers or writers keep the file open while the layout
            ' is written.
            ms = New IO.FileStream(LayoutName, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)

            Try
                ' The stream is closed in Finally so the file handle is released even when
                ' SaveLayoutFile throws, and a later save can then delete the file again.
                mGridEx.SaveLayoutFile(ms)
            Finally
                ms.Close()
                mGridEx.RootTable.FilterCondition = fl
            End Try
            ms = Nothing

        Catch ex As UnauthorizedAccessException
            ' Access-denied errors are shown to the user in a message box; every other error is
            ' only written to the log, with the layout path appended to the tag.
            LogError.MessageBox(ex, "GridExSaveLayouts")
        Catch ex As Exception
            LogError.Write(ex, "GridExSaveLayouts-" & LayoutName)
        End Try
    End Sub
#Region "Column Operations"
    ''' <summary>
    ''' Appends a blank "Untitled" column to the root table and opens the edit dialog on it. The
    ''' column is added before the dialog opens, so it stays in the grid with its placeholder
    ''' settings when the dialog is cancelled; being added first also means column.GridEX is set, so
    ''' GridExColumnEdit can change the table's header lines.
    ''' </summary>
    Public Shared Sub GridExColumnAdd(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal sACTDatabasesTypes As ACTTableName, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal sEntityName As String)

        Try
            Dim col As New Janus.Windows.GridEX.GridEXColumn()
            col.Caption = "Untitled"
            col.DataMember = ""
            ' A GUID string contains no space, so this key can never equal an "Entity Field" key
            ' made by GridExColumnCreate, and the column is never found by that method's key
            ' lookups.
            col.Key = System.Guid.NewGuid.ToString
            ' The TBL_CUSTOM tag marks the column as hand-made rather than created from an ACT
            ' field.
            col.Tag = "TBL_CUSTOM"
            col.ShowInFieldChooser = True
            col.MaxLines = 5
            col.Visible = True
            col.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Value
            GridEx.RootTable.Columns.Add(col)

            GridExColumnEdit(HostApplication, HostFramework, sACTDatabasesTypes, sEntityName, col)
        Catch ex As Exception
            LogError.Write(ex, "GridExColumnAdd")
        End Try
    End Sub
    ''' <summary>
    ''' Adds a new column to the root table copying the caption, binding, tag, visibility, line
    ''' count, grouping interval, compare target and format of columnToDup. Properties not listed,
    ''' such as width, column type, cell style, aggregate and input mask, keep the new column's
    ''' defaults.
    ''' </summary>
    Public Shared Sub GridExColumnDuplicate(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, _
                ByVal sACTDatabasesTypes As ACTTableName, ByVal sEntityName As String, ByVal columnToDup As Janus.Windows.GridEX.GridEXColumn, _
                ByVal GridEx As Janus.Windows.GridEX.GridEX)
        Try
            Dim col As New Janus.Windows.GridEX.GridEXColumn()
            col.Caption = columnToDup.Caption
            col.DataMember = columnToDup.DataMember
            ' A fresh GUID key is used so the copy and the source stay two separate entries when
            ' columns are looked up by key.
            col.Key = System.Guid.NewGuid.ToString
            col.Tag = columnToDup.Tag
            col.ShowInFieldChooser = columnToDup.ShowInFieldChooser
            col.MaxLines = columnToDup.MaxLines
            col.Visible = columnToDup.Visible
            col.DefaultGroupInterval = columnToDup.DefaultGroupInterval
            col.CompareTarget = columnToDup.CompareTarget
            col.FormatString = columnToDup.FormatString
            GridEx.RootTable.Columns.Add(col)

        Catch ex As Exception
            LogError.Write(ex, "GridExColumnDuplicate")
        End Try
    End Sub
    ''' <summary>
    ''' Shows the column-edit dialog preloaded with the column's current values and, only when the
    ''' user confirms with OK, copies each dialog result back onto the column. On Cancel the column
    ''' is left untouched. Errors are logged under the tag "EditColumnsDetails", not the method
    ''' name.
    ''' </summary>
    Public Shared Sub GridExColumnEdit(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal sACTDatabasesTypes As ACTTableName, ByVal sEntityName As String, ByVal column As Janus.Windows.GridEX.GridEXColumn)
        Try
            ' Using disposes the dialog on every path, including when applying a value throws.
            Using frm As New Gallanex.Common.Views.frmSelectColumnEdit(HostApplication, HostFramework, column)
            frm.SetValues(column, sEntityName)
            If frm.ShowDialog() = DialogResult.OK Then

                column.Caption = frm.GetCaption
                column.ColumnType = frm.GetColumnType
                ' Only the browse-button branch sets ButtonDisplayMode; the other branch changes
                ' just the button style and leaves the display mode as it was.
                If frm.getDisplayButton Then
                    column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always
                    column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.BrowseButton
                Else
                    column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoBorders
                End If
                column.DataMember = frm.GetDataMember
                column.CellStyle.BackColor = frm.GetColumColor
                column.TextAlignment = frm.GetTextAlignment
                column.AggregateFunction = frm.GetMathSelection
                ' The header tooltip holds the field chosen for the math function, so it shows
                ' what the aggregate is computed over.
                column.HeaderToolTip = frm.GetMathField
                column.DefaultGroupInterval = frm.GetGroupSelection
                ' Any casing text other than the three listed leaves the column's CharacterCasing
                ' unchanged.
                Select Case frm.GetCasing
                    Case "Lower"
                        column.CharacterCasing = CharacterCasing.Lower
                    Case "Normal"
                        column.CharacterCasing = CharacterCasing.Normal
                    Case "Upper"
                        column.CharacterCasing = CharacterCasing.Upper
                End Select

                column.FormatString = frm.GetFormatString
                ' The same format string is applied to the cells and to the total row, so a total
                ' is formatted like the cells it sums.
                column.TotalFormatString = frm.GetFormatString

                column.InputMask = frm.GetInputMask

                ' HeaderLines belongs to the whole root table, so the multi-line caption value
                ' changes the header height for every column. A column not yet attached to a grid
                ' skips this step.
                If Not column.GridEX Is Nothing Then
                    column.GridEX.RootTable.HeaderLines = frm.GetMultiLineCaptionValue
                End If
                column.MaxLines = frm.GetMultiLineValue
                ' Word wrap is always turned on after an OK, so a MaxLines value above one can
                ' show wrapped text.
                column.WordWrap = True
                column.BoundImageSize = frm.GetBoundImageSize
            End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "EditColumnsDetails")
        End Try
    End Sub
    ''' <summary>
    ''' Overload that never overwrites the caption of a column that already exists.
    ''' </summary>
    Public Shared Function GridExColumnCreate(ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal ACTFieldType As FieldDataType, _
                                            ByVal Entityname As String, ByVal DataMember As String, ByVal AliasName As String, _
                                            ByVal Caption As String, ByVal isVisible As Boolean) As Janus.Windows.GridEX.GridEXColumn
        Return GridExColumnCreate(GridEx, ACTFieldType, Entityname, DataMember, AliasName, Caption, isVisible, False)
    End Function
    ''' <summary>
    ''' Finds the column bound to an ACT field, or appends a new one, and then sets its binding
    ''' type, editor and format for the field's ACT data type. Returns Nothing if any step throws,
    ''' after logging the error. New columns get type-based widths and formats first; existing
    ''' columns keep their width and any non-empty format string.
    ''' </summary>
    Public Shared Function GridExColumnCreate(ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal ACTFieldType As FieldDataType, _
                                                ByVal Entityname As String, ByVal DataMember As String, ByVal AliasName As String, _
                                                ByVal Caption As String, ByVal isVisible As Boolean, ByVal UpdateCaption As Boolean) As Janus.Windows.GridEX.GridEXColumn
        Try
            Dim col As Janus.Windows.GridEX.GridEXColumn
            Dim fieldname As String = String.Empty
            ' The key is the field name prefixed by the entity name and a space unless it already
            ' has that prefix, compared without case. Example: Entityname "Contact" with
            ' DataMember "Company" gives "Contact Company", while DataMember "contact Company" is
            ' kept as is.
            If DataMember.ToUpper.StartsWith(Entityname.ToUpper & " ") Then
                fieldname = DataMember
            Else
                fieldname = Entityname & " " & DataMember
            End If

            Dim blnNewGrid As Boolean = False
            ' blnNewGrid records that the grid had no root table on entry, and later steps set the
            ' image size and Sum aggregates only in that case.
            If GridEx.RootTable Is Nothing Then
                GridEx.RootTable = New Janus.Windows.GridEX.GridEXTable
                blnNewGrid = True
            End If
            col = GridEx.RootTable.Columns.Item(fieldname)
            If col Is Nothing Then
                ' If the field-name key is not found, the alias is tried with the same prefix
                ' rule. Example: Entityname "Contact", DataMember "Company", AliasName "Firm"
                ' looks up "Contact Company" and then "Contact Firm". With no alias the second
                ' lookup repeats the first key.
                If AliasName IsNot Nothing Then
                    If AliasName.ToUpper.StartsWith(Entityname.ToUpper & " ") Then
                        fieldname = AliasName
                    Else
                        fieldname = Entityname & " " & AliasName
                    End If
                Else
                    If DataMember.ToUpper.StartsWith(Entityname.ToUpper & " ") Then
                        fieldname = DataMember
                    Else
                        fieldname = Entityname & " " & DataMember
                    End If
                End If
                col = GridEx.RootTable.Columns.Item(fieldname)

            End If
            ' When neither lookup finds a column, the new column takes the last key built, so with
            ' an alias both its Key and DataMember are the alias form, such as "Contact Firm".
            If col Is Nothing Then
                col = New Janus.Windows.GridEX.GridEXColumn
                ' Inserting at index Count appends the column after all existing ones.
                GridEx.RootTable.Columns.Insert(GridEx.RootTable.Columns.Count, col)
                col.Key = fieldname
                col.ShowInFieldChooser = True
                col.Visible = isVisible
                'set visual properties based on fieldtype
                Select Case ACTFieldType
                    ' This first switch runs only for newly created columns and sets their initial
                    ' width, alignment and format; an existing column keeps the width the user
                    ' gave it.
                    Case Act.Framework.Database.FieldDataType.DateTime, Act.Framework.Database.FieldDataType.Date
                        col.Width = 75
                        col.FormatString = "d"
                    Case Act.Framework.Database.FieldDataType.SmallDatetime
                        col.Width = 100
                        col.FormatString = "d"
                    Case Act.Framework.Database.FieldDataType.Time
                        col.Width = 60
                        col.FormatString = "t"
                    Case Act.Framework.Database.FieldDataType.GUID
                        col.Width = 60
                    Case Act.Framework.Database.FieldDataType.Currency
                        col.Width = 60
                        col.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        col.FormatString = "c"
                        col.TotalFormatString = "c"
                    Case Act.Framework.Database.FieldDataType.Number
                        col.Width = 60
                        col.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        col.FormatString = "G"
                        col.TotalFormatString = "G"
                    Case Act.Framework.Database.FieldDataType.Bit
                        col.Width = 65
                    Case Act.Framework.Database.FieldDataType.UnsignedTinyInt
                        col.Width = 65
                        col.CheckBoxFalseValue = CType(0, Short)
                        col.CheckBoxTrueValue = CType(1, Short)

                    Case Act.Framework.Database.FieldDataType.Image
                        col.ColumnType = Janus.Windows.GridEX.ColumnType.Image
                        col.AllowSort = False
                    Case Else
                        col.Width = 150
                End Select
                ' The 100x70 image size is applied only when this call created the root table, so
                ' image columns added to an existing grid keep the default size.
                If blnNewGrid AndAlso ACTFieldType = Act.Framework.Database.FieldDataType.Image Then
                    col.BoundImageSize = New Size(100, 70)
                End If
                ' Columns for these four relationship fields are hidden even when isVisible is
                ' True; the match is on the exact alias text.
                If AliasName IsNot Nothing Then
                    Select Case AliasName
                        Case "ParentEntityID"
                            col.Visible = False
                        Case "ParentEntityName"
                            col.Visible = False
                        Case "ChildEntityName"
                            col.Visible = False
                        Case "ChildEntityID"
                            col.Visible = False
                    End Select
                End If
                col.Caption = Caption
                col.DataMember = fieldname
            Else
                ' For an existing column the caption changes only on request, and visibility can
                ' only be raised: isVisible False never hides a column the user has shown.
                If UpdateCaption Then
                    col.Caption = Caption
                End If
                col.ShowInFieldChooser = True
                If isVisible Then
                    col.Visible = isVisible
                End If
            End If
            ' The second switch runs for both new and existing columns, so every returned column
            ' is bound and has a data type and editor matching the ACT field type.
            col.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
            Select Case ACTFieldType
                ' These field types are given by numeric value rather than by enum name; all of
                ' them become plain string columns edited in a text box.
                Case CType(1, Act.Framework.Database.FieldDataType), CType(2, Act.Framework.Database.FieldDataType), _
                        CType(3, Act.Framework.Database.FieldDataType), CType(4, Act.Framework.Database.FieldDataType), _
                        CType(17, Act.Framework.Database.FieldDataType)
                    col.DataTypeCode = TypeCode.String
                    col.EditType = Janus.Windows.GridEX.EditType.TextBox
                Case Act.Framework.Database.FieldDataType.MultiSelect
                    col.EditType = Janus.Windows.GridEX.EditType.TextBox
                    col.AllowSort = False
                    col.HasValueList = False
                    col.DataTypeCode = TypeCode.String
                Case Act.Framework.Database.FieldDataType.Flag, Act.Framework.Database.FieldDataType.CodeTable
                    col.ColumnType = Janus.Windows.GridEX.ColumnType.Link
                    col.DataTypeCode = TypeCode.String
                Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateTime
                    col.EditType = Janus.Windows.GridEX.EditType.CalendarCombo
                    col.DataTypeCode = TypeCode.DateTime

                    ' A date format is filled in only when the column has none, so a format
                    ' already chosen in the edit dialog is kept.
                    If col.FormatString.ToString = String.Empty Then
                        col.FormatString = "d"
                    End If
                Case Act.Framework.Database.FieldDataType.SmallDatetime
                    col.EditType = Janus.Windows.GridEX.EditType.CalendarCombo
                    col.DataTypeCode = TypeCode.DateTime
                    If col.FormatString.ToString = String.Empty Then
                        col.FormatString = "d"
                    End If
                Case Act.Framework.Database.FieldDataType.Time
                    col.EditType = Janus.Windows.GridEX.EditType.CalendarCombo
                    col.DataTypeCode = TypeCode.DateTime
                    If col.FormatString.ToString = String.Empty Then
                        col.FormatString = "t"
                    End If
                Case Act.Framework.Database.FieldDataType.Currency
                    col.EditType = Janus.Windows.GridEX.EditType.TextBox
                    ' Alignment, cell format and total format are set together, and only when no
                    ' format exists; an existing custom format also keeps its own alignment.
                    If col.FormatString.ToString = String.Empty Then
                        col.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        col.FormatString = "c"
                        col.TotalFormatString = "c"
                    End If
                    ' Sum is added only for grids created by this call and only when no aggregate
                    ' is set yet, so a total the user removed or changed on an existing grid is
                    ' not restored.
                    If blnNewGrid Then
                        If col.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.None Then
                            col.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                        End If
                    End If

                    col.DataTypeCode = TypeCode.Decimal
                Case Act.Framework.Database.FieldDataType.Number
                    col.EditType = Janus.Windows.GridEX.EditType.TextBox
                    If col.FormatString.ToString = String.Empty Then
                        col.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        col.FormatString = "G"
                        col.TotalFormatString = "G"
                    End If
                    If blnNewGrid Then
                        If col.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.None Then
                            col.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                        End If
                    End If
                    col.DataTypeCode = TypeCode.Decimal
                ' This type is given by its numeric value; it is edited as right-aligned integer
                ' text and gets a Sum total on a new grid.
                Case CType(7, Act.Framework.Database.FieldDataType)
                    col.EditType = Janus.Windows.GridEX.EditType.TextBox
                    col.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    If blnNewGrid Then
                        If col.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.None Then
                            col.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                        End If
                    End If
                    col.DataTypeCode = TypeCode.Int32
                Case Act.Framework.Database.FieldDataType.Bit
                    col.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox
                    ' The edit type is cast from a numeric value instead of being named, the same
                    ' for Bit and UnsignedTinyInt.
                    col.EditType = CType(8, Janus.Windows.GridEX.EditType)
                    col.DataTypeCode = TypeCode.Boolean
                Case Act.Framework.Database.FieldDataType.UnsignedTinyInt
                    col.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox
                    col.EditType = CType(8, Janus.Windows.GridEX.EditType)
                    ' Values 0 and 1 are stored as Short so the check box can map the field's
                    ' numeric values to unchecked and checked.
                    col.CheckBoxFalseValue = CType(0, Short)
                    col.CheckBoxTrueValue = CType(1, Short)
                    col.DataTypeCode = TypeCode.Byte
                Case Act.Framework.Database.FieldDataType.GUID


                Case Act.Framework.Database.FieldDataType.Image
                    col.ColumnType = Janus.Windows.GridEX.ColumnType.Image
                    col.AllowSort = False
            End Select
            Return col
        Catch ex As Exception
            LogError.Write(ex, "ACTData:GridExColumnCreate")
        End Try
        ' Reached only after an exception was logged, so callers must handle a Nothing result.
        Return Nothing
    End Function
#End Region
#Region "Specific Grid Columns"
    Public Shared Sub EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "EditingCell")
        End Try
    End Sub

    Public Shared Sub LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs)
    End Sub


#End Region
End Class
