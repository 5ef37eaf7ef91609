' Partial plugin class that handles custom view menu commands, remembers the active tab, paints a
' memory meter onto a toolbar button, converts a library document to PDF and files it as an
' opportunity history, and wires field-change handlers for the math functions. The memory meter
' shares CurrentMemoryUsage, BaseLineMemoryUsage and CurrentMemoryUsageString across calls, and
' tmrRefreshToolBar drives the periodic refresh. The PDF path walks the host's control tree to
' reach the library grid, uses Word to turn .DOC/.DOCX into RTF when needed, and then calls the
' conversion engine. For the math functions, Math_AttachEvents subscribes once per record kind,
' guarded by the UIMathEventLoaded flags, and each change handler then re-attaches
' Math_FieldChanged to the newly current record.
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Act.Framework
Imports Act.UI
Imports Act.UI.Core
Imports System.IO
Imports Gallanex.Common.Utilities

Partial Public Class ImpactforACT
    Implements IPlugin

#Region "Custom Triggers"
    Private Sub CustomMenuClick(ByVal ViewURN As String)
        Try
            ' The URN is split at its last colon. For "a/b/NEW:Orders", viewClass is "a/b/NEW" and
            ' viewName is "Orders". A URN with no colon makes Substring(0, -1) throw, which is
            ' logged below.
            Dim viewClass As String = ViewURN.Substring(0, ViewURN.LastIndexOf(":"))
            Dim viewName As String = ViewURN.Substring(ViewURN.LastIndexOf(":") + 1)
            Dim UIView As Views.usrViewGeneric = Nothing
            ' ShowViewCustom can return Nothing, and then no sub-item action is run.
            UIView = ShowViewCustom(viewClass, viewName)
            If UIView IsNot Nothing Then
                ' The mode is the last slash segment of viewClass, upper-cased, so "a/b/new" gives
                ' "NEW" and calls SubItemNew. Any other segment only opens the view.
                Dim viewMode As String = viewClass.Substring(viewClass.LastIndexOf("/") + 1).ToUpper
                Select Case viewMode
                    Case "NEW"
                        UIView.SubItemNew()
                    Case "MODIFY"
                        UIView.SubItemEdit()
                    Case "DELETE"
                        UIView.SubItemDelete()
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "CustomMenuClick")
        End Try
    End Sub

    Private Sub CustomViewsViewsMenu_Click(ByVal ViewURN As String)
        Try
            Dim viewClass As String = ViewURN
            ' The whole URN is passed as the view class, and the name is the text after the last
            ' slash. "x/y/Report" gives "Report", and a URN without a slash gives LastIndexOf -1 +
            ' 1 = 0, so the whole string becomes the name.
            Dim Name As String = ViewURN.Substring(ViewURN.LastIndexOf("/") + 1)
            ShowViewCustom(viewClass, Name)
        Catch ex As Exception
            LogError.Write(ex, "CustomViewsViewsMenu_Click")
        End Try
    End Sub
#End Region

#Region "Remember Tab Page"
    ''' <summary>
    ''' Shared, so it can be attached as a handler without an instance. sender is late-bound and
    ''' must expose SelectedIndex; any other sender throws and is logged.
    ''' </summary>
    Public Shared Sub SaveActiveTabPage(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The index is stored as a string under "StartupRememberActiveTab".
            Preferences.SetValue("StartupRememberActiveTab", sender.SelectedIndex.ToString)
        Catch ex As Exception
            LogError.Write(ex, "SaveActiveTabPage")
        End Try
    End Sub
#End Region

#Region "MultiMediaStatus"
    ''' <summary>
    ''' This event will be call when user click n clear memory from toolbar.
    ''' </summary>
    Private Sub ResetMemory_click(ByVal Text As String)
        Try
            ' Memory is refreshed before the toolbar item is updated, so the button reflects the
            ' state after the refresh.
            RefreshMemory()
            UpdateToolBarItem(AMM_urn_ToolBar)
        Catch ex As Exception
            LogError.Write(ex, "ResetMemory_click")
        End Try
    End Sub

    ''' <summary>
    ''' This timer will disable itself after every tick.
    ''' </summary>
    Private Sub tmrRefreshMemory_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Disabling on every tick makes this timer fire once per enable. Errors here are
            ' ignored silently.
            tmrRefreshMemory.Enabled = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tmrRefreshToolBar_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Runs at the interval that PaintMemoryToolbar reads from the "ToolBarRefreshSpeed"
            ' preference. Errors are swallowed, so a failing refresh never interrupts the timer.
            UpdateToolBarItem(AMM_urn_ToolBar)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UpdateToolBarItem(ByVal urn As String)
        Try
        Catch ex As Exception
            LogError.Write(ex, "MMS:UpdateToolBarItem")
        End Try
    End Sub

    ''' <summary>
    ''' This fucntion will repaint memory toolbar icon with current memory progress bar.
    ''' </summary>
    Private Sub PaintMemoryToolbar(ByVal urn As String, ByVal MenuText As String, ByVal Handler As CommandHandler, ByVal Position As Integer, ByVal HasSeperator As Boolean)
        ' The host process is read from the first process named ACTProcessName; if none exists,
        ' index 0 throws and the outer handler logs it. BaseLineMemoryUsage only ever rises, so it
        ' holds the peak working set seen so far and the meter shows current usage relative to
        ' that peak.
        Try
            'Get the current memory usage of the ACT! application
            CurrentMemoryUsage = System.Diagnostics.Process.GetProcessesByName(ACTProcessName)(0).WorkingSet64
            If CurrentMemoryUsage > BaseLineMemoryUsage Then
                BaseLineMemoryUsage = CurrentMemoryUsage
            End If
            ' The comparison with "TRUE" is exact and case-sensitive. Any other value stops the
            ' refresh timer in the Else branch.
            If PreferencesMemory.GetValue("MasterSwitch") = "TRUE" Then
                Dim LabelText As String = String.Empty
                ' Bytes become whole megabytes with thousands separators. For example, 524,288,000
                ' gives "500 MB" and 1,610,612,736 gives "1,536 MB".
                LabelText = Format((CurrentMemoryUsage / 1024 / 1024), "###,###") & " MB"

                Try
                    ' The bitmaps and button are rebuilt only when the displayed MB text changes,
                    ' so ticks at the same value cost only the process query.
                    If LabelText <> CurrentMemoryUsageString Then
                        Dim bmp As Image
                        bmp = Common.Utilities.Images.GetEmbeddedBitmap("Blank32.bmp")
                        Dim bmp16 As Image
                        bmp16 = Common.Utilities.Images.GetEmbeddedBitmap("Blank16.bmp")

                        Dim Percentage As Integer
                        ' Because the baseline is never below current usage, the ratio is at most
                        ' 1 and Percentage falls in 0..16. For example, 300 MB against a 400 MB
                        ' peak gives 0.75 * 16 = 12.
                        Percentage = (CurrentMemoryUsage / BaseLineMemoryUsage) * 16

                        'Graphics for the 16x16 bitmap
                        Dim g16 As Graphics = Graphics.FromImage(bmp16)

                        ' Each threshold adds one bar, from row 12 at >3 up to row 0 at >15, above
                        ' the bottom bar at row 14 that is always drawn. Percentage 12 lights rows
                        ' 4 through 14, six bars. Red appears only at 16, meaning usage is within
                        ' a few percent of the peak.
                        If Percentage > 15 Then
                            g16.DrawLine(Pens.Red, 1, 0, 14, 0)
                        End If
                        If Percentage > 13 Then
                            g16.DrawLine(Pens.Yellow, 1, 2, 14, 2)
                        End If
                        If Percentage > 11 Then
                            g16.DrawLine(Pens.GreenYellow, 1, 4, 14, 4)
                        End If
                        If Percentage > 9 Then
                            g16.DrawLine(Pens.GreenYellow, 1, 6, 14, 6)
                        End If
                        If Percentage > 7 Then
                            g16.DrawLine(Pens.GreenYellow, 1, 8, 14, 8)
                        End If
                        If Percentage > 5 Then
                            g16.DrawLine(Pens.Lime, 1, 10, 14, 10)
                        End If
                        If Percentage > 3 Then
                            g16.DrawLine(Pens.Lime, 1, 12, 14, 12)
                        End If
                        g16.DrawLine(Pens.Lime, 1, 14, 14, 14)
                        ' The Graphics object is released before the bitmap is handed to the
                        ' button.
                        g16.Dispose()

                        'Graphics for the 32x32 bitmap
                        Dim g As Graphics = Graphics.FromImage(bmp)

                        ' These use the same thresholds as the 16-pixel icon, with coordinates
                        ' doubled. Each bar is two pixels tall and bars sit four rows apart, from
                        ' rows 28-29 up to rows 0-1.
                        If Percentage > 15 Then
                            g.DrawLine(Pens.Red, 1, 0, 30, 0)
                            g.DrawLine(Pens.Red, 1, 1, 30, 1)
                        End If
                        If Percentage > 13 Then
                            g.DrawLine(Pens.Yellow, 1, 4, 30, 4)
                            g.DrawLine(Pens.Yellow, 1, 5, 30, 5)
                        End If
                        If Percentage > 11 Then
                            g.DrawLine(Pens.GreenYellow, 1, 8, 30, 8)
                            g.DrawLine(Pens.GreenYellow, 1, 9, 30, 9)
                        End If
                        If Percentage > 9 Then
                            g.DrawLine(Pens.GreenYellow, 1, 12, 30, 12)
                            g.DrawLine(Pens.GreenYellow, 1, 13, 30, 13)
                        End If
                        If Percentage > 7 Then
                            g.DrawLine(Pens.GreenYellow, 1, 16, 30, 16)
                            g.DrawLine(Pens.GreenYellow, 1, 17, 30, 17)
                        End If
                        If Percentage > 5 Then
                            g.DrawLine(Pens.Lime, 1, 20, 30, 20)
                            g.DrawLine(Pens.Lime, 1, 21, 30, 21)
                        End If
                        If Percentage > 3 Then
                            g.DrawLine(Pens.Lime, 1, 24, 30, 24)
                            g.DrawLine(Pens.Lime, 1, 25, 30, 25)
                        End If
                        g.DrawLine(Pens.Lime, 1, 28, 30, 28)
                        g.DrawLine(Pens.Lime, 1, 29, 30, 29)
                        g.Dispose()

                        ' The label is recorded before the button is built; if construction
                        ' fails below, it is cleared so the same MB value is repainted next time.
                        CurrentMemoryUsageString = LabelText

                        Dim cmdButton As CommandBarButton
                        Try
                            cmdButton = New Act.UI.Core.CommandBarButton(LabelText, LabelText, Nothing, urn, bmp, bmp16)
                        Catch ex As Exception
                            ' The error passes to the outer handler, which logs it; the refresh
                            ' timer is still re-enabled further down.
                            CurrentMemoryUsageString = String.Empty
                            bmp.Dispose()
                            bmp16.Dispose()
                            Throw
                        End Try
                        ' Only these three exact strings change the style. Any other value leaves
                        ' the button's default display style.
                        Select Case PreferencesMemory.GetValue("ToolBarDisplayStyle")
                            Case "Image And Text"
                                cmdButton.DisplayStyle = CommandBarControl.ItemDisplayStyle.ImageAndText
                            Case "Image Only"
                                cmdButton.DisplayStyle = CommandBarControl.ItemDisplayStyle.ImageOnly
                            Case "Text Only"
                                cmdButton.DisplayStyle = CommandBarControl.ItemDisplayStyle.TextOnly
                        End Select
                        ' The old item is removed before the command is registered and the new
                        ' button is added, so each repaint replaces the button instead of adding
                        ' another.
                        ACTAPPFunctions.RemoveToolBarItem(AMM_urn_ToolBar, HostApplication)
                        HostApplication.RegisterCommand(urn, Handler)
                        Dim _commandBarCollection As Act.UI.Core.CommandBarCollection = HostApplication.Explorer.CommandBarCollection
                        For Each CBar As Act.UI.Core.CommandBar In _commandBarCollection
                            ' The button is added only to bars whose upper-cased name is exactly
                            ' "ACT! TOOLBAR". Other toolbars are passed over.
                            If CBar.Name.ToUpper.IndexOf("TOOLBAR") <> -1 Then
                                If CBar.Name.ToUpper = "ACT! TOOLBAR" Then
                                    CBar.ControlCollection.Add(cmdButton)
                                End If
                            End If
                        Next CBar
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "MMS:AddToolBarItem:ParentMenu")
                End Try
                Try
                    ' This runs on every call with the switch on, even when nothing was repainted.
                    ' The preference string is converted implicitly to the interval, and a value
                    ' that cannot be used raises an error that is logged here without undoing the
                    ' painted button.
                    tmrRefreshToolBar.Enabled = True
                    tmrRefreshToolBar.Interval = PreferencesMemory.GetValue("ToolBarRefreshSpeed")
                Catch ex As Exception
                    LogError.Write(ex, "Application.RefreshToolBar.Enabled")
                End Try
            Else
                ' Turning the master switch off stops the periodic refresh. It is re-enabled only
                ' when this method runs again with the switch on.
                tmrRefreshToolBar.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "MMS:AddToolBarItem")
        End Try
    End Sub

    Private Sub RefreshMemory()
        Try
        Catch ex As Exception
            LogError.Write(ex, "RefreshMemory: WaitForPendingFinalizers")
        End Try

    End Sub
#End Region

#Region "Convert Document to PDF"
    Private Sub btnUIConvertToPDF_OLP_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            'Grab current mouse pointer
            Dim SavedCursor As Cursor
            SavedCursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            ' The grid is reached by name through libraryTab, then previewSplitContainer, then
            ' theGrid. If any link is missing, the click does nothing and shows no message.
            Dim libraryTab As Control = ACTAPPFunctions.FindControl("libraryTab", HostApplication.CurrentView)
            If libraryTab IsNot Nothing Then
                Dim previewSplitContainer As Control = ACTAPPFunctions.FindControl("previewSplitContainer", libraryTab)
                If previewSplitContainer IsNot Nothing Then
                    Dim theGrid As Control = ACTAPPFunctions.FindControl("theGrid", previewSplitContainer)
                    If theGrid IsNot Nothing Then
                        ' The grid is late-bound; exactly one selected row is required to proceed.
                        If CType(theGrid, Object).Rows.Selected.count = 1 Then
                            ' An empty setting is seeded with 5 so that Convert.ToInt32 on the
                            ' next line has a number to parse.
                            If PreferencesOpportunityList.GetValue("Opportunity.Documnet.FilePath") = String.Empty Then
                                PreferencesOpportunityList.SetValue("Opportunity.Documnet.FilePath", 5)
                            End If
                            Dim X As Integer = Convert.ToInt32(PreferencesOpportunityList.GetValue("Opportunity.Documnet.FilePath"))
                            Dim sourceFileName As String
                            ' The selected row's data source is treated as a History, and its
                            ' attachment path is the source. A path that does not exist ends the
                            ' click silently.
                            sourceFileName = CType(CType(theGrid, Object).Rows.Selected(0).datasource, Act.Framework.Histories.History).AttachmentFileName
                            If System.IO.File.Exists(sourceFileName) Then
                                ' Extension checks are case-insensitive through ToUpper. RTF files
                                ' skip the Word step and go straight to conversion.
                                If sourceFileName.ToUpper.EndsWith(".DOC") Or sourceFileName.ToUpper.EndsWith(".DOCX") Or sourceFileName.ToUpper.EndsWith(".RTF") Then
                                    If sourceFileName.ToUpper.EndsWith(".DOC") Or sourceFileName.ToUpper.EndsWith(".DOCX") Then
                                        Dim WrdApp As Object
                                        ' Word is started through late-bound COM. CreateObject
                                        ' sits outside the inner Try, so a failure to start Word
                                        ' is handled by the outer handler.
                                        WrdApp = CreateObject("Word.Application", "")
                                        Try
                                            ' The Word window is made visible only when the
                                            ' error-display file exists.
                                            If File.Exists(LogError.DisplayErrorsFileName) Then
                                                WrdApp.visible = True
                                            End If
                                            WrdApp.Documents.Open(sourceFileName)
                                            ' The source is redirected to an RTF copy in the temp
                                            ' folder with the same base name, so
                                            ' "C:\docs\Quote.docx" becomes "<temp>\Quote.RTF", and
                                            ' SaveAs writes to that name.
                                            sourceFileName = System.IO.Path.GetTempPath & Computer.JustFileNameNoExt(sourceFileName) & ".RTF"
                                            WrdApp.ActiveDocument.SaveAs(FileName:=sourceFileName, FileFormat:=6, LockComments:=False, Password:="", AddToRecentFiles:=True, WritePassword:="", ReadOnlyRecommended:=False, EmbedTrueTypeFonts:=False, SaveNativePictureFormat:=False, SaveFormsData:=False, SaveAsAOCELetter:=False)
                                        Catch ex As Exception
                                            ' On a Word failure the cursor is restored and the
                                            ' method exits. The Finally block still closes the
                                            ' document and quits Word first.
                                            LogError.Write(ex, "CreateObject=Word.Application")
                                            Cursor.Current = SavedCursor
                                            Exit Sub
                                        Finally
                                            Try
                                                ' Close is guarded because no document may be active
                                                ' if Open failed. Quit then still runs.
                                                WrdApp.ActiveDocument.Close(False)
                                            Catch ex As Exception
                                            End Try
                                            WrdApp.Quit(Nothing)
                                            WrdApp = Nothing
                                        End Try
                                    End If
                                    ' The PDF goes to the temp folder with the source base name,
                                    ' for example "<temp>\Quote.PDF".
                                    Dim targetFilePath As String = System.IO.Path.GetTempPath & Computer.JustFileNameNoExt(sourceFileName) & ".PDF"

                                    'Convert document to PDF and save it into attachment under history
                                    Dim TargetNewName As String = Gallanex.Common.DocEngine.Document.ConvertToPDF(sourceFileName, targetFilePath)

                                    'Create a backup of the document in the History with the PDF attached
                                    Dim backupAttachment As Act.Framework.SupplementalFiles.Attachment = Me.HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.File, TargetNewName, Gallanex.Common.Utilities.Computer.JustFileNameNoExt(TargetNewName) & ".PDF", False)
                                    ' The attachment is built from the path that ConvertToPDF
                                    ' returns and is named by its base name plus ".PDF". The
                                    ' history is tied to the current opportunity, carries that
                                    ' attachment, and uses the user's own contact record ID for
                                    ' both ID arguments.
                                    Me.HostFramework.Histories.CreateHistory(Nothing, Nothing, Nothing, HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity), Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Undefined), False, Date.Now, Date.Now, backupAttachment.FileName, "Document converted to PDF", backupAttachment, HostFramework.Contacts.GetMyRecord.ID, HostFramework.Contacts.GetMyRecord.ID)
                                Else
                                    ' Reached only when the file exists but has none of the three
                                    ' accepted extensions.
                                    MessageBox.Show("File must be in *.Doc, *.Docx or *.Rtf format to convert to PDF", "PDF Converter", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End If
                            End If
                        Else
                            ' Shown when no rows, or more than one row, are selected.
                            MessageBox.Show("Please select one document from the list below to convert into a PDF format.", "PDF Converter", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                End If
            End If
            ' The cursor is restored on the normal path. The outer Catch does not restore it.
            Cursor.Current = SavedCursor
        Catch ex As Exception
            LogError.Write(ex, "btnUIConvertToPDF_OLP_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the library grid's selected-rows collection when the whole control chain is found in
    ''' the current view, and otherwise returns Nothing. The method has no Try, so errors reach the
    ''' caller.
    ''' </summary>
    Private Function GetSelectedDocuments() As Object
        Dim libraryTab As Control = ACTAPPFunctions.FindControl("libraryTab", HostApplication.CurrentView)
        If libraryTab IsNot Nothing Then
            Dim previewSplitContainer As Control = ACTAPPFunctions.FindControl("previewSplitContainer", libraryTab)
            If previewSplitContainer IsNot Nothing Then
                Dim theGrid As Control = ACTAPPFunctions.FindControl("theGrid", previewSplitContainer)
                If theGrid IsNot Nothing Then
                    Return CType(theGrid, Object).Rows.Selected
                End If
            End If
        End If

        Dim contacts As Act.Framework.Contacts.ContactList = HostApplication.ApplicationState.CurrentContactList
        For Each contact As Object In contacts.TaggedEntities
        Next
        Return Nothing
    End Function
#End Region

#Region "Math Functions"

    ''' <summary>
    ''' Subscribes to the host's current-record-changed event for the active detail view. A flag is
    ''' set only when a current record exists, so a view opened without a record retries on the next
    ''' call, and repeated calls never add a second handler.
    ''' </summary>
    Private Sub Math_AttachEvents()
        Try
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    If Not UIMathEventLoadedContacts Then
                        If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                            UIMathEventLoadedContacts = True
                            AddHandler HostApplication.CurrentContactChanged, AddressOf Math_CurrentContactChanged
                            ' Only the contact branch wires the current record at once and
                            ' colorizes it. Companies, groups and opportunities get
                            ' Math_FieldChanged only after their first change event.
                            Math_CurrentContactChanged(Me, EventArgs.Empty)
                            Math_Colorize()
                        End If
                    End If
                Case "Act.UI.ICompanyDetailView"
                    If Not UIMathEventLoadedCompanies Then
                        If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                            UIMathEventLoadedCompanies = True
                            AddHandler HostApplication.CurrentCompanyChanged, AddressOf Math_CurrentCompanyChanged
                        End If
                    End If
                Case "Act.UI.IGroupDetailView"
                    If Not UIMathEventLoadedGroups Then
                        If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                            UIMathEventLoadedGroups = True
                            AddHandler HostApplication.CurrentGroupChanged, AddressOf Math_CurrentGroupChanged
                        End If
                    End If
                Case "Act.UI.IOpportunityDetailView"
                    If Not UIMathEventLoadedOpportunities Then
                        If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                            UIMathEventLoadedOpportunities = True
                            AddHandler HostApplication.CurrentOpportunityChanged, AddressOf Math_CurrentOpportunityChanged
                        End If
                    End If
            End Select
            ' The current view is refreshed for every view name, including names that match no
            ' case.
            HostApplication.RefreshView(HostApplication.CurrentViewName)
        Catch ex As Exception
            LogError.Write(ex, "MATH:AttachMathFunctionsEvents")
        End Try
    End Sub


    Private Sub Math_CurrentContactChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' RemoveHandler runs first so that repeated change events cannot stack duplicate
            ' Math_FieldChanged subscriptions on one record. If there is no current contact, the
            ' access throws and the error is logged.
            RemoveHandler HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Math_FieldChanged
            AddHandler HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Math_FieldChanged
        Catch ex As Exception
            LogError.Write(ex, "MATH:Application_CurrentContactChanged")
        End Try
    End Sub

    Private Sub Math_CurrentCompanyChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Same remove-then-add pattern for the current company's fields.
            RemoveHandler HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Math_FieldChanged
            AddHandler HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Math_FieldChanged
        Catch ex As Exception
            LogError.Write(ex, "MATH:Application_CurrentCompanyChanged")
        End Try
    End Sub

    Private Sub Math_CurrentGroupChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Same remove-then-add pattern for the current group's fields.
            RemoveHandler HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Math_FieldChanged
            AddHandler HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Math_FieldChanged
        Catch ex As Exception
            LogError.Write(ex, "MATH:Application_CurrentGroupChanged")
        End Try
    End Sub

    Private Sub Math_CurrentOpportunityChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Same remove-then-add pattern for the current opportunity's fields. A missing current
            ' opportunity throws and is logged.
            RemoveHandler HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Math_FieldChanged
            AddHandler HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Math_FieldChanged
        Catch ex As Exception
            LogError.Write(ex, "MATH:Application_CurrentOpportunityChanged")
        End Try
    End Sub
#End Region

End Class
