' Adds or rebuilds drop-down menus on the uiToolbarV8 bar and sets up the usrViewGeneric control
' through a chain of constructors. The shorter constructors fill in defaults and delegate, so host
' references, entity settings and preferences are all stored before ImpactInitializeComponent and
' AddGridEXHandlers run. The startup-file constructor can also load connection and login values
' from an XML parameters file. RefreshIcons loads an optional per-entity JPEG from the workgroup
' folder into the v17 menu image list and assigns it to bbNew.
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts.UI
Imports DevExpress.XtraGauges.Core.Model

Imports DevExpress.XtraGrid.Views
Imports DevExpress.Utils
Imports DevExpress.XtraTabbedMdi.Helpers
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraRichEdit.Layout
Imports DevExpress.XtraReports.Native
Imports Act.Framework.Objects.Views
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.UI.Mail
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI.CommandBars
Imports System.IO


Partial Public Class usrViewGeneric
    Inherits UserControl

    ''' <summary>
    ''' Builds a drop-down keyed by sKey from dicSubItems, where each key becomes a button Name and
    ''' each value its Caption, so {"rptA","Report A"} yields one button named rptA showing "Report
    ''' A". If a bar item with that Name already exists, its links are cleared and replaced, so
    ''' repeated calls refresh the menu rather than duplicating it. The ico argument is not read.
    ''' </summary>
    Public Sub EditToolBarSubItem(ByVal sKey As String, ByVal sText As String, ByVal dicSubItems As Dictionary(Of String, String), ByVal ico As Icon)
        Try

            Dim bAdd As Boolean = True
            ' Lookup is by the item's Name, so sKey must match the Name given when the sub item
            ' was first created here.
            For Each oMenuItem In BarManager.Items
                If oMenuItem.Name = sKey Then
                    BarAndDockingController1.BeginUpdate()
                    uiToolbarV8.BeginUpdate()
                    ' The cast throws if the matching item is not a BarSubItem; that exception is
                    ' caught and logged below like any other failure.
                    CType(oMenuItem, BarSubItem).ClearLinks()
                    For Each item In dicSubItems
                        Dim bbNew1 As New BarButtonItem
                        bbNew1.Name = item.Key
                        bbNew1.Caption = item.Value
                        bbNew1.Alignment = BarItemLinkAlignment.Right

                        bbNew1.PaintStyle = BarItemPaintStyle.CaptionGlyph
                        oMenuItem.AddItem(bbNew1)
                        bbNew1.Alignment = BarItemLinkAlignment.Right

                    Next
                    uiToolbarV8.EndUpdate()
                    BarAndDockingController1.EndUpdate()
                    ' Returning here keeps the creation branch below from adding a second sub item
                    ' under the same key.
                    Exit Sub
                End If
            Next
            ' Reached only when no existing item matched sKey.
            If bAdd Then
                BarAndDockingController1.BeginUpdate()
                uiToolbarV8.BeginUpdate()

                ' A new sub item is created with both the key and the display text; only the key
                ' is used to find it on later calls.
                Dim bsi As New BarSubItem
                bsi.Name = sKey
                bsi.Caption = sText

                bsi.Alignment = BarItemLinkAlignment.Left
                bsi.PaintStyle = BarItemPaintStyle.CaptionGlyph
                uiToolbarV8.AddItem(bsi)

                bsi.Alignment = BarItemLinkAlignment.Left

                For Each item In dicSubItems
                    Dim bbNew1 As New BarButtonItem
                    bbNew1.Name = item.Key
                    bbNew1.Caption = item.Value
                    bbNew1.Alignment = BarItemLinkAlignment.Right

                    bbNew1.PaintStyle = BarItemPaintStyle.CaptionGlyph
                    bsi.AddItem(bbNew1)

                    bbNew1.Alignment = BarItemLinkAlignment.Right

                Next


                uiToolbarV8.EndUpdate()

                BarAndDockingController1.EndUpdate()

            End If
        Catch ex As Exception
            ' Any failure is logged and swallowed, so the toolbar may be left partly built.
            LogError.Write(ex, "AddToolBarItem:ico")
        End Try
    End Sub
    ''' <summary>
    ''' Contact-group variant: chains to the full constructor with fixed Contact-table, stand-alone
    ''' defaults and passes sContactGroupID as the unique preference folder name. Once construction
    ''' finishes, it hides the filter panels, chart, filter row, toolbar, pivot and preview, and
    ''' turns on the grid total row.
    ''' </summary>
    Public Sub New(HostApplication As Object, HostFramework As Act.Framework.ActFramework, ImpactforACT As Object, Preferences As Preferences_Impact, sContactGroupID As String)

        Me.New(HostApplication, HostFramework, ImpactforACT, GallanexEnumorators.EntityViewMode.EntityView, GallanexEnumorators.EntityTabMode.ThreeTabsNone, GallanexEnumorators.ComponentStyle.StandAlone, ACTTableName.Contact, "Contact", Preferences, True, "", "", sContactGroupID, GallanexEnumorators.HostApplicationType.ACT, False, False, GallanexEnumorators.ApplicationMode.StandAlone)

        ' The group ID is stored again here, separately from its use as the preference folder
        ' name.
        CONTACTGROUPID = sContactGroupID
        ShowFilterPanels(False)
        ShowChart(False)
        ShowFilterRow(FilterMode.None)
        ShowToolbar(False)
        ShowPivot(False)
        usrGridExGeneric.GridEX.TotalRow = InheritableBoolean.True
        UiPanelPreview.Closed = True
    End Sub

    ''' <summary>
    ''' Delegates to the full constructor with both component-visibility flags set to False.
    ''' </summary>
    Public Sub New(HostApplication As Object, HostFramework As Act.Framework.ActFramework, ImpactforACT As Object, EntityViewMode As GallanexEnumorators.EntityViewMode, EntityTabMode As GallanexEnumorators.EntityTabMode, ComponentStyle As GallanexEnumorators.ComponentStyle, HostTableName As ACTTableName, EntityName As String,
                   ByVal Preferences As Preferences_Impact, ByVal RuntimeMode As Boolean, StartDataSetPath As String, DisconnectedDatabaseName As String, UniquePreferenceFolderName As String, HostApplicationType As GallanexEnumorators.HostApplicationType, ApplicationMode As GallanexEnumorators.ApplicationMode)

        Me.New(HostApplication, HostFramework, ImpactforACT, EntityViewMode, EntityTabMode, ComponentStyle, HostTableName, EntityName, Preferences, RuntimeMode, StartDataSetPath, DisconnectedDatabaseName, UniquePreferenceFolderName, HostApplicationType, False, False, ApplicationMode)
    End Sub
    ''' <summary>
    ''' Full constructor: host references are stored before InitializeComponent, and the entity and
    ''' preference fields before ImpactInitializeComponent, so anything those steps read from them
    ''' is already set.
    ''' </summary>
    Public Sub New(HostApplication As Act.UI.ActApplication, HostFramework As Act.Framework.ActFramework, ImpactforACT As Object, EntityViewMode As GallanexEnumorators.EntityViewMode, EntityTabMode As GallanexEnumorators.EntityTabMode, ComponentStyle As GallanexEnumorators.ComponentStyle, HostTableName As ACTTableName, EntityName As String,
                   ByVal Preferences As Preferences_Impact, ByVal RuntimeMode As Boolean, StartDataSetPath As String, DisconnectedDatabaseName As String, UniquePreferenceFolderName As String, HostApplicationType As GallanexEnumorators.HostApplicationType, lSHowToolbarComp As Boolean, lShowModePanelComp As Boolean, ApplicationMode As GallanexEnumorators.ApplicationMode)
        MyBase.New()
        Me.HostApplicationType = HostApplicationType
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ImpactforACT = ImpactforACT
        Me.ApplicationMode = ApplicationMode


        ' This is a static DevExpress reports setting, so it applies process-wide, not just to
        ' this control.
        DevExpress.XtraReports.Configuration.Settings.Default.AllowCodeDomLayoutDeserialization = True

        InitializeComponent()
        ' The bar collection exists only after InitializeComponent, so the mobile check must
        ' follow it.
        If Computer.isMobile Then
            BarManager.Bars("uiToolbarV6").Visible = False
        End If
        Me.Focus()

        Me.EntityName = EntityName
        Me.HostTableName = HostTableName
        StartUpDataSetPath = StartDataSetPath
        Me.DisconnectedDatabaseName = DisconnectedDatabaseName
        Me.UniquePreferenceFolderName = UniquePreferenceFolderName
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        Me.ComponentStyle = ComponentStyle
        Me.Preferences = Preferences
        Me.RuntimeMode = RuntimeMode



        ' Picks the v16 image lists when the application's major version is below 17, otherwise
        ' the v17 lists.
        If 17 > My.Application.Info.Version.Major Then
            BarManager.Images = imgMenu_v16
            UIPanelManager1.ImageList = ImgPanels_v16
        Else
            BarManager.Images = imgMenu_v17
            UIPanelManager1.ImageList = ImgPanels_v17
        End If
        ' These flags are assigned before ImpactInitializeComponent so that call sees the
        ' requested toolbar and mode-panel choices.
        showToolbarComponent = lSHowToolbarComp
        showModePanelComponent = lShowModePanelComp
        ImpactInitializeComponent()
        AddGridEXHandlers()

        LookupCountsReset()
        If HideIconsGDIError Then
            HideIcons()
        End If
    End Sub
    ''' <summary>
    ''' Startup-file variant: no visibility flags. Unlike the full constructor, it does not swap
    ''' image lists by version or call LookupCountsReset.
    ''' </summary>
    Public Sub New(HostApplication As Act.UI.ActApplication, HostFramework As Act.Framework.ActFramework, ImpactforACT As Object, EntityViewMode As GallanexEnumorators.EntityViewMode, EntityTabMode As GallanexEnumorators.EntityTabMode, ComponentStyle As GallanexEnumorators.ComponentStyle, HostTableName As ACTData.ACTTableName, EntityName As String,
                   ByVal Preferences As Classes.Preferences_Impact, ByVal RuntimeMode As Boolean, StartDataSetPath As String, DisconnectedDatabaseName As String, UniquePreferenceFolderName As String, HostApplicationType As GallanexEnumorators.HostApplicationType, StartUpIMPFileNameAndPath As String, ApplicationMode As GallanexEnumorators.ApplicationMode)
        MyBase.New()
        Me.HostApplicationType = HostApplicationType
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ImpactforACT = ImpactforACT
        Me.ApplicationMode = ApplicationMode

        InitializeComponent()
        If Computer.isMobile Then
            BarManager.Bars("uiToolbarV6").Visible = False
        End If
        Me.EntityName = EntityName
        Me.HostTableName = HostTableName
        StartUpDataSetPath = StartDataSetPath
        Me.StartUpIMPFileNameAndPath = StartUpIMPFileNameAndPath

        ' A missing file is skipped silently and the Startup fields keep their defaults.
        If File.Exists(Me.StartUpIMPFileNameAndPath) Then
            Dim dsStartUpParameters As DataSet = New StartUpParameters()
            ' Values come from the first row of the first table. If the file has no rows, Rows(0)
            ' throws, and the exception leaves the constructor because nothing here catches it.
            dsStartUpParameters.ReadXml(Me.StartUpIMPFileNameAndPath)
            StartupPadfile = dsStartUpParameters.Tables(0).Rows(0)("padfile").ToString()
            StartupUsername = dsStartUpParameters.Tables(0).Rows(0)("username").ToString()
            Startuppw = dsStartUpParameters.Tables(0).Rows(0)("pw").ToString()
            StartUpConnectString = dsStartUpParameters.Tables(0).Rows(0)("connect").ToString()
            StartupWorkGroupFolder = dsStartUpParameters.Tables(0).Rows(0)("workgroupfolder").ToString()
            ' The current database name is derived from the pad file path read just above, so it
            ' must come after StartupPadfile is set.
            StartupCurrentDatabaseName = Computer.JustFileNameNoExt(StartupPadfile)
        End If
        Me.DisconnectedDatabaseName = DisconnectedDatabaseName
        Me.UniquePreferenceFolderName = UniquePreferenceFolderName
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        Me.ComponentStyle = ComponentStyle
        Me.Preferences = Preferences
        Me.RuntimeMode = RuntimeMode

        ImpactInitializeComponent()
        AddGridEXHandlers()
        ' Pumps pending window messages so the newly built UI can process them before the
        ' constructor returns.
        System.Windows.Forms.Application.DoEvents()
        If HideIconsGDIError Then
            HideIcons()
        End If

    End Sub


    Private Sub HideIcons()
        Try
        BarAndDockingController1.BeginUpdate()

        BarAndDockingController1.EndUpdate()

        Catch e As Exception

        End Try
    End Sub

    Sub RefreshIcons()
        Try
            BarAndDockingController1.BeginUpdate()
            ' The custom icon path is Workgroup\Gallanex\Toolkit\<EntityName>.jpg, so each entity
            ' can have its own icon.
            Dim _nCustomIconPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & EntityName & ".jpg"
            If File.Exists(_nCustomIconPath) Then
                Try

                    ' Images are added only when the key is absent, so repeated calls do not add
                    ' duplicate copies.
                    If imgMenu_v17.Images.ContainsKey(EntityName & "_CustomIcon") = False Then
                        Using fs As FileStream = New FileStream(_nCustomIconPath, FileMode.Open)
                            If fs.Length > 0 Then
                                Me.imgMenu_v17.Images.Add(EntityName & "_CustomIcon", System.Drawing.Image.FromStream(fs))
                                ' Image.FromStream consumes the stream, so the position is reset
                                ' to read the same file a second time for the list-image copy.
                                fs.Position = 0
                                Me.imgMenu_v17.Images.Add(EntityName & "_CustomIconList", System.Drawing.Image.FromStream(fs))
                            End If
                        End Using
                    End If
                    ' IndexOfKey returns -1 when no image was added, for example when the file is
                    ' empty.
                    bbNew.ImageIndex = imgMenu_v17.Images.IndexOfKey(EntityName & "_CustomIcon")
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try


            End If

            BarAndDockingController1.EndUpdate()


        Catch ex As Exception
            ' Errors here and in the inner block are shown to the user in a message box rather
            ' than logged.
            MessageBox.Show(ex.Message)

        End Try
    End Sub

End Class
