' Copies the values the user entered on this activity sub-entity form into an Act activity, or
' into an activity template when no activity is loaded, by walking the form's control tree. Each
' control is matched first by its type and, failing that, by the text of its Tag, and the matching
' value is written to whichever of the two targets is active. The Private and Cleared check boxes
' are also mirrored into the bound sub-entity record through EntityManager. The other members set
' an error provider message on controls bound to a named property, refresh the bound item, add a
' navigation bar panel, and replace this form with a modal designer shell. Errors are logged
' rather than rethrown.
Imports System.IO
Imports Act.UI
Imports Act.Framework
Imports Gallanex
Imports Gallanex.Common
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI


Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Gallanex.Common.Classes.Objects
Imports Act.Framework.ActivityResources
Imports Act.Framework.Users
Imports Act.Framework.SupplementalFiles
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities
Imports Act.Framework.Opportunities

Partial Public Class frmSubEntityItemEditGallanexActivities
    Inherits FormDataEntryGallanex

#Region "Private variables"

#End Region
#Region "Properties"

    ''' <summary>
    ''' Supplies field descriptors used to mirror Private and Cleared into the sub-entity record.
    ''' </summary>
    ' The backing field of .2's EntityManager property (the two parts named it both).
    Private WithEvents _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

#End Region

#Region "Methods"

    ''' <summary>
    ''' Writes one control's value and then recurses into its children, so a single call on the form
    ''' saves every nested control. Only the first matching branch runs for a control. The Try
    ''' covers the whole call, so an exception stops that control's own children from being visited.
    ''' Because each child runs in its own recursive call, a failing child is logged inside that
    ''' call and its parent's loop still moves on to the next sibling.
    ''' </summary>
    Private Sub SaveActivityFields(cControl As Control)

        Try

            ' A date range control carries start, end, banner and timeless values together, so all
            ' four are written in one step.
            If TypeOf cControl Is DateTimePickerRange Then
                ' The same rule holds in every branch: when Me.Activity is Nothing the template
                ' receives the value, and otherwise the loaded activity does.
                If Me.Activity Is Nothing Then
                    ActivityTemplate.OccurTime = CType(cControl, DateTimePickerRange).StartDateTime
                    ActivityTemplate.OccurEndTime = CType(cControl, DateTimePickerRange).EndDateTime
                    ActivityTemplate.UseAllDayBanner = CType(cControl, DateTimePickerRange).UseBanner
                    ActivityTemplate.IsTimeless = CType(cControl, DateTimePickerRange).IsTimeless
                Else
                    Activity.OccurTime = CType(cControl, DateTimePickerRange).StartDateTime
                    Activity.OccurEndTime = CType(cControl, DateTimePickerRange).EndDateTime
                    Activity.UseAllDayBanner = CType(cControl, DateTimePickerRange).UseBanner
                    Activity.IsTimeless = CType(cControl, DateTimePickerRange).IsTimeless
                End If

            ElseIf TypeOf cControl Is ACTUsersDropDown Then
                ' Only the users drop-down whose ACTField reads "Record Manager", compared without
                ' regard to case, sets the organizer; any other users drop-down is skipped. The
                ' organizer is the calendar delegate grantor looked up by the selected user's ID,
                ' and a selected value that is not a User makes the cast throw, which the outer
                ' handler logs.
                If CType(cControl, ACTUsersDropDown).ACTField.ToString.ToUpper = "Record Manager".ToUpper Then
                    Dim grantor As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(CType(CType(cControl, ACTUsersDropDown).SelectedValue, User).ID)
                    If Me.Activity Is Nothing Then
                        ActivityTemplate.Organizer = grantor
                    Else
                        Activity.Organizer = grantor
                    End If

                End If
            ElseIf TypeOf cControl Is AttachedToTextContact Then
                ' The contacts are kept in the form's NonUsersList; they are not written to the
                ' activity here.
                NonUsersList = CType(cControl, AttachedToTextContact).EntityBindingSource.Current.getContacts(Nothing)
            ElseIf TypeOf cControl Is CustomControls.ACTUsersInvitationList Then
                UserList = CType(cControl, CustomControls.ACTUsersInvitationList).AttachedUserList

            ElseIf TypeOf cControl Is AttachedToContacts Then

            ElseIf TypeOf cControl Is AttachedToTextCompany Then
                Dim Companies As CompanyList = Nothing
                Companies = CType(cControl, AttachedToTextCompany).EntityBindingSource.Current.getCompanies(Nothing)
                ' Because If(...) with CObj yields an Object, SetCompanies is called late-bound by
                ' name on whichever target is active. A Nothing list skips the call and leaves the
                ' target's companies unchanged.
                If Companies IsNot Nothing Then CallByName(If(Me.Activity Is Nothing, CObj(ActivityTemplate), Activity), "SetCompanies", CallType.Method, Companies)
            ElseIf TypeOf cControl Is AttachedToCompanies Then
            ElseIf TypeOf cControl Is AttachedToTextGroup Then
                Dim Groups As GroupList = Nothing
                Groups = CType(cControl, AttachedToTextGroup).EntityBindingSource.Current.getGroups(Nothing)
                ' Groups follow the same rule as companies: late-bound SetGroups, and nothing is
                ' changed when the list is Nothing.
                If Groups IsNot Nothing Then CallByName(If(Me.Activity Is Nothing, CObj(ActivityTemplate), Activity), "SetGroups", CallType.Method, Groups)
            ElseIf TypeOf cControl Is AttachedToGroups Then

            ElseIf TypeOf cControl Is AttachedToTextOpportunity Then
                Dim Items As OpportunityList = Nothing
                Items = CType(cControl, AttachedToTextOpportunity).EntityBindingSource.Current.getOpportunities(Nothing)
                ' Opportunities follow the same rule through SetOpportunities.
                If Items IsNot Nothing Then CallByName(If(Me.Activity Is Nothing, CObj(ActivityTemplate), Activity), "SetOpportunities", CallType.Method, Items)
            ElseIf TypeOf cControl Is AttachedToOpportunities Then

            ElseIf TypeOf cControl Is AttachedToList Then
                ' The combined attachment list control supplies all four kinds of link from one
                ' current item. The contacts go to ContactList, and companies, groups and
                ' opportunities are each set only when their list is not Nothing.
                ContactList = CType(cControl, AttachedToList).EntityBindingSource.Current.getContacts(Nothing)

                Dim Companies As CompanyList = CType(cControl, AttachedToList).EntityBindingSource.Current.getCompanies(Nothing)
                If Companies IsNot Nothing Then CallByName(If(Me.Activity Is Nothing, CObj(ActivityTemplate), Activity), "SetCompanies", CallType.Method, Companies)

                Dim Groups As GroupList = CType(cControl, AttachedToList).EntityBindingSource.Current.getGroups(Nothing)
                If Groups IsNot Nothing Then CallByName(If(Me.Activity Is Nothing, CObj(ActivityTemplate), Activity), "SetGroups", CallType.Method, Groups)

                Dim Items As OpportunityList = CType(cControl, AttachedToList).EntityBindingSource.Current.getOpportunities(Nothing)
                If Items IsNot Nothing Then CallByName(If(Me.Activity Is Nothing, CObj(ActivityTemplate), Activity), "SetOpportunities", CallType.Method, Items)

            ElseIf TypeOf cControl Is usrRecurrencePattern Then
                ' The recurrence control writes its own pattern; no value is copied here.
                CType(cControl, usrRecurrencePattern).UpdateActivityRecurSpec()

            Else

                ' Untyped controls are saved only when their Tag contains "TBL_ACTIVITY" or
                ' "ACTIVITY ", or equals "PRIVATE". This test is case-sensitive, because
                ' upper-casing only happens after the match.
                If Not cControl.Tag Is Nothing Then
                    If CStr(cControl.Tag.ToString).Contains("TBL_ACTIVITY") Or cControl.Tag.ToString.Contains("ACTIVITY ") _
                    Or cControl.Tag.ToString = "PRIVATE" Then
                        ' Removing the prefixes and upper-casing gives the field key, so
                        ' "TBL_ACTIVITY Regarding" becomes "REGARDING". "TBL_ACTIVITY " is removed
                        ' first so that its inner "ACTIVITY " is not left behind, and a bare
                        ' "PRIVATE" tag passes through unchanged.
                        Dim field As String = cControl.Tag.Replace("TBL_ACTIVITY ", "")
                        field = field.Replace("ACTIVITY ", "")
                        field = field.ToUpper
                        ' Each case label is upper-cased so that it compares equal to the
                        ' upper-cased key.
                        Select Case field
                            Case "Type".ToUpper
                                If Me.Activity Is Nothing Then
                                    ' The cast assumes that a control tagged Type is a
                                    ' DropDownListGallanex whose selected item is an ActivityType;
                                    ' any other control throws and is logged by the outer handler.
                                    ActivityTemplate.Type = CType(CType(cControl, DropDownListGallanex).SelectedItem, ActivityType)
                                Else
                                    Activity.Type = CType(CType(cControl, DropDownListGallanex).SelectedItem, ActivityType)
                                End If
                            Case "StartTime".ToUpper

                                If Me.Activity Is Nothing Then
                                    ActivityTemplate.StartTime = CType(cControl, DateTimePickerGallanex).GetDateValue()
                                Else
                                    Activity.StartTime = CType(cControl, DateTimePickerGallanex).GetDateValue()
                                End If

                            Case "EndTime".ToUpper


                                If Me.Activity Is Nothing Then
                                    ActivityTemplate.EndTime = CType(cControl, DateTimePickerGallanex).GetDateValue()
                                Else
                                    Activity.EndTime = CType(cControl, DateTimePickerGallanex).GetDateValue()
                                End If

                            Case "IsTimeless".ToUpper

                                If Me.Activity Is Nothing Then
                                    ActivityTemplate.IsTimeless = CType(cControl, CheckBoxGallanex).Checked
                                Else
                                    Activity.IsTimeless = CType(cControl, CheckBoxGallanex).Checked
                                End If

                            Case "UseAllDayBanner".ToUpper

                                If Me.Activity Is Nothing Then
                                    ActivityTemplate.UseAllDayBanner = CType(cControl, CheckBoxGallanex).Checked
                                Else
                                    Activity.UseAllDayBanner = CType(cControl, CheckBoxGallanex).Checked
                                End If

                            Case "Regarding".ToUpper

                                If Me.Activity Is Nothing Then
                                    ActivityTemplate.Regarding = cControl.Text
                                Else
                                    Activity.Regarding = cControl.Text
                                End If

                            Case "Resources".ToUpper

                                ' The resources are cleared and then rebuilt from the checked
                                ' items, so unchecking every item leaves the target with no
                                ' resources.
                                Dim cControlx As CheckedListBoxGallanex = CType(cControl, CheckedListBoxGallanex)
                                If Me.Activity Is Nothing Then
                                    ActivityTemplate.Resources.Clear()
                                Else
                                    Activity.Resources.Clear()
                                End If
                                If Me.Activity Is Nothing Then
                                    For Each row As ObjectNamed In cControlx.CheckedItems
                                        ActivityTemplate.Resources.Add(CType(row.Value, ActivityResource))
                                    Next
                                Else
                                    For Each row As ObjectNamed In cControlx.CheckedItems
                                        Activity.Resources.Add(CType(row.Value, ActivityResource))
                                    Next
                                End If

                            Case "Location".ToUpper

                                If Me.Activity Is Nothing Then
                                    ActivityTemplate.Location = cControl.Text
                                Else
                                    Activity.Location = cControl.Text
                                End If

                            Case "Priority".ToUpper

                                If Me.Activity Is Nothing Then
                                    ActivityTemplate.Priority = CType(CType(cControl, DropDownListGallanex).SelectedItem, ActivityPriority)
                                Else
                                    Activity.Priority = CType(CType(cControl, DropDownListGallanex).SelectedItem, ActivityPriority)
                                End If

                            Case "Alarm".ToUpper

                                ' Index 0 of the alarm list means no alarm; any other choice turns
                                ' the alarm on and sets the lead time in minutes.
                                Dim cAlarm As DropDownListGallanex = CType(cControl, DropDownListGallanex)
                                ' Errors here are logged and turn the alarm off, so a bad alarm entry
                                ' does not stop the remaining controls from being saved.
                                Try
                                    If cAlarm.SelectedIndex = 0 Then
                                        If Me.Activity Is Nothing Then
                                            ActivityTemplate.IsAlarmed = False
                                        Else
                                            Activity.IsAlarmed = False
                                        End If

                                    Else
                                        If Me.Activity Is Nothing Then
                                            ActivityTemplate.IsAlarmed = True
                                        Else
                                            Activity.IsAlarmed = True
                                        End If
                                        ' SelectedItem is Nothing when the user typed free text
                                        ' instead of picking an entry, so the minutes are worked
                                        ' out from the text. The first value assigned is replaced
                                        ' in every branch below.
                                        If cAlarm.SelectedItem Is Nothing Then
                                            Dim leadtime As Integer = Gallanex.Common.Utilities.Strings.StripNonNumeric(cAlarm.Text)
                                            ' "DAY" is tested before "HOUR", so text containing
                                            ' both counts as days. For example, if StripNonNumeric
                                            ' gives 2 for "2 hours", the lead time is 2 × 60 = 120
                                            ' minutes; "1 day" gives 1 × 1440 = 1440; text with
                                            ' neither word is taken as minutes.
                                            If cAlarm.Text.ToUpper.Contains("DAY") Then
                                                leadtime = Gallanex.Common.Utilities.Strings.StripNonNumeric(cAlarm.Text) * 1440
                                            ElseIf cAlarm.Text.ToUpper.Contains("HOUR") Then
                                                leadtime = Gallanex.Common.Utilities.Strings.StripNonNumeric(cAlarm.Text) * 60
                                            Else
                                                leadtime = Gallanex.Common.Utilities.Strings.StripNonNumeric(cAlarm.Text)
                                            End If
                                            If Me.Activity Is Nothing Then
                                                ActivityTemplate.LeadMinutes = leadtime
                                            Else
                                                Activity.LeadMinutes = leadtime
                                            End If
                                        Else
                                            If Me.Activity Is Nothing Then
                                                ' A picked entry carries its lead time in minutes in
                                                ' its Value.
                                                ActivityTemplate.LeadMinutes = CType(cAlarm.SelectedItem, ObjectNamed).Value
                                            Else
                                                Activity.LeadMinutes = CType(cAlarm.SelectedItem, ObjectNamed).Value
                                            End If
                                        End If
                                    End If
                                Catch ex As Exception
                                    ' The alarm is switched off after the failure is logged, so a
                                    ' half-applied alarm setting is not kept.
                                    LogError.Write(ex, "SAVE:Alarm")
                                    If Me.Activity Is Nothing Then
                                        ActivityTemplate.IsAlarmed = False
                                    Else
                                        Activity.IsAlarmed = False
                                    End If
                                End Try

                            Case "BannerColor".ToUpper
                                If Me.Activity Is Nothing Then
                                    ActivityTemplate.BannerColor = CType(cControl, ColorButtonGallanex).SelectedColor
                                Else
                                    Activity.BannerColor = CType(cControl, ColorButtonGallanex).SelectedColor
                                End If

                            ' Controls tagged ScheduledFor or RecurPattern are accepted by the tag
                            ' filter but write nothing in this branch.
                            Case "ScheduledFor".ToUpper
                            Case "RecurPattern".ToUpper

                            Case "Details".ToUpper

                                If Me.Activity Is Nothing Then
                                    ActivityTemplate.Details = CType(cControl, RichTextBoxGallanex).TextRTF
                                Else
                                    Activity.Details = CType(cControl, RichTextBoxGallanex).TextRTF
                                End If

                            ' The picker's Text holds a file path. When the file exists, an
                            ' attachment is created from it, with that path passed as both name
                            ' arguments, before the linked check is made.
                            Case "Attachment".ToUpper

                                Dim selectedfile = CType(cControl, FilePickerGallanex).Text
                                If System.IO.File.Exists(selectedfile) Then
                                    Dim newAttachment As Attachment = HostFramework.SupplementalFileManager.CreateAttachment(AttachmentMate.Activity, selectedfile, selectedfile, False)


                                    ' The linked case leaves the target's attachment unchanged.
                                    If CType(cControl, FilePickerGallanex).isLinked Then
                                    Else
                                        If Me.Activity Is Nothing Then
                                            Dim updateAttachment As Boolean = False
                                            If ActivityTemplate.Attachment Is Nothing Then
                                                updateAttachment = True
                                            Else
                                                ' Attachments are compared by DisplayName, so
                                                ' picking the same file again keeps the existing
                                                ' attachment.
                                                If ActivityTemplate.Attachment.DisplayName <> newAttachment.DisplayName Then
                                                    updateAttachment = True
                                                End If
                                            End If
                                            If updateAttachment Then
                                                ' The previous attachment, which may be Nothing, is
                                                ' moved to AttachmentToRemove before it is replaced,
                                                ' so the old one can be dropped on save.
                                                ActivityTemplate.AttachmentToRemove = ActivityTemplate.Attachment
                                                ActivityTemplate.Attachment = newAttachment
                                            End If
                                        Else
                                            Dim updateAttachment As Boolean = False
                                            If Activity.Attachment Is Nothing Then
                                                updateAttachment = True
                                            Else
                                                If Activity.Attachment.DisplayName <> newAttachment.DisplayName Then
                                                    updateAttachment = True
                                                End If
                                            End If
                                            If updateAttachment Then
                                                Activity.AttachmentToRemove = Activity.Attachment
                                                Activity.Attachment = newAttachment
                                            End If
                                        End If
                                    End If
                                Else
                                    ' When the picked file does not exist and the text is not the
                                    ' name the picker was loaded with, the activity's current
                                    ' attachment is marked for removal. A template keeps its
                                    ' attachment.
                                    If Not Me.Activity Is Nothing AndAlso (Activity.Attachment Is Nothing OrElse selectedfile <> Activity.Attachment.DisplayName) Then
                                        Activity.AttachmentToRemove = Activity.Attachment
                                    End If
                                End If




                            ' The check box value is written to the target first and then read
                            ' back from it into the sub-entity's "Private" field on the current
                            ' bound item, so both hold the same value.
                            Case "Private".ToUpper
                                If Me.Activity Is Nothing Then
                                    ActivityTemplate.IsPrivate = CType(cControl, CheckBoxGallanex).Checked
                                    CustomSubEntity.GetFieldDescriptorByANYString("Private", EntityManager).SetValue(EntityBindingSource.Current, ActivityTemplate.IsPrivate)
                                Else
                                    Activity.IsPrivate = CType(cControl, CheckBoxGallanex).Checked
                                    CustomSubEntity.GetFieldDescriptorByANYString("Private", EntityManager).SetValue(EntityBindingSource.Current, Activity.IsPrivate)
                                End If

                            ' Cleared on the activity is mirrored into the sub-entity field named
                            ' "Completed", not "Cleared".
                            Case "Cleared".ToUpper
                                If Me.Activity Is Nothing Then
                                    ActivityTemplate.IsCleared = CType(cControl, CheckBoxGallanex).Checked
                                    CustomSubEntity.GetFieldDescriptorByANYString("Completed", EntityManager).SetValue(EntityBindingSource.Current, ActivityTemplate.IsCleared)
                                Else
                                    Activity.IsCleared = CType(cControl, CheckBoxGallanex).Checked
                                    CustomSubEntity.GetFieldDescriptorByANYString("Completed", EntityManager).SetValue(EntityBindingSource.Current, Activity.IsCleared)
                                End If
                            ' Tags that pass the filter but name no known field are ignored.
                            Case Else


                        End Select

                    End If
                End If

            End If

            ' Children are visited whichever branch matched, so containers such as panels, and the
            ' inner parts of the composite controls, are all saved.
            If cControl.HasChildren Then
                For Each cCtrl As Control In cControl.Controls
                    SaveActivityFields(cCtrl)
                Next
            End If

        Catch ex As Exception
            Call LogError.Write(ex, "SaveActivityFields")
        End Try

    End Sub

    ''' <summary>
    ''' Sets pstrErrorMessage on the control of every binding in the manager whose binding member
    ''' equals pstrDataSourcePropertyName exactly. ErrorProvider treats an empty message as clearing
    ''' the error. The method is Shared and uses no form state.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, ByVal pErrorProvider As ErrorProvider, ByVal pstrDataSourcePropertyName As String, ByVal pstrErrorMessage As String)
        Try

            Dim binding As Binding
            For Each binding In pBindingBase.Bindings
                If binding.BindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(binding.Control, pstrErrorMessage)
                End If
            Next
        Catch ex As Exception
            Call LogError.Write(ex, "BindErrorToControl")
        End Try
    End Sub

    ''' <summary>
    ''' ResetCurrentItem makes the bound controls read the current item again, so changes made to it
    ''' in code appear on screen.
    ''' </summary>
    Public Sub RefreshUI()

        EntityBindingSource.ResetCurrentItem()

    End Sub

    ''' <summary>
    ''' Each call builds a new navigation panel docked to the top of the form. Its high TabIndex
    ''' puts it last in the tab order, and TabStop False keeps it out of tabbing.
    ''' </summary>
    Public Sub NavBarAdd()
        Try

            usrPanelNavBar = New usrPanelNavBarV2
            usrPanelNavBar.Dock = System.Windows.Forms.DockStyle.Top
            usrPanelNavBar.Location = New System.Drawing.Point(0, 0)
            usrPanelNavBar.Name = "PanelNavBar"
            usrPanelNavBar.Size = New System.Drawing.Size(828, 35)
            usrPanelNavBar.TabStop = False
            usrPanelNavBar.TabIndex = 99999
            Me.Controls.Add(usrPanelNavBar)
        Catch ex As System.Exception
            Call LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarAdd")

        End Try
    End Sub

    Public Sub NavBarRemove()
        Try

        Catch ex As System.Exception
            Call LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarRemove")

        End Try
    End Sub

    ''' <summary>
    ''' Opens the layout designer for this entity as a modal dialog while this form is hidden, then
    ''' closes this form with DialogResult.Ignore, a result distinct from OK and Cancel.
    ''' </summary>
    Private Sub OpenDesigner()
        Try
            Dim entity As String = Nothing

            Me.NavBarRemove()

            entity = GetEntityName()

            ' The designer receives the layout file, this form, the activity table, the entity
            ' name and its custom entity descriptor, along with the host application and
            ' framework.
            Dim newForm As New Gallanex.UI.Designer.DesignerShell(DLYLayoutFileName, Me, ACTData.ACTTableName.TBL_ACTIVITY, entity, HostApplication, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, entity), False, False)


            Me.Hide()


            Try
                ' ShowDialog blocks until the designer is closed, so the code after it runs only
                ' once the designer has been closed.
                newForm.ShowDialog(HostApplication)
            Catch ex2 As System.IO.FileLoadException

                ' The 31 characters are the length of "Could not load file or assembly". A message
                ' shorter than that makes Substring throw, which passes to the outer handler after
                ' Finally runs, and the form is then not closed.
                If ex2.Message.Substring(0, 31) = "Could not load file or assembly" Then

                    ' The source path is built from the framework folder named by the runtime
                    ' image version of the assembly that defines the exception type, plus the
                    ' failed assembly's simple name and ".dll".
                    Dim mscoffice10dll As String = "C:\Windows\Microsoft.NET\Framework\" & ex2.GetType.Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(ex2.FileName).Name & ".dll"
                    ' The target is a file of the same name in the Plugins folder under the
                    ' application's startup path.
                    Dim newpluginfile As String = Application.StartupPath & "\" & "Plugins" & "\" & New System.Reflection.AssemblyName(ex2.FileName).Name & ".dll"

                    ' The copy is offered only when the framework file exists, the plugin copy
                    ' does not yet exist, and the user answers Yes.
                    If System.IO.File.Exists(mscoffice10dll) Then

                        If Not System.IO.File.Exists(newpluginfile) Then

                            If MessageBox.Show("ERROR: Could not load file or assembly: " & ex2.FileName & vbCr & _
                                    "Microsoft framework files access was denied." & vbCr & vbCr & _
                                    "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                                File.Copy(mscoffice10dll, newpluginfile)

                                ' Success is reported only when the file is found after the copy.
                                ' A failing File.Copy throws to the outer handler instead of
                                ' reaching this check.
                                If System.IO.File.Exists(newpluginfile) Then
                                    MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & _
                                        "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If

                            End If
                        End If

                    End If

                Else
                    ' Any other load failure is logged with its own message as context.
                    Gallanex.Common.Utilities.LogError.Write(ex2, ex2.Message)
                End If

            Catch ex3 As Exception
                Call LogError.Write(ex3, "ToolKitDesigner")

            Finally
                ' The designer is disposed whether it closed normally or failed.
                newForm.Dispose()
            End Try

            ' The Ignore result is set just before Close, so the form closes with that result
            ' whatever the designer did, unless an exception skipped these lines.
            Me.DialogResult = System.Windows.Forms.DialogResult.Ignore
            Me.Close()
        Catch ex As Exception
            Call LogError.Write(ex, "ToolKitDesigner")


        End Try
    End Sub

#End Region

End Class
