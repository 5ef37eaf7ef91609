' Builds default layouts for DevExpress pivot grids and declares the dashboard components that
' show a table as a pivot. AddDefaultSeries fills an empty grid with three fields chosen by table
' name: a row field for the person responsible, a column field for a date grouped by month, and a
' data field counting records. AddDashboardDefaultSeries calls it and then gives every field name
' the upper-cased table name as a prefix. PivotSetDefaultStyle hides headers and menus and
' collapses the grid. Each DashboardPivot class fixes its table name and the pivot style before
' its base initialisation runs.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting
Imports DevExpress.XtraPivotGrid
Imports DevExpress.PivotGrid
Imports DevExpress.Data.PivotGrid

''' <summary>
''' Holds only shared methods, so callers use it without an instance; each method takes the grid to
''' change as its argument, and all but AddDashboardDefaultSeries catch and log their own errors.
''' </summary>
Public Class Pivot
    ''' <summary>
    ''' Adds fields only when the grid has none, so a layout already on the control is never
    ''' replaced or doubled. The table name is matched case-insensitively, and most field names are
    ''' the upper-cased table name, a space and the column, e.g. "contact" gives "CONTACT
    ''' RECORD_MANAGER", "CONTACT CREATE_DATE" and "CONTACT CONTACTID" captioned "CONTACT ID". Any
    ''' exception, including the one a Nothing table name raises on ToUpper, is logged and not
    ''' rethrown.
    ''' </summary>
    Public Shared Sub AddDefaultSeries(ByVal PivotControl As PivotGridControl, ByVal TableName As String)
        Try
            ' One variable is reused for every field; each New replaces it only after the previous
            ' field is in the control's Fields collection, so earlier fields stay in the grid.
            Dim PivotGridField As DevExpress.XtraPivotGrid.PivotGridField


            ' ExternalSQL, in any letter case, never gets default fields, whether the grid is
            ' empty or not.
            If TableName.ToUpper = "ExternalSQL".ToUpper Then
                Return
            End If

            ' Calling the method twice on the same grid therefore adds the fields once, and a grid
            ' with even one field gets nothing.
            If PivotControl.Fields.Count = 0 Then
                ' Every case adds exactly three fields in the same order: row, column, data. Names
                ' not listed fall to Case Else, which builds the same record manager, create date
                ' and ID fields as CONTACT, COMPANY, GROUP and NOTE do.
                Select Case TableName.ToUpper
                    Case "ACTIVITY"
                        ' ACTIVITY is the only case whose row and data fields use plain column
                        ' names without the table prefix; only its date field carries it.
                        PivotGridField = New PivotGridField("ORGANIZER", PivotArea.RowArea)
                        PivotGridField.Caption = "Organizer"
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotControl.Fields.Add(PivotGridField)

                        PivotGridField = New PivotGridField(TableName.ToUpper & " START_DATE_TIME", PivotArea.ColumnArea)
                        PivotGridField.Caption = "Start Date"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        ' DateMonth groups by the month alone, so dates in the same month of
                        ' different years share one column, e.g. March of two years adds into a
                        ' single March column.
                        PivotGridField.GroupInterval = PivotGroupInterval.DateMonth
                        PivotControl.Fields.Add(PivotGridField)

                        ' Counts ACTIVITY_TYPE values, so each cell holds the number of activities
                        ' for that organizer and month; the caption says Count rather than naming
                        ' the column.
                        PivotGridField = New PivotGridField("ACTIVITY_TYPE", PivotArea.DataArea)
                        PivotGridField.Caption = "Count"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotControl.Fields.Add(PivotGridField)

                    Case "COMPANY"
                        PivotGridField = New PivotGridField(TableName.ToUpper & " RECORD_MANAGER", PivotArea.RowArea)
                        PivotGridField.Caption = "Manager"
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotControl.Fields.Add(PivotGridField)

                        PivotGridField = New PivotGridField(TableName.ToUpper & " CREATE_DATE", PivotArea.ColumnArea)
                        PivotGridField.Caption = "Created"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.DateMonth
                        PivotControl.Fields.Add(PivotGridField)

                        ' The table name appears twice in the ID field, e.g. COMPANY gives
                        ' "COMPANY COMPANYID" with caption "COMPANY ID"; with Count each cell is
                        ' the number of companies for that manager and month.
                        PivotGridField = New PivotGridField(TableName.ToUpper & " " & TableName.ToUpper & "ID", PivotArea.DataArea)
                        PivotGridField.Caption = TableName.ToUpper & " ID"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotControl.Fields.Add(PivotGridField)

                    Case "CONTACT"
                        PivotGridField = New PivotGridField(TableName.ToUpper & " RECORD_MANAGER", PivotArea.RowArea)
                        PivotGridField.Caption = "Manager"
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotControl.Fields.Add(PivotGridField)

                        PivotGridField = New PivotGridField(TableName.ToUpper & " CREATE_DATE", PivotArea.ColumnArea)
                        PivotGridField.Caption = "Created"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.DateMonth
                        PivotControl.Fields.Add(PivotGridField)

                        PivotGridField = New PivotGridField(TableName.ToUpper & " " & TableName.ToUpper & "ID", PivotArea.DataArea)
                        PivotGridField.Caption = TableName.ToUpper & " ID"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotControl.Fields.Add(PivotGridField)
                    Case "GROUP"
                        PivotGridField = New PivotGridField(TableName.ToUpper & " RECORD_MANAGER", PivotArea.RowArea)
                        PivotGridField.Caption = "Manager"
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotControl.Fields.Add(PivotGridField)

                        PivotGridField = New PivotGridField(TableName.ToUpper & " CREATE_DATE", PivotArea.ColumnArea)
                        PivotGridField.Caption = "Created"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.DateMonth
                        PivotControl.Fields.Add(PivotGridField)

                        PivotGridField = New PivotGridField(TableName.ToUpper & " " & TableName.ToUpper & "ID", PivotArea.DataArea)
                        PivotGridField.Caption = TableName.ToUpper & " ID"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotControl.Fields.Add(PivotGridField)

                    ' HISTORY takes its column dates from START_DATE_TIME, captioned Started,
                    ' instead of CREATE_DATE.
                    Case "HISTORY"
                        PivotGridField = New PivotGridField(TableName.ToUpper & " RECORD_MANAGER", PivotArea.RowArea)
                        PivotGridField.Caption = "Manager"
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotControl.Fields.Add(PivotGridField)

                        PivotGridField = New PivotGridField(TableName.ToUpper & " START_DATE_TIME", PivotArea.ColumnArea)
                        PivotGridField.Caption = "Started"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.DateMonth
                        PivotControl.Fields.Add(PivotGridField)

                        PivotGridField = New PivotGridField(TableName.ToUpper & " " & TableName.ToUpper & "ID", PivotArea.DataArea)
                        PivotGridField.Caption = TableName.ToUpper & " ID"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotControl.Fields.Add(PivotGridField)
                    Case "NOTE"
                        'Create the fields for the note pivot grid
                        PivotGridField = New PivotGridField(TableName.ToUpper & " RECORD_MANAGER", PivotArea.RowArea)
                        PivotGridField.Caption = "Manager"
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotControl.Fields.Add(PivotGridField)

                        PivotGridField = New PivotGridField(TableName.ToUpper & " CREATE_DATE", PivotArea.ColumnArea)
                        PivotGridField.Caption = "Created"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.DateMonth
                        PivotControl.Fields.Add(PivotGridField)

                        PivotGridField = New PivotGridField(TableName.ToUpper & " " & TableName.ToUpper & "ID", PivotArea.DataArea)
                        PivotGridField.Caption = TableName.ToUpper & " ID"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotControl.Fields.Add(PivotGridField)
                    ' OPPORTUNITY groups its columns by ACTUAL_CLOSE_DATE, so each opportunity is
                    ' counted under the month it closed.
                    Case "OPPORTUNITY"
                        PivotGridField = New PivotGridField(TableName.ToUpper & " RECORD_MANAGER", PivotArea.RowArea)
                        PivotGridField.Caption = "Manager"
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotControl.Fields.Add(PivotGridField)

                        PivotGridField = New PivotGridField(TableName.ToUpper & " ACTUAL_CLOSE_DATE", PivotArea.ColumnArea)
                        PivotGridField.Caption = "Close Date"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.DateMonth
                        PivotControl.Fields.Add(PivotGridField)

                        PivotGridField = New PivotGridField(TableName.ToUpper & " " & TableName.ToUpper & "ID", PivotArea.DataArea)
                        PivotGridField.Caption = TableName.ToUpper & " ID"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotControl.Fields.Add(PivotGridField)
                    ' Any other name gets the generic three fields, which find data only if the
                    ' source has columns with those built names.
                    Case Else
                        PivotGridField = New PivotGridField(TableName.ToUpper & " RECORD_MANAGER", PivotArea.RowArea)
                        PivotGridField.Caption = "Manager"
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotControl.Fields.Add(PivotGridField)

                        PivotGridField = New PivotGridField(TableName.ToUpper & " CREATE_DATE", PivotArea.ColumnArea)
                        PivotGridField.Caption = "Created"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.DateMonth
                        PivotControl.Fields.Add(PivotGridField)

                        PivotGridField = New PivotGridField(TableName.ToUpper & " " & TableName.ToUpper & "ID", PivotArea.DataArea)
                        PivotGridField.Caption = TableName.ToUpper & " ID"
                        PivotGridField.SummaryType = PivotSummaryType.Count
                        PivotGridField.GroupInterval = PivotGroupInterval.Default
                        PivotControl.Fields.Add(PivotGridField)
                End Select
            End If

        Catch ex As Exception
            ' The error is logged and swallowed, so the caller cannot tell that fields are
            ' missing; fields added before the failure stay in the grid.
            LogError.Write(ex, "PivotAddDefaultSeries")
        End Try
    End Sub

    ''' <summary>
    ''' The table's default fields for a dashboard's pivot, named as the dashboard's records name their columns
    ''' ("TABLE COLUMN", GetDashboardSQLFields); the activity defaults name the views' plain columns.
    ''' </summary>
    Public Shared Sub AddDashboardDefaultSeries(ByVal PivotControl As PivotGridControl, ByVal TableName As String)
        ' When the grid already had fields, AddDefaultSeries leaves them alone but the loop below
        ' still renames them; ExternalSQL fields also get the "EXTERNALSQL " prefix, because only
        ' AddDefaultSeries returns early for that name.
        AddDefaultSeries(PivotControl, TableName)
        For Each Field As PivotGridField In PivotControl.Fields
            ' Prefixes only names that lack it, so a second call changes nothing; for ACTIVITY,
            ' "ORGANIZER" becomes "ACTIVITY ORGANIZER" while "ACTIVITY START_DATE_TIME" is kept.
            ' The test is case-sensitive against the upper-cased table name, and without a Try a
            ' Nothing table name throws here once any field exists.
            If Not Field.FieldName.StartsWith(TableName.ToUpper & " ") Then Field.FieldName = TableName.ToUpper & " " & Field.FieldName
        Next
    End Sub

    ''' <summary>
    ''' Changes only view options, menus and the expanded state, never the fields, so it does not
    ''' interfere with the default series; errors are logged rather than rethrown.
    ''' </summary>
    Public Shared Sub PivotSetDefaultStyle(ByVal PivotControl As PivotGridControl)
        Try
            PivotControl.OptionsView.ShowFilterHeaders = False
            ' Expand and collapse buttons are drawn only in the focused cell, so the other cells
            ' show just values.
            PivotControl.OptionsView.ShowButtonMode = PivotShowButtonModeEnum.ShowForFocusedCell
            ' With row and column headers hidden, users cannot drag fields between areas from the
            ' grid itself, so the layout the code built stays as it is.
            PivotControl.OptionsView.ShowColumnHeaders = False
            PivotControl.OptionsView.ShowFilterSeparatorBar = False
            PivotControl.OptionsView.ShowRowHeaders = False
            PivotControl.OptionsView.ShowHorzLines = True
            PivotControl.OptionsView.ShowVertLines = True
            ' With these three menus off, right-clicking values or headers opens none of the
            ' grid's built-in context menus.
            PivotControl.OptionsMenu.EnableFieldValueMenu = False
            PivotControl.OptionsMenu.EnableHeaderAreaMenu = False
            PivotControl.OptionsMenu.EnableHeaderMenu = False
            ' Collapses every row and column group, so the grid opens on its outermost values and
            ' their totals.
            PivotControl.CollapseAll()
        Catch ex As Exception
            LogError.Write(ex, "PivotSetDefaultStyle")
        End Try
    End Sub
End Class
''' <summary>
''' Dashboard component showing contact records as a pivot; the attributes supply its designer,
''' toolbox image and toolbox name.
''' </summary>
<System.ComponentModel.Designer(GetType(CustomTableDesigner)), _
 System.Drawing.ToolboxBitmap(GetType(DashboardPivotContact), "imgPivotTable.png"), _
Act.Shared.ComponentModel.CustomDashboardComponentAttribute(True), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName("Pivot - Contacts")> _
Public Class DashboardPivotContact
    Inherits DashboardBaseGallanex
    ''' <summary>
    ''' Returns the same text as the LayoutToolboxItemFriendlyName attribute on the class.
    ''' </summary>
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Pivot - Contacts"
        End Get
    End Property
    ''' <summary>
    ''' Assigns TableName and ComponentStyle before InitializeComponent(True), so both are already
    ''' set when the base initialisation runs.
    ''' </summary>
    Public Sub New()
        ' CONTACT has its own case in AddDefaultSeries, with the same fields as the generic case.
        TableName = "CONTACT"
        ComponentStyle = GallanexEnumorators.ComponentStyle.Pivot
        Me.InitializeComponent(True)
    End Sub
End Class
''' <summary>
''' Same pattern as DashboardPivotContact, for company records.
''' </summary>
<Act.Shared.ComponentModel.CustomDashboardComponentAttribute(True), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName("Pivot - Companies")> _
<System.ComponentModel.Designer(GetType(CustomTableDesigner)), _
System.Drawing.ToolboxBitmap(GetType(DashboardPivotCompany), "imgPivotTable.png")> _
Public Class DashboardPivotCompany
    Inherits DashboardBaseGallanex
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Pivot - Companies"
        End Get
    End Property
    ''' <summary>
    ''' The table name and style are set before InitializeComponent(True), as in the other pivot
    ''' components.
    ''' </summary>
    Public Sub New()
        ' COMPANY builds the record manager, create date and COMPANYID fields in AddDefaultSeries.
        TableName = "COMPANY"
        ComponentStyle = GallanexEnumorators.ComponentStyle.Pivot
        Me.InitializeComponent(True)
    End Sub
End Class
''' <summary>
''' Same pattern as DashboardPivotContact, for group records.
''' </summary>
<Act.Shared.ComponentModel.CustomDashboardComponentAttribute(True), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName("Pivot - Groups")> _
<System.ComponentModel.Designer(GetType(CustomTableDesigner)), _
System.Drawing.ToolboxBitmap(GetType(DashboardPivotGroup), "imgPivotTable.png")> _
Public Class DashboardPivotGroup
    Inherits DashboardBaseGallanex
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Pivot - Groups"
        End Get
    End Property
    Public Sub New()
        ' GROUP builds the record manager, create date and GROUPID fields in AddDefaultSeries.
        TableName = "GROUP"
        ComponentStyle = GallanexEnumorators.ComponentStyle.Pivot
        Me.InitializeComponent(True)
    End Sub
End Class
''' <summary>
''' Same pattern as DashboardPivotContact, for opportunity records.
''' </summary>
<Act.Shared.ComponentModel.CustomDashboardComponentAttribute(True), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName("Pivot - Opportunities")> _
<System.ComponentModel.Designer(GetType(CustomTableDesigner)), _
System.Drawing.ToolboxBitmap(GetType(DashboardPivotOpportunity), "imgPivotTable.png")> _
Public Class DashboardPivotOpportunity
    Inherits DashboardBaseGallanex
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Pivot - Opportunities"
        End Get
    End Property
    Public Sub New()
        ' OPPORTUNITY is the case whose columns use ACTUAL_CLOSE_DATE instead of CREATE_DATE.
        TableName = "OPPORTUNITY"
        ComponentStyle = GallanexEnumorators.ComponentStyle.Pivot
        Me.InitializeComponent(True)
    End Sub
End Class
''' <summary>
''' Same pattern as DashboardPivotContact, for note records.
''' </summary>
<Act.Shared.ComponentModel.CustomDashboardComponentAttribute(True), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName("Pivot - Notes")> _
<System.ComponentModel.Designer(GetType(CustomTableDesigner)), _
System.Drawing.ToolboxBitmap(GetType(DashboardPivotNote), "imgPivotTable.png")> _
 Public Class DashboardPivotNote
    Inherits DashboardBaseGallanex
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Pivot - Notes"
        End Get
    End Property
    Public Sub New()

        ' NOTE builds the record manager, create date and NOTEID fields in AddDefaultSeries; the
        ' assignments come before InitializeComponent(True) as in the other constructors.
        TableName = "NOTE"
        ComponentStyle = GallanexEnumorators.ComponentStyle.Pivot
        Me.InitializeComponent(True)
    End Sub
End Class
