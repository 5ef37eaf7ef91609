Imports ActiveDatabaseSoftware.ActiveQueryBuilder

Public Class QBuilder

    Public Shared Sub AppendWhere(ByVal QueryBuilder As QueryBuilder, ByVal unionSubQuery As UnionSubQuery, ByVal newWhereStr As String)

        Dim newWhereCond As SQLExpressionItem = ParseExpression(QueryBuilder, newWhereStr)
        ' If the new text yields no expression, AppendWhere returns and the current Where
        ' conditions are left unchanged.
        If newWhereCond Is Nothing Then Exit Sub

        ' Fetch the current Where conditions:
        Dim oldWhereCond As SQLExpressionItem = unionSubQuery.CriteriaList.GetConditionTree(ConditionType.Where)
        If oldWhereCond IsNot Nothing Then oldWhereCond.RestoreColumnPrefixRecursive(True)

        ' Unwrap logical AND/OR nodes (SQLExpressionAnd or SQLExpressionOr) that hold a single item.
        Do While TypeOf oldWhereCond Is SQLExpressionLogicalCollection AndAlso CType(oldWhereCond, SQLExpressionLogicalCollection).Count = 1
            ' Each pass disposes a wrapper that holds a single item, after Extract has taken that
            ' item out, so only the inner item is kept.
            Using SQL = CType(oldWhereCond, SQLExpressionLogicalCollection)
                oldWhereCond = SQL.Extract(0)
            End Using
        Loop

        ' Generate the new AST:
        Dim newRootNode As New SQLExpressionAnd(QueryBuilder.SQLContext)
        ' Old conditions go first and the new one is ANDed after them. With no old conditions, the
        ' node holds just the new one.
        If oldWhereCond IsNot Nothing Then newRootNode.Add(oldWhereCond)
        newRootNode.Add(newWhereCond)

        ' Now that we have the full AST that contains everything we want, check that we have adequate context to
        ' completely resolve the AST may require additional joins or subqueries to be added to the FROM clause.
        FixupExpression(QueryBuilder, unionSubQuery, newRootNode)

        unionSubQuery.BeginUpdate()
        Try

            ' Paste the AST back into the query:
            ClearWhere(QueryBuilder, unionSubQuery)
            ' The tree already holds the old conditions, so ClearWhere runs first to keep them
            ' from appearing twice.
            unionSubQuery.CriteriaList.LoadConditionFromAST(newRootNode, ConditionType.Where)

        Finally
            ' EndUpdate sits in Finally, so a failed load still closes the update block.
            unionSubQuery.EndUpdate()
        End Try
    End Sub

    Public Shared Sub ReplaceWhere(ByVal QueryBuilder As QueryBuilder, ByVal unionSubQuery As UnionSubQuery, ByVal newWhereStr As String)

        Dim whereCond As SQLExpressionItem = ParseExpression(QueryBuilder, newWhereStr)
        ' An empty or unparsable string gives Nothing here, and ReplaceWhere then removes all
        ' Where conditions instead of keeping them.
        If whereCond IsNot Nothing Then FixupExpression(QueryBuilder, unionSubQuery, whereCond)

        unionSubQuery.BeginUpdate()
        Try

            ' Paste the AST back into the query:
            ClearWhere(QueryBuilder, unionSubQuery)
            If whereCond IsNot Nothing Then unionSubQuery.CriteriaList.LoadConditionFromAST(whereCond, ConditionType.Where)

        Finally
            unionSubQuery.EndUpdate()
        End Try

    End Sub

    Public Shared Sub ClearWhere(ByVal QueryBuilder1 As QueryBuilder, ByVal unionSubQuery As UnionSubQuery)
        Dim criteriaList1 As CriteriaList = unionSubQuery.CriteriaList

        QueryBuilder1.BeginUpdate()
        Try
            ' Clear the condition strings of all Where criteria:
            For criteriaIndex As Integer = 0 To criteriaList1.Count - 1
                Dim crtItem As CriteriaItem = criteriaList1(criteriaIndex)
                If crtItem.ConditionType = ConditionType.Where Then
                    For conditionIndex As Integer = 0 To crtItem.ConditionCount - 1
                        ' Only the Where conditions are blanked. The criteria rows and other
                        ' condition types stay in place.
                        crtItem.ConditionStrings(conditionIndex) = ""
                    Next
                End If

            Next
        Finally
            QueryBuilder1.EndUpdate()
        End Try

    End Sub

    Public Shared Function ParseExpression(ByVal QueryBuilder1 As QueryBuilder, ByVal expression As String) As SQLExpressionItem
        Return QueryBuilder1.SQLContext.ParseLogicalExpression(expression)
    End Function

    Public Shared Sub FixupExpression(ByVal QueryBuilder1 As QueryBuilder, ByVal queryContext As ControlOwner, ByVal expression As SQLExpressionItem)
        ' Callers must pass a parsed expression. The assert only runs in debug builds.
        Debug.Assert(expression IsNot Nothing)

        Dim prepareList As New ArrayList()
        Dim nonfinalizedList As New ArrayList()

        queryContext.GatherPrepareAndFixupContext(prepareList, nonfinalizedList, True)
        expression.PrepareAndFixupRecursive(prepareList, nonfinalizedList)

    End Sub

End Class
