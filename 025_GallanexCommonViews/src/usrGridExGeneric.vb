' Hosts a Janus GridEX list for a generic entity view, with a find panel that filters the grid and
' highlights matches, and an A–Z letter panel that jumps to rows by the first letter of the sort
' field. The owning usrViewGeneric supplies the entity names and the virtual-mode flags, and it
' also handles refreshing, lookups and hiding the find panel. FindNow and ClearTemporaryFormatting
' share one convention: every highlight they own is a myGridEXFormatCondition tagged
' "TEMPORARY_HIGHLIGHT_CONDITION", so old highlights are removed before each new search and when
' the search is cleared. Outside virtual mode, a search turns on VirtualModeOverRide and refreshes
' the list before applying its filter, and the Clear button turns the override off again. The
' letter handler searches the grid when it has sort keys; otherwise it queries the database by the
' host contact list's sort field.
Imports Act.Framework
Imports Act.Framework.Database

Imports DevExpress.LookAndFeel
Imports DevExpress.utils
Imports DevExpress.XtraEditors
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data

Public Class usrGridExGeneric

    ''' <summary>
    ''' Typed as Object, so calls such as ApplicationState.CurrentContactList are resolved
    ''' late-bound at run time. Only the letter jump uses it, and only when the grid has no sort
    ''' keys.
    ''' </summary>
    Private HostApplication As Object
    ''' <summary>
    ''' Passed to SQL.GetHighestValue when the letter jump has to look up a record id in the
    ''' database.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' The owning view: this control reads its names and virtual-mode flags, and calls back into it
    ''' for refresh, lookup and toggling the find panel.
    ''' </summary>
    Private usrViewGeneric As usrViewGeneric

    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal usrViewGeneric As usrViewGeneric)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Applied straight after InitializeComponent, because the GridEX it styles is created
        ' there.
        GridExSetDefaultStyle(GridEX)

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.usrViewGeneric = usrViewGeneric
        ' The label starts without the ".v" suffix; only SetEntityDisplayName(True) adds it.
        lblEntityDisplayName.Text = usrViewGeneric.EntityDisplayName
    End Sub

    ''' <summary>
    ''' Reads and writes the find panel's Visible value directly, with no other side effects.
    ''' </summary>
    Friend Property uiPanelFindVisibleMode() As Boolean
        Get
            Return uiPanelFind.Visible
        End Get
        Set(ByVal Value As Boolean)
            uiPanelFind.Visible = Value
        End Set
    End Property

#Region "entity Display Name"

    ''' <summary>
    ''' For a display name "Contacts", passing True shows "Contacts.v". Any exception is logged here
    ''' and not passed on to the caller.
    ''' </summary>
    Friend Sub SetEntityDisplayName(ByVal VirtualMode As Boolean)
        Try
            If VirtualMode Then
                lblEntityDisplayName.Text = usrViewGeneric.EntityDisplayName + ".v"
            Else
                lblEntityDisplayName.Text = usrViewGeneric.EntityDisplayName
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetEntityDisplayName")
        End Try
    End Sub
#End Region

#Region "Find and Highlight"
    ''' <summary>
    ''' Passing an empty field name makes FindNow search every visible column for the text box
    ''' contents.
    ''' </summary>
    Private Sub uibtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnFind.Click

        FindNow("", TextBox1.Text)

    End Sub

    ''' <summary>
    ''' Clearing resets the search box, drops the override a search sets on the view, removes the
    ''' search highlights and removes the grid filter.
    ''' </summary>
    Private Sub uiBtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClear.Click
        TextBox1.Text = String.Empty
        usrViewGeneric.VirtualModeOverRide = False
        ClearTemporaryFormatting()

        ' Only the grid filter is removed; no RefreshList call is made, so the rows loaded under
        ' the override stay until the view refreshes again.
        GridEX.RootTable.FilterCondition = Nothing

    End Sub

    ''' <summary>
    ''' Delegates to the owning view; this control changes nothing itself.
    ''' </summary>
    Private Sub uiBtnLookupAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnLookupAll.Click
        usrViewGeneric.LookupAll()
    End Sub

    ''' <summary>
    ''' Only conditions tagged TEMPORARY_HIGHLIGHT_CONDITION are touched, so other format conditions
    ''' on the grid keep working. Tagged conditions are removed from FormatConditions.
    ''' </summary>
    Private Sub ClearTemporaryFormatting()
        Try

            ' Walks backwards so that RemoveAt does not shift the indexes still to be visited; a
            ' forward walk would skip the entry after each removed one.
            For i As Integer = GridEX.RootTable.FormatConditions.Count - 1 To 0 Step -1
                ' Every condition in the collection is expected to be a myGridEXFormatCondition,
                ' since only that type carries Catagory; any other type raises a cast error, which
                ' is logged and ends the sweep at that index.
                Dim gridexformat As myGridEXFormatCondition = GridEX.RootTable.FormatConditions(i)
                If gridexformat.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION" Then
                    GridEX.RootTable.FormatConditions.RemoveAt(i)
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "ClearFilterandFormatting")
        End Try

    End Sub
   
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Try
            ' Keys.Enter and Keys.Tab have the values 13 and 9, the carriage-return and tab
            ' character codes, so either key runs the same all-columns search as the Find button.
            If (e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab)) Then
                FindNow("", TextBox1.Text)

            End If
        Catch ex As Exception
            LogError.Write(ex, "ClearFilterandFormatting")
        End Try
    End Sub

    ''' <summary>
    ''' Filters the grid to rows matching val and highlights the matching cells in yellow. An empty
    ''' fieldname searches every visible column; otherwise columns whose DataMember contains
    ''' fieldname are searched, ignoring case. Each column's condition is added with
    ''' LogicalOperator.Or, so a row remains when it satisfies any of them.
    ''' </summary>
    Friend Sub FindNow(ByVal fieldname As String, ByVal val As String)
        Try

            ' Earlier highlights are removed first, so an empty search or one with no matching
            ' columns leaves no old yellow cells behind.
            ClearTemporaryFormatting()
            ' An empty value only removes the filter and returns before the wait cursor is set.
            If val = String.Empty Then
                GridEX.RootTable.FilterCondition = Nothing
                Exit Sub
            End If
            '
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Collects one sub-condition per searchable column. Its Conditions.Count at the end
            ' decides between showing a message and applying the filter.
            Dim gridfil As New GridEXFilterCondition

            ' The text is classified once for all columns: for example "42" sets fNumeric, and
            ' "True", "true" or "FALSE" set fBoolean.
            Dim fDate As Boolean = IsDate(val)
            Dim fNumeric As Boolean = IsNumeric(val)
            Dim fBoolean As Boolean = IIf(val.ToString.ToUpper = "TRUE", True, False)
            If Not fBoolean Then
                ' fBoolean is also set for "FALSE", so it means the text is a Boolean literal, not
                ' that it is true.
                fBoolean = IIf(val.ToString.ToUpper = "FALSE", True, False)
            End If

            For Each column As GridEXColumn In GridEX.RootTable.Columns
                Dim typeOK As Boolean = False
                If fieldname = String.Empty Then
                    typeOK = column.Visible
                Else
                    ' The match is case-insensitive and partial: a field name "city" selects a
                    ' column whose DataMember is "BusinessCity".
                    typeOK = column.DataMember.ToUpper.Contains(fieldname.ToUpper)
                    ' A matching hidden column ends the search with a message. Highlights already
                    ' added for earlier columns remain, and no filter is applied.
                    If typeOK And Not column.Visible Then
                        MessageBox.Show("The field '" & fieldname & "' needs to be added to the list view.", "Find", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Exit Sub

                    End If
                End If

                If typeOK Then



                    ' Char is the default, so a column that is not otherwise classified is
                    ' searched as text with Contains.
                    Dim fieldtype As FieldDataType = FieldDataType.Char
                    ' A Tag takes priority over the column's .NET type, and its ACTFIELDTYPE
                    ' member is read late-bound.
                    If column.Tag IsNot Nothing Then
                        Dim acttype As Object = column.Tag
                        fieldtype = acttype.ACTFIELDTYPE
                    Else
                        ' Without a Tag, the column's TypeCode is mapped; Byte is grouped with
                        ' Boolean.
                        Select Case column.DataTypeCode
                            Case TypeCode.Boolean
                                fieldtype = FieldDataType.Boolean
                            Case TypeCode.Byte
                                fieldtype = FieldDataType.Boolean
                            Case TypeCode.Char
                                fieldtype = FieldDataType.Char
                            Case TypeCode.DateTime
                                fieldtype = FieldDataType.DateTime
                            Case TypeCode.Decimal, TypeCode.Double, TypeCode.Single
                                fieldtype = FieldDataType.Decimal
                            Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.UInt16, TypeCode.UInt32, TypeCode.UInt64, TypeCode.SByte
                                ' An integer column whose FormatString contains "C" in either
                                ' case, such as "C2", is classed as Currency. Currency and Number
                                ' then take the same Equal search below.
                                If column.FormatString.ToUpper.Contains("C") Then
                                    fieldtype = FieldDataType.Currency
                                Else
                                    fieldtype = FieldDataType.Number

                                End If
                            ' Object columns become List, which falls to the text search in Case
                            ' Else.
                            Case TypeCode.Object
                                fieldtype = FieldDataType.List
                            Case TypeCode.String
                                fieldtype = FieldDataType.Char
                            Case Else
                                fieldtype = FieldDataType.Char
                        End Select
                    End If
                    Select Case fieldtype
                        ' Date-type columns only take part when the text parses as a date. The
                        ' range runs from the parsed value to one millisecond short of a day
                        ' later, so a date-only entry matches every time on that day.
                        Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.Timestamp
                            If fDate Then
                                Dim gridfil2 As New GridEXFilterCondition
                                gridfil2 = New GridEXFilterCondition(column, ConditionOperator.Between, CDate(val), CDate(val).AddDays(1).AddMilliseconds(-1))

                                gridfil.AddCondition(LogicalOperator.Or, gridfil2)

                                Dim GridEXFormat1 As New myGridEXFormatCondition(Color.Black)
                                GridEXFormat1.Column = column
                                GridEXFormat1.ConditionOperator = ConditionOperator.Between
                                GridEXFormat1.Value1 = CDate(val)
                                GridEXFormat1.Value2 = CDate(val).AddDays(1).AddMilliseconds(-1)
                                GridEXFormat1.FormatStyle.BackColor = Color.Yellow
                                GridEXFormat1.TargetColumn = column
                                GridEXFormat1.Enabled = True
                                ' ClearTemporaryFormatting matches this exact tag, so changing it
                                ' here without changing it there would leave yellow cells behind
                                ' after a search is cleared.
                                GridEXFormat1.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION"
                                GridEX.RootTable.FormatConditions.Add(GridEXFormat1)

                            Else
                                ' No filter or highlight is added for this column, so it does not
                                ' count toward gridfil.Conditions.
                                Continue For
                            End If
                        ' Numeric columns use Equal rather than Contains, so the whole value must
                        ' match: searching 5 does not select a cell holding 15.
                        Case FieldDataType.Number, FieldDataType.Currency, FieldDataType.Decimal
                            If fNumeric Then
                                Dim gridfil2 As New GridEXFilterCondition
                                gridfil2 = New GridEXFilterCondition(column, ConditionOperator.Equal, val)

                                gridfil.AddCondition(LogicalOperator.Or, gridfil2)

                                Dim GridEXFormat1 As New myGridEXFormatCondition(Color.Black)
                                GridEXFormat1.Column = column
                                GridEXFormat1.ConditionOperator = ConditionOperator.Equal
                                GridEXFormat1.Value1 = val
                                GridEXFormat1.FormatStyle.BackColor = Color.Yellow
                                GridEXFormat1.TargetColumn = column
                                GridEXFormat1.Enabled = True
                                GridEXFormat1.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION"
                                GridEX.RootTable.FormatConditions.Add(GridEXFormat1)

                            Else
                                Continue For
                            End If
                        ' Boolean columns only take part when the text is true or false, in any
                        ' case.
                        Case FieldDataType.Boolean
                            If fBoolean Then
                                Dim gridfil2 As New GridEXFilterCondition
                                gridfil2 = New GridEXFilterCondition(column, ConditionOperator.Equal, val)

                                gridfil.AddCondition(LogicalOperator.Or, gridfil2)

                                Dim GridEXFormat1 As New myGridEXFormatCondition(Color.Black)
                                GridEXFormat1.Column = column
                                GridEXFormat1.ConditionOperator = ConditionOperator.Equal
                                GridEXFormat1.Value1 = val
                                GridEXFormat1.FormatStyle.BackColor = Color.Yellow
                                GridEXFormat1.TargetColumn = column
                                GridEXFormat1.Enabled = True
                                GridEXFormat1.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION"
                                GridEX.RootTable.FormatConditions.Add(GridEXFormat1)

                            Else
                                Continue For
                            End If
                        ' All remaining field types, including Char and List, use Contains, so
                        ' "smi" selects "Smith".
                        Case Else
                            Dim gridfil2 As New GridEXFilterCondition
                            gridfil2 = New GridEXFilterCondition(column, ConditionOperator.Contains, val)

                            gridfil.AddCondition(LogicalOperator.Or, gridfil2)

                            Dim GridEXFormat1 As New myGridEXFormatCondition(Color.Black)
                            GridEXFormat1.Column = column
                            GridEXFormat1.ConditionOperator = ConditionOperator.Contains
                            GridEXFormat1.Value1 = val
                            GridEXFormat1.FormatStyle.BackColor = Color.Yellow
                            GridEXFormat1.TargetColumn = column
                            GridEXFormat1.Enabled = True
                            GridEXFormat1.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION"
                            GridEX.RootTable.FormatConditions.Add(GridEXFormat1)

                    End Select


                End If
            Next
            ' An empty condition set means no visible column fitted the text, and the message
            ' names the first kind the text matched, checked numeric, then date, then Boolean. For
            ' example, "42" on a grid showing only date columns gives "No numeric columns to
            ' search". "No matches" therefore means no column was searched, not that no rows
            ' matched.
            If gridfil.Conditions.Count = 0 Then
                If fNumeric Then

                    MessageBox.Show("No numeric columns to search.        ", "Find", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ElseIf fDate Then
                    MessageBox.Show("No date columns to search.            ", "Find", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                ElseIf fBoolean Then
                    MessageBox.Show("No True/False columns to search.    ", "Find", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                Else
                    MessageBox.Show("No matches                                 ", "Find", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                End If
            Else
                ' The override stays True after the search; only the Clear button sets it back to
                ' False.
                If Not usrViewGeneric.VirtualMode Then
                    usrViewGeneric.VirtualModeOverRide = True
                    usrViewGeneric.RefreshList()
                    'Note: virtualmode check to see if the filter should be applied after refresh is disabled
                    'as the refresh sets the filter to name..

                    GridEX.RootTable.FilterCondition = gridfil
                Else
                    ' In virtual mode the filter goes straight onto the grid, with no refresh.
                    GridEX.RootTable.FilterCondition = gridfil

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "uibtnFind_Click")
        End Try
        ' Placed after the Try, so the cursor is also restored after an exception has been logged.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub


    Friend Sub RefreshSlider(ByVal Virtualmode As Boolean)
        Try
            ' In virtual mode the letter panel is hidden and the method returns at once.
            If Virtualmode Then
                pnlAZ.Visible = False
                Exit Sub
            Else
                pnlAZ.Visible = True
            End If

            Dim hasSlider As Boolean = False
            If hasSlider Then
                If GridEX.RootTable.SortKeys.Count = 0 Then


                Else
                    A.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "A"), 0, 1)
                    B.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "B"), 0, 1)
                    C.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "C"), 0, 1)
                    D.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "D"), 0, 1)
                    E.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "E"), 0, 1)
                    F.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "F"), 0, 1)
                    G.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "G"), 0, 1)
                    H.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "H"), 0, 1)
                    I.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "I"), 0, 1)
                    J.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "J"), 0, 1)
                    K.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "K"), 0, 1)
                    L.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "L"), 0, 1)
                    M.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "M"), 0, 1)
                    N.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "N"), 0, 1)
                    O.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "O"), 0, 1)
                    P.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "P"), 0, 1)
                    Q.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "Q"), 0, 1)
                    R.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "R"), 0, 1)
                    S.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "S"), 0, 1)
                    T.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "T"), 0, 1)
                    U.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "U"), 0, 1)
                    V.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "V"), 0, 1)
                    W.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "W"), 0, 1)
                    X.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "X"), 0, 1)
                    Y.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "Y"), 0, 1)
                    Z.Visible = GridEX.Find(New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, "Z"), 0, 1)
                End If
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' One handler for all 26 letter labels, where the clicked label's Text is the starting letter.
    ''' With grid sort keys it searches the loaded rows; otherwise it queries the database.
    ''' </summary>
    Private Sub pnl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Z.Click, Y.Click, X.Click, W.Click, V.Click, U.Click, T.Click, S.Click, R.Click, Q.Click, P.Click, O.Click, J.Click, I.Click, H.Click, G.Click, F.Click, E.Click, D.Click, C.Click, B.Click, A.Click, N.Click, M.Click, L.Click, K.Click
        Try

            If GridEX.RootTable.SortKeys.Count > 0 Then
                Dim GridEXFilter As New GridEXFilterCondition(GridEX.RootTable.SortKeys(0).Column, ConditionOperator.BeginsWith, DirectCast(sender, Label).Text)

                ' Find reports whether a row matched. The code after the loop relies on the
                ' matched row then being GridEX.Row.
                Dim ok As Boolean = GridEX.Find(GridEXFilter, 0, 1)

                Dim count As Integer = 0
                ' Each miss moves to the next letter in the sort direction. For example, in
                ' ascending order a click on "Q" with no Q rows tries "R", then "S".
                Do Until ok
                    If GridEX.RootTable.SortKeys(0).Column.SortOrder = SortOrder.Descending Then
                        GridEXFilter.Value1 = Chr(Asc(GridEXFilter.Value1) - 1).ToString
                    Else
                        GridEXFilter.Value1 = Chr(Asc(GridEXFilter.Value1) + 1).ToString
                    End If

                    ok = GridEX.Find(GridEXFilter, 0, 1)
                    ' When the search runs out at "A" or "Z" with no hit, the grid moves to
                    ' whichever end of the list those letters sort to. In descending order "A"
                    ' sorts last, so the last row is selected.
                    If Not ok And GridEXFilter.Value1 = "A" Then
                        If GridEX.RootTable.SortKeys(0).Column.SortOrder = SortOrder.Descending Then
                            GridEX.Row = GridEX.RowCount - 1
                            GridEX.EnsureVisible()
                        Else
                            GridEX.Row = 0
                            GridEX.EnsureVisible()

                        End If
                    End If
                    If Not ok And GridEXFilter.Value1 = "Z" Then
                        If GridEX.RootTable.SortKeys(0).Column.SortOrder = SortOrder.Descending Then
                            GridEX.Row = 0
                            GridEX.EnsureVisible()

                        Else
                            GridEX.Row = GridEX.RowCount - 1
                            GridEX.EnsureVisible()

                        End If
                    End If
                    count += 1
                    ' Twenty-seven passes, one more than the alphabet, is the only limit on the
                    ' loop when no row is ever found.
                    If count = 27 Then
                        Exit Sub
                    End If
                Loop
                ' The found row becomes the top visible row, not just a row somewhere on screen.
                If ok And Not GridEX.CurrentRow Is Nothing Then
                    GridEX.FirstRow = GridEX.Row
                    GridEX.EnsureVisible()
                End If
            Else

                ' The host's current contact list and its first sort criterion are read late-bound
                ' through HostApplication.
                If HostApplication.ApplicationState.CurrentContactList.SortCriteria IsNot Nothing Then
                    Dim val As String = DirectCast(sender, Label).Text
                    Dim fld As Act.Framework.Contacts.ContactFieldDescriptor = HostApplication.ApplicationState.CurrentContactList.SortCriteria(0).Property

                    Dim tmpid As Guid

                    Dim loc As Integer
                    Dim count As Integer = 0
                    Do While tmpid.ToString = "00000000-0000-0000-0000-000000000000"
                        ' For entity "Contact" the query starts "SELECT TOP 1 CONTACTID FROM
                        ' CONTACT" and asks for the first id whose sort field begins with the
                        ' letter. "]" in the alias and "'" in the letter are doubled so they stay
                        ' inside the bracketed name and the quoted literal.
                        Dim command As String = "SELECT TOP 1 " & usrViewGeneric.EntityName.ToUpper & "ID FROM " & usrViewGeneric.EntityName.ToUpper & _
                                        " WHERE ([" & Replace(fld.Alias, "]", "]]") & "] LIKE '" & Replace(val, "'", "''") & "%') ORDER BY [" & Replace(fld.Alias, "]", "]]") & "]"
                        tmpid = CType(SQL.GetHighestValue(HostFramework, command), Guid)
                        ' IndexOfKey turns the record id into its position in the host list, which
                        ' is then used directly as the grid row. It returns -1 when the id is not
                        ' in the list.
                        loc = HostApplication.ApplicationState.CurrentContactList.IndexOfKey(tmpid)
                        If loc > -1 And val = "A" Then
                            If HostApplication.ApplicationState.CurrentContactList.SortCriteria(0).Order = SortOrder.Descending Then
                                GridEX.Row = GridEX.RowCount - 1
                                GridEX.EnsureVisible()
                            Else
                                GridEX.Row = 0
                                GridEX.EnsureVisible()
                            End If


                        End If
                        If loc > -1 And val = "Z" Then
                            If HostApplication.ApplicationState.CurrentContactList.SortCriteria(0).Order = SortOrder.Descending Then
                                GridEX.Row = 0
                                GridEX.EnsureVisible()
                            Else
                                GridEX.Row = GridEX.RowCount - 1
                                GridEX.EnsureVisible()
                            End If

                        End If
                        count += 1
                        If count = 27 Then
                            Exit Sub
                        End If
                        ' With no match the next pass tries the neighbouring letter in the sort
                        ' direction, as the grid search above does.
                        If HostApplication.ApplicationState.CurrentContactList.SortCriteria(0).Order = SortOrder.Descending Then
                            val = Chr(Asc(val) - 1).ToString
                        Else
                            val = Chr(Asc(val) + 1).ToString
                        End If
                    Loop
                    ' The grid moves only when the record is in the host list, and it then becomes
                    ' the top visible row.
                    If loc > -1 Then

                        GridEX.Row = loc
                        GridEX.FirstRow = GridEX.Row
                        GridEX.EnsureVisible()

                    End If

                End If


            End If
            ' Focus goes back to the grid so keyboard navigation continues from the row just
            ' selected.
            GridEX.Focus()
        Catch ex As Exception
            LogError.Write(ex, "pnl_Click")
        End Try
    End Sub

    ''' <summary>
    ''' A click on the panel itself, between the letters, jumps to the last row.
    ''' </summary>
    Private Sub pnlAZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlAZ.Click
        GridEX.Row = GridEX.RowCount - 1
        GridEX.EnsureVisible()
    End Sub
    Private _CurrentGridEXColumn As GridEXColumn
#End Region

    Private Sub btnCloseFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseFilter.Click
        ' The panel is hidden through the owning view rather than through uiPanelFindVisibleMode,
        ' with the flag passed as the string "FALSE".
        usrViewGeneric.TogglePanelFind("FALSE")
    End Sub

End Class
