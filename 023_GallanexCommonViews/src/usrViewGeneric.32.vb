' Builds SQL text for a generic view control from the current state of its grid, chart and pivot
' controls. One property returns a SELECT list of the entity key plus every grid sort key. Two
' others each return either a SELECT list or a GROUP BY list, chosen by the isGroupby flag. Both
' start from the entity key and date columns, then add columns named by chart series, pivot fields
' and visible grid columns. Each field name goes through ConvertDataMemberForOLEDB2 with
' EntityName and EntityManager. Any exception is logged with LogError.Write, and the text built up
' to that point is returned.
Imports Gallanex.Common.Data
Imports Gallanex.Common.Data.SQL
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.ACTData

Partial Public Class usrViewGeneric
    Inherits UserControl

#Region "Loading Data"

#Region "Public Functions"

    '********************************************************************
    '
    '   Name:           GetSelectStringfromGridExUNifed UNIFIED VERSIONS
    '   Desciption:     Get SQL from Gridex and create column name 
    '                   with table name + column name for sorting 
    '                   for example: activitysubject to sort activity start date instead of activity id
    '
    '********************************************************************
    Private ReadOnly Property GetSelectStringfromGridExUnified() As String
        Get
            ' Starts empty, so a failure before the first assignment makes the property return an
            ' empty string.
            Dim lsqlstrselect As String = String.Empty
            Try
                ' Both branches build the same key column. For EntityName "Sales Lead" the text is
                ' "SELECT [SALES LEAD].[SALESLEADID] AS [Sales Lead SALES LEADID] ". Spaces are
                ' removed only from the column part, and the alias keeps the original casing
                ' before the upper-cased part.
                If Data.SQL.isParentACTEntity(EntityName.ToUpper) Then
                    lsqlstrselect = "SELECT [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] AS [" & EntityName & " " & EntityName.ToUpper & "ID] "
                Else
                    lsqlstrselect = "SELECT [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] AS [" & EntityName & " " & EntityName.ToUpper & "ID] "
                End If

                ' Sort keys are read in the grid's own order, and each adds one column. The
                ' DataMember is converted with no host table and no tag. The raw DataMember
                ' becomes the alias, so the result column carries the same name the grid sorts on.
                For Each lgridexsortkey As Janus.Windows.GridEX.GridEXSortKey In Me.usrGridExGeneric.GridEX.RootTable.SortKeys
                    lsqlstrselect = lsqlstrselect & ", " & Data.SQL.ConvertDataMemberForOLEDB2(ACTTableName.None, EntityName, lgridexsortkey.Column.DataMember, Nothing, False, Me.EntityManager) & " AS [" & lgridexsortkey.Column.DataMember & "]"
                Next

                Return lsqlstrselect
            Catch ex As Exception
                ' The property never throws. After logging, the partial text is returned by the
                ' line below the handler.
                LogError.Write(ex, "GetSelectStringfromGridExUnified")
            End Try
            Return lsqlstrselect
        End Get
    End Property


#End Region


#End Region

#Region "Friend Functions"
    ''' <summary>
    ''' Returns GROUP BY text when isGroupby is True, or a SELECT list otherwise. In GROUP BY mode
    ''' columns are added bare; in SELECT mode each is aliased with its field name. Of the parent
    ''' flags, only lParentContact changes the output: it gates CONTACT-prefixed grid columns and
    ''' the extra contact id column.
    ''' </summary>
    Private ReadOnly Property GetSelectGroupbyStringfromGridExUnifiedv6(ByVal isGroupby As Boolean, ByVal lParentContact As Boolean, ByVal lParentCompany As Boolean, ByVal lParentGroup As Boolean, ByVal lParentOpportunities As Boolean) As String
        Get
            ' Every later step appends to this one string, and the duplicate tests search it. The
            ' order of the sections below therefore decides which occurrence of a column is kept.
            Dim lsqlselectgroupbystring As String = String.Empty
            Try

                ' The GROUP BY base lists the same key and date expressions that the SELECT base
                ' below writes, minus the aliases.
                If isGroupby Then
                    If Data.SQL.isParentACTEntity(EntityName.ToUpper) Then
                        ' For EntityName "Opportunity" this gives "GROUP BY
                        ' [OPPORTUNITY].[OPPORTUNITYID], [OPPORTUNITY].[CREATE_DATE] ,
                        ' [OPPORTUNITY].[EDIT_DATE] ".
                        lsqlselectgroupbystring = "GROUP BY [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID], [" & EntityName.ToUpper & "].[CREATE_DATE] , [" & EntityName.ToUpper & "].[EDIT_DATE] "
                    Else
                        ' Entities that are not parents also group by ParentEntityID and
                        ' ParentEntityName, which keeps them valid in a grouped query.
                        lsqlselectgroupbystring = "GROUP BY [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] , [" & EntityName.ToUpper & "].[ParentEntityID], [" & EntityName.ToUpper & "].[ParentEntityName], [" & EntityName.ToUpper & "].[CREATE_DATE] , [" & EntityName.ToUpper & "].[EDIT_DATE] "
                    End If
                Else
                    If Data.SQL.isParentACTEntity(EntityName.ToUpper) Then
                        ' This compares EntityName exactly and case-sensitively, unlike the
                        ' upper-cased parent test above. It selects the opportunity id next to the
                        ' product id. The source column is PRODUCTSERVICEID, while the alias reads
                        ' PRODUCT_SERVICE PRODUCT_SERVICEID.
                        If EntityName = "PRODUCT_SERVICE" Then
                            lsqlselectgroupbystring = "SELECT [OPPORTUNITY].[OPPORTUNITYID] AS [OPPORTUNITY OPPORTUNITYID], [PRODUCT_SERVICE].[PRODUCTSERVICEID] AS [PRODUCT_SERVICE PRODUCT_SERVICEID], [" & EntityName.ToUpper & "].[CREATE_DATE] as [" & EntityName.ToUpper & " CREATE_DATE], [" & EntityName.ToUpper & "].[EDIT_DATE] as [" & EntityName.ToUpper & " EDIT_DATE] "
                        Else
                            lsqlselectgroupbystring = "SELECT [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] AS [" & EntityName & " " & EntityName.ToUpper & "ID], [" & EntityName.ToUpper & "].[CREATE_DATE] as [" & EntityName.ToUpper & " CREATE_DATE], [" & EntityName.ToUpper & "].[EDIT_DATE] as [" & EntityName.ToUpper & " EDIT_DATE] "
                        End If

                    Else
                        ' Display names are compared upper-cased, so any casing of the four
                        ' membership names matches. The base then comes from the host table
                        ' instead of the entity, and any other host leaves the base empty.
                        If EntityDisplayName.ToUpper = "Group_Membership".ToUpper Or EntityDisplayName.ToUpper = "Company_Membership".ToUpper Or EntityDisplayName.ToUpper = "Contact_Groups".ToUpper Or EntityDisplayName.ToUpper = "Contact_Company".ToUpper Then
                            If HostTableName = ACTTableName.Company Then
                                lsqlselectgroupbystring = "SELECT [COMPANY].[COMPANYID] AS [COMPANY COMPANYID], [COMPANY].[CREATE_DATE] as [COMPANY CREATE_DATE], [COMPANY].[EDIT_DATE] as [COMPANY EDIT_DATE] "
                            ElseIf HostTableName = ACTTableName.Group Then
                                lsqlselectgroupbystring = "SELECT [GROUP].[GROUPID] AS [GROUP GROUPID], [GROUP].[CREATE_DATE] as [GROUP CREATE_DATE], [GROUP].[EDIT_DATE] as [GROUP EDIT_DATE] "
                            Else

                            End If
                        Else
                            lsqlselectgroupbystring = "SELECT [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] AS [" & EntityName & " " & EntityName.ToUpper & "ID], [" & EntityName.ToUpper & "].[ParentEntityID] as [" & EntityName.ToUpper & " ParentEntityID], [" & EntityName.ToUpper & "].[ParentEntityName] as [" & EntityName.ToUpper & " ParentEntityName], [" & EntityName.ToUpper & "].[CREATE_DATE] as [" & EntityName.ToUpper & " CREATE_DATE], [" & EntityName.ToUpper & "].[EDIT_DATE] as [" & EntityName.ToUpper & " EDIT_DATE] "
                        End If
                    End If
                End If

                ' Each chart series can add up to three kinds of columns: its argument field, its
                ' value fields, and the field named inside its summary function. This section is
                ' skipped when there is no chart control.
                If Not usrChartGeneric Is Nothing Then
                    For Each lChartSeries As DevExpress.XtraCharts.Series In Me.usrChartGeneric.ChartControl1.Series
                        If Not lChartSeries.ArgumentDataMember Is Nothing Then
                            ' The activity start date-time field is never added from chart, pivot
                            ' or summary input. The comparison is upper-cased on both sides.
                            If lChartSeries.ArgumentDataMember.ToString.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper Then
                                If lChartSeries.ArgumentDataMember <> String.Empty Then
                                    Dim lsqlColumn As String = String.Empty
                                    ' Both branches make the same conversion. Only SELECT mode
                                    ' adds the alias, and only when the conversion returned text.
                                    ' An empty result means the field is left out.
                                    If isGroupby Then
                                        lsqlColumn = ConvertDataMemberForOLEDB2(ACTTableName.None, Me.EntityName, lChartSeries.ArgumentDataMember, Nothing, False, Me.EntityManager)
                                    Else
                                        lsqlColumn = ConvertDataMemberForOLEDB2(ACTTableName.None, Me.EntityName, lChartSeries.ArgumentDataMember, Nothing, False, Me.EntityManager)
                                        If lsqlColumn <> String.Empty Then lsqlColumn &= " AS [" & lChartSeries.ArgumentDataMember & "]"
                                    End If
                                    If lsqlColumn <> String.Empty Then
                                        ' The duplicate test is a case-insensitive substring
                                        ' search of everything built so far. In SELECT mode it
                                        ' looks for expression plus alias, so an expression
                                        ' already present under another alias is added again.
                                        If Not lsqlselectgroupbystring.ToUpper.Contains(lsqlColumn.ToUpper) Then
                                            lsqlselectgroupbystring &= "," & lsqlColumn
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        ' Value fields follow the same rules as the argument field: skip empty or
                        ' excluded names, convert, alias in SELECT mode, and append only if not
                        ' already present.
                        For Each lValueDataMember As String In lChartSeries.ValueDataMembers
                            If lValueDataMember <> String.Empty Then
                                If lValueDataMember.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper Then
                                    Dim lsqlColumn As String = String.Empty
                                    If isGroupby Then
                                        lsqlColumn = ConvertDataMemberForOLEDB2(ACTTableName.None, Me.EntityName, lValueDataMember, Nothing, False, Me.EntityManager)
                                    Else
                                        lsqlColumn = ConvertDataMemberForOLEDB2(ACTTableName.None, Me.EntityName, lValueDataMember, Nothing, False, Me.EntityManager)
                                        If lsqlColumn <> String.Empty Then lsqlColumn &= " AS [" & lValueDataMember & "]"
                                    End If
                                    If lsqlColumn <> String.Empty Then
                                        If Not lsqlselectgroupbystring.ToUpper.Contains(lsqlColumn.ToUpper) Then
                                            lsqlselectgroupbystring &= "," & lsqlColumn
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        ' Each series has its own handler, so a bad summary function is logged as
                        ' "Series.SummaryFunction" and the loop goes on with the next series.
                        Try
                            If lChartSeries.SummaryFunction <> String.Empty Then
                                If lChartSeries.SummaryFunction.IndexOf("[") > -1 Then
                                    ' Takes the text between the first "[" and the first "]". For
                                    ' "SUM([CONTACT Revenue])" that is "CONTACT Revenue". If "]"
                                    ' is missing, the negative length makes Substring throw, and
                                    ' the handler above catches it.
                                    Dim lfieldname As String = lChartSeries.SummaryFunction.Substring(lChartSeries.SummaryFunction.IndexOf("[") + 1, lChartSeries.SummaryFunction.IndexOf("]") - lChartSeries.SummaryFunction.IndexOf("[") - 1)
                                    If lfieldname.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper Then
                                        Dim lsqlColumn As String = String.Empty
                                        If isGroupby Then
                                            lsqlColumn = ConvertDataMemberForOLEDB2(ACTTableName.None, Me.EntityName, lfieldname, Nothing, False, Me.EntityManager)
                                        Else
                                            lsqlColumn = ConvertDataMemberForOLEDB2(ACTTableName.None, Me.EntityName, lfieldname, Nothing, False, Me.EntityManager)
                                            If lsqlColumn <> String.Empty Then lsqlColumn &= " AS [" & lfieldname & "]"
                                        End If
                                        If lsqlColumn <> String.Empty Then
                                            If Not lsqlselectgroupbystring.ToUpper.Contains(lsqlColumn.ToUpper) Then
                                                lsqlselectgroupbystring &= "," & lsqlColumn
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                        Catch ex As Exception
                            LogError.Write(ex, "Series.SummaryFunction")
                        End Try

                    Next
                End If

                'here we will show field in pivotgrid control on cube if they are not in grid -- make sure grid has column for relationship fiedls
                If Not Me.usrPivotGeneric Is Nothing Then
                    ' Pivot fields are added here so that fields shown in the pivot but not in the
                    ' grid still come back from the query. This section is skipped when there is
                    ' no pivot control.
                    For Each PivotGridField1 As DevExpress.XtraPivotGrid.PivotGridField In Me.usrPivotGeneric.PivotGridControl1.Fields

                        If PivotGridField1.FieldName <> String.Empty Then
                            If PivotGridField1.FieldName.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper Then

                                ' The conversion runs once per field. An empty result means the
                                ' field has no SQL mapping, and it is skipped.
                                Dim lsqlColumnDef As String = ConvertDataMemberForOLEDB2(ACTTableName.None, Me.EntityName, PivotGridField1.FieldName, Nothing, False, Me.EntityManager)
                                If lsqlColumnDef <> String.Empty Then

                                    Dim lsqlColumn As String = String.Empty
                                    If isGroupby Then
                                        lsqlColumn = lsqlColumnDef
                                    Else
                                        lsqlColumn = lsqlColumnDef & " AS [" & PivotGridField1.FieldName & "]"
                                    End If
                                    If lsqlColumn.Trim <> String.Empty Then
                                        If Not lsqlselectgroupbystring.ToUpper.Contains(lsqlColumn.ToUpper) Then
                                            ' Pivot and grid fragments are joined with ", ", while
                                            ' chart fragments use "," alone. The duplicate tests
                                            ' ignore the separator, so both forms work together.
                                            lsqlselectgroupbystring &= ", " & lsqlColumn
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    Next
                End If

                ' Columns are read by on-screen position, not by collection index, so the added
                ' columns follow the order the user sees.
                For vColumns As Integer = 0 To Me.usrGridExGeneric.GridEX.RootTable.Columns.Count - 1
                    Dim lcolumn As Janus.Windows.GridEX.GridEXColumn = Me.usrGridExGeneric.GridEX.RootTable.Columns.GetColumnInPosition(vColumns)

                    ' Hidden grid columns add nothing, even when a chart or pivot uses them. Those
                    ' fields arrive through the sections above.
                    If lcolumn.Visible = True Then

                        ' With a Contact or ActivityResults host, every grid column is skipped.
                        ' The query then holds only the base columns and the chart and pivot
                        ' fields.
                        Select Case Me.HostTableName
                            Case ACTTableName.Contact
                                Continue For
                            Case ACTTableName.ActivityResults
                                Continue For
                            Case Else


                                ' Any DataMember that starts with "CONTACT " (any casing) is left
                                ' out unless lParentContact is True. The empty branch is what
                                ' skips it.
                                If lcolumn.DataMember.ToUpper.StartsWith("CONTACT ") And lParentContact <> True Then

                                Else

                                    ' Unlike the chart and pivot fields, grid columns pass the
                                    ' host table and the column Tag to the converter. The same
                                    ' field name can therefore give a different expression here.
                                    Dim lsqlColumnDef As String = ConvertDataMemberForOLEDB2(Me.HostTableName, Me.EntityName, lcolumn.DataMember, lcolumn.Tag, False, Me.EntityManager)

                                    If lsqlColumnDef <> String.Empty Then
                                        Dim lsqlColumn As String = lsqlColumnDef & " AS [" & lcolumn.DataMember & "]"
                                        ' For the three contact-list columns, the duplicate test
                                        ' searches for [CONTACT].[CONTACT] instead of the
                                        ' converted text. If that expression is already present,
                                        ' nothing is added. Otherwise the converted definition is
                                        ' still what gets appended.
                                        If lcolumn.DataMember = "CONTACT Contacts - All" Or lcolumn.DataMember = "CONTACT Contacts - No Users" Or lcolumn.DataMember = "CONTACT Contacts - User Only" Then
                                            If isGroupby Then
                                                lsqlColumn = "[CONTACT].[CONTACT] "
                                            Else
                                                lsqlColumn = "[CONTACT].[CONTACT] AS [CONTACT CONTACT]"
                                            End If
                                        End If

                                        ' In GROUP BY mode the appended text is the bare
                                        ' definition plus a trailing space. In SELECT mode it is
                                        ' aliased with the DataMember, so result columns keep the
                                        ' grid's field names.
                                        If Not lsqlselectgroupbystring.ToUpper.Contains(lsqlColumn.ToUpper) Then
                                            If isGroupby Then
                                                lsqlselectgroupbystring &= ", " & lsqlColumnDef & " "
                                            Else

                                                lsqlselectgroupbystring &= ", " & lsqlColumnDef & " AS [" & lcolumn.DataMember & "]"
                                            End If


                                        End If
                                    End If
                                End If
                        End Select
                    End If
                Next


                'show contactid if selected column is contact! Note contacts are unmanaged in querbuilder via usrgridexgeneric
                Try
                    ' The test looks for the text CONTACT CONTACT, which appears in SELECT mode as
                    ' the alias of the contact column. When it is found and lParentContact is
                    ' True, the contact id is added under the alias [CONTACT CONTACTID].
                    If lsqlselectgroupbystring.ToUpper.Contains("CONTACT CONTACT") And lParentContact = True Then
                        ' The id expression comes from the converter with the host table, so it
                        ' matches how the contact columns above were converted. A failure here is
                        ' logged on its own, and the rest of the text is still returned.
                        Dim lsqlColumn As String = ConvertDataMemberForOLEDB2(Me.HostTableName, Me.EntityName, "CONTACT CONTACTID", Nothing, False, Me.EntityManager) & " AS [CONTACT CONTACTID]"
                        If Not lsqlselectgroupbystring.ToUpper.Contains(lsqlColumn.ToUpper) Then
                            lsqlselectgroupbystring &= ", " & lsqlColumn
                        End If
                    End If
                Catch exTrapLinkedContactID As Exception
                    LogError.Write(exTrapLinkedContactID, "SQLSelectGroupByStringfromGridExUNified CONTACTID")
                End Try

                ' The text is returned without a trailing clause terminator, so the caller joins
                ' it with the rest of the statement.
                Return lsqlselectgroupbystring

            Catch ex As Exception
                ' Logged under a fixed name. The partial text then goes back through the return
                ' below.
                LogError.Write(ex, "SQLSelectGroupByStringfromGridExUNified")
            End Try
            Return lsqlselectgroupbystring
        End Get
    End Property

    ''' <summary>
    ''' This variant has no lParentContact check, and only its GROUP BY base has the
    ''' PRODUCT_SERVICE and membership lists, to match the v6 SELECT it is grouped with. It adds
    ''' [CONTACT].[CONTACTID] whenever [CONTACT].[CONTACT] is present, in both modes.
    ''' </summary>
    Private ReadOnly Property GetSelectGroupbyStringfromGridExUnified(ByVal isGroupby As Boolean) As String
        Get
            ' Built up in the same order as the v6 property: base, chart, pivot, grid, then the
            ' contact id.
            Dim lsqlselectgroupbystring As String = String.Empty
            Try

                ' The GROUP BY base picks its key columns in this order: PRODUCT_SERVICE, then
                ' membership with a Company host, then membership with a Group host, then the
                ' generic entity key.
                If isGroupby Then
                    If Data.SQL.isParentACTEntity(EntityName.ToUpper) Then
                        If EntityName = "PRODUCT_SERVICE" Then
                            ' Groups by both the opportunity id and the product id, besides the
                            ' PRODUCT_SERVICE dates.
                            lsqlselectgroupbystring = "GROUP BY [OPPORTUNITY].[OPPORTUNITYID], [PRODUCT_SERVICE].[PRODUCTSERVICEID], [" & EntityName.ToUpper & "].[CREATE_DATE] , [" & EntityName.ToUpper & "].[EDIT_DATE] "
                        Else
                            lsqlselectgroupbystring = "GROUP BY [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID], [" & EntityName.ToUpper & "].[CREATE_DATE] , [" & EntityName.ToUpper & "].[EDIT_DATE] "
                        End If
                    ElseIf (EntityDisplayName.ToUpper = "Group_Membership".ToUpper Or EntityDisplayName.ToUpper = "Company_Membership".ToUpper Or EntityDisplayName.ToUpper = "Contact_Groups".ToUpper Or EntityDisplayName.ToUpper = "Contact_Company".ToUpper) AndAlso HostTableName = ACTTableName.Company Then
                        lsqlselectgroupbystring = "GROUP BY [COMPANY].[COMPANYID], [COMPANY].[CREATE_DATE] , [COMPANY].[EDIT_DATE] "
                    ElseIf (EntityDisplayName.ToUpper = "Group_Membership".ToUpper Or EntityDisplayName.ToUpper = "Company_Membership".ToUpper Or EntityDisplayName.ToUpper = "Contact_Groups".ToUpper Or EntityDisplayName.ToUpper = "Contact_Company".ToUpper) AndAlso HostTableName = ACTTableName.Group Then
                        lsqlselectgroupbystring = "GROUP BY [GROUP].[GROUPID], [GROUP].[CREATE_DATE] , [GROUP].[EDIT_DATE] "
                    Else
                        ' Non-parent entities, and membership names with another host, get the key
                        ' plus ParentEntityID, ParentEntityName and both dates.
                        lsqlselectgroupbystring = "GROUP BY [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] , [" & EntityName.ToUpper & "].[ParentEntityID], [" & EntityName.ToUpper & "].[ParentEntityName], [" & EntityName.ToUpper & "].[CREATE_DATE] , [" & EntityName.ToUpper & "].[EDIT_DATE] "
                    End If
                Else
                    If Data.SQL.isParentACTEntity(EntityName.ToUpper) Then
                        ' For EntityName "Opportunity" this gives the key aliased [Opportunity
                        ' OPPORTUNITYID] plus [OPPORTUNITY CREATE_DATE] and [OPPORTUNITY
                        ' EDIT_DATE].
                        lsqlselectgroupbystring = "SELECT [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] AS [" & EntityName & " " & EntityName.ToUpper & "ID], [" & EntityName.ToUpper & "].[CREATE_DATE] as [" & EntityName.ToUpper & " CREATE_DATE], [" & EntityName.ToUpper & "].[EDIT_DATE] as [" & EntityName.ToUpper & " EDIT_DATE] "
                    Else
                        lsqlselectgroupbystring = "SELECT [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] AS [" & EntityName & " " & EntityName.ToUpper & "ID], [" & EntityName.ToUpper & "].[ParentEntityID] as [" & EntityName.ToUpper & " ParentEntityID], [" & EntityName.ToUpper & "].[ParentEntityName] as [" & EntityName.ToUpper & " ParentEntityName], [" & EntityName.ToUpper & "].[CREATE_DATE] as [" & EntityName.ToUpper & " CREATE_DATE], [" & EntityName.ToUpper & "].[EDIT_DATE] as [" & EntityName.ToUpper & " EDIT_DATE] "
                    End If
                End If

                ' Chart columns follow the same rules as in the v6 property: skip empty or
                ' excluded fields, alias only in SELECT mode, and append only when the exact
                ' fragment is not already present.
                If Not usrChartGeneric Is Nothing Then
                    For Each lChartSeries As DevExpress.XtraCharts.Series In Me.usrChartGeneric.ChartControl1.Series
                        If Not lChartSeries.ArgumentDataMember Is Nothing Then
                            If lChartSeries.ArgumentDataMember.ToString.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper Then
                                If lChartSeries.ArgumentDataMember <> String.Empty Then
                                    Dim lsqlColumn As String = String.Empty
                                    If isGroupby Then
                                        lsqlColumn = ConvertDataMemberForOLEDB2(ACTTableName.None, Me.EntityName, lChartSeries.ArgumentDataMember, Nothing, False, Me.EntityManager)
                                    Else
                                        lsqlColumn = ConvertDataMemberForOLEDB2(ACTTableName.None, Me.EntityName, lChartSeries.ArgumentDataMember, Nothing, False, Me.EntityManager)
                                        If lsqlColumn <> String.Empty Then lsqlColumn &= " AS [" & lChartSeries.ArgumentDataMember & "]"
                                    End If
                                    If lsqlColumn <> String.Empty Then
                                        If Not lsqlselectgroupbystring.ToUpper.Contains(lsqlColumn.ToUpper) Then
                                            lsqlselectgroupbystring &= "," & lsqlColumn
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        For Each lValueDataMember As String In lChartSeries.ValueDataMembers
                            If lValueDataMember <> String.Empty Then
                                If lValueDataMember.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper Then
                                    Dim lsqlColumn As String = String.Empty
                                    If isGroupby Then
                                        lsqlColumn = ConvertDataMemberForOLEDB2(ACTTableName.None, Me.EntityName, lValueDataMember, Nothing, False, Me.EntityManager)
                                    Else
                                        lsqlColumn = ConvertDataMemberForOLEDB2(ACTTableName.None, Me.EntityName, lValueDataMember, Nothing, False, Me.EntityManager)
                                        If lsqlColumn <> String.Empty Then lsqlColumn &= " AS [" & lValueDataMember & "]"
                                    End If
                                    If lsqlColumn <> String.Empty Then
                                        If Not lsqlselectgroupbystring.ToUpper.Contains(lsqlColumn.ToUpper) Then
                                            lsqlselectgroupbystring &= "," & lsqlColumn
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        Try
                            If lChartSeries.SummaryFunction <> String.Empty Then
                                If lChartSeries.SummaryFunction.IndexOf("[") > -1 Then
                                    ' Only the first bracketed name of a summary function is used.
                                    ' A second field inside the same function adds nothing.
                                    Dim lfieldname As String = lChartSeries.SummaryFunction.Substring(lChartSeries.SummaryFunction.IndexOf("[") + 1, lChartSeries.SummaryFunction.IndexOf("]") - lChartSeries.SummaryFunction.IndexOf("[") - 1)
                                    If lfieldname.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper Then
                                        Dim lsqlColumn As String = String.Empty
                                        If isGroupby Then
                                            lsqlColumn = ConvertDataMemberForOLEDB2(ACTTableName.None, Me.EntityName, lfieldname, Nothing, False, Me.EntityManager)
                                        Else
                                            lsqlColumn = ConvertDataMemberForOLEDB2(ACTTableName.None, Me.EntityName, lfieldname, Nothing, False, Me.EntityManager)
                                            If lsqlColumn <> String.Empty Then lsqlColumn &= " AS [" & lfieldname & "]"
                                        End If
                                        If lsqlColumn <> String.Empty Then
                                            If Not lsqlselectgroupbystring.ToUpper.Contains(lsqlColumn.ToUpper) Then
                                                lsqlselectgroupbystring &= "," & lsqlColumn
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                        Catch ex As Exception
                            LogError.Write(ex, "Series.SummaryFunction")
                        End Try

                    Next
                End If

                'here we will show field in pivotgrid control on cube if they are not in grid -- make sure grid has column for relationship fiedls
                If Not Me.usrPivotGeneric Is Nothing Then
                    ' Pivot fields converted with no host table and no tag are added before the
                    ' grid columns. A grid column giving the same fragment is then not repeated.
                    For Each PivotGridField1 As DevExpress.XtraPivotGrid.PivotGridField In Me.usrPivotGeneric.PivotGridControl1.Fields

                        If PivotGridField1.FieldName <> String.Empty Then
                            If PivotGridField1.FieldName.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper Then

                                Dim lsqlColumnDef As String = ConvertDataMemberForOLEDB2(ACTTableName.None, Me.EntityName, PivotGridField1.FieldName, Nothing, False, Me.EntityManager)
                                If lsqlColumnDef <> String.Empty Then

                                    Dim lsqlColumn As String = String.Empty
                                    If isGroupby Then
                                        lsqlColumn = lsqlColumnDef
                                    Else
                                        lsqlColumn = lsqlColumnDef & " AS [" & PivotGridField1.FieldName & "]"
                                    End If
                                    If lsqlColumn.Trim <> String.Empty Then
                                        If Not lsqlselectgroupbystring.ToUpper.Contains(lsqlColumn.ToUpper) Then
                                            lsqlselectgroupbystring &= ", " & lsqlColumn
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    Next
                End If



                ' Visible columns are taken in display order. Any DataMember, contact or not, is
                ' considered here as long as it converts to non-empty text.
                For vColumns As Integer = 0 To Me.usrGridExGeneric.GridEX.RootTable.Columns.Count - 1
                    Dim lcolumn As Janus.Windows.GridEX.GridEXColumn = Me.usrGridExGeneric.GridEX.RootTable.Columns.GetColumnInPosition(vColumns)
                    If lcolumn.Visible = True Then

                        Select Case Me.HostTableName
                            Case ACTTableName.Contact
                                Continue For
                            Case ACTTableName.ActivityResults
                                Continue For
                            Case Else
                                ' The host table and column Tag go to the converter, as in the v6
                                ' grid loop.
                                Dim lsqlColumnDef As String = ConvertDataMemberForOLEDB2(Me.HostTableName, Me.EntityName, lcolumn.DataMember, lcolumn.Tag, False, Me.EntityManager)

                                If lsqlColumnDef <> String.Empty Then
                                    Dim lsqlColumn As String = lsqlColumnDef & " AS [" & lcolumn.DataMember & "]"
                                    ' The duplicate test for the three contact-list columns uses
                                    ' [CONTACT].[CONTACT], with an alias in SELECT mode. The
                                    ' appended text is still the converted definition.
                                    If lcolumn.DataMember = "CONTACT Contacts - All" Or lcolumn.DataMember = "CONTACT Contacts - No Users" Or lcolumn.DataMember = "CONTACT Contacts - User Only" Then
                                        If isGroupby Then
                                            lsqlColumn = "[CONTACT].[CONTACT] "
                                        Else
                                            lsqlColumn = "[CONTACT].[CONTACT] AS [CONTACT CONTACT]"
                                        End If
                                    End If

                                    ' A column whose fragment is already in the text, such as one
                                    ' added from the pivot section, is not appended twice.
                                    If Not lsqlselectgroupbystring.ToUpper.Contains(lsqlColumn.ToUpper) Then
                                        If isGroupby Then
                                            lsqlselectgroupbystring &= ", " & lsqlColumnDef & " "
                                        Else

                                            lsqlselectgroupbystring &= ", " & lsqlColumnDef & " AS [" & lcolumn.DataMember & "]"
                                        End If


                                    End If
                                End If
                        End Select

                    End If
                Next

                'show contactid if selected column is contact! Note contacts are unmanaged in querbuilder via usrgridexgeneric
                Try
                    ' The test looks for the bracketed contact expression rather than an alias. It
                    ' can match in both modes, and the id is appended with no AS alias.
                    If lsqlselectgroupbystring.ToUpper.Contains("[CONTACT].[CONTACT]") Then
                        Dim lsqlColumn As String = "[CONTACT].[CONTACTID]"
                        If Not lsqlselectgroupbystring.ToUpper.Contains(lsqlColumn.ToUpper) Then
                            lsqlselectgroupbystring &= ", " & lsqlColumn
                        End If
                    End If
                Catch exTrapLinkedContactID As Exception
                    ' A failure here is logged on its own, and the text built so far is still
                    ' returned.
                    LogError.Write(exTrapLinkedContactID, "SQLSelectGroupByStringfromGridExUNified CONTACTID")
                End Try

                Return lsqlselectgroupbystring

            Catch ex As Exception
                LogError.Write(ex, "SQLSelectGroupByStringfromGridExUNified")
            End Try
            ' Reached only after an exception. The text built before the failure is returned,
            ' which may be just the base clause.
            Return lsqlselectgroupbystring
        End Get
    End Property
#End Region

End Class
