' Prepares Act opportunity data for display and merging: it builds a fixed list of line-item merge
' fields, adds typed columns to a DataTable, and adds columns to a Janus GridEX root table and to
' a child product table. The DataTable method first adds a fixed set of summary columns. It then
' adds one column per opportunity field descriptor under its alias or column name, and a second
' under its display name, both prefixed with "OPPORTUNITY ". Both grid-building methods give the
' StatusNum column the same four-entry value list, built from the framework's preferred status
' strings. All members are Shared and keep no state of their own; they only change the table, grid
' or list they are given.
Option Explicit On

Imports Act.Framework.Database
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx

Imports Act.Framework


Partial Public Class Opportunities

    ''' <summary>
    ''' Calls the two-argument overload with lShowColumnNames set to False, so both overloads return
    ''' the same nine-field list.
    ''' </summary>
    Public Shared Function GetOpportunityLineItemsMergeFields(ByVal HostFramework As ActFramework) As ArrayList
        Try
            Return GetOpportunityLineItemsMergeFields(False, HostFramework)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns a new list of nine merge fields in a fixed order: Cost, Discount, ItemNumber, Name,
    ''' Position, Price, ProductID, Quantity, SubTotal. Each field passes the same string for its
    ''' first four arguments, Nothing as the fifth, and the object tag "OBJ:Opportunity". The list
    ''' is built afresh on each call, so callers may change it freely.
    ''' </summary>
    Public Shared Function GetOpportunityLineItemsMergeFields(ByVal lShowColumnNames As Boolean, ByVal ACTFM As ActFramework) As ArrayList
        Try
            ' The list is held as Object, so the Add calls below are bound at run time; the CType
            ' on return gives callers a typed ArrayList again.
            Dim al_subTotals As Object = New ArrayList()
            al_subTotals.Add(New Objects.ObjectMergeField("Cost", "Cost", "Cost", "Cost", Nothing, "OBJ:Opportunity"))
            al_subTotals.Add(New Objects.ObjectMergeField("Discount", "Discount", "Discount", "Discount", Nothing, "OBJ:Opportunity"))
            al_subTotals.Add(New Objects.ObjectMergeField("ItemNumber", "ItemNumber", "ItemNumber", "ItemNumber", Nothing, "OBJ:Opportunity"))
            al_subTotals.Add(New Objects.ObjectMergeField("Name", "Name", "Name", "Name", Nothing, "OBJ:Opportunity"))
            al_subTotals.Add(New Objects.ObjectMergeField("Position", "Position", "Position", "Position", Nothing, "OBJ:Opportunity"))
            al_subTotals.Add(New Objects.ObjectMergeField("Price", "Price", "Price", "Price", Nothing, "OBJ:Opportunity"))
            al_subTotals.Add(New Objects.ObjectMergeField("ProductID", "ProductID", "ProductID", "ProductID", Nothing, "OBJ:Opportunity"))
            al_subTotals.Add(New Objects.ObjectMergeField("Quantity", "Quantity", "Quantity", "Quantity", Nothing, "OBJ:Opportunity"))
            al_subTotals.Add(New Objects.ObjectMergeField("SubTotal", "SubTotal", "SubTotal", "SubTotal", Nothing, "OBJ:Opportunity"))

            Return CType(al_subTotals, ArrayList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ' Name: AddColumnsFromDescriptorsMutable()
    ' Desc: add columns (not visible yet) to datatable from Opportunity object.  
    ' these columns display ready for data
    Public Shared Sub AddColumnsFromDescriptorsMutable(ByVal HostFramework As ActFramework, ByVal dt As DataTable)
        ' add columns from descriptors
        Try
            ' add UID, and stagenum
            If dt.Columns("OpportunityID") Is Nothing Then
                ' Each fixed column is added only when no column with that name exists yet, so
                ' calling this twice on one table adds nothing the second time. An existing column
                ' with a different type is left as it is.
                dt.Columns.Add("OpportunityID", Type.GetType("System.Guid"))
            End If
            If dt.Columns("OPPORTUNITY AssociatedContacts") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY AssociatedContacts", Type.GetType("System.String"))
            End If
            If dt.Columns("OPPORTUNITY AssociatedGroups") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY AssociatedGroups", Type.GetType("System.String"))
            End If
            If dt.Columns("OPPORTUNITY AssociatedCompanies") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY AssociatedCompanies", Type.GetType("System.String"))
            End If
            If dt.Columns("OPPORTUNITY ContactNames") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY ContactNames", Type.GetType("System.String"))
            End If
            If dt.Columns("OPPORTUNITY CompanyNames") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY CompanyNames", Type.GetType("System.String"))
            End If
            If dt.Columns("OPPORTUNITY TotalQuantity") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY TotalQuantity", Type.GetType("System.Decimal"))
            End If
            If dt.Columns("OPPORTUNITY STATUS") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY STATUS", Type.GetType("System.String"))
            End If
            If dt.Columns("OPPORTUNITY STATUSNUM") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY STATUSNUM", Type.GetType("System.Int32"))
            End If
            If dt.Columns("OPPORTUNITY ProductNames") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY ProductNames", Type.GetType("System.String"))
            End If
            If dt.Columns("OPPORTUNITY ProductItemNumbers") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY ProductItemNumbers", Type.GetType("System.String"))
            End If
            If dt.Columns("OPPORTUNITY NAME") Is Nothing Then 'lookups are handled as dbkey/text. this column holds key, which
                dt.Columns.Add("OPPORTUNITY NAME", Type.GetType("System.String"))
            End If

            If dt.Columns("OPPORTUNITY OPPORTUNITY NAME") Is Nothing Then 'desktop grid duplicates'
                dt.Columns.Add("OPPORTUNITY OPPORTUNITY NAME", Type.GetType("System.String"))
            End If
            If dt.Columns("OPPORTUNITY OPPORTUNITY_NAME") Is Nothing Then 'webgrid duplicates
                dt.Columns.Add("OPPORTUNITY OPPORTUNITY_NAME", Type.GetType("System.String"))
            End If

            '04/03/12 added montage's unloaded virtual bound columns
            If dt.Columns("OPPORTUNITY ActivitiesOpen") Is Nothing Then
                ' Activity summary columns: counts and durations are Int32, next and last dates
                ' are DateTime, and the percentage columns are Decimal.
                dt.Columns.Add("OPPORTUNITY ActivitiesOpen", Type.GetType("System.Int32"))
            End If
            If dt.Columns("OPPORTUNITY ActivitiesClosed") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY ActivitiesClosed", Type.GetType("System.Int32"))
            End If
            If dt.Columns("OPPORTUNITY ActivitiesNext") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY ActivitiesNext", Type.GetType("System.DateTime"))
            End If
            If dt.Columns("OPPORTUNITY ActivitiesLast") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY ActivitiesLast", Type.GetType("System.DateTime"))
            End If
            If dt.Columns("OPPORTUNITY GROSSMARGINPERCENTAGE") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY GROSSMARGINPERCENTAGE", Type.GetType("System.Decimal"))
            End If
            If dt.Columns("OPPORTUNITY ActivitiesClosedPercentage") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY ActivitiesClosedPercentage", Type.GetType("System.Decimal"))
            End If
            If dt.Columns("OPPORTUNITY ActivitiesOpenDuration") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY ActivitiesOpenDuration", Type.GetType("System.Int32"))
            End If
            If dt.Columns("OPPORTUNITY ActivitiesClosedDuration") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY ActivitiesClosedDuration", Type.GetType("System.Int32"))
            End If
            If dt.Columns("OPPORTUNITY ActivitiesClosedPercentageDuration") Is Nothing Then
                dt.Columns.Add("OPPORTUNITY ActivitiesClosedPercentageDuration", Type.GetType("System.Decimal"))
            End If
            '
            
            For Each lField As MutableEntities.MutableEntityFieldDescriptor In CType(HostFramework.Opportunities, MutableEntities.MutableEntityManager).GetFieldDescriptors()
                ' The key prefers the descriptor's Alias over its ColumnName. For example,
                ' ColumnName "X" with Alias "Y" gives "OPPORTUNITY Y"; with no Alias it gives
                ' "OPPORTUNITY X".
                Dim lstrFieldName As String = "OPPORTUNITY " & lField.ColumnName
                If Not lField.Alias Is Nothing Then
                    lstrFieldName = "OPPORTUNITY " & lField.Alias
                End If
                If dt.Columns(lstrFieldName) Is Nothing Then
                    ' Type.GetType with only a full name finds types in mscorlib and the calling
                    ' assembly. A property type from another assembly resolves to Nothing and the
                    ' column falls back to Object.
                    If System.Type.GetType(lField.PropertyType.FullName) Is Nothing Then
                        dt.Columns.Add(lstrFieldName, Type.GetType("System.Object"))
                    Else
                        dt.Columns.Add(lstrFieldName, Type.GetType(lField.PropertyType.FullName))
                    End If
                Else
                    ' An existing column is retyped only when its display name is not "Status";
                    ' Status columns keep whatever type they already have.
                    Select Case lField.DisplayName
                        Case "Status"
                        Case Else
                            Dim lstrType As String = String.Empty
                            Select Case lField.ACTFieldType
                                Case Act.Framework.Database.FieldDataType.ADate
                                    lstrType = "System.DateTime"
                                Case Act.Framework.Database.FieldDataType.Currency
                                    lstrType = "System.Decimal"
                                Case Act.Framework.Database.FieldDataType.customaddress
                                    lstrType = "System.String"
                                Case Act.Framework.Database.FieldDataType.float
                                    lstrType = "System.Decimal"
                                Case Act.Framework.Database.FieldDataType.FutureDate
                                    lstrType = "System.DateTime"
                                Case Act.Framework.Database.FieldDataType.FutureMonthYear
                                    lstrType = "System.DateTime"
                                Case Act.Framework.Database.FieldDataType.Integer
                                    ' The mapping below is fixed: Integer and float become
                                    ' Decimal, List becomes Int32, percent becomes String,
                                    ' ManagedValueList becomes Object, and any type not listed
                                    ' becomes String.
                                    lstrType = "System.Decimal"
                                Case Act.Framework.Database.FieldDataType.JoinOneToAny
                                    lstrType = "System.String"
                                Case Act.Framework.Database.FieldDataType.JoinOneToMany
                                    lstrType = "System.String"
                                Case Act.Framework.Database.FieldDataType.JoinOneToOne
                                    lstrType = "System.String"
                                Case CType(5, Act.Framework.Database.FieldDataType)
                                    lstrType = "System.String"
                                Case Act.Framework.Database.FieldDataType.List
                                    lstrType = "System.Int32"
                                Case Act.Framework.Database.FieldDataType.memo
                                    lstrType = "System.String"
                                Case Act.Framework.Database.FieldDataType.ManagedValueList
                                    lstrType = "System.Object"
                                Case Act.Framework.Database.FieldDataType.Month_Year
                                    lstrType = "System.DateTime"
                                Case Act.Framework.Database.FieldDataType.percent
                                    lstrType = "System.String"
                                Case Act.Framework.Database.FieldDataType.text
                                    lstrType = "System.String"
                                Case Act.Framework.Database.FieldDataType.Yes_No
                                    lstrType = "System.Boolean"
                                Case Else
                                    lstrType = "System.String"
                            End Select
                            ' A column whose type differs from the mapped type is dropped and
                            ' added again with that type. Its values in every row are lost, and it
                            ' moves to the end of the column order. For example, a Currency field
                            ' whose column is typed String gives "System.Decimal" <>
                            ' "System.String", so it is rebuilt as Decimal. The OPPORTUNITY
                            ' OPPORTUNITYID column is never rebuilt.
                            If lstrType <> CType(dt.Columns(lstrFieldName.ToString.ToUpper).DataType.FullName, [String]) AndAlso _
                              lstrFieldName.ToUpper <> "OPPORTUNITY OPPORTUNITYID" Then
                                dt.Columns.Remove(lstrFieldName.ToString.ToUpper)
                                dt.Columns.Add(lstrFieldName, Type.GetType(lstrType))
                            End If
                    End Select
                End If
                ' create column with display name
                If lField.DisplayName Is Nothing Then
                    ' Second pass for the same descriptor, keyed by DisplayName, or by ColumnName
                    ' when DisplayName is Nothing. One field can therefore yield two columns. When
                    ' the display name equals the alias, this pass finds the column the first pass
                    ' just made and only runs the type check on it.
                    lstrFieldName = "OPPORTUNITY " & lField.ColumnName
                Else
                    lstrFieldName = "OPPORTUNITY " & lField.DisplayName
                End If
                If dt.Columns(lstrFieldName) Is Nothing Then
                    If System.Type.GetType(lField.PropertyType.FullName) Is Nothing Then
                        dt.Columns.Add(lstrFieldName, Type.GetType("System.Object"))
                    Else
                        dt.Columns.Add(lstrFieldName, Type.GetType(lField.PropertyType.FullName))
                    End If
                Else
                    Select Case lField.DisplayName
                        Case "Status"
                        Case Else
                            Dim lstrType As String = String.Empty
                            Select Case lField.ACTFieldType
                                Case Act.Framework.Database.FieldDataType.ADate
                                    lstrType = "System.DateTime"
                                Case Act.Framework.Database.FieldDataType.Currency
                                    lstrType = "System.Decimal"
                                Case Act.Framework.Database.FieldDataType.customaddress
                                    lstrType = "System.String"
                                Case Act.Framework.Database.FieldDataType.float
                                    lstrType = "System.Decimal"
                                Case Act.Framework.Database.FieldDataType.FutureDate
                                    lstrType = "System.DateTime"
                                Case Act.Framework.Database.FieldDataType.FutureMonthYear
                                    lstrType = "System.DateTime"
                                Case Act.Framework.Database.FieldDataType.Integer
                                    lstrType = "System.Decimal"
                                Case Act.Framework.Database.FieldDataType.JoinOneToAny
                                    lstrType = "System.String"
                                Case Act.Framework.Database.FieldDataType.JoinOneToMany
                                    lstrType = "System.String"
                                Case Act.Framework.Database.FieldDataType.JoinOneToOne
                                    lstrType = "System.String"
                                Case CType(5, Act.Framework.Database.FieldDataType)
                                    lstrType = "System.String"
                                Case Act.Framework.Database.FieldDataType.List
                                    lstrType = "System.Int32"
                                Case Act.Framework.Database.FieldDataType.memo
                                    lstrType = "System.String"
                                Case Act.Framework.Database.FieldDataType.ManagedValueList
                                    lstrType = "System.Object"
                                Case Act.Framework.Database.FieldDataType.Month_Year
                                    lstrType = "System.DateTime"
                                Case Act.Framework.Database.FieldDataType.percent
                                    lstrType = "System.String"
                                Case Act.Framework.Database.FieldDataType.text
                                    lstrType = "System.String"
                                Case Act.Framework.Database.FieldDataType.Yes_No
                                    lstrType = "System.Boolean"
                                Case Else
                                    lstrType = "System.String"
                            End Select
                            ' Same retype rule as the first pass, applied to the display-name
                            ' column; a mismatch again drops the column's data and moves it to the
                            ' end.
                            If lstrType <> CType(dt.Columns(lstrFieldName.ToString.ToUpper).DataType.FullName, [String]) AndAlso _
                              lstrFieldName.ToUpper <> "OPPORTUNITY OPPORTUNITYID" Then
                                dt.Columns.Remove(lstrFieldName.ToString.ToUpper)
                                dt.Columns.Add(lstrFieldName, Type.GetType(lstrType))
                            End If
                    End Select
                End If
            Next
            '
        Catch ex As Exception

            ' Any failure, including one partway through the descriptor loop, reaches the caller;
            ' columns added before the failure stay in the table.
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Adds the fixed lookup columns (Contact, Company, Record Manager, Opportunity Name, Stage,
    ''' StatusNum, Total, Weighted_Total) through GridExFunctions.GridExColumnCreate. All are
    ''' created as text type with the caller's visibility, and a few get extra styling afterwards.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        ' these fields are always added for lookups
        Dim lGridCol As GridEXColumn
        Try
            Call GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.text, "OPPORTUNITY", "OPPORTUNITY Contact", "Contact", "Contact", lVisible)
            ' Styling is applied only when a column with this key is found in the root table after
            ' creation; otherwise the step is skipped quietly.
            lGridCol = CType(GridEx.RootTable.Columns("OPPORTUNITY Contact"), GridEXColumn)
            If Not lGridCol Is Nothing Then
                ' The Contact column is set to 150 wide and shown as a link.
                lGridCol.Width = 150
                lGridCol.ColumnType = ColumnType.Link
            End If
            '
            Call GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.text, "OPPORTUNITY", "OPPORTUNITY Company", "Company", "Company", lVisible)
            Call GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.text, "OPPORTUNITY", "OPPORTUNITY Record Manager", "Record Manager", "Record Manager", lVisible)

            Call GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.text, "OPPORTUNITY", "OPPORTUNITY Opportunity_Name", "Opportunity Name", "Name", lVisible)
            ' The context-menu button and link styling go to whatever root-table column is keyed
            ' OPPORTUNITY Name, if one exists.
            lGridCol = CType(GridEx.RootTable.Columns("OPPORTUNITY Name"), GridEXColumn)
            If Not lGridCol Is Nothing Then
                lGridCol.ButtonDisplayMode = CellButtonDisplayMode.Always
                lGridCol.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.ContextMenu
                lGridCol.ColumnType = ColumnType.Link
            End If

            Call GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.text, "OPPORTUNITY", "OPPORTUNITY Stage", "Stage", "Stage", lVisible)
            Call GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.text, "OPPORTUNITY", "OPPORTUNITY StatusNum", "StatusNum", "Status", lVisible)
            '
            lGridCol = CType(GridEx.RootTable.Columns("OPPORTUNITY StatusNum"), GridEXColumn)
            If Not lGridCol Is Nothing Then
                ' The value list is cleared before filling, so repeated calls leave exactly four
                ' entries. Stored integers 0 to 3 show as the preferred strings for Open, Won,
                ' Lost and Closed; for example, a cell holding 1 shows Won's preferred string.
                lGridCol.HasValueList = True
                lGridCol.ValueList.Clear()
                Dim s1 As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Open)
                Dim s2 As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Won)
                Dim s3 As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Lost)
                Dim s4 As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Closed)
                lGridCol.ValueList.Add(New GridEXValueListItem(CInt(0), s1))
                lGridCol.ValueList.Add(New GridEXValueListItem(CInt(1), s2))
                lGridCol.ValueList.Add(New GridEXValueListItem(CInt(2), s3))
                lGridCol.ValueList.Add(New GridEXValueListItem(CInt(3), s4))
            End If
            '
            ' these fields are virtual fields, if visible too it kills performance
            Call GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.text, "OPPORTUNITY", "OPPORTUNITY Total", "Total", "Total", lVisible)
            ' Weighted_Total is created with the caption argument "Weighted", while Total uses
            ' "Total" for each name.
            Call GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.text, "OPPORTUNITY", "OPPORTUNITY Weighted_Total", "Weighted_Total", "Weighted", lVisible)
            '
        Catch ex As Exception
            '   throw exception back, since we assume we will always add these columns
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Calls the four-argument overload with lUpdateCaption set to False.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        AddColumnsFromFieldDescriptors(HostFramework, GridEx, lVisible, False)
    End Sub

    ''' <summary>
    ''' Adds one grid column per opportunity field descriptor. Each descriptor passes its Act field
    ''' type, ColumnName, Alias and DisplayName. Visibility and caption updating come from the
    ''' caller.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, _
    ByVal lVisible As Boolean, ByVal lUpdateCaption As Boolean)
        Try
            ' The OPPORTUNITYID column is always created with visibility False, whatever lVisible
            ' is.
            Call GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.text, "OPPORTUNITY", "OPPORTUNITYID", "OPPORTUNITYID", "OPPORTUNITYID", False)
            For Each lField As MutableEntities.MutableEntityFieldDescriptor In CType(HostFramework.Opportunities, MutableEntities.MutableEntityManager).GetFieldDescriptors()
                Call GridExFunctions.GridExColumnCreate(GridEx, lField.ACTFieldType, "OPPORTUNITY", lField.ColumnName, lField.Alias, lField.DisplayName, lVisible, lUpdateCaption)
            Next

            '
            Dim lGridCol As GridEXColumn = CType(GridEx.RootTable.Columns("OPPORTUNITY StatusNum"), GridEXColumn)
            ' Fills the StatusNum value list with the same four entries, in the same order, as
            ' AddColumnsForDefaultLayout. The grid therefore shows the same status strings
            ' whichever method built the column.
            If Not lGridCol Is Nothing Then
                lGridCol.HasValueList = True
                lGridCol.ValueList.Clear()
                Dim s1 As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Open)
                Dim s2 As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Won)
                Dim s3 As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Lost)
                Dim s4 As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Closed)
                lGridCol.ValueList.Add(New GridEXValueListItem(CInt(0), s1))
                lGridCol.ValueList.Add(New GridEXValueListItem(CInt(1), s2))
                lGridCol.ValueList.Add(New GridEXValueListItem(CInt(2), s3))
                lGridCol.ValueList.Add(New GridEXValueListItem(CInt(3), s4))
            End If
        Catch ex As Exception
            ' Rethrows with the original stack trace; columns created before the failure remain in
            ' the grid.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Adds one hidden column to the child table for each opportunity-product field descriptor.
    ''' Each column is keyed and captioned by DisplayName and bound to the descriptor's Name. It
    ''' returns at once when no framework is given.
    ''' </summary>
    Public Shared Sub AddColumnsChildFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal mGridChildTable As GridEXTable, ByVal lVisible As Boolean)
        If HostFramework Is Nothing Then Exit Sub
        Try
            For Each lField As MutableEntities.MutableEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors()
                'child columns not filled with framework data, only in display so far (need UI for adding fields.)
                If mGridChildTable.Columns.Item(lField.DisplayName) Is Nothing Then
                    Dim glccolopc As New GridEXColumn
                    glccolopc.Caption = lField.DisplayName
                    glccolopc.FilterEditType = FilterEditType.Combo
                    If glccolopc.Caption = String.Empty Then
                        glccolopc.Caption = lField.DisplayName
                    End If

                    glccolopc.DataMember = lField.Name
                    glccolopc.Key = lField.DisplayName
                    ' New columns are hidden but listed in the field chooser, so users can turn
                    ' them on; they use a combo box for filtering.
                    glccolopc.ShowInFieldChooser = True
                    glccolopc.Visible = False

                    mGridChildTable.Columns.Add(glccolopc)
                End If
            Next

            Dim lIsVisibleGridItem As Integer = 0
            ' Scans the child columns and stops at the first visible one.
            For Each lGridCol As GridEXColumn In mGridChildTable.Columns
                If lGridCol.Visible Then
                    lIsVisibleGridItem = 1
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' Errors here are logged, not rethrown, so the caller continues with whatever columns
            ' were added before the failure. A null child table is handled the same way.
            LogError.Write(ex, "AddColumnsChildFromFieldDescriptors")
        End Try
    End Sub


End Class
