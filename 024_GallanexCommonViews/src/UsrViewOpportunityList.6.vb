' Drives the refresh and setup of a user control that lists opportunities in a GridEX grid
' surrounded by docked selector panels. RefreshOpportunityListPlus is the central path: it may
' rebuild the grid's root table, commits pending edits, fixes up dataset column types, rebinds the
' selector panels through BindSelectorsAll under the SkipRefresh and BindSelectors flags, reloads
' the list and then updates the status bars. The settings and filter dialogs send their results
' back through that same refresh path. Dock layouts are loaded from a file and fall back to a
' factory layout. The line-item child table of the grid is built, reshaped and saved as a base
' layout file.
Option Strict Off

Imports System.IO
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock

Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns at once when there is no host framework, so nothing below runs before the control is
    ''' attached to its host.
    ''' </summary>
    Public Sub RefreshOpportunityListPlus()
        If HostFramework Is Nothing Then Exit Sub

        ' When NewRootTable is set, the root table is thrown away and replaced by a fresh one
        ' holding a single text column. Editing is then switched off at both grid and table level,
        ' because either level can override the other through InheritableBoolean.
        If Me.NewRootTable Then
            Me.usrGridExOpps.GridEX_Opps.RootTable = Nothing
            Me.usrGridExOpps.GridEX_Opps.RootTable = New GridEXTable

            Dim NewColumn As Janus.Windows.GridEX.GridEXColumn = New Janus.Windows.GridEX.GridEXColumn("Opportunity User3", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.TextBox)
            NewColumn.DataMember = "Opportunity User3"
            NewColumn.Selectable = True
            NewColumn.EditType = EditType.TextBox
            Me.usrGridExOpps.GridEX_Opps.RootTable.Columns.Add(NewColumn)

            Me.usrGridExOpps.GridEX_Opps.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
            Me.usrGridExOpps.GridEX_Opps.RootTable.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        End If

        ' Commits any cell edit still pending in the grid to its data source before the data
        ' underneath is reloaded.
        Me.usrGridExOpps.GridEX_Opps.UpdateData()

        ' Without SQL select support, columns are added to the first dataset table from
        ' descriptors, and the ID column is forced to Guid. A DataColumn's DataType can only be
        ' changed while the table holds no rows, so this step depends on running before data is
        ' loaded.
        If Not SupportSQLSelect Then
            Classes.Opportunities.AddColumnsFromDescriptorsMutable(HostFramework, Me.oDSOpportunities.Tables(0))
            If Not Me.oDSOpportunities.Tables(0).Columns("OPPORTUNITY OpportunityID").DataType Is GetType(System.Guid) Then Me.oDSOpportunities.Tables(0).Columns("OPPORTUNITY OpportunityID").DataType = GetType(System.Guid)
        End If

        Try
            ' SkipRefresh is a one-shot flag: a call that finds it set clears it and returns
            ' before RefreshList, so only a single call is skipped.
            If SkipRefresh Then
                SkipRefresh = False
                Exit Sub
            End If
            ' SkipRefresh is set before binding and not cleared afterwards, so the next call to
            ' this method is consumed and skipped, whether the binding itself raises it or
            ' something later does.
            If BindSelectors Then
                SkipRefresh = True
                Me.BindSelectorsAll()
                BindSelectors = False
            End If
            ' An empty date-range grid forces a rebind even when BindSelectors was false, as on a
            ' first load. If BindSelectors is true and the grid is still empty after binding,
            ' BindSelectorsAll runs a second time.
            If GridEXDateRange.RowCount = 0 Then
                SkipRefresh = True
                Me.BindSelectorsAll()
                BindSelectors = False
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshOppsList:BindSelectorsAll")
        End Try
        ' Kept in its own Try so a failure while binding selectors does not stop the grid reload;
        ' each failure is logged under its own tag.
        Try
            RefreshList()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshOppsList:RefreshOpportunityGrid")
        End Try
        ' The grid is refetched and redrawn only while the filter panel is open.
        If Not Me.uiPanelFilter.Closed Then
            Me.usrGridExOpps.GridEX_Opps.Refetch()
            Me.usrGridExOpps.GridEX_Opps.Refresh()
        End If
        Try
            ' The host's status bar is found by control name, and its second panel is set before
            ' the control's own bar is filled. Any failure here is logged and does not escape.
            If Not HostApplication Is Nothing Then
                Dim oBar As StatusBar = CType(Gallanex.Common.Classes.ACTAPPFunctions.FindControl("statusBar", HostApplication), StatusBar)
                oBar.Panels(1).Text = "Impact - Opportunity Plus"
                RefreshStatusPanel()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshStatusPanel")
        End Try
    End Sub
    ''' <summary>
    ''' Has the standard EventHandler signature, so it can be wired to any event that should trigger
    ''' a full refresh.
    ''' </summary>
    Private Sub RefreshOpportunityListPlusDetailsView(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshOpportunityListPlus()
    End Sub

    ''' <summary>
    ''' Fills the control's own status bar: panel 0 gets the current layout file name for the entity
    ''' view mode, and panels 1 and 2 get fixed text. A bar with no panels is left alone. A bar with
    ''' fewer than three panels throws, and the error is logged.
    ''' </summary>
    Public Sub RefreshStatusPanel()
        Try
            If StatusBar1.Panels.Count = 0 Then Exit Sub
            StatusBar1.Panels(0).Text = PreferencesOLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString())
            StatusBar1.Panels(1).Text = "Http://www.vendor.example"
            StatusBar1.Panels(2).Text = "Impact - Opportunity Plus"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshStatusPanel")
        End Try
    End Sub

    ''' <summary>
    ''' A click on panel 1 passes that panel's text to Process.Start, which hands it to the shell's
    ''' default handler. Any failure is ignored.
    ''' </summary>
    Private Sub StatusBar1_PanelClick(ByVal sender As Object, ByVal e As System.Windows.Forms.StatusBarPanelClickEventArgs) Handles StatusBar1.PanelClick
        Try
            If e.StatusBarPanel Is StatusBar1.Panels(1) Then
                Process.Start(StatusBar1.Panels(1).Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Binds each selector panel from its own XML file, in this order: color rules, status,
    ''' process, users, products, then date range. Each bind has its own Try, so a missing or broken
    ''' file only leaves its own panel unbound, and the log entry names that file.
    ''' </summary>
    Public Sub BindSelectorsAll()
        Try
            Me.BindColorsGridEx(PreferencesOLP.xmlFileNameColorRules, True)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindColorsGridEx:" & PreferencesOLP.xmlFileNameColorRules)
        End Try


        Try
            Me.BindStatus(PreferencesOLP.xmlFileNameOpportunityStatus)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindStatus:" & PreferencesOLP.xmlFileNameOpportunityStatus)
        End Try
        Try
            Me.BindProcess(PreferencesOLP.xmlFileNameOpportunityProcess)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindProcess:" & PreferencesOLP.xmlFileNameOpportunityProcess)
        End Try
        Try
            Me.BindAvailUsers(PreferencesOLP.xmlFileNameOpportunityAvailUsers)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindAvailUser:" & PreferencesOLP.xmlFileNameOpportunityAvailUsers)
        End Try
        Try
            Me.BindProductList(PreferencesOLP.xmlFileNameOpportunityProductList)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindProductList:" & PreferencesOLP.xmlFileNameOpportunityProductList)
        End Try
        Try
            ' The date range is rebound only when nothing in it is selected, so an existing
            ' selection survives. A new BindingContext gives this grid its own currency managers,
            ' so its position is not shared with other controls bound to the same source.
            If GridEXDateRange.SelectedItems.Count = 0 Then
                GridEXDateRange.BindingContext = New BindingContext
                Me.BindDateRange(PreferencesOLP.xmlFileNameOpportunityDates, True)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindDateRange:" & PreferencesOLP.xmlFileNameOpportunityDates)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the help page through the shell, which uses the default browser.
    ''' </summary>
    Private Sub OpenHelp()
        Dim sURL As String = "http://www.vendor.example/Help.aspx"
        Process.Start(sURL)
    End Sub
    ''' <summary>
    ''' Looks for the PDF under the Plugins folder of the startup path and opens it with its shell
    ''' association. If the file is missing, the user is told and then given a file dialog that
    ''' starts in that folder. Cancelling the dialog does nothing.
    ''' </summary>
    Private Sub OpenHelpPDF()
        Dim sFileName As String = Application.StartupPath & "\Plugins\Gallanex Computing\\Impact Suite.PDF"
        If File.Exists(sFileName) Then
            Process.Start(sFileName)
        Else
            Dim sMessage As String = "Help file named 'Impact - Opportunity Plus.pdf' was not found." & vbCrLf & "Please locate it on the next window."
            System.Windows.Forms.MessageBox.Show(sMessage, "Impact - Opportunity Plus.pdf", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Dim oOpenFileDailog As OpenFileDialog = New OpenFileDialog
            oOpenFileDailog.DefaultExt = "pdf"
            oOpenFileDailog.InitialDirectory = Application.StartupPath & "\Plugins\Gallanex Computing\\"
            oOpenFileDailog.FileName = "Impact - Opportunity Plus.pdf"
            ' The filter is given as description|pattern pairs: PDF files first, then all files.
            oOpenFileDailog.Filter = "Help Files|*.PDF|All Files| *.*"
            oOpenFileDailog.Title = "Impact - Opportunity Plus.pdf"
            If (oOpenFileDailog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                Process.Start(oOpenFileDailog.FileName)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Preferences are saved before the settings dialog opens so it works on current values. On OK
    ''' they are reloaded and the list is refreshed. Whatever the dialog result, or even after an
    ''' error, an empty grid triggers another refresh, so an OK that leaves zero rows refreshes
    ''' twice.
    ''' </summary>
    Public Sub OpenAbout()
        Try

            SavePreferences()
            Using oAbout As New Gallanex.Common.Views.frmSettingsOpportunityList(Me.HostApplication, Me.HostFramework, Nothing, GallanexEnumorators.ProductMode.Opportunity, GallanexEnumorators.ApplicationMode.DetailView, String.Empty, String.Empty, GallanexEnumorators.PluginMode.None, Me.PreferencesOLP)
                If oAbout.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    LoadPreferences()
                    Me.RefreshOpportunityListPlus()
                End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "OpenAbout")
        End Try
        If Me.usrGridExOpps.GridEX_Opps.RowCount = 0 Then
            Me.RefreshOpportunityListPlus()
        End If
    End Sub

    ''' <summary>
    ''' After the filter dialog closes, BindSelectors is set in both branches. If the date-range row
    ''' did not change, the list is refreshed directly. Otherwise only the new row is assigned: any
    ''' refresh then comes from that change, and the pending BindSelectors makes the next refresh
    ''' rebind every selector.
    ''' </summary>
    Public Sub OpenFilters()
        Try
            Using oFilter As New Gallanex.Common.Views.frmSelectMultiplesOLP(Me.HostApplication, Me.HostFramework, Me, Me.PreferencesOLP)
                oFilter.BindGridExArrays()
                oFilter.ShowDialog()
                If Me.GridEXDateRange.Row = oFilter.GridEX_DateRange.Row Then
                    Me.BindSelectors = True
                    Me.RefreshOpportunityListPlus()
                Else
                    Me.BindSelectors = True
                    Me.GridEXDateRange.Row = oFilter.GridEX_DateRange.Row
                End If
            End Using
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpenFilters")
        End Try
    End Sub


    ''' <summary>
    ''' Hands the save of UiPanelManager1's dock layout to PanelFunctions and logs any failure with
    ''' the file name.
    ''' </summary>
    Friend Sub PanelSaveLayouts(ByVal LayoutFileName As String, ByVal PanelManager As Janus.Windows.UI.Dock.UIPanelManager)
        Try
            PanelFunctions.PanelSaveLayouts(LayoutFileName, Me.UiPanelManager1)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PanelSaveLayouts-" & LayoutFileName)
        End Try

    End Sub
    ''' <summary>
    ''' A load error is logged, but re-docking is still tried. Each of the five named panels that is
    ''' floating is docked again. Any error while re-docking, such as a panel not being found,
    ''' switches to the factory layout.
    ''' </summary>
    Private Sub PanelLoadLayouts(ByVal LayoutFileName As String, ByVal PanelManager As Janus.Windows.UI.Dock.UIPanelManager)
        Try
            PanelFunctions.PanelLoadLayouts(LayoutFileName, Me.UiPanelManager1)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PanelLoadLayouts")
        End Try
        Try
            Dim oPanel As Janus.Windows.UI.Dock.UIPanelBase = Me.UiPanelManager1.FindPanel("uiPanelDates")
            If oPanel.DockState = Janus.Windows.UI.Dock.PanelDockState.Floating Then
                oPanel.DockState = Janus.Windows.UI.Dock.PanelDockState.Docked

            End If
            oPanel = Me.UiPanelManager1.FindPanel("uiPanelStatus")
            If oPanel.DockState = Janus.Windows.UI.Dock.PanelDockState.Floating Then
                oPanel.DockState = Janus.Windows.UI.Dock.PanelDockState.Docked

            End If

            oPanel = Me.UiPanelManager1.FindPanel("uiPanelProductList")
            If oPanel.DockState = Janus.Windows.UI.Dock.PanelDockState.Floating Then
                oPanel.DockState = Janus.Windows.UI.Dock.PanelDockState.Docked

            End If
            oPanel = Me.UiPanelManager1.FindPanel("uiPanelUsers")
            If oPanel.DockState = Janus.Windows.UI.Dock.PanelDockState.Floating Then
                oPanel.DockState = Janus.Windows.UI.Dock.PanelDockState.Docked

            End If
            oPanel = Me.UiPanelManager1.FindPanel("uiPanelColorRules")
            If oPanel.DockState = Janus.Windows.UI.Dock.PanelDockState.Floating Then
                oPanel.DockState = Janus.Windows.UI.Dock.PanelDockState.Docked

            End If

        Catch ex As Exception
            ' The fallback is skipped when the failing file is already the factory layout
            ' (compared case-insensitively) or when the factory file is absent. For example, a
            ' user layout that fails leads to one retry with the factory file, and if that also
            ' fails, the names match and the chain stops.
            If Not String.Equals(LayoutFileName, Me.PreferencesOLP.xmlFileNamePanelLayoutFactory, StringComparison.OrdinalIgnoreCase) AndAlso System.IO.File.Exists(Me.PreferencesOLP.xmlFileNamePanelLayoutFactory) Then
                Me.PanelLoadLayouts(Me.PreferencesOLP.xmlFileNamePanelLayoutFactory, Me.UiPanelManager1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Only "uiPanelProductList" is handled; any other name does nothing. The existing panel is
    ''' closed, then a new panel, inner container and grid are built. BeginInit and SuspendLayout
    ''' bracket the property settings so they take effect together at EndInit and ResumeLayout.
    ''' </summary>
    Private Sub PanelAddPanel(ByVal sPanelName As String)
        Select Case sPanelName
            Case "uiPanelProductList"
                Me.UiPanelManager1.FindPanel("uiPanelProductList").Closed = True
                Dim GridEX_ProductList_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
                ' Reads the grid's design-time layout string from this control's embedded
                ' resources.
                Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UsrViewOpportunityList))
                Me.uiPanelProductList = New Janus.Windows.UI.Dock.UIPanel
                Me.uiPanelProductListContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
                Me.GridEXProductList = New Janus.Windows.GridEX.GridEX
                CType(Me.uiPanelProductList, System.ComponentModel.ISupportInitialize).BeginInit()
                Me.uiPanelProductList.SuspendLayout()
                Me.uiPanelProductListContainer.SuspendLayout()
                CType(Me.GridEXProductList, System.ComponentModel.ISupportInitialize).BeginInit()
                '
                'uiPanelProductList
                '
                Me.uiPanelProductList.Id = New System.Guid("087d4aa3-c429-4eb3-a9e6-9edc5e732624")
                ' The new panel joins UiPanelGroup2 next to the other panels already in that
                ' group.
                Me.UiPanelGroup2.Panels.Add(Me.uiPanelProductList)
                Me.uiPanelProductList.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Normal
                Me.uiPanelProductList.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.True
                Me.uiPanelProductList.ImageIndex = 120
                Me.uiPanelProductList.InnerContainer = Me.uiPanelProductListContainer
                Me.uiPanelProductList.Location = New System.Drawing.Point(292, 4)
                Me.uiPanelProductList.Name = "uiPanelProductList"
                Me.uiPanelProductList.Size = New System.Drawing.Size(163, 144)
                Me.uiPanelProductList.TabIndex = 4
                Me.uiPanelProductList.Text = "Product List"
                '
                'uiPanelProductListContainer
                '
                Me.uiPanelProductListContainer.Controls.Add(Me.GridEXProductList)
                Me.uiPanelProductListContainer.Location = New System.Drawing.Point(1, 23)
                Me.uiPanelProductListContainer.Name = "uiPanelProductListContainer"
                Me.uiPanelProductListContainer.Size = New System.Drawing.Size(161, 120)
                Me.uiPanelProductListContainer.TabIndex = 0
                '
                'GridEXProductList
                '
                Me.GridEXProductList.BackColor = System.Drawing.Color.White
                Me.GridEXProductList.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
                Me.GridEXProductList.ColumnAutoResize = True
                Me.GridEXProductList.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
                ' The layout string from resources supplies the product grid's column layout; the
                ' properties around it only set appearance.
                GridEX_ProductList_DesignTimeLayout.LayoutString = resources.GetString("GridEX_ProductList_DesignTimeLayout.LayoutString")
                Me.GridEXProductList.DesignTimeLayout = GridEX_ProductList_DesignTimeLayout
                Me.GridEXProductList.Dock = System.Windows.Forms.DockStyle.Fill
                Me.GridEXProductList.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
                Me.GridEXProductList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Me.GridEXProductList.GridLineColor = System.Drawing.SystemColors.ActiveBorder
                Me.GridEXProductList.GridLines = Janus.Windows.GridEX.GridLines.Default
                Me.GridEXProductList.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
                Me.GridEXProductList.GroupByBoxVisible = False
                Me.GridEXProductList.Location = New System.Drawing.Point(0, 0)
                Me.GridEXProductList.Name = "GridEX_ProductList"
                Me.GridEXProductList.RowFormatStyle.BackColor = System.Drawing.Color.White
                Me.GridEXProductList.Size = New System.Drawing.Size(161, 120)
                Me.GridEXProductList.TabIndex = 5
                Me.GridEXProductList.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
                CType(Me.uiPanelProductList, System.ComponentModel.ISupportInitialize).EndInit()
                Me.uiPanelProductList.ResumeLayout(False)
                Me.uiPanelProductListContainer.ResumeLayout(False)
                CType(Me.GridEXProductList, System.ComponentModel.ISupportInitialize).EndInit()
        End Select
    End Sub
    ''' <summary>
    ''' Adds a child table keyed "Line Items" that is bound through the "ParenttoChild" relation. It
    ''' carries ParentID and ActivityID as hidden columns, which are also kept out of the field
    ''' chooser, and GetColumnChildFromDatabase then adds the remaining columns.
    ''' </summary>
    Private Sub CreateChildRootTable(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try

            Dim mGridChildTable As New Janus.Windows.GridEX.GridEXTable


            'Create the mGridChild
            mGridChildTable.Caption = "Line Items ->"
            mGridChildTable.Key = "Line Items"
            mGrid.RootTable.ChildTables.Add(mGridChildTable)

            mGridChildTable.DataMember = "ParenttoChild"
            Dim colParentID As New Janus.Windows.GridEX.GridEXColumn
            With colParentID
                .DataMember = "ParentID"
                .DataTypeCode = TypeCode.Object
                .Visible = False
                .ShowInFieldChooser = False
            End With

            mGridChildTable.Columns.Add(colParentID)


            Dim colActID As New Janus.Windows.GridEX.GridEXColumn
            With colActID
                .DataMember = "ActivityID"
                .Visible = False
                .ShowInFieldChooser = False
            End With

            mGridChildTable.Columns.Add(colActID)

            ' ChildTables(0) is the table just added only if the root had no child tables before;
            ' CreateBaseLayoutProducts calls this method only in that case.
            GetColumnChildFromDatabase(mGrid.RootTable.ChildTables(0))

            ' Headers repeat for each child group, while the child table's own column headers are
            ' turned off.
            mGrid.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            mGrid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
            mGrid.RootTable.ChildTables(0).RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.True

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CreateChildRootTable")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the factory base layout into the opportunities grid and makes sure the line-item child
    ''' table exists. It then reshapes known child columns, saves the result as the base products
    ''' layout and reloads the filter editor so it shows the new columns. Any failure is logged and
    ''' nothing is saved.
    ''' </summary>
    Friend Sub CreateBaseLayoutProducts(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try
            GridExFunctions.GridExLoadLayouts(Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameBaseLayoutFactory, String.Empty, Me.usrGridExOpps.GridEX_Opps, Me.HostFramework, Me.GetDataMembersColorRule, ACTData.ACTTableName.LineItems, Nothing)
            If mGrid.RootTable.ChildTables.Count = 0 Then
                Me.CreateChildRootTable(mGrid)
            End If

            Dim I As Integer
            ' The columns are first copied into an array in display order, because setting
            ' Position inside the loop reorders the collection. Reading GetColumnInPosition live
            ' would skip some columns or visit others twice. With zero columns the array is empty
            ' and neither loop runs.
            Dim oCols(mGrid.RootTable.ChildTables(0).Columns.Count - 1) As GridEXColumn
            For I = 0 To oCols.Length - 1
                oCols(I) = mGrid.RootTable.ChildTables(0).Columns.GetColumnInPosition(I)
            Next I
            For I = 0 To oCols.Length - 1
                Dim gcol As GridEXColumn = oCols(I)
                ' Matching is case-insensitive because both sides are uppercased: a DataMember of
                ' "adjustedprice" matches the "AdjustedPrice" case. CreateDate and EditDate match
                ' but are left unchanged, and columns not listed keep their loaded settings.
                Dim sDataMember As String = gcol.DataMember.ToUpper()
                Select Case sDataMember
                    Case "CreateDate".ToUpper
                    Case "EditDate".ToUpper
                    Case "Name".ToUpper
                        With gcol
                            .Caption = "Name"
                            .DataMember = "Name"
                            .EditType = EditType.NoEdit
                            .Key = "Name"
                            .MaxLines = 9
                            .Width = 228
                            .Visible = True
                            .Position = 1
                        End With
                    Case "ItemNumber".ToUpper
                        With gcol
                            .Caption = "Item #"
                            .DataMember = "ItemNumber"
                            .EditType = EditType.NoEdit
                            .Key = "ItemNumber"
                            .Width = 120
                            .Visible = True
                            .Position = 2
                        End With
                    Case "Quantity".ToUpper
                        With gcol
                            .AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                            .Caption = "Qty"
                            .DataMember = "Quantity"
                            .EditType = EditType.NoEdit
                            ' "d" shows whole numbers with no decimals. Quantity, price, adjusted
                            ' price, discount and subtotal get Sum aggregates, which feed the
                            ' group totals.
                            .FormatString = "d"
                            .HeaderAlignment = TextAlignment.Far
                            .InputMask = "Number"
                            .Key = "Quantity"
                            .Width = 60
                            .Visible = True
                            .Position = 3
                            .TextAlignment = TextAlignment.Far
                        End With
                    Case "Cost".ToUpper
                        With gcol
                            .Caption = "Cost"
                            .DataMember = "Cost"
                            .EditType = EditType.NoEdit
                            .FormatString = "c"
                            .HeaderAlignment = TextAlignment.Far
                            .InputMask = "Currency"
                            .Key = "Cost"
                            .Width = 60
                            ' Cost is configured but hidden; it keeps position 4 so it lands in
                            ' order if the user shows it.
                            .Visible = False
                            .Position = 4
                            .TextAlignment = TextAlignment.Far
                        End With
                    Case "Price".ToUpper
                        With gcol
                            .AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                            .Caption = "Price"
                            .DataMember = "Price"
                            .EditType = EditType.NoEdit
                            .FormatString = "c"
                            .HeaderAlignment = TextAlignment.Far
                            .InputMask = "Currency"
                            .Key = "Price"
                            .Width = 100
                            .Visible = True
                            .Position = 5
                            .TextAlignment = TextAlignment.Far
                        End With
                    Case "AdjustedPrice".ToUpper
                        With gcol
                            .AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                            .Caption = "Adj. Price"
                            ' This case rebinds the column: a column found as "AdjustedPrice" now
                            ' reads "DiscountPrice", and SubTotal below is rebound to "Total" the
                            ' same way.
                            .DataMember = "DiscountPrice"
                            .EditType = EditType.NoEdit
                            .FormatString = "c"
                            .HeaderAlignment = TextAlignment.Far
                            .InputMask = "Currency"
                            .Key = "DiscountPrice"
                            .Width = 100
                            .Visible = True
                            .Position = 6
                            .TextAlignment = TextAlignment.Far
                            .TotalFormatString = "c"
                        End With
                    Case "Discount".ToUpper
                        With gcol
                            .AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                            .Caption = "Discount"
                            .DataMember = "Discount"
                            .EditType = EditType.NoEdit
                            ' "p" multiplies by 100 and adds a percent sign in the current
                            ' culture, so a stored 0.15 shows as about 15.00 %; "c" formats
                            ' currency in the current culture.
                            .FormatString = "p"
                            .HeaderAlignment = TextAlignment.Far
                            .InputMask = "Percent2"
                            .Key = "Discount"
                            .Width = 60
                            .Visible = True
                            .Position = 7
                            .TextAlignment = TextAlignment.Far
                        End With
                    Case "SubTotal".ToUpper
                        With gcol
                            .AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                            .Caption = "SubTotal"
                            .DataMember = "Total"
                            .EditType = EditType.NoEdit
                            .FormatString = "c"
                            .HeaderAlignment = TextAlignment.Far
                            .Key = "Total"
                            .Width = 100
                            .Visible = True
                            ' Position jumps from 7 to 10, leaving room between Discount and
                            ' SubTotal.
                            .Position = 10
                            .TotalFormatString = "c"
                            .TextAlignment = TextAlignment.Far
                        End With

                End Select
            Next I


            ' The folder and file name are joined directly, so AppLayoutFolder must end with a
            ' path separator for the file to land inside it.
            Dim sLayoutFileName As String = Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameBaseLayoutProducts
            GridExFunctions.GridExSaveLayouts(sLayoutFileName, Me.usrGridExOpps.GridEX_Opps)
            Me.FilterEditor1.Reload()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CreateBaseLayoutProducts")
        End Try
    End Sub

End Class
