' Shared helpers for Janus GridEX grids cover styling a grid, saving its layout to a file, adding,
' duplicating and editing columns through a dialog, creating columns keyed by entity-prefixed
' names with settings chosen by ACT field type, and building an SQL ORDER BY clause from the
' grid's sort keys. Adding and duplicating both append a column to the root table first and then
' pass it to GridExColumnEdit, which writes the dialog's values back only when the user confirms
' with OK. GridExColumnCreate returns a column already in the table when one matches, so calling
' it again for the same field updates that column rather than adding a second one. Most methods
' catch their own exceptions and log them with LogError.Write instead of rethrowing. Callers
' therefore get a Nothing return or an unchanged grid rather than an error.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Globals
Imports Gallanex.Common.Classes.ACTData
Imports Act.UI
Imports System.IO
Imports System.Environment
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Act.Framework.ExtensionsClass


Partial Public Class GridExFunctions

    ''' <summary>
    ''' Header cells get a ForwardDiagonal gradient from a light grey to white with Blend 0.
    ''' Selected rows and the focused cell use the same gradient pair with black text, so the focus
    ''' cell does not stand out from the rest of its selected row.
    ''' </summary>
    Public Shared Sub GridExSetDefaultStyle(ByVal mGridEx As Janus.Windows.GridEX.GridEX)

        Try
            If True Then
                mGridEx.VisualStyle = VisualStyle.Standard
                mGridEx.VisualStyleAreas.HeadersStyle = VisualStyle.Office2003
                ' ThemedArea values are bit flags, so Or keeps the default themed areas and adds
                ' the header context menu.
                mGridEx.ThemedAreas = ThemedArea.Default Or ThemedArea.HeaderContextMenu
                With mGridEx
                    .HeaderFormatStyle.BackColor = Color.FromArgb(240, 240, 240)
                    .HeaderFormatStyle.BackColorGradient = Color.White
                    .HeaderFormatStyle.BackgroundGradientMode = BackgroundGradientMode.ForwardDiagonal
                    .HeaderFormatStyle.Blend = 0
                    .HeaderFormatStyle.BlendGradient = 0
                    .HeaderFormatStyle.ForeColor = Color.FromArgb(67, 78, 84)
                    .SelectedFormatStyle.BackColor = Color.FromArgb(200, 235, 252)
                    .SelectedFormatStyle.BackColorGradient = Color.FromArgb(193, 219, 252)
                    .SelectedFormatStyle.BackgroundGradientMode = BackgroundGradientMode.ForwardDiagonal
                    .SelectedFormatStyle.ForeColor = Color.FromArgb(0, 0, 0)
                    .FocusCellFormatStyle.BackColor = Color.FromArgb(200, 235, 252)
                    .FocusCellFormatStyle.BackColorGradient = Color.FromArgb(193, 219, 252)
                    .FocusCellFormatStyle.BackgroundGradientMode = BackgroundGradientMode.ForwardDiagonal
                    .FocusCellFormatStyle.ForeColor = Color.FromArgb(0, 0, 0)
                End With
            Else
                mGridEx.VisualStyle = VisualStyle.Office2007
                mGridEx.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Default
                mGridEx.Office2007CustomColor = Nothing
                mGridEx.VisualStyleAreas.HeadersStyle = VisualStyle.Standard
                mGridEx.HeaderFormatStyle.ForeColor = SystemColors.GrayText
                mGridEx.SelectedFormatStyle.BackColor = SystemColors.Highlight
                mGridEx.SelectedFormatStyle.ForeColor = SystemColors.HighlightText
                mGridEx.FocusCellFormatStyle.BackColor = SystemColors.Highlight
                mGridEx.FocusCellFormatStyle.ForeColor = SystemColors.HighlightText
            End If

            mGridEx.EmptyRows = False


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' LayoutName is used directly as the file path. When the grid has no root table the method
    ''' returns without touching the file. An UnauthorizedAccessException, such as a read-only
    ''' target, is shown to the user as a warning. Any other failure is logged with the path
    ''' appended to the source name.
    ''' </summary>
    Public Shared Sub GridExSaveLayouts(ByVal LayoutName As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX)


        Dim myFileStream As FileStream
        Dim tempFilter As GridEXFilterCondition

        Try
            If mGridEx.RootTable Is Nothing Then Exit Sub
            ' The filter condition is captured before the layout is written and assigned back
            ' afterwards, also when the save fails, so the grid keeps the filter it had before
            ' the save.
            tempFilter = mGridEx.RootTable.FilterCondition
            ' If the delete fails, for example because the file is locked, the exception goes
            ' straight to the outer handlers and no new file is created.
            If File.Exists(LayoutName) Then File.Delete(LayoutName)

            ' FileShare.ReadWrite lets other handles read or write the file while the layout is
            ' being written.
            myFileStream = New FileStream(LayoutName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            Try
                mGridEx.SaveLayoutFile(myFileStream)
            Finally
                ' The Finally block still lets an exception from SaveLayoutFile propagate to the
                ' outer handlers, but only after the stream is closed and the filter is restored.
                myFileStream.Close()
                mGridEx.RootTable.FilterCondition = tempFilter
            End Try
            myFileStream = Nothing

        Catch ex As UnauthorizedAccessException
            MessageBox.Show(ex.Message, "GridExSaveLayouts", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Catch ex As Exception
            LogError.Write(ex, "GridExSaveLayouts" & "-" & LayoutName)
        End Try

    End Sub

    ''' <summary>
    ''' The new column is unbound (empty DataMember) and carries the Tag "TBL_CUSTOM". Its GUID key
    ''' contains no space, while every key built by GridExColumnCreate joins or begins with the
    ''' entity name plus a space, so the two kinds of key cannot clash.
    ''' </summary>
    Public Shared Sub GridExColumnAdd(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, _
                                      ByVal sACTDatabasesTypes As ACTTableName, _
                                      ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal sEntityName As String)

        Dim TempColumn As GridEXColumn

        Try
            TempColumn = New GridEXColumn

            TempColumn.Caption = "Untitled"
            TempColumn.DataMember = ""
            TempColumn.Key = Guid.NewGuid.ToString
            TempColumn.Tag = "TBL_CUSTOM"
            TempColumn.ShowInFieldChooser = True
            TempColumn.MaxLines = 5
            TempColumn.Visible = True
            TempColumn.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Default

            ' The column is added before the dialog opens, so column.GridEX is set when
            ' GridExColumnEdit assigns HeaderLines. The column stays in the grid with its
            ' "Untitled" caption if the user cancels.
            GridEx.RootTable.Columns.Add(TempColumn)

            GridExColumnEdit(HostApplication, HostFramework, sACTDatabasesTypes, sEntityName, TempColumn)

        Catch ex As Exception
            LogError.Write(ex, "GridExColumnAdd")
        End Try

    End Sub

    ''' <summary>
    ''' Only the properties assigned below are copied. Aggregate function, casing, cell colour,
    ''' input mask, column type and width start at their defaults on the copy. A fresh GUID key
    ''' keeps the copy from colliding with the original's key in the column collection.
    ''' </summary>
    Public Shared Sub GridExColumnDuplicate(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, _
                                            ByVal sACTDatabasesTypes As ACTTableName, ByVal sEntityName As String, _
                                            ByVal columnToDup As GridEXColumn, ByVal GridEx As Janus.Windows.GridEX.GridEX)

        Dim TempColumn As GridEXColumn

        Try
            TempColumn = New GridEXColumn

            TempColumn.Caption = columnToDup.Caption
            TempColumn.DataMember = columnToDup.DataMember
            TempColumn.Key = Guid.NewGuid.ToString
            TempColumn.Tag = columnToDup.Tag
            TempColumn.ShowInFieldChooser = columnToDup.ShowInFieldChooser
            TempColumn.MaxLines = columnToDup.MaxLines
            TempColumn.Visible = columnToDup.Visible
            TempColumn.DefaultGroupInterval = columnToDup.DefaultGroupInterval

            TempColumn.CompareTarget = columnToDup.CompareTarget
            TempColumn.FormatString = columnToDup.FormatString

            ' As in GridExColumnAdd, the copy remains in the grid even when the edit dialog is
            ' cancelled.
            GridEx.RootTable.Columns.Add(TempColumn)

            GridExColumnEdit(HostApplication, HostFramework, sACTDatabasesTypes, sEntityName, TempColumn)

        Catch ex As Exception
            LogError.Write(ex, "GridExColumnDuplicate")
        End Try

    End Sub


    ''' <summary>
    ''' SetValues loads the column and entity name into the dialog. Only a DialogResult.OK result
    ''' writes values back, so cancelling leaves the column exactly as it was.
    ''' </summary>
    Public Shared Sub GridExColumnEdit(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, _
                                       ByVal sACTDatabasesTypes As ACTTableName, ByVal sEntityName As String, _
                                       ByVal column As GridEXColumn)

        Dim frmGridSelectcolumnEdit As frmSelectColumnEdit

        Try

            frmGridSelectcolumnEdit = New frmSelectColumnEdit(HostApplication, HostFramework)

            frmGridSelectcolumnEdit.SetValues(column, sEntityName)

            If frmGridSelectcolumnEdit.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                Dim TempType, TempMathSelection As String
                column.Caption = frmGridSelectcolumnEdit.GetCaption
                column.ColumnType = frmGridSelectcolumnEdit.GetColumnType

                If frmGridSelectcolumnEdit.getDisplayButton Then
                    column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.DisplayWhenEditing
                    column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Ellipsis
                Else
                    column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton
                End If
                column.DataMember = frmGridSelectcolumnEdit.GetDataMember

                column.CellStyle.BackColor = frmGridSelectcolumnEdit.GetColumColor
                TempMathSelection = frmGridSelectcolumnEdit.GetMathSelection
                ' The aggregate is matched by exact, case-sensitive name. An unrecognised value
                ' such as "" or "sum" leaves the column's current AggregateFunction unchanged;
                ' "Sum" sets AggregateFunction.Sum.
                Select Case TempMathSelection
                    Case "Average"
                        column.AggregateFunction = AggregateFunction.Average
                    Case "Count"
                        column.AggregateFunction = AggregateFunction.Count
                    Case "Max"
                        column.AggregateFunction = AggregateFunction.Max
                    Case "Min"
                        column.AggregateFunction = AggregateFunction.Min
                    Case "None"
                        column.AggregateFunction = AggregateFunction.None
                    Case "StdDeviation"
                        column.AggregateFunction = AggregateFunction.StdDeviation
                    Case "Sum"
                        column.AggregateFunction = AggregateFunction.Sum
                    Case "ValueCount"
                        column.AggregateFunction = AggregateFunction.ValueCount
                End Select
                column.HeaderToolTip = frmGridSelectcolumnEdit.GetMathField
                column.DefaultGroupInterval = frmGridSelectcolumnEdit.GetGroupSelection
                TempType = frmGridSelectcolumnEdit.GetCasing
                ' The casing text is matched the same way: anything other than "Lower", "Normal"
                ' or "Upper" keeps the existing CharacterCasing.
                Select Case TempType
                    Case "Lower"
                        column.CharacterCasing = Windows.Forms.CharacterCasing.Lower
                    Case "Normal"
                        column.CharacterCasing = Windows.Forms.CharacterCasing.Normal
                    Case "Upper"
                        column.CharacterCasing = Windows.Forms.CharacterCasing.Upper
                End Select
                ' Cells and the total row share one format string, so a format of "c" shows both
                ' the values and their total as currency.
                column.FormatString = frmGridSelectcolumnEdit.GetFormatString
                column.TotalFormatString = frmGridSelectcolumnEdit.GetFormatString
                column.InputMask = frmGridSelectcolumnEdit.GetInputMask
                ' HeaderLines belongs to the root table, so the caption line count chosen for one
                ' column changes the header height for every column.
                If Not column.GridEX Is Nothing Then column.GridEX.RootTable.HeaderLines = frmGridSelectcolumnEdit.GetMultiLineCaptionValue
                column.MaxLines = frmGridSelectcolumnEdit.GetMultiLineValue
                ' WordWrap is switched on after every confirmed edit so the MaxLines value can
                ' take effect.
                column.WordWrap = True
            End If
            frmGridSelectcolumnEdit.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "EditColumnsDetails")
        End Try

    End Sub


    ''' <summary>
    ''' Passes UpdateCaption as False, so a column that already exists keeps its current caption.
    ''' </summary>
    Public Shared Function GridExColumnCreate(ByVal GridEx As Janus.Windows.GridEX.GridEX _
                                              , ByVal ACTFieldType As Act.Framework.Database.FieldDataType _
                                              , ByVal Entityname As String _
                                              , ByVal DataMember As String _
                                              , ByVal AliasName As String _
                                              , ByVal Caption As String _
                                              , ByVal isVisible As Boolean) As GridEXColumn


        Return GridExColumnCreate(GridEx, ACTFieldType, Entityname, DataMember, AliasName, Caption, isVisible, False)

    End Function


    ''' <summary>
    ''' This returns the matching or newly created column, or Nothing if any step throws. Key
    ''' example with Entityname "Contact": if ProperCase(DataMember) is "Company", the key is
    ''' "Contact Company". If it is "Contact Company", that value is kept as it stands.
    ''' </summary>
    Public Shared Function GridExColumnCreate(ByVal GridEx As Janus.Windows.GridEX.GridEX _
                                             , ByVal ACTFieldType As Act.Framework.Database.FieldDataType _
                                             , ByVal Entityname As String _
                                             , ByVal DataMember As String _
                                             , ByVal AliasName As String _
                                             , ByVal Caption As String _
                                             , ByVal isVisible As Boolean _
                                             , ByVal UpdateCaption As Boolean) As GridEXColumn


        Dim column As GridEXColumn
        Dim strColumnName As String
        Dim isNewTable As Boolean

        Try
            strColumnName = String.Empty
            ' The prefix test compares upper-cased text and includes the trailing space. A
            ' DataMember whose proper-cased form is "Contactid" therefore does not count as
            ' prefixed, and becomes "Contact Contactid".
            If Gallanex.Common.Utilities.Strings.ProperCase(DataMember).ToUpper.StartsWith(Entityname.ToUpper & " ") Then
                strColumnName = Gallanex.Common.Utilities.Strings.ProperCase(DataMember)
            Else
                strColumnName = Entityname & " " & Gallanex.Common.Utilities.Strings.ProperCase(DataMember)
            End If

            isNewTable = False
            ' isNewTable is True only when the grid had no root table on entry. The image size and
            ' the default Sum aggregates below are applied only in that case, so columns added to
            ' an existing table do not get them.
            If GridEx.RootTable Is Nothing Then
                GridEx.RootTable = New GridEXTable
                isNewTable = True
            End If

            ' An existing column is looked up by its DataMember-based key first, then by its
            ' AliasName-based key. A new column is only created when neither is found, and it
            ' takes the alias-based key, or the DataMember-based one when there is no alias.
            column = GridEx.RootTable.Columns.Item(strColumnName)
            If column Is Nothing AndAlso Not String.IsNullOrEmpty(AliasName) Then
                If Gallanex.Common.Utilities.Strings.ProperCase(AliasName).ToUpper.StartsWith(Entityname.ToUpper & " ") Then
                    strColumnName = Gallanex.Common.Utilities.Strings.ProperCase(AliasName)
                Else
                    strColumnName = Entityname & " " & Gallanex.Common.Utilities.Strings.ProperCase(AliasName)
                End If

                column = GridEx.RootTable.Columns.Item(strColumnName)
            End If
            If column Is Nothing Then
                column = New GridEXColumn
                GridEx.RootTable.Columns.Add(column)
                column.Key = strColumnName
                column.ShowInFieldChooser = True
                column.Visible = isVisible
                column.Width = 100
                If isNewTable Then
                    If ACTFieldType = FieldDataType.Image Then column.BoundImageSize = New Size(100, 70)
                End If
                ' These alias names are matched exactly and hide the column even when isVisible is
                ' True. The hiding is applied only when the column is first created.
                If Not AliasName Is Nothing Then
                    Select Case AliasName
                        Case "ColorInList"
                            column.Visible = False
                        Case "PositionInList"
                            column.Visible = False
                        Case "PRIVATE"
                            column.Visible = False
                        Case "ParentEntityID"
                            column.Visible = False
                        Case "ParentEntityName"
                            column.Visible = False
                        Case "ChildEntityName"
                            column.Visible = False
                        Case "ChildEntityID"
                            column.Visible = False
                    End Select
                End If
                column.Caption = Caption
                ' DataMember is set to the entity-prefixed key rather than the raw DataMember
                ' argument, so binding looks the field up under the prefixed name.
                column.DataMember = strColumnName
            Else
                ' For a column that already exists, isVisible can show a hidden column but never
                ' hides a visible one. Width, key and DataMember are left as they were.
                If UpdateCaption Then column.Caption = Caption
                column.ShowInFieldChooser = True
                If isVisible Then column.Visible = isVisible
            End If


            ' The field-type settings run for both new and existing columns, so edit type, column
            ' type and AllowSort are reset on every call. Format strings are only filled in when
            ' empty, so a format the user has set is kept.
            Select Case ACTFieldType
                Case FieldDataType.AutoIncrement, FieldDataType.Integer, FieldDataType.Long, FieldDataType.Text, FieldDataType.ListOfSingleSelect, FieldDataType.Reference
                    column.EditType = EditType.NoEdit
                Case FieldDataType.LongTextWithHistory
                    column.EditType = EditType.NoEdit
                    column.AllowSort = False
                Case FieldDataType.Flag, FieldDataType.YesNo
                    column.ColumnType = ColumnType.CheckBox
                Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time
                    column.EditType = EditType.Combo
                    ' "d" is the .NET short date pattern and is applied to Time fields as well.
                    If column.FormatString.ToString = String.Empty Then column.FormatString = "d"
                Case FieldDataType.ListOfMultiSelect
                    column.EditType = EditType.Combo
                Case FieldDataType.Currency
                    column.EditType = EditType.NoEdit
                    If column.FormatString.ToString = String.Empty Then
                        column.TextAlignment = TextAlignment.Far
                        column.FormatString = "c"
                        column.TotalFormatString = "c"
                    End If
                    ' The Sum default is applied only while the table is being built and the
                    ' column has no aggregate yet, so an aggregate the user has chosen is never
                    ' replaced.
                    If isNewTable AndAlso column.AggregateFunction = AggregateFunction.None Then column.AggregateFunction = AggregateFunction.Sum
                Case FieldDataType.Double
                    column.EditType = EditType.NoEdit
                    If column.FormatString.ToString = String.Empty Then
                        column.TextAlignment = TextAlignment.Far
                        column.FormatString = "G"
                        column.TotalFormatString = "G"
                    End If
                    If isNewTable AndAlso column.AggregateFunction = AggregateFunction.None Then column.AggregateFunction = AggregateFunction.Sum
                Case FieldDataType.ArrayList
                    column.EditType = EditType.NoEdit
                    column.TextAlignment = TextAlignment.Far
                    If isNewTable AndAlso column.AggregateFunction = AggregateFunction.None Then column.AggregateFunction = AggregateFunction.Sum
                Case FieldDataType.Binary
                    column.ColumnType = ColumnType.Image
                    column.EditType = EditType.CalendarDropDown
                Case FieldDataType.Image
                    column.ColumnType = ColumnType.LinkLabel
                    column.AllowSort = False
                ' String fields, and any type not listed in this Select, keep only the settings
                ' made above.
                Case FieldDataType.[String]

            End Select
            Return column
        Catch ex As Exception
            LogError.Write(ex, "ACTData:GridExColumnCreate")
        End Try
        ' This is reached only after an exception has been logged.
        Return Nothing

    End Function

    Public Shared Sub EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "EditingCell")
        End Try

    End Sub
    Public Shared Sub LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs)

    End Sub
    ''' <summary>
    ''' The clause is built from at most the first four sort keys, with each DataMember
    ''' bracket-quoted and any "]" doubled. Example: keys "Contact Company" ascending and "Contact
    ''' City" descending give "ORDER BY [Contact Company] ASC ,[Contact City] DESC ". No root table
    ''' or no sort keys returns an empty string. After a logged exception the function ends without
    ''' a Return, so it yields Nothing.
    ''' </summary>
    Public Shared Function OLDGetSQLSortString(ByVal mGrid As Janus.Windows.GridEX.GridEX) As String
        Dim tempstring As String
        Try
            tempstring = String.Empty
            If Not mGrid.RootTable Is Nothing Then
                If mGrid.RootTable.SortKeys.Count = 0 Then Return tempstring
                ' A key whose column has an empty DataMember is skipped. The comma is added only
                ' when text already exists, so skipping the first key leaves no leading comma.
                If mGrid.RootTable.SortKeys.Count >= 1 AndAlso mGrid.RootTable.SortKeys.Item(0).Column.DataMember <> String.Empty Then tempstring += "[" & mGrid.RootTable.SortKeys.Item(0).Column.DataMember.Replace("]", "]]") & "]" & IIf(mGrid.RootTable.SortKeys.Item(0).SortOrder = SortOrder.Ascending, " ASC ", " DESC ")
                If mGrid.RootTable.SortKeys.Count >= 2 AndAlso mGrid.RootTable.SortKeys.Item(1).Column.DataMember <> String.Empty Then tempstring += IIf(tempstring = String.Empty, "", ",") & "[" & mGrid.RootTable.SortKeys.Item(1).Column.DataMember.Replace("]", "]]") & "]" & IIf(mGrid.RootTable.SortKeys.Item(1).SortOrder = SortOrder.Ascending, " ASC ", " DESC ")
                If mGrid.RootTable.SortKeys.Count >= 3 AndAlso mGrid.RootTable.SortKeys.Item(2).Column.DataMember <> String.Empty Then tempstring += IIf(tempstring = String.Empty, "", ",") & "[" & mGrid.RootTable.SortKeys.Item(2).Column.DataMember.Replace("]", "]]") & "]" & IIf(mGrid.RootTable.SortKeys.Item(2).SortOrder = SortOrder.Ascending, " ASC ", " DESC ")
                If mGrid.RootTable.SortKeys.Count >= 4 AndAlso mGrid.RootTable.SortKeys.Item(3).Column.DataMember <> String.Empty Then tempstring += IIf(tempstring = String.Empty, "", ",") & "[" & mGrid.RootTable.SortKeys.Item(3).Column.DataMember.Replace("]", "]]") & "]" & IIf(mGrid.RootTable.SortKeys.Item(3).SortOrder = SortOrder.Ascending, " ASC ", " DESC ")
            End If
            ' IIf returns Object, and the result is converted to String on return.
            Return IIf(tempstring = String.Empty, String.Empty, "ORDER BY " & tempstring)
        Catch ex As Exception
            LogError.Write(ex, "GetSQLSortString")
        End Try

    End Function
End Class
