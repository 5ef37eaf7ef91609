Imports Act.Framework
Imports System.ComponentModel
Imports Act.Shared
Imports Gallanex.Common.Data
Imports Janus.Windows.GridEX
Imports Act.UI
Imports System.Reflection
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes
Imports System.Drawing.Imaging
Imports System.IO
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.ViewInfo
Imports DevExpress.XtraGauges

Public Class usrDashboardGeneric
    Dim LayoutFilename As String = String.Empty
    Dim _Datatable As DataTable
    Dim HostFramework As ActFramework
    Dim DashboardBaseGallanex As DashboardBaseGallanex
    Dim PreferencesDashboard As Preferences_Dashboard
    Dim EntityDashboardMode As ComponentStyle
    Dim panelName As String                                                     'Identify entity table in the system.  thus we can map to it to use the correct statement/where clause/tablename

#Region "Dashboard Properties"
    ''' <summary>
    ''' Return the relevant dashboard datatable.   This will come from a statement executed in the dashboardbasedurkin.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Datatable() As DataTable
        Get
            Return _Datatable
        End Get
        Set(ByVal value As DataTable)
            _Datatable = value
            Select Case DashboardBaseGallanex.ComponentStyle
                Case ComponentStyle.Chart
                    Dim chartSeries As Series
                    If Not value Is Nothing Then        'we need to break here as we are about to set the datasoure for chartcontrol
                        If Not ChartControl1 Is Nothing Then
                            If Not value.Columns("OPPORTUNITY ACTUAL_CLOSE_DATE") Is Nothing Then
                                For Each chartSeries In ChartControl1.Series
                                    If chartSeries.ArgumentDataMember.ToString.ToUpper = "OPPORTUNITY ACTUAL_CLOSE_DATE".ToUpper Then
                                        Dim objDataView As New DataView(value)
                                        objDataView.RowFilter = "[OPPORTUNITY ACTUAL_CLOSE_DATE] < #9999-01-01#"
                                        value = objDataView.ToTable
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                    ChartControl1.DataSource = value
                Case ComponentStyle.Pivot
                    PivotGridControl1.DataSource = value
                Case ComponentStyle.Grid
                    GridEX1.SetDataBinding(value, "")
                Case ComponentStyle.Guage
                Case ComponentStyle.None
            End Select
        End Set
    End Property

#End Region

#Region "Identify which sqlstetment to use for dashboards with 1 entity table"
    ''' <summary>
    ''' The tables SQLSelectStatment holds the preference SQL SELECT statment
    ''' </summary>
    Friend Property SQLSelectStatment() As String
        Get
            Select Case panelName
                Case "Panel2"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLStatment2")
                Case "Panel3"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLStatment3")
                Case "Panel4"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLStatment4")
                Case "Panel5"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLStatment5")
                Case "Panel6"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLStatment6")
                Case Else
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLStatment2")
            End Select
        End Get
        Set(ByVal value As String)
            Select Case panelName
                Case "Panel2"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLStatment2", value)
                Case "Panel3"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLStatment3", value)
                Case "Panel4"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLStatment4", value)
                Case "Panel5"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLStatment5", value)
                Case "Panel6"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLStatment6", value)
                Case Else
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLStatment2", value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' The tables SQLSelectWhereClause holds the preference SQL SELECT where clause statement (linked specificly to the above)
    ''' </summary>
    Friend Property SQLSelectWhereClause() As String
        Get
            Select Case panelName
                Case "Panel2"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLWhere2")
                Case "Panel3"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLWhere3")
                Case "Panel4"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLWhere4")
                Case "Panel5"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLWhere5")
                Case "Panel6"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLWhere6")
                Case Else
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLWhere2")
            End Select
        End Get
        Set(ByVal value As String)
            Select Case panelName
                Case "Panel2"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLWhere2", value)
                Case "Panel3"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLWhere3", value)
                Case "Panel4"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLWhere4", value)
                Case "Panel5"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLWhere5", value)
                Case "Panel6"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLWhere6", value)
                Case Else
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLWhere2", value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' The tables SQLSelectTAbleName holds the preference tablename (linked specificly to the above)
    ''' </summary>
    Friend Property SQLSelectTableName() As String
        Get
            Select Case panelName
                Case "Panel2"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLTable2")
                Case "Panel3"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLTable3")
                Case "Panel4"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLTable4")
                Case "Panel5"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLTable5")
                Case "Panel6"
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLTable6")
                Case Else
                    Return PreferencesDashboard.GetValue("DashBoardMode.EntityDashboardSQLTable2")
            End Select
        End Get
        Set(ByVal value As String)
            Select Case panelName
                Case "Panel2"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLTable2", value)
                Case "Panel3"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLTable3", value)
                Case "Panel4"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLTable4", value)
                Case "Panel5"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLTable5", value)
                Case "Panel6"
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLTable6", value)
                Case Else
                    PreferencesDashboard.SetValue("DashBoardMode.EntityDashboardSQLTable2", value)
            End Select
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New(ByVal HostFramework As ActFramework, ByVal DashboardBaseGallanex As DashboardBaseGallanex)
        Me.InitializeComponent()                                                                                                'General initial call
        Me.HostFramework = HostFramework
        Me.DashboardBaseGallanex = DashboardBaseGallanex
        Me.EntityDashboardMode = DashboardBaseGallanex.ComponentStyle
        Me.PreferencesDashboard = DashboardBaseGallanex.PreferencesDashboard
        Me.panelName = DashboardBaseGallanex.TableName

        Select Case DashboardBaseGallanex.ComponentStyle
            Case ComponentStyle.Chart
                Me.ChartControl1.Dock = DockStyle.Fill
                Me.ChartControl1.Visible = True
                Me.LayoutFilename = PreferencesDashboard.PreferenceFolderShared & panelName & ".chart"
                If System.IO.File.Exists(Me.LayoutFilename) Then
                    Me.ChartControl1.LoadFromFile(Me.LayoutFilename)                                                           'Re - design as in this version chart control has not implimented a user "ereadable" function for restoration
                End If
            Case ComponentStyle.Pivot
                Me.PivotGridControl1.Dock = DockStyle.Fill
                Me.PivotGridControl1.Visible = True
                Me.LayoutFilename = PreferencesDashboard.PreferenceFolderShared & panelName & ".pivot"
                If File.Exists(Me.LayoutFilename) Then
                    Me.PivotGridControl1.RestoreLayoutFromXml(Me.LayoutFilename, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                End If
            Case ComponentStyle.Guage
                Me.GuageControl1.Dock = DockStyle.Fill
                Me.GuageControl1.Visible = True
                Me.LayoutFilename = PreferencesDashboard.PreferenceFolderShared & panelName & ".gauge"
                If System.IO.File.Exists(Me.LayoutFilename) Then
                    Me.GuageControl1.RestoreLayoutFromXml(Me.LayoutFilename)
                End If
            Case ComponentStyle.Grid
                Me.GridEX1.Dock = DockStyle.Fill
                Me.GridEX1.Visible = True
            Case ComponentStyle.None
        End Select
    End Sub
#End Region

#Region "Functionality"
    ''' <summary>
    ''' This function calls the general designmode
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Design Mode GENERIC</remarks>
    Friend Function ShowDesigner() As Boolean
        Try
            Return True
        Catch ex As Exception
            LogError.Write(ex, "ShowDesigner")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Executes the panel's SQL statement with its where clause against its table, and binds the result.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Friend Function RefreshData() As Boolean
        Try
            'Get the required data, and display it
            If Not SQLSelectStatment = String.Empty Then
                ChartControl1.DataSource = Nothing
                Datatable = SQL.getSQLDataTable(HostFramework, EntityDataMode.View, SQLSelectStatment & " " & SQLSelectWhereClause, SQLSelectTableName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshData")
        End Try
    End Function

#End Region

#Region "Gauges"
    Public Sub LoadGuageLayoutFromFile(ByVal Filename As String)
        Try
            If System.IO.File.Exists(Filename) Then
                GuageControl1.RestoreLayoutFromXml(PreferencesDashboard.GuageConfigurationFilename)
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "The Pivot"
    Public Sub LoadPivotLayoutFromFile(ByVal Filename As String)
        Try
            If System.IO.File.Exists(Filename) Then
                PivotGridControl1.RestoreLayoutFromXml(PreferencesDashboard.PivotConfigurationFilename, DevExpress.Utils.OptionsLayoutBase.FullLayout)
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    Private Sub LoadPivotLayout(ByVal Filename As String)
        PivotGridControl1.RestoreLayoutFromXml(PreferencesDashboard.PivotConfigurationFilename, DevExpress.Utils.OptionsLayoutBase.FullLayout)
    End Sub

#End Region

#Region "The Chart"
    Public Sub LoadChartLayoutFromFile(ByVal Filename As String)
        Try
            If System.IO.File.Exists(Filename) Then
                LoadChartLayout(Filename)
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    Private Sub LoadChartLayout(ByVal Filename As String)
        ChartControl1.LoadFromFile(Filename)                                                           'Re - design as in this version chart control has not implimented a user "ereadable" function for restoration
    End Sub

#End Region

#Region "Focus"
    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Try
            Select Case e.Command.Key
                Case mnuPrint.Key
                    DashboardPrint()
                Case mnuExport.Key
                    DashboardExport()
                Case mnuRefresh.Key
                    RefreshData()
                Case mnuDesigner.Key
                    DashboardDesign()
            End Select
        Catch ex As Exception
            LogError.Write(ex, "UiCommandManager1_CommandClick")
        End Try
    End Sub

#End Region

#Region " Dashboard Print & Export"
    Private Sub DashboardPrint()
        Try
            If Not ChartControl1.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting.dll' is not found", "Error")
                Return
            End If
            Select Case EntityDashboardMode
                Case ComponentStyle.Chart
                    ChartControl1.ShowPrintPreview()
                Case ComponentStyle.Pivot
                    PivotGridControl1.ShowPrintPreview()
                Case ComponentStyle.Guage
                Case ComponentStyle.None
            End Select
        Catch ex As Exception
            LogError.Write(ex, "DashboardPrint")
        End Try
    End Sub

    Private Sub DashboardExport()
        Try
            Select Case EntityDashboardMode
                Case ComponentStyle.Chart
                    Dim sfd As New SaveFileDialog()
                    sfd.Filter = "HTML (*.html)|*.html|Image (*.bmp)|*.bmp|MHT (*.mht)|*.mht|PDF (*.pdf)|*.pdf|" & "Rich Text (*.rtf)|*.rtf|Excel 2003 (*.xls)|*.xls|Excel 2007 (*.xlsx)|*.xlsx"
                    sfd.CreatePrompt = False
                    sfd.Title = "Impact Suite"
                    sfd.FileName = "untitled.pdf"
                    sfd.FilterIndex = 4
                    If sfd.ShowDialog() = DialogResult.OK Then
                        Select Case sfd.FilterIndex
                            Case 1
                                ChartControl1.ExportToHtml(sfd.FileName)
                                Exit Select
                            Case 2
                                ChartControl1.ExportToImage(sfd.FileName, ImageFormat.Bmp)
                                Exit Select
                            Case 3
                                ChartControl1.ExportToMht(sfd.FileName)
                                Exit Select
                            Case 4
                                ChartControl1.ExportToPdf(sfd.FileName)
                                Exit Select
                            Case 5
                                ChartControl1.ExportToRtf(sfd.FileName)
                                Exit Select
                            Case 6
                                ChartControl1.ExportToXls(sfd.FileName)
                                Exit Select
                            Case 7
                                ChartControl1.ExportToXlsx(sfd.FileName)
                                Exit Select
                            Case Else
                                MessageBox.Show("Unknown format", "Export", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Select
                        End Select
                        Process.Start(sfd.FileName)
                    End If
                Case ComponentStyle.Pivot
                    Dim sfd As New SaveFileDialog()
                    sfd.Filter = "HTML (*.html)|*.html|Image (*.bmp)|*.bmp|MHT (*.mht)|*.mht|PDF (*.pdf)|*.pdf|" & "Rich Text (*.rtf)|*.rtf|Excel 2003 (*.xls)|*.xls|Excel 2007 (*.xlsx)|*.xlsx"
                    sfd.CreatePrompt = False
                    sfd.Title = "Impact Suite"
                    sfd.FileName = "untitled.pdf"
                    sfd.FilterIndex = 4
                    If sfd.ShowDialog() = DialogResult.OK Then
                        Select Case sfd.FilterIndex
                            Case 1
                                PivotGridControl1.ExportToHtml(sfd.FileName)
                                Exit Select
                            Case 2
                                PivotGridControl1.ExportToImage(sfd.FileName)
                                Exit Select
                            Case 3
                                PivotGridControl1.ExportToMht(sfd.FileName)
                                Exit Select
                            Case 4
                                PivotGridControl1.ExportToPdf(sfd.FileName)
                                Exit Select
                            Case 5
                                PivotGridControl1.ExportToRtf(sfd.FileName)
                                Exit Select
                            Case 6
                                PivotGridControl1.ExportToXls(sfd.FileName)
                                Exit Select
                            Case 7
                                PivotGridControl1.ExportToXlsx(sfd.FileName)
                                Exit Select
                            Case Else
                                MessageBox.Show("Unknown format", "Export", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Select
                        End Select
                        Process.Start(sfd.FileName)
                    End If
                Case ComponentStyle.Guage
                Case ComponentStyle.None
            End Select
        Catch ex As Exception
            LogError.Write(ex, "DashboardExport")
        End Try
    End Sub

    Private Sub DashboardDesign()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim DesignModeDashboard As Gallanex.Common.Utilities.GallanexEnumorators.DesignModeDashboard = Gallanex.Common.Utilities.GallanexEnumorators.DesignModeDashboard.GenericUser
            Dim usrDashboard As usrDashboardGeneric = Me.DashboardBaseGallanex.GetusrDashboardGeneric            'Get the User Control holding the chart control
            Dim Framework As ActFramework = Me.DashboardBaseGallanex.GetACTFramework
            Dim Preferences As Preferences_Dashboard = Me.DashboardBaseGallanex.Preferences                    'Get Preferences collection from underlying control      
            Dim TableName As String = Me.DashboardBaseGallanex.TableName
            Dim ConnectionString As String = Me.DashboardBaseGallanex.ConnectionString
            Dim SQLString As String = Me.DashboardBaseGallanex.SQLString
            Dim ComponentID As String = Me.DashboardBaseGallanex.ComponentID
            Me.DashboardBaseGallanex.SavePreferences()                                                        'save the preferences linked to the component.
            DesignModeDashboard = DashboardBaseGallanex.DesignModeDashboard(Preferences, Framework.Users.GetUser(Framework.Contacts.GetMyRecord.ID).Role.Name.ToUpper)    'Get Design mode.
            If TableName = "ExternalSQL" Then DesignModeDashboard = Gallanex.Common.Utilities.GallanexEnumorators.DesignModeDashboard.GenerickAdminExternalSQL
            Using frmdesigner As New frmDashboardDesigner(Framework, Preferences, TableName, ConnectionString, SQLString, ComponentID, usrDashboard, Nothing, DesignModeDashboard, EntityDashboardMode)
            If frmdesigner.ShowDialog(usrDashboard.FindForm) = DialogResult.OK Then
                'Save ComboBox ExternalSQL values
                Me.DashboardBaseGallanex.SQLString = frmdesigner.GetExternalSQLString
                Me.DashboardBaseGallanex.ConnectionString = frmdesigner.GetExternalConnectionString
                Me.DashboardBaseGallanex.LoadPreferences()

                'Restore Layout
                Select Case EntityDashboardMode
                    Case ComponentStyle.Chart
                        Me.DashboardBaseGallanex.RefreshChartLayout()
                    Case ComponentStyle.Pivot
                        Me.DashboardBaseGallanex.RefreshPivotLayout()
                    Case ComponentStyle.Guage
                        Me.DashboardBaseGallanex.RefreshguageLayout()
                    Case ComponentStyle.None
                End Select
                Me.DashboardBaseGallanex.RefreshData()
            End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "DashboardDesign")
        End Try
    End Sub

#End Region

#Region "Mouse Events"
    Private Sub ChartControl1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChartControl1.MouseUp
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role = HostFramework.Roles.Role_Administrator Then
                    mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                Else
                    mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                End If
                UiContextMenu1.Show(Me)
            End If
        Catch ex As Exception
            LogError.Write(ex, "ChartControl1_MouseUp")
        End Try
    End Sub

    Private Sub PivotGridControl1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PivotGridControl1.MouseUp
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role = HostFramework.Roles.Role_Administrator Then
                    mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                Else
                    mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                End If
                UiContextMenu1.Show(Me)
            End If
        Catch ex As Exception
            LogError.Write(ex, "PivotGridControl1_MouseUp")
        End Try
    End Sub

    Private Sub ChartControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartControl1.DoubleClick
        Try
            If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role = HostFramework.Roles.Role_Administrator Then DashboardDesign()
        Catch ex As Exception
            LogError.Write(ex, "ChartControl1_DoubleClick")
        End Try
    End Sub

    Private Sub PivotGridControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PivotGridControl1.DoubleClick
        Try
            If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role = HostFramework.Roles.Role_Administrator Then DashboardDesign()
        Catch ex As Exception
            LogError.Write(ex, "PivotGridControl1_DoubleClick")
        End Try
    End Sub

    Private Sub GuageControl1_DoubleClick(sender As Object, e As EventArgs) Handles GuageControl1.DoubleClick
        Try
            If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role = HostFramework.Roles.Role_Administrator Then DashboardDesign()
        Catch ex As Exception
            LogError.Write(ex, "GuageControl1_DoubleClick")
        End Try
    End Sub


#End Region

#Region " Custom Draw "
    Private Sub PivotGridControl1_CustomDrawFieldValue(ByVal sender As Object, ByVal e As PivotCustomDrawFieldValueEventArgs) Handles PivotGridControl1.CustomDrawFieldValue
        If PivotGridControl1.LookAndFeel.SkinName = "Caramel" Then
            ' Skip a field value drawing in the Caramel skin. 
        Else
            Dim OriginalColor As System.Drawing.Color = (e.Appearance.BackColor)
            If e.Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea Or e.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea Then

                'First draw field value according to the current visual style. 
                Dim bounds As Rectangle = e.Bounds
                ControlPaint.DrawBorder3D(e.Graphics, e.Bounds)
                Dim brush As Brush = e.GraphicsCache.GetSolidBrush(OriginalColor)
                bounds.Inflate(-1, -1)
                e.Graphics.FillRectangle(brush, bounds)
                e.Appearance.DrawString(e.GraphicsCache, e.Info.Caption, e.Info.CaptionRect)

                'Then, set e.Handled to false to indicate that the FieldValue is not custom drawn completely 
                '(e.g. only its background is drawn). As a result, the field value's picture and text will be drawn. 
                e.Handled = False
            End If
        End If
    End Sub

#End Region

#Region "Gridex"
    Private Sub GridEX1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.DoubleClick
        Try
            If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role = HostFramework.Roles.Role_Administrator Then DashboardDesign()
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_DoubleClick")
        End Try
    End Sub

#End Region

#Region "Pivot width - PivotGridControl1_FieldAreaChanged Method"
    Private Sub PivotGridControl1_Resize() Handles PivotGridControl1.Resize

        Try
            'begin hack: instead of sample in help file for dx, use this to stop infinite loops.
            RemoveHandler PivotGridControl1.FieldWidthChanged, AddressOf PivotGridControl_FieldWidthChanged

            Dim val As Boolean = True


            If val Then

                'step 1: want existing size of fields*.
                Dim FieldWidth As Integer
                'hack to set the min field size (when transitioning to other fields) 
                PivotGridControl1.BestFit() 'cant figure out why it cant get the width - is null - so do it blind.

                Dim NumColFields As Integer = PivotGridControl1.GetFieldsByArea(PivotArea.RowArea).Count
                Dim ColCount As Integer = PivotGridControl1.Cells.ColumnCount


                Dim pi As PropertyInfo = GetType(PivotGridControl).GetProperty("ViewInfo", _
                                                        BindingFlags.Instance Or BindingFlags.NonPublic)

                Dim viewInfo As PivotGridViewInfo = DirectCast(pi.GetValue(PivotGridControl1, Nothing), _
                                                               PivotGridViewInfo)
                Dim t As System.Drawing.Rectangle = viewInfo.ColumnHeaders.Bounds
                FieldWidth = t.Width / ColCount

                For Each f As PivotGridField In PivotGridControl1.Fields
                    If f.Area = PivotArea.ColumnArea Then
                        f.Width = FieldWidth - (6 - (NumColFields * 2))
                    End If
                Next

            End If
            AddHandler PivotGridControl1.FieldWidthChanged, AddressOf PivotGridControl_FieldWidthChanged
        Catch ex As Exception
            LogError.Write(ex, "PivotGridControl1_Resize")
        End Try
    End Sub

    Private Sub PivotGridControl1_FieldAreaChanged(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotFieldEventArgs) Handles PivotGridControl1.FieldAreaChanged
        PivotGridControl1_Resize()
    End Sub

    Private Sub PivotGridControl_FieldWidthChanged(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotFieldEventArgs)
        PivotGridControl1_Resize()
    End Sub

#End Region

#Region "Gridex layouts"
    Private Sub GridExLoadLayouts(ByVal GridexLayoutName As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX)
        Dim sGridExFile As FileStream = New FileStream(GridexLayoutName, FileMode.Open, FileAccess.Read, FileShare.Read)
        Try
            mGridEx.LoadLayoutFile(sGridExFile)
            sGridExFile.Close()
        Catch xmlException As System.Xml.XmlException
            'xml file found but is corrupt. 
            If MessageBox.Show(("This layout file is damaged : " & GridexLayoutName.Substring(GridexLayoutName.LastIndexOf("\") + 1) & vbCr & GridexLayoutName & vbCr & vbCr & "Click 'OK' to recreate this layout"), "Grid Layout", MessageBoxButtons.OK, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.OK Then
                System.IO.File.Delete(GridexLayoutName)
            End If
        Catch unauthorizedAccessException As System.UnauthorizedAccessException
            MessageBox.Show(unauthorizedAccessException.Message, "GridExLoadLayouts", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ioException As System.IO.IOException
            MessageBox.Show(ioException.Message, "GridExLoadLayouts", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            LogError.Write(ex, "GridExLoadLayouts-" & GridexLayoutName)
        Finally
            If sGridExFile IsNot Nothing Then
                sGridExFile.Close()
            End If
        End Try
    End Sub

    Private Sub GridExSaveLayouts(ByVal LayoutName As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX)
        Dim aFilterCondition As GridEXFilterCondition

        Try
            If mGridEx.RootTable Is Nothing Then Exit Sub

            aFilterCondition = CType(mGridEx.RootTable.FilterCondition, GridEXFilterCondition)

            If System.IO.File.Exists(LayoutName) Then
                System.IO.File.Delete(LayoutName)
            End If
            Dim sGridExFile As New FileStream(LayoutName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            mGridEx.SaveLayoutFile(sGridExFile)
            sGridExFile.Close()
            sGridExFile = Nothing

            mGridEx.RootTable.FilterCondition = aFilterCondition

        Catch unauthorizedAccessException As System.UnauthorizedAccessException
            MessageBox.Show(unauthorizedAccessException.Message, "GridExSaveLayouts", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            LogError.Write(ex, "GridExSaveLayouts-" & LayoutName)
        End Try
    End Sub
#End Region

End Class
