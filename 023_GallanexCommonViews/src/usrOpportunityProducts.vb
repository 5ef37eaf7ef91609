' Shows the product line items of the host application's current opportunity in a grid inside a
' user control, and lets the user add, edit, reorder and remove them. RefreshProductList does most
' of the work: it copies the opportunity's products into a DataTable, binds that table to the
' grid, and then RefreshMath writes column totals back into opportunity fields. Almost every
' action ends by calling it, including cell edits, the host's refresh command and opportunity
' changes. EntityBindingSource holds the live product entities that edits and moves change, and
' the grid rows are matched to them through the OPPORTUNITYPRODUCT ID column. The grid layout and
' CustomFormulaType come from a preferences view that is loaded in the constructor and saved on
' validation, logoff and column edits.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports Act.UI.Core
Imports Janus.Windows.GridEX
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Windows
Imports System.IO
Imports System.Windows.Forms
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Janus.Windows.UI.CommandBars
Imports Act.Framework.Custom
Imports Act.Framework.Permissions
Imports Act.Framework.Metadata
Imports Act.Framework.Exceptions

Public Class usrOpportunityProducts
    Inherits UserControl

#Region "Common Methods"

#Region "Public Methods"
    ''' <summary>
    ''' Calls the base Dispose directly. Call RemoveAllHandlers first, so that grid and host events
    ''' no longer reach a disposed control.
    ''' </summary>
    Public Sub DisposeView()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Detaches every grid handler and the host's opportunity-change and refresh-command handlers.
    ''' The logoff and UI-closing subscriptions made in the constructor are not removed here.
    ''' </summary>
    Public Sub RemoveAllHandlers()
        RemoveHandlersGridEXLineItems()
        RemoveHostAppplicationHandlers()
    End Sub

#End Region


#Region "Private Variables"

    ''' <summary>
    ''' Both host references are set once in the constructor, and nearly every method reads the
    ''' current opportunity through HostApplication.ApplicationState.
    ''' </summary>
    Dim HostFramework As ActFramework
    Dim HostApplication As ActApplication
    ''' <summary>
    ''' Only the Desktop value causes the constructor to subscribe to the logoff and UI-closing
    ''' events.
    ''' </summary>
    Friend HostApplicationType As Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType
    ''' <summary>
    ''' Read from preferences in LoadPreferences. The value "001" switches CellUpdated and
    ''' LoadingRow to their alternate price formulas; any other value, including empty, uses the
    ''' default discount-price formulas.
    ''' </summary>
    Private CustomFormulaType As String = String.Empty
    ''' <summary>
    ''' Can be replaced in LoadPreferences or SavePreferences with a freshly built view when its
    ''' shared folder is Nothing. From then on, layout paths and layout-file settings come from the
    ''' new object.
    ''' </summary>
    Private PreferencesEntity As Gallanex.Common.Classes.Preferences_View
    Dim Preferences As Preferences_Impact
    ''' <summary>
    ''' Holds the opportunity's live OpportunityProduct entities. SubItemEdit and the move methods
    ''' index into its DataSource by position and match entries to grid rows by ID.
    ''' </summary>
    Dim EntityBindingSource As BindingSource
    ''' <summary>
    ''' Set by the first logoff or closing event, so that the later events of the same shutdown skip
    ''' the save.
    ''' </summary>
    Private isLoggingOff As Boolean = False
    ''' <summary>
    ''' The DataTable bound to the grid, rebuilt from scratch on every RefreshProductList. Row edits
    ''' in the grid land here and not directly on the entities.
    ''' </summary>
    Private CurrentOpportunityProducts As DataTable
    Private dsMasterProducts As DataSet = Nothing
    ''' <summary>
    ''' Both editor forms are created on first use and reused on later edits. They are set back to
    ''' Nothing when the user cancels, so the next edit builds a new one.
    ''' </summary>
    Dim frmSubEntityItemEditGallanexProducts As Gallanex.Common.Classes.frmSubEntityItemEditGallanexProducts = Nothing
    Dim frmEditProducts As Gallanex.Common.Classes.frmEditProducts = Nothing
    ''' <summary>
    ''' Set on a right-click over a column so that ColumnEditDetails knows which column to edit.
    ''' </summary>
    Private _CurrentGridEXColumn As GridEXColumn

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Loads the master product DataSet lazily on first access, in two steps: build the schema,
    ''' then populate it. If either step throws, the error is logged and whatever dsMasterProducts
    ''' holds is returned. When that is still Nothing, the next access tries again.
    ''' </summary>
    Public ReadOnly Property MasterProducts() As DataSet
        Get
            If dsMasterProducts Is Nothing Then
                Try
                    dsMasterProducts = Gallanex.Common.Classes.Products.MasterProductsDataSet(HostFramework)
                    dsMasterProducts = Gallanex.Common.Classes.Products.MasterProductsDataSetPopulate(HostFramework, dsMasterProducts)
                Catch ex As Exception
                    LogError.Write(ex, "LoadProductsFromACT")
                End Try
            End If
            Return dsMasterProducts
        End Get
    End Property

    ''' <summary>
    ''' Setting this also points the grid's search column at the same column, so the two stay in
    ''' step.
    ''' </summary>
    Private Property CurrentGridEXColumn() As GridEXColumn
        Get
            Return _CurrentGridEXColumn
        End Get
        Set(ByVal value As GridEXColumn)
            _CurrentGridEXColumn = value
            GridEX_LineItems.SearchColumn = value
        End Set
    End Property

#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Defaults to Live and is overwritten by the constructor argument. It is passed on to
    ''' frmSetProducts and to GridExSaveLayouts.
    ''' </summary>
    Dim ApplicationMode As GallanexEnumorators.ApplicationMode = ApplicationMode.Live
    ''' <summary>
    ''' The order is required. The fields must be set before LoadPreferences, because it reads
    ''' PreferencesEntity and HostFramework. The layout must be loaded before the first
    ''' RefreshProductList, so the bound columns and sort key exist when data arrives. Any failure
    ''' is logged, and the control is then left partly set up.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByRef PreferencesEntity As Preferences_View, ByVal HostApplicationType As Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode)
        Try

            Me.HostApplication = DirectCast(HostApplication, ActApplication)
            Me.HostFramework = HostFramework
            Me.PreferencesEntity = PreferencesEntity
            Me.HostApplicationType = HostApplicationType
            EntityBindingSource = New BindingSource
            Me.ApplicationMode = ApplicationMode

            InitializeComponent()
            GridExSetDefaultStyle(GridEX_LineItems)
            LoadPreferences()
            AddHostAppplicationHandlers()
            AddHandlersGridEXLineItems()
            ' The logoff subscriptions have their own Try, so a failed cast or subscription is
            ' ignored and the initial product load below still runs.
            Try
                If Me.HostApplicationType = Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.Desktop Then
                    ' BeforeLogoff and AfterLogoff both route to the same handler, and the
                    ' isLoggingOff flag ensures its work runs only once.
                    AddHandler DirectCast(HostApplication, Act.UI.ActApplication).BeforeLogoff, New EventHandler(AddressOf HostApplicationBeforeLogoff)
                    AddHandler DirectCast(HostApplication, Act.UI.ActApplication).AfterLogoff, New EventHandler(AddressOf HostApplicationBeforeLogoff)
                    AddHandler DirectCast(HostApplication, Act.UI.ActApplication).UIClosing, New EventHandler(AddressOf HostApplicationUIClosing)
                End If
            Catch ex As Exception
            End Try
            RefreshProductList()
        Catch ex As Exception
            LogError.Write(ex, "usrGridExProducts:New")
        End Try

    End Sub


    ''' <summary>
    ''' Saves the grid layout each time the control validates, for example when focus leaves it.
    ''' </summary>
    Public Sub me_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Validated
        Try
            SavePreferences()
        Catch ex As Exception
            LogError.Write(ex, "me_Validated")
        End Try
    End Sub

    ''' <summary>
    ''' These logoff and UI-closing subscriptions are never detached by
    ''' RemoveHostAppplicationHandlers. The flag is what makes the second and third events of a
    ''' shutdown do nothing.
    ''' </summary>
    Private Sub HostApplicationBeforeLogoff(ByVal sender As Object, ByVal e As EventArgs)
        If isLoggingOff = False Then
            RemoveHostAppplicationHandlers()
            SavePreferences()
            isLoggingOff = True
        End If
    End Sub

    Private Sub HostApplicationUIClosing(ByVal sender As Object, ByVal e As EventArgs)
        If isLoggingOff = False Then
            RemoveHostAppplicationHandlers()
            SavePreferences()
            isLoggingOff = True
        End If
    End Sub

#End Region

#Region "Common Methods"

    ''' <summary>
    ''' Uses the delegate instances stored in fields, so this removes exactly what
    ''' AddHostAppplicationHandlers added. Removing a handler that is not attached raises no error,
    ''' so this is safe to call at any time.
    ''' </summary>
    Public Sub RemoveHostAppplicationHandlers()
        Try
            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshOpportunityLisEventHandler
            If ACTMenuRefreshCommandBar IsNot Nothing Then RemoveHandler ACTMenuRefreshCommandBar.Click, RefreshF5EventHandler
        Catch ex As Exception
            LogError.Write(ex, "RemoveHostAppplicationHandlers")
        End Try
    End Sub


    ''' <summary>
    ''' Removes before adding, so calling this repeatedly never stacks duplicate subscriptions. The
    ''' host's View &gt; Refresh menu command is looked up by its key in the "Connected Menus" bar
    ''' and re-fetched on every call.
    ''' </summary>
    Public Sub AddHostAppplicationHandlers()
        RemoveHostAppplicationHandlers()
        Try
            AddHandler HostApplication.CurrentOpportunityChanged, RefreshOpportunityLisEventHandler
            ' If the command bar or control is not found, the exception is logged and the
            ' opportunity-change handler added just above stays attached.
            ACTMenuRefreshCommandBar = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/view/refresh")
            RemoveHandler ACTMenuRefreshCommandBar.Click, RefreshF5EventHandler
            AddHandler ACTMenuRefreshCommandBar.Click, RefreshF5EventHandler
        Catch ex As Exception
            LogError.Write(ex, "AddHostAppplicationHandlers")
        End Try
    End Sub

    Dim ACTMenuRefreshCommandBar As Act.UI.Core.CommandBarControl
    ''' <summary>
    ''' Both delegates point at RefreshProductList and are kept in fields so that the same instances
    ''' can be removed later.
    ''' </summary>
    Dim RefreshF5EventHandler As Core.CommandBarControl.ItemClicked = AddressOf RefreshProductList
    Dim RefreshOpportunityLisEventHandler As EventHandler = AddressOf RefreshProductList

    ''' <summary>
    ''' Exposes RefreshProductList with an EventHandler signature, so that other code can subscribe
    ''' it to its own events.
    ''' </summary>
    Public Sub RefreshDuplicatedOpp(ByVal sender As Object, ByVal e As EventArgs)
        RefreshProductList()
    End Sub


    ''' <summary>
    ''' Removes first to avoid duplicate grid subscriptions.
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
        AddHandler GridEX_LineItems.SortKeysChanged, AddressOf GridEX_LineItems_SortKeysChanged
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
        RemoveHandler GridEX_LineItems.SortKeysChanged, AddressOf GridEX_LineItems_SortKeysChanged
    End Sub

    ''' <summary>
    ''' Turns the Name and ItemNumber columns into drop-down value lists filled from every product
    ''' in the host's master catalogue, and sorts both lists. It also rebinds EntityBindingSource to
    ''' the opportunity's products ordered by Print Order descending, which is the reverse of the
    ''' ascending order RefreshProductList uses.
    ''' </summary>
    Public Sub FillProductValueList()
        Try
            Dim columnProductName As GridEXColumn
            Dim columnProductSku As GridEXColumn
            columnProductName = GridEX_LineItems.RootTable.Columns("Name")
            columnProductSku = GridEX_LineItems.RootTable.Columns("ItemNumber")
            columnProductName.EditType = CType(4, EditType)
            columnProductName.CompareTarget = CType(1, ColumnCompareTarget)
            columnProductSku.EditType = CType(4, EditType)
            columnProductSku.CompareTarget = CType(1, ColumnCompareTarget)
            columnProductName.HasValueList = True
            columnProductSku.HasValueList = True
            Dim ValueListNames As GridEXValueListItemCollection = columnProductName.ValueList
            Dim ValueListItemNumber As GridEXValueListItemCollection = columnProductSku.ValueList
            ' The lists are cleared first so that repeated calls do not accumulate duplicate
            ' entries.
            ValueListItemNumber.Clear()
            ValueListNames.Clear()

            ' create sort criteria for product list
            Dim mySortCriteria(0) As SortCriteria
            mySortCriteria(0) = New SortCriteria(Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName("Print Order", HostFramework.Products.OpportunityProductManager), System.ComponentModel.ListSortDirection.Descending)

            EntityBindingSource.DataSource = HostApplication.ApplicationState.CurrentOpportunity.GetProducts(mySortCriteria)

            For Each myProduct As Product In HostFramework.Products.GetProducts(Nothing)
                Dim vliItemName As New GridEXValueListItem()
                vliItemName.Value = myProduct.Name
                vliItemName.Text = myProduct.Name
                ValueListNames.Add(vliItemName)

                Dim vliItemSKU As New GridEXValueListItem()
                vliItemSKU.Value = myProduct.ItemNumber
                vliItemSKU.Text = myProduct.ItemNumber
                ValueListItemNumber.Add(vliItemSKU)

                vliItemName = Nothing
                vliItemSKU = Nothing
            Next
            ValueListItemNumber.Sort()
            ValueListNames.Sort()
        Catch ex As Exception
            LogError.Write(ex, "FillProductValueList")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps a Print Order sort ascending: if the user flips the first sort key on that column to
    ''' descending, it is set back. With no sort keys, SortKeys(0) throws and the error is logged,
    ''' so UpdateSortMenu is skipped for that change.
    ''' </summary>
    Private Sub GridEX_LineItems_SortKeysChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If GridEX_LineItems.RootTable.SortKeys(0).Column.DataMember = "OPPORTUNITYPRODUCT Print Order" And GridEX_LineItems.RootTable.SortKeys(0).SortOrder = Janus.Windows.GridEX.SortOrder.Descending Then
                GridEX_LineItems.RootTable.SortKeys(0).SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
            End If
            UpdateSortMenu()
        Catch ex As Exception
            LogError.Write(ex, "GridEX_LineItems_SortKeysChanged")
        End Try
    End Sub

    Private Sub GridEX_LineItems_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            UpdateSortMenu()
        Catch ex As Exception
            LogError.Write(ex, "lbSelected_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the Remove, Move Up and Move Down menu items from the focused row. Moving is enabled
    ''' only when the first sort key is Print Order ascending, because only then does the grid
    ''' position match the stored order. For example, with 3 records and the focus at
    ''' AbsolutePosition 3, Move Down is disabled and Move Up is enabled.
    ''' </summary>
    Private Sub UpdateSortMenu()
        Try
            If GridEX_LineItems.GetRow IsNot Nothing Then
                If GridEX_LineItems.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                    If GridEX_LineItems.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                        mnuRemove.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Else
                        mnuRemove.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    End If
                    If GridEX_LineItems.RootTable.SortKeys.Count >= 1 Then
                        If GridEX_LineItems.RootTable.SortKeys(0).Column.DataMember = "OPPORTUNITYPRODUCT Print Order" And GridEX_LineItems.RootTable.SortKeys(0).SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                            If GridEX_LineItems.GetRow.AbsolutePosition < GridEX_LineItems.RecordCount Then
                                mnuMoveDown.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Else
                                mnuMoveDown.Enabled = Janus.Windows.UI.InheritableBoolean.False
                            End If
                            If GridEX_LineItems.GetRow.AbsolutePosition > 1 Then
                                mnuMoveUp.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Else
                                mnuMoveUp.Enabled = Janus.Windows.UI.InheritableBoolean.False
                            End If
                        Else
                            mnuMoveDown.Enabled = Janus.Windows.UI.InheritableBoolean.False
                            mnuMoveUp.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        End If
                    Else
                        mnuMoveDown.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        mnuMoveUp.Enabled = Janus.Windows.UI.InheritableBoolean.False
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
            LogError.Write(ex, "UpdateSortmenu")
        End Try
    End Sub

    Private Sub GridEX_LineItems_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    ''' <summary>
    ''' On a right-click, the hit-test area picks the menu. One area records the clicked column and
    ''' opens the column menu (UiContextMenu2). Any other area first relabels the header and new-row
    ''' toggle items to match the grid's current state, then opens the list menu.
    ''' </summary>
    Public Sub GridEX_LineItems_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_LineItems.MouseDown
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                Dim HitTest As GridArea = GridEX_LineItems.HitTest(e.X, e.Y)
                Select Case HitTest
                    Case CType(4, GridArea)
                        CurrentGridEXColumn = GridEX_LineItems.ColumnFromPoint(e.X, e.Y)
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
    ''' A double-click opens the editor for the focused line item.
    ''' </summary>
    Private Sub GridEX_LineItems_dblClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            SubItemEdit()
        Catch ex As Exception
            LogError.Write(ex, "GridEX_LineItems_dblClick")
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a cell edit is committed. A new Name or ItemNumber first fills the row from the
    ''' matching catalogue product. Then SubTotal, and depending on the column DiscountPrice or
    ''' Discount, is recomputed from the row's numeric cells. Record rows are written back, and the
    ''' whole list is rebuilt from the opportunity.
    ''' </summary>
    Private Sub GridEX_LineItems_CellUpdated(ByVal sender As Object, ByVal e As ColumnActionEventArgs)

        Try

            ' Only Name and ItemNumber trigger a catalogue lookup. A DBNull value leaves the row
            ' as it is.
            If e.Column.DataMember = "ItemNumber" Or e.Column.DataMember = "Name" Then
                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(sender, Janus.Windows.GridEX.GridEX)
                If e.Column.DataMember = "Name" Then
                    If Not sender.GetValue(e.Column) Is DBNull.Value Then PopulateRowWithProduct(DirectCast(sender, Janus.Windows.GridEX.GridEX), sender.GetValue(e.Column), "Name")
                Else
                    If Not sender.GetValue(e.Column) Is DBNull.Value Then PopulateRowWithProduct(DirectCast(sender, Janus.Windows.GridEX.GridEX), sender.GetValue(e.Column), "ItemNumber")
                End If
            End If

            ' sender is the GridEX control
            ' e.Column is the column for that got the data changed or updated
            Dim cost As Decimal = Decimal.Zero
            ' Each numeric cell that is Nothing or DBNull is read as zero, so an empty Quantity
            ' gives a zero SubTotal rather than an error.
            If Not DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("Cost").Value Is Nothing And Not DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("Cost").Value Is System.DBNull.Value Then cost = CDec(DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("Cost").Value)
            Dim qty As Decimal = Decimal.Zero
            If Not DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("Quantity").Value Is Nothing And Not DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("Quantity").Value Is System.DBNull.Value Then qty = CDec(DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("Quantity").Value)
            Dim disPrice As Decimal = Decimal.Zero
            If Not DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("DiscountPrice").Value Is Nothing And Not DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("DiscountPrice").Value Is System.DBNull.Value Then disPrice = CDec(DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("DiscountPrice").Value)
            Dim disAmount As Decimal = Decimal.Zero
            If Not DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("Discount").Value Is Nothing And Not DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("Discount").Value Is System.DBNull.Value Then disAmount = CDec(DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("Discount").Value)
            Dim price As Decimal = Decimal.Zero
            If Not DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("Price").Value Is Nothing And Not DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("Price").Value Is System.DBNull.Value Then price = CDec(DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("Price").Value)
            ' Under the default formula, Discount is a fraction. For example, price 80 and
            ' discount 0.25 give DiscountPrice 60, and quantity 3 then gives SubTotal 180. Editing
            ' Quantity uses DiscountPrice when it is non-zero and otherwise falls back to price
            ' times quantity.
            Select Case e.Column.DataMember
                Case "ItemNumber"
                Case "Quantity"

                    Select Case CustomFormulaType
                        ' Under "001", SubTotal is quantity × price × (1 − discount) and
                        ' DiscountPrice is not written. For example, quantity 2, price 50 and
                        ' discount 0.1 give SubTotal 90.
                        Case "001"

                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("SubTotal").Value = CType((qty * ((price * (Decimal.One - disAmount)))), Decimal)

                        Case Else
                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("SubTotal").Value = IIf(disPrice = Decimal.Zero, (price * qty), (disPrice * qty))
                    End Select
                Case "Cost"
                Case "Price"
                    Select Case CustomFormulaType
                        Case "001"

                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("SubTotal").Value = CType(((qty * price) * ((Decimal.One - disAmount))), Decimal)

                        Case Else

                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("DiscountPrice").Value = ((Decimal.One - disAmount) * price)
                            ' The freshly written DiscountPrice is read back so that SubTotal uses
                            ' the same value the cell now holds.
                            disPrice = CDec(DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("DiscountPrice").Value)
                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("SubTotal").Value = (disPrice * qty)
                    End Select
                Case "DiscountPrice"
                    ' Works the Discount fraction backwards from an edited DiscountPrice: price 80
                    ' and DiscountPrice 60 give 1 − 60/80 = 0.25. A zero price leaves Discount
                    ' unchanged to avoid dividing by zero, but SubTotal is still updated.
                    If price <> Decimal.Zero Then CType(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("Discount").Value = Decimal.One - (disPrice / price)
                    CType(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("SubTotal").Value = (disPrice * qty)
                Case "Discount"
                    Select Case CustomFormulaType
                        Case "001"
                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("SubTotal").Value = CType(((qty * price) * (Decimal.One - disAmount)), Decimal)
                        Case Else
                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("DiscountPrice").Value = ((Decimal.One - disAmount) * price)
                            disPrice = CDec(DirectCast(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("DiscountPrice").Value)
                            CType(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("SubTotal").Value = (disPrice * qty)
                    End Select

            End Select

            ' Under "001", Cost is overwritten with the undiscounted line value, quantity × price
            ' (2 × 50 = 100 in the earlier example), whichever column was edited.
            Select Case CustomFormulaType
                Case "001"
                    CType(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("Cost").Value = (qty * price)
            End Select
            ' Only a real record row is pushed to the data source. A new-row or other row type is
            ' left pending.
            If CType(sender, Janus.Windows.GridEX.GridEX).GetRow().RowType = Janus.Windows.GridEX.RowType.Record Then
                Me.GridEX_LineItems.UpdateData()
            End If
            Dim myProduct As OpportunityProduct
            myProduct = HostFramework.Products.GetOpportunityProduct(New Guid(CType(CType(sender, Janus.Windows.GridEX.GridEX).GetRow().Cells("OPPORTUNITYPRODUCT ID").Value, Object).ToString))(0)

            For Each myColummn As Janus.Windows.GridEX.GridEXColumn In Me.GridEX_LineItems.RootTable.Columns
                myColummn.DataMember = myColummn.DataMember
            Next

            ' Rebuilds the grid from the opportunity, which replaces the DataTable the edit was
            ' made in. The values shown afterwards are the ones stored on the entities.
            RefreshProductList()
        Catch ex As Exception
            LogError.Write(ex, "GridEX_LineItems_CellUpdated")
        End Try

    End Sub

    ''' <summary>
    ''' Commits a value picked from a drop-down at once, but only when the displayed value, compared
    ''' as text, differs from the underlying data row's value. Closing the list without a change
    ''' triggers no update.
    ''' </summary>
    Private Sub GridEX_LineItems_DropDownHide(ByVal sender As Object, ByVal e As DropDownHideEventArgs)
        Try

            If sender.GetValue(e.Column) <> sender.getrow.datarow.Item(e.Column.DataMember).ToString Then
                DirectCast(sender, Janus.Windows.GridEX.GridEX).UpdateData()
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_LineItems_DropDownHide")
        End Try
    End Sub

    Private Sub GridEX_LineItems_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
    End Sub

    Private Sub GridEX_LineItems_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try


        Catch ex As Exception
            LogError.Write(ex, "GridEX_LineItems_LostFocus")
        End Try
    End Sub

    ''' <summary>
    ''' Under "001", the DiscountPrice cell's display text is replaced with the discount amount: qty
    ''' × price − qty × price × (1 − discount), which equals qty × price × discount. For example, 2
    ''' × 50 × 0.1 shows as 10 in currency format. Only Text is set, so the underlying value is
    ''' untouched.
    ''' </summary>
    Private Sub GridEX_LineItems_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        'populate special fields
        Try

            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Select Case CustomFormulaType
                    Case "001"

                        Dim qty As Decimal = Decimal.Zero
                        If Not e.Row.Cells("Quantity").Value Is Nothing And Not e.Row.Cells("Quantity").Value Is System.DBNull.Value Then qty = CType(e.Row.Cells("Quantity").Value, Decimal)
                        Dim disAmount As Decimal = Decimal.Zero
                        If Not e.Row.Cells("Discount").Value Is Nothing And Not e.Row.Cells("Discount").Value Is System.DBNull.Value Then disAmount = CType(e.Row.Cells("Discount").Value, Decimal)
                        Dim price As Decimal = Decimal.Zero
                        If Not e.Row.Cells("Price").Value Is Nothing And Not e.Row.Cells("Price").Value Is System.DBNull.Value Then price = CType(e.Row.Cells("Price").Value, Decimal)
                        e.Row.Cells("DiscountPrice").Text = ((qty * price) - ((qty * price) * (Decimal.One - disAmount))).ToString("c")
                    Case Else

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
    ''' Finds the first catalogue product whose name or item number matches case-insensitively. Any
    ''' column argument other than "NAME" searches item numbers. A match copies ID, item number,
    ''' name and price into the row, sets DiscountPrice to the price and resets Discount to 0.
    ''' SubTotal is recomputed whether or not a match was found.
    ''' </summary>
    Private Sub PopulateRowWithProduct(ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal cProductString As String, ByVal cProductColumn As String)
        Try
            Dim myProduct As Product
            For Each nextProduct As Product In HostFramework.Products.GetProducts(Nothing)
                If cProductColumn.ToUpper = "NAME" Then
                    If nextProduct.Name.ToUpper = cProductString.ToUpper Then
                        myProduct = nextProduct
                        Exit For
                    End If
                ElseIf nextProduct.ItemNumber.ToUpper = cProductString.ToUpper Then
                    myProduct = nextProduct
                    Exit For
                End If
            Next

            ' A missing quantity defaults to 1, so a freshly chosen product gets a SubTotal equal
            ' to its price.
            If mGrid.GetValue("Quantity") Is Nothing Then mGrid.SetValue("Quantity", 1)
            If Not myProduct Is Nothing Then
                If mGrid.GetValue("Name") IsNot myProduct.Name Then
                    mGrid.SetValue("ProductID", myProduct.ID)
                    mGrid.SetValue("ItemNumber", myProduct.ItemNumber)
                    mGrid.SetValue("Name", myProduct.Name)
                    mGrid.SetValue("Price", myProduct.Price)
                    mGrid.SetValue("DiscountPrice", myProduct.Price)
                    mGrid.SetValue("Discount", 0)
                End If
            Else

            End If

            mGrid.SetValue("SubTotal", mGrid.GetValue("DiscountPrice") * mGrid.GetValue("Quantity"))

        Catch ex As Exception
            LogError.Write(ex, "PopulateRowWithProduct")
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the current opportunity's product list twice, once to size the array and once to
    ''' fill it. It then passes every product back to UpdateProducts as items to update, with
    ''' nothing to remove. An empty opportunity yields a zero-length array.
    ''' </summary>
    Public Sub UpdateProductsTotal()

        Try
            Dim NewItems() As Act.Framework.Opportunities.OpportunityProduct = Nothing
            ReDim NewItems(DirectCast(HostApplication.ApplicationState.CurrentOpportunity.GetProducts(Nothing), Act.Shared.Collections.DataList(Of Act.Framework.Opportunities.OpportunityProduct)).Count - 1)

            Dim counter As Integer = 0
            For Each i As OpportunityProduct In DirectCast(HostApplication.ApplicationState.CurrentOpportunity.GetProducts(Nothing), Act.Shared.Collections.DataList(Of Act.Framework.Opportunities.OpportunityProduct))
                NewItems(counter) = i
                counter = counter + 1
            Next

            HostApplication.ApplicationState.CurrentOpportunity.UpdateProducts(NewItems, Nothing)

        Catch ex As Exception
            LogError.Write(ex, "UpdateProductsTotal")
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Rebuilds the bound DataTable and the entity binding from the current opportunity, then
    ''' restores the previous focus and scroll. Host handlers are detached for the duration, and
    ''' reattached only after RefreshMath, so that an opportunity-change or refresh event raised
    ''' meanwhile does not start a nested refresh.
    ''' </summary>
    Public Sub RefreshProductList()
        RemoveHostAppplicationHandlers()
        Try

            ' The focused row and the first visible row are saved before rebinding, because
            ' SetDataBinding resets them.
            Dim recordFocus As Integer = GridEX_LineItems.Row
            Dim recordPosition As Integer = GridEX_LineItems.FirstRow
            CurrentOpportunityProducts = Gallanex.Common.Classes.Products.DataTableForOpportunityProducts(HostFramework)
            Dim itemCounter As Integer = 1
            Dim MyDataRow As DataRow
            Dim printOrderField = Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName("Print Order", HostFramework.Products.OpportunityProductManager)
            ' Without a Print Order field, the entities are left in the host's default order, and
            ' the move commands cannot be used.
            If Not printOrderField Is Nothing Then
                ' create sort criteria for product list
                Dim mySortCriteria(0) As SortCriteria
                mySortCriteria(0) = New SortCriteria(printOrderField, System.ComponentModel.ListSortDirection.Ascending)
                EntityBindingSource.DataSource = HostApplication.ApplicationState.CurrentOpportunity.GetProducts(mySortCriteria)
            Else
                EntityBindingSource.DataSource = HostApplication.ApplicationState.CurrentOpportunity.GetProducts(Nothing)
            End If

            ' Each product becomes one row, numbered from 1 by itemCounter. AcceptChanges marks
            ' every row unchanged, so the table starts with no pending edits.
            For Each myProduct In HostApplication.ApplicationState.CurrentOpportunity.GetProducts(Nothing)
                MyDataRow = CurrentOpportunityProducts.NewRow
                Gallanex.Common.Classes.Products.PopulateProductRowGridExMutable(HostFramework, MyDataRow, HostApplication.ApplicationState.CurrentOpportunity, myProduct, itemCounter)
                CurrentOpportunityProducts.Rows.Add(MyDataRow)
                CurrentOpportunityProducts.AcceptChanges()
                itemCounter += 1
            Next

            Dim isValue As Boolean = False

            ' Every column is forced to bound mode, and the totals row is shown only when at least
            ' one column has an aggregate function.
            For Each mycolumn As Janus.Windows.GridEX.GridEXColumn In GridEX_LineItems.RootTable.Columns
                mycolumn.BoundMode = ColumnBoundMode.Bound
                If mycolumn.AggregateFunction <> AggregateFunction.None Then isValue = True
            Next

            If isValue = True Then
                GridEX_LineItems.TotalRow = InheritableBoolean.True
            Else
                GridEX_LineItems.TotalRow = InheritableBoolean.False
            End If
            GridEX_LineItems.SetDataBinding(CurrentOpportunityProducts, String.Empty)
            ' The saved focus is restored only if it still points inside the new rows. For
            ' example, a saved focus of 5 with only 4 rows left moves the focus to row 0 instead,
            ' and an empty grid is left as it is.
            If GridEX_LineItems.RowCount > recordFocus And recordFocus > -1 And GridEX_LineItems.RowCount > 0 Then
                GridEX_LineItems.FirstRow = recordPosition
                GridEX_LineItems.Row = recordFocus
            Else
                If GridEX_LineItems.RowCount <> 0 Then
                    GridEX_LineItems.FirstRow = 0
                    GridEX_LineItems.Row = 0
                    GridEX_LineItems.EnsureVisible(0)
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshProductList")
        End Try
        RefreshMath()
        AddHostAppplicationHandlers()
    End Sub

    ''' <summary>
    ''' Copies grid column totals into opportunity fields. A column's header tooltip names its
    ''' target field between the first "[" and "]", so a tooltip of "[Total]" targets the field
    ''' "Total". The field is written and the opportunity saved only when the stored value differs,
    ''' which avoids a save on every refresh. Nothing happens while the control has no parent.
    ''' </summary>
    Private Sub RefreshMath()
        Try
            If Me.Parent Is Nothing Then Exit Sub
            For Each mycolumn As Janus.Windows.GridEX.GridEXColumn In GridEX_LineItems.RootTable.Columns
                If Not mycolumn.HeaderToolTip Is Nothing Then
                    If mycolumn.HeaderToolTip <> String.Empty Then
                        Dim totalField As String = String.Empty
                        Try
                            ' If the tooltip has no "]", the computed length is negative and
                            ' Substring throws. The error is swallowed, totalField stays empty,
                            ' and the lookup below receives an empty name.
                            totalField = mycolumn.HeaderToolTip.Substring(mycolumn.HeaderToolTip.IndexOf("[") + 1, mycolumn.HeaderToolTip.IndexOf("]") - (mycolumn.HeaderToolTip.IndexOf("[") + 1))
                        Catch ex As Exception
                        End Try
                        Dim myFilter As New GridEXFilterCondition
                        Dim FD As MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, totalField)
                        If Not FD Is Nothing Then
                            Select Case FD.ACTFieldType
                                ' Field type codes 8 and 9 store the total as a Decimal. Code 7
                                ' stores it through Convert.ToInt32, which rounds half to even, so
                                ' a total of 2.5 is stored as 2.
                                Case CType(8, Database.FieldDataType)
                                    Dim Total As Decimal = CType(GridEX_LineItems.GetTotal(mycolumn, mycolumn.AggregateFunction, myFilter), Decimal)
                                    If FD.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> Total Then
                                        FD.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Total)
                                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                                    End If
                                Case CType(9, Database.FieldDataType)
                                    Dim Total As Decimal = CType(GridEX_LineItems.GetTotal(mycolumn, mycolumn.AggregateFunction, myFilter), Decimal)
                                    If FD.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> Total Then
                                        FD.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Total)
                                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                                    End If
                                Case CType(7, Database.FieldDataType)
                                    Dim Total As Decimal = CType(GridEX_LineItems.GetTotal(mycolumn, mycolumn.AggregateFunction, myFilter), Decimal)
                                    If FD.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> Convert.ToInt32(Total) Then
                                        FD.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Convert.ToInt32(Total))
                                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                                    End If
                                ' Other field types take the total as text, formatted with the
                                ' column's FormatString. If formatting or the comparison throws,
                                ' the plain ToString form is used instead.
                                Case Else
                                    Dim Total As Decimal = CType(GridEX_LineItems.GetTotal(mycolumn, mycolumn.AggregateFunction, myFilter), Decimal)
                                    Try


                                        If FD.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> Total.ToString(mycolumn.FormatString) Then
                                            FD.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Total.ToString(mycolumn.FormatString))
                                            HostApplication.ApplicationState.CurrentOpportunity.Update()
                                        End If
                                    Catch ex2 As Exception
                                        If FD.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> Total.ToString Then
                                            FD.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Total.ToString)
                                            HostApplication.ApplicationState.CurrentOpportunity.Update()
                                        End If
                                    End Try
                            End Select
                        End If
                    End If
                End If
            Next
        Catch pmde As PermissionDeniedException
            MessageBox.Show(pmde.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "RefreshMath")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the catalogue product whose ID text equals ProductGuidString into a new opportunity
    ''' product with quantity 1 and discount 0, links it to the current opportunity, and saves it.
    ''' Only the first match is used, and an unknown ID adds nothing. Errors are thrown on to the
    ''' caller, so OpenAddLineItems logs them.
    ''' </summary>
    Public Sub LineItemAdd(ByVal ProductGuidString As String, ByVal lOpen As Boolean, ByVal nPrintOrder As Integer)
        Try
            For Each masterProduct As Product In HostFramework.Products.GetProducts(Nothing)
                If masterProduct.ID.ToString = ProductGuidString Then
                    Dim mProduct As OpportunityProduct = HostFramework.Products.OpportunityProductManager.CreateCustomEntity
                    mProduct.Name = masterProduct.Name
                    mProduct.Quantity = 1
                    mProduct.Cost = masterProduct.Cost
                    mProduct.Price = masterProduct.Price
                    mProduct.Discount = 0
                    mProduct.ProductID = New Guid(ProductGuidString)
                    mProduct.ItemNumber = masterProduct.ItemNumber
                    mProduct.SetOpportunities(HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity))
                    Dim printOrderField = Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName("Print Order", HostFramework.Products.OpportunityProductManager)
                    ' Print Order is set only when that field exists. Otherwise the new item has
                    ' no stored position.
                    If Not printOrderField Is Nothing Then
                        DirectCast(printOrderField, MutableEntityFieldDescriptor).SetValue(mProduct, nPrintOrder)
                    End If
                    mProduct.Update()
                    ' The item is saved before the editor opens, so the editor works on a stored
                    ' entity.
                    If lOpen Then SubItemEdit(mProduct)
                    Exit For
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches every menu command by key to its action. Keys that are not listed are ignored.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Select Case e.Command.Key
            Case mnuAdd.Key
                OpenAddLineItems()
            Case mnuAddBlank.Key
                Addblank()
            Case mnuEdit.Key
                SubItemEdit()
            Case mnuEditAll.Key
                SubItemEditAll()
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


    ''' <summary>
    ''' Closes the list menu and pumps pending messages so that the menu is gone before the column
    ''' editor opens. The changed layout is then saved and the grid rebuilt with it.
    ''' </summary>
    Private Sub ColumnEditDetails()

        Try
            UiContextMenu1.Close()
            System.Windows.Forms.Application.DoEvents()
            GridExColumnEdit(Me.HostApplication, Me.HostFramework, ACTTableName.Product_Service, String.Empty, CurrentGridEXColumn)
            SavePreferences()
            RefreshProductList()
        Catch ex As Exception
            LogError.Write(ex, "ColumnEditDetails")
        End Try
    End Sub

    ''' <summary>
    ''' Validates and saves the current opportunity first, so the printed document sees its latest
    ''' values. When logged off, an empty directory and the "_Startup" name are used to build the
    ''' preference views.
    ''' </summary>
    Private Sub OpenDocuments()
        Try
            Dim Details As Gallanex.Common.DocEngine.PreferencesDataSet
            Me.HostApplication.Validate()
            HostApplication.ApplicationState.CurrentOpportunity.Update()
            Details = New Gallanex.Common.DocEngine.PreferencesDataSet(GetPreferencePath() & "\" & GallanexSupportFolder & "\Gallanex.Common.DocEngine\")
            Dim preferencesdirectory As String = String.Empty
            Dim preferencesdbname As String = "_Startup"
            If Me.HostFramework.IsLoggedOn Then
                preferencesdirectory = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                preferencesdbname = Me.HostFramework.CurrentDatabase
            End If
            Dim PreferencesEntity As Preferences_View = New Preferences_View(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.Views.OpportunityList\", preferencesdirectory, preferencesdbname, "Opportunity", False, String.Empty)
            PreferencesEntity.CurrentDatabaseName = preferencesdbname
            DocEngine.Document.OpportunityPrint(HostApplication, HostFramework, HostApplication.ApplicationState.CurrentOpportunity, HostApplication.ApplicationState.CurrentOpportunity.Name, PreferencesEntity, Details)
        Catch ex As Exception
            LogError.Write(ex, "OpenDocuments")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the product picker, passing RowCount + 1 as the next position. Yes adds the bundled
    ''' product IDs with Print Order stepping by 2. OK adds the selected IDs stepping by 1. For
    ''' example, with 3 rows and two products, Yes gives orders 3 and 5 while OK gives 3 and 4. IDs
    ''' arrive as one string separated by "|".
    ''' </summary>
    Private Sub OpenAddLineItems()
        Try
            Using frmSetProducts As New frmSetProducts(HostApplication, HostFramework, Me, PreferencesEntity, GridEX_LineItems.RowCount + 1, Me.ApplicationMode)
                frmSetProducts.Opportunity = HostApplication.ApplicationState.CurrentOpportunity
                frmSetProducts.ProductTable = CurrentOpportunityProducts
                Select Case frmSetProducts.ShowDialog()
                    Case DialogResult.Yes
                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                        Dim position As Integer = GridEX_LineItems.RowCount
                        Dim ProductArray() As String = frmSetProducts.GuidStringBundled.Split(CType("|", Char))
                        For Each ProductGuidString As Object In ProductArray
                            LineItemAdd(CType(ProductGuidString, String), frmSetProducts.OpenAfterAdding, position)
                            position = position + 2
                        Next
                    Case DialogResult.OK
                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                        Dim position As Integer = GridEX_LineItems.RowCount
                        Dim ProductArray() As String = frmSetProducts.GuidStringSelected.Split(CType("|", Char))
                        For Each ProductGuidString As Object In ProductArray
                            LineItemAdd(CType(ProductGuidString, String), frmSetProducts.OpenAfterAdding, position)
                            position = position + 1
                        Next
                End Select
            End Using
            ' Totals and the list are refreshed after the dialog closes, whatever its result.
            UpdateProductsTotal()
            RefreshProductList()
        Catch ex As Exception
            LogError.Write(ex, "LineItemAdd")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the edit-all form for the opportunity's products, using the layout file from
    ''' preferences or "ProductAll.dly" by default. The list is refreshed first so that the binding
    ''' source is current. OK or Yes refreshes totals and the grid. Cancel drops the cached form.
    ''' </summary>
    Public Sub SubItemEditAll()
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            RefreshProductList()
            Dim LayoutFile As String = Me.PreferencesEntity.GetValue("Current.ProductAll.LayoutFile")
            If LayoutFile = String.Empty Then
                LayoutFile = "ProductAll.dly"
            End If
            Dim MyProduct As Object
            If frmEditProducts Is Nothing Then
                frmEditProducts = New Gallanex.Common.Classes.frmEditProducts(Me.HostApplication, Me.HostFramework, Gallanex.Common.Classes.ACTData.ACTTableName.Product_Service, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Edit, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.TabAll, Me.HostFramework.Products.OpportunityProductManager, EntityBindingSource, MyProduct, Me.HostApplication.ApplicationState.CurrentOpportunity, Nothing, Nothing, GridEX_LineItems, Me.PreferencesEntity, Preferences, Me.PreferencesEntity.PreferenceFolderShared & LayoutFile)
            End If
            Dim startTime As DateTime = DateTime.Now
            Dim myDialogResult As DialogResult = Gallanex.Common.Classes.Products.OpportunityProductEditAll(Me.HostApplication, Me.HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Edit, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.TabAll, MyProduct, Me.HostApplication.ApplicationState.CurrentOpportunity, Nothing, Nothing, Gallanex.Common.Classes.ACTData.ACTTableName.Product_Service, Me.HostFramework.Products.OpportunityProductManager, EntityBindingSource, GridEX_LineItems, Me.PreferencesEntity, Preferences, True, Me.PreferencesEntity.PreferenceFolderShared & LayoutFile, frmEditProducts)

            If myDialogResult = DialogResult.OK Or myDialogResult = DialogResult.Yes Then
                UpdateProductsTotal()
                System.Windows.Forms.Application.DoEvents()
                RefreshProductList()
            ElseIf myDialogResult = DialogResult.Cancel Then
                frmEditProducts = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "SubItemEditAll")
        End Try

    End Sub

    ''' <summary>
    ''' Finds the bound entity whose ID equals the focused grid row's OPPORTUNITYPRODUCT ID and
    ''' moves the binding source to it before opening the editor. If no entity matches, for example
    ''' because the binding is stale, no editor opens.
    ''' </summary>
    Public Sub SubItemEdit()
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim currentProduct As OpportunityProduct
            currentProduct = Nothing
            Dim myGuid As Guid
            Dim i As Integer
            For i = 0 To CInt(EntityBindingSource.DataSource.Count - 1)
                myGuid = New Guid(CType(CType(Me.GridEX_LineItems.GetRow().Cells("OPPORTUNITYPRODUCT ID").Value, Object).ToString, String))
                If myGuid = CType(EntityBindingSource.DataSource(i).ID, Guid) Then
                    Try
                        ' The position is reset to -1 before moving to the match, so it is set
                        ' anew even when it is already at that index.
                        Me.EntityBindingSource.Position = -1
                        EntityBindingSource.Position = i
                        currentProduct = CType(EntityBindingSource.DataSource(i), OpportunityProduct)
                        Exit For
                    Catch ex As Exception
                        Throw ex
                    End Try
                End If
            Next i
            If Not currentProduct Is Nothing Then
                SubItemEdit(currentProduct)
            End If

        Catch ex As Exception
            LogError.Write(ex, "SubItemEdit")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the list, then opens the single-product editor with the layout from preferences or
    ''' "Products.dly" by default. OK or Yes refreshes totals and the grid. Cancel discards the
    ''' cached form. A Nothing product does nothing.
    ''' </summary>
    Public Sub SubItemEdit(ByVal cOpportunityProduct As OpportunityProduct)
        Try

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If Not cOpportunityProduct Is Nothing Then
                Me.RefreshProductList()
                Dim LayoutFile As String = Me.PreferencesEntity.GetValue("Current.Product.LayoutFile")
                If LayoutFile = String.Empty Then
                    LayoutFile = "Products.dly"
                End If
                If frmSubEntityItemEditGallanexProducts Is Nothing Then
                    frmSubEntityItemEditGallanexProducts = New Gallanex.Common.Classes.frmSubEntityItemEditGallanexProducts(Me.HostApplication, Me.HostFramework, ACTTableName.Product_Service, EntityViewMode.Edit, EntityTabMode.TabAll, HostFramework.Products.OpportunityProductManager, EntityBindingSource, cOpportunityProduct, HostApplication.ApplicationState.CurrentOpportunity, Nothing, Nothing, GridEX_LineItems, PreferencesEntity, Preferences, PreferencesEntity.PreferenceFolderShared & LayoutFile)
                End If
                Dim startTime As DateTime = cOpportunityProduct.LastModified
                Dim myDialogResult As DialogResult = Gallanex.Common.Classes.Products.OpportunityProductEdit(Me.HostApplication, Me.HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Edit, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.TabAll, cOpportunityProduct, HostApplication.ApplicationState.CurrentOpportunity, Nothing, Nothing, Gallanex.Common.Classes.ACTData.ACTTableName.Product_Service, HostFramework.Products.OpportunityProductManager, EntityBindingSource, GridEX_LineItems, PreferencesEntity, Preferences, True, PreferencesEntity.PreferenceFolderShared & LayoutFile, frmSubEntityItemEditGallanexProducts)

                If myDialogResult = DialogResult.OK Or myDialogResult = DialogResult.Yes Then
                    UpdateProductsTotal()
                    System.Windows.Forms.Application.DoEvents()
                    RefreshProductList()
                ElseIf myDialogResult = DialogResult.Cancel Then
                    frmSubEntityItemEditGallanexProducts = Nothing
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "SubItemEdit")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the opportunity, then creates a placeholder line item named "&lt;na&gt;" with quantity
    ''' 1 and a Print Order equal to the current row count, so it sorts after the existing items.
    ''' After the rebuild, the focus moves to the row at index RowCount − 2.
    ''' </summary>
    Private Sub Addblank()
        Try
            Dim myProduct As OpportunityProduct
            HostApplication.ApplicationState.CurrentOpportunity.Update()

            myProduct = HostFramework.Products.OpportunityProductManager.CreateCustomEntity
            myProduct.Name = "<na>"
            myProduct.Quantity = Decimal.One
            myProduct.Cost = Nothing
            myProduct.Price = Nothing
            myProduct.Discount = Nothing
            myProduct.SetOpportunities(HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity))
            Dim printOrderField = Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName("Print Order", HostFramework.Products.OpportunityProductManager)
            If Not printOrderField Is Nothing Then
                DirectCast(printOrderField, MutableEntityFieldDescriptor).SetValue(myProduct, GridEX_LineItems.RowCount)
            End If

            myProduct.Update()
            RefreshProductList()
            GridEX_LineItems.Row = GridEX_LineItems.RowCount - 2
        Catch ex As Exception
            LogError.Write(ex, "mnuAddBlank_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Swaps Print Order values with the row above, prompting to create the field if it is missing
    ''' and giving up if it is still absent. For a focused row index r, this row gets r and the row
    ''' above gets r + 1. For example, at r = 3 the focused item becomes 3 and the one above becomes
    ''' 4, and after the ascending re-sort they have changed places.
    ''' </summary>
    Private Sub LineItemMoveUp()
        Try
            Dim printOrderField = Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName("Print Order", HostFramework.Products.OpportunityProductManager)
            If printOrderField Is Nothing Then AddPrintOrderField()
            printOrderField = Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName("Print Order", HostFramework.Products.OpportunityProductManager)
            If printOrderField Is Nothing Then Exit Sub
            If GridEX_LineItems.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim MyRowProductGuid As Guid = New Guid(GridEX_LineItems.GetRow().DataRow.Item("OPPORTUNITYPRODUCT ID").ToString)
                Dim PositionToChange As Integer = GridEX_LineItems.Row - 1
                Dim ProductGuidToChange As Guid
                ProductGuidToChange = New Guid(GridEX_LineItems.GetRow(GridEX_LineItems.Row - 1).DataRow.Item("OPPORTUNITYPRODUCT ID").ToString)
                Dim MyRowPosition As Integer = GridEX_LineItems.Row

                ' Both entities are found by scanning EntityBindingSource for their IDs. Each is
                ' saved immediately after its value is set.
                If PositionToChange <= CurrentOpportunityProducts.Rows.Count Then
                    For i As Integer = 0 To CType(EntityBindingSource.DataSource.Count - 1, Integer)
                        If EntityBindingSource.DataSource(i).ID.ToString = MyRowProductGuid.ToString Then
                            printOrderField.SetValue(EntityBindingSource.DataSource(i), PositionToChange + 1)
                            EntityBindingSource.DataSource(i).Update()
                        End If
                        If EntityBindingSource.DataSource(i).ID.ToString = ProductGuidToChange.ToString Then
                            printOrderField.SetValue(EntityBindingSource.DataSource(i), MyRowPosition + 1)
                            EntityBindingSource.DataSource(i).Update()
                        End If
                    Next
                    GridEX_LineItems.Row = GridEX_LineItems.Row - 1
                End If

            End If
            RefreshProductList()
        Catch ex As Exception
            LogError.Write(ex, "LineItemMoveUp")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors LineItemMoveUp with the row below. For a focused row index r, this row gets r + 2
    ''' and the row below gets r + 1. For example, at r = 2 the focused item becomes 4 and the next
    ''' one becomes 3, so the re-sort puts it below.
    ''' </summary>
    Private Sub LineItemMoveDown()
        Try
            Dim printOrderField = Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName("Print Order", HostFramework.Products.OpportunityProductManager)
            If printOrderField Is Nothing Then AddPrintOrderField()
            printOrderField = Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName("Print Order", HostFramework.Products.OpportunityProductManager)
            If printOrderField Is Nothing Then Exit Sub
            If GridEX_LineItems.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim MyRowProductGuid As Guid = New Guid(GridEX_LineItems.GetRow().DataRow.Item("OPPORTUNITYPRODUCT ID").ToString)
                Dim PositionToChange As Integer = GridEX_LineItems.Row - 1
                Dim ProductGuidToChange As Guid

                ProductGuidToChange = New Guid(GridEX_LineItems.GetRow(GridEX_LineItems.Row + 1).DataRow.Item("OPPORTUNITYPRODUCT ID").ToString)
                Dim MyRowPosition As Integer = GridEX_LineItems.Row
                If PositionToChange <= CurrentOpportunityProducts.Rows.Count Then
                    For i As Integer = 0 To CType(EntityBindingSource.DataSource.Count - 1, Integer)
                        If EntityBindingSource.DataSource(i).ID.ToString = MyRowProductGuid.ToString Then
                            printOrderField.SetValue(EntityBindingSource.DataSource(i), PositionToChange + 3)
                            EntityBindingSource.DataSource(i).Update()
                        End If
                        If EntityBindingSource.DataSource(i).ID.ToString = ProductGuidToChange.ToString Then
                            printOrderField.SetValue(EntityBindingSource.DataSource(i), MyRowPosition + 1)
                            EntityBindingSource.DataSource(i).Update()
                        End If
                    Next
                    GridEX_LineItems.Row = GridEX_LineItems.Row + 1
                End If

            End If
            RefreshProductList()
        Catch ex As Exception
            LogError.Write(ex, "LineItemMoveDown")
        End Try
    End Sub

    ''' <summary>
    ''' After the user confirms (the default is No), saves a new Print Order field on the product
    ''' table. The database is locked for the save, and the Finally always unlocks it, even when the
    ''' save fails. Descriptor notifications are then resumed and success is reported. Any error is
    ''' both logged and shown.
    ''' </summary>
    Private Sub AddPrintOrderField()
        Try
            Dim answer As DialogResult
            answer = System.Windows.Forms.MessageBox.Show("A field 'Print Order' need to be added to the product table." & vbCr & vbCr & "Do you want to add this field now?", "Impact", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2)
            If answer = System.Windows.Forms.DialogResult.Yes Then
                Dim fd As Database.FieldDescriptor
                fd = New Database.FieldDescriptor("Print Order", "Print Order", CType(4, RecordType), CType(7, Database.FieldDataType))
                HostFramework.Database.LockDatabase(CType(4, DatabaseLockReason))
                Try
                    HostFramework.Fields.Save(fd)
                Finally
                    HostFramework.Database.UnlockDatabase()
                End Try
                Database.DescriptorBaseManager.ResumeNotification()
                MessageBox.Show("Success:  a field named 'Print Order' was added to the product table.", "Impact")
            End If
        Catch ex As Exception
            LogError.Write(ex, "LineItemMoveDown")
            MessageBox.Show(ex.Message, "Impact")

        End Try

    End Sub

    ''' <summary>
    ''' Acts on the first selected item only, after a confirmation that defaults to No. The entity
    ''' is fetched by ID and passed to UpdateProducts as the only item to remove, and the list is
    ''' then rebuilt.
    ''' </summary>
    Private Sub LineItemRemove()
        Try
            If GridEX_LineItems.SelectedItems(0).RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim answer As DialogResult
                answer = MessageBox.Show("Are you sure you want to remove this item?", "I-Opportunity ", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If answer = DialogResult.Yes Then
                    Dim guidstring As New Guid(GridEX_LineItems.SelectedItems(0).GetRow().DataRow.Item("OPPORTUNITYPRODUCT ID").ToString)
                    Dim NewItems As CustomEntityList(Of Act.Framework.Opportunities.OpportunityProduct) = Nothing
                    NewItems = HostFramework.Products.GetOpportunityProduct(guidstring)
                    Dim KillItems(0) As Act.Framework.Opportunities.OpportunityProduct
                    KillItems(0) = NewItems(0)
                    HostApplication.ApplicationState.CurrentOpportunity.UpdateProducts(Nothing, KillItems)
                    RefreshProductList()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "LineItemRemove")
        End Try

    End Sub

#Region "Menu Functions"

    ''' <summary>
    ''' Saves the layout only when the column dialog was not cancelled. It reloads preferences and
    ''' refreshes in both cases, so a cancelled dialog restores the saved layout.
    ''' </summary>
    Private Sub CustomizeColumns()
        Try
            Dim frmSelectColumns As New frmSelectColumnsProducts(HostApplication, HostFramework, PreferencesEntity)
            If frmSelectColumns.ShowDialog(GridEX_LineItems) <> DialogResult.Cancel Then SavePreferences()
            LoadPreferences()
            RefreshProductList()
        Catch ex As Exception
            LogError.Write(ex, "mnuCustomizeColumns_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Copies four preference values into the appearance dialog and writes them back after it
    ''' closes, whatever the dialog result.
    ''' </summary>
    Private Sub CustomizeList()
        Try
            Dim frmAppearance As New Gallanex.Common.GridEx.frmAppearance
            frmAppearance.Grid = GridEX_LineItems
            frmAppearance.AutoRefresh = PreferencesEntity.GetValue("AutoRefresh")
            frmAppearance.AutoRefreshMinutes = PreferencesEntity.GetValue("AutoRefreshMinutes")
            frmAppearance.FilterModeStyle = PreferencesEntity.GetValue("FilterModeStyle")
            frmAppearance.EditHyperLinksON = PreferencesEntity.GetValue("EditHyperLinksON")

            frmAppearance.ShowDialog()
            PreferencesEntity.SetValue("AutoRefresh", frmAppearance.AutoRefresh)
            PreferencesEntity.SetValue("AutoRefreshMinutes", frmAppearance.AutoRefreshMinutes)
            PreferencesEntity.SetValue("FilterModeStyle", frmAppearance.FilterModeStyle)
            PreferencesEntity.SetValue("EditHyperLinksON", frmAppearance.EditHyperLinksON)

        Catch ex As Exception
            LogError.Write(ex, "mnuCustomizeList_Click")

        End Try
    End Sub

    ''' <summary>
    ''' Both new-row commands also turn adding back on, so they undo HideNewRow.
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
    Private Sub HideNewRow()
        Try
            GridEX_LineItems.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False
        Catch ex As Exception
            LogError.Write(ex, "mnuNewRowHidden_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Flips column-header visibility. Errors are ignored.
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

#End Region

#Region "Preferences"

    ''' <summary>
    ''' Reads the formula setting, ensures a preferences view with a shared folder exists, and then
    ''' loads the saved layout file if present. Otherwise it builds default columns and saves them
    ''' at once, so the next load finds a file. It then fixes aggregates, disables in-grid editing,
    ''' ensures the ID column exists, and sorts by Print Order.
    ''' </summary>
    Private Sub LoadPreferences()
        Try

            CustomFormulaType = PreferencesEntity.GetValue("CustomFormulaType")

            If PreferencesEntity.PreferenceFolderShared Is Nothing Then

                Dim preferencesdirectory As String = String.Empty
                Dim preferencesdbname As String = "_Startup"
                If Me.HostFramework.IsLoggedOn Then
                    preferencesdirectory = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    preferencesdbname = Me.HostFramework.CurrentDatabase
                End If
                ' The fallback view uses the Product_Service list folder. When logged off, the
                ' directory is empty and the database name is "_Startup".
                PreferencesEntity = New Preferences_View(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.Views.Product_ServiceList\", preferencesdirectory, preferencesdbname, "Product_Service", False, String.Empty)
                PreferencesEntity.CurrentDatabaseName = preferencesdbname
            End If

            Dim mLayout As String = PreferencesEntity.PreferenceFolderShared & "\ProductLineItems.Layout"
            Dim mFactory As String = PreferencesEntity.PreferenceFolderShared & "\ProductLineItems.Factory"
            If File.Exists(mLayout) Then
                GridExLoadLayouts(mLayout, mFactory, GridEX_LineItems, HostFramework, String.Empty, ACTTableName.Product_Service, Nothing)
            Else
                Gallanex.Common.Classes.Products.AddColumnsForDefaultLayoutTab(HostFramework, GridEX_LineItems, True)
                SavePreferences()
            End If

            GridEX_LineItems.SelectionMode = CType(0, Janus.Windows.GridEX.SelectionMode)
            Dim isValue As Boolean = False
            For Each mycolumn As Janus.Windows.GridEX.GridEXColumn In GridEX_LineItems.RootTable.Columns
                mycolumn.BoundMode = ColumnBoundMode.Bound
                If mycolumn.AggregateFunction <> AggregateFunction.None Then isValue = True
            Next

            If isValue = True Then
                GridEX_LineItems.TotalRow = InheritableBoolean.True
            Else
                GridEX_LineItems.TotalRow = InheritableBoolean.False
            End If
            ' Both aggregate settings are applied after the layout loads, so they override
            ' whatever the saved layout holds for those two columns.
            If Not GridEX_LineItems.RootTable.Columns("OPPORTUNITYPRODUCT QUANTITY") Is Nothing Then GridEX_LineItems.RootTable.Columns("OPPORTUNITYPRODUCT QUANTITY").AggregateFunction = CType(1, AggregateFunction)
            If Not GridEX_LineItems.RootTable.Columns("OPPORTUNITYPRODUCT SubTotal") Is Nothing Then GridEX_LineItems.RootTable.Columns("OPPORTUNITYPRODUCT SubTotal").AggregateFunction = CType(2, AggregateFunction)
            GridEX_LineItems.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False

            ' The ID column is created when the layout lacks it, because editing, moving, removing
            ' and cell updates all read OPPORTUNITYPRODUCT ID from the focused row.
            If GridEX_LineItems.RootTable.Columns("OPPORTUNITYPRODUCT ID") Is Nothing Then
                GridExColumnCreate(GridEX_LineItems, CType(1, Database.FieldDataType), "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT ID", "OPPORTUNITYPRODUCT ID", "OPPORTUNITYPRODUCT ID", False, True)
            End If
            ' The sort is replaced with a single Print Order ascending key only when both the
            ' column and the field exist. Otherwise the layout's own sort keys stay.
            If Not GridEX_LineItems.RootTable.Columns("OPPORTUNITYPRODUCT Print Order") Is Nothing Then
                Dim fd = Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName("Print Order", HostFramework.Products.OpportunityProductManager)
                If Not fd Is Nothing Then
                    GridEX_LineItems.RootTable.SortKeys.Clear()
                    Dim printOrderSortKey As New GridEXSortKey
                    printOrderSortKey.Column = GridEX_LineItems.RootTable.Columns("OPPORTUNITYPRODUCT Print Order")
                    printOrderSortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
                    GridEX_LineItems.RootTable.SortKeys.Add(printOrderSortKey)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences")
        End Try
    End Sub

    ''' <summary>
    ''' Writes only the .Layout file in the shared preferences folder. The .Factory path that
    ''' LoadPreferences reads is not written here. If the view has no shared folder, one is rebuilt
    ''' first, exactly as in LoadPreferences.
    ''' </summary>
    Private Sub SavePreferences()
        Try
            If PreferencesEntity.PreferenceFolderShared Is Nothing Then

                Dim preferencesdirectory As String = String.Empty
                Dim preferencesdbname As String = "_Startup"
                If Me.HostFramework.IsLoggedOn Then
                    preferencesdirectory = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    preferencesdbname = Me.HostFramework.CurrentDatabase
                End If

                PreferencesEntity = New Preferences_View(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.Views.Product_ServiceList\", preferencesdirectory, preferencesdbname, "Product_Service", False, String.Empty)
                PreferencesEntity.CurrentDatabaseName = preferencesdbname
            End If

            Dim mLayout As String = PreferencesEntity.PreferenceFolderShared & "\ProductLineItems.Layout"

            GridExSaveLayouts(mLayout, GridEX_LineItems, ApplicationMode)

        Catch ex As Exception
            LogError.Write(ex, "SavePreferences")
        End Try

    End Sub

#End Region

    Private Sub UiCommandBar1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandBar1.CommandClick

    End Sub

End Class
