' Hosts a Janus GridEX list for an owning usrViewGeneric, with a find panel above it and a strip
' of 26 letter labels beside it. Text from the find box goes to FindNow, which builds one OR
' filter over the searchable columns and adds a yellow highlight for each, tagged with a category
' string so ClearTemporaryFormatting can remove them later. A letter click goes to pnl_Click. With
' no grid sort keys it searches the grid rows itself; otherwise it asks the database for the first
' record starting with that letter and maps it to a row of the current list. The constructors
' store the host application, framework and owning view that these handlers read, and only the
' three-argument constructor sets the view.
Imports Act.Framework
Imports Act.UI
Imports Act.Shared.Collections
Imports Act.UI.Support
Imports Act.Framework.CustomEntities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Data
Imports System.Linq

Public Class usrGridExGeneric

    ''' <summary>
    ''' Declared as ActApplication but filled from an Object argument, which relies on implicit
    ''' conversion; the letter search reads ApplicationState.CurrentContactList through it.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Owning view: it supplies the entity names, sort criteria and virtual-mode flags, and it
    ''' handles refresh, lookup and find-panel toggling for this control.
    ''' </summary>
    Private usrViewGeneric As usrViewGeneric
    Private _CurrentGridEXColumn As Janus.Windows.GridEX.GridEXColumn

    ''' <summary>
    ''' Builds the grid without an owning view, so usrViewGeneric stays Nothing and the entity label
    ''' is left as designed.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must follow InitializeComponent, because that is where the GridEX control is created.
        GridExFunctions.GridExSetDefaultStyle(Me.GridEX)

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

    End Sub

    ''' <summary>
    ''' Full constructor: it keeps the owning view and shows that view's entity display name in the
    ''' header label.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, usrViewGeneric As usrViewGeneric)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        GridExFunctions.GridExSetDefaultStyle(Me.GridEX)
        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.usrViewGeneric = usrViewGeneric
        ' SetEntityDisplayName may later replace this text with a ".v" suffix when the view runs
        ' in virtual mode.
        Me.lblEntityDisplayName.Text = Me.usrViewGeneric.EntityDisplayName

    End Sub


    ''' <summary>
    ''' Shows or hides the find panel. The owning view's TogglePanelFind is the other path that
    ''' drives it, through the close button.
    ''' </summary>
    Friend Property uiPanelFindVisibleMode() As Boolean

        Get
            Return Me.pnlFind.Visible
        End Get

        Set(ByVal value As Boolean)

            Me.pnlFind.Visible = value

        End Set

    End Property


    ''' <summary>
    ''' Spreads the 26 letter labels down the strip in proportion to the control height. For
    ''' example, a height of 1300 gives (1300 / 26) * 0.9 = 45, so B sits at 45 and Z at 1125. A is
    ''' pinned at 10 rather than 0.
    ''' </summary>
    Friend Sub AZSpacing()

        Dim SpacingAcross As Integer
        Dim SpacingMultiplier As Integer

        SpacingAcross = Me.Height
        ' Sets a floor of 900 so the letters keep a minimum gap on short controls. At 900 the step
        ' is 34.6 * 0.9 = 31.15, which rounds to 31 on assignment to Integer, placing Z at 775.
        If SpacingAcross < 900 Then SpacingAcross = 900

        SpacingMultiplier = (SpacingAcross / 26) * 0.9
        Me.A.Top = 10
        Me.B.Top = SpacingMultiplier * 1
        Me.C.Top = SpacingMultiplier * 2
        Me.D.Top = SpacingMultiplier * 3
        Me.E.Top = SpacingMultiplier * 4
        Me.F.Top = SpacingMultiplier * 5
        Me.G.Top = SpacingMultiplier * 6
        Me.H.Top = SpacingMultiplier * 7
        Me.I.Top = SpacingMultiplier * 8
        Me.J.Top = SpacingMultiplier * 9
        Me.K.Top = SpacingMultiplier * 10
        Me.L.Top = SpacingMultiplier * 11
        Me.M.Top = SpacingMultiplier * 12
        Me.N.Top = SpacingMultiplier * 13
        Me.O.Top = SpacingMultiplier * 14
        Me.P.Top = SpacingMultiplier * 15
        Me.Q.Top = SpacingMultiplier * 16
        Me.R.Top = SpacingMultiplier * 17
        Me.S.Top = SpacingMultiplier * 18
        Me.T.Top = SpacingMultiplier * 19
        Me.U.Top = SpacingMultiplier * 20
        Me.V.Top = SpacingMultiplier * 21
        Me.W.Top = SpacingMultiplier * 22
        Me.X.Top = SpacingMultiplier * 23
        Me.Y.Top = SpacingMultiplier * 24
        Me.Z.Top = SpacingMultiplier * 25

    End Sub

    ''' <summary>
    ''' Puts ".v" after the display name in virtual mode. Any exception, including one from a
    ''' missing owning view, is logged rather than raised.
    ''' </summary>
    Friend Sub SetEntityDisplayName(ByVal VirtualMode As Boolean)

        Try

            If VirtualMode Then

                Me.lblEntityDisplayName.Text = Me.usrViewGeneric.EntityDisplayName & ".v"

            Else

                Me.lblEntityDisplayName.Text = Me.usrViewGeneric.EntityDisplayName

            End If

        Catch ex As Exception
            LogError.Write(ex, "SetEntityDisplayName")
        End Try

    End Sub

    ''' <summary>
    ''' An empty field name makes FindNow search every visible column.
    ''' </summary>
    Private Sub uibtnFind_Click(sender As System.Object, args As System.EventArgs) Handles uibtnFind.Click

        FindNow("", Me.TextBox1.Text)

    End Sub

    ''' <summary>
    ''' Undoes a search. It empties the box, lowers the override that FindNow raises, drops the
    ''' highlights and then removes the filter. The list is not refreshed here.
    ''' </summary>
    Private Sub uiBtnClear_Click(sender As System.Object, args As System.EventArgs) Handles uiBtnClear.Click

        Me.TextBox1.Text = String.Empty
        Me.usrViewGeneric.VirtualModeOverRide = False
        ClearTemporaryFormatting()
        Me.GridEX.RootTable.FilterCondition = Nothing

    End Sub

    ''' <summary>
    ''' Delegates to the owning view, which decides what "all" means for its entity.
    ''' </summary>
    Private Sub uiBtnLookupAll_Click(sender As System.Object, args As System.EventArgs) Handles uiBtnLookupAll.Click

        Me.usrViewGeneric.LookupAll()

    End Sub

    ''' <summary>
    ''' Removes every highlight that FindNow added. Conditions are matched by the category string,
    ''' which must stay identical to the one FindNow assigns.
    ''' </summary>
    Private Sub ClearTemporaryFormatting()

        Try

            ' Runs backwards so that RemoveAt does not shift entries still to be checked. Going
            ' forward, removing index 1 would move index 2 into slot 1, and that entry would be
            ' skipped.
            For i As Integer = GridEX.RootTable.FormatConditions.Count - 1 To 0 Step -1
                ' Every condition in the collection is read as the derived type that carries the
                ' category. One of another type would raise a cast error, which the Catch logs and
                ' which ends the loop.
                Dim FormatCondition As GridExFunctions.myGridEXFormatCondition = GridEX.RootTable.FormatConditions(i)
                If FormatCondition.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION" Then
                    GridEX.RootTable.FormatConditions.RemoveAt(i)
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "ClearFilterandFormatting")
        End Try

    End Sub

    ''' <summary>
    ''' Enter or Tab in the find box runs the same all-columns search as the Find button.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal args As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Try


            If args.KeyChar = vbCr Or args.KeyChar = vbTab Then

                FindNow("", Me.TextBox1.Text)

            End If

        Catch ex As Exception
            LogError.Write(ex, "ClearFilterandFormatting")
        End Try

    End Sub

    ''' <summary>
    ''' Filters and highlights the grid for val. With an empty fieldname it searches every visible
    ''' column. Otherwise it searches the columns whose DataMember contains fieldname, ignoring
    ''' case, and it stops with a message at the first such column that is hidden. Each column is
    ''' matched by its data type, so a date, number or true/false input only tests columns of the
    ''' matching kind. Text-like columns always get a Contains test. Every added condition is OR-ed
    ''' into a single filter.
    ''' </summary>
    Friend Sub FindNow(fieldname As String, ByVal val As String)

        Try


            ' Earlier highlights are removed before new ones are added, so only the current
            ' search stays highlighted.
            ClearTemporaryFormatting()

            ' An empty search clears the filter after clearing highlights, but unlike Clear it
            ' keeps the box text and the virtual-mode override.
            If val = String.Empty Then GridEX.RootTable.FilterCondition = Nothing : Exit Sub

            ' The cursor is reset after the Try block, so it is restored after a logged exception
            ' as well.
            Cursor.Current = Cursors.WaitCursor

            Dim GridFilter As New Janus.Windows.GridEX.GridEXFilterCondition()

            ' The input is classified once, and each column then checks only the flag that fits
            ' its type. Boolean input is only "true" or "false" in any case, so "TRUE" sets
            ' IsBoolean while "1" does not.
            Dim IsDate As Boolean = Information.IsDate(val)
            Dim IsNumber As Boolean = IsNumeric(val)
            Dim IsBoolean As Boolean = IIf(val.ToString.ToUpper = "TRUE", True, False)
            If Not IsBoolean Then IsBoolean = IIf(val.ToString.ToUpper = "FALSE", True, False)


            For Each GridColumn As Janus.Windows.GridEX.GridEXColumn In GridEX.RootTable.Columns

                Dim blnFind As Boolean = False

                If fieldname = String.Empty Then

                    blnFind = GridColumn.Visible

                Else

                    blnFind = GridColumn.DataMember.ToUpper.Contains(fieldname.ToUpper)
                    If blnFind And GridColumn.Visible = False Then
                        MessageBox.Show("The field '" & fieldname & "' needs to be added to the list view.", "Find", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If

                End If

                If blnFind Then

                    ' Defaults to Text. When a column Tag is set, its ACTFIELDTYPE is read
                    ' late-bound and wins over the .NET type mapping below.
                    Dim fieldDataType As Act.Framework.Database.FieldDataType = Database.FieldDataType.Text

                    If Not GridColumn.Tag Is Nothing Then

                        fieldDataType = GridColumn.Tag.ACTFIELDTYPE

                    Else

                        Select Case GridColumn.DataTypeCode

                            Case TypeCode.Boolean
                                fieldDataType = Database.FieldDataType.TrueFalse
                            Case TypeCode.Byte
                                ' Byte columns are treated as true/false, not as whole numbers.
                                fieldDataType = Database.FieldDataType.TrueFalse
                            Case TypeCode.Char
                                fieldDataType = Database.FieldDataType.Text
                            Case TypeCode.DateTime
                                fieldDataType = Database.FieldDataType.DateTime
                            Case TypeCode.Decimal, TypeCode.Double, TypeCode.Single
                                fieldDataType = Database.FieldDataType.Number
                            Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.SByte, TypeCode.UInt16, TypeCode.UInt32, TypeCode.UInt64
                                ' Any "C" in the format string marks a whole-number column as
                                ' currency. For example, "C2" gives Currency and "N0" gives
                                ' NumericWhole. All three numeric kinds share one branch below, so
                                ' this choice does not change how the column is searched.
                                If GridColumn.FormatString.ToUpper.Contains("C") Then
                                    fieldDataType = Database.FieldDataType.Currency
                                Else
                                    fieldDataType = Database.FieldDataType.NumericWhole
                                End If

                            Case TypeCode.Object
                                ' Undefined matches none of the typed branches, so object columns
                                ' fall through to the text Contains search.
                                fieldDataType = Database.FieldDataType.Undefined
                            Case TypeCode.String
                                fieldDataType = Database.FieldDataType.Text
                            Case Else
                                fieldDataType = Database.FieldDataType.Text

                        End Select

                    End If

                    Select Case fieldDataType

                        ' Matches the whole day of the entered date. An input that parses to
                        ' midnight of day D gives the range D 00:00:00.000 through D 23:59:59.999.
                        ' An input with a time of 14:00 shifts the range to run from 14:00 up to
                        ' 13:59:59.999 the next day.
                        Case Database.FieldDataType.DateTime, Database.FieldDataType.Date, Database.FieldDataType.Time, Database.FieldDataType.DateTimeStamp

                            If IsDate Then

                                Dim GridFilter2 As New Janus.Windows.GridEX.GridEXFilterCondition()
                                ' Each column adds its own condition, OR-ed into GridFilter, so a
                                ' row passes if any searched column matches.
                                GridFilter2 = New Janus.Windows.GridEX.GridEXFilterCondition(GridColumn, Janus.Windows.GridEX.ConditionOperator.Between, CDate(val), CDate(val).AddDays(1).AddMilliseconds(-1))
                                GridFilter.AddCondition(Janus.Windows.GridEX.LogicalOperator.Or, GridFilter2)

                                ' The highlight mirrors the filter condition exactly, so only
                                ' cells satisfying it turn yellow, and TargetColumn points the
                                ' style at that same column.
                                Dim myformatCondition As New GridExFunctions.myGridEXFormatCondition(Color.Black)
                                myformatCondition.Column = GridColumn
                                myformatCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Between
                                myformatCondition.Value1 = CDate(val)
                                myformatCondition.Value2 = CDate(val).AddDays(1).AddMilliseconds(-1)
                                myformatCondition.FormatStyle.BackColor = Color.Yellow
                                myformatCondition.TargetColumn = GridColumn
                                myformatCondition.Enabled = True
                                ' This category string is the only mark ClearTemporaryFormatting
                                ' uses to find these conditions, so both places must keep it
                                ' identical.
                                myformatCondition.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION"
                                GridEX.RootTable.FormatConditions.Add(myformatCondition)

                            End If

                        Case Database.FieldDataType.Currency, Database.FieldDataType.Number, Database.FieldDataType.NumericWhole

                            If IsNumber Then

                                Dim GridFilter2 As New Janus.Windows.GridEX.GridEXFilterCondition()
                                ' Numeric columns use an exact Equal test against the entered
                                ' text, so "5" does not match 50.
                                GridFilter2 = New Janus.Windows.GridEX.GridEXFilterCondition(GridColumn, Janus.Windows.GridEX.ConditionOperator.Equal, val)
                                GridFilter.AddCondition(Janus.Windows.GridEX.LogicalOperator.Or, GridFilter2)

                                Dim myformatCondition As New GridExFunctions.myGridEXFormatCondition(Color.Black)
                                myformatCondition.Column = GridColumn
                                myformatCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Equal
                                myformatCondition.Value1 = val
                                myformatCondition.FormatStyle.BackColor = Color.Yellow
                                myformatCondition.TargetColumn = GridColumn
                                myformatCondition.Enabled = True
                                myformatCondition.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION"
                                GridEX.RootTable.FormatConditions.Add(myformatCondition)

                            End If

                        Case Database.FieldDataType.TrueFalse

                            If IsBoolean Then

                                Dim GridFilter2 As New Janus.Windows.GridEX.GridEXFilterCondition()
                                ' The entered "true" or "false" text is compared directly to the
                                ' column value.
                                GridFilter2 = New Janus.Windows.GridEX.GridEXFilterCondition(GridColumn, Janus.Windows.GridEX.ConditionOperator.Equal, val)
                                GridFilter.AddCondition(Janus.Windows.GridEX.LogicalOperator.Or, GridFilter2)

                                Dim myformatCondition As New GridExFunctions.myGridEXFormatCondition(Color.Black)
                                myformatCondition.Column = GridColumn
                                myformatCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Equal
                                myformatCondition.Value1 = val
                                myformatCondition.FormatStyle.BackColor = Color.Yellow
                                myformatCondition.TargetColumn = GridColumn
                                myformatCondition.Enabled = True
                                myformatCondition.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION"
                                GridEX.RootTable.FormatConditions.Add(myformatCondition)

                            End If

                        ' Text, Undefined and all other types use Contains, with no flag check, so
                        ' numbers and dates typed in the box still match text columns.
                        Case Else


                            Dim GridFilter2 As New Janus.Windows.GridEX.GridEXFilterCondition()
                            GridFilter2 = New Janus.Windows.GridEX.GridEXFilterCondition(GridColumn, Janus.Windows.GridEX.ConditionOperator.Contains, val)
                            GridFilter.AddCondition(Janus.Windows.GridEX.LogicalOperator.Or, GridFilter2)

                            Dim myformatCondition As New GridExFunctions.myGridEXFormatCondition(Color.Black)
                            myformatCondition.Column = GridColumn
                            myformatCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Contains
                            myformatCondition.Value1 = val
                            myformatCondition.FormatStyle.BackColor = Color.Yellow
                            myformatCondition.TargetColumn = GridColumn
                            myformatCondition.Enabled = True
                            myformatCondition.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION"
                            GridEX.RootTable.FormatConditions.Add(myformatCondition)

                    End Select


                End If


            Next

            ' No condition was added because no searched column accepted the input. The message
            ' reflects the first flag that holds, checked in the order number, date, true/false,
            ' then any other input. Since text columns accept anything, the typed messages appear
            ' only when no text-like column was searched.
            If GridFilter.Conditions.Count = 0 Then

                If IsNumber Then

                    MessageBox.Show("No numeric columns to search.        ", "Find", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                ElseIf IsDate Then

                    MessageBox.Show("No date columns to search.            ", "Find", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                ElseIf IsBoolean Then

                    MessageBox.Show("No True/False columns to search.    ", "Find", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                Else

                    MessageBox.Show("No matches                                 ", "Find", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                End If

            Else
                ' Outside virtual mode, the override is raised and the list refreshed before the
                ' filter is assigned, so the filter is applied to the refreshed rows.
                ' uiBtnClear_Click is the place that lowers the override again.
                If Not Me.usrViewGeneric.VirtualMode Then
                    Me.usrViewGeneric.VirtualModeOverRide = True
                    Me.usrViewGeneric.RefreshList()
                    GridEX.RootTable.FilterCondition = GridFilter
                Else
                    GridEX.RootTable.FilterCondition = GridFilter
                End If
            End If


        Catch ex As Exception
            LogError.Write(ex, "uibtnFind_Click")
        End Try

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Showing the letter strip sends it behind sibling controls and recomputes the letter
    ''' positions from the current height. Hiding changes nothing else.
    ''' </summary>
    Friend Property PanelAZVisible() As Boolean

        Get
            Return Me.pnlAZ.Visible
        End Get

        Set(ByVal value As Boolean)

            If value = False Then

                Me.pnlAZ.Visible = False

            Else

                Me.pnlAZ.Visible = True
                Me.pnlAZ.SendToBack()
                Call AZSpacing()

            End If

        End Set

    End Property

    ''' <summary>
    ''' Shared by all 26 letter labels, whose Text is the letter to jump to. With no sort keys on
    ''' the grid it searches the grid rows. Otherwise it queries the database for the first key
    ''' starting with the letter and maps it to an index in the current list.
    ''' </summary>
    Private Sub pnl_Click(sender As Object, args As System.EventArgs) Handles A.Click, B.Click, C.Click, D.Click, E.Click, F.Click, G.Click, H.Click, I.Click, J.Click, K.Click, L.Click, M.Click, N.Click, O.Click, P.Click, Q.Click, R.Click, S.Click, T.Click, U.Click, V.Click, W.Click, X.Click, Y.Click, Z.Click

        Try
            Cursor.Current = Cursors.WaitCursor

            ' In this path the sort column is taken from the first visible column showing an
            ' ascending or descending indicator, and its direction decides which way the letter
            ' steps.
            If GridEX.RootTable.SortKeys.Count = 0 Then

                'Find first column marked as Sorted Ascending or Descending and filter ON that which starts with the letter clicked

                Dim GridAZFilter As Janus.Windows.GridEX.GridEXFilterCondition
                Dim AZSortDescending As Boolean = False

                For Each gridExColumn As Janus.Windows.GridEX.GridEXColumn In Me.usrViewGeneric.usrGridExGeneric.GridEX.RootTable.Columns

                    If gridExColumn.Visible Then

                        If gridExColumn.SortIndicator = Janus.Windows.GridEX.SortIndicator.Ascending Or gridExColumn.SortIndicator = Janus.Windows.GridEX.SortIndicator.Descending Then

                            GridAZFilter = New Janus.Windows.GridEX.GridEXFilterCondition(gridExColumn, Janus.Windows.GridEX.ConditionOperator.BeginsWith, CType(sender, Label).Text)
                            AZSortDescending = (gridExColumn.SortIndicator = Janus.Windows.GridEX.SortIndicator.Descending)
                            Exit For

                        End If

                    End If

                Next

                ' First try with the clicked letter. The loop below steps to neighbouring letters
                ' until a row is found.
                Dim found As Boolean = GridEX.Find(GridAZFilter, 0, 1)

                Dim attempts As Integer = 0

                'Keep increment letter and start again at top until a find occurs

                Do Until found

                    'If sort order is DESCENDING then we need to start with the next Ascii letter in CAPS

                    If AZSortDescending Then

                        ' In descending order the search moves to the previous character code. For
                        ' example, a click on "M" with no M rows tries "L", then "K", and so on.
                        GridAZFilter.Value1 = Chr(Asc(GridAZFilter.Value1) - 1).ToString

                    Else
                        GridAZFilter.Value1 = Chr(Asc(GridAZFilter.Value1) + 1).ToString

                    End If

                    found = GridEX.Find(GridAZFilter, 0, 1)

                    ' If the search has reached the letter at the end of the order and still found
                    ' nothing, the grid jumps to that end. In descending order "A" is last, so it
                    ' jumps to the last row; in ascending order it goes to row 0.
                    If found = False And CType(GridAZFilter.Value1, String) = "A" Then
                        If AZSortDescending Then
                            GridEX.Row = GridEX.RowCount - 1
                            GridEX.EnsureVisible()
                        Else
                            GridEX.Row = 0
                            GridEX.EnsureVisible()
                        End If
                    End If

                    ' In ascending order "Z" sits at the bottom, so a failed "Z" moves to the last
                    ' row. In descending order it moves to the top.
                    If found = False And GridAZFilter.Value1 = "Z" Then
                        If AZSortDescending Then
                            GridEX.Row = 0
                            GridEX.EnsureVisible()
                        Else
                            GridEX.Row = GridEX.RowCount - 1
                            GridEX.EnsureVisible()
                        End If
                    End If

                    attempts = attempts + 1
                    ' Caps the loop at 27 steps, one more than the alphabet, so stepping past the
                    ' letters into other characters ends the search.
                    If attempts = 27 Then Exit Sub
                Loop

                If found And Not GridEX.CurrentRow Is Nothing Then

                    ' Scrolls so that the found row becomes the first visible row, not just
                    ' somewhere in view.
                    GridEX.FirstRow = GridEX.Row

                    GridEX.EnsureVisible()

                End If

                Cursor.Current = Cursors.Default

            Else

                'Virtual datagrid sorting  (SortCriteria maps back to Act Data Object)

                If Not CType(HostApplication.ApplicationState.CurrentContactList, DataList(Of IData)).SortCriteria Is Nothing Then

                    ' The letter is stepped and re-queried below in the direction of the list's
                    ' first sort criterion.
                    Dim newLetter As String = CType(sender, Label).Text        'string to find next char
                    Dim EntityName As String = Me.usrViewGeneric.EntityName.ToUpper()    'main entity
                    Dim EntityDisplayName As String = String.Empty

                    If Not Me.usrViewGeneric.EntitySortCriteria Is Nothing Then

                        ' Only the first sort criterion is used. Its field descriptor type decides
                        ' which table and which alias name the query uses.
                        Dim firstSortCriteria As SortCriteria = CType(Me.usrViewGeneric.EntitySortCriteria(0), Act.Shared.Collections.SortCriteria)

                        If TypeOf (firstSortCriteria.Property) Is CustomEntityFieldDescriptor Then

                            ' When the field's table name contains the view's entity name, the
                            ' field belongs to the main entity, and only the alias is taken.
                            If CType(CType(firstSortCriteria.Property, CustomEntityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName.ToUpper.Contains(EntityName.ToUpper) Then

                                'sort criteria is the main entity
                                If CType(CType(firstSortCriteria.Property, CustomEntityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then

                                    EntityDisplayName = CType(CType(firstSortCriteria.Property, CustomEntityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias

                                End If

                            Else

                                'sort criteria is a child entity
                                If CType(firstSortCriteria.Property, CustomEntityFieldDescriptor).Alias IsNot Nothing Then

                                    ' For a child entity, the table name minus its first five
                                    ' characters becomes the queried table, and its alias becomes
                                    ' the column.
                                    EntityName = CType(CType(firstSortCriteria.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName.ToUpper.Substring(5)
                                    EntityDisplayName = CType(CType(firstSortCriteria.Property, CustomEntityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias

                                End If

                            End If

                        ElseIf TypeOf (firstSortCriteria.Property) Is ContactFieldDescriptor Then

                            If CType(CType(firstSortCriteria.Property, ContactFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then
                                EntityDisplayName = CType(CType(firstSortCriteria.Property, ContactFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                            End If

                        ElseIf TypeOf (firstSortCriteria.Property) Is CompanyFieldDescriptor Then

                            If CType(CType(firstSortCriteria.Property, CompanyFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then
                                EntityDisplayName = CType(CType(firstSortCriteria.Property, CompanyFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                            End If

                        ElseIf TypeOf (firstSortCriteria.Property) Is GroupFieldDescriptor Then

                            If CType(CType(firstSortCriteria.Property, GroupFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then
                                EntityDisplayName = CType(CType(firstSortCriteria.Property, GroupFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                            End If

                        ElseIf TypeOf (firstSortCriteria.Property) Is Act.Framework.Opportunities.OpportunityFieldDescriptor Then

                            If CType(CType(firstSortCriteria.Property, Opportunities.OpportunityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then
                                EntityDisplayName = CType(CType(firstSortCriteria.Property, Opportunities.OpportunityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                            End If

                        ElseIf TypeOf (firstSortCriteria.Property) Is Act.Framework.MutableEntities.MutableEntityFieldDescriptor Then

                            If CType(CType(firstSortCriteria.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then
                                EntityDisplayName = CType(CType(firstSortCriteria.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                            End If

                        Else


                            If CType(CType(firstSortCriteria.Property, ContactFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then

                                EntityDisplayName = CType(CType(firstSortCriteria.Property, CustomEntityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias

                            End If

                        End If

                        ' The query needs both a table name and a column alias. If either is
                        ' empty, for instance because the alias was Nothing, nothing moves.
                        If EntityName = String.Empty Or EntityDisplayName = String.Empty Then
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End If

                        ' The query returns the first record, ordered by the sort column, whose
                        ' value starts with the letter. For example, with entity PROJECT, alias
                        ' Name and letter M it reads: SELECT TOP 1 PROJECTID FROM PROJECT WHERE
                        ' ([Name] LIKE 'M%') ORDER BY [Name].
                        Dim sqlstring = "SELECT TOP 1 " & EntityName & "ID FROM " & EntityName & " WHERE ([" & EntityDisplayName & "] LIKE '" & newLetter & "%') ORDER BY [" & EntityDisplayName & "]"

                        ' A Guid declared as Nothing holds the empty value, so the loop below runs
                        ' at least once.
                        Dim FoundGuid As Guid = Nothing

                        Dim FoundKey As Integer = 0 'Not Found

                        Dim attempts As Integer = 0

                        ' Repeats while the query returns the empty Guid. Any other Guid ends the
                        ' loop, even one that IndexOfKey cannot find in the list.
                        Do While FoundGuid.ToString = "00000000-0000-0000-0000-000000000000"

                            FoundGuid = SQL.GetHighestValue(Me.HostFramework, sqlstring)

                            ' Maps the database key to the row position in the current list. A
                            ' result of -1 means the record is not in the list.
                            FoundKey = CType(Me.HostApplication.ApplicationState.CurrentContactList, DataList(Of IData)).IndexOfKey(FoundGuid)

                            ' An "A" hit is placed at the start of the sort order: the last row
                            ' when descending, the first row when ascending.
                            If FoundKey > -1 And newLetter = "A" Then
                                If CType(Me.HostApplication.ApplicationState.CurrentContactList, DataList(Of IData)).SortCriteria(0).Order = ComponentModel.ListSortDirection.Descending Then
                                    GridEX.Row = GridEX.RowCount - 1
                                    GridEX.EnsureVisible()
                                Else
                                    GridEX.Row = 0
                                    GridEX.EnsureVisible()
                                End If
                            End If

                            If FoundKey > -1 And newLetter = "Z" Then
                                If CType(Me.HostApplication.ApplicationState.CurrentContactList, DataList(Of IData)).SortCriteria(0).Order = ComponentModel.ListSortDirection.Descending Then
                                    GridEX.Row = 0
                                    GridEX.EnsureVisible()
                                Else
                                    GridEX.Row = GridEX.RowCount - 1
                                    GridEX.EnsureVisible()
                                End If
                            End If

                            attempts = attempts + 1
                            ' Same 27-step bound as the in-grid search. It stops once the stepped
                            ' letters run past the alphabet.
                            If attempts = 27 Then Exit Sub

                            ' Steps the letter in the list's sort direction and rebuilds the
                            ' query. After a hit the loop ends, and the stepped letter goes
                            ' unused.
                            If CType(Me.HostApplication.ApplicationState.CurrentContactList, DataList(Of IData)).SortCriteria(0).Order = ComponentModel.ListSortDirection.Descending Then
                                newLetter = Chr(Asc(newLetter) - 1).ToString
                            Else
                                newLetter = Chr(Asc(newLetter) + 1).ToString
                            End If
                            sqlstring = "SELECT TOP 1 " & EntityName & "ID FROM " & EntityName & " WHERE ([" & EntityDisplayName & "] LIKE '" & newLetter & "%') ORDER BY [" & EntityDisplayName & "]"
                        Loop


                        ' Selects the mapped row and scrolls it to the top of the grid.
                        If FoundKey > -1 Then
                            GridEX.Row = FoundKey
                            GridEX.FirstRow = GridEX.Row
                            GridEX.EnsureVisible()
                        End If

                    End If

                End If

            End If

            ' Focus returns to the grid after either search path.
            GridEX.Focus()

        Catch ex As Exception
            LogError.Write(ex, "pnl_Click")
            Cursor.Current = Cursors.Default
        End Try


    End Sub


    ''' <summary>
    ''' A click on the strip background, between letters, jumps to the last row.
    ''' </summary>
    Private Sub pnlAZ_Click(sender As Object, args As System.EventArgs) Handles pnlAZ.Click

        GridEX.Row = GridEX.RowCount - 1
        GridEX.EnsureVisible()

    End Sub

    ''' <summary>
    ''' The owning view decides the find panel's new visibility.
    ''' </summary>
    Private Sub btnCloseFilter_Click(sender As System.Object, args As System.EventArgs) Handles btnCloseFilter.Click

        Me.usrViewGeneric.TogglePanelFind()

    End Sub

End Class
