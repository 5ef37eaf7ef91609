' Event handlers and helpers for a plug-in inside the Act host application, sharing fields such as
' the sub-entities data set, the memory counters and the refresh timers with the rest of the
' partial class. Navigation bar clicks and menu URNs are split into a view name and caption and
' sent to ShowViewCustom, or to the built-in host view when the group is not a custom one. The
' memory toolbar path reads the host process working set, keeps the highest value seen as a
' baseline, paints a bar meter into two bitmaps and swaps in a new toolbar button, then re-arms a
' refresh timer. The PDF path takes the one selected history in the opportunity library grid,
' converts a DOC or DOCX to RTF through Word automation, converts that to PDF and files the PDF as
' a new attachment history on the current opportunity.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Forms
Imports Act.Framework.Memberships
Imports Act.Framework.Groups

Imports Act.Framework.Authentication
Imports Act.Framework.DataExchange

Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.ImportEngine.Classes

Imports System.Collections.Generic
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Hook

Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Toolkit.ToolkitObjects
Imports Act.Framework.Histories
Imports Janus.Windows.UI.CommandBars
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Infragistics.Shared
Imports Janus.Data
Imports System.Threading

Imports Gallanex.Common.Views
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx

Imports Gallanex.Common.Classes.Objects
Imports Infragistics.Win.UltraWinExplorerBar


Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

#If False Then ' A repeat of GALLANEX_URN_VIEW_NEW, built once from ImpactforACT.vb.
    Public Const GALLANEX_URN_VIEW_NEW As String = "act-ui://com.act/application/menu/view/CreateNewView"
#End If

    ''' <summary>
    ''' Groups whose Tag is an ObjectNamed are custom views and their tag value is compared with the
    ''' create-new-view URN; any other group belongs to the host and falls through to the built-in
    ''' view branch.
    ''' </summary>
    Private Sub ImpactNavBar_GroupClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs)
        Try
            If TypeOf e.Group.Tag Is ObjectNamed Then
                ' The create-new-view group is matched case-insensitively against
                ' GALLANEX_URN_VIEW_NEW. It runs the wizard instead of opening a view, then reloads
                ' the sub-entities data set so later views use what the wizard left behind.
                If e.Group.Tag.value.ToString.ToUpper = GALLANEX_URN_VIEW_NEW.ToUpper() Then
                    WelcomeWizard = New WelcomeWizard(HostApplication, HostFramework, odsSubEntities)
                    WelcomeWizard.showWizard(True)
                    odsSubEntities = Preferences.GetSubEntitiesDataSet(HostFramework)

                    OpenAbout("")
                Else
                    ' The group's Key is passed as the view name and the tag's Name as the
                    ' caption, so both must be set when a custom group is built.
                    ShowViewCustom(e.Group.Key, e.Group.Tag.Name)
                End If
            Else
                ' The host view is shown first so that CurrentViewName below reflects the view
                ' just opened, and only exact interface names are matched.
                ShowViewACT()

                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactDetailView",
                         "Act.UI.IContactListView"

                        Try
                            If 1 = 0 Then
                                If Gallanex.Common.Classes.ACTAPPFunctions.FindControlByName("usrNavigationGallanex", CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0)) Is Nothing Then

                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls("NavigationContentControl").Controls(0).Controls(1).BackColor = Color.Red
                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls("NavigationContentControl").Controls(0).Controls(1).Controls(0).Text = "XXXX"

                                    Dim aPanel = New usrNavigationGallanex(HostApplication, HostFramework)
                                    aPanel.Dock = DockStyle.Fill

                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0).Controls(1).Hide()
                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0).Controls(2).Hide()
                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0).Controls(3).Hide()
                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0).Controls(4).Hide()
                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0).Controls(5).Hide()
                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0).Controls(6).Hide()
                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0).Controls(7).Hide()
                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0).Controls(8).Hide()
                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0).Controls(9).Hide()
                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0).Controls(10).Hide()
                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0).Controls(11).Hide()
                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0).Controls(12).Hide()
                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0).Controls(0).Dock = DockStyle.Top

                                    ' ADD THE DROP DOWN
                                    CType(Me.UltraExplorerBar.Groups("Contacts").Container, Windows.Forms.Control).Controls()(1).Controls()(0).Controls.Add(aPanel)

                                End If
                            End If

                        Catch ex As Exception
                        End Try
                    Case "Act.UI.ICompanyListView"

                End Select

            End If
        Catch ex As Exception
            ' Errors are logged under the tag CustomViewsViewsNavBar_Click, not under this
            ' method's name, so log searches must use that tag.
            Gallanex.Common.Utilities.LogError.Write(ex, "CustomViewsViewsNavBar_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Runs the detail-view wiring in a fixed order: the rename flag is cleared, handlers on the
    ''' given control are removed, the picklist list field is replaced with a new empty ArrayList,
    ''' and only then are picklist controls collected and handlers added.
    ''' </summary>
    Private Sub AddButtonsContactDetailView(ByVal Control As Windows.Forms.Control)

        Try

            FirstTimeLoadRenameViews = False

            ContactUIManager.RemoveHandlerForDetailsView(Control)

            aNuPicklistControlRenameViews = New System.Collections.ArrayList
            ContactUIManager.NuPicklistControlsPopulate(Control)
            ContactUIManager.NuPicklistControlsAddHandler(HostApplication, HostFramework)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AddButtonHandlers")
        End Try

    End Sub

    ''' <summary>
    ''' Expects a URN of the form view-path:menu text, split on the last colon, so the menu text
    ''' itself must not contain a colon; a URN with no colon makes Substring(0, -1) throw, and the
    ''' error is logged.
    ''' </summary>
    Private Sub CustomMenuClick(ByVal ViewURN As String)
        Try
            Dim ViewName = ViewURN.Substring(0, ViewURN.LastIndexOf(":"))
            Dim NewMenuText = ViewURN.Substring(ViewURN.LastIndexOf(":") + 1)

            Dim uiCurrentView As Gallanex.Common.Views.usrViewGeneric = Nothing
            uiCurrentView = ShowViewCustom(ViewName, NewMenuText)

            If Not uiCurrentView Is Nothing Then
                ' The last path segment picks the action: for "app/views/Orders/new:Add order" the
                ' view name is "app/views/Orders/new", the caption "Add order", and the segment
                ' "NEW" calls SubItemNew; any other segment just opens the view.
                Select Case ViewName.Substring(ViewName.LastIndexOf("/") + 1).ToUpper
                    Case "NEW"
                        uiCurrentView.SubItemNew()
                    Case "MODIFY"
                        uiCurrentView.SubItemEdit()
                    Case "DELETE"
                        uiCurrentView.SubItemDelete()
                End Select
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CustomMenuClick")
        End Try

    End Sub
    ''' <summary>
    ''' The whole URN is the view name and the caption is the text after the last slash, so
    ''' "app/views/Projects" gives "Projects"; with no slash, LastIndexOf returns -1 and the caption
    ''' is the whole string.
    ''' </summary>
    Private Sub CustomViewsViewsMenu_Click(ByVal ViewURN As String)
        Try
            Dim ViewName = ViewURN
            Dim NewMenuText = ViewURN.Substring(ViewURN.LastIndexOf("/") + 1)

            ShowViewCustom(ViewName, NewMenuText)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CustomViewsViewsMenu_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Shared handler that reads SelectedIndex by late binding, so any sender with that member
    ''' works; a sender without it throws, and the error is logged rather than saving a value.
    ''' </summary>
    Public Shared Sub SaveActiveTabPage(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Preferences.SetValue("StartupRememberActiveTab", sender.SelectedIndex.ToString)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SaveActiveTabPage")
        End Try
    End Sub
    Private Sub ResetMemory_click(ByVal Text As String)
        Try
            RefreshMemory()
            ' Uses the same toolbar URN field that the refresh timer passes.
            UpdateToolBarItem(AMM_urn_ToolBar)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ResetMemory_click")
        End Try
    End Sub


    ''' <summary>
    ''' The timer turns itself off on its first tick, so it fires at most once each time it is
    ''' enabled.
    ''' </summary>
    Private Sub tmrRefreshMemory_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            tmrRefreshMemory.Enabled = False
        Catch ex As Exception
            GoTo exitsub
        End Try
exitsub:
    End Sub
    ''' <summary>
    ''' Errors are swallowed here so a failing refresh never escapes from a timer tick.
    ''' </summary>
    Private Sub tmrRefreshToolBar_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            UpdateToolBarItem(AMM_urn_ToolBar)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UpdateToolBarItem(ByVal urn As String)

        Try

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MMS:UpdateToolBarItem")
        End Try

    End Sub
    ''' <summary>
    ''' Memory meter painter, driven by the shared fields CurrentMemoryUsage, BaseLineMemoryUsage
    ''' and CurrentMemoryUsageString; it does work only while the MasterSwitch preference is exactly
    ''' "TRUE", and it rebuilds the button only when the displayed megabyte text changes.
    ''' </summary>
    Private Sub PaintMemoryToolbar(ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal Position As Integer, ByVal HasSeperator As Boolean)
        Try
            ' Takes the first process with the host's process name; if none is found, indexing (0)
            ' throws and the outer handler logs it.
            CurrentMemoryUsage = System.Diagnostics.Process.GetProcessesByName(ACTProcessName)(0).WorkingSet64

            ' The baseline only ever rises to the peak seen, so after this step the current value
            ' is never above it and the ratio used below is at most 1.
            If CurrentMemoryUsage > BaseLineMemoryUsage Then
                BaseLineMemoryUsage = CurrentMemoryUsage
            End If

            If PreferencesMemory.GetValue("MasterSwitch") = "TRUE" Then
                Dim _NewText As String = String.Empty
                ' Bytes are scaled to whole megabytes with grouping, for example 157,286,400 bytes
                ' gives "150 MB" and 1,258,291,200 bytes gives "1,200 MB".
                _NewText = Format(CurrentMemoryUsage / 1024 / 1024, "###,###") & " MB"

                Try
                    ' Comparing with the last painted text skips image drawing and button
                    ' replacement when the rounded value has not changed.
                    If _NewText <> CurrentMemoryUsageString Then
                        Dim Bigimage As Drawing.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Blank32.bmp")
                        Dim LittleImage As Drawing.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Blank16.bmp")

                        ' The current-to-peak ratio is scaled to 0..16 and rounded by the Integer
                        ' conversion; at 150 MB against a 200 MB peak, 0.75 * 16 gives y = 12,
                        ' which lights the bars for thresholds 3, 5, 7, 9 and 11 plus the base
                        ' bar.
                        Dim y As Integer = CurrentMemoryUsage / BaseLineMemoryUsage * 16

                        ' The 16-pixel image gets one-pixel bars every two rows, from row 14
                        ' (always drawn) up to the red row 0, which appears only at y = 16,
                        ' meaning usage is at its peak.
                        Dim g2 As Drawing.Graphics = Drawing.Graphics.FromImage(LittleImage)

                        If y > 15 Then
                            g2.DrawLine(Drawing.Pens.Red, 1, 0, 14, 0)
                        End If

                        If y > 13 Then
                            g2.DrawLine(Drawing.Pens.Yellow, 1, 2, 14, 2)
                        End If

                        If y > 11 Then
                            g2.DrawLine(Drawing.Pens.GreenYellow, 1, 4, 14, 4)
                        End If

                        If y > 9 Then
                            g2.DrawLine(Drawing.Pens.GreenYellow, 1, 6, 14, 6)
                        End If

                        If y > 7 Then
                            g2.DrawLine(Drawing.Pens.GreenYellow, 1, 8, 14, 8)
                        End If

                        If y > 5 Then
                            g2.DrawLine(Drawing.Pens.Lime, 1, 10, 14, 10)
                        End If

                        If y > 3 Then
                            g2.DrawLine(Drawing.Pens.Lime, 1, 12, 14, 12)
                        End If

                        g2.DrawLine(Drawing.Pens.Lime, 1, 14, 14, 14)
                        g2.Dispose()

                        ' The 32-pixel image uses the same thresholds with two-pixel bars at
                        ' doubled row positions, reaching x = 30.
                        Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(Bigimage)

                        If y > 15 Then
                            g.DrawLine(Drawing.Pens.Red, 1, 0, 30, 0)
                            g.DrawLine(Drawing.Pens.Red, 1, 1, 30, 1)
                        End If

                        If y > 13 Then
                            g.DrawLine(Drawing.Pens.Yellow, 1, 4, 30, 4)
                            g.DrawLine(Drawing.Pens.Yellow, 1, 5, 30, 5)
                        End If

                        If y > 11 Then
                            g.DrawLine(Drawing.Pens.GreenYellow, 1, 8, 30, 8)
                            g.DrawLine(Drawing.Pens.GreenYellow, 1, 9, 30, 9)
                        End If

                        If y > 9 Then
                            g.DrawLine(Drawing.Pens.GreenYellow, 1, 12, 30, 12)
                            g.DrawLine(Drawing.Pens.GreenYellow, 1, 13, 30, 13)
                        End If

                        If y > 7 Then
                            g.DrawLine(Drawing.Pens.GreenYellow, 1, 16, 30, 16)
                            g.DrawLine(Drawing.Pens.GreenYellow, 1, 17, 30, 17)
                        End If

                        If y > 5 Then
                            g.DrawLine(Drawing.Pens.Lime, 1, 20, 30, 20)
                            g.DrawLine(Drawing.Pens.Lime, 1, 21, 30, 21)
                        End If

                        If y > 3 Then
                            g.DrawLine(Drawing.Pens.Lime, 1, 24, 30, 24)
                            g.DrawLine(Drawing.Pens.Lime, 1, 25, 30, 25)
                        End If

                        g.DrawLine(Drawing.Pens.Lime, 1, 28, 30, 28)
                        g.DrawLine(Drawing.Pens.Lime, 1, 29, 30, 29)
                        g.Dispose()

                        CurrentMemoryUsageString = _NewText

                        Dim NewToolBarButton As Act.UI.Core.CommandBarButton

                        Try
                            NewToolBarButton = New Act.UI.Core.CommandBarButton(_NewText, _NewText, Nothing, urn, Bigimage, LittleImage)
                        Catch ex As Exception
                            ' The error passes to the handler below, which logs it; the text is
                            ' cleared so the same MB value is repainted, and the refresh timer is
                            ' still re-enabled.
                            CurrentMemoryUsageString = String.Empty
                            Bigimage.Dispose()
                            LittleImage.Dispose()
                            Throw
                        End Try

                        ' A display style value not listed here leaves the button's default style.
                        Select Case PreferencesMemory.GetValue("ToolBarDisplayStyle")
                            Case "Image And Text"
                                NewToolBarButton.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.ImageAndText
                            Case "Image Only"
                                NewToolBarButton.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.ImageOnly
                            Case "Text Only"
                                NewToolBarButton.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.TextOnly
                        End Select

                        ' The earlier item under the toolbar URN field is removed and the command
                        ' re-registered with Replace before the new button is added, so the
                        ' handler and button are set up fresh each repaint.
                        Gallanex.Common.Classes.ACTAPPFunctions.RemoveToolBarItem(AMM_urn_ToolBar, HostApplication)

                        HostApplication.RegisterCommand(urn, Handler, Act.UI.RegisterType.Replace)

                        ' The button goes only to command bars whose upper-cased name is exactly
                        ' "ACT! TOOLBAR"; the outer "TOOLBAR" test is implied by the inner one.
                        For Each aCommandbar As Act.UI.Core.CommandBar In HostApplication.Explorer.CommandBarCollection
                            If aCommandbar.Name.ToUpper.IndexOf("TOOLBAR") <> -1 Then
                                If aCommandbar.Name.ToUpper = "ACT! TOOLBAR" Then
                                    aCommandbar.ControlCollection.Add(NewToolBarButton)
                                End If
                            End If
                        Next

                    End If
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "MMS:AddToolBarItem:ParentMenu")
                End Try

                Try
                    ' Enabled is set before Interval, so if the preference value cannot convert to
                    ' a number the timer stays on with its previous interval and the error is
                    ' logged.
                    tmrRefreshToolBar.Enabled = True
                    tmrRefreshToolBar.Interval = PreferencesMemory.GetValue("ToolBarRefreshSpeed")
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "Application.RefreshToolBar.Enabled")
                End Try
            Else
                ' With the master switch off the refresh timer is stopped and the current button
                ' is left as it is.
                tmrRefreshToolBar.Enabled = False
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MMS:AddToolBarItem")
        End Try

    End Sub
    Private Sub RefreshMemory()

        Try

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshMemory: WaitForPendingFinalizers")
        End Try


    End Sub


    ''' <summary>
    ''' Finds the grid by walking from the current view to libraryTab, then previewSplitContainer,
    ''' then theGrid; if any of these is missing nothing happens and no message is shown.
    ''' </summary>
    Private Sub btnUIConvertToPDF_OLP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try


            ' The previous cursor is kept so it can be put back after the wait cursor, both at the
            ' end and on the Word failure path.
            Dim CursorsImpact As Windows.Forms.Cursor = Windows.Forms.Cursor.Current
            Windows.Forms.Cursor.Current = Cursors.WaitCursor


            Dim aControl As Control

            aControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("libraryTab", DirectCast(HostApplication.CurrentView, Control))

            If Not aControl Is Nothing Then
                aControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("previewSplitContainer", aControl)

                If Not aControl Is Nothing Then

                    Dim aControlGrid As Control = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("theGrid", aControl)


                    If Not aControlGrid Is Nothing Then
                        If CObj(aControlGrid).Rows.Selected.count = 1 Then


                            Dim strFileName As String


                            If PreferencesOpportunityList.GetValue("Opportunity.Documnet.FilePath") = String.Empty Then
                                PreferencesOpportunityList.SetValue("Opportunity.Documnet.FilePath", 5)
                            End If

                            Dim iPath As Integer

                            If 1 = 1 Then
                                iPath = Convert.ToInt32(PreferencesOpportunityList.GetValue("Opportunity.Documnet.FilePath"))
                            Else
                                iPath = CObj(aControlGrid).Rows.Selected(0).DataSource.row.itemArray.length - 2
                            End If

                            ' The selected row's data source must be a History; any other type
                            ' throws on the cast and the outer handler logs it.
                            With CType(CObj(aControlGrid).Rows.Selected(0).datasource, Act.Framework.Histories.History)
                                strFileName = .AttachmentFileName
                            End With

                            ' When the attachment file is not on disk the click does nothing
                            ' further and shows no message.
                            If System.IO.File.Exists(strFileName) Then

                                ' Extensions are matched case-insensitively through ToUpper; RTF
                                ' files skip Word and go straight to PDF conversion.
                                If strFileName.ToUpper.EndsWith(".DOC") Or _
                                   strFileName.ToUpper.EndsWith(".DOCX") Or _
                                   strFileName.ToUpper.EndsWith(".RTF") Then

                                    Dim objApplication As Object

                                    If strFileName.ToUpper.EndsWith(".DOC") Or _
                                     strFileName.ToUpper.EndsWith(".DOCX") Then

                                        ' Word is reached by late binding; a DOCX such as
                                        ' Quote.docx is saved as Quote.RTF in the temp folder, and
                                        ' strFileName is repointed to that RTF for the PDF step.
                                        objApplication = CreateObject("Word.Application")

                                        Try


                                            ' Word is made visible only when the error-display
                                            ' file exists, otherwise it runs unseen.
                                            If System.IO.File.Exists(Gallanex.Common.Utilities.LogError.DisplayErrorsFileName) Then
                                                objApplication.visible = True
                                            End If

                                            objApplication.Documents.Open(strFileName)

                                            strFileName = System.IO.Path.GetTempPath & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(strFileName) & ".RTF"

                                            objApplication.ActiveDocument.SaveAs(FileName:=strFileName, FileFormat:=6, LockComments:=False, Password:="", AddToRecentFiles:=True, WritePassword:="", ReadOnlyRecommended:=False, EmbedTrueTypeFonts:=False, SaveNativePictureFormat:=False, SaveFormsData:=False, SaveAsAOCELetter:=False) 'rtf

                                        Catch e1 As Exception
                                            ' On failure the cursor is restored and the method
                                            ' exits, but the Finally block still runs first,
                                            ' closing the document and quitting Word.
                                            Gallanex.Common.Utilities.LogError.Write(e1, "CreateObject=Word.Application")
                                            Windows.Forms.Cursor.Current = CursorsImpact
                                            Exit Sub

                                        Finally
                                            ' Close has its own Try because no document may be
                                            ' active when Open failed, and Quit must still run
                                            ' after it.
                                            Try : objApplication.ActiveDocument.Close(False) : Catch : End Try
                                            objApplication.Quit(Nothing)
                                            objApplication = Nothing
                                        End Try


                                    End If

                                    ' The PDF is written to the temp folder under the same base
                                    ' name, so Quote.RTF becomes Quote.PDF, and the returned path
                                    ' feeds the attachment.
                                    Dim strDocumentFullName As String = Gallanex.Common.DocEngine.Document.ConvertToPDF(strFileName, System.IO.Path.GetTempPath & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(strFileName) & ".PDF")
                                    Dim Attachment As Act.Framework.SupplementalFiles.Attachment = HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.History, strDocumentFullName, Gallanex.Common.Utilities.Computer.JustFileNameNoExt(strDocumentFullName) + ".PDF", False)

                                    Dim sDescription As String = "Document converted to PDF"


                                    ' A new attachment history is created on the current
                                    ' opportunity, timed now for both start and end, with the
                                    ' attachment file name, the fixed description and the user's
                                    ' own contact record ID passed twice.
                                    HostFramework.Histories.CreateHistory(Nothing, Nothing, Nothing, HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity), Guid.Empty, New HistoryType(SystemHistoryType.Attachment), False, Date.Now, Date.Now, Attachment.FileName, sDescription, Attachment, HostFramework.Contacts.GetMyRecord.ID, HostFramework.Contacts.GetMyRecord.ID)

                                Else

                                    MessageBox.Show("File must be in *.Doc, *.Docx or *.Rtf format to convert to PDF", "PDF Converter", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End If

                            End If
                        Else
                            ' Shown when zero or several rows are selected, since conversion needs
                            ' exactly one.
                            MessageBox.Show("Please select one document from the list below to convert into a PDF format.", "PDF Converter", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If

                    End If

                End If
            End If

            ' Reached on every path that does not throw or take the Word failure exit, including
            ' the silent ones above.
            Windows.Forms.Cursor.Current = CursorsImpact

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnUIConvertToPDF_OLP_Click")
        End Try
    End Sub




End Class
