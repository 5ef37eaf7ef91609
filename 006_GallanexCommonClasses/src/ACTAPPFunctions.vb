' Provides shared helpers that drive the host CRM application's UI object model (Act.UI). They
' open a record layout in a designer shell once the layout file is found and its version is
' accepted. They run the define-fields dialog under an administrative database lock and navigate
' to contact, company, group and opportunity records. They also register, place, hide, rename and
' remove menu items, toolbar buttons and tool-strip items, and search control trees. The menu
' helpers work against the "Connected Menus" command bar and find a parent item by cutting a URN
' at its last slash through GetParentControlURN. A replacement item's URN is the original URN with
' a "GALLANEX:" prefix, and ReplaceMenuItem, RestoreMenuItem, RemoveMenuItem and RenameURN all
' rely on that prefix. The Find* functions walk a control tree depth first and return the first
' match, or Nothing.
Option Explicit On 

Imports Gallanex.Common
Imports System.IO
Imports System.Windows.Forms
Imports Act.UI
Imports Act.UI.Core
Imports System.Linq
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.UI.Designer

''' <summary>
''' Every member is Shared, so callers use the class without creating an instance, and no state is
''' kept between calls.
''' </summary>
Public Class ACTAPPFunctions
        

        '***************************************************************************
        '* Open the ACT! Designer with the currently active layout.
        '***************************************************************************
        Public Shared Function OpenImpactDesigner(ByRef HostApplication As Act.UI.ActApplication, ByVal HostTableName As ACTData.ACTTableName) As Boolean

            ' Resolves a layout file in three stages: the host's current layout for the record
            ' type, then the user's default layout in the workgroup layouts folder, then a file
            ' the user picks. The designer opens only when CheckActVersionNumber accepts that
            ' file. The result is True once the designer dialog has been shown, even if it then
            ' failed with a logged error. It is False when the version check rejects the file or
            ' when any outer step throws.
            Try

                ' For a table name outside the four cases below, sRecName stays CONTACT and
                ' sFileName stays empty. The first File.Exists check then fails, and the contact
                ' default-layout preference is used.
                Dim sRecName As String = "CONTACT"

                Dim sFileName As String = ""
                Dim sFilter As String = "Layout Files(*.cly)|*.cly"
                ' Each record type maps to its own host layout type, its upper-case preference
                ' segment and its file filter: contact .cly, company .aly, group .gly, opportunity
                ' .oly.
                Select Case HostTableName
                    Case ACTData.ACTTableName.TBL_CONTACT
                        sRecName = "CONTACT"
                        sFileName = HostApplication.UILayoutDesignerManager.GetCurrentLayout(Act.UI.LayoutDesigner.LayoutType.ContactLayout).fileName
                        sFilter = "Layout Files(*.cly)|*.cly"
                    Case ACTData.ACTTableName.TBL_COMPANY
                        sRecName = "COMPANY"
                        sFileName = HostApplication.UILayoutDesignerManager.GetCurrentLayout(Act.UI.LayoutDesigner.LayoutType.CompanyLayout).fileName
                        sFilter = "Layout Files(*.aly)|*.aly"
                    Case ACTData.ACTTableName.TBL_GROUP
                        sRecName = "GROUP"
                        sFileName = HostApplication.UILayoutDesignerManager.GetCurrentLayout(Act.UI.LayoutDesigner.LayoutType.GroupLayout).fileName
                        sFilter = "Layout Files(*.gly)|*.gly"
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                        sRecName = "OPPORTUNITY"
                        sFileName = HostApplication.UILayoutDesignerManager.GetCurrentLayout(Act.UI.LayoutDesigner.LayoutType.OpportunityLayout).fileName
                        sFilter = "Layout Files(*.oly)|*.oly"
                End Select

                ' The fallback path joins the workgroup path, "\layouts\" and the value of the
                ' user preference "/<RecName>/DEFAULTLAYOUT". For a group record the key read is
                ' "/GROUP/DEFAULTLAYOUT".
                If Not File.Exists(sFileName) Then
                    sFileName = HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path & "\layouts\" & HostApplication.ActFramework.Preferences.UserPreferences.GetStringValue("/" & sRecName & "/DEFAULTLAYOUT")
                End If

                ' The file dialog appears only when neither resolved path exists. If the user
                ' cancels, sFileName keeps the missing path, so CheckActVersionNumber fails to
                ' open it and the outer Catch logs the error and returns False.
                If Not File.Exists(sFileName) Then
                    Dim oOpenFileDialog As OpenFileDialog = New OpenFileDialog
                    oOpenFileDialog.Filter = sFilter
                    If oOpenFileDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        sFileName = oOpenFileDialog.FileName
                    End If
                End If

                ' A layout written for a host designer older than the accepted threshold is not
                ' opened. The method returns False without showing any message.
                If CheckActVersionNumber(sFileName) = True Then

                    ' The host application object fills both the owner argument and a later
                    ' argument of the DesignerShell constructor. The record name passed here is
                    ' the same upper-case value chosen above.
                    Dim ToolKitDesigner As Gallanex.UI.Designer.DesignerShell = New DesignerShell(sFileName, HostApplication, HostTableName, sRecName, HostApplication, HostApplication.ActFramework, Nothing, False, False)

                    ' The previous cursor is saved before the wait cursor is set. It is restored
                    ' after the inner Try, which both Catch blocks end without rethrowing, so a
                    ' failed ShowDialog still gets its cursor back.
                    Dim cPreviousCursor As Cursor = Cursor.Current
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    Try

                        ToolKitDesigner.ShowDialog(HostApplication)

                    Catch eF As IO.FileLoadException

                        ' Only a FileLoadException whose message begins with the 31-character text
                        ' "Could not load file or assembly" takes the repair path. Other load
                        ' failures are only logged.
                        If eF.Message.Substring(0, 31).ToString = "Could not load file or assembly" Then

                            Dim strAsmName As String = If(eF.FileName, "").Split(","c)(0).Trim()
                            ' The framework path is built from the runtime version string of the
                            ' assembly that defines the exception type. The plug-in path is the
                            ' same DLL name inside the host's Plugins folder under its startup
                            ' path.
                            Dim strsysFile As String = "C:\Windows\Microsoft.NET\Framework\" & eF.GetType().Assembly.ImageRuntimeVersion & "\" & strAsmName & ".dll"
                            Dim strnmssAPPdllFile As String = Windows.Forms.Application.StartupPath & "\Plugins\" & strAsmName & ".dll"

                            ' A copy is offered only when the framework copy exists and no copy is
                            ' yet in Plugins. Because of that existence check, File.Copy is not
                            ' asked to overwrite. After a successful copy the user is told to
                            ' restart the host.
                            If IO.File.Exists(strsysFile) = True Then
                                If IO.File.Exists(strnmssAPPdllFile) = False Then
                                    If MessageBox.Show("ERROR: Could not load file or assembly: " & eF.FileName & vbCr & "Microsoft framework files access was denied." & vbCr & vbCr & "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                                        IO.File.Copy(strsysFile, strnmssAPPdllFile)
                                        If IO.File.Exists(strnmssAPPdllFile) = True Then
                                            MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                        End If
                                    End If
                                End If
                            End If

                        Else
                            Gallanex.Common.Utilities.LogError.Write(eF, eF.Message)

                        End If
                    Catch ex As Exception
                        ' Other exceptions from the designer are only written to the log, so no
                        ' message box competes with an open UI form.
                        LogError.Write(ex, "ToolKitDesigner.ShowDialog")

                        'Do not show Message box when a UI form is open.
                    End Try
                    Cursor.Current = cPreviousCursor

                    ' True here means the designer was attempted. Errors raised inside ShowDialog
                    ' were already handled above and do not change the result.
                    Return True
                Else
                    Return False
                End If


            Catch ex As Exception
                LogError.Write(ex, "OpenImpactDesigner")
            End Try

            ' This is reached only after the outer Catch has logged an exception, so any failure
            ' in resolving the file, checking its version or building the shell gives False.
            Return False
        End Function

        ''' <summary>
        ''' Reads the whole layout file and looks for the text "Act.UI.Designer.Layout, Version=N",
        ''' trying the listed N values in order; the first match sets the version number. If none
        ''' matches, the number stays at the entry assembly's major version. The result is True only
        ''' when the number is 23 or more. For example, a layout naming Version=22 gives 22 and
        ''' False. A layout naming Version=24 matches no branch, so it passes only if the running
        ''' executable's major version is 23 or higher.
        ''' </summary>
        Public Shared Function CheckActVersionNumber(ByVal fileName As String) As Boolean
            Try
                ' An unreadable or missing file throws here. The Catch below hands the exception
                ' back to the caller, which is how OpenImpactDesigner ends up returning False for
                ' a cancelled file dialog.
                Dim sr As New System.IO.StreamReader(fileName)
                Dim strLayoutFileText As String = sr.ReadToEnd
                sr.Close()

                ' The entry assembly's major version is the fallback for a layout that names no
                ' listed designer version. This includes newer layouts, which then pass or fail
                ' with the running host.
                Dim intVersionNumber As Integer = System.Reflection.Assembly.GetEntryAssembly.GetName.Version.Major
                ' The checks cannot confuse one-digit and two-digit versions. Each pattern
                ' includes the text before the digits, so "Version=4" does not match a file naming
                ' "Version=14".
                If strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=4") Then
                    intVersionNumber = 4
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=5") Then
                    intVersionNumber = 5
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=6") Then
                    intVersionNumber = 6
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=7") Then
                    intVersionNumber = 7
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=8") Then
                    intVersionNumber = 8
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=9") Then
                    intVersionNumber = 8
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=10") Then
                    intVersionNumber = 10
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=11") Then
                    intVersionNumber = 11
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=12") Then
                    intVersionNumber = 12
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=13") Then
                    intVersionNumber = 13
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=14") Then
                    intVersionNumber = 14
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=15") Then
                    intVersionNumber = 15
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=16") Then
                    intVersionNumber = 16
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=17") Then
                    intVersionNumber = 17
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=18") Then
                    intVersionNumber = 18
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=19") Then
                    intVersionNumber = 19
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=20") Then
                    intVersionNumber = 20
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=21") Then
                    intVersionNumber = 21
                ElseIf strLayoutFileText.Contains("Act.UI.Designer.Layout, Version=22") Then
                    intVersionNumber = 22
                End If

                ' Threshold test: only a final number of 23 or above lets the designer open.
                If intVersionNumber >= 23 Then
                    Return True
                Else
                    Return False
                End If


            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '***************************************************************************
        '* Add New Field.
        '***************************************************************************
        Public Shared Sub AddField(ByRef HostApplication As Act.UI.ActApplication)

            ' Maps the host's current view name to a record type. Both the list view and the
            ' detail view of contacts, companies, groups and opportunities are recognised. Any
            ' other view name, including an empty one, falls back to Contact. The framework
            ' overload then shows the dialog for that type.
            Try
                Dim recordtype As Act.Framework.RecordType
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactListView", "Act.UI.IContactDetailView"
                        recordtype = Act.Framework.RecordType.Contact
                    Case "Act.UI.ICompanyListView", "Act.UI.ICompanyDetailView"
                        recordtype = Act.Framework.RecordType.Company
                    Case "Act.UI.IGroupListView", "Act.UI.IGroupDetailView"
                        recordtype = Act.Framework.RecordType.Group
                    Case "Act.UI.IOpportunityView", "Act.UI.IOpportunityDetailView"
                        recordtype = Act.Framework.RecordType.Opportunity
                    Case Else
                        recordtype = Act.Framework.RecordType.Contact
                End Select
                ' The host application's framework object is passed on, and everything from this
                ' point, including locking, runs in the other overload.
                AddField(HostApplication.ActFramework, recordtype)
            Catch ex As Exception
                LogError.Write(ex, "ACTAPPFunctions:AddField:HostApplication")
            End Try

        End Sub

        '***************************************************************************
        '* Add New Field.
        '***************************************************************************
        Public Shared Sub AddField(ByRef HostFrameWork As Object, ByVal recordtype As Act.Framework.RecordType)

            ' Notifications are suspended and the database is locked for administration before the
            ' define-fields dialog opens. The Finally then unlocks, resumes notifications and
            ' refreshes the field schema, so callers see fields added in the dialog. The inner Try
            ' starts only after both setup calls succeed. A failure in them is logged by the outer
            ' Catch without showing the dialog.
            Try
                Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                ' HostFrameWork is typed Object, so Database, LockDatabase and Fields are resolved
                ' by late binding at run time. An object without these members fails here and is
                ' logged.
                HostFrameWork.Database.LockDatabase(Act.Framework.DatabaseLockReason.Administrative)


                Try
                    ' The dialog opens in Custom mode for the chosen record type and runs modally,
                    ' so cleanup waits until the user closes it.
                    Dim DefineFieldsDialog As Act.UI.Database.DefineFieldsDialog = New Act.UI.Database.DefineFieldsDialog(HostFrameWork, Act.UI.Database.DefineFieldsDialogMode.Custom, recordtype)
                    DefineFieldsDialog.ShowDialog()

                Finally

                    ' Cleanup errors are caught here and dropped, so they never reach the outer
                    ' Catch or the caller. The steps run in order: unlock, resume notifications,
                    ' then refresh the schema.
                    Try
                        HostFrameWork.Database.UnlockDatabase()
                        Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                        HostFrameWork.Fields.RefreshSchema()

                    Catch ex As Exception

                    End Try
                End Try
            Catch ex As Exception
                LogError.Write(ex, "ACTAPPFunctions:AddField")
            End Try


        End Sub
        '***************************************************************************
        '* Show Contact.
        '***************************************************************************
        Public Shared Sub ShowContact(ByRef HostApplication As Object, ByRef HostFrameWork As Object, ContactGuid As Guid)
            ' Resolves the Guid to a contact through Contacts.GetContactByGuid and hands it to the
            ' record overload. If the lookup returns Nothing, that overload still runs its
            ' view-reset step but navigates nowhere.
            Try

                ShowContact(HostApplication, Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFrameWork, ContactGuid))

            Catch ex As Exception
                LogError.Write(ex, "ACTAPPFunctions:ShowContact_Guid")
            End Try
        End Sub
        '***************************************************************************
        '* Show Contact.
        '***************************************************************************
        Public Shared Sub ShowContact(ByRef HostApplication As Object, ByVal Contact As Act.Framework.Contacts.Contact)
            Try

                'need to revert back and show selected contact after save

                Try
                    ' The view reset runs when the active control's ToString starts with the
                    ' frmViewGeneric type name and the contact detail view is current. That
                    ' control is hidden and the home page shown before navigating. "And" evaluates
                    ' both conditions in every case. Each nested Try logs under its own tag, and a
                    ' failure there does not stop the navigation below.
                    If HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                        Try
                            If HostApplication.ActiveControl.Visible = True Then
                                Try
                                    HostApplication.ActiveControl.Visible = False
                                    HostApplication.UIResourceManager.ShowHomePage()

                                Catch ex As Exception
                                    LogError.Write(ex, "ACTAPPFunctions:ShowContact:HostApplication.ActiveControl3")
                                End Try

                            End If

                        Catch ex As Exception
                            LogError.Write(ex, "ACTAPPFunctions:ShowContact:HostApplication.ActiveControl2")

                        End Try
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "ACTAPPFunctions:ShowContact:HostApplication.ActiveControl")

                End Try

                ' A Nothing contact ends the method after the view reset, with nothing shown.
                ' Otherwise the host's contact manager displays the record.
                If Not Contact Is Nothing Then
                    HostApplication.UIContactManager.ShowContact(Contact)
                    Exit Sub
                Else
                    Exit Sub
                End If

            Catch ex As Exception
                LogError.Write(ex, "ACTAPPFunctions:ShowContact")
            End Try
        End Sub
        ''' <summary>
        ''' Shows a company after an optional view reset, making sure the company is in the host's
        ''' current company list first. Unlike ShowContact, the reset has no Try of its own, so a
        ''' failure there skips the navigation and is only logged.
        ''' </summary>
        Public Shared Sub ShowCompany(ByRef HostApplication As Act.UI.ActApplication, ByVal Company As Act.Framework.Companies.Company)
            Try
                Dim defaultCursor As System.Windows.Forms.Cursor = Cursor.Current
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' This uses the same rule as ShowContact: a frmViewGeneric control active in the
                ' company detail view is hidden and the home page shown.
                If (HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView") Then
                    Dim ctrl As Control = HostApplication.ActiveControl
                    If ctrl.Visible = True Then
                        ctrl.Visible = False
                        HostApplication.UIResourceManager.ShowHomePage()
                    End If
                End If

                ' If there is no current company list, or the target company is not in it, a
                ' lookup of all companies runs first. The host then has a list containing the
                ' record before ShowCompany is called.
                If HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then
                    'MUST HAVE THE STATE CONTROLED BY HOST APP
                    HostApplication.UILookupManager.LookupAllCompanies()
                Else
                    If Not HostApplication.ApplicationState.CurrentCompanyList.Contains(Company) Then
                        HostApplication.UILookupManager.LookupAllCompanies()
                    End If
                End If

                HostApplication.UICompanyManager.ShowCompany(Company)
                Cursor.Current = defaultCursor
            Catch ex As Exception
                LogError.Write(ex, "ACTAPPFunctions:ShowCompany")
            End Try
        End Sub
        ''' <summary>
        ''' Shows a group using the same steps as ShowCompany: wait cursor, optional reset of a
        ''' frmViewGeneric control in the group detail view, widening the group lookup when needed,
        ''' then navigation.
        ''' </summary>
        Public Shared Sub ShowGroup(ByRef HostApplication As Act.UI.ActApplication, ByVal Group As Act.Framework.Groups.Group)
            Try
                Dim defaultCursor As System.Windows.Forms.Cursor = Cursor.Current
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                If (HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And HostApplication.CurrentViewName = "Act.UI.IGroupDetailView") Then
                    Dim ctrl As Control = HostApplication.ActiveControl
                    If ctrl.Visible = True Then
                        ctrl.Visible = False
                        HostApplication.UIResourceManager.ShowHomePage()
                    End If
                End If
                ' The group list is replaced by a lookup of all groups when it is missing or lacks
                ' the target group, so ShowGroup finds the record in the current list.
                If HostApplication.ApplicationState.CurrentGroupList Is Nothing Then
                    'MUST HAVE THE STATE CONTROLED BY HOST APP
                    HostApplication.UILookupManager.LookupAllGroups()
                Else
                    If Not HostApplication.ApplicationState.CurrentGroupList.Contains(Group) Then
                        HostApplication.UILookupManager.LookupAllGroups()
                    End If
                End If

                HostApplication.UIGroupManager.ShowGroup(Group)
                Cursor.Current = defaultCursor
            Catch ex As Exception
                LogError.Write(ex, "ACTAPPFunctions:ShowGroup")
            End Try
        End Sub
        ''' <summary>
        ''' Shows an opportunity using the same steps as ShowCompany. It also stores the opportunity
        ''' as the host's current opportunity right before navigating.
        ''' </summary>
        Public Shared Sub ShowOpportunity(ByRef HostApplication As Act.UI.ActApplication, ByVal Opportunity As Act.Framework.Opportunities.Opportunity)
            Try
                Dim defaultCursor As System.Windows.Forms.Cursor = Cursor.Current
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                If (HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView") Then
                    Dim ctrl As Control = HostApplication.ActiveControl
                    If ctrl.Visible = True Then
                        ctrl.Visible = False
                        HostApplication.UIResourceManager.ShowHomePage()
                    End If
                End If

                ' If the current opportunity list is missing or lacks the target, a lookup of all
                ' opportunities runs first.
                If HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
                    'MUST HAVE THE STATE CONTROLED BY HOST APP
                    HostApplication.UILookupManager.LookupAllOpportunities()
                Else
                    If Not HostApplication.ApplicationState.CurrentOpportunities.Contains(Opportunity) Then
                        HostApplication.UILookupManager.LookupAllOpportunities()
                    End If
                End If
                Try
                    ' CurrentOpportunity is set before ShowOpportunity, so host state already
                    ' names the record when the opportunity manager displays it. Errors from
                    ' either call reach the outer Catch and are logged.
                    HostApplication.ApplicationState.CurrentOpportunity = Opportunity
                    HostApplication.UIOpportunityManager.ShowOpportunity(Opportunity)

                Catch ex As Exception
                    Throw ex
                End Try
                Cursor.Current = defaultCursor
            Catch ex As Exception
                LogError.Write(ex, "ACTAPPFunctions:ShowOpportunity")
            End Try
        End Sub

        ''' <summary>
        ''' Puts a command button on every bar named "ACT! TOOLBAR", in any letter case, after
        ''' removing any earlier button and command registered under the same URN. Calling it again
        ''' with the same URN therefore replaces the button instead of adding a second one.
        ''' </summary>
        Public Shared Sub AddBigEasyButton(ByVal urn As String, ByVal MenuText As String, ByVal MenuToolTip As String, ByVal Handler As Act.UI.CommandHandler, ByVal HostApplication As Act.UI.ActApplication, ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ico As System.Drawing.Icon)

            Try

                ' A Nothing host application ends the method with nothing registered or added.
                If Not HostApplication Is Nothing Then
                    RemoveBigEasyButton(urn, HostApplication)

                    ' The handler is registered before the button is built, so the URN is routed
                    ' to the handler even if construction below fails and the method exits early.
                    HostApplication.RegisterCommand(urn, Handler, RegisterType.MenuItem)
                    Dim menu As CommandBarButton
                    Try
                        ' An empty MenuText selects the ImageAndTextOnly style; any other text
                        ' selects ImageInMenu. A constructor exception ends the method without
                        ' logging.
                        menu = New CommandBarButton(MenuText, MenuToolTip, Nothing, urn, ico, IIf(MenuText = String.Empty, CommandBarControl.ItemDisplayStyle.ImageAndTextOnly, CommandBarControl.ItemDisplayStyle.ImageInMenu), HasSeperator)
                    Catch ex As Exception
                        Exit Sub
                    End Try
                    ' Bars are matched by their upper-cased name. The outer test for "TOOLBAR" is
                    ' true whenever the inner equality is, so the inner equality alone decides
                    ' where the button goes.
                    For Each bar As CommandBar In HostApplication.Explorer.CommandBarCollection
                        If bar.Name.ToUpper.IndexOf("TOOLBAR") <> -1 Then
                            If bar.Name.ToUpper = "ACT! TOOLBAR" Then
                                bar.ControlCollection.Add(menu)
                            End If
                        End If
                    Next

                Else
                    Exit Sub
                End If
            Catch ex As Exception
                LogError.Write(ex, "AddBigEasyButton")
            End Try

        End Sub
        ''' <summary>
        ''' Revokes the URN's command and then removes its control from every bar named "ACT!
        ''' TOOLBAR", in any letter case. A bar without that URN is skipped because Item returns
        ''' Nothing, and errors are only logged.
        ''' </summary>
        Public Shared Sub RemoveBigEasyButton(ByVal urn As String, ByVal HostApplication As Act.UI.ActApplication)
            Try

                HostApplication.RevokeCommand(urn)

                For Each bar As CommandBar In HostApplication.Explorer.CommandBarCollection
                    If bar.Name.ToUpper.IndexOf("TOOLBAR") <> -1 Then
                        If bar.Name.ToUpper = "ACT! TOOLBAR" Then
                            Dim CommandBarControl As CommandBarControl = bar.ControlCollection.Item(urn)
                            If CommandBarControl Is Nothing Then
                            Else
                                bar.ControlCollection.Remove(CommandBarControl)
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                LogError.Write(ex, "RemoveBigEasyButton")
            End Try
        End Sub

        ''' <summary>
        ''' Enables or disables the control with the given URN on the first "ACT! TOOLBAR" bar that
        ''' holds it, then stops searching. The command registration is left unchanged.
        ''' </summary>
        Public Shared Sub BigEasyButtonState(ByVal urn As String, ByVal HostApplication As Act.UI.ActApplication, ByVal isEnabled As Boolean)
            Try
                For Each bar As CommandBar In HostApplication.Explorer.CommandBarCollection
                    If bar.Name.ToUpper.IndexOf("TOOLBAR") <> -1 Then
                        If bar.Name.ToUpper = "ACT! TOOLBAR" Then
                            Dim CommandBarControl As CommandBarControl = bar.ControlCollection.Item(urn)
                            If CommandBarControl Is Nothing Then
                            Else
                                CommandBarControl.Enabled = isEnabled
                                Exit For
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                LogError.Write(ex, "StateBigEasyButton")
            End Try
        End Sub

        '***************************************************************************
        '* Add a submenu item to an existing menu item.
        '***************************************************************************
        Public Shared Sub AddSubMenuItem(ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication, ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ico As System.Drawing.Icon)
            ' No "Connected Menus" bar means no menu exists to attach to, so nothing is
            ' registered.
            If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            ' An item already under this URN is removed first, which also revokes its command, so
            ' repeated calls do not stack duplicates. These checks sit outside the Try, so their
            ' exceptions reach the caller.
            If MenuItemExists(urn, ACTAPP) Then
                RemoveMenuItem(urn, ACTAPP)
            End If
            Try
                Dim ParentMenu As CommandBarControl = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(GetParentControlURN(urn))
                ' MenuText is used for both the caption and the tooltip, and no icon is passed
                ' here; the icon is set below.
                Dim OptionMenu As New CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
                ACTAPP.RegisterCommand(urn, Handler, RegisterType.MenuItem)
                ' With an icon the item shows an image beside its text. Without one it is text
                ' only.
                If Not ico Is Nothing Then
                    OptionMenu.Icon = ico
                    OptionMenu.DisplayStyle = CommandBarControl.ItemDisplayStyle.ImageInMenu
                Else
                    OptionMenu.DisplayStyle = CommandBarControl.ItemDisplayStyle.TextOnly
                End If
                ' If the parent item is missing, the command stays registered but no item is
                ' placed. The new item is inserted at Position among the parent's subitems.
                If Not ParentMenu Is Nothing Then
                    OptionMenu.HasSeparator = HasSeperator
                    ParentMenu.AddSubItem(OptionMenu, Position)
                End If
            Catch ex As Exception
                LogError.Write(ex, "ACTAPPFunctions:AddSubMenuItem")
            End Try

        End Sub

        '***************************************************************************
        '* Add Menu Item.
        '***************************************************************************
        Public Shared Sub AddMenuItem(ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication, ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ico As System.Drawing.Icon)

            ' Same as AddSubMenuItem except for how Position is used. Zero appends the item to the
            ' end of the parent's subitems instead of inserting it at index zero.
            If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            ' Running the removal first keeps one item per URN. It also revokes the old command
            ' before the new handler is registered.
            If MenuItemExists(urn, ACTAPP) Then
                RemoveMenuItem(urn, ACTAPP)
            End If

            ' Failures in this overload are logged.
            Try

                ' The parent is found with GetParentControlURN, which throws for a URN without a
                ' slash. That exception is logged by the Catch below.
                Dim ParentMenu As CommandBarControl = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(GetParentControlURN(urn))
                Dim OptionMenu As New CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)

                ACTAPP.RegisterCommand(urn, Handler, RegisterType.MenuItem)

                If Not ico Is Nothing Then
                    OptionMenu.Icon = ico
                    OptionMenu.DisplayStyle = CommandBarControl.ItemDisplayStyle.ImageInMenu
                Else
                    OptionMenu.DisplayStyle = CommandBarControl.ItemDisplayStyle.TextOnly
                End If

                If Not ParentMenu Is Nothing Then
                    OptionMenu.HasSeparator = HasSeperator
                    ' Position 0 calls the one-argument AddSubItem, which appends. Any other value
                    ' is passed on as an insert index.
                    If Position = 0 Then
                        ParentMenu.AddSubItem(OptionMenu)
                    Else
                        ParentMenu.AddSubItem(OptionMenu, Position)
                    End If

                End If

            Catch ex As Exception
                LogError.Write(ex, "ACTAPPFunctions:AddMenuItem")
            End Try

        End Sub
        '***************************************************************************
        '* Add A menuItem to the Tools Menu.
        '***************************************************************************
        Public Shared Sub AddMenuItem(ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)

            ' Adds a text-only item under the URN's parent at a fixed place. It goes first when
            ' the parent has no subitems and second otherwise, right after the first existing
            ' entry. Every step is inside the Try, so a missing parent shows up as a logged error
            ' rather than reaching the caller.
            Try
                If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                    Exit Sub
                End If

                If MenuItemExists(urn, ACTAPP) Then
                    RemoveMenuItem(urn, ACTAPP)
                End If
                Dim ParentMenu As CommandBarControl = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(GetParentControlURN(urn))
                Dim OptionMenu As New CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
                OptionMenu.DisplayStyle = CommandBarControl.ItemDisplayStyle.TextOnly
                ACTAPP.RegisterCommand(urn, Handler, RegisterType.MenuItem)
                ' Indexes 0 and 1 are chosen by the current number of subitems. For example, a
                ' parent with five entries gets the new item at index 1.
                If ParentMenu.SubItems.Length = 0 Then
                    ParentMenu.AddSubItem(OptionMenu, 0)
                Else
                    ParentMenu.AddSubItem(OptionMenu, 1)
                End If
            Catch ex As Exception
                LogError.Write(ex, "ACTAPPFunctions:AddMenuItem")
            End Try

        End Sub

        ''' <summary>
        ''' True when the "Connected Menus" bar holds a control with exactly this URN, and False
        ''' when the bar is missing. Item returns Nothing for an absent URN. Errors are rethrown
        ''' wrapped in an exception whose message names this method.
        ''' </summary>
        Public Shared Function MenuItemExists(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication) As Boolean
            Try

                If Not ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                    Return Not ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(urn) Is Nothing
                Else
                    Return False
                End If
            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:MenuItemExists", ex)
            End Try
        End Function
        ''' <summary>
        ''' Returns the text before the last "/", so "a/b/c" gives "a/b". A URN with no slash makes
        ''' LastIndexOf return -1, Substring then throws, and the error is rethrown wrapped with
        ''' this method's name.
        ''' </summary>
        Public Shared Function GetParentControlURN(ByVal urn As String) As String
            Try
                Return urn.Substring(0, urn.LastIndexOf("/"))
            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:GetParentControlURN", ex)
            End Try
        End Function

        '***************************************************************************
        '* Hide a *non* Gallanex Menu Item. Assume this procedure is called only once.
        '***************************************************************************
        Public Shared Sub HideMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
            ' Hides the host item instead of removing it, so its control, position and command
            ' stay in place. ShowMenuItem or RestoreMenuItem can bring it back. A missing URN is
            ' ignored.
            Try
                If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                    Exit Sub
                End If
                Dim OptionMenu As CommandBarControl = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(urn)
                If Not OptionMenu Is Nothing Then
                    OptionMenu.IsVisible = False
                End If
            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:HideMenuItem", ex)
            End Try
        End Sub
        '***************************************************************************
        '* Show a *non* Gallanex Menu Item.
        '***************************************************************************
        Public Shared Sub ShowMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
            ' Mirror of HideMenuItem. Unlike HideMenuItem, errors here are dropped instead of
            ' rethrown.
            Try
                If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                    Exit Sub
                End If
                Dim OptionMenu As CommandBarControl = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(urn)
                If Not OptionMenu Is Nothing Then
                    OptionMenu.IsVisible = True
                End If
            Catch ex As Exception
            End Try
        End Sub
        ''' <summary>
        ''' Revokes the URN's command and removes its control from the parent item. The parent is
        ''' found by cutting the URN at its last slash. For a "GALLANEX:" URN, compared in any case,
        ''' the 9-character prefix is stripped first because the replacement sits under the original
        ''' item's parent. Every exception, including one from a URN shorter than nine characters,
        ''' is dropped.
        ''' </summary>
        Public Shared Sub RemoveMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
            Try
                If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                    Exit Sub
                End If
                ACTAPP.RevokeCommand(urn)
                Dim oCommandBarControl As CommandBarControl = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(urn)

                If Not oCommandBarControl Is Nothing Then
                    If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
                        ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(GetParentControlURN(urn.Substring(9))).RemoveSubItem(oCommandBarControl)
                    Else
                        ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(GetParentControlURN(urn)).RemoveSubItem(oCommandBarControl)
                    End If

                End If

            Catch ex As Exception

            End Try
        End Sub

        '***************************************************************************
        '* Add A menu to the Top of The Menu.
        '***************************************************************************
        Public Shared Sub AddMenuTop(ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication, ByVal ico As System.Drawing.Icon)

            ' Adds a top-level entry directly to the "Connected Menus" collection instead of under
            ' a parent item. No existing entry is removed first and no command is registered here.
            ' With an icon the entry shows image and text, otherwise text only.
            Try
                If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                    Exit Sub
                End If
                Dim MenuItem As New CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)

                If Not ico Is Nothing Then
                    MenuItem.DisplayStyle = CommandBarControl.ItemDisplayStyle.ImageInMenu
                    MenuItem.Icon = ico
                Else
                    MenuItem.DisplayStyle = CommandBarControl.ItemDisplayStyle.TextOnly
                End If

                ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Add(MenuItem)

            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:AddMenuTop", ex)
            End Try

        End Sub

        '***************************************************************************
        '* Remove A menu From the Top of The Menu.
        '***************************************************************************
        Public Shared Sub RemoveMenuTop(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)

            ' Removes an entry in two passes. The first pass takes a top-level entry out of the
            ' bar's collection and drops any error. The second looks the URN up again and, if it
            ' is still found, removes it from its parent's subitems, handling "GALLANEX:" the same
            ' way RemoveMenuItem does. This covers entries added by AddMenuTop and by the submenu
            ' helpers. All remaining errors are dropped.
            Try
                If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                    Exit Sub
                End If
                ACTAPP.RevokeCommand(urn)
                ' The result of Item is assigned to a CommandBarButton, so a control of another
                ' type here causes a cast error, and that error is swallowed by the outer Catch.
                Dim MenuItem As CommandBarButton = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(urn)
                Try
                    If Not MenuItem Is Nothing Then
                        ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Remove(MenuItem)
                    End If
                Catch ex As Exception

                End Try

                ACTAPP.RevokeCommand(urn)
                MenuItem = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(urn)
                If Not MenuItem Is Nothing Then
                    If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
                        ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(GetParentControlURN(urn.Substring(9))).RemoveSubItem(MenuItem)
                    Else
                        ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(GetParentControlURN(urn)).RemoveSubItem(MenuItem)
                    End If
                End If

            Catch ex As Exception
            End Try

        End Sub

        '***************************************************************************
        '* Monitor a Menu Item when I want to show it
        '*   hide it and re-show it.
        '***************************************************************************
        Public Shared Sub MonitorMenuItem(ByVal URN As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)

            ' Routes clicks on an existing host menu item to Handler by registering its URN.
            ' Nothing is registered when the item is absent. Repeated use with another handler
            ' relies on RegisterCommand's behaviour for a URN that is already registered.
            Try


                If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                    Exit Sub
                End If

                Dim OptionMenu As CommandBarControl = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(URN)
                If Not OptionMenu Is Nothing Then
                    ACTAPP.RegisterCommand(URN, Handler, RegisterType.MenuItem)
                End If

            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:MonitorMenuItem", ex)
            End Try

        End Sub

        '***************************************************************************
        '* UnMonitor a Menu Item.
        '***************************************************************************
        Public Shared Sub MonitorMenuItemRevoke(ByVal URN As String, ByVal ACTAPP As Act.UI.ActApplication)

            ' Undoes MonitorMenuItem by revoking the URN, but only while the menu item still
            ' exists. Errors are rethrown wrapped.
            Try

                If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                    Exit Sub
                End If
                Dim OptionMenu As CommandBarControl = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(URN)
                If Not OptionMenu Is Nothing Then
                    ACTAPP.RevokeCommand(URN)
                End If

            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:MonitorMenuItem", ex)
            End Try

        End Sub

        '***************************************************************************
        '* Replace Menu Item. Assume this procedure is called only once.
        '***************************************************************************
        Public Shared Sub ReplaceMenuItem(ByVal OldURN As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)
            ' Builds a copy of a host item under a "GALLANEX:" URN, copying its visual properties.
            ' The original is hidden and the copy inserted at the original's index in the same
            ' parent, with Handler registered for the new URN. Shortcut keys are carried over. A
            ' missing original does nothing.
            Try
                If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                    Exit Sub
                End If

                Dim OptionMenu As CommandBarControl = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(OldURN)
                If Not OptionMenu Is Nothing Then
                    ' If GetMenuPosition returns -1 because the URN is not found among the
                    ' parent's subitems, the copy goes in at index zero.
                    Dim Position As Integer = GetMenuPosition(OldURN, ACTAPP)
                    ' The replacement's URN is the old one prefixed with "GALLANEX:".
                    ' RestoreMenuItem and RenameURN look it up by this exact prefix.
                    Dim NewURN = "GALLANEX:" & OldURN
                    ' The constructor gets the original caption as its text and the chosen caption
                    ' as its tooltip. The assignments below then set Text to the chosen caption
                    ' and ToolTip back to the original tooltip. In VB, "= Nothing" is also true
                    ' for an empty string, so both Nothing and "" keep the original caption.
                    Dim NewOptionMenu As New CommandBarButton(OptionMenu.Text, IIf(MenuText = Nothing, OptionMenu.Text, MenuText), Nothing, NewURN, Nothing, Nothing)
                    NewOptionMenu.AllowCustomization = OptionMenu.AllowCustomization
                    NewOptionMenu.ControlAlignment = OptionMenu.ControlAlignment
                    NewOptionMenu.ControlType = OptionMenu.ControlType
                    NewOptionMenu.DisplayStyle = OptionMenu.DisplayStyle
                    NewOptionMenu.Enabled = OptionMenu.Enabled
                    NewOptionMenu.HasSeparator = OptionMenu.HasSeparator
                    NewOptionMenu.Icon = OptionMenu.Icon
                    NewOptionMenu.IsCollapsible = OptionMenu.IsCollapsible
                    NewOptionMenu.LargeImage = OptionMenu.LargeImage
                    NewOptionMenu.Parent = OptionMenu.Parent
                    NewOptionMenu.SmallImage = OptionMenu.SmallImage
                    NewOptionMenu.Text = IIf(MenuText = Nothing, OptionMenu.Text, MenuText)
                    NewOptionMenu.ToolTip = OptionMenu.ToolTip
                    ' The original is hidden before the copy is added, and it stays in place with
                    ' its command. That lets RestoreMenuItem make it visible again.
                    HideMenuItem(OldURN, ACTAPP)
                    Dim ParentMenu As CommandBarControl = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(GetParentControlURN(OldURN))
                    ACTAPP.RegisterCommand(NewURN, Handler, RegisterType.MenuItem)
                    If Position = -1 Then
                        ParentMenu.AddSubItem(NewOptionMenu, 0)
                    Else
                        ParentMenu.AddSubItem(NewOptionMenu, Position)
                    End If

                    ' Shortcut keys are copied after insertion, by looking the new control up by
                    ' its URN. Only counts of one, two or three are copied; an item with none, or
                    ' with more than three, gets no keys.
                    Select Case OptionMenu.ShortcutKeys.Length
                        Case 1
                            ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(NewURN).ShortcutKeys = New System.Windows.Forms.Keys() {OptionMenu.ShortcutKeys(0)}
                        Case 2
                            ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(NewURN).ShortcutKeys = New System.Windows.Forms.Keys() {OptionMenu.ShortcutKeys(0), OptionMenu.ShortcutKeys(1)}
                        Case 3
                            ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(NewURN).ShortcutKeys = New System.Windows.Forms.Keys() {OptionMenu.ShortcutKeys(0), OptionMenu.ShortcutKeys(1), OptionMenu.ShortcutKeys(2)}
                    End Select

                End If

            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:ReplaceMenuItem", ex)
            End Try

        End Sub

        '***************************************************************************
        '* Restore Replaced Menu Item. Assume this procedure is called only once.
        '***************************************************************************
        Public Shared Sub RestoreMenuItem(ByVal OldURN As String, ByVal ACTAPP As Act.UI.ActApplication)
            Try
                If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                    Exit Sub
                End If

                ' The original is made visible only if it still exists. The replacement is removed
                ' in either case.
                Dim OptionMenu As CommandBarControl = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(OldURN)
                If Not OptionMenu Is Nothing Then
                    OptionMenu.IsVisible = True
                End If
                ' The original is made visible again first. The GALLANEX: replacement and its
                ' command are then removed through RemoveMenuItem.
                Dim NewURN = "GALLANEX:" & OldURN
                RemoveMenuItem(NewURN, ACTAPP)

            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:RestoreMenuItem", ex)
            End Try

        End Sub

        '***************************************************************************
        '* Return the position of a menu item in the Add In menu.
        '***************************************************************************
        Public Shared Function GetMenuPosition(ByVal URN As String, ByVal ACTAPP As Act.UI.ActApplication) As Integer
            ' Returns the zero-based index of the URN among its parent's subitems, comparing each
            ' item's Command case-insensitively. It returns -1 when the bar is missing or no item
            ' matches. For example, subitems with commands [x, y, z] and URN "Y" give 1. There is
            ' no Try, so a missing parent item reaches the caller as an exception.
            If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                Return -1
            End If
            Dim Position As Integer = -1
            Dim Counter As Integer = 0
            For Each OptionMenu As CommandBarControl In ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(GetParentControlURN(URN)).SubItems
                If OptionMenu.Command.ToString.ToLower = URN.ToLower Then
                    Position = Counter
                    Exit For
                End If
                Counter = Counter + 1
            Next
            Return Position

        End Function
        ''' <summary>
        ''' Sets IsVisible on every command bar whose name matches toolbarName case-insensitively.
        ''' True shows the bar and False hides it. Errors are rethrown wrapped.
        ''' </summary>
        Public Shared Sub HideToolBar(ByVal toolbarName As String, ByVal visibleState As Boolean, ByVal ACTAPP As Act.UI.ActApplication)
            Try

                Dim ccbColl As Act.UI.Core.CommandBar
                For Each ccbColl In ACTAPP.Explorer.CommandBarCollection
                    If ccbColl.Name.ToUpper() = toolbarName.ToUpper Then
                        ccbColl.IsVisible = visibleState
                    End If
                Next

            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:RemoveToolBarItem", ex)
            End Try
        End Sub


        Public Shared Sub UpdateNavBarItem(ByVal urn As String, ByVal NavBarurn As String, ByVal ButtonText As String, cIcon As System.Drawing.Icon, ByVal ACTAPP As Act.UI.ActApplication)
            Try
                ' The caption gets a leading "&", which makes its first character the access key.
                ' The tooltip is the plain text. A missing bar or URN throws here and is caught
                ' below, so the nav bar is not touched.
                ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(urn).Text = "&" & ButtonText
                ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(urn).ToolTip = ButtonText

                ' navbarline starts as a plain Object and is replaced only when a control named
                ' "NavBar" is found under the host window. Without one, the late-bound Icon
                ' assignment below fails and the error is dropped, so the icon is not changed.
                Dim navbarline = New Object
                If Not FindControl("NavBar", ACTAPP) Is Nothing Then
                    ' The nav-bar entry is looked up among the expanded panel's subitems by
                    ' NavBarurn through late binding, so member names are checked only at run
                    ' time.
                    navbarline = CObj(FindControl("NavBar", ACTAPP)).ExpandedPanel.SubItems.Item(NavBarurn)
                End If
                If Not cIcon Is Nothing Then
                    ' The icon is set only when Gallanex.UI.Impact.v12.dll is absent from the
                    ' host's Plugins folder.
                    If Not File.Exists(Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.UI.Impact.v12.dll") Then
                        navbarline.Icon = cIcon

                    End If
                End If


            Catch ex As System.ArgumentOutOfRangeException

            Catch ex As System.Exception
            End Try
        End Sub

        ''' <summary>
        ''' Builds an image-and-text button and removes any control under this URN from every
        ''' toolbar-named bar, revoking its command. It registers Handler and adds the button to the
        ''' first bar whose upper-cased name equals ToolbarName. ToolbarName is compared without
        ''' upper-casing, so the caller must pass it in upper case. For example, "Act! Toolbar"
        ''' matches nothing and the button is not placed, while its command stays registered.
        ''' </summary>
        Public Shared Sub AddToolBarItem(ByVal ToolbarName As String, ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal InvImageLg As System.Drawing.Image, ByVal InvImageSm As System.Drawing.Image, ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ACTAPP As Act.UI.ActApplication)

            Try
                Dim mText As String = MenuText
                Dim optionMenu As New CommandBarButton(mText, mText, Nothing, urn, InvImageLg, InvImageSm)
                optionMenu.DisplayStyle = CommandBarControl.ItemDisplayStyle.ImageAndTextOnly

                ' Removal runs before registration so the revoke here does not undo the handler
                ' registered next.
                RemoveToolBarItem(urn, ACTAPP)

                ACTAPP.RegisterCommand(urn, Handler, RegisterType.MenuItem)

                For Each ccbColl As CommandBar In ACTAPP.Explorer.CommandBarCollection

                    If Not ccbColl.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then
                        If ccbColl.Name.ToUpper() = ToolbarName Then
                            ccbColl.ControlCollection.Add(optionMenu)
                            ' Visibility is switched off and back on right after the add, and
                            ' pending window messages are processed before the loop ends.
                            optionMenu.IsVisible = False
                            optionMenu.IsVisible = True
                            Windows.Forms.Application.DoEvents()
                            Exit For
                        End If
                    End If
                Next

            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:AddToolBarItem", ex)
            End Try

        End Sub

        '***************************************************************************
        '* Add A menu to the ToolBar.
        '***************************************************************************
        Public Shared Sub AddToolBarItem(ByVal sToolBarName As String, ByVal sURN As String, ByVal MenuText As String, ByVal ToolTipText As String, ByVal smBitMap16 As System.Drawing.Image, ByVal smBitMap32 As System.Drawing.Image, ByVal HostApplication As Act.UI.ActApplication, ByVal RemoveFirstIfExists As Boolean)
            ' Forwards with a display style value of 1; the overload below then sets Position to
            ' -1, which appends the button.
            AddToolBarItem(sToolBarName, sURN, MenuText, ToolTipText, smBitMap16, smBitMap32, HostApplication, RemoveFirstIfExists, 1)
        End Sub

        '***************************************************************************
        '* Add A menu to the ToolBar.
        '***************************************************************************
        Public Shared Sub AddToolBarItem(ByVal sToolBarName As String, ByVal sURN As String, ByVal MenuText As String, ByVal ToolTipText As String, ByVal smBitMap16 As System.Drawing.Image, ByVal smBitMap32 As System.Drawing.Image, ByVal HostApplication As Act.UI.ActApplication, ByVal RemoveFirstIfExists As Boolean, ByVal DisplayStyle As Integer)
            ' Forwards with Position -1, so the final overload adds the button at the end of the
            ' bar.
            AddToolBarItem(sToolBarName, sURN, MenuText, ToolTipText, smBitMap16, smBitMap32, HostApplication, RemoveFirstIfExists, DisplayStyle, -1)
        End Sub

        Public Shared Sub AddToolBarItem(ByVal sToolBarName As String, ByVal sURN As String, ByVal MenuText As String, ByVal ToolTipText As String, ByVal smBitMap16 As System.Drawing.Image, ByVal smBitMap32 As System.Drawing.Image, ByVal HostApplication As Act.UI.ActApplication, ByVal RemoveFirstIfExists As Boolean, ByVal DisplayStyle As Integer, ByVal Position As Integer)

            ' Places a button on the named bar without registering a command handler; callers
            ' register the URN themselves. A bar name not found ends the method. When
            ' RemoveFirstIfExists is set, any control under the URN is removed and its command
            ' revoked. Removal errors are logged on their own so the add can still run.
            Try

                If HostApplication.Explorer.CommandBarCollection.Item(sToolBarName) Is Nothing Then
                    Exit Sub
                End If
                ' Removal takes the button already on the bar under this URN. Any failure here is
                ' only logged, so the add below still runs.
                If RemoveFirstIfExists = True Then
                    If HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Contains(sURN) Then
                        Dim objCMDBarBtnr As CommandBarControl = HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Item(sURN)
                        HostApplication.RevokeCommand(sURN)
                        HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Remove(objCMDBarBtnr)
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "ACTAPPFunctions:AddToolBarItem:RemoveFirstIfExists")
            End Try

            Try

                ' If the URN is still on the bar, the method stops. So with RemoveFirstIfExists
                ' False, an existing button is kept as it is and not moved.
                If HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Contains(sURN) Then
                    Exit Sub
                End If

                ' smBitMap32 goes in the slot where the nine-parameter overload passes InvImageLg,
                ' and smBitMap16 where it passes InvImageSm. DisplayStyle is assigned straight
                ' from the integer argument.
                Dim objCMDBarBtn As CommandBarButton = New CommandBarButton(MenuText, ToolTipText, Nothing, sURN, smBitMap32, smBitMap16)
                objCMDBarBtn.DisplayStyle = DisplayStyle


                If Position = -1 Then
                    HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Add(objCMDBarBtn)
                Else

                    ' Rebuilds the bar order. The controls are copied to a list first so the
                    ' collection is not enumerated while it changes. Each copied control is then
                    ' moved to the end in turn, and the new button is appended just before the
                    ' control at zero-based index Position-1 is moved. Example with [A,B,C] and
                    ' Position 2: A moves, giving [B,C,A]; X is added and B moves, giving
                    ' [C,A,X,B]; C moves, giving [A,X,B,C]. So Position is one-based. A value of
                    ' 0, or one above the control count, matches no index and the button is not
                    ' added.
                    Dim Counter As Integer = 0
                    Dim ccbCollLIst As New ArrayList
                    For Each ccbItem As Object In HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection
                        ccbCollLIst.Add(ccbItem)
                    Next
                    For Each ccbItem As Object In ccbCollLIst


                        If Counter = Position - 1 Then
                            ' The Contains check on the button's Command guards against a second
                            ' insertion during the same pass.
                            If Not HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Contains(objCMDBarBtn.Command) Then
                                HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Add(objCMDBarBtn)
                            End If
                        End If
                        MoveToolBarItem(HostApplication.Explorer.CommandBarCollection.Item(sToolBarName), ccbItem)

                        Counter = Counter + 1
                    Next

                End If

            Catch ex As Exception
                LogError.Write(ex, "ACTAPPFunctions:AddToolBarItem")
            End Try

        End Sub
        Public Shared Sub AddToolBarItemForSplit(ByVal sToolBarName As String, ByVal sURNCore As String, ByVal smBitMap16 As System.Drawing.Image, ByVal smBitMap32 As System.Drawing.Image, ByVal HostApplication As Act.UI.ActApplication)
            ' Adds three image-only-in-menu buttons labelled Details, Split and List, with URNs
            ' built from sURNCore plus "_DetailsView", "_SplitView" and "_ListView". They go ahead
            ' of the bar's other controls. No command is registered here. If the Details URN is
            ' already on the bar, nothing is done. A bar name not found fails with a wrapped
            ' exception.
            Try

                Dim sURNCoreDetails As String = sURNCore & "_DetailsView"
                Dim sURNCoreSplit As String = sURNCore & "_SplitView"
                Dim sURNCoreList As String = sURNCore & "_ListView"

                If HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Contains(sURNCoreDetails) Then
                    Exit Sub
                End If


                Dim objCMDBarBtnDetail As CommandBarButton = New CommandBarButton("Details", "Details", Nothing, sURNCoreDetails, smBitMap32, smBitMap16)
                Dim objCMDBarBtnSplit As CommandBarButton = New CommandBarButton("Split", "Split", Nothing, sURNCoreSplit, smBitMap32, smBitMap16)
                Dim objCMDBarBtnList As CommandBarButton = New CommandBarButton("List", "List", Nothing, sURNCoreList, smBitMap32, smBitMap16)
                objCMDBarBtnDetail.DisplayStyle = CommandBarControl.ItemDisplayStyle.ImageInMenu
                objCMDBarBtnSplit.DisplayStyle = CommandBarControl.ItemDisplayStyle.ImageInMenu
                objCMDBarBtnList.DisplayStyle = CommandBarControl.ItemDisplayStyle.ImageInMenu

                Dim Counter As Integer = 0
                Dim ccbCollLIstSep As New ArrayList
                Dim ccbCollLIstReal As New ArrayList

                ' Every control whose late-bound command equals "DD" is left out of the list and
                ' is never moved. Example: [S(DD), A, B] gives the list [A, B]. The three buttons
                ' are added at the end, giving [S, A, B, D, Sp, L]. Moving A and then B to the end
                ' gives [S, D, Sp, L, A, B].
                For Each ccbItem As Object In HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection
                    If ccbItem.command = "DD" Then
                        'Separator Found
                    Else
                        If ccbItem.command = "DD" Then
                            'Do nothing                        
                        Else
                            ccbCollLIstSep.Add(ccbItem)
                        End If
                    End If
                Next

                For Each ccbItem As Object In ccbCollLIstSep
                    ' The buttons are added only on the first pass. A bar with no controls other
                    ' than "DD" gives an empty list, so the three buttons are not added at all.
                    If Counter = 0 Then
                        If Not HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Contains(objCMDBarBtnDetail.Command) Then
                            HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Add(objCMDBarBtnDetail)
                        End If

                        If Not HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Contains(objCMDBarBtnSplit.Command) Then
                            HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Add(objCMDBarBtnSplit)
                        End If

                        If Not HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Contains(objCMDBarBtnList.Command) Then
                            HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Add(objCMDBarBtnList)
                        End If
                    End If
                    MoveToolBarItem(HostApplication.Explorer.CommandBarCollection.Item(sToolBarName), ccbItem)

                    Counter += 1
                Next

            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:AddToolBarItemForSplit", ex)
            End Try

        End Sub
        Public Shared Sub AddToolStripButton(ByVal toolstrip As ToolStrip, ByVal toolstripButton As ToolStripButton, ByVal RemoveFirstIfExists As Boolean, ByVal Position As Integer)

            ' Same placement rules as the command-bar overload, applied to a WinForms ToolStrip.
            ' Contains compares item references, so RemoveFirstIfExists removes this exact button
            ' instance, and it is then added again in the requested place. Without that flag, a
            ' button already present is left where it is. Errors are rethrown wrapped.
            Try

                If RemoveFirstIfExists = True Then
                    If toolstrip.Items.Contains(toolstripButton) Then
                        toolstrip.Items.Remove(toolstripButton)
                    End If
                End If

                If toolstrip.Items.Contains(toolstripButton) Then
                    Exit Sub
                End If


                If Position = -1 Then
                    toolstrip.Items.Add(toolstripButton)
                Else

                    ' The ToolStrip version of the same rotation. Items are copied to a list and
                    ' each is moved to the end, with the button appended just before the item at
                    ' zero-based index Position-1. For [A,B,C] and Position 1 the result is
                    ' [X,A,B,C].
                    Dim Counter As Integer = 0
                    Dim ccbCollLIst As New ArrayList
                    For Each ccbItem As Object In toolstrip.Items
                        ccbCollLIst.Add(ccbItem)
                    Next
                    For Each ccbItem As Object In ccbCollLIst
                        If Counter = Position - 1 Then
                            If Not toolstrip.Items.Contains(toolstripButton) Then
                                toolstrip.Items.Add(toolstripButton)
                            End If
                        End If
                        MoveToolStripItem(toolstrip, ccbItem)

                        Counter = Counter + 1
                    Next

                End If

            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:AddToolBarItem", ex)

            End Try

        End Sub

        '***************************************************************************
        '* Add A menu to the ToolStrip.
        '***************************************************************************
        Public Shared Sub AddToolStripItem(ByVal toolstrip As ToolStrip, ByVal toolstripItem As ToolStripItem, ByVal RemoveFirstIfExists As Boolean, ByVal Position As Integer)

            ' Identical to AddToolStripButton but accepts any ToolStripItem, such as a drop-down
            ' or separator. It follows the same rules for RemoveFirstIfExists, Position -1 and
            ' one-based Position.
            Try

                If RemoveFirstIfExists = True Then
                    If toolstrip.Items.Contains(toolstripItem) Then
                        toolstrip.Items.Remove(toolstripItem)
                    End If
                End If

                If toolstrip.Items.Contains(toolstripItem) Then
                    Exit Sub
                End If


                If Position = -1 Then
                    toolstrip.Items.Add(toolstripItem)
                Else

                    Dim Counter As Integer = 0
                    Dim ccbCollLIst As New ArrayList
                    For Each ccbItem As Object In toolstrip.Items
                        ccbCollLIst.Add(ccbItem)
                    Next
                    For Each ccbItem As Object In ccbCollLIst
                        If Counter = Position - 1 Then
                            If Not toolstrip.Items.Contains(toolstripItem) Then
                                toolstrip.Items.Add(toolstripItem)
                            End If
                        End If
                        MoveToolStripItem(toolstrip, ccbItem)

                        Counter = Counter + 1
                    Next

                End If

            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:AddToolBarItem", ex)

            End Try

        End Sub

        ''' <summary>
        ''' Moves an item to the end of the strip by removing and re-adding it. Applied once to each
        ''' item of a copied list, it lets the callers above rebuild the order with a new item in
        ''' the middle.
        ''' </summary>
        Public Shared Sub MoveToolStripItem(ByVal toolstrip As ToolStrip, ByVal toolbarItem As Object)
            Try

                toolstrip.Items.Remove(toolbarItem)
                toolstrip.Items.Add(toolbarItem)
            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:MoveToolStripItem", ex)
            End Try
        End Sub
        ''' <summary>
        ''' The CommandBar version of MoveToolStripItem. It removes and re-adds a control so the
        ''' control ends up last in the bar's collection.
        ''' </summary>
        Public Shared Sub MoveToolBarItem(ByVal CommandBar As Act.UI.Core.CommandBar, ByVal Toolbar As Object)
            Try

                CommandBar.ControlCollection.Remove(Toolbar)
                CommandBar.ControlCollection.Add(Toolbar)
            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:MoveToolBarItem", ex)
            End Try
        End Sub

        ''' <summary>
        ''' Revokes the URN's command and then removes its control from every bar whose name
        ''' contains "TOOLBAR" in any letter case. Unlike RemoveBigEasyButton, it is not limited to
        ''' one bar name. Errors are rethrown wrapped.
        ''' </summary>
        Public Shared Sub RemoveToolBarItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)

            Try

                ACTAPP.RevokeCommand(urn)

                For Each ccbColl As CommandBar In ACTAPP.Explorer.CommandBarCollection

                    If Not ccbColl.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then


                        Dim ccb As CommandBarControl = ccbColl.ControlCollection.Item(urn)
                        If Not ccb Is Nothing Then
                            ccbColl.ControlCollection.Remove(ccb)
                        End If
                    End If

                Next

            Catch ex As Exception

                Throw New System.Exception("ACTAPPFunctions:RemoveToolBarItem", ex)
            End Try

        End Sub
        ''' <summary>
        ''' Hides every control on each toolbar whose upper-cased name equals ToolbarName; the
        ''' controls are not removed and their commands stay registered. ToolbarName must be passed
        ''' in upper case to match.
        ''' </summary>
        Public Shared Sub RemoveALLToolBarItems(ByVal ToolbarName As String, ByVal ACTAPP As Act.UI.ActApplication)

            Try


                For Each ccbColl As Core.CommandBar In ACTAPP.Explorer.CommandBarCollection

                    If Not ccbColl.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then
                        If ccbColl.Name.ToUpper = ToolbarName Then
                            For Each item As CommandBarControl In ccbColl.ControlCollection
                                item.IsVisible = False
                            Next

                        End If
                    End If
                Next

            Catch ex As Exception
                Throw New System.Exception("ACTAPPFunctions:RemoveALLToolBarItems", ex)
            End Try

        End Sub
        ''' <summary>
        ''' Returns the first control on the matching toolbar whose Command equals CommnandBarName,
        ''' or Nothing if there is none. The command comparison is case-sensitive, while the bar
        ''' name must be given in upper case. Errors are rethrown as ACTCustomException carrying the
        ''' original message only.
        ''' </summary>
        Public Shared Function GetToolBarinACT(ByVal ToolbarName As String, ByVal CommnandBarName As String, ByVal ACTAPP As Act.UI.ActApplication) As Act.UI.Core.CommandBarControl
            Try
                For Each ccbColl As CommandBar In ACTAPP.Explorer.CommandBarCollection
                    If Not ccbColl.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then
                        If ccbColl.Name.ToUpper = ToolbarName Then
                            For Each ccb As CommandBarControl In ccbColl.ControlCollection
                                If ccb.Command = CommnandBarName Then
                                    Return ccb
                                End If
                            Next
                        End If
                    End If
                Next
            Catch ex As Exception
                Throw New ACTCustomException("GetToolBarinACT: " & ex.Message)
            End Try

            Return Nothing

        End Function

    ''' <summary>
    ''' Disposes each direct child whose upper-cased ToString starts with ControlName. ControlName
    ''' must therefore be upper case to match, and nested controls are not searched. The function
    ''' returns Nothing whenever it does not throw.
    ''' </summary>
    Public Shared Function RemoveControl(ByVal ControlName As String, ByVal CurrentControl As System.Windows.Forms.Control) As System.Windows.Forms.Control
        Try
            For Each ctlControl As System.Windows.Forms.Control In CurrentControl.Controls
                If ctlControl.ToString.ToUpper.StartsWith(ControlName) Then
                    ctlControl.Dispose()
                End If

            Next
        Catch ex As Exception
            Throw New ACTCustomException("RemoveControl: " & ex.Message)
        End Try
        Return Nothing
    End Function
        ''' <summary>
        ''' Depth-first, pre-order search of the control tree, comparing each control's full
        ''' ToString text with type case-insensitively. A child's subtree is searched before its
        ''' next sibling. The first match is returned, or Nothing.
        ''' </summary>
        Public Shared Function FindControlByToType(ByVal type As String, ByVal CurrentControl As System.Windows.Forms.Control) As System.Windows.Forms.Control
            Try
                For Each ctlControl As System.Windows.Forms.Control In CurrentControl.Controls

                    If ctlControl.ToString.ToUpper = type.ToUpper Then
                        Return ctlControl
                    End If

                    ctlControl = FindControlByToType(type, ctlControl)
                    If Not ctlControl Is Nothing Then
                        Return ctlControl
                    End If
                Next
            Catch ex As Exception
                Throw New ACTCustomException("FindControlbyType: " & ex.Message)
            End Try
            Return Nothing
        End Function
        ''' <summary>
        ''' Works the same way as FindControlByToType, with the same comparison and search order.
        ''' </summary>
        Public Shared Function FindControlByToString(ByVal ControlType As String, ByVal CurrentControl As System.Windows.Forms.Control) As System.Windows.Forms.Control
            Try
                For Each ctlControl As System.Windows.Forms.Control In CurrentControl.Controls

                    If ctlControl.ToString.ToUpper = ControlType.ToUpper Then
                        Return ctlControl
                    End If

                    ctlControl = FindControlByToString(ControlType, ctlControl)
                    If Not ctlControl Is Nothing Then
                        Return ctlControl
                    End If
                Next
            Catch ex As Exception
                Throw New ACTCustomException("FindControlbyType: " & ex.Message)
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Depth-first search by control Name, ignoring case. A Nothing root gives Nothing.
        ''' UpdateNavBarItem and RenameTABS call it with the host application as the root to find
        ''' the "NavBar" and "Tabs" controls.
        ''' </summary>
        Public Shared Function FindControl(ByVal ControlName As String, ByVal CurrentControl As System.Windows.Forms.Control) As System.Windows.Forms.Control
            Try

                If CurrentControl Is Nothing Then
                    Return Nothing
                Else
                    For Each ctlControl As System.Windows.Forms.Control In CurrentControl.Controls

                        If ctlControl.Name.ToUpper = ControlName.ToUpper Then
                            Return ctlControl
                        End If
                        ctlControl = FindControl(ControlName, ctlControl)
                        If Not ctlControl Is Nothing Then
                            Return ctlControl
                        End If
                    Next
                End If


            Catch ex As Exception
                Throw New ACTCustomException("FindControl: " & ex.Message)
            End Try
            Return Nothing
        End Function
    ''' <summary>
    ''' Depth-first search comparing Control.ProductName case-insensitively. ProductName comes from
    ''' the product attribute of the assembly that defines the control's type, so this finds the
    ''' first control supplied by a given product.
    ''' </summary>
    Public Shared Function FindControlByProductName(ByVal ProductName As String, ByVal CurrentControl As System.Windows.Forms.Control) As System.Windows.Forms.Control
        Try
            If Not CurrentControl Is Nothing Then
                For Each ctlControl As System.Windows.Forms.Control In CurrentControl.Controls
                    If ctlControl.ProductName.ToUpper = ProductName.ToUpper Then
                        Return ctlControl
                    End If
                    ctlControl = FindControlByProductName(ProductName, ctlControl)
                    If Not ctlControl Is Nothing Then
                        Return ctlControl
                    End If
                Next
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw New ACTCustomException("FindControlByProductName: " & ex.Message)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Searches the form's top-level controls through the Control overload. Each top-level control
    ''' is not tested itself; only its descendants are. There is no Try, so errors come from the
    ''' overload as ACTCustomException.
    ''' </summary>
    Public Shared Function FindControlByActField(ByVal ActField As String, ByVal form As System.Windows.Forms.Form) As System.Windows.Forms.Control
        Dim ctlControl As System.Windows.Forms.Control
        If Not form Is Nothing Then
            For Each ctlControl In form.Controls
                Dim foundControl As System.Windows.Forms.Control = FindControlByActField(ActField, ctlControl)
                If Not foundControl Is Nothing Then
                    Return foundControl
                End If
            Next
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Matches a BaseControl whose ACTField equals ActField, ignoring case. A BaseControl that does
    ''' not match is not searched into. Only other controls are recursed, so a bound control nested
    ''' inside another bound control is not found.
    ''' </summary>
    Public Shared Function FindControlByActField(ByVal ActField As String, ByVal ctrl As System.Windows.Forms.Control) As System.Windows.Forms.Control
        Try
            For Each ctlControl As System.Windows.Forms.Control In ctrl.Controls
                If TypeOf ctlControl Is CustomControls.BaseControl Then
                    If CType(ctlControl, CustomControls.BaseControl).ACTField.ToUpper = ActField.ToUpper Then
                        Return ctlControl
                    End If
                Else
                    ctlControl = FindControlByActField(ActField, ctlControl)
                    If Not ctlControl Is Nothing Then
                        Return ctlControl
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New ACTCustomException("FindControlByName: " & ex.Message)
        End Try
        Return Nothing
    End Function
        ''' <summary>
        ''' The Form entry point of a depth-first, case-insensitive search by Name. From the second
        ''' level down it recurses through the Control overload.
        ''' </summary>
        Public Shared Function FindControlByName(ByVal Name As String, ByVal form As System.Windows.Forms.Form) As System.Windows.Forms.Control
            Try
                If Not form Is Nothing Then
                    For Each ctlControl As System.Windows.Forms.Control In form.Controls
                        If ctlControl.Name.ToUpper = Name.ToUpper Then
                            Return ctlControl
                        End If
                        ctlControl = FindControlByName(Name, ctlControl)
                        If Not ctlControl Is Nothing Then
                            Return ctlControl
                        End If
                    Next
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Throw New ACTCustomException("FindControlByName: " & ex.Message)
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Same search as the Form overload, starting from any control. A Nothing root gives
        ''' Nothing.
        ''' </summary>
        Public Shared Function FindControlByName(ByVal Name As String, ByVal CurrentControl As System.Windows.Forms.Control) As System.Windows.Forms.Control
            Try
                If Not CurrentControl Is Nothing Then
                    For Each ctlControl As System.Windows.Forms.Control In CurrentControl.Controls
                        If ctlControl.Name.ToUpper = Name.ToUpper Then
                            Return ctlControl
                        End If
                        ctlControl = FindControlByName(Name, ctlControl)
                        If Not ctlControl Is Nothing Then
                            Return ctlControl
                        End If
                    Next
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Throw New ACTCustomException("FindControlByName: " & ex.Message)
            End Try
            Return Nothing
        End Function
        ''' <summary>
        ''' Depth-first search by Text, ignoring case. The first control whose Text matches is
        ''' returned, so an empty Text argument matches the first control with an empty Text.
        ''' </summary>
        Public Shared Function FindControlByText(ByVal Text As String, ByVal CurrentControl As System.Windows.Forms.Control) As System.Windows.Forms.Control
            Try
                If Not CurrentControl Is Nothing Then
                    For Each ctlControl As System.Windows.Forms.Control In CurrentControl.Controls
                        If ctlControl.Text.ToUpper = Text.ToUpper Then
                            Return ctlControl
                        End If
                        ctlControl = FindControlByText(Text, ctlControl)
                        If Not ctlControl Is Nothing Then
                            Return ctlControl
                        End If
                    Next
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Throw New ACTCustomException("FindControlByText: " & ex.Message)
            End Try
            Return Nothing
        End Function

        '***************************************************************************
        '* Change Menu Text.
        '***************************************************************************
    Public Shared Sub RenameURN(ByVal URN As String, ByVal strOriginal As String, ByVal strNew As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)
        ' Sets caption and tooltip on the host menu item and then on its "GALLANEX:" replacement.
        ' Both get the same text, so a replaced item keeps its new name. Each step is written to a
        ' log file named after this assembly's file without its extension. Every exception,
        ' including a missing "Connected Menus" bar, is dropped.
        Try
            Dim oLogfile As Gallanex.Common.Utilities.LogFile = New Gallanex.Common.Utilities.LogFile(True, False, Gallanex.Common.Utilities.Computer.JustFileNameNoExt(System.Reflection.Assembly.GetExecutingAssembly.Location))
            oLogfile.Write("ChangeMenuText: RenameURN = " & URN & ", strNew= " & strNew)

            Dim ccb As CommandBarControl = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(URN)

            If Not ccb Is Nothing Then
                oLogfile.Write("ChangeMenuText: cCommandBarControl = found!")
                ' lOriginal True restores the host caption and False applies the new one. The same
                ' rule runs for the host item and for its GALLANEX: replacement below.
                If lOriginal Then
                    ccb.Text = strOriginal
                    ' Tooltips drop the "&" access-key markers, so "&All Contacts" becomes "All
                    ' Contacts".
                    ccb.ToolTip = strOriginal.Replace("&", "")
                Else
                    ccb.Text = strNew
                    ccb.ToolTip = strNew.Replace("&", "")
                End If
                oLogfile.Write("ChangeMenuText: cCommandBarControl.Text = " & ccb.Text)
            Else
                oLogfile.Write("ChangeMenuText: cCommandBarControl = Nothing")
            End If

            ' The replacement is looked up with the exact upper-case prefix used by
            ' ReplaceMenuItem and RestoreMenuItem.
            ccb = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item("GALLANEX:" & URN)
            If Not ccb Is Nothing Then
                If lOriginal Then
                    ccb.Text = strOriginal
                    ccb.ToolTip = strOriginal.Replace("&", "")
                Else
                    ccb.Text = strNew
                    ccb.ToolTip = strNew.Replace("&", "")
                End If
            End If


        Catch ex As Exception
        End Try
    End Sub
    Public Shared Sub RenameCONTACTMenuAndView(ByVal NewMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)

        ' Each call pairs a host URN with its original caption, including access keys, and a
        ' caption built from NewMenuText. With lOriginal True the original captions come back.
        ' Plural captions use SingularToPlural, for example "&All " & SingularToPlural("Client").
        ' There is no Try here; an error inside SingularToPlural reaches the caller, while
        ' RenameURN drops its own errors.
        RenameURN("act-ui://com.act/application/menu/view/contactdetail", "Co&ntacts", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/allcontacts", "&All Contacts", "&All " & Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/contact", "Co&ntacts...", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText) & "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/contactactivity", "Contact Activit&y...", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText) & " Activit&y...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/ContactsByAccess", "&Contact By Access...", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText) & " By Access...", ACTAPP, lOriginal)

        ' These captions belong to the contact menu and its commands, after the view and lookup
        ' entries above.
        RenameURN("act-ui://com.act/application/menu/contact", "&Contacts", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/new", "&New Contact", "&New " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/duplicate", "Duplicat&e Contact", "Duplicat&e " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/delete", "&Delete Contact", "&Delete " & NewMenuText, ACTAPP, lOriginal)


        RenameURN("act-ui://com.act/application/menu/contact/editcontactaccess", "Edit &Contact Access", "Edit &" & NewMenuText & "  Access", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/editcontactaccess/makecontactspublic", "Make Contact &Public", "Make " & NewMenuText & " &Public", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/editcontactaccess/makecontactsprivate", "&Make Contact Private", "&Make " & NewMenuText & " Private", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/updatelinkedcontact", "Update Lin&ked Contact", "Update Lin&ked " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/addsecondarycontact", "New &Secondary Contact", "New &Secondary " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/updatelinkedcontacts", "Update Lin&ked Contacts...", "Update Lin&ked " & NewMenuText & "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/view/contactlist", "Contact &List", NewMenuText & " &List", ACTAPP, lOriginal)

    End Sub
    Public Shared Sub RenameGROUPMenuAndView(ByVal NewMenuText As String, ByVal NewCompanyMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)


        ' Renames the group view, lookup and menu entries. NewCompanyMenuText is used where a
        ' caption names companies, such as the combined groups/companies tab and the convert item.
        RenameURN("act-ui://com.act/application/menu/view/group", "&Groups", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        ' The tab caption joins both plural forms with "/" and adds " Tab".
        RenameURN("act-ui://com.act/application/menu/view/groupcompanytab", "Groups/Companies Tab", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText) & "/" & Gallanex.Common.Utilities.Strings.SingularToPlural(NewCompanyMenuText) & " Tab", ACTAPP, lOriginal)

        RenameURN("act-ui://com.act/application/menu/lookup/group", "&Groups", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/group/all", "&All Groups", "&All " & Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/saveasgroup", "Save &Lookup as Group...", "Save &Lookup as " & NewMenuText & "...", ACTAPP, lOriginal)

        RenameURN("act-ui://com.act/application/menu/group", "&Groups", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/convert", "Convert &To Company...", "Convert &To " & NewCompanyMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/move", "&Move Group...", "&Move " & NewMenuText & "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/newgroup", "New Grou&p", "New " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/view/grouplist", "Group Li&st", NewMenuText & " Li&st", ACTAPP, lOriginal)

    End Sub
    Public Shared Sub RenameCOMPANYMenuAndView(ByVal NewMenuText As String, ByVal NewContactMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)
        ' Renames company view, lookup and menu entries. NewContactMenuText fills captions that
        ' name contacts, such as add/remove and create-from. Unlike the contact and group
        ' versions, errors here are logged.
        Try
            RenameURN("act-ui://com.act/application/menu/view/company", "Com&panies", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
            RenameURN("act-ui://com.act/application/menu/lookup/companies", "&Companies", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
            RenameURN("act-ui://com.act/application/menu/lookup/companies/all", "&All Companies", "&All " & Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
            RenameURN("act-ui://com.act/application/menu/lookup/saveascompany", "Save &Lookup as Companies...", "Save &Lookup as " & NewMenuText & "...", ACTAPP, lOriginal)

            RenameURN("act-ui://com.act/application/menu/group/company", "&Companies", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
            RenameURN("act-ui://com.act/application/menu/group/company/membership", "&Company Membership", "&" & NewMenuText & " Membership", ACTAPP, lOriginal)

            RenameURN("act-ui://com.act/application/menu/group/company/addcontact", "&Add/remove Contacts...", "&Add/remove " & Gallanex.Common.Utilities.Strings.SingularToPlural(NewContactMenuText) & "...", ACTAPP, lOriginal)
            RenameURN("act-ui://com.act/application/menu/group/company/addselected", "Add &Selected to Company", "Add &Selected to " & NewMenuText, ACTAPP, lOriginal)
            RenameURN("act-ui://com.act/application/menu/group/company/move", "&Move Company...", "&Move " & NewMenuText & "...", ACTAPP, lOriginal)
            RenameURN("act-ui://com.act/application/menu/group/company/newcompany", "New Company", "New " & NewMenuText, ACTAPP, lOriginal)
            RenameURN("act-ui://com.act/application/menu/group/company/linktocompany", "L&ink to Company...", "L&ink to " & NewMenuText & "...", ACTAPP, lOriginal)
            RenameURN("act-ui://com.act/application/menu/group/company/unlinkfromcompany", "Unlink fr&om Company...", "Unlink fr&om " & NewMenuText & "...", ACTAPP, lOriginal)
            RenameURN("act-ui://com.act/application/menu/group/company/updatelinkedcontacts", "Update Lin&ked Contacts....", "Update Lin&ked " & NewContactMenuText & "...", ACTAPP, lOriginal)

            ' The two create-from entries swap the contact and company names between them, so each
            ' caption names the target type first.
            RenameURN("act-ui://com.act/application/menu/group/company/createcontactfrom", "Create Con&tact from Company", "Create " & NewContactMenuText & " from " & NewMenuText, ACTAPP, lOriginal)
            RenameURN("act-ui://com.act/application/menu/group/company/createcompanyfrom", "Create Com&pany from Contact", "Create " & NewMenuText & " from " & NewContactMenuText, ACTAPP, lOriginal)

            RenameURN("act-ui://com.act/application/menu/view/companylist", "Company Li&st", NewMenuText & " Li&st", ACTAPP, lOriginal)

        Catch ex As Exception
            LogError.Write(ex, "RenameCOMPANYMenuAndView")


        End Try
    End Sub
    Public Shared Sub RenameTASKMenuAndView(ByVal NewMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)
        ' Renames only the task list view caption, using NewMenuText followed by " List".
        RenameURN("act-ui://com.act/application/menu/view/tasklist", "Task List", NewMenuText & " List", ACTAPP, lOriginal)

    End Sub
    Public Shared Sub RenameOPPORTUNITYMenuAndView(ByVal NewMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)


        ' The opportunity list URN is renamed here and again at the end of this method with a
        ' different original caption. The later call decides, so restoring shows "Opportunity
        ' Li&st".
        RenameURN("act-ui://com.act/application/menu/view/opportunitylist", "Opportunity List", NewMenuText & " List", ACTAPP, lOriginal)

        RenameURN("act-ui://com.act/application/menu/view/opportunitytab", "Opportunities", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/view/filteractivities", "&Filter Opportunities", "&Filter " & Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/opportunity/duplicate", "Duplicate Opportunity", "Duplicate " & NewMenuText, ACTAPP, lOriginal)

        RenameURN("act-ui://com.act/application/menu/lookup/opportunities", "Opport&unities", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/opportunities/allopportunities", "&All Opportunities", "&All " & Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)

        RenameURN("act-ui://com.act/application/menu/contact/opportunity", "&Opportunities", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        ' The quote item gets the fixed caption "Create Document..." whatever NewMenuText is.
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/createquote", "Create &Quote", "Create Document...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/deleteopportunity", "&Delete Opportunity", "&Delete " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/editopportunity", "&Edit Opportunity", "&Edit " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/newopportunity", "&New Opportunity", "&New " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/pipeline", "Opportunity &Pipeline...", NewMenuText & " &Pipeline...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/salesgraph", "Opportunity &Graph...", NewMenuText & " &Graph...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/view/opportunitylist", "Opportunity Li&st", NewMenuText & " Li&st", ACTAPP, lOriginal)

    End Sub

        '***************************************************************************
        '* Change Tab Name.
        '***************************************************************************
    Public Shared Sub RenameTABS(ByVal TabName As String, ByVal strOriginal As String, ByVal strNew As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)
        ' Finds a control named "Tabs" under the host window and treats it as a TabControl. It
        ' renames each page whose Name matches TabName case-insensitively, using the original text
        ' when lOriginal is True. A missing host or tab control ends the method. A "Tabs" control
        ' of another type fails the cast and is logged.
        Try

            If ACTAPP Is Nothing Then
                Exit Sub
            End If
            Dim TabsControl As System.Windows.Forms.TabControl = FindControl("Tabs", ACTAPP)

            If TabsControl Is Nothing Then
                Exit Sub
            End If

            For Each TabP As System.Windows.Forms.TabPage In TabsControl.TabPages

                If TabName.ToUpper = TabP.Name.ToUpper Then
                    If lOriginal Then
                        TabP.Text = strOriginal
                    Else
                        TabP.Text = strNew
                    End If

                End If

            Next


        Catch ex As Exception
            LogError.Write(ex, "RenameTABS")

        End Try

    End Sub
    Public Shared Sub AddMenuCustomViewToTopLevel(ByVal CustomViewName As String, ByVal sEntityName As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)

        ' Adds a top-level menu for a custom view with New, Modify and Delete subitems, all routed
        ' to one Handler. The handler can tell them apart by URN. A Nothing or empty view name
        ' does nothing, since "= Nothing" is also true for "". The top-level URN itself gets no
        ' command.
        Try
            If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                Exit Sub
            End If

            If CustomViewName = Nothing Then
                Exit Sub
            End If

            CustomViewName = CustomViewNameCleaned(CustomViewName)
            Dim sPlural As String = Gallanex.Common.Utilities.Strings.SingularToPlural(CustomViewName)
            Dim MenuItem As New CommandBarButton(sPlural, sPlural & " menu", Nothing, "act-ui://com.act/application/menu/" & CustomViewName, Nothing, Nothing)

            MenuItem.Parent = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection

            ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Add(MenuItem)
            Dim SubMenuItem As CommandBarControl
            SubMenuItem = New CommandBarButton("New " & CustomViewName & "...", "New " & CustomViewName, Nothing, "act-ui://com.act/application/menu/" & sEntityName & "/New:" & sEntityName, Nothing, Nothing)
            Dim SubMenuItemMo As CommandBarControl
            SubMenuItemMo = New CommandBarButton("Modify " & CustomViewName & "...", "Modify " & CustomViewName, Nothing, "act-ui://com.act/application/menu/" & sEntityName & "/Modify:" & sEntityName, Nothing, Nothing)
            Dim SubMenuItemDel As CommandBarControl
            SubMenuItemDel = New CommandBarButton("Delete " & CustomViewName & "...", "Delete " & CustomViewName, Nothing, "act-ui://com.act/application/menu/" & sEntityName & "/Delete:" & sEntityName, Nothing, Nothing)
            'This is the URL that ACT sends along when it thinks you have selected this menu item.
            ACTAPP.RegisterCommand("act-ui://com.act/application/menu/" & sEntityName & "/New:" & sEntityName, Handler, RegisterType.MenuItem)
            ACTAPP.RegisterCommand("act-ui://com.act/application/menu/" & sEntityName & "/Modify:" & sEntityName, Handler, RegisterType.MenuItem)
            ACTAPP.RegisterCommand("act-ui://com.act/application/menu/" & sEntityName & "/Delete:" & sEntityName, Handler, RegisterType.MenuItem)
            MenuItem.AddSubItem(SubMenuItem)
            MenuItem.AddSubItem(SubMenuItemMo)
            MenuItem.AddSubItem(SubMenuItemDel)
        Catch ex As Exception
            Throw New System.Exception("ACTAPPFunctions:AddMenuCustomView", ex)
        End Try

    End Sub

    Public Shared Sub RemoveMenuCustomView(ByVal CustomViewName As String, ByVal ACTAPP As Act.UI.ActApplication)

        ' Cleans the view name the same way as the add method, so the URN matches the one built
        ' there. It revokes every subitem's command and the top-level URN, hides the entry and
        ' removes it from the bar. A view name that is empty or has no menu entry does nothing.
        Try
            If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            If CustomViewName = Nothing Then
                Exit Sub
            End If
            CustomViewName = CustomViewNameCleaned(CustomViewName)
            Dim urn As String = "act-ui://com.act/application/menu/" & CustomViewName

            If MenuItemExists(urn, ACTAPP) Then
                Dim CommandBarControl As CommandBarControl = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(urn)

                If Not CommandBarControl Is Nothing Then
                    ' Subitem commands are revoked before the parent is removed, while SubItems
                    ' can still be enumerated from the control.
                    For Each subMenu As CommandBarControl In CommandBarControl.SubItems
                        ACTAPP.RevokeCommand(subMenu.Command)
                    Next
                End If
                ACTAPP.RevokeCommand(urn)

                CommandBarControl.IsVisible = False

                ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(urn).IsVisible = False

                ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Remove(CommandBarControl)
            End If

        Catch ex As Exception
            Throw New System.Exception("ACTAPPFunctions:AddMenuCustomView", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lower-cases the name, title-cases it with the current thread's culture, and turns spaces
    ''' into hyphens. For example, "SALES LEADS" becomes "Sales-Leads". Lower-casing comes first
    ''' because ToTitleCase leaves words that are entirely upper case unchanged. A Nothing name
    ''' throws.
    ''' </summary>
    Public Shared Function CustomViewNameCleaned(ByVal ViewName As String) As String

        ViewName = System.Threading.Thread.CurrentThread.CurrentCulture.TextInfo.ToTitleCase(ViewName.ToLower)
        ViewName = ViewName.Replace(" ", "-")

        Return ViewName
    End Function

End Class
