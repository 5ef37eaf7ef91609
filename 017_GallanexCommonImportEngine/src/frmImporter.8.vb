' Finds the first stored group, opportunity or custom sub-entity whose fields match given values.
' Fields and Values are paired by position, so Values(0) is compared with Fields(0), and so on.
' The group and opportunity lookups build one And-joined Criteria per field and run it through the
' host framework's lookups. The custom entity lookup builds equality filters inside a single And
' clause and queries the supplied entity manager. Any exception is logged, and both that case and
' no match return Nothing.
Imports Microsoft.Office.Interop
Imports Act.Platform
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Filehelpers
Imports Act.Framework
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections
Imports Act.Framework.Lookups
Imports Act.Framework.CustomEntities
Imports Act.UI

Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fields must hold GroupFieldDescriptor items. If Fields is empty, c has length zero, so
    ''' reading its last element throws; that exception is logged and the function returns Nothing.
    ''' </summary>
    Public Function GetGroupbyCriteria(ByVal Fields As ArrayList, ByVal Values As ArrayList) As Group
        Try
            ' Find Group in
            ' Database via Look Up

            Dim c(Fields.Count - 1) As Criteria
            Dim x As Integer = 0

            For Each field As GroupFieldDescriptor In Fields

                ' A value that trims to empty becomes an IsNull test instead of equality with an
                ' empty string. For example, Values ("Sales", " ") matches the first field = Sales
                ' And the second field IsNull. A Nothing value throws on ToString and ends in the
                ' catch.
                If Values(x).ToString.Trim = "" Then
                    c(x) = New Criteria(LogicalOperator.And, 0, 0, _
                    HostFramework.Lookups.GetCriteriaColumn(field), _
                    OperatorEnum.IsNull, ValueEnum.Null)
                Else
                    c(x) = New Criteria(LogicalOperator.And, 0, 0, _
                    HostFramework.Lookups.GetCriteriaColumn(field), _
                    OperatorEnum.EqualTo, Values(x))
                End If

                x = x + 1
            Next

            ' The final criterion must carry no connector, so a trailing And is cleared;
            ' every criterion is built with And.
            If c(c.Length - 1).LogicalOperator = Lookups.LogicalOperator.And Then c(c.Length - 1).LogicalOperator = Lookups.LogicalOperator.Null

            Dim GroupLookup As GroupLookup = HostFramework.Lookups.LookupGroupsReplace(c)

            ' All matching groups are fetched, but only the first is used.
            Dim theGroups As GroupList = GroupLookup.GetGroups(Nothing)

            If theGroups.Count = 0 Then
                Return Nothing
            Else
                Return CType(theGroups.Item(0), Group)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetContactbyCriteria")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Follows the group lookup step for step, but expects MutableEntityFieldDescriptor items and
    ''' uses the opportunity lookup.
    ''' </summary>
    Public Function GetOpportunitybyCriteria(ByVal Fields As ArrayList, ByVal Values As ArrayList) As Opportunity
        Try
            ' Find Opportunity in
            ' Database via Look Up

            Dim c(Fields.Count - 1) As Criteria
            Dim x As Integer = 0

            For Each xfield As MutableEntityFieldDescriptor In Fields

                If Values(x).ToString.Trim = "" Then
                    c(x) = New Criteria(LogicalOperator.And, 0, 0, _
                    HostFramework.Lookups.GetCriteriaColumn(xfield), _
                    OperatorEnum.IsNull, ValueEnum.Null)
                Else
                    c(x) = New Criteria(LogicalOperator.And, 0, 0, _
                    HostFramework.Lookups.GetCriteriaColumn(xfield), _
                    OperatorEnum.EqualTo, Values(x))
                End If
                x = x + 1
            Next

            ' The final criterion must carry no connector, as in the group lookup.
            If c(c.Length - 1).LogicalOperator = LogicalOperator.And Then c(c.Length - 1).LogicalOperator = LogicalOperator.Null

            Dim oppLookup As OpportunityLookup = HostFramework.Lookups.LookupOpportunitiesReplace(c)

            Dim theOpportunites As OpportunityList = oppLookup.GetOpportunities(Nothing)

            If theOpportunites.Count = 0 Then
                Return Nothing
            Else
                ' When several opportunities match, only the first in list order is returned.
                Return CType(theOpportunites.Item(0), Opportunity)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetContactbyCriteria")
        End Try
        Return Nothing
    End Function


    Friend Function GetEntitybyCriteria(ByVal Fields As ArrayList, ByVal Values As ArrayList, ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try

            ' Empty Fields returns early, so the check below always holds and FilterClause is
            ' never left as Nothing.
            If Fields.Count = 0 Then Return Nothing

            Dim FilterClause As FilterClause = Nothing

            If Fields.Count <> 0 Then

                Dim Filters(Fields.Count - 1) As IFilterCriteria
                Dim x As Integer = 0
                For Each xfield As CustomEntityFieldDescriptor In Fields
                    ' Blank values get no null test here. Every value, empty or not, is compared
                    ' with EqualTo.
                    Filters(x) = New ComparisonFilterCriteria(xfield, ComparisonFilterCriteria.Operation.EqualTo, Values(x))
                    x = x + 1
                Next
                FilterClause = New FilterClause(Filters, FilterClause.LogicalConnector.And)

            End If


            ' The And clause is wrapped as the only top-level filter passed to GetCustomEntities.
            Dim filter(0) As IFilterCriteria
            filter(0) = FilterClause


            Dim ccd As CustomEntityList(Of CustomSubEntityGallanex) = Nothing

            ccd = entitymanager.GetCustomEntities(Nothing, filter)

            ' extract.

            If ccd.Count = 0 Then Return Nothing

            ' Only the first matching entity is returned.
            Return ccd.Item(0)

        Catch ex As Exception
            LogError.Write(ex, "GetEntitybyCriteria")
        End Try
        Return Nothing
    End Function

End Class
