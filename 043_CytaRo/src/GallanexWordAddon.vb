' Registers an add-in module with the Word host and builds its ribbon tab, classic menu, designer
' task pane and an Outlook-configured command bar in InitializeComponent. The constructor turns on
' visual styles, builds those components, then loads Preferences from a file under My Documents.
' Ribbon and menu handlers open the about and designer forms or toggle the designer pane. AddField
' and AddChildBlock share one path: refuse when the cursor is inside the result of the nearest
' field before it, build a field code string, store a document variable named by that code, then
' insert a field with the same code at the selection. The open-database handler saves the chosen
' file path and encrypted credentials into Preferences.
Option Explicit On
Imports AddinExpress.WD
Imports AddinExpress.MSO
<System.Runtime.InteropServices.ProgId("CytaRo.AddinModule")> _
<System.Runtime.InteropServices.Guid("5566A5C8-B72B-481F-9EB6-DFAD9A35FA58")> _
Public Class GallanexWordAddon
#Region " AddinDesigner "
    Inherits AddinExpress.MSO.ADXAddinModule
    ''' <summary>
    ''' These WithEvents fields are created and configured in InitializeComponent, and the Handles
    ''' clauses further down bind to them by name, so renaming a field means renaming the matching
    ''' Handles clause too.
    ''' </summary>
    Friend WithEvents AdxRibbonTab1 As AddinExpress.MSO.ADXRibbonTab
    Friend WithEvents AdxRibbonGroup1 As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents AdxRibbonButton1 As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxRibbonButton4 As AddinExpress.MSO.ADXRibbonButton
    ''' <summary>
    ''' The Image properties set in InitializeComponent are indexes into these lists, so
    ''' AdxRibbonGroup1.Image = 3 shows the fourth key on ImageList1 and AdxRibbonButton1.Image = 1
    ''' shows the second key on ImageListLrg; reordering the SetKeyName calls or the stored image
    ''' stream shifts every icon.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents AdxWordTaskPanesManager1 As AddinExpress.WD.ADXWordTaskPanesManager
    ''' <summary>
    ''' It starts with Enabled = False and docked left, and its TaskPaneClassName
    ''' "CytaRo.paneDesigner" is the exact string AdxRibbonButton1_OnClick matches, so the two must
    ''' be changed together.
    ''' </summary>
    Friend WithEvents pnlpaneDesigner As AddinExpress.WD.ADXWordTaskPanesCollectionItem
    Friend WithEvents ImageListLrg As System.Windows.Forms.ImageList
    ''' <summary>
    ''' A Word-only menu holding one popup, whose two buttons are handled by
    ''' AdxCommandBarButton1_Click (designer form) and AdxCommandBarButton2_Click (about form).
    ''' </summary>
    Friend WithEvents CytaRo1 As AddinExpress.MSO.ADXMainMenu
    Friend WithEvents AdxCommandBarButton1 As AddinExpress.MSO.ADXCommandBarButton
    Friend WithEvents AdxCommandBarButton2 As AddinExpress.MSO.ADXCommandBarButton
    Friend WithEvents CytaRoPopup As AddinExpress.MSO.ADXCommandBarPopup
    Friend WithEvents adxOutlookEvents As AddinExpress.MSO.ADXOutlookAppEvents
    ''' <summary>
    ''' AdxCommandBar1 and its three buttons are set up with SupportedApps for Outlook rather than
    ''' Word; their handlers, like OutlookApp and GetEmailItem, only make sense when Outlook is the
    ''' host.
    ''' </summary>
    Friend WithEvents AdxCommandBar1 As AddinExpress.MSO.ADXCommandBar
    Friend WithEvents AdxAdxCmdopenDatabase As AddinExpress.MSO.ADXCommandBarButton
    Friend WithEvents AdxCmdAttachtoOpportunity As AddinExpress.MSO.ADXCommandBarButton
    Friend WithEvents AdxCmdABoutOutlook As AddinExpress.MSO.ADXCommandBarButton
    ''' <summary>
    ''' Every component built in InitializeComponent is passed this container as its owner, and
    ''' GetContainer creates it on demand if it is still Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Private Declare Sub InitCommonControls Lib "comctl32.dll" ()

 Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GallanexWordAddon))
        Me.AdxRibbonTab1 = New AddinExpress.MSO.ADXRibbonTab(Me.components)
        Me.AdxRibbonGroup1 = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.AdxRibbonButton1 = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.ImageListLrg = New System.Windows.Forms.ImageList(Me.components)
        Me.AdxRibbonButton4 = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.AdxWordTaskPanesManager1 = New AddinExpress.WD.ADXWordTaskPanesManager(Me.components)
        Me.pnlpaneDesigner = New AddinExpress.WD.ADXWordTaskPanesCollectionItem(Me.components)
        Me.CytaRo1 = New AddinExpress.MSO.ADXMainMenu(Me.components)
        Me.CytaRoPopup = New AddinExpress.MSO.ADXCommandBarPopup(Me.components)
        Me.AdxCommandBarButton1 = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        Me.AdxCommandBarButton2 = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        Me.adxOutlookEvents = New AddinExpress.MSO.ADXOutlookAppEvents(Me.components)
        Me.AdxCommandBar1 = New AddinExpress.MSO.ADXCommandBar(Me.components)
        Me.AdxAdxCmdopenDatabase = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        Me.AdxCmdAttachtoOpportunity = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        Me.AdxCmdABoutOutlook = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        '
        'AdxRibbonTab1
        '
        Me.AdxRibbonTab1.Caption = "Gallanex ACT!"
        Me.AdxRibbonTab1.Controls.Add(Me.AdxRibbonGroup1)
        Me.AdxRibbonTab1.Id = "adxRibbonTab_9f624a4fa98e40a58d6353b8e57f3e22"
        Me.AdxRibbonTab1.Ribbons = CType(1048579, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonGroup1
        '
        Me.AdxRibbonGroup1.Caption = "Impact Template"
        Me.AdxRibbonGroup1.Controls.Add(Me.AdxRibbonButton1)
        Me.AdxRibbonGroup1.Controls.Add(Me.AdxRibbonButton4)
        Me.AdxRibbonGroup1.Id = "adxRibbonGroup_3f73a927913640a19799c1e3310d02d9"
        Me.AdxRibbonGroup1.Image = 3
        Me.AdxRibbonGroup1.ImageList = Me.ImageList1
        Me.AdxRibbonGroup1.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonGroup1.Ribbons = CType(1048579, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButton1
        '
        Me.AdxRibbonButton1.Caption = "Designer"
        Me.AdxRibbonButton1.Id = "adxRibbonButton_4cc1af28585940c18568c59f6518f134"
        Me.AdxRibbonButton1.Image = 1
        Me.AdxRibbonButton1.ImageList = Me.ImageListLrg
        Me.AdxRibbonButton1.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButton1.Ribbons = CType(1048579, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButton1.Size = AddinExpress.MSO.ADXRibbonXControlSize.ADXLarge
        '
        'ImageListLrg
        '
        Me.ImageListLrg.ImageStream = CType(resources.GetObject("ImageListLrg.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListLrg.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListLrg.Images.SetKeyName(0, "wd_tb_help.png")
        Me.ImageListLrg.Images.SetKeyName(1, "wd_tb_TemplateDesigner.png")
        '
        'AdxRibbonButton4
        '
        Me.AdxRibbonButton4.Caption = "About"
        Me.AdxRibbonButton4.Id = "adxRibbonButton_4870dc71676e4cf39ba3f35a253232af"
        Me.AdxRibbonButton4.Image = 0
        Me.AdxRibbonButton4.ImageList = Me.ImageListLrg
        Me.AdxRibbonButton4.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButton4.Ribbons = CType(1048579, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButton4.Size = AddinExpress.MSO.ADXRibbonXControlSize.ADXLarge
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.DarkRed
        Me.ImageList1.Images.SetKeyName(0, "information.png")
        Me.ImageList1.Images.SetKeyName(1, "tb_ViewList.png")
        Me.ImageList1.Images.SetKeyName(2, "tb_wd_Fill_Block.png")
        Me.ImageList1.Images.SetKeyName(3, "tb_wd_Fill_field.png")
        Me.ImageList1.Images.SetKeyName(4, "tb_SidePanelLeft.png")
        '
        'AdxWordTaskPanesManager1
        '
        Me.AdxWordTaskPanesManager1.Items.Add(Me.pnlpaneDesigner)
        Me.AdxWordTaskPanesManager1.VisualStyle = AddinExpress.WD.ADXWordVisualStyle.RIBBON
        Me.AdxWordTaskPanesManager1.SetOwner(Me)
        '
        'pnlpaneDesigner
        '
        Me.pnlpaneDesigner.AllowedDropPositions = AddinExpress.WD.ADXWordAllowedDropPositions.wdTaskPaneDockPositionLeft Or AddinExpress.WD.ADXWordAllowedDropPositions.wdTaskPaneDockPositionRight
        Me.pnlpaneDesigner.AlwaysShowHeader = True
        Me.pnlpaneDesigner.CloseButton = True
        Me.pnlpaneDesigner.Enabled = False
        Me.pnlpaneDesigner.Position = AddinExpress.WD.ADXWordTaskPanePosition.wdTaskPaneDockPositionLeft
        Me.pnlpaneDesigner.TaskPaneClassName = "CytaRo.paneDesigner"
        Me.pnlpaneDesigner.UseOfficeThemeForBackground = True
        '
        'CytaRo1
        '
        Me.CytaRo1.CommandBarName = "Menu Bar"
        Me.CytaRo1.CommandBarTag = "5f4e53d3-62fe-4348-89c3-736421e030ab"
        Me.CytaRo1.Controls.Add(Me.CytaRoPopup)
        Me.CytaRo1.SupportedApp = AddinExpress.MSO.ADXOfficeHostApp.ohaWord
        Me.CytaRo1.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaWord
        Me.CytaRo1.UpdateCounter = 9
        '
        'CytaRoPopup
        '
        Me.CytaRoPopup.Caption = "Gallanex ACT!"
        Me.CytaRoPopup.Controls.Add(Me.AdxCommandBarButton1)
        Me.CytaRoPopup.Controls.Add(Me.AdxCommandBarButton2)
        Me.CytaRoPopup.ControlTag = "1e1a7249-3c63-4844-9af2-1017f207b118"
        Me.CytaRoPopup.OlExplorerItemTypes = AddinExpress.MSO.ADXOlExplorerItemTypes.oleiDefault
        Me.CytaRoPopup.OlInspectorItemTypes = AddinExpress.MSO.ADXOlInspectorItemTypes.oliiDefault
        Me.CytaRoPopup.UpdateCounter = 7
        '
        'AdxCommandBarButton1
        '
        Me.AdxCommandBarButton1.Caption = "Open Designer"
        Me.AdxCommandBarButton1.ControlTag = "b7a80657-f930-4039-a141-a868ac7d1c12"
        Me.AdxCommandBarButton1.Image = 4
        Me.AdxCommandBarButton1.ImageList = Me.ImageList1
        Me.AdxCommandBarButton1.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxCommandBarButton1.Style = AddinExpress.MSO.ADXMsoButtonStyle.adxMsoButtonIconAndWrapCaption
        Me.AdxCommandBarButton1.UpdateCounter = 12
        '
        'AdxCommandBarButton2
        '
        Me.AdxCommandBarButton2.Caption = "About Impact"
        Me.AdxCommandBarButton2.ControlTag = "cba94185-33d6-4da6-9a28-7f7d1c0e6a3e"
        Me.AdxCommandBarButton2.Image = 0
        Me.AdxCommandBarButton2.ImageList = Me.ImageList1
        Me.AdxCommandBarButton2.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxCommandBarButton2.Style = AddinExpress.MSO.ADXMsoButtonStyle.adxMsoButtonIconAndCaption
        Me.AdxCommandBarButton2.UpdateCounter = 6
        '
        'AdxCommandBar1
        '
        Me.AdxCommandBar1.CommandBarName = "Gallanex ACT! Toolbar"
        Me.AdxCommandBar1.CommandBarTag = "e960632c-1052-42b5-9dfa-cf56a98012a8"
        Me.AdxCommandBar1.Controls.Add(Me.AdxAdxCmdopenDatabase)
        Me.AdxCommandBar1.Controls.Add(Me.AdxCmdAttachtoOpportunity)
        Me.AdxCommandBar1.Controls.Add(Me.AdxCmdABoutOutlook)
        Me.AdxCommandBar1.Description = "Word Toolbar"
        Me.AdxCommandBar1.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaOutlook
        Me.AdxCommandBar1.UpdateCounter = 63
        Me.AdxCommandBar1.UseForRibbon = True
        '
        'AdxAdxCmdopenDatabase
        '
        Me.AdxAdxCmdopenDatabase.Caption = "Open Database..."
        Me.AdxAdxCmdopenDatabase.ControlTag = "f68da6a1-fb06-4617-8397-e63ff261c725"
        Me.AdxAdxCmdopenDatabase.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxAdxCmdopenDatabase.UpdateCounter = 8
        '
        'AdxCmdAttachtoOpportunity
        '
        Me.AdxCmdAttachtoOpportunity.Caption = "Attach to Opportunity"
        Me.AdxCmdAttachtoOpportunity.ControlTag = "55e7bb77-909c-4132-97c7-32efa6c131f3"
        Me.AdxCmdAttachtoOpportunity.DescriptionText = "Attach to Opportunity"
        Me.AdxCmdAttachtoOpportunity.Image = 0
        Me.AdxCmdAttachtoOpportunity.ImageList = Me.ImageList1
        Me.AdxCmdAttachtoOpportunity.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AdxCmdAttachtoOpportunity.Style = AddinExpress.MSO.ADXMsoButtonStyle.adxMsoButtonIconAndCaption
        Me.AdxCmdAttachtoOpportunity.TooltipText = "Attach to Opportunity"
        Me.AdxCmdAttachtoOpportunity.UpdateCounter = 46
        '
        'AdxCmdABoutOutlook
        '
        Me.AdxCmdABoutOutlook.Caption = "About Gallanex..."
        Me.AdxCmdABoutOutlook.ControlTag = "6f710630-48a4-4218-9e4c-a595e3acc9e8"
        Me.AdxCmdABoutOutlook.DescriptionText = "About Gallanex"
        Me.AdxCmdABoutOutlook.Image = 2
        Me.AdxCmdABoutOutlook.ImageList = Me.ImageList1
        Me.AdxCmdABoutOutlook.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AdxCmdABoutOutlook.Style = AddinExpress.MSO.ADXMsoButtonStyle.adxMsoButtonIconAndCaption
        Me.AdxCmdABoutOutlook.TooltipText = "About Gallanex"
        Me.AdxCmdABoutOutlook.UpdateCounter = 38
        '
        'GallanexWordAddon
        '
        Me.AddinName = "CytaRo"
        Me.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaWord

    End Sub

    ''' <summary>
    ''' The container is created on first use, so this never returns Nothing.
    ''' </summary>
    Public Overrides Function GetContainer() As System.ComponentModel.IContainer
        If components Is Nothing Then
            components = New System.ComponentModel.Container
        End If
        GetContainer = components
    End Function

    ''' <summary>
    ''' These are called on COM registration and unregistration, and they hand the type to Add-in
    ''' Express to register the add-in with the host.
    ''' </summary>
    <System.Runtime.InteropServices.ComRegisterFunctionAttribute()> _
    Public Shared Sub AddinRegister(ByVal t As Type)
        AddinExpress.MSO.ADXAddinModule.ADXRegister(t)
    End Sub

    <System.Runtime.InteropServices.ComUnregisterFunctionAttribute()> _
    Public Shared Sub AddinUnregister(ByVal t As Type)
        AddinExpress.MSO.ADXAddinModule.ADXUnregister(t)
    End Sub

    Public Overrides Sub UninstallControls()
        MyBase.UninstallControls()
    End Sub
#End Region

#Region " Add-in Express automatic code "

    ' Do not change the order of the constructor and the CurrentInstance property
    Public Sub New()
        MyBase.New()

        ' Visual styles must be enabled before InitializeComponent creates any controls, or those
        ' controls keep the unthemed look.
        System.Windows.Forms.Application.EnableVisualStyles()
        InitializeComponent()

        Try
            ' Preferences are kept under My Documents\Gallanex Impact V5\<application
            ' title>\PanePosition.v5.Config.xml. If this fails, a message is shown and the add-in
            ' still loads, but Preferences stays Nothing.
            Preferences = New PreferencesDataSet(System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V5\" & My.Application.Info.Title & "\", "PanePosition.v5.Config.xml")
        Catch Ex As Exception
            ' The error is only shown here, not passed to LogError.Write as the handlers do, and
            ' construction carries on.
            MessageBox.Show(Ex.Message, "Impact:New", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' This hides the base property so callers get the typed module. The cast throws if the running
    ''' module is not this class.
    ''' </summary>
    Public Shared Shadows ReadOnly Property CurrentInstance() As GallanexWordAddon
        Get
            Return CType(AddinExpress.MSO.ADXAddinModule.CurrentInstance, GallanexWordAddon)
        End Get
    End Property

    ''' <summary>
    ''' This is valid only when the host is Word; under any other host the cast throws.
    ''' </summary>
    Public ReadOnly Property WordApp() As Microsoft.Office.Interop.Word._Application
        Get
            Return CType(Me.HostApplication, Microsoft.Office.Interop.Word._Application)
        End Get
    End Property

    ''' <summary>
    ''' Uses the same cast as WordApp but to the Outlook application class, so under the Word host
    ''' this cast throws instead of returning Nothing.
    ''' </summary>
    Public ReadOnly Property OutlookApp() As Microsoft.Office.Interop.Outlook.ApplicationClass
        Get
            Return CType(Me.HostApplication, Microsoft.Office.Interop.Outlook.ApplicationClass)
        End Get
    End Property

    ''' <summary>
    ''' Opens the about form as a modal dialog; any error is written through LogError.Write under
    ''' this handler's name rather than being shown to the user.
    ''' </summary>
    Private Sub AdxRibbonButton4_OnClick(ByVal sender As Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean) Handles AdxRibbonButton4.OnClick
        Try
            Dim frm As frmAbout = New frmAbout()
            frm.ShowDialog()
        Catch ex As Exception
            LogError.Write(ex, "AdxRibbonButton4_OnClick")
        End Try
    End Sub

    ''' <summary>
    ''' The designer pane starts disabled, so the first click enables and shows it and the next
    ''' click disables it. Every other pane is disabled so only the designer can be active.
    ''' </summary>
    Private Sub AdxRibbonButton1_OnClick(ByVal sender As Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean) Handles AdxRibbonButton1.OnClick
        Try
            ' InitializeComponent adds only pnlpaneDesigner to Items, so the Else branch has no
            ' pane to disable unless more are added. ShowTaskPane is called on both toggles,
            ' including the one that has just disabled the pane.
            For Each pnl As ADXWordTaskPanesCollectionItem In AdxWordTaskPanesManager1.Items
                If pnl.TaskPaneClassName = "CytaRo.paneDesigner" Then
                    pnl.Enabled = Not pnl.Enabled
                    pnl.ShowTaskPane()
                Else
                    pnl.Enabled = False
                End If
            Next
        Catch Ex As Exception
            LogError.Write(Ex, "AdxRibbonButton1_OnClick")
        End Try
    End Sub

    ''' <summary>
    ''' It carries no Handles clause. When invoked, it enables and shows only the pane named
    ''' "CytaRo.paneSelectBlock" and disables all others; if no item has that name, every pane ends
    ''' up disabled and none is shown.
    ''' </summary>
    Private Sub AdxRibbonButton3_OnClick(ByVal sender As Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean)
        Try
            For Each pnl As ADXWordTaskPanesCollectionItem In AdxWordTaskPanesManager1.Items
                If pnl.TaskPaneClassName = "CytaRo.paneSelectBlock" Then
                    pnl.Enabled = True
                    pnl.ShowTaskPane()
                Else
                    pnl.Enabled = False
                End If
            Next
        Catch Ex As Exception
            LogError.Write(Ex, "AdxRibbonButton3_OnClick")
        End Try
    End Sub

    ''' <summary>
    ''' Works like AdxRibbonButton3_OnClick but for "CytaRo.paneSelectList", and has no Try block,
    ''' so any error goes straight back to the caller.
    ''' </summary>
    Private Sub AdxRibbonButton2_OnClick(ByVal sender As Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean)
        For Each pnl As ADXWordTaskPanesCollectionItem In AdxWordTaskPanesManager1.Items
            If pnl.TaskPaneClassName = "CytaRo.paneSelectList" Then
                pnl.Enabled = True
                pnl.ShowTaskPane()
            Else
                pnl.Enabled = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' It reads the selection through WordApp, so it throws under a non-Word host; AddField runs
    ''' the same table test inline rather than calling this function.
    ''' </summary>
    Public Function IsInsideTable() As Boolean
        ' Information returns an Object, so the result is compared with True instead of being used
        ' directly as a Boolean.
        If Me.WordApp.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdWithInTable) = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds a field code (ReturnValue) and a readable label (ReturnValue1) from the table and
    ''' column names. lMyRecord picks the MY: form and skips the list choice. Otherwise lChildData
    ''' chooses between the plain form and the CHILD_LINEITEM list form. lAddLabels types
    ''' "DisplayName:" and a tab before single fields only.
    ''' </summary>
    Public Sub AddField(ByVal lMyRecord As Boolean, ByVal RealName As String, ByVal DisplayName As String, ByVal TableName As String, ByVal lAddLabels As Boolean, ByVal AlwaysAddAsList As Boolean)
        ' Declared as Object so the Variables and Fields calls below are late-bound and resolved
        ' at run time against the host's document.
        Dim App, wdDoc As Object
        Try
            Try
                ' The document range is cut to end at the selection, so its last field is the
                ' nearest one before the cursor. If the selection sits in that field's result, the
                ' insert is refused. Any error in this check is swallowed and the insert goes
                ' ahead.
                Dim doc As Microsoft.Office.Interop.Word.Range = Me.WordApp.ActiveDocument.Application.Selection.Document.Content
                Dim rng As Microsoft.Office.Interop.Word.Range = Me.WordApp.Selection.Range
                doc.End = rng.End
                If doc.Fields.Count > 0 Then
                    ' Word field collections are 1-based, so with three fields before the cursor
                    ' doc.Fields(3) is the one closest to it.
                    Dim fld As Microsoft.Office.Interop.Word.Field = doc.Fields(doc.Fields.Count)
                    ' InRange is True only when the selection lies wholly inside the field's
                    ' result range, so a cursor after the field, or in its code rather than its
                    ' result, is let through.
                    If rng.InRange(fld.Result) Then
                        MessageBox.Show("You cannot add a field inside an existing field: " & fld.Result.Text, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                End If
            Catch ex As Exception

            End Try

            App = Me.HostApplication
            wdDoc = App.ActiveDocument

            If Not wdDoc Is Nothing Then

                ' Nothing is turned into an empty string so the ToUpper calls below cannot throw.
                ' The "DBO." test is case-sensitive, so "DBO.Orders" becomes "Orders" but
                ' "dbo.Orders" is kept as it is.
                If TableName Is Nothing Or TableName = String.Empty Then
                    ' Or evaluates both sides, but VB string comparison treats Nothing as equal to
                    ' String.Empty, so a Nothing TableName lands here without throwing. An empty
                    ' name still flows on and gives codes such as "[ACTFIELD].NAME".
                    TableName = String.Empty
                ElseIf TableName.StartsWith("DBO.") Then
                    TableName = TableName.Substring(4)

                End If

                ' True means the field is inserted as a repeating list. It stays False on the
                ' lMyRecord path, where no list form exists.
                Dim lChildData As Boolean = False
                Dim ReturnValue As String = Nothing
                Dim ReturnValue1 As String = Nothing

                If lMyRecord Then
                    ' For example, TableName "tbl_contact", RealName "name" and DisplayName "Name"
                    ' give "[ACTFIELD]MY:TBL_CONTACT.NAME" shown as "<MY:Name>".
                    ReturnValue = "[ACTFIELD]MY:" & TableName.ToUpper & "." & RealName.ToUpper
                    ReturnValue1 = "<MY:" & DisplayName & ">"
                Else

                    Dim lLineItem As Boolean = False
                    ' The length is checked on the upper-cased name but StartsWith checks the
                    ' original casing. For example, "CUST_CONTACT_X" counts as a line-item table
                    ' but "cust_contact_x" does not.
                    If TableName.ToUpper.Length > 11 Then
                        If TableName.StartsWith("CUST_CONTACT") Then
                            lLineItem = True

                        End If
                    End If

                    ' AlwaysAddAsList skips the prompt. Otherwise the user is asked only when the
                    ' cursor is inside a table, and the default answer is No.
                    If AlwaysAddAsList Then
                        lChildData = True

                    ElseIf Me.WordApp.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdWithInTable) = True Then
                        If MessageBox.Show("Add this field as a repeating list?", "add Field", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            lChildData = True
                        End If
                    End If

                    If lChildData Then
                        ' For example, TableName "Opportunity" and RealName "Amount" give
                        ' "[ACTFIELD]OBJ:CHILD_LINEITEM:CUST_OPPORTUNITY.AMOUNT".
                        ReturnValue = "[ACTFIELD]OBJ:CHILD_LINEITEM:CUST_" & TableName.ToUpper & "." & RealName.ToUpper
                        ' Contact, line-item and opportunity line-item tables show only the
                        ' display name. Any other table is shown qualified by its upper-cased
                        ' name.
                        If TableName.ToUpper = "TBL_CONTACT" Or lLineItem Then
                            ReturnValue1 = "<LIST:" & DisplayName & ">"
                        ElseIf TableName.ToUpper = "OBJ:OpportunityLineItem".ToUpper Then
                            ' Reached when TableName upper-cases to "OBJ:OPPORTUNITYLINEITEM".
                            ' Both sides are upper-cased, so this test ignores casing, unlike the
                            ' CUST_CONTACT test above.
                            ReturnValue1 = "<LIST:" & DisplayName & ">"
                        Else
                            ReturnValue1 = "<LIST:" & TableName.ToUpper & "." & DisplayName & ">"
                        End If

                    Else
                        ' For example, TableName "Orders", RealName "id" and DisplayName "Order
                        ' Id" give "[ACTFIELD]ORDERS.ID" with the label "<ORDERS.Order Id>", while
                        ' TableName "tbl_contact" gives the label "<Order Id>".
                        ReturnValue = "[ACTFIELD]" & TableName.ToUpper & "." & RealName.ToUpper
                        If TableName.ToUpper = "TBL_CONTACT" Or lLineItem Then
                            ReturnValue1 = "<" & DisplayName & ">"
                        ElseIf TableName.ToUpper = "OBJ:OpportunityLineItem".ToUpper Then
                            ReturnValue1 = "<" & DisplayName & ">"
                        Else
                            ReturnValue1 = "<" & TableName.ToUpper & "." & DisplayName & ">"
                        End If

                    End If

                End If
                Try

                    ' Any variable of the same name is deleted first, so adding the same field
                    ' twice replaces its label instead of failing. When no such variable exists
                    ' the lookup throws, and that error is ignored on purpose.
                    Try
                        Dim variableName As String = ReturnValue.ToString
                        wdDoc.Variables.Item(variableName).Delete()
                    Catch
                    End Try
                    Dim variableValue As String = ReturnValue1
                    ' The variable name is the field code and its value is the bracketed label,
                    ' for example "<LIST:Amount>", so the user sees a readable placeholder instead
                    ' of the code.
                    wdDoc.Variables.Add(ReturnValue.ToString, variableValue)

                    ' Focus goes back to the document window after the variable change, and
                    ' ReleaseComObject then frees the Window wrapper obtained from ActiveWindow;
                    ' hWnd holds a Word Window object, not a handle.
                    Dim hWnd As Microsoft.Office.Interop.Word.Window = Me.WordApp.ActiveWindow
                    hWnd.SetFocus()
                    If Not hWnd Is Nothing Then
                        System.Runtime.InteropServices.Marshal.ReleaseComObject(hWnd)
                    End If

                Catch

                End Try


                Try


                    ' Labels are typed only for single fields, never for lists. The label goes in
                    ' before the field, so it ends up in front of it.
                    If lAddLabels And lChildData = False Then
                        wdDoc.Application.Selection.TypeText(DisplayName & ":" & vbTab)
                    End If

                    Dim fldField As Object
                    Dim locFld As Object = 64
                    ' Passing Missing.Value as the last Fields.Add argument leaves that optional
                    ' parameter at Word's default; the insertion point is the selection range
                    ' given as the first argument.
                    Dim range As Object = System.Reflection.Missing.Value

                    ' The field's code text is ReturnValue, the same name as the document variable
                    ' stored above, so the two strings must stay identical. Update then refreshes
                    ' the field so it shows its result at once.
                    fldField = wdDoc.Fields.Add(wdDoc.Application.Selection.Range, locFld, ReturnValue, range)
                    fldField.Update()

                    Dim hWnd As Microsoft.Office.Interop.Word.Window = Me.WordApp.ActiveWindow
                    hWnd.SetFocus()
                    If Not hWnd Is Nothing Then
                        System.Runtime.InteropServices.Marshal.ReleaseComObject(hWnd)
                    End If

                Catch
                    ' If the insert fails, the method returns silently, but the document variable
                    ' added above stays in the document.
                    Return
                End Try

            End If

        Catch ex As Exception
            ' Only errors that escape the inner blocks reach this log; the early Return paths and
            ' the empty Catch blocks above finish without logging anything.
            LogError.Write(ex, "addField")
        End Try


    End Sub

    ''' <summary>
    ''' Runs the same field check and DBO. stripping as AddField, then always builds the CHILD_BLOCK
    ''' code. It never asks about lists, never types a label and never moves focus back to the
    ''' window. lMyRecord is accepted but not read.
    ''' </summary>
    Public Sub AddChildBlock(ByVal lMyRecord As Boolean, ByVal RealName As String, ByVal DisplayName As String, ByVal TableName As String)
        Dim App, wdDoc As Object
        Try
            Try
                Dim doc As Microsoft.Office.Interop.Word.Range = Me.WordApp.ActiveDocument.Application.Selection.Document.Content
                Dim rng As Microsoft.Office.Interop.Word.Range = Me.WordApp.Selection.Range
                doc.End = rng.End
                If doc.Fields.Count > 0 Then
                    Dim fld As Microsoft.Office.Interop.Word.Field = doc.Fields(doc.Fields.Count)
                    If rng.InRange(fld.Result) Then
                        MessageBox.Show("You cannot add a field block inside an existing field: " & fld.Result.Text, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                End If
            Catch ex As Exception

            End Try

            App = Me.HostApplication
            wdDoc = App.ActiveDocument

            If Not wdDoc Is Nothing Then

                If TableName Is Nothing Or TableName = String.Empty Then
                    TableName = String.Empty
                ElseIf TableName.StartsWith("DBO.") Then
                    TableName = TableName.Substring(4)

                End If

                ' For example, TableName "DBO.Orders" and RealName "Items" give
                ' "[ACTFIELD]OBJ:CHILD_BLOCK:ORDERS.ITEMS".
                Dim ReturnValue As String = "[ACTFIELD]OBJ:CHILD_BLOCK:" & TableName.ToUpper & "." & RealName.ToUpper
                Dim ReturnValue1 As String = "<CHILD_BL:" & TableName.ToUpper & "." & RealName.ToUpper & ">"


                Try


                    Try
                        Dim variableName As String = ReturnValue.ToString
                        wdDoc.Variables.Item(variableName).Delete()
                    Catch
                    End Try
                    ' Unlike AddField, the variable here holds the plain DisplayName, not a
                    ' bracketed label.
                    Dim variableValue As String = DisplayName
                    wdDoc.Variables.Add(ReturnValue.ToString, variableValue)


                Catch

                End Try


                Try

                    Dim fldField As Object
                    Dim locFld As Object = 64
                    Dim range As Object = System.Reflection.Missing.Value

                    ' Same insertion as in AddField: the field code text equals the variable name
                    ' stored just above, so the two strings must stay identical.
                    fldField = wdDoc.Fields.Add(wdDoc.Application.Selection.Range, locFld, ReturnValue, range)
                    fldField.Update()

                Catch
                    Return
                End Try


            End If

        Catch ex As Exception
            LogError.Write(ex, "addField")
        End Try
    End Sub



    ''' <summary>
    ''' The menu's about button opens the same modal frmAbout as the ribbon's About button.
    ''' </summary>
    Private Sub AdxCommandBarButton2_Click(ByVal sender As Object) Handles AdxCommandBarButton2.Click
        Try
            Dim frm As frmAbout = New frmAbout()
            frm.ShowDialog()
        Catch ex As Exception
            LogError.Write(ex, "AdxRibbonButton4_OnClick")
        End Try
    End Sub

    ''' <summary>
    ''' Show is modeless, so the designer form stays open while the user keeps editing; the Try
    ''' covers only constructing and showing the form, not anything the form does afterwards.
    ''' </summary>
    Private Sub AdxCommandBarButton1_Click(ByVal sender As Object) Handles AdxCommandBarButton1.Click
        Try
            Dim frm As New frmDesigner(WordApp)
            frm.Show()
        Catch ex As Exception
            LogError.Write(ex, "AdxCommandBarButton1_Click")
        End Try

    End Sub

    Private Sub AdxAdxCmdopenDatabase_Click(ByVal sender As Object) Handles AdxAdxCmdopenDatabase.Click
        Try
            Dim fDialog As New OpenFileDialog()
            fDialog.Title = "Open: ACT! Database"
            fDialog.AddExtension = False
            ' The first entry limits the dialog to .pad files, and the second lets the user pick
            ' any file.
            fDialog.Filter = "ACT Database Files|*.pad|All Files| *.*"
            If fDialog.ShowDialog = DialogResult.OK Then
                ' The dialog title is built from the file name alone, so "C:\Data\Sales.pad" gives
                ' "Log on to Sales".
                Dim frm As New frmLogin("Log on to " & System.IO.Path.GetFileNameWithoutExtension(fDialog.FileName))
                ' If the constructor could not create Preferences, the SetValue calls below throw
                ' and the error is logged, so nothing is saved.
                If frm.ShowDialog = DialogResult.OK Then
                    ' Values are stored only when the logon dialog returns OK, so cancelling keeps
                    ' the previous settings. The user name and password are encrypted before
                    ' storage, but the database path is stored as plain text.
                    Preferences.SetValue("PadFile", fDialog.FileName)
                    Preferences.SetValue("UserName", Module1.Pw.Encrypt(frm.txtuserName.Text))
                    Preferences.SetValue("Password", Module1.Pw.Encrypt(frm.txtPassword.Text))
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "AdxAdxCmdopenDatabase_Click")
        End Try
    End Sub

    Private Sub AdxCmdAttachtoOpportunity_Click(ByVal sender As Object) Handles AdxCmdAttachtoOpportunity.Click
        Try

        Catch ex As Exception
            LogError.Write(ex, "AdxCmdAttachtoOpportunity_Click")
        End Try
    End Sub

    Private Function LoginToACTDatabase(ByVal LastPadFile As String) As Boolean


        Try

        Catch ex As Exception
            LogError.Write(ex, "LoginToACTDatabase")
        End Try

    End Function

    ''' <summary>
    ''' The about button on the Outlook-configured command bar opens the same modal frmAbout as the
    ''' Word ribbon and menu.
    ''' </summary>
    Private Sub AdxCmdABoutOutlook_Click(ByVal sender As Object) Handles AdxCmdABoutOutlook.Click
        Try
            Dim frm As frmAbout = New frmAbout()
            frm.ShowDialog()
        Catch ex As Exception
            LogError.Write(ex, "AdxCmdABoutOutlook_Click")
        End Try


    End Sub

    ''' <summary>
    ''' Returns the current item of the inspector when an inspector window is active; otherwise it
    ''' returns the first selected explorer item, but only when that item is a MailItem. Any other
    ''' selection, or an empty one, gives Nothing. On an error it logs and returns Nothing. It calls
    ''' HostApplication late-bound, so it only works under Outlook.
    ''' </summary>
    Public Function GetEmailItem() As Object
        Dim inspector As Microsoft.Office.Interop.Outlook.Inspector = Nothing
        Try

            Dim OLItem As Object = Nothing
            inspector = CType(Me.HostApplication.ActiveInspector(), Microsoft.Office.Interop.Outlook.Inspector)
            ' And evaluates both operands. The TypeOf test requires the active window itself to be
            ' an inspector, so an open inspector behind a focused explorer is skipped in favour of
            ' the explorer selection.
            If inspector IsNot Nothing And TypeOf Me.HostApplication.ActiveWindow Is Microsoft.Office.Interop.Outlook.Inspector Then
                OLItem = inspector.CurrentItem
            Else
                Dim explorer As Microsoft.Office.Interop.Outlook.Explorer = CType(Me.HostApplication.ActiveExplorer(), Microsoft.Office.Interop.Outlook.Explorer)
                If Me.HostApplication.ActiveExplorer.Selection.Count > 0 Then

                    ' Outlook collections are 1-based, so Item(1) is the first selected item.
                    Dim Item As Object = Me.HostApplication.ActiveExplorer.Selection.Item(1)

                    If TypeOf Item Is Microsoft.Office.Interop.Outlook.MailItem Then
                        Dim oMailItem As Microsoft.Office.Interop.Outlook.MailItem = TryCast(Item, Microsoft.Office.Interop.Outlook.MailItem)
                        Return oMailItem

                    ElseIf TypeOf Item Is Microsoft.Office.Interop.Outlook.ContactItem Then
                        Dim oContactItem As Microsoft.Office.Interop.Outlook.ContactItem = TryCast(Item, Microsoft.Office.Interop.Outlook.ContactItem)

                    ElseIf TypeOf Item Is Microsoft.Office.Interop.Outlook.AppointmentItem Then
                        Dim oAppointmentItem As Microsoft.Office.Interop.Outlook.AppointmentItem = TryCast(Item, Microsoft.Office.Interop.Outlook.AppointmentItem)

                    ElseIf TypeOf Item Is Microsoft.Office.Interop.Outlook.TaskItem Then
                        Dim oTaskItem As Microsoft.Office.Interop.Outlook.TaskItem = TryCast(Item, Microsoft.Office.Interop.Outlook.TaskItem)

                    ElseIf TypeOf Item Is Microsoft.Office.Interop.Outlook.MeetingItem Then
                        Dim oMeetingItem As Microsoft.Office.Interop.Outlook.MeetingItem = TryCast(Item, Microsoft.Office.Interop.Outlook.MeetingItem)

                    End If

                End If

            End If

            Return OLItem
        Catch ex As Exception
            LogError.Write(ex, "GetEmailItem")
        Finally
            ' Finally runs on every path, including the early Return of a MailItem, so the
            ' inspector wrapper from ActiveInspector is always released once it has been obtained.
            If inspector IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(inspector)
            End If
        End Try
    End Function

#End Region
    ''' <summary>
    ''' Set once in the constructor and left Nothing if loading the preferences file failed;
    ''' AdxAdxCmdopenDatabase_Click writes the database path and encrypted credentials into it.
    ''' </summary>
    Private Preferences As PreferencesDataSet

End Class
