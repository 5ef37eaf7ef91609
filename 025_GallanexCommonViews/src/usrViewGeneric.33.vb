' Schedules new activities from a context-menu command and keeps the control's menu and toolbar
' commands in step with the grid's current row. The schedule handler works out an activity type
' and edit style, then sends the request either to the host's UI activity manager or to
' Classes.Activities.NewActivity, and refreshes the list afterwards. SetMenuConditionsGeneric
' reads the current grid row and its custom sub-entity to enable, disable and caption commands,
' then always finishes by calling UpdateNavigationBar. UpdateNavigationBar sets the record
' navigation buttons and the "position of total" text from the grid's row index and counts. Each
' of these three methods logs its exceptions and does not rethrow them.
Imports System.Windows.Forms

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx

Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.ApplicationState
Imports Act.Framework.Companies
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections
Imports Act.Shared.DateTimes
Imports Act.UI

Imports Janus.Windows.UI.CommandBars

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Generic Variables "

    ''' <summary>
    ''' Closes the context menu first, then resolves the activity type and edit style and routes the
    ''' request according to the view and tab mode.
    ''' </summary>
    Private Sub mnuACT_ScheduleCustom_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        ContextMenuGeneric.Close()

        Try
            ' Looks up the delegate grantor whose accessor ID is the ID of the logged-on user's
            ' own contact record.
            Dim current_user As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(CType(HostFramework.Contacts.GetMyRecord, MutableEntity).ID)

            Dim selectedType As ActivityType = Nothing

            ' sender is typed Object, so TagString is resolved at run time through late binding; a
            ' sender without that member throws here and the Catch below logs it.
            If sender.TagString IsNot Nothing Then
                selectedType = HostFramework.Activities.GetActivityType(sender.TagString)
            End If

            ' The built-in Call type is the fallback when the command has no tag or the tag lookup
            ' yields Nothing, so a type is always available before its Name is read below.
            If selectedType Is Nothing Then
                selectedType = HostFramework.Activities.GetActivityType(DefaultActivityTypes.Call)
            End If

            Dim editStyle As Classes.Activities.EditStyle
            ' The configured style comes from the per-type settings in odsTypesEditForms, keyed by
            ' the activity type's name.
            editStyle = Classes.Activities.GetEditStyle(Me.odsTypesEditForms, selectedType.Name)
            ' In the Activities and Results views the configured style is ignored and Default is
            ' used.
            If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Activities Or Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Results Then
                editStyle = Classes.Activities.EditStyle.Default
            End If

            ' This check runs last, so holding Ctrl+Alt while clicking forces the dialog editor
            ' over both earlier choices.
            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                editStyle = Classes.Activities.EditStyle.Dialog
            End If

            ' Companies and Groups tabs schedule against the host's current company or group, and
            ' the chosen edit style is not applied there. Contacts and Opportunities use
            ' NewActivity. Any other tab mode schedules nothing, but the list is still refreshed.
            If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Tab Then
                Select Case Me.EntityTabMode
                    Case GallanexEnumorators.EntityTabMode.Companies
                        HostApplication.UIActivityManager.ScheduleNewActivityForCompany(selectedType, HostApplication.ApplicationState.CurrentCompany)

                    Case GallanexEnumorators.EntityTabMode.Contacts
                        Classes.Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, selectedType, editStyle, EntityManagerExtended, EntityManagerRelation)

                    Case GallanexEnumorators.EntityTabMode.Groups
                        HostApplication.UIActivityManager.ScheduleNewActivityForGroup(selectedType, HostApplication.ApplicationState.CurrentGroup)

                    Case GallanexEnumorators.EntityTabMode.Opportunities
                        Classes.Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, selectedType, editStyle, EntityManagerExtended, EntityManagerRelation)
                End Select
            Else
                ' Outside tab view, every request goes through NewActivity with the resolved type
                ' and style.
                Classes.Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, selectedType, editStyle, EntityManagerExtended, EntityManagerRelation)
            End If

            ' Runs after any of the branches above, including a tab mode that scheduled nothing.
            RefreshList()
        Catch ex As Exception
            ' The exception is logged under this handler's name and swallowed, so a failed
            ' schedule never escapes the click event and the list is not refreshed.
            LogError.Write(ex, "mnuACT_ScheduleCustom_Click")
        End Try
    End Sub

    ''' <summary>
    ''' ShowingPopup controls whether the Go To Contact state is worked out, which can mean
    ''' resolving contacts. The method exits before touching any command, and before updating
    ''' navigation, when the host is not logged on.
    ''' </summary>
    Friend Sub SetMenuConditionsGeneric(ShowingPopup As Boolean)

        Try

            If Not HostFramework.IsLoggedOn Then Exit Sub

            ' With no current row the record commands are disabled, and the navigation bar is
            ' updated.
            If Not usrGridExGeneric.GridEX.GetRow Is Nothing Then
                ' Only the exact string "TRUE" counts as visible; any other value, including
                ' empty, gives the "Show Toolbar" caption.
                If PreferencesEntity.GetValue("Toolbar.Visible") = "TRUE" Then
                    mnuViewToolbar.Text = "Hide Toolbar"
                Else
                    mnuViewToolbar.Text = "Show Toolbar"
                End If

                Dim slctdCustomSubEntityGallanex As CustomSubEntityGallanex = Nothing
                ' When the current row maps to no custom sub-entity, the Else branch below
                ' disables the record, attach and go-to commands instead.
                slctdCustomSubEntityGallanex = Me.GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow)
                If Not slctdCustomSubEntityGallanex Is Nothing Then
                    mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.True

                    ' Parent fields are found by alias; if a descriptor is not found, its value
                    ' stays empty, and that disables Open Parent below.
                    Dim FldSourceParentEntityID As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                    Dim sourceParentEntityID As String = String.Empty
                    Dim sourceParentEntityName As String = String.Empty

                    If Not FldSourceParentEntityID Is Nothing Then
                        sourceParentEntityID = CStr(FldSourceParentEntityID.GetValue(slctdCustomSubEntityGallanex))
                    End If

                    Dim FldSourceParentName As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                    If Not FldSourceParentName Is Nothing Then
                        sourceParentEntityName = CStr(FldSourceParentName.GetValue(slctdCustomSubEntityGallanex))
                    End If


                    ' Both the parent ID and the parent name must be non-empty. For example, an ID
                    ' with an empty name leaves Open Parent disabled.
                    If sourceParentEntityID <> String.Empty And sourceParentEntityName <> String.Empty Then
                        mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Else
                        mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    End If

                    mnuAttachToParent.Enabled = Janus.Windows.UI.InheritableBoolean.True

                    mnuMarkSelected.Enabled = Janus.Windows.UI.InheritableBoolean.True

                    mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuEntitySave1.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.True

                    If ShowingPopup Then
                        ' With more than 10 selected rows, Go To Contact is enabled without
                        ' resolving any contacts. So 11 rows means enabled at once, while 10 rows
                        ' goes through the lookup.
                        If usrGridExGeneric.GridEX.SelectedItems.Count > 10 Then
                            Me.mnuGoToContact.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Me.mnuGoToContact.Text = "Go To " & Preferences.GetValue("ACT.Entity.Contact.Text")
                        Else
                            ' For 10 or fewer selected rows, the matched contacts decide the
                            ' state: a list of exactly one contact enables Go To Contact; zero,
                            ' two or more, or Nothing disable it.
                            Dim FldMatchedCustomSubEntities As CustomEntityList(Of CustomSubEntityGallanex) = GetCustomSubEntityList(True)
                            Dim FldMatchedContacts As ContactList = Classes.CustomSubEntity.GetContacts(HostFramework, FldMatchedCustomSubEntities, False)

                            If FldMatchedContacts Is Nothing Then
                                Me.mnuGoToContact.Enabled = Janus.Windows.UI.InheritableBoolean.False
                                Me.mnuGoToContact.Text = "Go To " & Preferences.GetValue("ACT.Entity.Contact.Text")
                            Else

                                ' In this branch the caption is rewritten only when
                                ' RenameViewsSwitch is "TRUE"; otherwise the existing caption is
                                ' kept.
                                If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                                    Me.mnuGoToContact.Text = "Go To " & Preferences.GetValue("ACT.Entity.Contact.Text")
                                End If

                                Dim intRows As Integer = FldMatchedContacts.Count
                                If intRows = 1 Then
                                    Me.mnuGoToContact.Enabled = Janus.Windows.UI.InheritableBoolean.True
                                Else
                                    Me.mnuGoToContact.Enabled = Janus.Windows.UI.InheritableBoolean.False
                                End If
                            End If
                        End If
                    End If
                Else
                    ' The current row has no sub-entity: record commands are disabled, along with
                    ' every attach-to and go-to command.
                    mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False

                    mnuAttachToParent.Enabled = Janus.Windows.UI.InheritableBoolean.False

                    mnuMarkSelected.Enabled = Janus.Windows.UI.InheritableBoolean.False


                    mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuEntitySave1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuEntitySave1.Enabled = Janus.Windows.UI.InheritableBoolean.False

                    mnuAttachToContact.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuAttachToContact1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuAttachToCompanies.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuAttachToCompanies1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuAttachToGroups.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuAttachToGroups1.Enabled = Janus.Windows.UI.InheritableBoolean.False

                    mnuGoToContacts.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuGoToCompanies.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuGotoGroups.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuGotoOpportunities.Enabled = Janus.Windows.UI.InheritableBoolean.False

                    ' The go-to captions are renamed to the configured entity names only when the
                    ' rename preference is "TRUE".
                    If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                        Me.mnuGoToContacts.Text = "Go To " & Preferences.GetValue("ACT.Entity.Contact.Text")
                        Me.mnuGoToCompanies.Text = "Go To " & Preferences.GetValue("ACT.Entity.Company.Text")
                        Me.mnuGotoGroups.Text = "Go To " & Preferences.GetValue("ACT.Entity.Group.Text")
                        Me.mnuGotoOpportunities.Text = "Go To " & Preferences.GetValue("ACT.Entity.Opportunity.Text")
                    End If

                End If

                ' Attach captions are set from the configured entity names on every path that has
                ' a current row, whether or not it has a sub-entity.
                mnuAttachToContact.Text = Preferences.GetValue("ACT.Entity.Contact.Text") & "..."
                mnuAttachToCompanies.Text = Preferences.GetValue("ACT.Entity.Company.Text") & "..."
                mnuAttachToGroups.Text = Preferences.GetValue("ACT.Entity.Group.Text") & "..."


                ' The Tag Mode caption and tooltip mirror whether the tag panel is currently
                ' visible.
                If Me.uiPanelTagMode.Visible Then
                    Me.mnuTagMode.Text = "Close Tag Mode"
                    Me.mnuTagMode.ToolTipText = "Turn Tag Mode OFF"
                Else
                    Me.mnuTagMode.Text = "Open Tag Mode"
                    Me.mnuTagMode.ToolTipText = "Turn Tag Mode ON"
                End If

                ' Expand and Collapse are shown only while the grid's root table has at least one
                ' grouping.
                If usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                    Me.mnuExpand.Visible = Janus.Windows.UI.InheritableBoolean.False
                    Me.mnuCollapse.Visible = Janus.Windows.UI.InheritableBoolean.False
                Else
                    Me.mnuExpand.Visible = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuCollapse.Visible = Janus.Windows.UI.InheritableBoolean.True
                End If

            Else
                ' With no current row, only these six commands are disabled; captions and the
                ' attach and go-to commands keep their previous state.
                mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuAttachToParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuMarkSelected.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If

            ' Reached on every logged-on path unless an earlier statement throws, because the call
            ' sits inside the same Try.
            UpdateNavigationBar()
        Catch ex As Exception
            LogError.Write(ex, "SetMenuConditionsGeneric")
        End Try
    End Sub

    ''' <summary>
    ''' Enables First/Back/Next/Last from the grid's zero-based current row index, writes the
    ''' "position of total" text and sizes that text box to fit the total.
    ''' </summary>
    Friend Sub UpdateNavigationBar()
        Try
            ' With no data source or no rows, every navigation button is disabled and the text
            ' reads "0 of 0".
            If usrGridExGeneric.GridEX.DataSource Is Nothing Or usrGridExGeneric.GridEX.RowCount = 0 Then
                Me.mnuNavFirst.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuNavBack.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.uiToolbarV5.Commands(Me.mnuNavPositiontext.Key).Text = "0 of 0"
                Me.mnuNavNext.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuNavLast.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else

                ' First and Back are enabled only past the first row; a row index of 0 or -1
                ' disables them.
                If usrGridExGeneric.GridEX.Row > 0 Then
                    Me.mnuNavFirst.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuNavBack.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Else
                    Me.mnuNavFirst.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    Me.mnuNavBack.Enabled = Janus.Windows.UI.InheritableBoolean.False
                End If

                If Not usrGridExGeneric.GridEX.GetRow Is Nothing Then
                    If usrGridExGeneric.GridEX.Row > -1 Then
                        ' Both numbers use the "n0" format, with group separators and no decimals,
                        ' e.g. "1,234 of 5,678" under a culture that uses commas.
                        Me.uiToolbarV5.Commands(Me.mnuNavPositiontext.Key).Text = usrGridExGeneric.GridEX.GetRow.AbsolutePosition.ToString("n0") & " of " & usrGridExGeneric.GridEX.RecordCount.ToString("n0")
                    Else
                        Me.uiToolbarV5.Commands(Me.mnuNavPositiontext.Key).Text = "0 of " & usrGridExGeneric.GridEX.RecordCount.ToString("n0")
                    End If
                Else
                    Me.uiToolbarV5.Commands(Me.mnuNavPositiontext.Key).Text = "0 of 0"
                End If

                ' Width is 50 plus 15 per character of the formatted total, separators included.
                ' For example, 12345 formats as "12,345", which is 6 characters, giving 50 + 90 =
                ' 140 by a height of 20. The size is reassigned only when the width differs.
                Dim intNumberOfDigits As Integer = usrGridExGeneric.GridEX.RecordCount.ToString("n0").Length
                Dim intNewWidth As Integer = 50 + (intNumberOfDigits * 15)

                If Me.uiToolbarV5.Commands(Me.mnuNavPositiontext.Key).Size.Width <> intNewWidth Then
                    Me.uiToolbarV5.Commands(Me.mnuNavPositiontext.Key).Size = New Size(intNewWidth, 20)
                End If

                ' Next and Last need a row after the current one. With RowCount 5, row 3 gives 5 >
                ' 4, so they are enabled; row 4 gives 5 > 5, which is false, so they are disabled.
                If usrGridExGeneric.GridEX.RowCount > usrGridExGeneric.GridEX.Row + 1 Then
                    Me.mnuNavNext.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuNavLast.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Else
                    Me.mnuNavNext.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    Me.mnuNavLast.Enabled = Janus.Windows.UI.InheritableBoolean.False
                End If
            End If

        Catch ex As Exception
            ' The error is logged and swallowed, so the navigation commands keep whatever state
            ' they had reached before the failure.
            LogError.Write(ex, "SetNavigationBar")
        End Try
    End Sub

#End Region

End Class
