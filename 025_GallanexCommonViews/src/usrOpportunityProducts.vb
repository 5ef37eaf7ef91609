' A user control that shows the line-item products of the host application's current opportunity
' in a Janus GridEX grid, lets the user add, edit, remove and reorder them, and writes column
' totals back onto fields of the opportunity. RefreshProductList is the hub: it rebuilds
' CurrentOpportunityProducts from the opportunity's products, rebinds the grid, restores the
' cursor and then runs RefreshMath, and many menu actions end by calling it. The grid layout lives
' in a layout file in the preferences folder; LoadPreferences reads it at construction and after
' column customising, and SavePreferences writes it on validation, logoff, UI close and column
' edits. EntityBindingSource holds the opportunity's product entities so the edit form can locate
' the row being edited. The CurrentOpportunityChanged subscription is detached during each rebuild
' and reattached afterwards.
Imports Act.UI
Imports Act.Framework
Imports Act.Shared.Collections
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.Interfaces

Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors.Repository

Imports Janus.Windows.GridEX

Imports Gallanex.Common.Utilities

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Products
Imports Gallanex.Common.GridEx
Imports System.ComponentModel
Imports System.IO
Imports Act.UI.Core

Public Class usrOpportunityProducts
    Inherits UserControl


    Private HostFramework As ActFramework
    Private HostApplication As ActApplication
    Friend HostApplicationType As GallanexEnumorators.HostApplicationType
    ''' <summary>
    ''' Chooses between the two pricing formulas in GridEX_LineItems_CellUpdated and
    ''' GridEX_LineItems_LoadingRow: "001" selects one set of formulas and any other value,
    ''' including empty, selects the default set. LoadPreferences sets it from the
    ''' "CustomFormulaType" preference.
    ''' </summary>
    Private CustomFormulaType As String = String.Empty
    ''' <summary>
    ''' Settings source for layouts, layout file names and list options. LoadPreferences and
    ''' SavePreferences replace it with a freshly built view when its shared folder is Nothing.
    ''' </summary>
    Private PreferencesEntity As Preferences_View
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' Holds the current opportunity's product entities. FillProductValueList and
    ''' RefreshProductList set its DataSource, SubItemEdit scans it by ID and moves Position, and it
    ''' is handed to the edit form.
    ''' </summary>
    Private EntityBindingSource As BindingSource

    ''' <summary>
    ''' Set by the first logoff or UI-closing event. In the shown code it is never cleared, so later
    ''' logoff events do nothing for this instance.
    ''' </summary>
    Dim isLoggingOff As Boolean = False
    ''' <summary>
    ''' Table behind the grid, rebuilt from scratch by every RefreshProductList call. The move
    ''' methods rewrite its position column, and the add dialog receives it.
    ''' </summary>
    Private CurrentOpportunityProducts As DataTable
    ''' <summary>
    ''' Built by LoadProductsFromACT. It stays Nothing if building it throws, because it is cleared
    ''' first.
    ''' </summary>
    Dim dsMasterProducts As DataSet
    ''' <summary>
    ''' Edit form kept across SubItemEdit calls and reused. It is dropped only when an edit ends
    ''' with Cancel, so the next edit builds a new one.
    ''' </summary>
    Private frmSubEntityItemEditGallanexProducts As frmSubEntityItemEditGallanexProducts = Nothing




    ''' <summary>
    ''' Exposes the master product DataSet built by LoadProductsFromACT. It returns Nothing if that
    ''' load failed.
    ''' </summary>
    Public ReadOnly Property MasterProducts() As DataSet
        Get
            Return dsMasterProducts
        End Get
    End Property


    Dim _CurrentGridEXColumn As GridEXColumn
    ''' <summary>
    ''' Remembers the column whose header was last right-clicked, for ColumnEditDetails. The setter
    ''' also makes that column the grid's search column, so both always change together.
    ''' </summary>
    Private Property CurrentGridEXColumn As Janus.Windows.GridEX.GridEXColumn
        Get
            Return _CurrentGridEXColumn
        End Get
        Set(value As Janus.Windows.GridEX.GridEXColumn)
            _CurrentGridEXColumn = value
            GridEX_LineItems.SearchColumn = value
        End Set
    End Property


    ''' <summary>
    ''' Order matters here: the grid must exist (InitializeComponent) before styling and
    ''' LoadPreferences touch its columns, and preferences load before any handler can refresh the
    ''' list. No line items are loaded here; they arrive when RefreshProductList runs, through
    ''' CurrentOpportunityChanged or a caller. PreferencesEntity is ByRef, but it is copied into a
    ''' field, so a replacement made later by LoadPreferences does not reach the caller's variable.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByRef PreferencesEntity As Classes.Preferences_View, ByVal HostApplicationType As GallanexEnumorators.HostApplicationType)
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.PreferencesEntity = PreferencesEntity
            Me.HostApplicationType = HostApplicationType
            ' Created before InitializeComponent and LoadPreferences so that every later method
            ' finds a non-null binding source.
            EntityBindingSource = New BindingSource
            InitializeComponent()
            Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_LineItems)
            ' Loads the saved layout, or builds and saves the default one, and fixes the selection
            ' mode, totals and ID column before handlers are attached.
            LoadPreferences()


            ' RefreshOpportunityLisEventHandler is a field initializer, so it is already assigned
            ' when this subscription is made.
            AddHostAppplicationHandlers()
            AddHandlersGridEXLineItems()
            LoadProductsFromACT()


            ' Logoff and closing hooks apply only when the host type is ACT_UI_Application; for
            ' other host types no layout is saved on logoff here.
            If Me.HostApplicationType = GallanexEnumorators.HostApplicationType.ACT_UI_Application Then
                AddHandler CType(HostApplication, ActApplication).BeforeLogoff, AddressOf Me.HostApplicationBeforeLogoff
                ' AfterLogoff is routed to the same handler as BeforeLogoff; the isLoggingOff flag
                ' lets only the first of these events, or UIClosing, do the work.
                AddHandler CType(HostApplication, ActApplication).AfterLogoff, AddressOf Me.HostApplicationBeforeLogoff
                AddHandler CType(HostApplication, ActApplication).UIClosing, AddressOf Me.HostApplicationUIClosing
            End If


        Catch ex As Exception
            LogError.Write(ex, "usrGridExProducts:New")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the grid layout each time the control passes validation, so column changes are kept
    ''' even without a logoff.
    ''' </summary>
    Public Sub me_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated
        Try
            SavePreferences()

        Catch ex As Exception
            LogError.Write(ex, "me_Validated")
        End Try
    End Sub

    ''' <summary>
    ''' On the first logoff event, stops listening for opportunity changes so no refresh runs
    ''' against a closing session, saves the layout, then sets the flag that makes every later call
    ''' a no-op.
    ''' </summary>
    Private Sub HostApplicationBeforeLogoff(ByVal sender As Object, ByVal e As System.EventArgs)
        If isLoggingOff = False Then
            RemoveHostAppplicationHandlers()
            SavePreferences()
            isLoggingOff = True

            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Same one-time teardown as HostApplicationBeforeLogoff, for the UI closing; whichever of the
    ''' events fires first does the work.
    ''' </summary>
    Private Sub HostApplicationUIClosing(ByVal sender As Object, ByVal e As System.EventArgs)
        If isLoggingOff = False Then
            RemoveHostAppplicationHandlers()
            SavePreferences()
            isLoggingOff = True

            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Removing before adding keeps at most one subscription, since this runs after every
    ''' RefreshProductList. Both calls use the one stored delegate.
    ''' </summary>
    Sub AddHostAppplicationHandlers()
        RemoveHostAppplicationHandlers()
        AddHandler HostApplication.CurrentOpportunityChanged, RefreshOpportunityLisEventHandler
    End Sub
    Sub RemoveHostAppplicationHandlers()


        RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshOpportunityLisEventHandler
    End Sub


    ''' <summary>
    ''' Detaches first so that repeated calls do not stack duplicate handlers for the same grid
    ''' event.
    ''' </summary>
    Public Sub AddHandlersGridEXLineItems()
        RemoveHandlersGridEXLineItems()
        AddHandler GridEX_LineItems.CellValueChanged, AddressOf GridEX_LineItems_CellValueChanged
        AddHandler GridEX_LineItems.CellUpdated, AddressOf GridEX_LineItems_CellUpdated
        AddHandler GridEX_LineItems.DoubleClick, AddressOf GridEX_LineItems_dblClick


        AddHandler GridEX_LineItems.FormattingRow, AddressOf GridEX_LineItems_FormattingRow

        AddHandler GridEX_LineItems.LoadingRow, AddressOf GridEX_LineItems_LoadingRow
        AddHandler GridEX_LineItems.MouseDown, AddressOf GridEX_LineItems_MouseDown



        AddHandler GridEX_LineItems.LoadingRow, AddressOf GridEX_LineItems_LoadingRow

        AddHandler GridEX_LineItems.AddingRecord, AddressOf GridEX_LineItems_AddingRecord
        AddHandler GridEX_LineItems.SelectionChanged, AddressOf GridEX_LineItems_SelectionChanged
        AddHandler GridEX_LineItems.DropDownHide, AddressOf GridEX_LineItems_DropDownHide

    End Sub
    Public Sub RemoveHandlersGridEXLineItems()
        RemoveHandler GridEX_LineItems.CellUpdated, AddressOf GridEX_LineItems_CellUpdated
        RemoveHandler GridEX_LineItems.CellValueChanged, AddressOf GridEX_LineItems_CellValueChanged
        RemoveHandler GridEX_LineItems.DoubleClick, AddressOf GridEX_LineItems_dblClick


        RemoveHandler GridEX_LineItems.FormattingRow, AddressOf GridEX_LineItems_FormattingRow

        RemoveHandler GridEX_LineItems.LoadingRow, AddressOf GridEX_LineItems_LoadingRow
        RemoveHandler GridEX_LineItems.MouseDown, AddressOf GridEX_LineItems_MouseDown

        RemoveHandler GridEX_LineItems.LoadingRow, AddressOf GridEX_LineItems_LoadingRow

        RemoveHandler GridEX_LineItems.AddingRecord, AddressOf GridEX_LineItems_AddingRecord
        RemoveHandler GridEX_LineItems.SelectionChanged, AddressOf GridEX_LineItems_SelectionChanged
        RemoveHandler GridEX_LineItems.DropDownHide, AddressOf GridEX_LineItems_DropDownHide

    End Sub

    Public Sub FillProductValueList()
        'just populates a grid column with selection info. (so may get property options needed for a dropdown)
        Dim xColumnName As GridEXColumn
        Dim xColumnItemNumber As GridEXColumn
        Dim xCurrentProduct As Act.Framework.Opportunities.Product
        Dim xValueListCollection1 As GridEXValueListItemCollection
        Dim xValueListCollection2 As GridEXValueListItemCollection
        Dim xValueListItem1 As GridEXValueListItem
        Dim xValueListItem2 As GridEXValueListItem

        Try


            ' Both lookups rely on the layout containing columns keyed "Name" and "ItemNumber"; if
            ' either is missing the next lines throw and the Catch logs it.
            xColumnName = GridEX_LineItems.RootTable.Columns("Name")
            xColumnItemNumber = GridEX_LineItems.RootTable.Columns("ItemNumber")


            ' Text comparison makes the grid sort and match these columns by the shown text rather
            ' than by the stored value.
            xColumnName.EditType = Janus.Windows.GridEX.EditType.DropDownList
            xColumnName.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
            xColumnItemNumber.EditType = Janus.Windows.GridEX.EditType.DropDownList
            xColumnItemNumber.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text


            xColumnName.HasValueList = True
            xColumnItemNumber.HasValueList = True
            xValueListCollection1 = xColumnName.ValueList
            xValueListCollection2 = xColumnItemNumber.ValueList
            xValueListCollection2.Clear()
            xValueListCollection1.Clear()
            ' Needs a current opportunity; if there is none, this throws before either list is
            ' filled, leaving both empty after the Clear calls above.
            EntityBindingSource.DataSource = HostApplication.ApplicationState.CurrentOpportunity.GetProducts
            'populate
            For Each xCurrentProduct In HostFramework.Products.GetProducts

                xValueListItem1 = New GridEXValueListItem
                xValueListItem1.Value = xCurrentProduct.Name
                xValueListItem1.Text = xCurrentProduct.Name
                xValueListCollection1.Add(xValueListItem1)

                xValueListItem2 = New GridEXValueListItem
                xValueListItem2.Value = xCurrentProduct.ItemNumber
                xValueListItem2.Text = xCurrentProduct.ItemNumber
                xValueListCollection2.Add(xValueListItem2)

                xValueListItem1 = Nothing
                xValueListItem2 = Nothing
            Next

            ' Sorting after the loop orders the dropdown entries regardless of the order
            ' GetProducts returns.
            xValueListCollection2.Sort()
            xValueListCollection1.Sort()

        Catch ex As Exception
            LogError.Write(ex, "FillProductValueList")
        End Try
    End Sub

    ''' <summary>
    ''' Enables the move and remove commands to match the selected row. Any non-record row, such as
    ''' a group header or the new-row line, and a missing row both disable all three commands.
    ''' </summary>
    Private Sub GridEX_LineItems_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'This block configures the toolbar items.
            If GridEX_LineItems.GetRow IsNot Nothing Then
                If GridEX_LineItems.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                    'If the current record isn't the last one...
                    If GridEX_LineItems.GetRow.AbsolutePosition < GridEX_LineItems.RecordCount Then
                        'Enable the MoveDown commands.
                        mnuMoveDown.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Else
                        'Disable the command.
                        mnuMoveDown.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    End If
                    'If the current record isn't the first one...
                    If GridEX_LineItems.GetRow.AbsolutePosition > 1 Then
                        'Enable the MoveUp commands.
                        mnuMoveUp.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Else
                        'disable the command.
                        mnuMoveUp.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    End If
                    If GridEX_LineItems.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                        mnuRemove.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Else
                        mnuRemove.Enabled = Janus.Windows.UI.InheritableBoolean.False

                    End If
                Else
                    mnuMoveDown.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuMoveUp.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuRemove.Enabled = Janus.Windows.UI.InheritableBoolean.False
                End If


            Else
                mnuMoveDown.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuMoveUp.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuRemove.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If
        Catch ex As Exception
            LogError.Write(ex, "lbSelected_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Returns at once without setting Cancel, so adding a record in the grid is never blocked
    ''' here.
    ''' </summary>
    Private Sub GridEX_LineItems_AddingRecord(ByVal sender As Object, ByVal e As CancelEventArgs)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Only right-clicks act. A click on a column header records that column and shows the column
    ''' menu (UiContextMenu2); a click anywhere else relabels the toggle items to fit the grid's
    ''' current state and shows the main menu (UiContextMenu1).
    ''' </summary>
    Public Sub GridEX_LineItems_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GridEX_LineItems.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then

                Select Case GridEX_LineItems.HitTest(e.X, e.Y)

                    Case Janus.Windows.GridEX.GridArea.ColumnHeader


                        ' Stored through the property so the grid's SearchColumn follows the
                        ' clicked column too.
                        Me.CurrentGridEXColumn = GridEX_LineItems.ColumnFromPoint(e.X, e.Y)


                        UiContextMenu2.Show(Me)


                    Case Else

                        If GridEX_LineItems.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False Then
                            mnuDisplayColumnHeaders.Text = "Show column headers"
                        Else
                            mnuDisplayColumnHeaders.Text = "Hide column headers"
                        End If


                        If GridEX_LineItems.NewRowPosition = Janus.Windows.GridEX.NewRowPosition.TopRow Then
                            mnuHideNewRow.Text = "New Row at Bottom"
                        Else
                            mnuHideNewRow.Text = "New Row at Top"
                        End If
                        UiContextMenu1.Show(Me)


                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_LineItems_MouseDown")
        End Try
    End Sub


    ''' <summary>
    ''' A double-click anywhere on the grid opens the editor for the current row; if there is no
    ''' current row, SubItemEdit logs the failure.
    ''' </summary>
    Private Sub GridEX_LineItems_dblClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            SubItemEdit()
        Catch ex As Exception
            LogError.Write(ex, "GridEX_LineItems_dblClick")
        End Try

    End Sub


    ''' <summary>
    ''' Recomputes the dependent money cells of the current row after one cell changes, commits the
    ''' row, then rebuilds the list. All five values are read once before the Select below, so a
    ''' cell written inside a branch is re-read only where the code does so explicitly. Empty or
    ''' DBNull cells count as 0.
    ''' </summary>
    Private Sub GridEX_LineItems_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Dim xCurrentColumn As GridEXColumn

        Try


            ' A new Name or ItemNumber first pulls the matching master product into the row, so
            ' the arithmetic below sees that product's price.
            If e.Column.DataMember = "ItemNumber" Or e.Column.DataMember = "Name" Then
                'The following block checks to see what is being changed, and checks to see 
                'if the product reference should also be changed.
                Dim xGrid As Janus.Windows.GridEX.GridEX = sender
                If e.Column.DataMember = "Name" Then
                    If sender.GetValue(e.Column) IsNot DBNull.Value Then
                        Me.PopulateRowWithProduct(CType(sender, Janus.Windows.GridEX.GridEX), sender.GetValue(e.Column), "Name")
                    End If
                Else
                    If sender.GetValue(e.Column) IsNot DBNull.Value Then
                        Me.PopulateRowWithProduct(CType(sender, Janus.Windows.GridEX.GridEX), sender.GetValue(e.Column), "ItemNumber")
                    End If
                End If

            End If

            Dim xCost As Decimal = 0
            If ((Not CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("Cost").Value Is Nothing) And (Not CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("Cost").Value Is DBNull.Value)) Then _
            xCost = CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("Cost").Value
            Dim xQuantity As Decimal = 0
            If ((Not CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("Quantity").Value Is Nothing) And (Not CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("Quantity").Value Is DBNull.Value)) Then _
            xQuantity = CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("Quantity").Value
            Dim xDiscountPrice As Decimal = 0
            If ((Not CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("DiscountPrice").Value Is Nothing) And (Not CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("DiscountPrice").Value Is DBNull.Value)) Then _
            xDiscountPrice = CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("DiscountPrice").Value
            Dim xDiscount As Decimal = 0
            If ((Not CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("Discount").Value Is Nothing) And (Not CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("Discount").Value Is DBNull.Value)) Then _
            xDiscount = CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("Discount").Value
            Dim xPrice As Decimal = 0
            If ((Not CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("Price").Value Is Nothing) And (Not CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("Price").Value Is DBNull.Value)) Then _
             xPrice = (CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("Price").Value)

            ' Only Quantity, Price, DiscountPrice and Discount drive recalculation; an ItemNumber
            ' or Cost edit falls through to the shared steps below.
            Select Case e.Column.DataMember

                Case "ItemNumber"

                ' Example with the default formula: Quantity 3 and Price 100 give SubTotal 300
                ' when DiscountPrice is 0, or 240 when DiscountPrice is 80. With "001" and
                ' Discount 0.2, SubTotal is 3 × (100 × 0.8) = 240.
                Case "Quantity"
                    Select Case CustomFormulaType
                        Case "001"
                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("SubTotal").Value = xQuantity * (xPrice * (1 - xDiscount))

                        Case Else
                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("SubTotal").Value = IIf(xDiscountPrice = 0, xPrice * xQuantity, xDiscountPrice * xQuantity)
                    End Select

                Case "Cost"

                ' Default formula: DiscountPrice is rebuilt from the fraction in Discount and then
                ' re-read, so SubTotal uses the new value. Example: Price 50, Discount 0.1 and
                ' Quantity 2 give DiscountPrice 45 and SubTotal 90.
                Case "Price"
                    Select Case CustomFormulaType
                        Case "001"
                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("SubTotal").Value = xQuantity * xPrice * (1 - xDiscount)

                        Case Else
                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("DiscountPrice").Value = (1 - xDiscount) * xPrice
                            xDiscountPrice = CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("DiscountPrice").Value
                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("SubTotal").Value = xDiscountPrice * xQuantity

                    End Select

                ' Derives Discount back from the two prices. Example: Price 50 and DiscountPrice
                ' 40 give Discount 1 − 0.8 = 0.2. With Price 0, Discount is left as it was to
                ' avoid dividing by zero, but SubTotal is still set.
                Case "DiscountPrice"
                    If xPrice <> 0 Then CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("Discount").Value = 1 - (xDiscountPrice / xPrice)
                    CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("SubTotal").Value = xDiscountPrice * xQuantity


                ' Mirrors the Price case, so a discount change and a price change produce the same
                ' DiscountPrice and SubTotal.
                Case "Discount"
                    Select Case CustomFormulaType
                        Case "001"
                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("SubTotal").Value = xQuantity * xPrice * (1 - xDiscount)

                        Case Else
                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("DiscountPrice").Value = (1 - xDiscount) * xPrice
                            xDiscountPrice = CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("DiscountPrice").Value
                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("SubTotal").Value = xDiscountPrice * xQuantity

                    End Select

            End Select
            ' Under "001", Cost is overwritten after every edit with Quantity × Price as read at
            ' the top, for example 3 × 100 = 300.
            Select Case CustomFormulaType
                Case "001"
                    CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("Cost").Value = xQuantity * xPrice
            End Select


            ' Only a real record row is committed; this keeps the new-row line out of UpdateData.
            If CType(sender, Janus.Windows.GridEX.GridEX).GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                GridEX_LineItems.UpdateData()
            End If


            ' Indexing with (0) throws when no product has this ID; the Catch then logs it, and
            ' the column loop and RefreshProductList below are skipped.
            Dim xProduct As OpportunityProduct = HostFramework.Products.GetOpportunityProduct(New Guid(CType(CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells("OPPORTUNITYPRODUCT ID").Value, Object).ToString))(0)


            For Each xCurrentColumn In GridEX_LineItems.RootTable.Columns
                xCurrentColumn.DataMember = xCurrentColumn.DataMember
            Next

            RefreshProductList()
        Catch ex As Exception
            LogError.Write(ex, "GridEX_LineItems_CellUpdated")
        End Try
    End Sub


    ''' <summary>
    ''' Commits the row when the value chosen in the dropdown differs, as text, from the value in
    ''' the bound DataRow. Closing the list on an unchanged value does nothing.
    ''' </summary>
    Private Sub GridEX_LineItems_DropDownHide(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.DropDownHideEventArgs)
        Try
            If sender.GetValue(e.Column) <> sender.getrow.datarow.item(e.Column.DataMember).ToString Then
                CType(sender, Janus.Windows.GridEX.GridEX).UpdateData()
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_LineItems_DropDownHide")
        End Try
    End Sub


    Private Sub GridEX_LineItems_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

    End Sub
    Private Sub GridEX_LineItems_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        Try
        Catch ex As Exception
            LogError.Write(ex, "GridEX_LineItems_LostFocus")
        End Try
    End Sub
    ''' <summary>
    ''' Adjusts only the displayed text of each record row as it loads; the bound values stay
    ''' unchanged. Each step has its own Try so that a column missing from the current layout skips
    ''' that step alone.
    ''' </summary>
    Private Sub GridEX_LineItems_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then

                Try
                    ' A zero percentage shows as a blank cell.
                    If e.Row.Cells("Discount_Price").Text = "0.00 %" Then e.Row.Cells("Discount_Price").Text = ""
                Catch
                End Try
                Try
                Catch
                End Try
                Try
                Catch
                End Try
                Try
                Catch
                End Try
                Try
                    ' Shows the 1-based position with a trailing dot; for example, position 3
                    ' displays as "3.".
                    e.Row.Cells("OPPORTUNITYPRODUCT Position").Text = e.Row.Cells("OPPORTUNITYPRODUCT Position").Value.ToString & "."

                Catch
                End Try
                ' Under "001", DiscountPrice displays the amount taken off rather than a unit
                ' price: Quantity × Price − Quantity × Price × (1 − Discount). Example: Quantity
                ' 2, Price 100 and Discount 0.1 give 200 − 180 = 20, formatted as currency for the
                ' current culture.
                Select Case CustomFormulaType
                    Case "001"
                        Dim xPrice As Decimal = 0
                        If ((Not e.Row.Cells("Quantity").Value Is Nothing) And (Not e.Row.Cells("Quantity").Value Is DBNull.Value)) Then _
                        xPrice = e.Row.Cells("Quantity").Value
                        Dim xDiscount As Decimal = 0
                        If ((Not e.Row.Cells("Discount").Value Is Nothing) And (Not e.Row.Cells("Discount").Value Is DBNull.Value)) Then _
                        xDiscount = e.Row.Cells("Discount").Value
                        Dim xDiscountPrice As Decimal = 0
                        If ((Not e.Row.Cells("Price").Value Is Nothing) And (Not e.Row.Cells("Price").Value Is DBNull.Value)) Then _
                        xDiscountPrice = e.Row.Cells("Price").Value
                        e.Row.Cells("DiscountPrice").Text = ((xPrice * xDiscountPrice) - ((xPrice * xDiscountPrice) * (1 - xDiscount))).ToString("c")

                End Select

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_LineItems_LoadingRow")
        End Try
    End Sub

    Private Sub GridEX_LineItems_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        Try
        Catch ex As Exception
            LogError.Write(ex, "GridEX_FilesColorRules_FormattingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Finds a master product by name or item number, ignoring case, and copies it into the current
    ''' row. Any column argument other than "NAME" (in any case) searches ItemNumber. The first
    ''' match wins, so duplicate names resolve to the earliest product returned.
    ''' </summary>
    Private Sub PopulateRowWithProduct(ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal cProductString As String, ByVal cProductColumn As String)
        Dim xReturnProduct As Act.Framework.Opportunities.Product
        Dim xCurrentProduct As Act.Framework.Opportunities.Product

        Try

            xReturnProduct = Nothing

            For Each xCurrentProduct In HostFramework.Products.GetProducts
                If cProductColumn.ToUpper = "NAME" Then
                    If xCurrentProduct.Name.ToUpper = cProductString.ToUpper Then
                        xReturnProduct = xCurrentProduct
                        Exit For
                    End If
                Else
                    If xCurrentProduct.ItemNumber.ToUpper = cProductString.ToUpper Then
                        xReturnProduct = xCurrentProduct
                        Exit For
                    End If
                End If
            Next
            ' Only a Nothing value defaults Quantity to 1; a cell that returns DBNull is left as
            ' it is.
            If mGrid.GetValue("Quantity") Is Nothing Then
                mGrid.SetValue("Quantity", 1)
            End If


            ' On a match, price and discount price are set equal and Discount reset to 0, so a
            ' product swap drops any earlier discount.
            If xReturnProduct IsNot Nothing Then
                If mGrid.GetValue("Name") IsNot xReturnProduct.Name Then
                    mGrid.SetValue("ProductID", xReturnProduct.ID)
                    mGrid.SetValue("ItemNumber", xReturnProduct.ItemNumber)
                    mGrid.SetValue("Name", xReturnProduct.Name)

                    mGrid.SetValue("Price", xReturnProduct.Price)
                    mGrid.SetValue("DiscountPrice", xReturnProduct.Price)
                    mGrid.SetValue("Discount", 0)

                End If

            End If
            ' Runs whether or not a product matched. Example: Price 25 and Quantity 4 give
            ' SubTotal 100.
            mGrid.SetValue("SubTotal", mGrid.GetValue("DiscountPrice") * mGrid.GetValue("Quantity"))

        Catch ex As Exception
            LogError.Write(ex, "PopulateRowWithProduct")
        End Try
    End Sub

    ''' <summary>
    ''' Sends all the current opportunity's products back as updated, with no removals, so the
    ''' opportunity recomputes whatever totals it derives from them.
    ''' </summary>
    Public Sub UpdateProductsTotal()
        Try
            Dim xOpportunityProducts() As Act.Framework.Opportunities.OpportunityProduct
            Dim xProduct As Act.Framework.Opportunities.OpportunityProduct
            Dim i As Integer

            xOpportunityProducts = Nothing
            ' The array is sized from one GetProducts call and filled from a second; both must
            ' return the same count, or the fill overruns and the Catch logs it.
            ReDim xOpportunityProducts(HostApplication.ApplicationState.CurrentOpportunity.GetProducts.Count - 1)
            i = 0
            For Each xProduct In HostApplication.ApplicationState.CurrentOpportunity.GetProducts
                xOpportunityProducts(i) = xProduct
                i = i + 1
            Next

            HostApplication.ApplicationState.CurrentOpportunity.UpdateProducts(xOpportunityProducts, Nothing)


        Catch ex As Exception
            LogError.Write(ex, "UpdateProductsTotal")
        End Try
    End Sub

    ''' <summary>
    ''' A single stored delegate, used by both AddHandler and RemoveHandler for
    ''' CurrentOpportunityChanged.
    ''' </summary>
    Private RefreshOpportunityLisEventHandler As EventHandler = AddressOf RefreshProductList

    ''' <summary>
    ''' Detaches the opportunity-change handler for the whole rebuild, because RefreshMath writes to
    ''' and updates the current opportunity; reattaching at the end runs even after a logged
    ''' failure, since the Catch sits before it.
    ''' </summary>
    Public Sub RefreshProductList()
        RemoveHostAppplicationHandlers()
        Dim xCurrentColumn As GridEXColumn
        Dim xOpportunityProduct As OpportunityProduct

        Dim xCurrentPosition As Integer
        Dim xCurrentFirstRow As Integer

        Try

            ' Cursor and scroll position are captured before rebinding so they can be restored
            ' when the rows still exist.
            xCurrentPosition = GridEX_LineItems.Row
            xCurrentFirstRow = GridEX_LineItems.FirstRow


            ' Starts from an empty table shaped for the opportunity-product columns, so nothing
            ' carries over from the previous bind.
            CurrentOpportunityProducts = Products.DataTableForOpportunityProducts(HostFramework)
            Dim xOpportunityProductRow As DataRow
            Dim j As Integer = 1

            EntityBindingSource.DataSource = HostApplication.ApplicationState.CurrentOpportunity.GetProducts

            For Each xOpportunityProduct In HostApplication.ApplicationState.CurrentOpportunity.GetProducts

                ' j is the 1-based line number passed to the row filler; LineItemMoveUp and
                ' LineItemMoveDown rely on positions starting at 1.
                xOpportunityProductRow = CurrentOpportunityProducts.NewRow

                Products.PopulateProductRowGridExMutable(HostFramework, xOpportunityProductRow,
                                                         HostApplication.ApplicationState.CurrentOpportunity,
                                                         xOpportunityProduct, j)


                CurrentOpportunityProducts.Rows.Add(xOpportunityProductRow)
                ' Accepting each row marks it as unchanged, so the bound table starts with no
                ' pending edits.
                CurrentOpportunityProducts.AcceptChanges()
                j = j + 1

            Next

            'resets formatting after the rebind so sorting will work
            For Each xCurrentColumn In GridEX_LineItems.RootTable.Columns
                xCurrentColumn.BoundMode = 0
            Next

            GridEX_LineItems.SetDataBinding(CurrentOpportunityProducts, "")

            ' Restores the old row only when that index still exists. Example: five rows with row
            ' 4 current, then one removed, leaves RowCount 4, which is not greater than 4, so the
            ' cursor moves to row 0.
            If GridEX_LineItems.RowCount > xCurrentPosition And xCurrentPosition > -1 And GridEX_LineItems.RowCount > 0 Then
                GridEX_LineItems.FirstRow = xCurrentFirstRow
                GridEX_LineItems.Row = xCurrentPosition
            ElseIf GridEX_LineItems.RowCount <> 0 Then
                GridEX_LineItems.FirstRow = 0
                GridEX_LineItems.Row = 0
                GridEX_LineItems.EnsureVisible(0)
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshProductList")
        End Try

        ' Runs outside the Try, so opportunity totals are recomputed even when the rebuild failed.
        Me.RefreshMath()
        AddHostAppplicationHandlers()
    End Sub
    ''' <summary>
    ''' Pushes grid column totals onto opportunity fields. A column takes part only when its header
    ''' tooltip names a field in square brackets. The total uses the column's own aggregate function
    ''' and a new, empty filter condition, and the opportunity is updated only when the stored value
    ''' differs.
    ''' </summary>
    Private Sub RefreshMath()


        Try

            For Each xCurrentColumn As GridEXColumn In GridEX_LineItems.RootTable.Columns
                Dim xFieldName As String = String.Empty
                If xCurrentColumn.HeaderToolTip IsNot Nothing Then
                    If xCurrentColumn.HeaderToolTip = String.Empty Then Continue For
                    Try
                        ' Takes the text between the first "[" and the first "]"; for example,
                        ' "Total [Amount]" yields "Amount". Without a "[" the computed length is
                        ' negative, the Substring throws, and the name stays empty.
                        xFieldName = xCurrentColumn.HeaderToolTip.Substring(xCurrentColumn.HeaderToolTip.IndexOf("[") + 1, xCurrentColumn.HeaderToolTip.IndexOf("]") - (xCurrentColumn.HeaderToolTip.IndexOf("[") + 1))

                    Catch
                    End Try
                    Dim j As New Janus.Windows.GridEX.GridEXFilterCondition
                    Dim xMutableEntityFieldDescripter As MutableEntityFieldDescriptor = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, xFieldName)
                    If xMutableEntityFieldDescripter Is Nothing Then Continue For
                    Select Case xMutableEntityFieldDescripter.ACTFieldType
                        Case Act.Framework.Database.FieldDataType.Currency
                            ' Currency and Real fields receive the total as a Decimal.
                            Dim result As Decimal = GridEX_LineItems.GetTotal(xCurrentColumn, xCurrentColumn.AggregateFunction, j)

                            If xMutableEntityFieldDescripter.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> result Then
                                xMutableEntityFieldDescripter.SetValue(HostApplication.ApplicationState.CurrentOpportunity, result)
                                HostApplication.ApplicationState.CurrentOpportunity.Update()
                            End If
                        Case Act.Framework.Database.FieldDataType.Real
                            Dim result As Decimal = GridEX_LineItems.GetTotal(xCurrentColumn, xCurrentColumn.AggregateFunction, j)

                            If xMutableEntityFieldDescripter.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> result Then
                                xMutableEntityFieldDescripter.SetValue(HostApplication.ApplicationState.CurrentOpportunity, result)
                                HostApplication.ApplicationState.CurrentOpportunity.Update()
                            End If
                        Case Act.Framework.Database.FieldDataType.Integer
                            Dim result As Decimal = GridEX_LineItems.GetTotal(xCurrentColumn, xCurrentColumn.AggregateFunction, j)
                            ' Integer fields receive the total rounded by Convert.ToInt32, which
                            ' rounds halves to even: 2.5 becomes 2 and 3.5 becomes 4.
                            If xMutableEntityFieldDescripter.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> Convert.ToInt32(result) Then
                                xMutableEntityFieldDescripter.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Convert.ToInt32(result))
                                HostApplication.ApplicationState.CurrentOpportunity.Update()
                            End If
                        Case Else
                            ' Other field types receive the total as text in the column's format
                            ' string; if formatting throws, the plain ToString text is used
                            ' instead.
                            Dim result As Decimal = GridEX_LineItems.GetTotal(xCurrentColumn, xCurrentColumn.AggregateFunction, j)
                            Try
                                If xMutableEntityFieldDescripter.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> result.ToString(xCurrentColumn.FormatString) Then
                                    xMutableEntityFieldDescripter.SetValue(HostApplication.ApplicationState.CurrentOpportunity, result.ToString(xCurrentColumn.FormatString))
                                    HostApplication.ApplicationState.CurrentOpportunity.Update()
                                End If
                            Catch ex As Exception
                                If xMutableEntityFieldDescripter.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> result.ToString Then
                                    xMutableEntityFieldDescripter.SetValue(HostApplication.ApplicationState.CurrentOpportunity, result.ToString)
                                    HostApplication.ApplicationState.CurrentOpportunity.Update()
                                End If
                            End Try
                    End Select
                End If
            Next

        Catch ex As PermissionDeniedException
            ' A field the user may not change stops the loop and shows the reason, instead of only
            ' logging it.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "RefreshMath")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the master product DataSet from the framework; clearing it first means a failed
    ''' load leaves MasterProducts as Nothing rather than stale.
    ''' </summary>
    Public Sub LoadProductsFromACT()
        Try
            dsMasterProducts = Nothing
            dsMasterProducts = Products.MasterProductsDataSet(HostFramework)
            Products.MasterProductsDataSetPopulate(HostFramework, dsMasterProducts)


        Catch ex As Exception
            LogError.Write(ex, "LoadProductsFromACT")
        End Try
    End Sub

    ''' <summary>
    ''' Adds one master product to the current opportunity as a new line with quantity 1 and no
    ''' discount, copying name, item number, cost and price. The product is found by comparing
    ''' ProductGuidString with Guid.ToString(), which is lowercase with hyphens, so a string in
    ''' another format matches nothing and nothing is added.
    ''' </summary>
    Public Sub LineItemAdd(ByVal ProductGuidString As String)

        Dim xProduct As Act.Framework.Opportunities.Product
        Dim xOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct

        Try
            For Each xProduct In HostFramework.Products.GetProducts


                If xProduct.ID.ToString = ProductGuidString Then
                    ' The new entity is linked to the current opportunity before Update, so it is
                    ' saved as part of that opportunity.
                    xOpportunityProduct = HostFramework.Products.OpportunityProductManager.CreateCustomEntity
                    xOpportunityProduct.Name = xProduct.Name
                    xOpportunityProduct.Quantity = 1
                    xOpportunityProduct.Cost = xProduct.Cost
                    xOpportunityProduct.Price = xProduct.Price
                    xOpportunityProduct.Discount = 0
                    xOpportunityProduct.ProductID = New Guid(ProductGuidString)
                    xOpportunityProduct.ItemNumber = xProduct.ItemNumber
                    xOpportunityProduct.SetOpportunities(HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity))


                    xOpportunityProduct.Update()
                    Exit For
                End If
            Next


        Catch ex As Exception
            ' Errors go back to the caller; in OpenAddLineItems one failing ID stops the rest of
            ' that batch.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Routes each toolbar or context-menu command to its action by key; keys not listed here are
    ''' ignored.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(sender As Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick

        Select Case e.Command.Key
            Case mnuAdd.Key
                OpenAddLineItems()
            Case mnuAddBlank.Key
                Addblank()
            Case mnuEdit.Key
                SubItemEdit()
            Case mnuRemove.Key
                LineItemRemove()
            Case mnuMoveUp.Key
                LineItemMoveUp()
            Case mnuMoveDown.Key
                LineItemMoveDown()
            Case mnuCustomizeColumns.Key
                CustomizeColumns()
            Case mnuDocuments.Key
                OpenDocuments()
            Case mnuCustomizeList.Key
                CustomizeList()
            Case mnuDisplayNewRowTop.Key
                DisplayNewRowTop()
            Case mnuDisplayNewRowBottom.Key
                DisplayNewRowBottom()
            Case mnuHideNewRow.Key
                HideNewRow()
            Case mnuDisplayColumnHeaders.Key
                DisplayColumnHeaders()
            Case mnuEditColumn.Key
                ColumnEditDetails()
        End Select

    End Sub
    Private Sub ColumnEditDetails()


        Try

            ' The context menu is closed and pending messages pumped first, so the menu is off
            ' screen before the column editor opens.
            Me.UiContextMenu1.Close()
            System.Windows.Forms.Application.DoEvents()

            GridExColumnEdit(HostApplication, HostFramework, ACTData.ACTTableName.ACTTableName_OpportunityProduct, "Me.EntityName", CurrentGridEXColumn)
            SavePreferences()
            ' A column with an aggregate needs the full rebuild so that RefreshMath writes its new
            ' total to the opportunity; other columns only need a repaint.
            If Not CurrentGridEXColumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.None Then
                Me.RefreshProductList()

            Else
                Me.GridEX_LineItems.Refresh()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ColumnEditDetails")
        End Try

    End Sub


    ''' <summary>
    ''' Commits pending edits, saves the opportunity and refreshes the host view so the printed
    ''' document sees current values. It then builds an opportunity-list preferences view and passes
    ''' it, with the document preferences, to the print routine.
    ''' </summary>
    Private Sub OpenDocuments()
        Try
            Me.HostApplication.Validate()
            HostApplication.ApplicationState.CurrentOpportunity.Update()
            HostApplication.RefreshView(HostApplication.CurrentViewName)

            Dim xDocPrefsDS As New Gallanex.Common.DocEngine.PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\Gallanex.Common.DocEngine\")
            Dim xPreferencesView As Preferences_View

            Dim xCurrentWorkgroupPath As String = String.Empty
            ' When no database is logged on, the name stays "_Startup" and the workgroup path
            ' stays empty.
            Dim xCurrentDatabaseName As String = "_Startup"
            If HostFramework.IsLoggedOn Then
                xCurrentWorkgroupPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                xCurrentDatabaseName = HostFramework.CurrentDatabase
            End If


            xPreferencesView = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.Views.OpportunityList\",
                           xCurrentWorkgroupPath, xCurrentDatabaseName, "Opportunity", False, String.Empty)

            xPreferencesView.CurrentDatabaseName = xCurrentDatabaseName

            Gallanex.Common.DocEngine.Document.OpportunityPrint(HostApplication, HostFramework,
                                                              HostApplication.ApplicationState.CurrentOpportunity, HostApplication.ApplicationState.CurrentOpportunity.Name,
                                                              xPreferencesView, xDocPrefsDS)
            Exit Sub

        Catch ex As Exception
            LogError.Write(ex, "OpenDocuments")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the product picker, starting numbering after the existing rows. Yes adds the bundled
    ''' IDs, OK adds the selected IDs, each list split on "|". Totals and the list are refreshed
    ''' after the dialog whatever its result.
    ''' </summary>
    Private Sub OpenAddLineItems()
        Try


            Using xFrmSetProducts As New frmSetProducts(HostApplication, HostFramework, Me, PreferencesEntity, GridEX_LineItems.RowCount + 1)
                xFrmSetProducts.Opportunity = HostApplication.ApplicationState.CurrentOpportunity
                xFrmSetProducts.GridEx() = GridEX_LineItems
                xFrmSetProducts.ProductTable() = CurrentOpportunityProducts
                Select Case xFrmSetProducts.ShowDialog
                    Case System.Windows.Forms.DialogResult.Yes

                        HostApplication.ApplicationState.CurrentOpportunity.Update()

                        ' The opportunity is saved first so the new lines attach to its stored
                        ' state.
                        For Each BundledGuid In xFrmSetProducts.GuidStringBundled.Split("|"c)
                            Me.LineItemAdd(BundledGuid)
                        Next

                    Case System.Windows.Forms.DialogResult.OK
                        HostApplication.ApplicationState.CurrentOpportunity.Update()

                        For Each SelectedGuid In xFrmSetProducts.GuidStringSelected.Split("|"c)
                            Me.LineItemAdd(SelectedGuid)
                        Next

                End Select
            End Using
            Me.UpdateProductsTotal()
            Me.RefreshProductList()

        Catch ex As Exception
            LogError.Write(ex, "LineItemAdd")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the product editor for the grid's current row. The matching entity is found by
    ''' comparing that row's ID with each item in EntityBindingSource, whose Position is moved to
    ''' it. A missing current row throws, and the failure is logged.
    ''' </summary>
    Public Sub SubItemEdit()

        Try


            Cursor.Current = Cursors.WaitCursor

            Dim xOpportunityProduct As OpportunityProduct = Nothing
            Dim i As Integer = 0

            For i = 0 To EntityBindingSource.DataSource.Count - 1
                If New Guid(CType(GridEX_LineItems.GetRow.Cells("OPPORTUNITYPRODUCT ID").Value, Object).ToString) = CType(EntityBindingSource.DataSource(i).ID, Guid) Then
                    Try
                        EntityBindingSource.Position = i

                        xOpportunityProduct = EntityBindingSource.DataSource(i)
                        Exit For
                    Catch ex As Exception
                        Throw ex
                    End Try
                End If
            Next

            If xOpportunityProduct IsNot Nothing Then

                ' The form layout file comes from preferences, falling back to "Products.dly" in
                ' the shared preferences folder.
                Dim xLayoutFile As String = PreferencesEntity.GetValue("Current.Product.LayoutFile")
                If xLayoutFile = String.Empty Then xLayoutFile = "Products.dly"

                ' Built only once and then reused; OpportunityProductEdit receives the cached
                ' form.
                If frmSubEntityItemEditGallanexProducts Is Nothing Then

                    frmSubEntityItemEditGallanexProducts = New frmSubEntityItemEditGallanexProducts(Me.HostApplication, Me.HostFramework, ACTData.ACTTableName.ACTTableName_OpportunityProduct,
                                                                            GallanexEnumorators.EntityViewMode.ViewFieldsEditMode, GallanexEnumorators.EntityTabMode.OpportunityProductTab,
                                                                            Me.HostFramework.Products.OpportunityProductManager, EntityBindingSource, xOpportunityProduct,
                                                                            HostApplication.ApplicationState.CurrentOpportunity, Nothing, Nothing, GridEX_LineItems, PreferencesEntity, Preferences, PreferencesEntity.PreferenceFolderShared & xLayoutFile)
                End If
                Dim xLastModified As DateTime = xOpportunityProduct.LastModified
                Dim xResult = OpportunityProductEdit(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityViewMode.ViewFieldsEditMode, GallanexEnumorators.EntityTabMode.OpportunityProductTab,
                                                     xOpportunityProduct, HostApplication.ApplicationState.CurrentOpportunity, Nothing, Nothing,
                                                     ACTData.ACTTableName.ACTTableName_OpportunityProduct, Me.HostFramework.Products.OpportunityProductManager,
                                                      EntityBindingSource, GridEX_LineItems, PreferencesEntity, Preferences, True, PreferencesEntity.PreferenceFolderShared & xLayoutFile, frmSubEntityItemEditGallanexProducts)

                ' OK or Yes means the product may have changed, so opportunity totals are
                ' recomputed and the list rebuilt.
                If xResult = Windows.Forms.DialogResult.OK Or xResult = Windows.Forms.DialogResult.Yes Then
                    Me.UpdateProductsTotal()
                    Application.DoEvents()
                    RefreshProductList()
                ElseIf xResult = Windows.Forms.DialogResult.Cancel Then
                    frmSubEntityItemEditGallanexProducts = Nothing
                End If
            End If


        Catch ex As Exception
            LogError.Write(ex, "SubItemEdit")
        End Try
    End Sub
    ''' <summary>
    ''' Saves a placeholder line named "&lt;na&gt;" with quantity 1 and zero cost, price and
    ''' discount, linked to the current opportunity, then rebuilds the list.
    ''' </summary>
    Private Sub Addblank()
        Try

            Dim xOpportunityProduct As OpportunityProduct

            xOpportunityProduct = HostFramework.Products.OpportunityProductManager.CreateCustomEntity
            xOpportunityProduct.Name = "<na>"
            xOpportunityProduct.Quantity = 1
            xOpportunityProduct.Cost = 0
            xOpportunityProduct.Price = 0
            xOpportunityProduct.Discount = 0
            xOpportunityProduct.SetOpportunities(HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity))

            xOpportunityProduct.Update()

            RefreshProductList()
        Catch ex As Exception
            LogError.Write(ex, "mnuAddBlank_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Swaps the current row's position with the row one place above. Example: a row at position 3
    ''' becomes 2, and the other row at 2 becomes 3. It then rebuilds the list from the
    ''' opportunity's products.
    ''' </summary>
    Private Sub LineItemMoveUp()

        Dim xCurrentProductGuid As Guid
        Dim xCurrentProductPosition As Integer
        Try


            If GridEX_LineItems.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                xCurrentProductGuid = New Guid(CType(GridEX_LineItems.GetRow.DataRow.Item("OPPORTUNITYPRODUCT ID"), Object).ToString)
                xCurrentProductPosition = CType(GridEX_LineItems.GetRow.DataRow.Item("OPPORTUNITYPRODUCT Position"), Object)


                ' Positions are 1-based, as set in RefreshProductList, so position 1 cannot move
                ' up.
                If xCurrentProductPosition > 1 Then
                    ' AcceptChanges after writing the new position makes that value current before
                    ' the table is scanned.
                    GridEX_LineItems.GetRow.DataRow.Item("OPPORTUNITYPRODUCT Position") = xCurrentProductPosition - 1
                    CurrentOpportunityProducts.AcceptChanges()
                    Dim xRowDown As DataRow
                    For Each xRowDown In CurrentOpportunityProducts.Rows
                        ' The ID check skips the moved row itself, which now holds the same
                        ' position value as its neighbour.
                        If xRowDown("OPPORTUNITYPRODUCT Position") = xCurrentProductPosition - 1 And Not xRowDown("OPPORTUNITYPRODUCT ID").ToString = xCurrentProductGuid.ToString Then
                            xRowDown("OPPORTUNITYPRODUCT Position") = xRowDown("OPPORTUNITYPRODUCT Position") + 1
                            If GridEX_LineItems.GetRow.AbsolutePosition > 1 Then
                                mnuMoveUp.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Else
                                mnuMoveUp.Enabled = Janus.Windows.UI.InheritableBoolean.False
                            End If
                            If GridEX_LineItems.GetRow.AbsolutePosition < GridEX_LineItems.RecordCount Then
                                mnuMoveDown.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Else
                                mnuMoveDown.Enabled = Janus.Windows.UI.InheritableBoolean.False
                            End If
                            Exit For
                        End If
                    Next
                End If

            End If
            Dim xOpportunityProduct As OpportunityProduct

            Dim xOpportunityProductRow As DataRow
            For Each xOpportunityProductRow In CurrentOpportunityProducts.Rows
                xCurrentProductGuid = New Guid(CType(xOpportunityProductRow.Item("OPPORTUNITYPRODUCT ID"), Object).ToString)
                xCurrentProductPosition = CType(xOpportunityProductRow.Item("OPPORTUNITYPRODUCT Position"), Object)
                For Each xOpportunityProduct In HostApplication.ApplicationState.CurrentOpportunity.GetProducts
                    If xOpportunityProduct.ID = xCurrentProductGuid Then

                    End If
                Next
            Next

            RefreshProductList()

        Catch ex As Exception
            LogError.Write(ex, "LineItemMoveUp")
        End Try

    End Sub

    ''' <summary>
    ''' Swaps the current row's position with the row one place below, keeping positions 1-based.
    ''' The last row cannot move. For example, with four rows, position 4 fails the Rows.Count
    ''' check.
    ''' </summary>
    Private Sub LineItemMoveDown()
        Dim xCurrentProductGuid As Guid
        Dim xCurrentProductPosition As Integer

        Try


            If GridEX_LineItems.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                xCurrentProductGuid = New Guid(CType(GridEX_LineItems.GetRow.DataRow.Item("OPPORTUNITYPRODUCT ID"), Object).ToString)
                xCurrentProductPosition = CType(GridEX_LineItems.GetRow.DataRow.Item("OPPORTUNITYPRODUCT Position"), Object)


                If xCurrentProductPosition < CurrentOpportunityProducts.Rows.Count Then
                    GridEX_LineItems.GetRow.DataRow.Item("OPPORTUNITYPRODUCT Position") = xCurrentProductPosition + 1
                    CurrentOpportunityProducts.AcceptChanges()
                    Dim xRowDown As DataRow
                    For Each xRowDown In CurrentOpportunityProducts.Rows
                        ' Finds the neighbour now sharing the new position, excluding the moved
                        ' row by ID, and shifts it up by one.
                        If xRowDown("OPPORTUNITYPRODUCT Position") = xCurrentProductPosition + 1 And Not xRowDown("OPPORTUNITYPRODUCT ID").ToString = xCurrentProductGuid.ToString Then
                            xRowDown("OPPORTUNITYPRODUCT Position") = xRowDown("OPPORTUNITYPRODUCT Position") - 1
                            If GridEX_LineItems.GetRow.AbsolutePosition > 1 Then
                                mnuMoveUp.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Else
                                mnuMoveUp.Enabled = Janus.Windows.UI.InheritableBoolean.False
                            End If
                            If GridEX_LineItems.GetRow.AbsolutePosition < GridEX_LineItems.RecordCount Then
                                mnuMoveDown.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Else
                                mnuMoveDown.Enabled = Janus.Windows.UI.InheritableBoolean.False
                            End If
                            Exit For
                        End If
                    Next
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "LineItemMoveDown")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first selected line after a confirmation whose default button is No. The entity
    ''' is fetched by the row's ID and passed to UpdateProducts as the only removed item.
    ''' </summary>
    Private Sub LineItemRemove()

        Try


            If GridEX_LineItems.SelectedItems(0).RowType = Janus.Windows.GridEX.RowType.Record Then
                If MessageBox.Show("Are you sure you want to remove this item?", "Impact - Opportunity Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    Dim xOpportunityProductGuid As Guid = New Guid(CType(GridEX_LineItems.SelectedItems(0).GetRow.DataRow.Item("OPPORTUNITYPRODUCT ID"), Object).ToString)

                    Dim xOpportunityProducts As CustomEntityList(Of OpportunityProduct) = Nothing
                    xOpportunityProducts = HostFramework.Products.GetOpportunityProduct(xOpportunityProductGuid)
                    Dim xOpportunityProducts1(0) As OpportunityProduct
                    xOpportunityProducts1(0) = xOpportunityProducts(0)
                    ' Nothing is passed for the updated list, so only the removal is sent.
                    HostApplication.ApplicationState.CurrentOpportunity.UpdateProducts(Nothing, xOpportunityProducts1)

                    RefreshProductList()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "LineItemRemove")
        End Try
    End Sub
    ''' <summary>
    ''' Saves the layout unless the column dialog was cancelled, then always reloads preferences and
    ''' rebuilds the list so the grid reflects the current layout.
    ''' </summary>
    Private Sub CustomizeColumns()
        Try

            Dim xFrmSelectColumnsProducts As New frmSelectColumnsProducts(HostApplication, HostFramework, PreferencesEntity)


            If xFrmSelectColumnsProducts.ShowDialog(GridEX_LineItems) <> Windows.Forms.DialogResult.Cancel Then SavePreferences()
            LoadPreferences()
            RefreshProductList()

        Catch ex As Exception
            LogError.Write(ex, "mnuCustomizeColumns_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Copies four list options into the appearance dialog and writes them back after it closes.
    ''' They are written back whatever the dialog result.
    ''' </summary>
    Private Sub CustomizeList()

        Try
            Dim frm As New Gallanex.Common.GridEx.frmAppearance
            frm.Grid = GridEX_LineItems
            frm.AutoRefresh = PreferencesEntity.GetValue("AutoRefresh")
            frm.AutoRefreshMinutes = PreferencesEntity.GetValue("AutoRefreshMinutes")
            frm.FilterModeStyle = PreferencesEntity.GetValue("FilterModeStyle")
            frm.EditHyperLinksON = PreferencesEntity.GetValue("EditHyperLinksON")


            'things like font, font color, fixed column layout, and pagination
            frm.ShowDialog()

            PreferencesEntity.SetValue("AutoRefresh", frm.AutoRefresh)
            PreferencesEntity.SetValue("AutoRefreshMinutes", frm.AutoRefreshMinutes)
            PreferencesEntity.SetValue("FilterModeStyle", frm.FilterModeStyle)
            PreferencesEntity.SetValue("EditHyperLinksON", frm.EditHyperLinksON)

        Catch ex As Exception
            LogError.Write(ex, "mnuCustomizeList_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Turns on the grid's new-row line and places it at the top.
    ''' </summary>
    Private Sub DisplayNewRowTop()
        Try

            GridEX_LineItems.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
            GridEX_LineItems.NewRowPosition = Janus.Windows.GridEX.NewRowPosition.TopRow


        Catch ex As Exception
            LogError.Write(ex, "mnuNewRowTop_Click")
        End Try
    End Sub
    Private Sub DisplayNewRowBottom()
        Try

            GridEX_LineItems.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
            GridEX_LineItems.NewRowPosition = Janus.Windows.GridEX.NewRowPosition.BottomRow


        Catch ex As Exception
            LogError.Write(ex, "mnuNewRowBottom_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Hides the new-row line by disallowing additions; the chosen top or bottom placement is kept.
    ''' </summary>
    Private Sub HideNewRow()
        Try

            GridEX_LineItems.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False


        Catch ex As Exception
            LogError.Write(ex, "mnuNewRowHidden_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Toggles header visibility. Any value other than False, including the inherited default,
    ''' becomes False. Errors here are swallowed without logging.
    ''' </summary>
    Private Sub DisplayColumnHeaders()
        Try
            If GridEX_LineItems.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False Then
                GridEX_LineItems.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            Else
                GridEX_LineItems.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LoadPreferences()
        'check the loaded view settings and respond to changes in those 
        '(I.E. stuff like color)

        Try

            ' Read from the preferences passed in, before any replacement below.
            CustomFormulaType = PreferencesEntity.GetValue("CustomFormulaType")

            ' A missing shared folder means the preferences were never tied to a location, so a
            ' product-list view is built from the Documents folder, the workgroup path and the
            ' database name.
            If PreferencesEntity.PreferenceFolderShared Is Nothing Then
                Dim xCurrentWorkgroupPath As String = String.Empty
                Dim xCurrentDatabaseName As String = "_Startup"
                If HostFramework.IsLoggedOn Then
                    xCurrentWorkgroupPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    xCurrentDatabaseName = HostFramework.CurrentDatabase
                End If


                PreferencesEntity = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.Views.Product_ServiceList\",
                               xCurrentWorkgroupPath, xCurrentDatabaseName, "Product_Service", False, String.Empty)

                PreferencesEntity.CurrentDatabaseName = xCurrentDatabaseName
            End If
            Dim xFileName As String = PreferencesEntity.PreferenceFolderShared & "\ProductLineItems.Layout"
            Dim xFileName_Fact As String = PreferencesEntity.PreferenceFolderShared & "\ProductLineItems.Factory"

            ' An existing layout file is loaded together with its factory file; otherwise the
            ' default columns are built and saved at once, so the next load finds a layout file.
            If File.Exists(xFileName) Then
                GridExLoadLayouts(xFileName, xFileName_Fact, GridEX_LineItems, HostFramework,
                               String.Empty, ACTData.ACTTableName.ACTTableName_OpportunityProduct, Nothing)
            Else

                AddColumnsForDefaultLayout(HostFramework, GridEX_LineItems, True)
                SavePreferences()

            End If


            ' These settings are applied after any loaded layout, so they always win over what the
            ' file holds.
            GridEX_LineItems.SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection
            GridEX_LineItems.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True

            'Quantity and Subtotal are Aggregated to always be visible in the total line.
            'so even if user alters the layout (Prime Preference File) these two fields will remain visible for them.
            If GridEX_LineItems.RootTable.Columns("OPPORTUNITYPRODUCT QUANTITY") IsNot Nothing Then
                GridEX_LineItems.RootTable.Columns("OPPORTUNITYPRODUCT QUANTITY").AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            End If
            If GridEX_LineItems.RootTable.Columns("OPPORTUNITYPRODUCT SubTotal") IsNot Nothing Then
                GridEX_LineItems.RootTable.Columns("OPPORTUNITYPRODUCT SubTotal").AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Total
            End If
            ' Editing in place is turned off, so changes go through the edit form.
            GridEX_LineItems.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False

            ' The ID column is created whenever the layout lacks it, because editing, moving,
            ' removing and cell updates all read "OPPORTUNITYPRODUCT ID" from the row.
            If GridEX_LineItems.RootTable.Columns("OPPORTUNITYPRODUCT ID") Is Nothing Then
                GridExColumnCreate(GridEX_LineItems, Act.Framework.Database.FieldDataType.Guid,
                                        "OPPORTUNITYPRODUCT",
                                       "OPPORTUNITYPRODUCT ID", "OPPORTUNITYPRODUCT ID", "OPPORTUNITYPRODUCT ID", False, True)
            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences")
        End Try
    End Sub

    ''' <summary>
    ''' Ensures a preferences location exists in the same way as LoadPreferences, then writes the
    ''' grid layout to the layout file in the shared folder. The factory file that LoadPreferences
    ''' reads is not written here.
    ''' </summary>
    Private Sub SavePreferences()
        'take our view settings for this grid and save them to the preference 
        'file that we loaded the initial layout from.

        Try

            If PreferencesEntity.PreferenceFolderShared Is Nothing Then
                Dim xCurrentWorkgroupPath As String = String.Empty
                Dim xCurrentDatabaseName As String = "_Startup"
                If HostFramework.IsLoggedOn Then
                    xCurrentWorkgroupPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    xCurrentDatabaseName = HostFramework.CurrentDatabase
                End If


                PreferencesEntity = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.Views.Product_ServiceList\",
                               xCurrentWorkgroupPath, xCurrentDatabaseName, "Product_Service", False, String.Empty)

                PreferencesEntity.CurrentDatabaseName = xCurrentDatabaseName
            End If
            Dim xFileName As String = PreferencesEntity.PreferenceFolderShared & "\ProductLineItems.Layout"
            ' Overwrites the same file LoadPreferences reads, so the next construction restores
            ' this layout.
            GridExSaveLayouts(xFileName, GridEX_LineItems)
        Catch ex As Exception
            LogError.Write(ex, "SavePreferences")
        End Try
    End Sub

End Class
