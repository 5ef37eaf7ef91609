' Converts the grid's filter conditions into Act framework filter criteria and builds
' manager-based contact filters. It also has helpers that log on to the host framework and reload
' or edit the grid layout. ConvertFilterPanelToACT maps one grid condition to one comparison
' criterion, using the column's Tag as the field descriptor. CriteriaCustomFilterPanel calls it
' for a condition and for each of that condition's direct children, then combines the results into
' one clause. CriteriaContacts reads the Rules table of dsAvailableUsers and produces an Or clause
' over the enabled manager keys. The layout helpers follow one order: set or edit the layout, call
' LayoutLoadGridEx, then call RefreshList, with host application handlers detached while the
' designer is open.
#Region "Imports"

Imports System
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Dashboards
Imports Act.UI.Core
Imports Act.UI
Imports Microsoft.VisualBasic
Imports Janus
Imports Janus.Data
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx
Imports DevComponents.DotNetBar2
Imports DevComponents.DotNetBar2.Controls
Imports System.ComponentModel.Design
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports System.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGauges
Imports DevExpress.XtraGauges.Core
Imports DevExpress.XtraGauges.Core.Base

#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Fields"

#End Region 'Fields

#Region "Private Methods"

    ''' <summary>
    ''' Maps one grid filter condition to a single Act comparison criterion. It returns Nothing when
    ''' the condition has no field, lacks a needed value, uses an operator with no mapping for its
    ''' data type, or throws. The field descriptor always comes from the GridEX column's Tag, so
    ''' every filterable column must carry a CustomEntityFieldDescriptor there. Any other Tag makes
    ''' the cast fail, which is logged and yields Nothing.
    ''' </summary>
    Private Function ConvertFilterPanelToACT(ByVal FilterCondition As IJanusCondition) As Act.Framework.ComparisonFilterCriteria

        Try
            If FilterCondition IsNot Nothing Then
                ' A condition without a Field, such as a pure grouping node, is not converted and
                ' falls through to Return Nothing.
                If FilterCondition.Field IsNot Nothing Then
                    Dim FilterConditionSQL As String = String.Empty
                    Dim cValue1 As String = ""
                    Dim cValue2 As String = ""
                    ' The cast assumes the condition is a GridEXFilterCondition, which supplies
                    ' the Column and the GridEX operator used below.
                    Dim FilterConditionGridEX As GridEXFilterCondition = CType(FilterCondition, GridEXFilterCondition)

                    ' Values are turned into trimmed strings, and a missing value leaves the empty
                    ' string the variable started with.
                    If FilterConditionGridEX.Value1 IsNot Nothing Then
                        cValue1 = FilterConditionGridEX.Value1.ToString.Trim
                    End If
                    If FilterConditionGridEX.Value2 IsNot Nothing Then
                        cValue2 = FilterConditionGridEX.Value2.ToString.Trim
                    End If

                    ' This check uses the GridEX operator enum, while the branches below test the
                    ' Janus.Data operator on the IJanusCondition. For any operator other than the
                    ' four null and empty tests, a first value that Is String.Empty ends
                    ' conversion with Nothing instead of a criterion.
                    If FilterConditionGridEX.ConditionOperator <> Janus.Windows.GridEX.ConditionOperator.IsNull And FilterConditionGridEX.ConditionOperator <> Janus.Windows.GridEX.ConditionOperator.IsEmpty And FilterConditionGridEX.ConditionOperator <> Janus.Windows.GridEX.ConditionOperator.NotIsNull And FilterConditionGridEX.ConditionOperator <> Janus.Windows.GridEX.ConditionOperator.NotIsEmpty Then
                        If cValue1 Is String.Empty Then
                            Return Nothing
                        End If
                    End If

                    ' Date fields take a separate mapping in which the text-matching operators
                    ' become plain comparisons.
                    If FilterCondition.Field.DataTypeCode = System.TypeCode.DateTime Then
                        ' The negated test is true for BeginsWith, EndsWith and Contains, and
                        ' OrElse adds Equal, so all four become Equals on the date value.
                        If Not (FilterCondition.ConditionOperator <> Janus.Data.ConditionOperator.BeginsWith AndAlso FilterCondition.ConditionOperator <> Janus.Data.ConditionOperator.EndsWith AndAlso FilterCondition.ConditionOperator <> Janus.Data.ConditionOperator.Contains) OrElse FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal Then
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Equals, cValue1)
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains OrElse FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then
                            ' NotContains is folded together with NotEqual into NotEquals.
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.NotEquals, cValue1)
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then '>
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.GreaterThan, cValue1)
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then '>=
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.GreaterThanOrEqual, cValue1)
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then '<
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.LessThan, cValue1)
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then '<=
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.LessThanOrEqual, cValue1)
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then
                            ' Between on dates becomes Equals against cValue1 only; the second
                            ' value of the range is not passed on.
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Equals, cValue1)
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Then
                            ' IsNull and NotIsNull on dates compare against DBNull.Value rather
                            ' than an operand. The NotBetween branch above builds nothing, so that
                            ' case reaches the final Return Nothing.
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Equals, DBNull.Value)
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Then
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.NotEquals, DBNull.Value)
                        End If
                    Else
                        ' For non-date fields, the text operators become Like patterns with %
                        ' wildcards. Boolean and Decimal fields instead fall back to Equals on the
                        ' raw value. Example: BeginsWith "Ab" on a string column gives Like "Ab%",
                        ' EndsWith gives "%Ab", and Contains gives "%Ab%".
                        If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith Then 'Empieza con
                            Select Case FilterCondition.Field.DataTypeCode
                                Case System.TypeCode.Boolean
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Equals, cValue1)
                                Case System.TypeCode.Decimal
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Equals, cValue1)
                                Case Else
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Like, cValue1 & "%")
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith Then 'Termina con
                            Select Case FilterCondition.Field.DataTypeCode
                                Case System.TypeCode.Boolean
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Equals, cValue1)
                                Case System.TypeCode.Decimal
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Equals, cValue1)
                                Case Else
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Like, "%" & cValue1)
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains Then 'Contiene
                            Select Case FilterCondition.Field.DataTypeCode
                                Case System.TypeCode.Boolean
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Equals, cValue1)
                                Case System.TypeCode.Decimal
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Equals, cValue1)
                                Case Else
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Like, "%" & cValue1 & "%")
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains Then 'Distinto 
                            ' NotContains maps to NotEquals for every data type, so it matches
                            ' exact inequality rather than the absence of a substring.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case System.TypeCode.Boolean
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.NotEquals, cValue1)
                                Case System.TypeCode.Decimal
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.NotEquals, cValue1)
                                Case Else
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.NotEquals, cValue1)
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal Then '= 
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Equals, cValue1)
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then '<>
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.NotEquals, cValue1)
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then '>
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.GreaterThan, cValue1)
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then '>=
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.GreaterThanOrEqual, cValue1)
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then '<
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.LessThan, cValue1)
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then '<=
                            Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.LessThanOrEqual, cValue1)
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Then
                            ' For Decimal fields, IsNull is expressed as LessThan 0 and NotIsNull
                            ' as GreaterThan 0, so a value of exactly 0 matches neither. Other
                            ' types compare with DBNull.Value.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case System.TypeCode.Decimal
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.LessThan, 0)
                                Case Else
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Equals, DBNull.Value)
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case System.TypeCode.Decimal
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.GreaterThan, 0)
                                Case Else
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.NotEquals, DBNull.Value)
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then
                            ' Between and NotBetween are mapped only for Boolean fields, both as
                            ' Equals on cValue1. For any other type, and for In and NotIn, no
                            ' criterion is built and the method returns Nothing.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case System.TypeCode.Boolean
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Equals, cValue1)
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case System.TypeCode.Boolean
                                    Return New Act.Framework.ComparisonFilterCriteria(CType(FilterConditionGridEX.Column.Tag, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.ComparisonFilterCriteria.Operation.Equals, cValue1)
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.In Then
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIn Then
                        End If
                    End If

                End If
            End If


            ' Reached whenever no branch returned, which gives the Nothing result for each
            ' unmapped operator and type pair.
            Return Nothing

        Catch ex As Exception
            ' Exceptions, including a failed cast of the column Tag, are logged and swallowed. The
            ' caller receives Nothing, just as for an unmapped condition.
            LogError.Write(ex, "ConvertFilterPanelToACT")
        End Try

        Return Nothing
    End Function

#End Region ' Private Methods

#Region "Friend Methods"

    ''' <summary>
    ''' Builds one FilterClause from a filter condition. Slot 0 holds the conversion of the
    ''' condition itself and the following slots hold its direct children, joined by And, or by Or
    ''' when the condition's text contains " OR ". It returns Nothing for a Nothing input, or when
    ''' an exception is logged before the clause is built.
    ''' </summary>
    Friend Function CriteriaCustomFilterPanel(ByVal cFilterCondition As IJanusCondition) As Act.Framework.IFilterCriteria

        Dim _CompleteCriteria As Act.Framework.FilterClause = Nothing
        Try
            If cFilterCondition IsNot Nothing Then

                Dim Index As Integer = 0
                If cFilterCondition IsNot Nothing Then
                    ' VB array bounds are upper indexes, so the array has Conditions.Count + 1
                    ' slots: one for the root and one per child. Example: a root with 2 children
                    ' gives slots 0 to 2. Unfilled slots stay Nothing, and the whole array,
                    ' Nothing entries included, is passed to FilterClause.
                    Dim CriteriasClauses(cFilterCondition.Conditions.Count) As Act.Framework.IFilterCriteria
                    Dim cFilterConditionGridEX As GridEXFilterCondition = CType(cFilterCondition, GridEXFilterCondition)
                    ' The root is converted first. A root that is only a grouping node has no
                    ' Field and puts Nothing in slot 0.
                    If cFilterCondition IsNot Nothing Then CriteriasClauses(Index) = ConvertFilterPanelToACT(cFilterCondition) : Index += 1
                    Dim BreakOutterLoop As Boolean = False

                    If cFilterCondition.Conditions.Count > 0 Then
                        ' Only direct children are visited. A child whose Value1 is Nothing and
                        ' that is not a null test is skipped and leaves its slot Nothing, as does any condition that
                        ' ConvertFilterPanelToACT cannot map.
                        For Each c As IJanusCondition In cFilterCondition.Conditions

                            ' Value1 here is the untrimmed value from IJanusCondition, so a
                            ' whitespace-only value still reaches ConvertFilterPanelToACT, which
                            ' does its own check on the trimmed text.
                            If c.Value1 IsNot Nothing OrElse c.ConditionOperator = Janus.Data.ConditionOperator.IsNull OrElse c.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Then
                                CriteriasClauses(Index) = ConvertFilterPanelToACT(c)
                                Index += 1
                            End If

                        Next
                    End If

                    ' One connector is applied to the whole array, so all children are combined
                    ' the same way whatever their individual grouping.
                    _CompleteCriteria = New Act.Framework.FilterClause(CriteriasClauses, Act.Framework.FilterClause.LogicalConnector.And)

                    ' Upper-casing makes the test case-insensitive. Example: a condition whose
                    ' text reads "Name = A or City = B" contains " OR " after ToUpper, so the And
                    ' clause is replaced by an Or clause over the same array.
                    If cFilterCondition.ToString.ToUpper.Contains(" OR ") Then
                        _CompleteCriteria = New Act.Framework.FilterClause(CriteriasClauses, Act.Framework.FilterClause.LogicalConnector.Or)
                    End If

                End If
            End If

        Catch ex As Exception
            ' The log entry names the entity, and the clause built so far, or Nothing, is still
            ' returned.
            LogError.Write(ex, "CriteriaCustomFilterPanel=" & EntityName.ToString)
        End Try

        Return _CompleteCriteria
    End Function

    ''' <summary>
    ''' Builds the manager filter for contacts from the Rules table of dsAvailableUsers. When some
    ''' but not all rules are enabled, it returns an Or of Equals tests on the given manager field,
    ''' one per enabled rule's Key; otherwise it returns a single clause that does not narrow by
    ''' manager. There is no Try block, so errors such as a missing table or a Key that is not a
    ''' Guid reach the caller.
    ''' </summary>
    Friend Function CriteriaContacts(ByVal ManagerIDFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor) As Act.Framework.IFilterCriteria

        Dim TotalRulesEnabled As Integer
        Dim myrow As DataRow
        For Each myrow In dsAvailableUsers.Tables("Rules").Rows
            ' A row counts when its isEnabled value equals the text TRUE. The second loop uses the
            ' same test, so this count equals the number of array slots it fills.
            If myrow("isEnabled") = "TRUE" Then
                TotalRulesEnabled += 1
            End If
        Next

        Dim TotalRules As Integer
        ' When the Calendar.OnlyActiveUsers preference is TRUE, the total used to detect "all
        ' enabled" is the count of AryUsers instead of the number of rule rows. Example: 10 rule
        ' rows, 4 users in AryUsers and 4 enabled rules count as all enabled, so no manager
        ' restriction is applied.
        If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
            TotalRules = AryUsers.Count
        Else
            TotalRules = dsAvailableUsers.Tables("Rules").Rows.Count
        End If


        Dim _CompleteCriteria As Act.Framework.FilterClause = Nothing
        ' Zero enabled rules and all rules enabled both take the Else branch. Example: 5 rows with
        ' 2 enabled gives a two-slot array (upper bound 1) holding two Equals tests joined by Or.
        If TotalRulesEnabled <> 0 And TotalRulesEnabled <> TotalRules Then

            Dim CriteriaClauses(TotalRulesEnabled - 1) As Act.Framework.IFilterCriteria
            Dim CriteriaIndex As Integer = 0
            For Each myrow In dsAvailableUsers.Tables("Rules").Rows

                If myrow("isEnabled") = "TRUE" Then
                    ' Key is read as text and parsed into a Guid, so each enabled row's Key must
                    ' be in Guid format or New Guid throws.
                    CriteriaClauses(CriteriaIndex) = New Act.Framework.ComparisonFilterCriteria(ManagerIDFieldDescriptor, Act.Framework.ComparisonFilterCriteria.Operation.Equals, New Guid(myrow("Key").ToString))
                    CriteriaIndex += 1
                End If

            Next

            _CompleteCriteria = New Act.Framework.FilterClause(CriteriaClauses, Act.Framework.FilterClause.LogicalConnector.Or)

        Else

            Dim CriteriaClauses(0) As Act.Framework.IFilterCriteria
            ' The clause compares with NotEquals against a freshly generated Guid, which stored
            ' manager IDs will not equal in practice. The clause therefore does not restrict the
            ' result by manager.
            CriteriaClauses(0) = New Act.Framework.ComparisonFilterCriteria(ManagerIDFieldDescriptor, Act.Framework.ComparisonFilterCriteria.Operation.NotEquals, Guid.NewGuid())
            _CompleteCriteria = New Act.Framework.FilterClause(CriteriaClauses, Act.Framework.FilterClause.LogicalConnector.Or)

        End If

        Return _CompleteCriteria

    End Function

#End Region 'Friend Methods

#Region "Other Methods"

    ''' <summary>
    ''' Logs on to the host framework with the decrypted password, and only after that runs
    ''' ImpactInitializeComponent. If the log-on throws, the error is logged and initialization is
    ''' skipped.
    ''' </summary>
    Private Sub HostFrameworkLogOn(ByVal Padfile As String, ByVal Username As String, ByVal pw As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            HostFramework.LogOn(Padfile, Username, Gallanex.Common.Utilities.Security.Decrypt(pw))
            ImpactInitializeComponent()
        Catch ex As Exception
            LogError.Write(ex, "HostFrameworkLogOn")
        End Try
    End Sub

    ''' <summary>
    ''' Switches the grid to a named layout. The .layout extension is appended, so callers pass the
    ''' bare name; for example, "Sales" becomes "Sales.layout". The file name is stored before
    ''' LayoutLoadGridEx and RefreshList run, and a failure in either is logged rather than thrown.
    ''' </summary>
    Private Sub ChangeLayoutInGridEx(ByVal layoutFileName As String)
        Try
            Me.CurrentGridExLayoutFileNameListView = layoutFileName & ".layout"
            LayoutLoadGridEx()
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "ChangeLayoutInGridEx")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the layout designer on its columns tab, but only when the host's current view name
    ''' matches this control's EntityName under one of four pairings: Contact, Company, Group and
    ''' Opportunity. After the designer closes, the layout is reloaded, the thread waits, and the
    ''' list is refreshed.
    ''' </summary>
    Private Sub OpenSettingsForGridEx()
        Try
            ' Host application handlers are detached for the whole operation and reattached in
            ' Finally, so they come back even when the view does not match or an error is logged.
            RemoveHostAppplicationHandlers()
            Dim IsValid As Boolean = False
            If HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                If EntityName = "Contact" Then
                    IsValid = True
                End If
            ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyListView" Then
                If EntityName = "Company" Then
                    IsValid = True
                End If
            ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupListView" Then
                If EntityName = "Group" Then
                    IsValid = True
                End If
            ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityView" Then
                If EntityName = "Opportunity" Then
                    IsValid = True
                End If
            End If
            If IsValid Then
                OpenDesigner("TabColumns")
                LayoutLoadGridEx()
                ' Sleep blocks the calling thread for 1000 ms between reloading the layout and
                ' refreshing the list.
                System.Threading.Thread.Sleep(1000)
                RefreshList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ChangeLayoutInGridEx")
        Finally
            AddHostAppplicationHandlers()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as OpenSettingsForGridEx, but opens the designer on its color rules
    ''' tab. The handler detach and reattach, the view and entity check, and the reload, wait and
    ''' refresh order are the same.
    ''' </summary>
    Private Sub OpenColorRulesForGridEx()
        Try
            RemoveHostAppplicationHandlers()
            Dim IsValid As Boolean = False
            If HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                If EntityName = "Contact" Then
                    IsValid = True
                End If
            ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyListView" Then
                If EntityName = "Company" Then
                    IsValid = True
                End If
            ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupListView" Then
                If EntityName = "Group" Then
                    IsValid = True
                End If
            ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityView" Then
                If EntityName = "Opportunity" Then
                    IsValid = True
                End If
            End If
            If IsValid Then
                OpenDesigner("TabColorRules")
                LayoutLoadGridEx()
                ' The one-second pause here also blocks the calling thread before RefreshList
                ' runs.
                System.Threading.Thread.Sleep(1000)
                RefreshList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ChangeLayoutInGridEx")
        Finally
            AddHostAppplicationHandlers()
        End Try
    End Sub

#End Region 'Other Methods

End Class
