' Adds, hides, replaces and removes entries in the Act application's "Connected Menus" command
' bar, and ties each entry's URN to a command handler through RegisterCommand and RevokeCommand.
' Each method that reads the bar first checks that it exists and returns early when it does not,
' giving False or -1 where a value is due. A child entry's parent is found by cutting its URN at
' the last slash. ReplaceMenuItem and RestoreMenuItem work as a pair: the first hides an existing
' entry and inserts a copy whose URN is "GALLANEX:" plus the old URN, and the second shows the
' original again and removes the copy through RemoveMenuItem, which strips that prefix to find the
' parent. Methods differ in how they handle errors: some log them, some wrap and rethrow them, and
' some swallow them.
Imports Gallanex.Common.Utilities

Imports Act.Framework

Imports Act.UI
Imports Act.UI.Core


''' <summary>
''' Holds only Shared members and no fields, so all state lives in the ActApplication passed to each
''' call.
''' </summary>
Public Class ACTAPPFunctions

    ''' <summary>
    ''' Puts a button under the parent named by the URN's path, at the given index among the
    ''' parent's sub items, and registers Handler so that clicking the button runs it.
    ''' </summary>
    Public Shared Sub AddSubMenuItem(ByVal urn As String, _
                                     ByVal MenuText As String, _
                                     ByVal Handler As Act.UI.CommandHandler, _
                                     ByVal ACTAPP As Act.UI.ActApplication, _
                                     ByVal Position As Integer, _
                                     ByVal HasSeperator As Boolean, _
                                     ByVal ico As System.Drawing.Icon)
        ' The bar check and the existence test run outside the Try, so an exception wrapped by
        ' MenuItemExists reaches the caller instead of being logged.
        If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
            Exit Sub
        End If
        ' Adding an URN that is already present first revokes its command and removes its button,
        ' so running an install step twice does not leave two entries.
        If MenuItemExists(urn, ACTAPP) Then
            RemoveMenuItem(urn, ACTAPP)
        End If
        Try
            Dim MenuCommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn))
            Dim MenuCommandButton As New Act.UI.Core.CommandBarButton(MenuText, _
                                                                       MenuText, _
                                                                       Nothing, _
                                                                       urn, _
                                                                       Nothing, _
                                                                       Nothing)
            ' Registration comes before the parent check, so the handler stays registered even
            ' when the parent is missing and no button is added.
            ACTAPP.RegisterCommand(urn, Handler, Act.UI.RegisterType.OverrideActOnly)
            If Not ico Is Nothing Then
                MenuCommandButton.Icon = ico
                MenuCommandButton.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.ImageAndText
            Else
                MenuCommandButton.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.TextOnly
            End If
            If Not MenuCommandBarControl Is Nothing Then
                MenuCommandButton.HasSeparator = HasSeperator
                MenuCommandBarControl.AddSubItem(MenuCommandButton, Position)
            End If
        Catch ex As Exception
            ' Failures are logged and not rethrown, so the caller cannot tell whether the button
            ' was added.
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPPFunctions:AddSubMenuItem")
        End Try
    End Sub
    ''' <summary>
    ''' Like AddSubMenuItem, this overload logs every failure.
    ''' </summary>
    Public Shared Sub AddMenuItem(ByVal urn As String, _
                                  ByVal MenuText As String, _
                                  ByVal Handler As Act.UI.CommandHandler, _
                                  ByVal ACTAPP As Act.UI.ActApplication, _
                                  ByVal Position As Integer, _
                                  ByVal HasSeperator As Boolean, _
                                  ByVal ico As System.Drawing.Icon)
        If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
            Exit Sub
        End If
        If MenuItemExists(urn, ACTAPP) Then
            RemoveMenuItem(urn, ACTAPP)
        End If
        Try
            Dim MenuCommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn))
            Dim MenuCommandButton As New Act.UI.Core.CommandBarButton(MenuText, _
                                                                      MenuText, _
                                                                      Nothing, _
                                                                      urn, _
                                                                      Nothing, _
                                                                      Nothing)

            ACTAPP.RegisterCommand(urn, Handler, Act.UI.RegisterType.OverrideActOnly)
            If Not ico Is Nothing Then
                MenuCommandButton.Icon = ico
                MenuCommandButton.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.ImageAndText
            Else
                MenuCommandButton.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.TextOnly
            End If
            If Not MenuCommandBarControl Is Nothing Then
                MenuCommandButton.HasSeparator = HasSeperator
                ' A Position of 0 calls the AddSubItem overload that takes no index, which leaves
                ' the placement to that overload rather than forcing index 0.
                If Position = 0 Then
                    MenuCommandBarControl.AddSubItem(MenuCommandButton)
                Else
                    MenuCommandBarControl.AddSubItem(MenuCommandButton, Position)
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPPFunctions:AddMenuItem")
        End Try
    End Sub
    ''' <summary>
    ''' Short overload with no icon or position, which always shows text only.
    ''' </summary>
    Public Shared Sub AddMenuItem(ByVal urn As String, _
                                  ByVal MenuText As String, _
                                  ByVal Handler As Act.UI.CommandHandler, _
                                  ByVal ACTAPP As Act.UI.ActApplication)
        ' Here the bar check and the existence test sit inside the Try, so their exceptions are
        ' logged too instead of reaching the caller.
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            If MenuItemExists(urn, ACTAPP) Then
                RemoveMenuItem(urn, ACTAPP)
            End If

            Dim MenuCommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn))
            Dim MenuCommandButton As New Act.UI.Core.CommandBarButton(MenuText, _
                                                                      MenuText, _
                                                                      Nothing, _
                                                                      urn, _
                                                                      Nothing, _
                                                                      Nothing)
            MenuCommandButton.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.TextOnly

            ACTAPP.RegisterCommand(urn, Handler, Act.UI.RegisterType.OverrideActOnly)
            ' An empty parent gets the button at index 0. A parent with items gets it at index 1,
            ' just after the first existing entry. A missing parent makes SubItems throw, and that
            ' exception is only logged.
            If MenuCommandBarControl.SubItems.Length = 0 Then
                MenuCommandBarControl.AddSubItem(MenuCommandButton, 0)
            Else
                MenuCommandBarControl.AddSubItem(MenuCommandButton, 1)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPPFunctions:AddMenuItem")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the URN directly in the bar's control collection, which finds nested entries as
    ''' well as top-level ones, because the other methods use the same lookup for sub items.
    ''' </summary>
    Public Shared Function MenuItemExists(ByVal urn As String, _
                                          ByVal ACTAPP As Act.UI.ActApplication) As Boolean
        ' Stays False when the bar is missing, so the method then reports that the item does not
        ' exist.
        Dim m As Boolean
        Try
            If Not ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                m = Not ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn) Is Nothing
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MenuItemExists", ex)
        End Try
        Return m
    End Function
    ''' <summary>
    ''' Returns everything before the last "/". A URN with no slash gives an index of -1, which
    ''' makes Substring throw, and a Nothing URN also throws; both are wrapped with this method's
    ''' name.
    ''' </summary>
    Public Shared Function GetParentControlURN(ByVal urn As String) As String
        Dim PControlURN As String
        Try
            PControlURN = urn.Substring(0, urn.LastIndexOf("/"))
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:GetParentControlURN", ex)
        End Try
        Return PControlURN
    End Function
    ''' <summary>
    ''' Only clears IsVisible, so the entry's registered command and its place among its siblings
    ''' stay as they were.
    ''' </summary>
    Public Shared Sub HideMenuItem(ByVal urn As String, _
                                   ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            Dim MenuCommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
            If Not MenuCommandBarControl Is Nothing Then
                MenuCommandBarControl.IsVisible = False
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:HideMenuItem", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Any failure is swallowed, so showing an entry that cannot be found is a silent no-op.
    ''' </summary>
    Public Shared Sub ShowMenuItem(ByVal urn As String, _
                                   ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            Dim MenuCommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
            If Not MenuCommandBarControl Is Nothing Then
                MenuCommandBarControl.IsVisible = True
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Revokes the command and removes the button from its parent. Every exception is swallowed, so
    ''' the call is safe to repeat for an URN that is already gone.
    ''' </summary>
    Public Shared Sub RemoveMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If

            ACTAPP.RevokeCommand(urn) 'Remove this line to remain as a solutions menu in act. otherwise this will hide the menu upon inital installatin.

            Dim oMenuCommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
            If Not oMenuCommandBarControl Is Nothing Then
                If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn.Substring(9))).RemoveSubItem(oMenuCommandBarControl)
                Else
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn)).RemoveSubItem(oMenuCommandBarControl)
                End If

            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds a button with the given URN and adds it straight to the bar's top-level collection
    ''' instead of under a parent found from the URN.
    ''' </summary>
    Public Shared Sub AddMenuTop(ByVal urn As String, _
                                 ByVal MenuText As String, _
                                 ByVal Handler As Act.UI.CommandHandler, _
                                 ByVal ACTAPP As Act.UI.ActApplication, _
                                 ByVal ico As System.Drawing.Icon)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            Dim MenuCommandButton As New Act.UI.Core.CommandBarButton(MenuText, _
                                                                       MenuText, _
                                                                       Nothing, _
                                                                       urn, _
                                                                       Nothing, _
                                                                       Nothing)

            If Not ico Is Nothing Then
                MenuCommandButton.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.ImageAndText
                MenuCommandButton.Icon = ico
            Else
                MenuCommandButton.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.TextOnly
            End If
            ' Failures here are wrapped and rethrown, unlike in the sub-item adders, which only
            ' log them.
            ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Add(MenuCommandButton)
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddMenuTop", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Removes a top-level entry first. If a control with the URN can still be found afterwards, it
    ''' removes that control from its parent the way RemoveMenuItem does. The outer Catch swallows
    ''' everything.
    ''' </summary>
    Public Shared Sub RemoveMenuTop(ByVal urn As String, _
                                    ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If

            ACTAPP.RevokeCommand(urn)
            ' The lookup is assigned to a CommandBarButton, so a control of another type makes the
            ' assignment throw, and the outer Catch swallows that.
            Dim oMenuCommandBarControl As Act.UI.Core.CommandBarButton = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
            ' A failed top-level Remove is ignored so that the sub-item removal below still runs.
            Try
                ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Remove(oMenuCommandBarControl)
            Catch ex As Exception

            End Try
            'now remove sub items.
            ACTAPP.RevokeCommand(urn) 'Remove this line to remain as a solutions menu in act. otherwise this will hide the menu upon inital installatin.

            ' Looks the URN up again after the top-level Remove; a control is found here only if
            ' that Remove did not take it out.
            oMenuCommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
            If Not oMenuCommandBarControl Is Nothing Then
                If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn.Substring(9))).RemoveSubItem(oMenuCommandBarControl)
                Else
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn)).RemoveSubItem(oMenuCommandBarControl)
                End If
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Hooks Handler onto an entry that is already present, for example one of Act's own menu
    ''' items. Nothing is registered when no control has this URN.
    ''' </summary>
    Public Shared Sub MonitorMenuItem(ByVal URN As String, _
                                      ByVal Handler As Act.UI.CommandHandler, _
                                      ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            Dim MenuCommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(URN)
            If Not MenuCommandBarControl Is Nothing Then
                ACTAPP.RegisterCommand(URN, Handler, Act.UI.RegisterType.OverrideActOnly)
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MonitorMenuItem", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Undoes MonitorMenuItem by revoking the command, but only when a control with the URN is
    ''' still present.
    ''' </summary>
    Public Shared Sub MonitorMenuItemRevoke(ByVal URN As String, _
                                      ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            Dim MenuCommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(URN)
            If Not MenuCommandBarControl Is Nothing Then
                ACTAPP.RevokeCommand(URN)
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MonitorMenuItem", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shadows an existing entry with a new button that runs Handler. The original is hidden but
    ''' not removed or revoked, so RestoreMenuItem can bring it back.
    ''' </summary>
    Public Shared Sub ReplaceMenuItem(ByVal OldURN As String, _
                                 ByVal MenuText As String, _
                                 ByVal Handler As Act.UI.CommandHandler, _
                                 ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If

            Dim oMenuCommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(OldURN)

            If Not oMenuCommandBarControl Is Nothing Then
                ' Zero-based index of the original among its parent's sub items, or -1 when it is
                ' not found there.
                Dim pos As Integer = GetMenuPosition(OldURN, ACTAPP)
                ' The replacement's URN is the original URN with "GALLANEX:" in front.
                ' RestoreMenuItem rebuilds the same string from its own OldURN, so both calls must
                ' get the identical URN or the replacement is never found.
                Dim newurn As String = "GALLANEX:" & OldURN
                ' MenuText that is Nothing or an empty string counts as Nothing in a VB string
                ' comparison, so in either case the original text is kept.
                Dim MenuCommandButton As New Act.UI.Core.CommandBarButton(oMenuCommandBarControl.Text, _
                                                                          IIf(MenuText = Nothing, oMenuCommandBarControl.Text, MenuText), _
                                                                          Nothing, _
                                                                          newurn, _
                                                                          Nothing, _
                                                                          Nothing)

                ' Copies the original's look and state so that the replacement appears the same
                ' except for its text and command.
                MenuCommandButton.AllowCustomization = oMenuCommandBarControl.AllowCustomization
                MenuCommandButton.ControlAlignment = oMenuCommandBarControl.ControlAlignment
                MenuCommandButton.ControlType = oMenuCommandBarControl.ControlType
                MenuCommandButton.DisplayStyle = oMenuCommandBarControl.DisplayStyle
                MenuCommandButton.Enabled = oMenuCommandBarControl.Enabled
                MenuCommandButton.HasSeparator = oMenuCommandBarControl.HasSeparator
                MenuCommandButton.Icon = oMenuCommandBarControl.Icon
                MenuCommandButton.IsCollapsible = oMenuCommandBarControl.IsCollapsible
                MenuCommandButton.LargeImage = oMenuCommandBarControl.LargeImage
                MenuCommandButton.Parent = oMenuCommandBarControl.Parent
                MenuCommandButton.SmallImage = oMenuCommandBarControl.SmallImage
                MenuCommandButton.Text = IIf(MenuText = Nothing, oMenuCommandBarControl.Text, MenuText)
                MenuCommandButton.ToolTip = oMenuCommandBarControl.ToolTip

                ' The original is hidden before the copy is inserted, so only one of the two is
                ' visible at a time.
                HideMenuItem(OldURN, ACTAPP)

                Dim oMenuCommandBarControlbtn As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(OldURN))
                ACTAPP.RegisterCommand(newurn, Handler, Act.UI.RegisterType.OverrideActOnly)
                ' Inserting at the original's index puts the copy where the original was, and the
                ' hidden original moves one place down. For example, an original at index 4 gives
                ' a copy at 4 and the original at 5. A position of -1 falls back to index 0.
                If pos = -1 Then
                    oMenuCommandBarControlbtn.AddSubItem(MenuCommandButton, 0)
                Else
                    oMenuCommandBarControlbtn.AddSubItem(MenuCommandButton, pos)
                End If
                ' Shortcut keys are copied only when the original has one, two or three of them;
                ' with any other count the copy gets none. The copy is looked up again by its new
                ' URN after it has been inserted.
                Select Case oMenuCommandBarControl.ShortcutKeys.Length
                    Case 1
                        ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(newurn).ShortcutKeys = New System.Windows.Forms.Keys() {oMenuCommandBarControl.ShortcutKeys(0)}
                    Case 2
                        ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(newurn).ShortcutKeys = New System.Windows.Forms.Keys() {oMenuCommandBarControl.ShortcutKeys(0), oMenuCommandBarControl.ShortcutKeys(1)}
                    Case 3
                        ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(newurn).ShortcutKeys = New System.Windows.Forms.Keys() {oMenuCommandBarControl.ShortcutKeys(0), oMenuCommandBarControl.ShortcutKeys(1), oMenuCommandBarControl.ShortcutKeys(2)}
                End Select
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:ReplaceMenuItem", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reverses ReplaceMenuItem by making the original visible again and then removing the
    ''' "GALLANEX:" copy. The copy is removed even when the original can no longer be found.
    ''' </summary>
    Public Shared Sub RestoreMenuItem(ByVal OldURN As String, _
                                      ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            Dim oMenuCommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(OldURN)
            If Not oMenuCommandBarControl Is Nothing Then
                oMenuCommandBarControl.IsVisible = True
            End If
            ' Rebuilds the copy's URN in the same way ReplaceMenuItem did. RemoveMenuItem then
            ' revokes the copy's handler and, because of the prefix, finds the copy under the
            ' original's parent.
            Dim newurn As String = "GALLANEX:" & OldURN
            RemoveMenuItem(newurn, ACTAPP)

        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RestoreMenuItem", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Scans the parent's sub items in order and returns the zero-based index of the first one
    ''' whose command matches the URN, ignoring case, or -1 when none matches. No Try is used, so a
    ''' parent that cannot be found throws directly to the caller.
    ''' </summary>
    Public Shared Function GetMenuPosition(ByVal URN As String, _
                                           ByVal ACTAPP As Act.UI.ActApplication) As Integer
        If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
            Return -1
        End If
        Dim pos As Integer = -1
        Dim pc As Integer = 0
        For Each ctrl As CommandBarControl In ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(URN)).SubItems
            If ctrl.Command.ToString.ToLower = URN.ToLower Then
                pos = pc
                Exit For
            End If
            pc = pc + 1
        Next
        Return pos

    End Function
    ''' <summary>
    ''' Takes a custom view's whole top-level menu down. It revokes each sub item's command and then
    ''' the menu's own command, hides the menu and removes it from the bar.
    ''' </summary>
    Public Shared Sub RemoveMenuCustomView(ByVal CustomViewName As String, _
                                   ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If

            ' A name that is Nothing or empty compares equal to Nothing in VB, so either one
            ' returns early.
            If CustomViewName = Nothing Then
                Exit Sub
            End If

            CustomViewName = CustomViewNameCleaned(CustomViewName)

            Dim ParentURN As String = "act-ui://com.act/application/menu/" & CustomViewName
            If MenuItemExists(ParentURN, ACTAPP) Then
                Dim BarControl As CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(ParentURN)
                If Not BarControl Is Nothing Then
                    ' Each sub item's command is revoked first, so no handler stays registered
                    ' after its button has been removed along with the parent.
                    For Each SubItem As Act.UI.Core.CommandBarControl In BarControl.SubItems
                        ACTAPP.RevokeCommand(SubItem.Command)
                    Next
                End If
                ACTAPP.RevokeCommand(ParentURN) 'Remove this line to remain as a solutions menu in act. otherwise this will hide the menu upon inital installatin.
                BarControl.IsVisible = False
                ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(ParentURN).IsVisible = False
                ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Remove(BarControl)
            End If

        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddMenuCustomView", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Turns a view name into the form used as the last segment of its menu URN: title case, with
    ''' spaces replaced by hyphens.
    ''' </summary>
    Public Shared Function CustomViewNameCleaned(ByVal ViewName As String) As String
        ' The name is lowercased first because ToTitleCase leaves words that are entirely
        ' uppercase unchanged. Both steps use the current thread's culture, so the result can
        ' differ between cultures, and a Nothing name throws.
        ViewName = System.Threading.Thread.CurrentThread.CurrentCulture.TextInfo.ToTitleCase(ViewName.ToLower())
        ViewName = ViewName.Replace(" ", "-")
        Return ViewName
    End Function
End Class
