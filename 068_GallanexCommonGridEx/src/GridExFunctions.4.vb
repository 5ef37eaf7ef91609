Imports Gallanex
Imports Act.Framework
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Act.Framework.Security
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Act.Framework.Database
Imports Janus.Data
Imports System.Drawing
Imports System.ComponentModel


Partial Public Class GridExFunctions

''' <summary>
''' Attempts to find a matching column in the specified grid. If column exists, it is updated
''' else a new column is created in the rootTable. If the rootTable is null, then a new rootTable is created
''' </summary>
''' <param name="GridEx">The GridEx containing the rootTable to find Columns or create them in</param>
'''	<param name="ACTFieldType"></param>
''' <param name="Entityname">The title of the Entity that this column derives its value from</param>
''' <param name="DataMember">The item's datamember. column.datamember = Entityname + " " + DataMember unless a Alias is provided, in which case that is used for the datamember</param>
''' <param name="AliasName"></param>
''' <param name="Caption">The Text to Display in the Column Header</param>
''' <returns>a GridEXColumn</returns>
''' <remarks>
''' new columns are formatted based on the ActFieldType
''' newly created Columns will have the following properties set with the specified parameters
''' Key - set to {0 + " " + 1} unless a AliasColumn is provided, in which case that is used for the Key
''' showinfieldchooser -set to true
''' Visible = set to isVisible
''' </remarks>
Public Shared Function GridExColumnCreate(ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal ACTFieldType As Act.Framework.Database.FieldDataType, ByVal Entityname As String, ByVal DataMember As String, ByVal AliasName As String, ByVal Caption As String, ByVal isVisible As Boolean, ByVal UpdateCaption As Boolean) As GridEXColumn
Try
Dim strKey As String = String.Empty


' The key comes from DataMember when it already starts with Entityname and a
' space. Otherwise it is Entityname, a space and AliasName, or DataMember when
' no AliasName is supplied. For example,
' Entityname "Contact" with DataMember "Contact Phone" gives "Contact Phone",
' while DataMember "Phone" with AliasName "PHONE1" gives "Contact PHONE1". A
' Nothing DataMember or Entityname throws here, and the Catch below makes the
' function return Nothing.
If DataMember.ToUpper.StartsWith(Entityname.ToUpper & " ") = True Then
	strKey = DataMember
Else
	strKey = Entityname & " " & CStr(IIf(String.IsNullOrEmpty(AliasName) And Entityname <> "", DataMember, AliasName))
End If

' This only triggers when Entityname and AliasName are both empty or Nothing,
' because any non-blank Entityname already fills the key.
If Trim(strKey) = "" Then
	strKey = DataMember
End If

Dim blnNewRootColumn As Boolean = False
' The flag records that the root table was created by this call. Only then are the
' image size and the Sum aggregate applied, so an existing table keeps its own
' settings.
If (GridEx.RootTable Is Nothing) Then
	GridEx.RootTable = New Janus.Windows.GridEX.GridEXTable
	blnNewRootColumn = True
End If

'Is there a matching column by DataMember
Dim mColumn As GridEXColumn = GridEx.RootTable.Columns(strKey)

'Is there a matching column by Key?
If mColumn Is Nothing Then mColumn = GridEx.RootTable.Columns(strKey)

'Create the Column if it doesn't exist
If mColumn Is Nothing Then
	mColumn = New GridEXColumn
	' Inserting at Count appends the column after all existing ones.
	GridEx.RootTable.Columns.Insert(GridEx.RootTable.Columns.Count, mColumn)
	' The key must stay as strKey because later calls find this column by that
	' key, even when DataMember below is set to the alias form.
	mColumn.Key = strKey
	mColumn.ShowInFieldChooser = True
	mColumn.Visible = isVisible
	'style based on datatype
	Select Case ACTFieldType
		Case FieldDataType.Date, FieldDataType.DateTime
			mColumn.Width = 75
			mColumn.FormatString = "d"
		Case FieldDataType.UTCDateTime
			mColumn.Width = 100
			mColumn.FormatString = "d"
		Case FieldDataType.Time
			mColumn.Width = 60
			mColumn.FormatString = "t"
		Case FieldDataType.CodeLookup
			mColumn.Width = 60
		Case FieldDataType.SCurrency
			mColumn.Width = 60
			mColumn.TextAlignment = TextAlignment.Far
			mColumn.FormatString = "c"
			mColumn.TotalFormatString = "c"
		Case FieldDataType.Number
			mColumn.Width = 60
			mColumn.TextAlignment = TextAlignment.Far
			mColumn.FormatString = "G"
			mColumn.TotalFormatString = "G"
		Case FieldDataType.Boolean
			mColumn.Width = 65
		Case FieldDataType.BooleanNull
			mColumn.Width = 65
			' The checkbox reads and writes Short values, with 1 for ticked and 0
			' for clear, rather than Boolean.
			mColumn.CheckBoxFalseValue = CShort(0)
			mColumn.CheckBoxTrueValue = CShort(1)
		Case FieldDataType.Image
			' The Image column type is only set on creation, and the type switch
			' below leaves an existing column's type alone.
			mColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Image
			mColumn.AllowSort = False
		Case Else
			mColumn.Width = 150
	End Select
	'Image columns are weird - need to set a special property if new root table created
	If blnNewRootColumn = True Then
		If ACTFieldType = FieldDataType.Image Then
			' The 100 by 70 bound image size is applied only to a new column in a
			' newly created root table.
			mColumn.BoundImageSize = New System.Drawing.Size(100, 70)
		End If
	End If

	'Caption = DisplayName
	mColumn.Caption = Caption
	' This value is overwritten by the alias branch below whenever AliasName is
	' supplied.
	mColumn.DataMember = strKey

	'AliasName = name of sql column - original design required manual sql manipulation to match dynamic sorting
	'now dynamic sorting uses key to detect sort
	If String.IsNullOrEmpty(AliasName) Then
		mColumn.DataMember = strKey
	Else
		'all items in selection use an alias
		'children of the selection use aliases as well, to prevent datamember conflicts
		If Entityname = String.Empty Then
			' With no entity name the alias is used alone, so no leading space is
			' added.
			mColumn.DataMember = AliasName
		Else
			' For example, Entityname "Contact" with AliasName "PHONE1" gives the
			' DataMember "Contact PHONE1".
			mColumn.DataMember = Entityname & " " & AliasName
		End If

	End If

Else    'column alreayd exists - update
	'Caption = DisplayName
	If UpdateCaption = True Then
		' An existing column keeps its caption unless UpdateCaption is True.
		mColumn.Caption = Caption
	End If

	'AliasName = name of sql column - original design required manual sql manipulation to match dynamic sorting
	'now dynamic sorting uses key to detect sort
	If AliasName Is Nothing = False Then
		'all items in selection use an alias
		'children of the selection use aliases as well, to prevent datamember conflicts
		If AliasName.ToUpper.StartsWith(Entityname.ToUpper & " ") = True Then
			' The alias already carries the entity prefix, so using it unchanged
			' avoids doubling the prefix, as in "Contact Contact Phone".
			mColumn.DataMember = AliasName
		Else
			If Entityname = String.Empty Then
				mColumn.DataMember = AliasName
			Else
				mColumn.DataMember = Entityname & " " & AliasName
			End If

		End If
	Else
		' This follows the same prefix rule as the alias branch, applied to
		' DataMember when no alias is supplied.
		If DataMember.ToUpper.StartsWith(Entityname.ToUpper & " ") = True Then
			mColumn.DataMember = DataMember
		Else
			If Entityname = String.Empty Then
				mColumn.DataMember = DataMember
			Else
				mColumn.DataMember = Entityname & " " & DataMember
			End If
		End If

	End If
	mColumn.ShowInFieldChooser = True
	' A False isVisible never hides an existing column. It only makes a hidden one
	' visible.
	If isVisible = True Then
		mColumn.Visible = isVisible
	End If
End If

' 1.19 26 September 2011.  Added this one line to fix a cursor flashing problem when the col contains alphanumeric data
mColumn.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound

'Set the column's functionality based on its datatype
Select Case ACTFieldType
	' The type settings below run on every call, so they overwrite editor and data
	' type choices made elsewhere on an existing column.
	Case FieldDataType.String, FieldDataType.XMLLng, FieldDataType.XMLScr, FieldDataType.Memo, FieldDataType.StringDB
		mColumn.DataTypeCode = TypeCode.String
		mColumn.EditType = EditType.TextBox
	Case FieldDataType.Hyperlink
		mColumn.EditType = EditType.TextBox
		mColumn.AllowSort = False
		mColumn.HasValueList = False
		mColumn.DataTypeCode = TypeCode.String
	Case FieldDataType.Document, FieldDataType.Binary
		mColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Text
		mColumn.DataTypeCode = TypeCode.String
	Case FieldDataType.Date, FieldDataType.DateTime
		mColumn.EditType = EditType.CalendarCombo
		mColumn.DataTypeCode = TypeCode.DateTime
		' A default format is filled in only when none is set, so a format already
		' chosen on an existing column is kept.
		If mColumn.FormatString.ToString = String.Empty Then
			mColumn.FormatString = "d"
		End If

	Case FieldDataType.UTCDateTime
		mColumn.EditType = EditType.CalendarCombo
		mColumn.DataTypeCode = TypeCode.DateTime
		If mColumn.FormatString.ToString = String.Empty Then
			mColumn.FormatString = "d"
		End If

	Case FieldDataType.Time
		mColumn.EditType = EditType.CalendarCombo
		mColumn.DataTypeCode = TypeCode.DateTime
		If mColumn.FormatString.ToString = String.Empty Then
			mColumn.FormatString = "t"
		End If
	Case FieldDataType.SCurrency
		mColumn.EditType = EditType.TextBox
		' Alignment and total format are reset only together with an empty format
		' string. A column that already has a format keeps its alignment.
		If mColumn.FormatString.ToString = String.Empty Then
			mColumn.TextAlignment = TextAlignment.Far
			mColumn.FormatString = "c"
			mColumn.TotalFormatString = "c"
		End If
		' Sum is added only when the root table was just created and no aggregate
		' is set, so a table that already existed keeps its chosen totals.
		If blnNewRootColumn = True Then
			If mColumn.AggregateFunction = AggregateFunction.None Then
				mColumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
			End If
		End If
		' The data type is set after the format checks and applies on every call,
		' whatever the format.
		mColumn.DataTypeCode = TypeCode.Decimal

	Case FieldDataType.Number
		mColumn.EditType = EditType.TextBox
		If mColumn.FormatString.ToString = String.Empty Then
			mColumn.TextAlignment = TextAlignment.Far
			mColumn.FormatString = "G"
			mColumn.TotalFormatString = "G"
		End If
		If blnNewRootColumn = True Then
			If mColumn.AggregateFunction = AggregateFunction.None Then
				mColumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
			End If
		End If
		mColumn.DataTypeCode = TypeCode.Decimal

	Case FieldDataType.Timer
		mColumn.EditType = EditType.TextBox
		mColumn.TextAlignment = TextAlignment.Far

		If blnNewRootColumn = True Then
			If mColumn.AggregateFunction = AggregateFunction.None Then
				mColumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
			End If
		End If
		' Timer values are typed as Int32 here, and they get no format string.
		mColumn.DataTypeCode = TypeCode.Int32
	Case FieldDataType.Boolean
		mColumn.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox
		mColumn.EditType = EditType.Checkbox
		mColumn.DataTypeCode = TypeCode.Boolean
	Case FieldDataType.BooleanNull
		mColumn.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox
		mColumn.EditType = EditType.Checkbox
		mColumn.CheckBoxFalseValue = CShort(0)
		mColumn.CheckBoxTrueValue = CShort(1)
		' The data type is Byte, while the checkbox values above are Short.
		mColumn.DataTypeCode = TypeCode.Byte
	Case FieldDataType.CodeLookup
		'do nothing
	Case FieldDataType.Image
		mColumn.AllowSort = False

End Select

Return mColumn

Catch ex As Exception
' After logging, the function ends without a Return, so the caller receives
' Nothing and must check for it.
LogError.Write(ex, "ACTData:GridExColumnCreate")
End Try

End Function

''' <summary>
''' Checks for an existing GridEXColumn using a parameter constructed from the XMLStringLng and an entityname. If a column
''' does not exist, this function will add a column to the GridEX.RootTable based in information supplied in additional parameters.
''' If the RootTable is null, then a new RootTable is first created.
''' </summary>
''' <param name="GridEx">GridEx to look for a matching column</param>
'''	<param name="ACTFieldType">This paramter is to be deprecated and will be removed when possible</param>
''' <param name="Entityname">Primary Entityname to be used to construct parameter to look for a matching column</param>
''' <param name="sDisplayName">Caption to be used as the column header if a GridEXColumn is not found</param>
''' <param name="sAliasName">Additional parameters can be supplied using an Alias or a storeName</param>
''' <param name="isVisible">Value of the column's Visible property</param>
''' <returns>GridEXColumn</returns>
''' <remarks>
'''GridEXColumn properties set when a new GridEXColumn is created
'''Key - set to {Entityname + " " + XMLStringlng unless StoreName or AliasName is supplied, in which case StoreName or AliasName is used
'''showinfieldchooser - set to true
'''Visible - set to isVisible
'''DataMember - set to Key if no AliasName is supplied
'''Aliasname - This property is a duplicate of the DataMember and will most likely be removed
'''Caption - Text to be set to column caption if a new column is created. Subsequent Calls to this function with set the Caption to the sDisplayName
'''</remarks>
Public Shared Function GridExColumnCreate(ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal ACTFieldType As Act.Framework.Database.FieldDataType, ByVal Entityname As String, ByVal sDisplayName As String, ByVal sAliasName As String, ByVal isVisible As Boolean) As GridEXColumn
Try
'Column Name Derives from the Display Caption of the column
Dim sColName As String = String.Empty
' The column name is taken from the display name. If the display name lacks the
' entity prefix, the prefix is added in front of the alias, or in front of the
' display name when there is no alias. For example, "Contact" with "Phone" and no
' alias gives "Contact Phone". When the display name already has the prefix, a
' supplied alias is used with no prefix at all.
If sDisplayName.ToUpper.StartsWith(Entityname.ToUpper & " ") = True Then
	sColName = CStr(IIf(sAliasName Is Nothing, sDisplayName, sAliasName))
Else
	sColName = CStr((Entityname & " ") + IIf(sAliasName Is Nothing, sDisplayName, sAliasName))
End If

Dim blnNewRootColumn As Boolean = False
' This works as in the other overload, where Sum and the image size depend on this
' flag.
If (GridEx.RootTable Is Nothing) Then
	GridEx.RootTable = New Janus.Windows.GridEX.GridEXTable
	blnNewRootColumn = True
End If

Dim mColumn As GridEXColumn = GridEx.RootTable.Columns(sColName)
If (mColumn Is Nothing) Then
	mColumn = New GridEXColumn
	GridEx.RootTable.Columns.Insert(GridEx.RootTable.Columns.Count, mColumn)
	mColumn.Key = sColName
	mColumn.ShowInFieldChooser = True
	mColumn.Visible = isVisible
	'style based on datatype
	Select Case ACTFieldType
		Case FieldDataType.Date, FieldDataType.DateTime
			mColumn.Width = 75
			mColumn.FormatString = "d"
		Case FieldDataType.UTCDateTime
			mColumn.Width = 100
			mColumn.FormatString = "d"
		Case FieldDataType.Time
			mColumn.Width = 60
			mColumn.FormatString = "t"
		Case FieldDataType.CodeLookup
			mColumn.Width = 60
		Case FieldDataType.SCurrency
			mColumn.Width = 60
			mColumn.TextAlignment = TextAlignment.Far
			mColumn.FormatString = "c"
			mColumn.TotalFormatString = "c"
		Case FieldDataType.Number
			mColumn.Width = 60
			mColumn.TextAlignment = TextAlignment.Far
			mColumn.FormatString = "G"
			mColumn.TotalFormatString = "G"
		Case FieldDataType.Boolean
			mColumn.Width = 65
		Case FieldDataType.BooleanNull
			mColumn.Width = 65
			mColumn.CheckBoxFalseValue = CShort(0)
			mColumn.CheckBoxTrueValue = CShort(1)
		Case FieldDataType.Image
			mColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Image
			mColumn.AllowSort = False
		Case Else
			mColumn.Width = 150
	End Select
	'Image columns are weird - need to set a special property if new root table created
	If blnNewRootColumn = True Then
		If ACTFieldType = FieldDataType.Image Then
			mColumn.BoundImageSize = New System.Drawing.Size(100, 70)
		End If
	End If

	'AliasName = name of sql column - original design required manual sql manipulation to match dynamic sorting
	'now dynamic sorting uses key to detect sort
	If Not sAliasName Is Nothing Then
		' Parent and child link columns are hidden when they are created. The
		' match is exact and case-sensitive, and an existing column is not
		' re-hidden.
		Select Case sAliasName
			Case "ParentEntityID"
				mColumn.Visible = False
			Case "ParentEntityName"
				mColumn.Visible = False
			Case "ChildEntityName"
				mColumn.Visible = False
			Case "ChildEntityID"
				mColumn.Visible = False
		End Select
	End If

	'Caption = DisplayName
	mColumn.Caption = sDisplayName
	' In this overload DataMember always equals the key.
	mColumn.DataMember = sColName

Else    'column alreayd exists - update
	'Caption = DisplayName
	mColumn.Caption = sDisplayName
	' Unlike the other overload, the caption is always replaced here, and a False
	' isVisible still never hides the column.
	mColumn.ShowInFieldChooser = True
	If isVisible = True Then
		mColumn.Visible = isVisible
	End If

End If

' 1.19 26 September 2011.  Added this one line to fix a cursor flashing problem when the col contains alphanumeric data
mColumn.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound

'Set the column's functionality based on its datatype
Select Case ACTFieldType
	' This type mapping matches the other overload line for line, so a change in
	' one needs the same change in the other.
	Case FieldDataType.String, FieldDataType.XMLLng, FieldDataType.XMLScr, FieldDataType.Memo, FieldDataType.StringDB
		mColumn.DataTypeCode = TypeCode.String
		mColumn.EditType = EditType.TextBox
	Case FieldDataType.Hyperlink
		mColumn.EditType = EditType.TextBox
		mColumn.AllowSort = False
		mColumn.HasValueList = False
		mColumn.DataTypeCode = TypeCode.String
	Case FieldDataType.Document, FieldDataType.Binary
		mColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Text
		mColumn.DataTypeCode = TypeCode.String
	Case FieldDataType.Date, FieldDataType.DateTime
		mColumn.EditType = EditType.CalendarCombo
		mColumn.DataTypeCode = TypeCode.DateTime
		If mColumn.FormatString.ToString = String.Empty Then
			mColumn.FormatString = "d"
		End If

	Case FieldDataType.UTCDateTime
		mColumn.EditType = EditType.CalendarCombo
		mColumn.DataTypeCode = TypeCode.DateTime
		If mColumn.FormatString.ToString = String.Empty Then
			mColumn.FormatString = "d"
		End If

	Case FieldDataType.Time
		mColumn.EditType = EditType.CalendarCombo
		mColumn.DataTypeCode = TypeCode.DateTime
		If mColumn.FormatString.ToString = String.Empty Then
			mColumn.FormatString = "t"
		End If
	Case FieldDataType.SCurrency
		mColumn.EditType = EditType.TextBox
		If mColumn.FormatString.ToString = String.Empty Then
			mColumn.TextAlignment = TextAlignment.Far
			mColumn.FormatString = "c"
			mColumn.TotalFormatString = "c"
		End If
		If blnNewRootColumn = True Then
			If mColumn.AggregateFunction = AggregateFunction.None Then
				mColumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
			End If
		End If
		mColumn.DataTypeCode = TypeCode.Decimal

	Case FieldDataType.Number
		mColumn.EditType = EditType.TextBox
		If mColumn.FormatString.ToString = String.Empty Then
			mColumn.TextAlignment = TextAlignment.Far
			mColumn.FormatString = "G"
			mColumn.TotalFormatString = "G"
		End If
		If blnNewRootColumn = True Then
			If mColumn.AggregateFunction = AggregateFunction.None Then
				mColumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
			End If
		End If
		mColumn.DataTypeCode = TypeCode.Decimal

	Case FieldDataType.Timer
		mColumn.EditType = EditType.TextBox
		mColumn.TextAlignment = TextAlignment.Far

		If blnNewRootColumn = True Then
			If mColumn.AggregateFunction = AggregateFunction.None Then
				mColumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
			End If
		End If
		mColumn.DataTypeCode = TypeCode.Int32
	Case FieldDataType.Boolean
		mColumn.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox
		mColumn.EditType = EditType.Checkbox
		mColumn.DataTypeCode = TypeCode.Boolean
	Case FieldDataType.BooleanNull
		mColumn.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox
		mColumn.EditType = EditType.Checkbox
		mColumn.CheckBoxFalseValue = CShort(0)
		mColumn.CheckBoxTrueValue = CShort(1)
		mColumn.DataTypeCode = TypeCode.Byte
	Case FieldDataType.CodeLookup
		'do nothing
	Case FieldDataType.Image
		mColumn.AllowSort = False

End Select

Return mColumn

Catch ex As Exception
LogError.Write(ex, "ACTData:GridExColumnCreate")
End Try

End Function


''' <summary>
''' Placeholder handler for cell editing.
''' </summary>
''' <param name="sender">Calling Object</param>
''' <param name="e">Event Arguments</param>
''' <remarks>Not currently used.</remarks>
Public Shared Sub EditingCell(ByVal sender As Object, ByVal e As EditingCellEventArgs)
' The Try block is empty, so the handler does nothing.
Try
Catch ex As Exception
LogError.Write(ex, "EditingCell")
End Try
End Sub

''' <summary>
''' Placeholder handler for link clicks.
''' </summary>
''' <param name="sender">Calling Object</param>
''' <param name="e">Event Arguments</param>
''' <remarks>Not Currently Used</remarks>
Public Shared Sub LinkClicked(ByVal sender As Object, ByVal e As EditingCellEventArgs)
End Sub

''' <summary>
''' Obsolete Function to create an ORDER BY Clause from the GridEx's Sort Criteria
''' </summary>
''' <param name="mGrid">GridEx to return a sort criteria from</param>
''' <returns>SQL order by string</returns>
Public Shared Function OLDGetSQLSortString(ByVal mGrid As Janus.Windows.GridEX.GridEX) As String
' The clause lists at most the first four sort keys, and a key whose column has an
' empty DataMember is left out.
Try
Dim template As String = String.Empty
If (mGrid.RootTable IsNot Nothing) Then
	' A grid with no sort keys, or with no root table, yields an empty string
	' rather than a bare "ORDER BY".
	If mGrid.RootTable.SortKeys.Count = 0 Then
		Return template
	End If
	If (mGrid.RootTable.SortKeys.Count >= 1) Then
		If mGrid.RootTable.SortKeys.Item(0).Column.DataMember <> String.Empty Then
			' Each DataMember is wrapped in brackets so names with spaces stay one
			' identifier. For example, "Contact Name" ascending then "Contact
			' Date" descending gives "ORDER BY [Contact Name] ASC ,[Contact Date]
			' DESC ".
			template += "[" & mGrid.RootTable.SortKeys.Item(0).Column.DataMember & "]" + CStr(IIf(mGrid.RootTable.SortKeys.Item(0).SortOrder = SortOrder.Ascending, " ASC ", " DESC "))
		End If
	End If
	If (mGrid.RootTable.SortKeys.Count >= 2) Then
		If mGrid.RootTable.SortKeys.Item(1).Column.DataMember <> String.Empty Then
			template += CStr(IIf(template = String.Empty, "", ",")) & "[" & mGrid.RootTable.SortKeys.Item(1).Column.DataMember & "]" + CStr(IIf(mGrid.RootTable.SortKeys.Item(1).SortOrder = SortOrder.Ascending, " ASC ", " DESC "))
		End If
	End If
	If (mGrid.RootTable.SortKeys.Count >= 3) Then
		If mGrid.RootTable.SortKeys.Item(2).Column.DataMember <> String.Empty Then
			template += CStr(IIf(template = String.Empty, "", ",")) & "[" & mGrid.RootTable.SortKeys.Item(2).Column.DataMember & "]" + CStr(IIf(mGrid.RootTable.SortKeys.Item(2).SortOrder = SortOrder.Ascending, " ASC ", " DESC "))
		End If
	End If
	If (mGrid.RootTable.SortKeys.Count >= 4) Then
		If mGrid.RootTable.SortKeys.Item(3).Column.DataMember <> String.Empty Then
			template += CStr(IIf(template = String.Empty, "", ",")) & "[" & mGrid.RootTable.SortKeys.Item(3).Column.DataMember & "]" + CStr(IIf(mGrid.RootTable.SortKeys.Item(3).SortOrder = SortOrder.Ascending, " ASC ", " DESC "))
		End If
	End If
End If
' The "ORDER BY" prefix is added only when at least one key was written.
Return CStr(IIf(template = String.Empty, String.Empty, "ORDER BY " & template))
Catch ex As Exception
' On an exception this is logged and the function returns Nothing, not an empty
' string.
LogError.Write(ex, "GetSQLSortString")
End Try

End Function


End Class
