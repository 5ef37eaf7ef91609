' Builds a bookmark document map from the text bricks of a printed document, and shows a dialog
' describing the report's data and its SQL query. mnu_ShowQuery_ItemClick parses
' Report.QueryString with Active Query Builder using the MSSQL syntax provider, then loads the
' parsed query into the dialog's tree. LoadQueryTree recurses through subqueries,
' LoadUnionGroupTree through union groups, LoadUnionSubQueryTree lays out one node per clause, and
' LoadFromGroupTree walks datasources and joins. Label clicks switch to the preview ribbon page or
' reopen the query dialog, and the script parameters box writes straight into the report.
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports DevExpress.CodeParser
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.XtraPrinting


Partial Public Class frmRun
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Collects every brick with its page, sorts the pairs with BrickPagePairComparer over
    ''' document.Pages, then adds one BookmarkNode per TextBrick. Any exception is logged and not
    ''' raised, so bookmarks added before the failure stay in the map.
    ''' </summary>
    Private Sub CreateDocumentMap(ByVal document As DevExpress.XtraPrinting.Document)
        Try
            Dim brickPagePairs As BrickPagePairCollection = New BrickPagePairCollection()
            Dim enumerator As New DocumentBrickEnumerator(document)
            ' All bricks are gathered before sorting, so the sort sees the full set and not one
            ' page at a time.
            While enumerator.MoveNext()
                brickPagePairs.Add(BrickPagePair.Create(enumerator.Brick, enumerator.Page))
            End While

            ' Sorting before nodes are created fixes the order in which bookmarks appear in the
            ' map.
            brickPagePairs.Sort(New BrickPagePairComparer(document.Pages))
            For Each brickPagePair As DevExpress.XtraPrinting.BrickPagePair In brickPagePairs
                Dim strResult As String = ""


                ' Only TextBricks are mapped; the text becomes the bookmark caption.
                Dim textBrick As DevExpress.XtraPrinting.TextBrick = TryCast(brickPagePair.Brick, DevExpress.XtraPrinting.TextBrick)
                If textBrick Is Nothing Then Continue For
                strResult = textBrick.Text
                ' The node keeps both the brick and its page, which lets the document map navigate
                ' to that spot.
                Dim node As New DevExpress.XtraPrinting.BookmarkNode(strResult, brickPagePair.Brick, brickPagePair.Page)
                document.BookmarkNodes.Add(node)
            Next
        Catch ex As Exception
            LogError.Write(ex, "CreateDocumentMap")
        End Try
    End Sub
    ''' <summary>
    ''' When the report has no SQL text, a tagged text description of its dataset is shown instead.
    ''' The tree is always built from Report.QueryString.
    ''' </summary>
    Private Sub mnu_ShowQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_ShowQuery.ItemClick
        Try
            Me.Validate()
            Dim strQuery As String = Report.QueryString
            ' For example, a ReportDataSet holding two table records separated by
            ' TableInfoClass.delimiterTable gives two DATATABLE blocks, each with name, columns
            ' and filter lines, inside one DATASET block.
            If strQuery = String.Empty Then
                strQuery += "<DATASET>" & vbCr & vbCrLf
                ' Splitting an empty ReportDataSet yields one empty element, so the loop still
                ' runs once.
                Dim datatables() As String = Report.ReportDataSet.Split(New Char() {TableInfoClass.delimiterTable})
                For i As Integer = 0 To datatables.Length - 1


                    strQuery += "<DATATABLE>" & vbCr & vbCrLf
                    Dim strDataTable As New TableInfoClass(datatables(i))

                    strQuery += strDataTable.TableName & vbCr & vbCrLf

                    strQuery += "<DATACOLUMNS>" & vbCr & vbCrLf
                    strQuery += strDataTable.Columns & vbCr & vbCrLf
                    strQuery += "</DATACOLUMNS>" & vbCr & vbCrLf
                    strQuery += "<FILTERSTRING>" & vbCr & vbCrLf
                    strQuery += strDataTable.FilterString & vbCr & vbCrLf
                    strQuery += "</FILTERSTRING>" & vbCr & vbCrLf
                    strQuery += "</DATATABLE>" & vbCr & vbCrLf
                Next
                strQuery += "</DATASET>" & vbCr & vbCrLf
            End If


            Dim sSql As New MSSQLSyntaxProvider
            Dim QueryBuilder1 As New ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder()
            QueryBuilder1.SyntaxProvider = New ActiveDatabaseSoftware.ActiveQueryBuilder.MSSQLSyntaxProvider()
            ' Setting SQL has the builder parse the text into QueryBuilder1.Query, which
            ' LoadQueryTree then walks. Any exception from parsing or tree building is shown in a
            ' message box and logged.
            QueryBuilder1.SQL = Report.QueryString


            Using frm As New frmQueryStats(strQuery)

                ' The returned root node is expanded with all its descendants before the modal
                ' dialog opens. The Using block disposes the form after it closes.
                LoadQueryTree(frm.treeView1.Nodes, QueryBuilder1.Query).ExpandAll()
                frm.ShowDialog()

            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            LogError.Write(ex, "mnu_ShowQuery_ItemClick")
        End Try
    End Sub


    ''' <summary>
    ''' Adds a caption node and fills it with the group's members in order. A nested UnionGroup
    ''' recurses under a "( )" node, and a UnionSubQuery gets a node holding its SQL text, with
    ''' clause nodes as children. Other member types are ignored.
    ''' </summary>
    Private Sub LoadUnionGroupTree(ByVal parent As TreeNodeCollection, ByVal unionItems As UnionGroup, ByVal caption As String)
        Dim parentNode As TreeNode = parent.Add(caption)

        For i As Integer = 0 To unionItems.Count - 1
            If TypeOf unionItems(i) Is UnionGroup Then
                LoadUnionGroupTree(parentNode.Nodes, DirectCast(unionItems(i), UnionGroup), "( )")
            ElseIf TypeOf unionItems(i) Is UnionSubQuery Then
                Dim subQueryPart As UnionSubQuery = DirectCast(unionItems(i), UnionSubQuery)
                Dim unionSubQueryNode As TreeNode = parentNode.Nodes.Add(subQueryPart.GetResultSQL(subQueryPart.SQLContext.SQLBuilderExpressionForServer))
                LoadUnionSubQueryTree(unionSubQueryNode.Nodes, subQueryPart)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds a node captioned with the subquery's Caption. If the query has exactly one
    ''' UnionSubQuery, its clauses sit directly under that node. Otherwise, including an empty
    ''' query, its items go under a "Unions" node. Nested subqueries then recurse as siblings of
    ''' those nodes, and the node is returned so the caller can expand it.
    ''' </summary>
    Private Function LoadQueryTree(ByVal parent As TreeNodeCollection, ByVal q As SubQuery) As TreeNode

        Dim parentNode As TreeNode = parent.Add(q.Caption)
        If q.Count = 1 AndAlso TypeOf q(0) Is UnionSubQuery Then
            LoadUnionSubQueryTree(parentNode.Nodes, DirectCast(q(0), UnionSubQuery))
        Else
            LoadUnionGroupTree(parentNode.Nodes, q, "Unions")
        End If

        For i As Integer = 0 To q.SubQueryCount - 1
            LoadQueryTree(parentNode.Nodes, q.SubQueries(i))
        Next

        Return parentNode

    End Function
    ''' <summary>
    ''' Adds clause nodes in SQL order: Fields, FROM, WHERE, GROUP BY, HAVING, ORDER BY. Fields is
    ''' always added, even when empty. Each other clause appears only when it has content.
    ''' </summary>
    Private Sub LoadUnionSubQueryTree(ByVal parent As TreeNodeCollection, ByVal subQueryPart As UnionSubQuery)

        'building the Select option
        Dim parentNode As TreeNode = parent.Add("Fields")

        Dim criteria As CriteriaList = subQueryPart.CriteriaList


        For i As Integer = 0 To criteria.Count - 1
            Dim item As CriteriaItem
            item = criteria(i)
            ' Only selected items count as fields. An aggregate wraps the expression and an alias
            ' follows after a space: expression Price, aggregate SUM and alias Total give
            ' "SUM(Price) Total".
            If item.Select Then
                Dim ExpressionString As String = item.ExpressionString

                If Not item.Aggregate Is Nothing Then
                    ExpressionString = item.AggregateString + "(" + ExpressionString + ")"
                End If

                If Not String.IsNullOrEmpty(item.AliasString) Then
                    ExpressionString += " " & item.AliasString
                End If
                parentNode.Nodes.Add(ExpressionString)

            End If

        Next
        ' adding the from options
        If subQueryPart.FromClause.Count > 0 Then

            parentNode = parent.Add("FROM")
            LoadFromGroupTree(parentNode.Nodes, DirectCast(subQueryPart.FromClause, DatasourceGroup))

        End If

        'creating the where statement
        Dim whereCriteriaMax As Integer = 0
        ' whereCriteriaMax is the largest condition column count over all items. Each column index
        ' becomes one OR branch whose filled conditions are ANDed, and the same count drives
        ' HAVING below.
        For i As Integer = 0 To criteria.Count - 1
            whereCriteriaMax = Math.Max(criteria(i).ConditionCount, whereCriteriaMax)
        Next


        If whereCriteriaMax > 0 Then

            parentNode = parent.Add("WHERE")

            For whereCriteria As Integer = 0 To whereCriteriaMax - 1

                ' For example, if item A has conditions "> 5" and "= 0" and item B has "< 9" and
                ' "", there are two OR nodes. The first holds "AND A > 5" and "AND B < 9", and the
                ' second holds "AND A = 0". An OR node is added here for every column, even one
                ' with no Where conditions.
                Dim ConditionNode As TreeNode = parentNode.Nodes.Add("OR")


                For i As Integer = 0 To criteria.Count - 1
                    Dim item As CriteriaItem = criteria(i)
                    ' Only Where-type items go here. Having-type conditions in the same column are
                    ' handled in the HAVING section.
                    If item.ConditionType = ConditionType.Where AndAlso Not String.IsNullOrEmpty(item.ConditionStrings(whereCriteria)) Then


                        ConditionNode.Nodes.Add("AND " & item.ExpressionString & " " & item.ConditionStrings(whereCriteria))
                    End If
                Next

            Next

        End If

        'creating the group by clause
        Dim groupBy As Integer = 0
        ' Counting first means the GROUP BY node is only added when at least one item groups.
        For i As Integer = 0 To criteria.Count - 1
            If criteria(i).Grouping Then
                groupBy += 1
            End If
        Next

        If groupBy > 0 Then
            parentNode = parent.Add("GROUP BY")
            For i As Integer = 0 To criteria.Count - 1
                Dim item As CriteriaItem = criteria(i)

                If item.Grouping Then
                    parentNode.Nodes.Add(item.ExpressionString)

                End If
            Next
        End If


        'creating the having clause
        Dim onlyHaving As Integer = 0

        ' Counts filled Having conditions across all columns, only to decide whether a HAVING node
        ' is needed.
        For whereCriteria As Integer = 0 To whereCriteriaMax - 1

            For i As Integer = 0 To criteria.Count - 1
                Dim item As CriteriaItem = criteria(i)
                If item.ConditionType = ConditionType.Having AndAlso Not String.IsNullOrEmpty(item.ConditionStrings(whereCriteria)) Then
                    onlyHaving += 1
                End If
            Next

        Next


        If onlyHaving > 0 Then


            parentNode = parent.Add("HAVING")

            For whereCriteria As Integer = 0 To whereCriteriaMax - 1

                ' The OR node is built detached and attached only once it holds a condition, so
                ' columns without Having conditions leave no node.
                Dim ConditionNode As TreeNode = New TreeNode("OR")


                For i As Integer = 0 To criteria.Count - 1
                    Dim item As CriteriaItem = criteria(i)
                    If item.ConditionType = ConditionType.Having AndAlso Not String.IsNullOrEmpty(item.ConditionStrings(whereCriteria)) Then


                        ConditionNode.Nodes.Add("AND " & item.ExpressionString & " " & item.ConditionStrings(whereCriteria))
                    End If
                Next
                If ConditionNode.Nodes.Count > 0 Then
                    parentNode.Nodes.Add(ConditionNode)
                End If
            Next

        End If

        'creating the order by statement

        Dim orderedItems As New List(Of CriteriaItem)()
        ' Only items with a sort order string are included. They are sorted by SortOrder ascending
        ' to match the ORDER BY sequence, and each is shown as its expression followed by
        ' SortTypeString.
        For i As Integer = 0 To criteria.Count - 1
            If Not String.IsNullOrEmpty(criteria(i).SortOrderString) Then
                orderedItems.Add(criteria(i))
            End If
        Next
        If orderedItems.Count > 0 Then
            orderedItems.Sort(AddressOf CompareOrderByItems)

            parentNode = parent.Add("ORDER BY")

            For i As Integer = 0 To orderedItems.Count - 1
                Dim itemText As String = orderedItems(i).ExpressionString + " " + orderedItems(i).SortTypeString
                parentNode.Nodes.Add(itemText)
            Next

        End If


    End Sub


    ''' <summary>
    ''' Flattens nested datasource groups into one list of SQL texts under parent, then adds a LINKS
    ''' node for this group's joins. Because of the recursion, a nested group's links appear right
    ''' after its own datasources in the same collection.
    ''' </summary>
    Private Sub LoadFromGroupTree(ByVal parent As TreeNodeCollection, ByVal f As DatasourceGroup)
        For i As Integer = 0 To f.Count - 1
            If TypeOf f(i) Is DatasourceGroup Then
                LoadFromGroupTree(parent, DirectCast(f(i), DatasourceGroup))
            Else
                parent.Add((DirectCast(f(i), ControlOwner)).GetResultSQL((DirectCast(f(i), ControlOwner)).SQLContext.SQLBuilderExpressionForServer))
            End If

        Next

        If (TypeOf f Is DatasourceGroup) Then
            ' processing joins

            Dim linkGroup As DatasourceGroup = f
            If linkGroup.LinkCount > 0 Then
                Dim joinGroupNode As TreeNode = parent.Add("LINKS")

                For i As Integer = 0 To linkGroup.LinkCount - 1
                    Dim joinText As String = ""
                    ' Both sides Inner gives INNER JOIN, only the left Inner gives RIGHT JOIN,
                    ' only the right Inner gives LEFT JOIN, and neither gives FULL JOIN. The link
                    ' expression's SQL text follows the join keyword.
                    If linkGroup.Links(i).LeftType = LinkSideType.Inner Then
                        If linkGroup.Links(i).RightType = LinkSideType.Inner Then
                            joinText = "INNER JOIN"
                        Else
                            joinText = "RIGHT JOIN"
                        End If
                    Else
                        If linkGroup.Links(i).RightType = LinkSideType.Inner Then
                            joinText = "LEFT JOIN"
                        Else
                            joinText = "FULL JOIN"
                        End If
                    End If

                    joinText = joinText + " " + linkGroup.Links(i).LinkExpression.SimpleSQL(DirectCast(f, ControlOwner).SQLContext.SQLBuilderExpressionForServer)

                    joinGroupNode.Nodes.Add(joinText)

                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Comparison used by List.Sort: orders by SortOrder ascending and returns 0 on ties. List.Sort
    ''' is not stable, so tied items may change places.
    ''' </summary>
    Private Shared Function CompareOrderByItems(ByVal x As CriteriaItem, ByVal y As CriteriaItem) As Integer
        If x.SortOrder > y.SortOrder Then
            Return 1
        ElseIf x.SortOrder < y.SortOrder Then
            Return -1
        Else
            Return 0
        End If
    End Function

    Private Sub txtScriptParameters_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtScriptParameters.TextChanged
        ' Runs on every edit, so the report always holds the box's current text.
        Report.ScriptParameters = txtScriptParameters.Text

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Clicking the label switches the ribbon to the preview page.
        PrintRibbonController1.RibbonControl.SelectedPage = RibbonPagePreview
    End Sub

    Private Sub RibbonControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmRun_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub lnlCurrentWhereCluase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCurrentWhereClause.Click
        ' Reuses the menu handler, which reads neither of its arguments, so passing Nothing for
        ' both is enough.
        mnu_ShowQuery_ItemClick(Nothing, Nothing)
    End Sub

    Private Sub txtReportFooter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReportFooter.TextChanged

    End Sub

    Private Sub txtReportName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReportName.TextChanged

    End Sub

    Private Sub chkUseCriteriaInFooter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseCriteriaInFooter.CheckedChanged


    End Sub

    Private Sub chkHideDetails_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHideDetails.CheckedChanged


    End Sub
End Class
