' Runs a saved report layout through the DevExpress printing tools and shows the report's query as
' a tree. PrintReport reloads the layout file into a new report each time and copies the data set,
' query, filter editor and script parameters from the form's Report object. Depending on the
' method string, it then prints, previews, restores the filter panels or does nothing, and may
' write the layout back to the file. The query viewer parses Report.QueryString with
' ActiveQueryBuilder and fills a TreeView with clause nodes. LoadQueryTree, LoadUnionGroupTree,
' LoadUnionSubQueryTree and LoadFromGroupTree call one another recursively to build that tree.
Option Strict Off

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting.CustomControls
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports
Imports ActiveDatabaseSoftware.ActiveQueryBuilder

Partial Public Class frmRun
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Path of the layout file; PrintReport loads every new report from it and, when criteria are
    ''' saved, overwrites the same file.
    ''' </summary>
    Private RepxFileName As String
    Private CurrentConnectionString As String
    Private CurrentDatabase As String


    ''' <summary>
    ''' Trial mode stamps a watermark on each printed report; any other mode strips that watermark
    ''' if the layout carries it.
    ''' </summary>
    Private ProductMode As GallanexEnumorators.ProductMode

    Friend WithEvents PrintRibbonController1 As DevExpress.XtraPrinting.Preview.PrintRibbonController
    Friend WithEvents mnu_Print As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    ''' <summary>
    ''' Holds the usrListDataTables filter controls; hidden while a preview is shown and shown again
    ''' when the preview closes.
    ''' </summary>
    Friend WithEvents uiPanelFilterContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    ''' <summary>
    ''' Shows the generated preview pages; visible only between the PrintPreview and
    ''' PrintPreviewClose calls.
    ''' </summary>
    Friend WithEvents PrintControl1 As DevExpress.XtraPrinting.Control.PrintControl

    ''' <summary>
    ''' Builds a fresh report for each call, so nothing set on an earlier RepX carries over unless
    ''' it was saved to the layout file at the end of a previous call.
    ''' </summary>
    Private Sub PrintReport(ByVal PrintMethod As String)
        Try


            Cursor.Current = Cursors.WaitCursor

            Dim RepX As New XtraReportACT
            RepX.LoadLayout(Me.RepxFileName)

            RepX.ReportPath = Me.RepxFileName
            RepX.CurrentDatabase = Me.CurrentDatabase
            RepX.Bands(BandKind.Detail).Visible = Not Me.chkHideDetails.Checked
            RepX.CurrentConnectionString = CurrentConnectionString
            ' The search is case-sensitive and needs the trailing space. When the query already
            ' has "WHERE ", the filter panels are left alone. Otherwise each usrListDataTables
            ' control whose report path matches Report gets UpdateFilters, and all other controls
            ' are skipped.
            If Report.QueryString.LastIndexOf("WHERE ") > -1 Then
            Else


                For Each ctrl As System.Windows.Forms.Control In Me.uiPanelFilterContainer.Controls
                    If TypeOf ctrl Is usrListDataTables Then
                        If DirectCast(ctrl, usrListDataTables).Report.ReportPath = Report.ReportPath Then
                            DirectCast(ctrl, usrListDataTables).UpdateFilters()
                        End If
                    Else
                        Continue For
                    End If


                Next

            End If

            Cursor.Current = Cursors.WaitCursor

            ' These are copied after the filter refresh, so whatever it changed on Report reaches
            ' RepX.
            RepX.ReportDataSet = Report.ReportDataSet
            RepX.QueryString = Report.QueryString
            RepX.QueryFilterEditor = Report.QueryFilterEditor
            RepX.ScriptParameters = Me.txtScriptParameters.Text
            Dim printTool As New ReportPrintTool(RepX)

            ' The handler is attached only around the Select below and removed right after it, so
            ' only prints started there raise it.
            AddHandler printTool.PrintingSystem.StartPrint, AddressOf printingSystem_StartPrint

            printTool.PrintingSystem.ShowPrintStatusDialog = False
            printTool.PrintingSystem.ShowMarginsWarning = False
            If Me.ProductMode = GallanexEnumorators.ProductMode.Trial Then

                RepX.Watermark.Text = "Impact Trial Mode"
                RepX.Watermark.TextDirection = DevExpress.XtraPrinting.Drawing.DirectionMode.ForwardDiagonal
                ' Only the font family comes from Report's watermark; the size is fixed at 60.
                RepX.Watermark.Font = New Font(Report.Watermark.Font.FontFamily, 60)
                RepX.Watermark.ForeColor = Color.Gray
                RepX.Watermark.TextTransparency = 150
                RepX.Watermark.ShowBehind = False

            Else
                ' A layout saved in trial mode keeps the watermark text, so it is cleared here;
                ' this also keeps it out of the file if the layout is saved below.
                If RepX.Watermark.Text = "Impact Trial Mode" Then
                    RepX.Watermark.Text = String.Empty
                End If
            End If
            ' Both sides are upper-cased, so "printpreview" selects the same branch as
            ' "PrintPreview". "RememberFilters" prints nothing and only reaches the save logic
            ' further down.
            Select Case PrintMethod.ToUpper
                Case "RememberFilters".ToUpper


                Case "PrintDialog".ToUpper

                    printTool.PrintDialog()

                Case "Print".ToUpper
                    printTool.Print()

                Case "PrintPreviewClose".ToUpper
                    ' Undoes the PrintPreview branch: the filter and parameter panels come back
                    ' and the preview control is hidden.
                    PrintRibbonController1.RibbonControl.SelectedPage = RibbonPagePreview
                    uiPanelFilterContainer.Visible = True
                    uiPanelScriptParameters.Visible = True
                    Me.PrintControl1.Visible = False


                Case "PrintPreview".ToUpper
                    ' The control must be bound to this report's printing system before
                    ' CreateDocument, so that the pages generated next appear in it.
                    Me.PrintControl1.PrintingSystem = RepX.PrintingSystem

                    RepX.PrintingSystem.SetCommandVisibility(PrintingSystemCommand.DocumentMap, DevExpress.XtraPrinting.CommandVisibility.All)
                    RepX.CreateDocument()
                    uiPanelFilterContainer.Visible = False
                    uiPanelScriptParameters.Visible = False
                    Me.PrintControl1.Visible = True
            End Select

            RemoveHandler printTool.PrintingSystem.StartPrint, AddressOf printingSystem_StartPrint
            Dim SaveLayout As Boolean = False
            ' Index 0 always saves and index 1 never saves. Index 2 prompts only for the exact
            ' string "RememberFilters", so index 2 with "Print" neither prompts nor saves.
            Select Case Me.cboReportCriteria.SelectedIndex
                Case 0
                    SaveLayout = True
                Case 1
                    'do nothing
                    SaveLayout = False
                Case 2
                    If PrintMethod = "RememberFilters" Then
                        If MessageBox.Show("Save report criteria?", "Report Runner", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            SaveLayout = True
                        End If
                    End If
            End Select
            If SaveLayout = True Then
                ' Writes back to the file loaded at the start, so the detail-band visibility and
                ' any cleared watermark become part of the stored layout.
                RepX.SaveLayout(Me.RepxFileName)
            End If
            ' Skipped when an exception is thrown earlier; the Catch below re-enables it.
            Me.mnu_Print.Enabled = True
        Catch ex As Exception
            LogError.Write(ex, "PrintReport")
            Me.mnu_Print.Enabled = True
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Draws five yellow 100 by 50 text bricks, each at x 10 and y i*100. For example, "Item #3" (i
    ''' = 2) spans y 200 to 250, which leaves a 50-unit gap before the next brick. Errors are logged
    ''' but not shown to the user.
    ''' </summary>
    Private Sub OnDocumentCreated(ByVal Sender As Object, ByVal e As CreateAreaEventArgs)
        Try

            Dim i As Integer = 0
            Do While i < 5
                ' Create a TextBrick.
                Dim brick As New DevExpress.XtraPrinting.TextBrick()
                ' Specify the brick's text.
                brick.Text = "Item #" + (i + 1).ToString()
                ' Specify the brick's background color.
                brick.BackColor = Color.Yellow
                ' Specify the brick's bounds.
                brick.Rect = New RectangleF(10, i * 100, 100, 50)
                ' Draw the brick in the specified graphics area.
                e.Graph.DrawBrick(brick, brick.Rect)
                i += 1
            Loop
        Catch ex As Exception
            LogError.Write(ex, "OnDocumentCreated")
        End Try
    End Sub

#Region "Document Map"
    ''' <summary>
    ''' Pairs every brick with its page, sorts the pairs with the collection's BrickComparer and
    ''' adds a bookmark for each text brick in that order, using the brick's text as the title.
    ''' Failures are only logged.
    ''' </summary>
    Private Sub CreateDocumentMap(ByVal document As DevExpress.XtraPrinting.Document)
        Try


            Dim list As DevExpress.XtraPrinting.Native.BrickPagePairCollection = New DevExpress.XtraPrinting.Native.BrickPagePairCollection()
            ' Iterate through all bricks in a document using the DocumentBrickEnumerator.
            Dim enumerator As New DevExpress.XtraPrinting.Native.DocumentBrickEnumerator(document)
            Do While enumerator.MoveNext()

                list.Add(DevExpress.XtraPrinting.BrickPagePair.Create(enumerator.Brick, enumerator.Page))


            Loop
            ' Sort the resulting list of the BrickPagePair objects, using the BrickComparer object.
            list.Sort(DevExpress.XtraPrinting.Native.BrickPagePairCollection.BrickComparer)
            ' Create bookmark nodes on the basis of the sorted list. 
            For Each pair As DevExpress.XtraPrinting.BrickPagePair In list

                ' Only text bricks get bookmarks; other brick types are skipped.
                Dim textBrick As DevExpress.XtraPrinting.TextBrick = TryCast(pair.Brick, DevExpress.XtraPrinting.TextBrick)
                If textBrick Is Nothing Then Continue For
                Dim bTitle As String = textBrick.Text

                Dim node As New DevExpress.XtraPrinting.BookmarkNode(bTitle, pair.Brick, pair.Page)
                document.BookmarkNodes.Add(node)

            Next
        Catch ex As Exception
            LogError.Write(ex, "CreateDocumentMap")
        End Try


    End Sub
#End Region

    ''' <summary>
    ''' Shows the report's query in frmQueryStats as parsed clause nodes. Validate runs first so
    ''' that pending edits are committed before Report is read.
    ''' </summary>
    Private Sub mnu_ShowQuery_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_ShowQuery.ItemClick
        Try
            Me.Validate()

            Dim SqlDoc As String = Me.Report.QueryString
            ' With no SQL, the text passed to the dialog describes the data set instead: one
            ' tagged block per table, holding its name, columns and filter string.
            If SqlDoc = String.Empty Then
                SqlDoc &= "<DATASET>" & vbCr & vbCr & vbLf
                ' ReportDataSet is split on TableInfoClass.delimiterTable, and each segment is
                ' parsed by TableInfoClass. Every emitted line ends with CR, CR, LF.
                Dim ds() As String = Me.Report.ReportDataSet.Split(CChar(TableInfoClass.delimiterTable))
                For i As Integer = 0 To ds.Length - 1 Step 1
                    SqlDoc &= "<DATATABLE>" & vbCr & vbCr & vbLf
                    Dim t As New TableInfoClass(CStr(ds(i)))
                    SqlDoc &= t.TableName & vbCr & vbCr & vbLf
                    SqlDoc &= "<DATACOLUMNS>" & vbCr & vbCr & vbLf
                    SqlDoc &= t.Columns & vbCr & vbCr & vbLf
                    SqlDoc &= "</DATACOLUMNS>" & vbCr & vbCr & vbLf
                    SqlDoc &= "<FILTERSTRING>" & vbCr & vbCr & vbLf
                    SqlDoc &= t.FilterString & vbCr & vbCr & vbLf
                    SqlDoc &= "</FILTERSTRING>" & vbCr & vbCr & vbLf
                    SqlDoc &= "</DATATABLE>" & vbCr & vbCr & vbLf
                Next
                SqlDoc &= "</DATASET>" & vbCr & vbCr & vbLf


            End If
            Dim sel As New MSSQLSyntaxProvider
            Dim qb As New QueryBuilder()
            qb.SyntaxProvider = New MSSQLSyntaxProvider
            ' Parsing uses MS SQL syntax; a query that fails to parse throws, and the Catch shows
            ' the message and logs it.
            qb.SQL = Me.Report.QueryString

            Using f As New frmQueryStats(SqlDoc)
                ' LoadQueryTree returns the root node it added, so the whole tree is expanded
                ' before the dialog opens.
                LoadQueryTree(f.treeView1.Nodes, qb.Query).ExpandAll()
                f.ShowDialog()
            End Using
        Catch ex As Exception

            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "mnu_ShowQuery_ItemClick")
        End Try
    End Sub


    ''' <summary>
    ''' Adds a caption node, then recurses for nested union groups (captioned "( )") and adds a
    ''' result-SQL node for each union member, with its clause nodes below it.
    ''' </summary>
    Private Sub LoadUnionGroupTree(ByVal parent As TreeNodeCollection, ByVal unionGroup As UnionGroup, ByVal caption As String)

        Dim node As TreeNode = parent.Add(caption)

        For i As Integer = 0 To unionGroup.Count - 1

            If TypeOf unionGroup.Item(i) Is UnionGroup Then
                Me.LoadUnionGroupTree(node.Nodes, DirectCast(unionGroup.Item(i), UnionGroup), "( )")
            ElseIf TypeOf unionGroup.Item(i) Is UnionSubQuery Then
                Dim unionSubQuery As UnionSubQuery = DirectCast(unionGroup.Item(i), UnionSubQuery)
                Dim unionSubQueryNode As TreeNode = node.Nodes.Add(unionSubQuery.GetResultSQL(unionSubQuery.SQLContext.SQLBuilderExpressionForServer))

                Me.LoadUnionSubQueryTree(unionSubQueryNode.Nodes, unionSubQuery)
            End If

        Next

    End Sub

    Private Function LoadQueryTree(ByVal parent As TreeNodeCollection, ByVal q As SubQuery) As TreeNode

        Dim node As TreeNode = parent.Add(q.Caption)

        ' The cast treats the SubQuery as a UnionGroup. A query with exactly one union member
        ' shows its clauses directly, with no "Unions" level.
        If DirectCast(q, UnionGroup).Count = 1 AndAlso TypeOf DirectCast(q, UnionGroup).Item(0) Is UnionSubQuery Then
            Me.LoadUnionSubQueryTree(node.Nodes, DirectCast(DirectCast(q, UnionGroup).Item(0), UnionSubQuery))
        Else
            Me.LoadUnionGroupTree(node.Nodes, q, "Unions")
        End If

        ' Each nested subquery gets its own root node under this one, built by the same recursion.
        For i As Integer = 0 To q.SubQueryCount - 1
            Me.LoadQueryTree(node.Nodes, q.SubQueries(i))
        Next

        Return node

    End Function

    ''' <summary>
    ''' Rebuilds one SELECT as Fields, FROM, WHERE, GROUP BY, HAVING and ORDER BY nodes from the
    ''' criteria grid; each header is added only when it has content.
    ''' </summary>
    Private Sub LoadUnionSubQueryTree(ByVal parent As TreeNodeCollection, ByVal unionSubQuery As UnionSubQuery)

        Dim fields As TreeNode = parent.Add("Fields")

        Dim cl As CriteriaList = unionSubQuery.CriteriaList
        For i As Integer = 0 To cl.Count - 1
            Dim item As CriteriaItem = cl.Item(i)
            If item.Select Then
                Dim s As String = item.ExpressionString
                ' An aggregated, aliased item comes out as, for example, "COUNT(Id) Total".
                If item.Aggregate IsNot Nothing Then
                    s = item.AggregateString & "(" & s & ")"
                End If
                If Not String.IsNullOrEmpty(item.AliasString) Then
                    s &= " " & item.AliasString
                End If
                fields.Nodes.Add(s)
            End If
        Next

        If unionSubQuery.FromClause.Count > 0 Then
            fields = parent.Add("FROM")
            LoadFromGroupTree(fields.Nodes, unionSubQuery.FromClause)
        End If

        ' condCount is the highest ConditionCount over all items; each condition index i becomes
        ' one OR group whose AND lines come from items with text at that index.
        Dim condCount As Integer = 0
        For i As Integer = 0 To cl.Count - 1
            condCount = Math.Max(cl.Item(i).ConditionCount, condCount)
        Next

        If condCount > 0 Then
            fields = parent.Add("WHERE")
            For i As Integer = 0 To condCount - 1
                ' An OR node is added for every index, even when no Where item has text there. For
                ' example, with condCount 2 and only item A holding "> 5" at index 0, the tree
                ' shows "OR / AND A > 5" and then an empty "OR".
                Dim condNode As TreeNode = fields.Nodes.Add("OR")
                For j As Integer = 0 To cl.Count - 1
                    Dim item As CriteriaItem = cl.Item(j)
                    If item.ConditionType = ConditionType.Where AndAlso Not String.IsNullOrEmpty(item.ConditionStrings(i)) Then
                        condNode.Nodes.Add("AND " & item.ExpressionString & " " & item.ConditionStrings(i))
                    End If

                Next

            Next

        End If

        Dim groupCount As Integer = 0
        For i As Integer = 0 To cl.Count - 1
            If cl.Item(i).Grouping Then
                groupCount += 1
            End If
        Next
        If groupCount > 0 Then
            fields = parent.Add("GROUP BY")
            For i As Integer = 0 To cl.Count - 1
                If cl.Item(i).Grouping Then
                    fields.Nodes.Add(cl.Item(i).ExpressionString)
                End If
            Next

        End If

        ' Having conditions are counted first so the HAVING header appears only if at least one
        ' exists. Unlike WHERE, its empty OR groups are dropped.
        Dim havingCount As Integer = 0
        For i As Integer = 0 To condCount - 1
            For j As Integer = 0 To cl.Count - 1
                Dim item As CriteriaItem = cl.Item(j)
                If item.ConditionType = ConditionType.Having AndAlso Not String.IsNullOrEmpty(item.ConditionStrings(i)) Then
                    havingCount += 1
                End If

            Next

        Next
        If havingCount > 0 Then
            fields = parent.Add("HAVING")
            For i As Integer = 0 To condCount - 1
                Dim condNode As New TreeNode("OR")
                For j As Integer = 0 To cl.Count - 1
                    Dim item As CriteriaItem = cl.Item(j)
                    If item.ConditionType = ConditionType.Having AndAlso Not String.IsNullOrEmpty(item.ConditionStrings(i)) Then
                        condNode.Nodes.Add("AND " & item.ExpressionString & " " & item.ConditionStrings(i))
                    End If

                Next

                If condNode.Nodes.Count > 0 Then
                    fields.Nodes.Add(condNode)
                End If
            Next

        End If

        Dim orderByItems As New System.Collections.Generic.List(Of CriteriaItem)
        For i As Integer = 0 To cl.Count - 1
            If Not String.IsNullOrEmpty(cl.Item(i).SortOrderString) Then
                orderByItems.Add(cl.Item(i))
            End If
        Next

        If orderByItems.Count > 0 Then


            'sort the orderbyitems collection by the sort order
            orderByItems.Sort(AddressOf CompareOrderByItems)

            fields = parent.Add("ORDER BY")
            For i As Integer = 0 To orderByItems.Count - 1
                Dim sIndex As String = orderByItems.Item(i).ExpressionString & " " & orderByItems.Item(i).SortTypeString
                Dim s As String = sIndex
                fields.Nodes.Add(s)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Nested datasource groups are flattened into the same parent list; each group's links are
    ''' then listed under a "LINKS" node after its sources.
    ''' </summary>
    Private Sub LoadFromGroupTree(ByVal parent As TreeNodeCollection, ByVal f As DatasourceGroup)

        For i As Integer = 0 To f.Count - 1

            If TypeOf f.Item(i) Is DatasourceGroup Then
                Me.LoadFromGroupTree(parent, DirectCast(f.Item(i), DatasourceGroup))
            Else
                parent.Add(f.Item(i).GetResultSQL(f.Item(i).SQLContext.SQLBuilderExpressionForServer))
            End If

        Next

        If TypeOf f Is DatasourceGroup Then
            If f.LinkCount > 0 Then
                Dim linksNode As TreeNode = parent.Add("LINKS")

                For i As Integer = 0 To f.LinkCount - 1

                    Dim link As String

                    ' Inner on both sides gives INNER JOIN, inner only on the left gives RIGHT
                    ' JOIN, inner only on the right gives LEFT JOIN, and neither side inner gives
                    ' FULL JOIN.
                    If f.Links.Item(i).LeftType = LinkSideType.Inner Then
                        If f.Links.Item(i).RightType = LinkSideType.Inner Then
                            link = "INNER JOIN"
                        Else
                            link = "RIGHT JOIN"
                        End If
                    Else
                        If f.Links.Item(i).RightType = LinkSideType.Inner Then
                            link = "LEFT JOIN"
                        Else
                            link = "FULL JOIN"
                        End If
                    End If

                    link = link & " " & f.Links.Item(i).LinkExpression.SimpleSQL(f.SQLContext.SQLBuilderExpressionForServer)

                    linksNode.Nodes.Add(link)

                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the sign of the SortOrder difference, so ties return 0. List.Sort is not stable, so
    ''' items with equal SortOrder may appear in either order.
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


#Region " code "
    Private Sub txtScriptParameters_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtScriptParameters.TextChanged
        ' Keeps Report.ScriptParameters in step with the text box as the user types; PrintReport
        ' also copies the same text onto each new report.
        Me.Report.ScriptParameters = Me.txtScriptParameters.Text
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        PrintRibbonController1.RibbonControl.SelectedPage = RibbonPagePreview
    End Sub

    Private Sub RibbonControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RibbonControl1.Click

    End Sub

    Private Sub frmRun_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lnlCurrentWhereCluase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnlCurrentWhereCluase.Click
        ' Reuses the show-query handler; that handler reads neither sender nor e, so passing
        ' Nothing for both works.
        mnu_ShowQuery_ItemClick(Nothing, Nothing)
    End Sub

#End Region

End Class
