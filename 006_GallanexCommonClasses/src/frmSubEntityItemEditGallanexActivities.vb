' Runs a data-entry form that edits one Act activity, or an activity template when no activity is
' given, shown through a custom sub-entity record held in a BindingSource. A constructor picks or
' installs a .dly layout file, applies it, copies the activity's contacts, companies, groups and
' opportunities onto the current record, and binds the layout's controls through SetBinding and
' BindControl. The nav bar buttons reach their handlers through the WithEvents field that
' UpdateNavBar finds by name, and most of those handlers call SaveChanges before they move, print
' or report. SaveChanges copies the unbound controls into the activity through SaveActivityFields,
' checks the times, and then updates the record and the activity. The Closing handlers either save
' or confirm a cancel, and math formula rows recalculate when formula fields validate and when the
' form opens or closes.
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Act.Shared
Imports Gallanex.Common.Views
Imports Gallanex.Common.Toolkit
Imports Act.Framework
Imports Act.Framework.Activities
Imports System.IO
Imports Act.Framework.Users
Imports Act.Framework.MutableEntities
Imports System.Reflection
Imports Act.Framework.Attachments
Imports Act.Framework.Contacts
Imports Act.Framework.ActivityControls
Imports Act.Framework.CustomEntities
Imports Act.Framework.SupplementalFiles
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Classes.CustomControls
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Histories
Imports Act.Framework.ActivityResources
Imports Gallanex.UI.Designer
Imports Act.Framework.Transactions
Imports Janus.Windows.GridEX
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Classes.ActivityControls

Partial Public Class frmSubEntityItemEditGallanexActivities
    Inherits CustomControls.FormDataEntryGallanex

    ''' <summary>
    ''' Declared Shared, so every instance of this form reads and writes the same host framework.
    ''' Constructing another instance replaces the value seen by any instance that is already open.
    ''' </summary>
    Friend Shared _HostFramework As ActFramework
    ''' <summary>
    ''' Also Shared. The HostApplication property is typed Object but stores into this
    ''' ActApplication field, so every instance sees the value assigned most recently.
    ''' </summary>
    Friend Shared _HostApplication As ActApplication

    ''' <summary>
    ''' The activity being edited. When it is Nothing, the code throughout falls back to
    ''' _ActivityTemplate, so one of the two must be set for a save, the time check or the title to
    ''' succeed.
    ''' </summary>
    Friend _Activity As Activity
    ''' <summary>
    ''' The template edited by the template constructor. It is read whenever _Activity is Nothing.
    ''' </summary>
    Friend _ActivityTemplate As ActivityTemplate

    ''' <summary>
    ''' Full path of the .dly layout file. When a constructor receives an empty value, it builds the
    ''' path there from the shared preference folder and the activity type name. OpenDesigner later
    ''' reuses the same path.
    ''' </summary>
    Private DLYLayoutFileName As String = String.Empty
    ''' <summary>
    ''' Contact list object containing a list of users
    ''' that has been set instead of the current calendars users.
    ''' </summary>
    Dim UserList As Act.Framework.Contacts.ContactList
    ''' <summary>
    ''' Contact list object containing a list of non-users
    ''' that has been set instead of the current calendars non-users.
    ''' </summary>
    Dim NonUsersList As Act.Framework.Contacts.ContactList
    ''' <summary>
    ''' Contact list object containing a list of contacts
    ''' that has been set instead of the current calendars attendees.
    ''' </summary>
    Dim ContactList As Act.Framework.Contacts.ContactList

    ''' <summary>
    ''' Per-entity preferences. The Closing handler writes window position and size here, and
    ''' UpdateNavBar passes its PreferenceFolderShared to the nav bar. The constructors create it
    ''' when the caller passes Nothing.
    ''' </summary>
    Private Preferences_Entity As Preferences_View
    ''' <summary>
    ''' Workgroup-wide preferences. It supplies the quick print flags, ConfirmCancel, the formula
    ''' background colours, the shared folder and the math formula dataset. The constructors create
    ''' it when the caller passes Nothing.
    ''' </summary>
    Private PreferencesNetwork As Preferences_Impact
    ''' <summary>
    ''' Prefix for the window placement keys, built in the constructor from the form name,
    ''' EntityName and the activity type name, joined by underscores.
    ''' </summary>
    Private FormNameForLocation As String = String.Empty

#Region " UI Save and Close "
#Region " UI Save and Close - Declarations "
    ''' <summary>
    ''' This field is WithEvents, so assigning it in UpdateNavBar is what connects the Handles
    ''' clauses of the button handlers below. Until a control of a matching name is found, none of
    ''' those handlers fire.
    ''' </summary>
    Private WithEvents usrPanelNavBar As usrPanelNavBarActivity
    ''' <summary>
    ''' Found lazily by name in UpdateNavBar. It stays Nothing when the layout holds no control of
    ''' that name, and then no layout list is updated.
    ''' </summary>
    Private WithEvents usrLayoutDropdown As usrLayoutDropdownImpact
#End Region
#Region " UI Save - Save and Close "
    ''' <summary>
    ''' Closing does the saving itself. For any result other than Cancel, the Closing handler calls
    ''' SaveChanges and keeps the form open when that save fails.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
            Return
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub
#End Region
#Region " UI Save - Save Button _btnSave_Click "
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            ' Only a save that returns True refreshes the nav bar and shows the confirmation. A
            ' failed validation or time check leaves the form as it is, and this handler shows
            ' nothing further.
            If SaveChanges() = True Then
                UpdateNavBar()
                System.Windows.Forms.MessageBox.Show("This record was saved.", "Impact Suite", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk)
            End If
            Return
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub
#End Region
#Region " UI Save - Move First Button _btnFirst_Click "
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try
            ' Each move happens only after a successful save. Edits that fail validation or the
            ' end-before-start check therefore keep the form on the same record.
            If SaveChanges() = True Then
                Me.EntityBindingSource.MoveFirst()
                UpdateNavBar()
            End If
            Return
        Catch ex As Exception
            LogError.Write(ex, "btnFirst_Click")
        End Try
    End Sub
#End Region
#Region " UI Save - Move Back Button _btnBack_Click "
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnBackClick
        Try
            If SaveChanges() = True Then
                ' Same save-then-move pattern as btnFirst_Click, here stepping back one position.
                Me.EntityBindingSource.MovePrevious()
                UpdateNavBar()
            End If
            Return
        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try
    End Sub
#End Region
#Region " UI Save - Move Next Button _btnNext_Click "
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNextClick
        Try
            If SaveChanges() = True Then
                ' Same save-then-move pattern, here stepping forward one position.
                Me.EntityBindingSource.MoveNext()
                UpdateNavBar()
            End If
            Return
        Catch ex As Exception
            LogError.Write(ex, "btnNext_Click")
        End Try
    End Sub
#End Region
#Region " UI Save - Move Last Button _btnLast_Click "
    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnLastClick
        Try
            If SaveChanges() = True Then
                ' Same save-then-move pattern, here jumping to the last position.
                Me.EntityBindingSource.MoveLast()
                UpdateNavBar()
            End If
            Return
        Catch ex As Exception
            LogError.Write(ex, "btnLast_Click")
        End Try
    End Sub
#End Region
#Region " UI Save - Delete Button _btnDelete_Click "
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            ' The second button, No, is the default, so pressing Enter does not delete.
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' Remove acts on the list behind the binding source. Whatever item then becomes
                ' current is the next record handled below.
                Me.EntityBindingSource.Remove(Me.EntityBindingSource.Current)
                If EntityBindingSource.Current IsNot Nothing Then
                    ' The record that moves into the current position is written with Update
                    ' before the nav bar refreshes. NeedToRefreshList records that the list behind
                    ' the form has changed.
                    EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    NeedToRefreshList = True
                Else
                    ' With no record left, the form closes. DialogResult is not set here, so the
                    ' Closing handlers see whatever value it already holds.
                    Me.Close()
                End If
            End If
            Return
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub
#End Region
#Region " UI Save - New Button _btnNew_Click "
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            ' This form never creates records. The button only shows a message pointing the user
            ' to the list's context menu.
            System.Windows.Forms.MessageBox.Show("Not supported at this time. Please right-click on the list and select 'New' from the pop-up menu.",
                               "Impact Suite",
                               System.Windows.Forms.MessageBoxButtons.OK,
                               System.Windows.Forms.MessageBoxIcon.Information)
            Return
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub
#End Region
#Region " UI Save - Math Button _btnMath_Click "
    Private Sub btnMath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            ' Runs the same SaveChanges as the Save button. The nav bar refresh and the message
            ' follow only when it returns True.
            If SaveChanges() = True Then
                UpdateNavBar()
                System.Windows.Forms.MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub
#End Region
#Region " UI Save and Close - Cancel Button _uiBtnCancel_Click "
    Private Sub uiBtnCancel_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            ' Cancel makes the first Closing handler skip SaveChanges. The second handler may then
            ' ask for confirmation when ConfirmCancel is TRUE.
            DialogResult = Windows.Forms.DialogResult.Cancel
            Close()
            Return
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub
#End Region
#Region " UI Save - Quick Print _BtnQuickPrintClick "
    ''' <summary>
    ''' When QuickPrintLandscape is unset it is stored as FALSE here, as in
    ''' usrBtnPrint_Click.
    ''' </summary>
    Private Sub BtnQuickPrintClick_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick

        Try
            ' The page is portrait unless QuickPrintLandscape reads exactly TRUE.
            Dim Landscape As Boolean = False

            Try
                ' An empty preference is written back as FALSE, so the key exists from then on.
                ' Any read or write failure is swallowed and leaves Landscape False.
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintLandscape", "FALSE")
                Landscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch ex As Exception

            End Try

            ' Margins are in hundredths of an inch, so 30 on each side gives 0.3 inch.
            Dim Margin As New System.Drawing.Printing.Margins(30, 30, 30, 30)
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins = Margin
            ' PrintToPreview makes Print open a preview window instead of sending the page
            ' straight to the printer.
            PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = Landscape

            ' The nav bar and, when the layout has one, the designer toolbar are hidden, and the
            ' background is turned white, so the captured image shows only the record's fields.
            ' The Finally block below restores all three even when printing throws.
            Me.usrPanelNavBar.Visible = False
            Me.usrPanelNavBar.Visible = False

            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
            End If

            Dim backgroundcolor As System.Drawing.Color = Me.BackColor
            Me.BackColor = Color.White

            Try
                ' DoEvents lets the form repaint after the controls are hidden and the colour
                ' changes. Without it, PrintForm could capture the client area before the repaint.
                Application.DoEvents()
                PrintForm1.Print(Me, PowerPacks.Printing.PrintForm.PrintOption.ClientAreaOnly)
            Finally
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                    ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                End If
                Me.usrPanelNavBar.Visible = True

                Me.BackColor = backgroundcolor
            End Try

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub
#End Region
#Region " UI Save - BtnPrintClick "
    Private Sub usrBtnPrint_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnPrintClick

        Try

            ' The result of SaveChanges is not checked. Printing goes ahead even when validation
            ' fails, using whatever the controls and the record hold.
            Me.SaveChanges()

            Dim useQuickPrint As Boolean = False
            Dim isLandscape As Boolean = False
            Try

                ' Two workgroup preferences, each defaulted to FALSE when empty. QuickPrintButton
                ' chooses the form capture path over the print dialog, and QuickPrintLandscape
                ' sets the orientation for the capture path.
                If PreferencesNetwork.GetValue("QuickPrintButton") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintButton", "FALSE")
                useQuickPrint = IIf(PreferencesNetwork.GetValue("QuickPrintButton") = "TRUE", True, False)

                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintLandscape", "FALSE")
                isLandscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)

            Catch ex As Exception

            End Try

            If useQuickPrint = False Then

                ' oList and oSubListMan stay Nothing. The dialog receives only the current record
                ' and its managers.
                Dim oList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                Dim oSubListMan As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

                Dim oContact As Act.Framework.Contacts.Contact = Nothing
                Dim oCompany As Act.Framework.Companies.Company = Nothing
                Dim oGroup As Act.Framework.Groups.Group = Nothing

                Dim oContactList As Act.Framework.Contacts.ContactList = Nothing
                Dim oCompanyList As Act.Framework.Companies.CompanyList = Nothing
                Dim oGroupList As Act.Framework.Groups.GroupList = Nothing
                ' The first contact, company and group of the current record, when there are any,
                ' go to the print dialog. An empty or Nothing list leaves the matching value
                ' Nothing; for example, a record with contacts A and B passes A.
                oContactList = EntityBindingSource.Current.GetContacts(Nothing)
                oCompanyList = EntityBindingSource.Current.GetCompanies(Nothing)
                oGroupList = EntityBindingSource.Current.GetGroups(Nothing)

                If oContactList IsNot Nothing Then
                    If oContactList.Count > 0 Then
                        oContact = oContactList(0)
                    End If
                End If
                If oCompanyList IsNot Nothing Then
                    If oCompanyList.Count > 0 Then
                        oCompany = oCompanyList(0)
                    End If
                End If
                If oGroupList IsNot Nothing Then
                    If oGroupList.Count > 0 Then
                        oGroup = oGroupList(0)
                    End If
                End If

                Dim oNewDataRow As DataRow = Nothing


                ' When there is a grid, its current row is refilled from the activity by
                ' PopulateActivityRowGridEx and handed to the dialog. A failure there is ignored,
                ' and oNewDataRow keeps whatever it held when the failure occurred.
                If EntityGridEx IsNot Nothing Then
                    Try
                        oNewDataRow = EntityGridEx.GetRow.DataRow.Row
                        Activities.PopulateActivityRowGridEx(HostApplication, HostFramework, oNewDataRow, Activity, False, EntityGridEx, String.Empty, True, ParentEntityItem, ParentEntityManager, EntityBindingSource.Current, EntityManager, Nothing, 0, False, False)
                    Catch ex As Exception

                    End Try

                End If

                ' The print dialog is built for the activity table in SubEntityItemEditFromParent
                ' mode with tabs. It is disposed as soon as it closes.
                Dim oEntityDialog As New Gallanex.Common.DocEngine.frmDialogPrintEntity(HostApplication,
                                                                                  HostFramework,
                                                                                  GallanexEnumorators.EntityViewMode.SubEntityItemEditFromParent,
                                                                                  GallanexEnumorators.EntityTabMode.Tabs,
                                                                                  ACTData.ACTTableName.TBL_ACTIVITY,
                                                                                  String.Empty,
                                                                                  oNewDataRow,
                                                                                  EntityBindingSource.Current,
                                                                                  EntityManager,
                                                                                  ParentEntityItem,
                                                                                  ParentEntityManager,
                                                                                  oList,
                                                                                  oSubListMan,
                                                                                  Activity,
                                                                                  Nothing,
                                                                                  oContact,
                                                                                  oCompany,
                                                                                  oGroup,
                                                                                  PreferencesNetwork,
                                                                                  Preferences_Entity,
                                                                                  0,
                                                                                  0,
                                                                                  0,
                                                                                  Nothing)
                oEntityDialog.ShowDialog()
                oEntityDialog.Dispose()
            Else


                ' Same capture path as BtnQuickPrintClick_Click, with the orientation taken from
                ' isLandscape.
                Dim Margin As New System.Drawing.Printing.Margins(30, 30, 30, 30)
                PrintForm1.PrinterSettings.DefaultPageSettings.Margins = Margin
                PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
                PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = isLandscape

                Me.usrPanelNavBar.Visible = False
                Me.usrPanelNavBar.Visible = False

                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                    ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
                End If

                Dim backgroundcolor As System.Drawing.Color = Me.BackColor
                Me.BackColor = Color.White

                Try
                    Application.DoEvents()
                    PrintForm1.Print(Me, PowerPacks.Printing.PrintForm.PrintOption.ClientAreaOnly)
                Finally
                    If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                        ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                    End If
                    Me.usrPanelNavBar.Visible = True

                    Me.BackColor = backgroundcolor
                End Try
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub
#End Region
#Region " UI Save - BtnOpenParentClick "
    Private Sub usrBtnOpenParent_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
        Try
            Dim sParentID As String = String.Empty
            Dim sParentName As String = String.Empty


            ' Both values come from the fields with the aliases ParentEntityID and
            ' ParentEntityName on the current record. A Nothing value leaves the matching string
            ' empty.
            If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                sParentID = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current).ToString
            End If
            If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                sParentName = CType(CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current), String)
            End If

            ' If either value is empty, the handler stops here with a message, before the Guid
            ' parse below can run.
            If sParentID = String.Empty Or sParentName = String.Empty Then
                System.Windows.Forms.MessageBox.Show("This record is not attached to a parent.", "Impact Suite", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            ' The parent is looked up in the manager for the entity named by ParentEntityName. New
            ' Guid throws FormatException for an ID that is not a GUID, and the Catch logs it.
            Dim oManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, sParentName)
            Dim oCustomSubEntity As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(CStr(sParentID)), oManager)

            ' A parent that cannot be found by that GUID is skipped without a message. A parent
            ' that is found opens in its own edit form in List mode.
            If oCustomSubEntity IsNot Nothing Then
                CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.List, GallanexEnumorators.EntityTabMode.SubEntityList, oCustomSubEntity, Nothing, oManager)
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try
    End Sub
#End Region
#Region " UI Save - BtnDesignerClick "
    Private Sub usrBtnDesigner_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        ' No Try block is needed here because OpenDesigner catches and logs its own exceptions.
        OpenDesigner()
    End Sub
#End Region
#Region " UI Save - BtnActivityClick "
    Private Sub usrBtnActivity_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnActivityClick

        Try

            ' The activity type is always looked up by the name Call. The new activity is attached
            ' to the current record's contacts.
            Dim oActivityType As ActivityType = HostFramework.Activities.GetActivityType("Call")
            Activities.CreateActivity(HostApplication, HostFramework, oActivityType, EntityBindingSource.Current.GetContacts(Nothing))

        Catch ex As Exception
            LogError.Write(ex, "usrBtnActivity_Click")
        End Try

    End Sub
#End Region
#Region " UI Save - usrBtnNote_Click "
    Private Sub usrBtnNote_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnNoteClick
        Try
            ' Without a binding source, the note is created with no contacts.
            If EntityBindingSource Is Nothing Then
                HostApplication.UINoteManager.InsertNote()
            Else

                ' The note is attached to the record's contacts only when the binding source holds
                ' a CustomEntityList of CustomSubEntityGallanex.
                If TypeOf EntityBindingSource.DataSource Is Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) Then
                    HostApplication.UINoteManager.InsertNote(EntityBindingSource.Current.GetContacts(Nothing))
                Else
                    HostApplication.UINoteManager.InsertNote()
                End If

            End If
            Return
        Catch ex As Exception
            LogError.Write(ex, "usrBtnNote_Click")
        End Try
    End Sub
#End Region
#Region " UI Save - usrBtnHistory_Click "
    Private Sub usrBtnHistory_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnHistoryClick
        Dim oHistoryType As Act.Framework.Histories.HistoryType
        Dim oHistory As Act.Framework.Histories.History = Nothing
        Try
            ' SystemHistoryType.All selects every history type. The contacts and opportunities
            ' come from the current record, and oHistory stays Nothing.
            oHistoryType = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.All)
            Dim oHistoryDialog As New Gallanex.Common.Views.frmRecordHistoryExtended(Me.HostApplication, HostApplication.ActFramework, PreferencesNetwork, oHistoryType, EntityBindingSource.Current.GetContacts(Nothing), EntityBindingSource.Current.GetOpportunities(Nothing), oHistory, "")
            ' Shown modally with this form as its owner, then disposed.
            oHistoryDialog.ShowDialog(Me)
            oHistoryDialog.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "usrBtnHistory_Click")
        End Try
    End Sub
#End Region

#Region " UI Recurrance "
    Private Sub BtnRecurrenceClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnRecurrenceClick
        Try

            ' The recurrence dialog is given Activity, not ActivityTemplate.
            Dim oFormRecur As New frmActivityRecurrence(HostApplication, HostFramework, Activity)
            oFormRecur.ShowDialog()
            oFormRecur.Dispose()
            ' The label is refreshed after the dialog closes, whatever result the dialog returned.
            UpdateRecurranceText()

            Return
        Catch ex As Exception
            LogError.Write(ex, "BtnRecurrenceClick_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the label named RecurSpec1, when the layout has one, with the RecurSpec text of
    ''' Activity, or of ActivityTemplate when Activity is Nothing. A pattern whose text is exactly
    ''' Occurs Once blanks the label, so a one-off activity shows nothing.
    ''' </summary>
    Private Sub UpdateRecurranceText()
        Try
            Dim lblRecurSpec As Label = CType(ACTAPPFunctions.FindControlByName("RecurSpec1", Me), Label)
            If lblRecurSpec IsNot Nothing Then
                If Activity IsNot Nothing Then
                    If Activity.RecurSpec.ToString() <> "Occurs Once" Then
                        lblRecurSpec.Text = Activity.RecurSpec.ToString()
                    Else
                        lblRecurSpec.Text = ""
                    End If
                Else
                    ' When neither an activity nor a template is set, the exception thrown here is
                    ' logged and the label keeps its previous text.
                    If ActivityTemplate.RecurSpec.ToString() <> "Occurs Once" Then
                        lblRecurSpec.Text = ActivityTemplate.RecurSpec.ToString()
                    Else
                        lblRecurSpec.Text = ""
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "UpdateRecurranceText")
        End Try
    End Sub
#End Region
#Region " UI Invite and Resources "
    Private Sub BtnInviteClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnInviteClick
        Try
            ' The invite dialog edits Activity. Only an OK result changes the organizer, which
            ' becomes the calendar delegate grantor for the user ID the dialog returns.
            Dim oFormInvite As New frmActivityInvite(HostApplication, HostFramework, Activity)
            If oFormInvite.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Activity.Organizer = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(oFormInvite.GetOrganizeUserId())
            End If
            oFormInvite.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "BtnInviteClick_Click")
        End Try
    End Sub
    ''' <summary>
    ''' The resources to edit come from ActivityTemplate when it is set, otherwise from Activity. On
    ''' OK, each collection that exists is cleared and refilled with the dialog's list, so a form
    ''' holding both adds every resource to both. Cancel leaves both unchanged.
    ''' </summary>
    Private Sub BtnResourcesClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnResourcesClick
        Dim oResources As ActivityResourceCollection = Nothing
        Dim oFormResources As frmActivityResources
        Try
            If Activity IsNot Nothing Then oResources = Activity.Resources
            If ActivityTemplate IsNot Nothing Then oResources = ActivityTemplate.Resources

            oFormResources = New frmActivityResources(HostApplication, HostFramework, oResources)
            If oFormResources.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If Activity IsNot Nothing Then Activity.Resources.Clear()
                If ActivityTemplate IsNot Nothing Then ActivityTemplate.Resources.Clear()

                For Each oResource As ActivityResource In oFormResources.GetResourceCollection()
                    If Activity IsNot Nothing Then Activity.Resources.Add(oResource)
                    If ActivityTemplate IsNot Nothing Then ActivityTemplate.Resources.Add(oResource)
                Next
            End If
            ' Disposed whatever the dialog returned, unless an exception above has already moved
            ' control to the Catch.
            oFormResources.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "BtnResourcesClick_Click")
        End Try
    End Sub
#End Region
#End Region

#Region " Form - Methods - Form Load - Bindings - Variables "

#Region " Form - Methods - Form Load - Bindings - Variables "
    ''' <summary>
    ''' The template constructor sets this property. The activity constructor leaves it Nothing.
    ''' </summary>
    Friend Property ActivityTemplate() As Act.Framework.Activities.ActivityTemplate
        Get
            Return _ActivityTemplate
        End Get
        Set(ByVal Value As Act.Framework.Activities.ActivityTemplate)
            _ActivityTemplate = Value
        End Set
    End Property
    ''' <summary>
    ''' The preferred target of every save. When it is Nothing, all writes go to ActivityTemplate
    ''' instead.
    ''' </summary>
    Friend Property Activity() As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal Value As Act.Framework.Activities.Activity)
            _Activity = Value
        End Set
    End Property
    ''' <summary>
    ''' Lets a caller read back the activity after the dialog has closed.
    ''' </summary>
    Public Function GetActivity() As Activity
        Return Activity
    End Function
#End Region
#End Region

    ''' <summary>
    ''' Returns a contact list object containing the users
    ''' of the given list.
    ''' </summary>
    ''' <param name="ContactList"></param>
    Public Function SetUserList(ByVal ContactList As ContactList) As ContactList
        ' Makes two passes over the list. The first counts contacts of type User to size the
        ' array, and the second fills the array with their IDs. For example, five contacts of
        ' which two are users give an array of length 2 filled at indexes 0 and 1; with no users,
        ' ReDim to -1 gives an empty array.
        Dim index As Integer = 0
        Dim count As Integer = 0
        Dim accessors As Guid()

        For Each Contact As Contact In ContactList
            If Contact.ContactType = ContactType.User Then count += 1

        Next
        ReDim accessors(count - 1)

        For Each Contact As Contact In ContactList
            If Contact.ContactType = ContactType.User Then
                accessors(index) = Contact.ID
                index += 1
            End If

        Next
        ' The collected IDs are resolved back to contacts. The result is kept in UserList and also
        ' returned.
        UserList = Contacts.GetContactListByIDs(HostFramework, Nothing, accessors)

        Return UserList
    End Function

    ''' <summary>
    ''' Returns a contact list object containing a list of non-users
    ''' that has been set instead of the current calendars non-users.
    ''' </summary>
    ''' <param name="ContactList"></param>
    Public Function SetNonUsersList(ByVal ContactList As ContactList) As ContactList
        ' Same two-pass pattern as SetUserList, but it keeps contacts of type Contact and leaves
        ' users out. The result is stored in NonUsersList.
        Dim index As Integer = 0
        Dim count As Integer = 0
        Dim accessors As Guid()

        For Each Contact As Contact In ContactList
            If Contact.ContactType = ContactType.Contact Then count += 1

        Next
        ReDim accessors(count - 1)

        For Each Contact As Contact In ContactList
            If Contact.ContactType = ContactType.Contact Then
                accessors(index) = Contact.ID
                index += 1
            End If

        Next
        NonUsersList = Contacts.GetContactListByIDs(HostFramework, Nothing, accessors)

        Return NonUsersList
    End Function
#Region " Form - Methods - Methods Publicly Accessable "
    ''' <summary>
    ''' These Get methods give callers outside the form read access to its context. Each returns its
    ''' backing field directly.
    ''' </summary>
    Public Function GetEntityName() As String
        Return _EntityName
    End Function
    Public Function GetEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _EntityManager
    End Function
    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        Return _EntityDescriptor
    End Function
    Public Function GetEntityItem() As CustomSubEntityGallanex
        ' CType throws when the current item is not a CustomSubEntityGallanex. Reading Current
        ' fails when the binding source itself is Nothing.
        Return CType(EntityBindingSource.Current, CustomSubEntityGallanex)
    End Function
    Public Function GetEntityBindingSource() As BindingSource
        Return EntityBindingSource
    End Function
    Public Sub ClearEntityBindingSource()
        ' After this call, every member that reads EntityBindingSource.Current throws, and
        ' usrBtnNote_Click takes its path without contacts.
        EntityBindingSource = Nothing
    End Sub
    Public Function GetEntityGridEx() As GridEX
        Return _EntityGridEx
    End Function
    Public Function GetParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _ParentEntityManager
    End Function
    Public Function GetParentEntityItem() As CustomSubEntityGallanex
        Return _ParentEntityItem
    End Function
    Public Function GetHostFramework() As ActFramework
        Return HostFramework
    End Function
    Public Function GetHostApplication() As ActApplication
        Return HostApplication
    End Function
    Public Function GetIsNew() As Boolean
        Return _isNew
    End Function

#End Region
#Region " Form - Methods - Methods Shared and Private "
    ''' <summary>
    ''' Typed Object but stored in the shared ActApplication field, so the setter converts the
    ''' value, and a value of any other type throws InvalidCastException.
    ''' </summary>
    Friend Property HostApplication() As Object
        Get
            Return _HostApplication
        End Get
        Set(ByVal Value As Object)
            _HostApplication = Value
        End Set
    End Property
    ''' <summary>
    ''' Backed by the Shared _HostFramework field, so its value is common to all instances.
    ''' </summary>
    Friend Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal Value As ActFramework)
            _HostFramework = Value
        End Set
    End Property
    ''' <summary>
    ''' The argument is never read. The property reads and writes one flag for the whole form, and
    ''' SaveChanges sets that flag when validation fails.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal Value As Boolean)
            _isDirty = Value
        End Set
    End Property
    Private Property isNew() As Boolean
        Get
            Return _isNew
        End Get
        Set(ByVal Value As Boolean)
            _isNew = Value
        End Set
    End Property
    ''' <summary>
    ''' Set by btnDelete_Click after a delete leaves another record current.
    ''' </summary>
    Private Property NeedToRefreshList() As Boolean
        Get
            Return _NeedToRefreshList
        End Get
        Set(ByVal Value As Boolean)
            _NeedToRefreshList = Value
        End Set
    End Property
    Private Property EntityGridEx As GridEX
        Get
            Return _EntityGridEx
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            _EntityGridEx = Value
        End Set
    End Property
    Private Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property
    Private Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal Value As CustomEntityDescriptor)
            _EntityDescriptor = Value
        End Set
    End Property
    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
        End Set
    End Property
    ''' <summary>
    ''' Public and settable from outside the form. ClearEntityBindingSource sets it to Nothing.
    ''' </summary>
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            _EntityBindingSource = Value
        End Set
    End Property
    Private Property ParentEntityItem() As CustomSubEntityGallanex
        Get
            Return _ParentEntityItem
        End Get
        Set(ByVal Value As CustomSubEntityGallanex)
            _ParentEntityItem = Value
        End Set
    End Property
    Private Property ParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ParentEntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _ParentEntityManager = Value
        End Set
    End Property
    Private Property ACTTable() As String
        Get
            Return _ACTTable
        End Get
        Set(ByVal Value As String)
            _ACTTable = Value
        End Set
    End Property
#End Region
#Region " Form - Methods - Form Load - Constructor "
#Region " Form - Methods - Form Load - Bindings  Variables "
    ''' <summary>
    ''' The WithEvents field behind the EntityBindingSource property. BindControl also pushes it
    ''' into every control that exposes an EntityBindingSource property.
    ''' </summary>
    Private WithEvents _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ACTTable As String = String.Empty
    Private _NeedToRefreshList As Boolean = False
    Private _isNew As Boolean = False
    Private _isDirty As Boolean = False
    Private _ParentEntityForm As frmSubEntityItemEditGallanex
#End Region
#Region "Form - Methods - Form Load - Constructor"
    ''' <summary>
    ''' This parameterless constructor only builds the designer controls and sets no context.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Builds the form for an activity template. It sets the context fields, prepares the
    ''' preferences, finds or installs the .dly layout, applies it, copies the template's contacts,
    ''' companies, groups and opportunities onto the current record, binds the controls and sets the
    ''' title. Each of the two Try blocks logs its own failure, so a failure in the first does not
    ''' stop the layout step. The math formulas for opening are left to ShowEntityDialog.
    ''' </summary>
    Public Sub New(HostApplication As ACT.UI.ActApplication,
                   HostFramework As ACT.Framework.ActFramework,
                   cActivityTemplate As Act.Framework.Activities.ActivityTemplate,
                   isNew As Boolean,
                   sEntityName As String,
                   cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                   cBindingSource As System.Windows.Forms.BindingSource,
                   cSubEntityItem As CustomSubEntityGallanex,
                   cParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                   cParentEntityItem As CustomSubEntityGallanex,
                   cEntityGridEx As Janus.Windows.GridEX.GridEX,
                   Preferences_Entity As Preferences_View,
                   Preferences As Preferences_Impact,
                   ByVal entityIcon As System.Drawing.Icon,
                   DLYLayoutFileName As String)

        MyBase.New()
        InitializeComponent()

        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.EntityManager = cEntityManager
            Me.ActivityTemplate = cActivityTemplate
            Me.isNew = isNew
            Me.DLYLayoutFileName = DLYLayoutFileName

            Me.FormNameForLocation = Me.Name & "_" & EntityName & "_" & Me.ActivityTemplate.TypeName

            Me.EntityBindingSource = cBindingSource
            Me.EntityName = sEntityName
            Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityName)
            Me.EntityGridEx = cEntityGridEx
            Me.ParentEntityManager = cParentEntityManager
            Me.ParentEntityItem = cParentEntityItem

            Me.Preferences_Entity = Preferences_Entity
            Me.PreferencesNetwork = Preferences


            ' The error provider shows errors for the same list and member the binding source
            ' uses, and always blinks them.
            If Not EntityBindingSource Is Nothing Then
                errorProvider1.DataSource = EntityBindingSource.DataSource
                errorProvider1.DataMember = EntityBindingSource.DataMember
                errorProvider1.ContainerControl = Me
                errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If


            ' The local preference folder sits under the support folder, and the workgroup path
            ' comes from the supplemental file manager. Both feed the preference objects built
            ' below when the caller passed none.
            Dim sLocalPath As String = String.Concat(GallanexEnumorators.GetPreferencePath(), "\", GallanexEnumorators.GallanexSupportFolder, "Gallanex.UI.Toolkit\")
            Dim sWGPath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString()

            ' A shared folder that does not exist falls back to <workgroup>\Gallanex\Toolkit\. The
            ' trailing backslash matters because file names are appended to it directly.
            If PreferencesNetwork Is Nothing Then PreferencesNetwork = New Preferences_Impact(sLocalPath, sWGPath, HostFramework.CurrentDatabase)
            If Not System.IO.Directory.Exists(PreferencesNetwork.PreferenceFolderShared) Then
                PreferencesNetwork.PreferenceFolderShared = String.Concat(sWGPath, "\Gallanex\Toolkit\")
            End If
            ' Built only when the caller passed none, for EntityName, with
            ' PreferencesNetwork.SharedPreferences() as read after the shared folder check above.
            If Me.Preferences_Entity Is Nothing Then Me.Preferences_Entity = New Preferences_View(sLocalPath, sWGPath, Me.HostFramework.CurrentDatabase, EntityName, PreferencesNetwork.SharedPreferences(), String.Empty)

            ' Called here so the nav bar is found and its handlers are connected even if the
            ' layout step below fails.
            UpdateNavBar()

        Catch ex As Exception
            LogError.Write(ex, "frmActivities:New")
        End Try


        Try

            ' When no file name was given, the path becomes the shared folder, then EntityName and
            ' a backslash, then the type name with spaces turned into underscores before
            ' StripInvalidCharacters, then .dly. For example, type Phone Call for entity Visits
            ' gives Visits\Phone_Call.dly under the shared folder.
            If Me.DLYLayoutFileName = String.Empty Then
                Me.DLYLayoutFileName = PreferencesNetwork.PreferenceFolderShared & EntityName & "\" &
                    Gallanex.Common.Utilities.Strings.StripInvalidCharacters(ActivityTemplate.Type.Name.ToString().Replace(" ", "_"), "") & ".dly"
            End If

            ' InstallTemplates receives the path and the upper-cased type name. An empty return
            ' leads to a DesignerShell being constructed for that file with both trailing flags
            ' True, and its reference is not kept.
            If Activities.InstallTemplates(Me.DLYLayoutFileName, ActivityTemplate.Type.Name.ToString().ToUpper()) = String.Empty Then
                Dim DesignerLayout As New DesignerShell(Me.DLYLayoutFileName, Me, ACTData.ACTTableName.TBL_ACTIVITY, EntityName, Me.HostApplication, Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityName), True, True)
            End If

            ' Everything that depends on the layout runs only when the file exists. Otherwise the
            ' user is told, and the form keeps only the controls its designer created.
            If System.IO.File.Exists(Me.DLYLayoutFileName) Then

                ' FormLayoutSync does its work when it is constructed. The object is not used
                ' afterwards.
                Dim oLayoutSync As New FormLayoutSync(Me, Me.DLYLayoutFileName, True)
                oLayoutSync = Nothing

                ' The template's contacts, companies, groups and opportunities are copied onto the
                ' current record only when a list is non-empty and a current record exists. An
                ' empty list leaves the record's own list as it was.
                ContactList = Activities.GetContacts(Me.HostFramework, ActivityTemplate)

                Dim oCompanyList As Act.Framework.Companies.CompanyList
                Dim oGroupList As Act.Framework.Groups.GroupList
                Dim oOpportunities As Act.Framework.Opportunities.OpportunityList


                If Not ContactList Is Nothing Then
                    If ContactList.Count <> 0 Then
                        If EntityBindingSource IsNot Nothing AndAlso EntityBindingSource.Current IsNot Nothing Then
                            EntityBindingSource.Current.setContacts(ContactList)
                        End If
                    End If
                End If

                oCompanyList = Activities.GetCompanies(Me.HostFramework, ActivityTemplate)
                If Not oCompanyList Is Nothing Then
                    If oCompanyList.Count <> 0 Then
                        If EntityBindingSource IsNot Nothing AndAlso EntityBindingSource.Current IsNot Nothing Then
                            EntityBindingSource.Current.setCompanies(oCompanyList)
                        End If
                    End If
                End If

                oGroupList = Activities.GetGroups(Me.HostFramework, ActivityTemplate)
                If Not oGroupList Is Nothing Then
                    If oGroupList.Count <> 0 Then
                        If EntityBindingSource IsNot Nothing AndAlso EntityBindingSource.Current IsNot Nothing Then
                            EntityBindingSource.Current.setGroups(oGroupList)
                        End If
                    End If
                End If

                oOpportunities = Activities.GetOpportunities(Me.HostFramework, ActivityTemplate)
                If System.Reflection.Assembly.GetEntryAssembly.GetName().Version > New Version(12, 0, 0, 0) Then
                    If Not oOpportunities Is Nothing Then
                        If oOpportunities.Count <> 0 Then
                            If EntityBindingSource IsNot Nothing AndAlso EntityBindingSource.Current IsNot Nothing Then
                                EntityBindingSource.Current.setOpportunities(oOpportunities)
                            End If
                        End If
                    End If
                End If

                ' Controls are bound only after the layout has created them, and the nav bar is
                ' looked up again because the layout may have added it.
                If EntityBindingSource IsNot Nothing Then
                    SetBinding()
                    UpdateNavBar()
                End If

            Else
                MessageBox.Show("File is missing: " & Me.DLYLayoutFileName & vbCr & vbCr & "Could not load the custom layout.",
                                "Impact Suite",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)

            End If
            Try
                ' The title is Edit followed by the template's type name. Any failure, such as a
                ' missing template, leaves just Edit.
                If Not ActivityTemplate Is Nothing Then
                    Me.Text = "Edit " & ActivityTemplate.Type.Name.ToString()
                Else
                    Me.Text = "Edit " & Activity.Type.Name.ToString()
                End If

                ' The window scrolls, has a fixed size and has no control box or icon, so it is
                ' closed through the nav bar buttons.
                Me.AutoScroll = True
                Me.ControlBox = False
                Me.Icon = Nothing
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            Catch ex As Exception
                Me.Text = "Edit "
            End Try

        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanexActivities:New")
        End Try


        ' SetPosition runs outside both Try blocks, so an exception from it reaches the caller of
        ' the constructor. UpdateRecurranceText catches its own exceptions.
        SetPosition()
        UpdateRecurranceText()

    End Sub
    ''' <summary>
    ''' Builds the form for an existing or new activity. It follows the template constructor's
    ''' steps, and also shows a mobile top panel, takes the layout from a CALENDAR or CALENDARMOBILE
    ''' folder, leaves the title blank on mobile and runs the math formulas for opening. Setting
    ''' FormOpenMathDone here stops ShowEntityDialog from running those formulas again.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ACT.UI.ActApplication,
                   ByVal HostFramework As ACT.Framework.ActFramework,
                   ByVal Activity As Act.Framework.Activities.Activity,
                   ByVal isNew As Boolean,
                   sEntityName As String,
                   cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                   cBindingSource As System.Windows.Forms.BindingSource,
                   cSubEntityItem As CustomSubEntityGallanex,
                   cParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                   cParentEntityItem As CustomSubEntityGallanex,
                   cEntityGridEx As Janus.Windows.GridEX.GridEX,
                   Preferences_Entity As Preferences_View,
                   Preferences As Preferences_Impact,
                   ByVal entityIcon As System.Drawing.Icon,
                   DLYLayoutFileName As String)

        MyBase.New()
        InitializeComponent()

        ' On a mobile computer the top panel is shown and brought to the front. Otherwise it is
        ' hidden.
        Dim IS_MOBILE As Boolean = Utilities.Computer.isMobile
        If IS_MOBILE = True Then
            Me.pnlTopMobile.Visible = True
            Me.pnlTopMobile.BringToFront()
        Else
            Me.pnlTopMobile.Visible = False
        End If

        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.EntityManager = cEntityManager
            Me.Activity = Activity
            Me.isNew = isNew
            Me.DLYLayoutFileName = DLYLayoutFileName

            ' Uses Activity.TypeName here, where the template constructor uses the template's type
            ' name.
            Me.FormNameForLocation = Me.Name & "_" & EntityName & "_" & Me.Activity.TypeName

            Me.EntityBindingSource = cBindingSource
            Me.EntityName = sEntityName
            Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityName)
            Me.EntityGridEx = cEntityGridEx
            Me.ParentEntityManager = cParentEntityManager
            Me.ParentEntityItem = cParentEntityItem

            Me.Preferences_Entity = Preferences_Entity
            Me.PreferencesNetwork = Preferences


            If Not EntityBindingSource Is Nothing Then
                errorProvider1.DataSource = EntityBindingSource.DataSource
                errorProvider1.DataMember = EntityBindingSource.DataMember
                errorProvider1.ContainerControl = Me
                errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If


            Dim sLocalPath As String = String.Concat(GallanexEnumorators.GetPreferencePath(), "\", GallanexEnumorators.GallanexSupportFolder, "Gallanex.UI.Toolkit\")
            Dim sWGPath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString()


            If PreferencesNetwork Is Nothing Then
                PreferencesNetwork = New Preferences_Impact(sLocalPath, sWGPath, HostFramework.CurrentDatabase)
            End If

            If Not System.IO.Directory.Exists(PreferencesNetwork.PreferenceFolderShared) Then
                PreferencesNetwork.PreferenceFolderShared = String.Concat(sWGPath, "\Gallanex\Toolkit\")
            End If
            If Me.Preferences_Entity Is Nothing Then
                Me.Preferences_Entity = New Preferences_View(sLocalPath, sWGPath, Me.HostFramework.CurrentDatabase, EntityName, PreferencesNetwork.SharedPreferences(), String.Empty)
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmActivities:New")
        End Try


        Try

            ' When no file name was given, the layout comes from CALENDARMOBILE on a mobile
            ' computer or from CALENDAR otherwise, named after the activity type as in the
            ' template constructor. For example, a desktop activity of type Meeting gives
            ' CALENDAR\Meeting.dly under the shared folder.
            If Me.DLYLayoutFileName = String.Empty Then
                If Utilities.Computer.isMobile Then
                    ' GET FROM MOBILE FOLDER
                    Me.DLYLayoutFileName = PreferencesNetwork.PreferenceFolderShared & "\CALENDARMOBILE\" & Gallanex.Common.Utilities.Strings.StripInvalidCharacters(Activity.Type.Name.ToString().Replace(" ", "_"), "") & ".dly"
                Else
                    Me.DLYLayoutFileName = PreferencesNetwork.PreferenceFolderShared & "\CALENDAR\" & Gallanex.Common.Utilities.Strings.StripInvalidCharacters(Activity.Type.Name.ToString().Replace(" ", "_"), "") & ".dly"
                End If
            End If

            ' Same install step as the template constructor, but here the DesignerShell is told
            ' the custom table rather than the activity table.
            If Activities.InstallTemplates(Me.DLYLayoutFileName, Me.Activity.Type.Name.ToString().ToUpper()) = String.Empty Then
                Dim DesignerLayout As New DesignerShell(Me.DLYLayoutFileName, Me, ACTData.ACTTableName.TBL_CUSTOM, EntityName, Me.HostApplication, Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityName), True, True)
            End If

            If System.IO.File.Exists(Me.DLYLayoutFileName) Then

                Dim oLayoutSync As New FormLayoutSync(Me, Me.DLYLayoutFileName, True)
                oLayoutSync = Nothing

                ' The lists now come from the activity rather than from a template, and are copied
                ' under the same conditions.
                ContactList = Activities.GetContacts(Me.HostFramework, Me.Activity)

                Dim oCompanyList As Act.Framework.Companies.CompanyList
                Dim oGroupList As Act.Framework.Groups.GroupList
                Dim oOpportunities As Act.Framework.Opportunities.OpportunityList


                ' Each list is copied onto the current record only when there is one.
                If Not ContactList Is Nothing Then
                    If ContactList.Count <> 0 Then
                        If EntityBindingSource IsNot Nothing AndAlso EntityBindingSource.Current IsNot Nothing Then EntityBindingSource.Current.setContacts(ContactList)
                    End If
                End If

                oCompanyList = Activities.GetCompanies(Me.HostFramework, Me.Activity)
                If Not oCompanyList Is Nothing Then
                    If oCompanyList.Count <> 0 Then
                        If EntityBindingSource IsNot Nothing AndAlso EntityBindingSource.Current IsNot Nothing Then EntityBindingSource.Current.setCompanies(oCompanyList)
                    End If
                End If

                oGroupList = Activities.GetGroups(Me.HostFramework, Me.Activity)
                If Not oGroupList Is Nothing Then
                    If oGroupList.Count <> 0 Then
                        If EntityBindingSource IsNot Nothing AndAlso EntityBindingSource.Current IsNot Nothing Then EntityBindingSource.Current.setGroups(oGroupList)
                    End If
                End If

                ' The opportunity list is fetched before the version check but applied only when
                ' the host version is above 12.0.0.0.
                oOpportunities = Activities.GetOpportunities(Me.HostFramework, Me.Activity)
                If System.Reflection.Assembly.GetEntryAssembly.GetName().Version > New Version(12, 0, 0, 0) Then
                    If Not oOpportunities Is Nothing Then
                        If oOpportunities.Count <> 0 Then
                            If EntityBindingSource IsNot Nothing AndAlso EntityBindingSource.Current IsNot Nothing Then EntityBindingSource.Current.setOpportunities(oOpportunities)
                        End If
                    End If
                End If

                ' Binding waits for the layout, so it runs only when the file was found.
                If EntityBindingSource IsNot Nothing Then
                    SetBinding()
                    UpdateNavBar()
                End If
            Else
                MessageBox.Show("File is missing: " & Me.DLYLayoutFileName & vbCr & vbCr & "Could not load the custom layout.",
                                "Impact Suite",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
            Try
                ' On mobile the title is blank. Otherwise ActivityTemplate takes precedence over
                ' Activity when both are set.
                If Gallanex.Common.Utilities.Computer.isMobile() = True Then
                    Me.Text = ""
                Else
                    If Not ActivityTemplate Is Nothing Then
                        Me.Text = "Edit " & ActivityTemplate.Type.Name.ToString()
                    Else
                        Me.Text = "Edit " & Me.Activity.Type.Name.ToString()
                    End If
                End If
            Catch ex As Exception
                Me.Text = "Edit "
            End Try

            Me.AutoScroll = True
            Me.ControlBox = False
            Me.Icon = Nothing
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanexActivities:New")
        End Try

        ' Called again after the layout step, whatever that step's outcome was.
        UpdateNavBar()

        ' The math formulas for opening run before SetPosition. ShowEntityDialog then skips them.
        Try
            CalculateMathFunctions(MathMode.FormOpen)
            ' The flag is set only when no exception was thrown. After a failure, ShowEntityDialog
            ' tries the opening formulas again.
            FormOpenMathDone = True
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions:MathMode.FormOpen")
        End Try

        SetPosition()
        UpdateRecurranceText()

    End Sub
    ''' <summary>
    ''' Raised by the mobile Save and Cancel labels before the form closes. The Closing handlers
    ''' still decide whether the form actually closes.
    ''' </summary>
    Public Event MobileSave As SaveClicked
    Public Event MobileCancel As CancelClicked
    ''' <summary>
    ''' Cancel skips the save in the first Closing handler. When ConfirmCancel is TRUE and the user
    ''' answers No, the form stays open even though MobileCancel has already been raised.
    ''' </summary>
    Private Sub lblCancel_Click(sender As Object, e As EventArgs) Handles lblCancel.Click
        RaiseEvent MobileCancel()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' OK sends the close through SaveChanges in the Closing handler, and a failed save keeps the
    ''' form open after MobileSave has been raised.
    ''' </summary>
    Private Sub lblSave_Click(sender As Object, e As EventArgs) Handles lblSave.Click
        RaiseEvent MobileSave()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#End Region
#End Region
#Region " Form - Methods - Commands - ShowEntityDialog "
    ''' <summary>
    ''' The form is owned by the host window when HostFramework is set. The math formulas for
    ''' opening run here unless the activity constructor has already run them.
    ''' </summary>
    Public Function ShowEntityDialog() As DialogResult
        Try
            ' PROBLEM WHEN OPENED THROUGH SCHEDULER
            If Not FormOpenMathDone Then CalculateMathFunctions(MathMode.FormOpen)

            ' HostApplication is cast to a Form to serve as the owner. A host object that is not a
            ' Form throws InvalidCastException, which the general Catch logs before returning
            ' Cancel.
            If Not HostFramework Is Nothing Then
                Return ShowDialog(CType(HostApplication, Windows.Forms.Form))
            Else
                Return ShowDialog()
            End If
        Catch fex As System.FormatException
            ' On a FormatException the user can open the form without data. The bindings of the
            ' top-level controls are cleared and the form is shown again, but the result is Cancel
            ' either way.
            If System.Windows.Forms.MessageBox.Show(fex.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", "Impact Suite", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Dim Control As Control
                For Each Control In Me.Controls
                    Control.DataBindings.Clear()
                Next
                Try
                    Me.ShowDialog()
                Catch ex As Exception
                    LogError.Write(ex, "ShowEntityDialog:System.FormatException")
                End Try
                Return Windows.Forms.DialogResult.Cancel
            Else
                Return Windows.Forms.DialogResult.Cancel
            End If
        Catch memex As System.OutOfMemoryException
            ' Out of memory shows a hint and falls through to the final Return, so the result is
            ' Cancel.
            System.Windows.Forms.MessageBox.Show(memex.Message & vbCr & vbCr & _
            "Please check all notes and memo fields for too many pictures or lengthy text.", _
            "Impact Suite", _
            System.Windows.Forms.MessageBoxButtons.OK, _
            System.Windows.Forms.MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return Windows.Forms.DialogResult.Cancel
        End Try
        Return Windows.Forms.DialogResult.Cancel
    End Function

#Region " Form - Methods - Commands - ShowEntityDialog - Closing "
    ''' <summary>
    ''' Decides whether the form may close. Cancel closes without saving; any other result saves
    ''' first, and a failed save sets e.Cancel so the form stays open. After a good save, the
    ''' top-level bindings are cleared and the closing formulas run.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object,
                 ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = False
            Else
                If SaveChanges() = True Then
                    e.Cancel = False
                    For Each Control As Control In Me.Controls
                        Control.DataBindings.Clear()
                    Next
                    ' CalculateMathFunctions first copies the unbound controls into the activity
                    ' again, then runs the closing formulas on the current record.
                    CalculateMathFunctions(MathMode.FormClose)
                Else
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try


        ' Window placement is written even when the close was cancelled above. The keys are
        ' FormNameForLocation followed by .X, .Y, .Width, .Height and .Maximized, the last holding
        ' TRUE or FALSE. Failures, such as missing preferences, are ignored.
        Try

            Preferences_Entity.SetValue(FormNameForLocation & ".X", CStr(Me.Location.X))
            Preferences_Entity.SetValue(FormNameForLocation & ".Y", CStr(Me.Location.Y))


            Dim isMaximized As Boolean = True
            Preferences_Entity.SetValue(FormNameForLocation & ".Width", Me.Size.Width)
            Preferences_Entity.SetValue(FormNameForLocation & ".Height", Me.Size.Height)
            Preferences_Entity.SetValue(FormNameForLocation & ".Maximized", IIf(Me.WindowState = FormWindowState.Maximized, "TRUE", "FALSE"))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A second Closing handler that acts only when the result is Cancel. An empty ConfirmCancel is
    ''' stored as FALSE, which means no prompt; TRUE asks the user, and the answer No keeps the form
    ''' open and changes DialogResult to Abort.
    ''' </summary>
    Private Sub FormClosing(
                 ByVal sender As Object,
                 ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
            Dim confirmcancel As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.Yes

            If PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            If PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then confirmcancel = System.Windows.Forms.MessageBox.Show("Are you sure you want to cancel changes?", _
                   "Impact Suite", _
                   System.Windows.Forms.MessageBoxButtons.YesNo, _
                   System.Windows.Forms.MessageBoxIcon.Question, _
                   System.Windows.Forms.MessageBoxDefaultButton.Button2)

            If confirmcancel = System.Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Else
                e.Cancel = True
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End If
    End Sub
#End Region
#End Region
    ''' <summary>
    ''' Guards SetBinding so that controls are bound, and Validated handlers added, only once per
    ''' form. Without it, a second call would attach each recalculation handler twice.
    ''' </summary>
    Dim BindingsControlsCompleted As Boolean

#Region " Form - Methods - Commands - ShowEntityDialog - Set Binding "
    ''' <summary>
    ''' Walks every control from the top level down through BindControl. The flag is set before the
    ''' walk, so a failure part-way through is logged and never retried.
    ''' </summary>
    Public Sub SetBinding()
        Try
            If Me.BindingsControlsCompleted Then Exit Sub
            BindingsControlsCompleted = True

            For Each cControl As Control In Me.Controls
                BindControl(cControl)
            Next
            Return
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub
    ''' <summary>
    ''' Prepares one control and then its children. It pushes the form's context into any property
    ''' the control exposes by name, selects the organizer in a Record Manager users drop-down, and
    ''' hooks recalculation for fields that formulas use.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)

        Try

            ' TypeDescriptor lookups by name let any control type receive the context without a
            ' shared interface. A control without the named property is left alone.
            If Not TypeDescriptor.GetProperties(cControl)("HostFramework") Is Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, HostFramework)
            End If
            If Not TypeDescriptor.GetProperties(cControl)("HostApplication") Is Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, HostApplication)
            End If

            If Not TypeDescriptor.GetProperties(cControl)("ParentEntityManager") Is Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, ParentEntityManager)
            End If
            If Not TypeDescriptor.GetProperties(cControl)("ParentEntityItem") Is Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, ParentEntityItem)
            End If

            If Not TypeDescriptor.GetProperties(cControl)("Activity") Is Nothing Then
                TypeDescriptor.GetProperties(cControl)("Activity").SetValue(cControl, Activity)
            End If

            If Not TypeDescriptor.GetProperties(cControl)("ActivityTemplate") Is Nothing Then
                TypeDescriptor.GetProperties(cControl)("ActivityTemplate").SetValue(cControl, ActivityTemplate)
            End If

            If Not TypeDescriptor.GetProperties(cControl)("EntityBindingSource") Is Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, EntityBindingSource)
            End If
            If Not TypeDescriptor.GetProperties(cControl)("EntityDescriptor") Is Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, EntityDescriptor)
            End If
            If Not TypeDescriptor.GetProperties(cControl)("EntityManager") Is Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, EntityManager)
            End If
            If Not TypeDescriptor.GetProperties(cControl)("EntityName") Is Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, EntityName)
            End If

            ' ACTField, ACTBindable and ACTPropertyName default to empty, False and Text when the
            ' control lacks them. The three user-name fields are always forced to not bindable.
            Dim sACTField As String = String.Empty

            If Not TypeDescriptor.GetProperties(cControl)("ACTField") Is Nothing Then
                sACTField = CStr(TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl))
            End If
            Dim sACTBindable As String = CStr(False)
            If Not TypeDescriptor.GetProperties(cControl)("ACTBindable") Is Nothing Then
                sACTBindable = CStr(TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl))
            End If
            Dim sACTPropertyName As String = "Text"
            If Not TypeDescriptor.GetProperties(cControl)("ACTPropertyName") Is Nothing Then
                sACTPropertyName = CStr(TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl))
            End If

            If Not sACTField Is Nothing Then
                If sACTField.ToString.ToUpper = "CREATEUSERNAME" Or sACTField.ToString.ToUpper = "EDITUSERNAME" Or sACTField.ToString.ToUpper = "MANAGERUSERNAME" Then
                    sACTBindable = CStr(False)
                End If
            End If

            ' For the Record Manager drop-down, the first user whose ID matches the organizer's
            ' ContactId is selected. The template's organizer is used when Activity is Nothing,
            ' and when nothing matches the selection is left unchanged.
            If TypeOf cControl Is CustomControls.ACTUsersDropDown Then
                If CType(cControl, CustomControls.ACTUsersDropDown).ACTField.ToString.ToUpper = "Record Manager".ToUpper Then
                    For Each oUser As Act.Framework.Users.User In CType(cControl, CustomControls.ACTUsersDropDown).Items
                        If Activity Is Nothing Then
                            If oUser.ID = ActivityTemplate.Organizer.ContactId Then
                                CType(cControl, CustomControls.ACTUsersDropDown).SelectedItem = oUser
                                Exit For
                            End If
                        Else
                            If oUser.ID = Activity.Organizer.ContactId Then
                                CType(cControl, CustomControls.ACTUsersDropDown).SelectedItem = oUser
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
            If Not TypeDescriptor.GetProperties(cControl)("ACTField") Is Nothing Then

                Dim x As String = String.Empty
                x = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
                If x <> String.Empty Then
                    ' FieldCalculationType returns 1 for a field an active formula reads and 0 for
                    ' a field that receives a result. Both hook Validated to recalculate, and only
                    ' a white background is replaced by the preference colour, so colours set in
                    ' the designer stay. The values -1, -8 and -9 add nothing.
                    Select Case FieldCalculationType(x)
                        Case 1
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb() = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case 0
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb() = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                        Case -1
                    End Select
                End If
            End If

            Dim bHasChildControls As Boolean = False
            ' Recursion reaches controls nested in panels and tabs. Every child gets the same
            ' treatment as a top-level control.
            If cControl.HasChildren = True Then
                Dim ctrl As Control
                For Each ctrl In cControl.Controls
                    BindControl(ctrl)
                Next
            End If

        Catch ex As ACT.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            ' For this exception, the control's ReadOnly property is cleared through late binding.
            CType(cControl, Object).ReadOnly = False

        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try

    End Sub
    ''' <summary>
    ''' Classifies a field against the CALENDAR math formula rows. It reloads oDSMathFunctions on
    ''' every call, resolves the field by any of its names, and then walks the rows, with later rows
    ''' overwriting the value set by earlier ones. A field that cannot be resolved, or any
    ''' exception, gives -1.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer

        Dim ActiveFieldChanged As Integer
        Try

            oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet("CALENDAR")
            Dim FieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, EntityManager)

            If Not FieldDescriptor Is Nothing Then

                Dim MathFunctions As DataRow
                ActiveFieldChanged = -1
                For Each MathFunctions In oDSMathFunctions.Tables(0).Rows

                    ' In a row that is both Active and flagged ActiveFieldChanged, a name found in
                    ' Formula after a dot gives 1, and a name found in ResultField gives 0. The
                    ' result checks come last, so a result match wins within one row. For example,
                    ' a field named Duration with .DURATION in the formula gives 1.
                    If CBool(MathFunctions("Active") = True And MathFunctions("ActiveFieldChanged") = True) Then
                        ' A field without an alias is matched by its display name and its column
                        ' name only. Matching is by substring on upper-cased, trimmed names.
                        If FieldDescriptor.Alias = Nothing Then
                            If MathFunctions("Formula").ToUpper.indexof("." & FieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then ActiveFieldChanged = 1
                            If MathFunctions("Formula").ToUpper.indexof("." & FieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then ActiveFieldChanged = 1

                            If MathFunctions("resultfield").toupper.indexof(FieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then ActiveFieldChanged = 0
                            If MathFunctions("ResultField").ToUpper.indexof(FieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then ActiveFieldChanged = 0
                        Else
                            If MathFunctions("Formula").ToUpper.indexof("." & FieldDescriptor.Alias.ToUpper.Trim) <> -1 Then ActiveFieldChanged = 1
                            If MathFunctions("Formula").ToUpper.indexof("." & FieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then ActiveFieldChanged = 1
                            If MathFunctions("Formula").ToUpper.indexof("." & FieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then ActiveFieldChanged = 1

                            If MathFunctions("ResultField").ToUpper.indexof(FieldDescriptor.Alias.ToUpper.Trim) <> -1 Then ActiveFieldChanged = 0
                            If MathFunctions("ResultField").ToUpper.indexof(FieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then ActiveFieldChanged = 0
                            If MathFunctions("ResultField").ToUpper.indexof(FieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then ActiveFieldChanged = 0
                        End If
                    Else
                        ' Rows that are inactive or not flagged can only move the value from -1 to
                        ' -9 for a formula reference or -8 for a result, checked by display name
                        ' alone. Once the value is anything else, these rows change nothing.
                        If ActiveFieldChanged = -1 Then
                            If MathFunctions("Formula").ToUpper.indexof("." & FieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then ActiveFieldChanged = -9
                            If MathFunctions("ResultField").ToUpper.indexof(FieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then ActiveFieldChanged = -8
                        End If
                    End If

                Next
                Return ActiveFieldChanged
            Else
                Return -1
            End If

        Catch ex As Exception

        End Try
        Return -1
    End Function

#End Region

    ''' <summary>
    ''' Copies controls that are not data-bound into Activity, or into ActivityTemplate when
    ''' Activity is Nothing, then recurses into every child. The first matching TypeOf branch wins,
    ''' so a control type that derives from one earlier in the chain never reaches a later branch.
    ''' Controls matched by type are never checked by Tag.
    ''' </summary>
    Private Sub SaveActivityFields(cControl As Windows.Forms.Control)


        Try

            'TRANSFER DATA FROM NON BOUND CONTROLS TO ACTIVITY

            If TypeOf cControl Is Gallanex.Common.Classes.ActivityControls.Dates Then
                'Dates control no longer needed in any entity - controls are all on the entity now

            ElseIf TypeOf cControl Is Gallanex.Common.Classes.CustomControls.ACTUsersDropDown Then

                If CType(cControl, Gallanex.Common.Classes.CustomControls.ACTUsersDropDown).ACTField.ToString.ToUpper = "Record Manager".ToUpper Then
                    ' The selected value is taken as a User, and its ID is mapped to the calendar
                    ' delegate grantor that becomes the organizer.
                    Dim oCalDelegateGrantor As Act.Framework.CalendarDelegates.CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(CType(CType(cControl, Gallanex.Common.Classes.CustomControls.ACTUsersDropDown).SelectedValue, Act.Framework.Users.User).ID)
                    If Activity Is Nothing Then
                        ActivityTemplate.Organizer = oCalDelegateGrantor
                    Else
                        Activity.Organizer = oCalDelegateGrantor
                    End If
                End If

            ElseIf TypeOf cControl Is Gallanex.Common.Classes.CustomControls.AttachedToTextContact Then
                ' The contacts of the control's own current record are kept in NonUsersList.
                ' Nothing is written to the activity here.
                Me.NonUsersList = CType(CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToTextContact).EntityBindingSource.Current, Object).getContacts(Nothing)

            ElseIf TypeOf cControl Is Gallanex.Common.Classes.CustomControls.ACTUsersInvitationList Then
                ' The control's default member is called with Nothing, and the result is kept in
                ' UserList.
                Me.UserList = CType(cControl, Gallanex.Common.Classes.CustomControls.ACTUsersInvitationList)(Nothing)

            ElseIf TypeOf cControl Is CustomControls.AttachedToContacts Then
                Dim x As String = ""

            ElseIf TypeOf cControl Is Gallanex.Common.Classes.CustomControls.AttachedToTextCompany Then
                ' This writes straight to Activity, or to ActivityTemplate when Activity is Nothing.
                Dim oCompanyList As Act.Framework.Companies.CompanyList = CType(CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToTextCompany).EntityBindingSource.Current, Object).getCompanies(Nothing)
                If Not oCompanyList Is Nothing Then
                    ' CallByName binds SetCompanies at run time, so the same line works for an
                    ' Activity or an ActivityTemplate. A Nothing list leaves the activity's
                    ' companies as they are.
                    CallByName(If(Activity Is Nothing, CObj(ActivityTemplate), Activity), "SetCompanies", CallType.Method, oCompanyList)
                End If

            ElseIf TypeOf cControl Is CustomControls.AttachedToCompanies Then
                Dim x As String = ""

            ElseIf TypeOf cControl Is Gallanex.Common.Classes.CustomControls.AttachedToTextGroup Then
                Dim oGroupList As Act.Framework.Groups.GroupList = CType(CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToTextGroup).EntityBindingSource.Current, Object).getGroups(Nothing)
                If Not oGroupList Is Nothing Then
                    ' Same late-bound pattern as for companies, here with SetGroups.
                    CallByName(If(Activity Is Nothing, CObj(ActivityTemplate), Activity), "SetGroups", CallType.Method, oGroupList)
                End If

            ElseIf TypeOf cControl Is CustomControls.AttachedToGroups Then
                Dim x As String = ""

            ElseIf TypeOf cControl Is Gallanex.Common.Classes.CustomControls.AttachedToTextOpportunity Then
                Dim oOpportunityList As Act.Framework.Opportunities.OpportunityList = CType(CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToTextOpportunity).EntityBindingSource.Current, Object).getOpportunities(Nothing)
                If Not oOpportunityList Is Nothing Then
                    ' Same late-bound pattern again, with SetOpportunities.
                    CallByName(If(Activity Is Nothing, CObj(ActivityTemplate), Activity), "SetOpportunities", CallType.Method, oOpportunityList)
                End If

            ElseIf TypeOf cControl Is CustomControls.AttachedToOpportunities Then
                Dim x As String = ""

            ElseIf TypeOf cControl Is Gallanex.Common.Classes.CustomControls.AttachedToList Then
                ' This one control feeds contacts into ContactList, and companies, groups and
                ' opportunities into the activity. Each Nothing list is skipped.
                Me.ContactList = CType(CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToList).EntityBindingSource.Current, Object).getContacts(Nothing)
                Dim oCompanies As Act.Framework.Companies.CompanyList = CType(CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToList).EntityBindingSource.Current, Object).getCompanies(Nothing)
                If Not oCompanies Is Nothing Then
                    CallByName(If(Activity Is Nothing, CObj(ActivityTemplate), Activity), "SetCompanies", CallType.Method, oCompanies)
                End If
                Dim oGroups As Act.Framework.Groups.GroupList = CType(CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToList).EntityBindingSource.Current, Object).getGroups(Nothing)
                If Not oGroups Is Nothing Then
                    CallByName(If(Activity Is Nothing, CObj(ActivityTemplate), Activity), "SetGroups", CallType.Method, oGroups)
                End If
                Dim oOpportunity As Act.Framework.Opportunities.OpportunityList = CType(CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToList).EntityBindingSource.Current, Object).getOpportunities(Nothing)
                If Not oOpportunity Is Nothing Then
                    CallByName(If(Activity Is Nothing, CObj(ActivityTemplate), Activity), "SetOpportunities", CallType.Method, oOpportunity)
                End If

            ElseIf TypeOf cControl Is Gallanex.Common.Classes.CustomControls.usrRecurrencePattern Then
                ' The recurrence control writes its pattern into the activity itself.
                CType(cControl, Gallanex.Common.Classes.CustomControls.usrRecurrencePattern).UpdateActivityRecurSpec()

            ElseIf TypeOf cControl Is Gallanex.Common.Classes.ActivityControls.Alarm Then
                Dim x As String = ""

            ElseIf TypeOf cControl Is Gallanex.Common.Classes.ActivityControls.sendInvitation Then
                Dim x As String = ""

            Else

                If Not cControl.Tag Is Nothing Then

                    ' Fields driven by the Tag: a Tag containing TBL_ACTIVITY or ACTIVITY followed
                    ' by a space, or a Tag equal to PRIVATE. For example, the Tag TBL_ACTIVITY
                    ' Regarding becomes REGARDING once both prefixes are removed and the text is
                    ' upper-cased.
                    If cControl.Tag.ToString.Contains("TBL_ACTIVITY") Or cControl.Tag.ToString.Contains("ACTIVITY ") Or cControl.Tag.ToString = "PRIVATE" Then
                        Dim sACTField As String = CStr(cControl.Tag.Replace("TBL_ACTIVITY ", ""))
                        sACTField = sACTField.Replace("ACTIVITY ", "")
                        sACTField = sACTField.ToUpper

                        Select Case sACTField
                            Case "Regarding".ToUpper
                                If Activity Is Nothing Then
                                    ActivityTemplate.Regarding = cControl.Text
                                Else
                                    Activity.Regarding = cControl.Text
                                End If
                            Case "Resources".ToUpper
                                ' Resources are cleared and rebuilt from the checked items only,
                                ' adding each item's Value. Unchecked items are dropped.
                                Dim chkControlList As CustomControls.CheckedListBoxGallanex = CType(cControl, CustomControls.CheckedListBoxGallanex)
                                If Activity Is Nothing Then
                                    ActivityTemplate.Resources.Clear()
                                Else
                                    Activity.Resources.Clear()
                                End If

                                If Activity Is Nothing Then
                                    For Each cObjectNamed As Gallanex.Common.Classes.Objects.ObjectNamed In chkControlList.CheckedItems
                                        ActivityTemplate.Resources.Add(cObjectNamed.Value)
                                    Next
                                Else
                                    For Each cObjectNamed As Gallanex.Common.Classes.Objects.ObjectNamed In chkControlList.CheckedItems
                                        Activity.Resources.Add(cObjectNamed.Value)
                                    Next
                                End If
                            Case "Location".ToUpper
                                If Activity Is Nothing Then
                                    ActivityTemplate.Location = cControl.Text
                                Else
                                    Activity.Location = cControl.Text
                                End If
                            Case "Priority".ToUpper
                                If Activity Is Nothing Then
                                    ' Priority is the Value of the selected item of a
                                    ' DropDownListGallanex, cast to ActivityPriority.
                                    ActivityTemplate.Priority = CType(CType(cControl, Gallanex.Common.Classes.CustomControls.DropDownListGallanex).SelectedItem.Value, Act.Framework.Activities.ActivityPriority)
                                Else
                                    Activity.Priority = CType(CType(cControl, Gallanex.Common.Classes.CustomControls.DropDownListGallanex).SelectedItem.Value, Act.Framework.Activities.ActivityPriority)
                                End If
                            Case "Alarm".ToUpper
                                Dim ddlControl As Gallanex.Common.Classes.CustomControls.DropDownListGallanex = CType(cControl, Gallanex.Common.Classes.CustomControls.DropDownListGallanex)
                                Try

                                    If ddlControl.SelectedIndex = 0 Then
                                        ' This is if the none is selected
                                        If Activity Is Nothing Then
                                            ActivityTemplate.IsAlarmed = False
                                        Else
                                            Activity.IsAlarmed = False
                                        End If
                                    Else
                                        If Activity Is Nothing Then
                                            ActivityTemplate.IsAlarmed = True
                                        Else
                                            Activity.IsAlarmed = True
                                        End If

                                        ' IsAlarmed is already True at this point. If the text
                                        ' yields no number, the exception is logged and the
                                        ' alarm is turned off.
                                        If ddlControl.SelectedItem Is Nothing Then
                                            ' Typed text is read as minutes from the value
                                            ' StripNonNumeric returns, times 1440 when the text
                                            ' contains DAY and times 60 when it contains HOUR. For
                                            ' example, a value of 2 gives 2880 for days, 120 for
                                            ' hours and 2 otherwise.
                                            Dim leadminutes As Integer = CType(Gallanex.Common.Utilities.Strings.StripNonNumeric(ddlControl.Text), Integer)

                                            If ddlControl.Text.ToUpper.Contains("DAY") Then
                                                leadminutes = Gallanex.Common.Utilities.Strings.StripNonNumeric(ddlControl.Text) * 1440
                                            ElseIf ddlControl.Text.ToUpper.Contains("HOUR") Then
                                                leadminutes = Gallanex.Common.Utilities.Strings.StripNonNumeric(ddlControl.Text) * 60
                                            Else
                                                leadminutes = CType(Gallanex.Common.Utilities.Strings.StripNonNumeric(ddlControl.Text), Integer)
                                            End If

                                            If Activity Is Nothing Then
                                                ActivityTemplate.LeadMinutes = leadminutes
                                            Else
                                                Activity.LeadMinutes = leadminutes
                                            End If
                                        Else
                                            ' A listed choice supplies its minutes directly
                                            ' through the item's Value.
                                            If Activity Is Nothing Then
                                                ActivityTemplate.LeadMinutes = CType(CType(ddlControl.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value, Integer)
                                            Else
                                                Activity.LeadMinutes = CType(CType(ddlControl.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value, Integer)
                                            End If
                                        End If
                                    End If

                                Catch ex As Exception
                                    LogError.Write(ex, "SAVE:Alarm")
                                    If Activity Is Nothing Then
                                        ActivityTemplate.IsAlarmed = False
                                    Else
                                        Activity.IsAlarmed = False
                                    End If
                                End Try
                            Case "BannerColor".ToUpper
                                If Activity Is Nothing Then
                                    ' The colour button's SelectedColor becomes the banner colour.
                                    ActivityTemplate.BannerColor = CType(cControl, Gallanex.Common.Classes.CustomControls.ColorButtonGallanex).SelectedColor
                                Else
                                    Activity.BannerColor = CType(cControl, Gallanex.Common.Classes.CustomControls.ColorButtonGallanex).SelectedColor
                                End If
                            ' ScheduledFor and RecurPattern have cases so they match nothing else,
                            ' and nothing is written for them here.
                            Case "ScheduledFor".ToUpper
                            Case "RecurPattern".ToUpper
                            Case "Details".ToUpper
                                If Activity Is Nothing Then
                                    ' Details take the rich text from the control, not its plain
                                    ' text.
                                    ActivityTemplate.Details = CType(cControl, Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex).TextRTF
                                Else
                                    Activity.Details = CType(cControl, Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex).TextRTF
                                End If

                                Dim sTest As String = ""

                            Case "Attachment".ToUpper
                                ' The file picker's text is used as the file path.
                                Dim sFile As String = CType(CType(cControl, Gallanex.Common.Classes.CustomControls.FilePickerGallanex), Gallanex.Common.Classes.CustomControls.TextBoxRounded).Text
                                If System.IO.File.Exists(sFile) = True Then

                                    ' An attachment is created for any existing file, but a linked
                                    ' picker assigns nothing to the activity. Otherwise the
                                    ' activity's attachment is replaced, with the old one placed
                                    ' in AttachmentToRemove, only when there was none or its
                                    ' DisplayName differs, so saving the same file twice does not
                                    ' replace it.
                                    Dim oAttachmentFile As Act.Framework.SupplementalFiles.Attachment = HostFramework.SupplementalFileManager.CreateAttachment(SupplementalFiles.AttachmentMate.None, sFile, sFile, False)
                                    If CType(CType(cControl, Gallanex.Common.Classes.CustomControls.FilePickerGallanex), Gallanex.Common.Classes.CustomControls.FilePickerGallanex).isLinked Then
                                    Else
                                        If Activity Is Nothing Then
                                            Dim IsNew As Boolean = False

                                            If ActivityTemplate.Attachment Is Nothing Then
                                                IsNew = True
                                            Else
                                                If Not ActivityTemplate.Attachment.DisplayName = oAttachmentFile.DisplayName Then
                                                    IsNew = True
                                                End If
                                            End If
                                            If IsNew Then
                                                ActivityTemplate.AttachmentToRemove = ActivityTemplate.Attachment
                                                ActivityTemplate.Attachment = oAttachmentFile
                                            End If

                                        Else
                                            Dim IsNew As Boolean = False
                                            If Activity.Attachment Is Nothing Then
                                                IsNew = True
                                            Else
                                                If Not Activity.Attachment.DisplayName = oAttachmentFile.DisplayName Then
                                                    IsNew = True
                                                End If
                                            End If
                                            If IsNew Then
                                                Activity.AttachmentToRemove = Activity.Attachment
                                                Activity.Attachment = oAttachmentFile
                                            End If
                                        End If
                                    End If

                                Else
                                    ' With no file at that path, an activity's current attachment
                                    ' is marked for removal. The template is left alone.
                                    If Activity IsNot Nothing Then
                                        Activity.AttachmentToRemove = Activity.Attachment
                                    End If

                                End If

                            Case "Private".ToUpper
                                ' The checkbox is written to the activity, and the same value is
                                ' mirrored onto the record's field found by the name Private.
                                If Activity Is Nothing Then
                                    ActivityTemplate.IsPrivate = (CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked)
                                    CType(CustomSubEntity.GetFieldDescriptorByANYString("Private", EntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(EntityBindingSource.Current, ActivityTemplate.IsPrivate)
                                Else
                                    Activity.IsPrivate = (CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked)
                                    CType(CustomSubEntity.GetFieldDescriptorByANYString("Private", EntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(EntityBindingSource.Current, Activity.IsPrivate)
                                End If
                            Case "Cleared".ToUpper
                                ' The cleared state is mirrored onto the record's Completed field,
                                ' in the same way as Private.
                                If Activity Is Nothing Then
                                    ActivityTemplate.IsCleared = (CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked)
                                    CType(CustomSubEntity.GetFieldDescriptorByANYString("Completed", EntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(EntityBindingSource.Current, ActivityTemplate.IsCleared)
                                Else
                                    Activity.IsCleared = (CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked)
                                    CType(CustomSubEntity.GetFieldDescriptorByANYString("Completed", EntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(EntityBindingSource.Current, Activity.IsCleared)
                                End If
                            Case Else
                        End Select

                    End If

                End If

            End If

            ' The recursion runs for every control, including those matched by type above, so
            ' nested controls are always visited.
            If cControl.HasChildren = True Then
                Dim ctrl As Control
                For Each ctrl In cControl.Controls
                    SaveActivityFields(ctrl)
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "SaveActivityFields")
        End Try
    End Sub

    ''' <summary>
    ''' For each binding whose member name equals pstrDataSourcePropertyName, the error text is set
    ''' on that binding's control. Passing an empty message clears the error, as ErrorProvider does.
    ''' No match leaves every control unchanged.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, ByVal pErrorProvider As ErrorProvider, ByVal pstrDataSourcePropertyName As String, ByVal pstrErrorMessage As String)

        Try

            Dim Binding As Windows.Forms.Binding
            For Each Binding In pBindingBase.Bindings
                If Binding.BindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then pErrorProvider.SetError(Binding.Control, pstrErrorMessage)
            Next

        Catch ex As Exception

            LogError.Write(ex, "BindErrorToControl")

        End Try

    End Sub
#Region " Form - Methods - Utility "
    ''' <summary>
    ''' ResetCurrentItem makes the bound controls read the current item again.
    ''' </summary>
    Public Sub RefreshUI()
        EntityBindingSource.ResetCurrentItem()
    End Sub

#Region " Form - Methods - Utility - Open Designer "
    ''' <summary>
    ''' This form is hidden while the designer runs modally. It then closes with Ignore, and the
    ''' Closing handler saves it because Ignore is not Cancel. Any other exception from the designer
    ''' is logged.
    ''' </summary>
    Private Sub OpenDesigner()
        Try
            Dim EntityName As String = Nothing
            EntityName = GetEntityName()

            ' The designer is built for the current layout file and the activity table, with both
            ' flags False, unlike the constructors.
            Dim DesignerLayout As New DesignerShell(DLYLayoutFileName, Me, ACTData.ACTTableName.TBL_ACTIVITY, EntityName, HostApplication, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), False, False)

            Me.Hide()
            Try
                DesignerLayout.ShowDialog(HostApplication)
            Catch ex As System.IO.FileLoadException
                ' Only a message that begins with the 31-character text Could not load file or
                ' assembly leads to the copy offer. The source file is in the framework folder for
                ' the runtime version of the assembly that defines the exception type, and the
                ' target is the Plugins folder under the startup path.
                If ex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                    Dim SourceFile As String = "C:\Windows\Microsoft.NET\Framework\" & ex.GetType.Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"
                    Dim DestinationFile As String = System.Windows.Forms.Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"
                    ' The copy is offered only when the source exists, the target does not and the
                    ' user answers Yes. Success is reported only after the copied file is found.
                    If System.IO.File.Exists(SourceFile) Then
                        If Not System.IO.File.Exists(DestinationFile) Then
                            If System.Windows.Forms.MessageBox.Show("ERROR: Could not load file or assembly: " & ex.FileName & vbCr & "Microsoft framework files access was denied." & vbCr & vbCr & "Do you want to correct this other plug-ins behavior?", "Impact Suite", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                System.IO.File.Copy(SourceFile, DestinationFile)
                                If System.IO.File.Exists(DestinationFile) Then
                                    System.Windows.Forms.MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & "Please restart ACT!.", "Impact Suite", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                    End If
                Else
                    LogError.Write(ex, ex.Message)
                End If
            Catch ex As Exception
                LogError.Write(ex, "ToolKitDesigner")
            Finally
                ' Disposed in Finally, so the designer is released whatever it threw.
                DesignerLayout.Dispose()
            End Try

            Me.DialogResult = DialogResult.Ignore
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "ToolKitDesigner")
        End Try
    End Sub

    ''' <summary>
    ''' Finds the layout drop-down and the nav bar by name, caching each once found, and configures
    ''' both for the current binding source. The nav bar names are tried in the order
    ''' usrPanelNavBarActivity, usrPanelNavBarActivity1, usrPanelNavBarV21 and PanelNavBar.
    ''' </summary>
    Private Sub UpdateNavBar()
        Try

            If Me.usrLayoutDropdown Is Nothing Then
                Me.usrLayoutDropdown = CType(ACTAPPFunctions.FindControlByName("usrLayoutDropdown", Me), usrLayoutDropdownImpact)
            End If

            If Me.usrLayoutDropdown IsNot Nothing Then
                ' The layouts are listed from <workgroup>\Gallanex\Toolkit\<EntityName>.
                Me.usrLayoutDropdown.UpdateLayoutsDropDown(EntityBindingSource, HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & EntityName, CurrentLayoutFileName)
            End If

            If Me.usrPanelNavBar Is Nothing Then
                Me.usrPanelNavBar = CType(ACTAPPFunctions.FindControlByName("usrPanelNavBarActivity", Me), usrPanelNavBarActivity)
            End If

            If Me.usrPanelNavBar Is Nothing Then
                Me.usrPanelNavBar = CType(ACTAPPFunctions.FindControlByName("usrPanelNavBarActivity1", Me), usrPanelNavBarActivity)
            End If

            If Me.usrPanelNavBar Is Nothing Then
                Dim ctrlFound As Object = ACTAPPFunctions.FindControlByName("usrPanelNavBarV21", Me)
                ' A usrPanelNavBarV2 found under usrPanelNavBarV21 is configured directly but
                ' never assigned to usrPanelNavBar. Its buttons are therefore not tied to this
                ' form's WithEvents handlers, and the search goes on to PanelNavBar.
                If TypeOf ctrlFound Is usrPanelNavBarV2 Then
                    Dim ctrlnavv2 As usrPanelNavBarV2 = CType(ctrlFound, usrPanelNavBarV2)

                    ctrlnavv2.ACTShowNavigationButton = False
                    ' BringToFront followed by SendToBack leaves the control at the back of the
                    ' z-order.
                    ctrlnavv2.BringToFront()
                    ctrlnavv2.SendToBack()
                    ctrlnavv2.UpdateNavBar(EntityBindingSource, Preferences_Entity.PreferenceFolderShared, String.Empty)
                    ctrlnavv2.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    ' The designer menu is shown and enabled only for users who may modify the
                    ' database. Open parent is always disabled, and the layout menu is always
                    ' hidden.
                    If ACTData.CanUserModifyDatabase(HostFramework) Then
                        ctrlnavv2.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                        ctrlnavv2.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Else
                        ctrlnavv2.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                        ctrlnavv2.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    End If
                    ctrlnavv2.mnuLayoutDropDown.Visible = Janus.Windows.UI.InheritableBoolean.False

                Else
                    Me.usrPanelNavBar = CType(ACTAPPFunctions.FindControlByName("usrPanelNavBarV21", Me), usrPanelNavBarActivity)
                End If

            End If

            If Me.usrPanelNavBar Is Nothing Then
                Me.usrPanelNavBar = CType(ACTAPPFunctions.FindControlByName("PanelNavBar", Me), usrPanelNavBarActivity)
            End If

            If Me.usrPanelNavBar IsNot Nothing Then

                ' On a mobile computer the bar docks to the bottom.
                If Gallanex.Common.Utilities.Computer.isMobile Then
                    Me.usrPanelNavBar.Dock = DockStyle.Bottom
                End If


                Me.usrPanelNavBar.ACTShowNavigationButton = False
                Me.usrPanelNavBar.BringToFront()
                Me.usrPanelNavBar.SendToBack()
                ' The nav bar receives the binding source and the entity's shared preference
                ' folder.
                Me.usrPanelNavBar.UpdateNavBar(EntityBindingSource, Preferences_Entity.PreferenceFolderShared, String.Empty)
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                If ACTData.CanUserModifyDatabase(HostFramework) Then
                    Me.usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                    Me.usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Else
                    Me.usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                    Me.usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False
                End If
                Me.usrPanelNavBar.mnuLayoutDropDown.Visible = Janus.Windows.UI.InheritableBoolean.False

            End If


        Catch ex As Exception
            LogError.Write(ex, "UpdateNavBar")
        End Try
    End Sub

#End Region

#End Region
#Region " Form - Methods - Save Changes "
    ''' <summary>
    ''' The argument is ignored. This public overload gives outside callers access to the private
    ''' save.
    ''' </summary>
    Public Function SaveChanges(ByVal lUpdate As Boolean) As Boolean
        Return SaveChanges()
    End Function
    ''' <summary>
    ''' Save order: validate, copy the unbound controls into the activity, send the optional
    ''' invitation, check the times, update the entity record, then update the activity or template.
    ''' Returns True only when all of these finish. Any exception returns False, and out-of-memory
    ''' also shows a message.
    ''' </summary>
    Private Function SaveChanges() As Boolean

        Try

            ' Validate checks the control losing focus. On failure the form is flagged dirty, and
            ' nothing is copied or written.
            If Me.Validate = False Then
                Me.isDirty(EntityBindingSource.Current) = True
                Return False
            End If


            Dim oControl As Control
            ' Unbound controls are copied into the activity first, so the time check and the
            ' updates below see this save's edits.
            For Each oControl In Me.Controls
                SaveActivityFields(oControl)
            Next

            ' The invitation is built after SaveActivityFields copies the controls into the
            ' activity, so it carries this save's edits. Every save that gets past validation while
            ' sendInvitation1 is checked creates another invite, including saves made by the
            ' navigation buttons.
            Try
                Dim oSendInvitation As Gallanex.Common.Classes.ActivityControls.sendInvitation = ACTAPPFunctions.FindControlByName("sendInvitation1", Me)
                If oSendInvitation IsNot Nothing Then
                    If oSendInvitation.Checked = True Then
                        Dim ListOfAttendeesEmails As String = ""
                        Dim Regarding As String = ""
                        Dim Location As String = ""
                        Dim StartDate As Date
                        Dim EndDate As Date
                        Dim Alarm As Integer
                        Dim Priority As Short
                        Dim [Private] As Short

                        ' Attendee addresses are joined with a semicolon and a space, so contacts
                        ' A and B give A; B. Priority 0 and Private 3 are fixed values. For a
                        ' template, only the first contact's address is used, and with no contacts
                        ' Item(0) throws and the Catch skips the invite.
                        If Activity IsNot Nothing Then
                            For Each ac As ActivityContact In Activity.ActivityContacts
                                If Not ListOfAttendeesEmails = "" Then ListOfAttendeesEmails = ListOfAttendeesEmails & "; "
                                ListOfAttendeesEmails = ListOfAttendeesEmails & ac.EMailAddress
                            Next
                            Regarding = Activity.Regarding.ToString
                            Location = Activity.Location
                            StartDate = Activity.StartTime
                            EndDate = Activity.EndTime
                            Alarm = Activity.LeadMinutes
                            Priority = 0
                            [Private] = 3
                        Else
                            ListOfAttendeesEmails = ActivityTemplate.ActivityContacts.Item(0).EmailAddress
                            Regarding = ActivityTemplate.Regarding.ToString
                            Location = ActivityTemplate.Location
                            StartDate = ActivityTemplate.StartTime
                            EndDate = ActivityTemplate.EndTime
                            Alarm = ActivityTemplate.LeadMinutes
                            Priority = 0
                            [Private] = 3
                        End If

                        Gallanex.Common.DocEngine.Email.CreateMeetingInvite(ListOfAttendeesEmails, Regarding, Location, StartDate, EndDate, Alarm, Priority, [Private])

                    End If
                End If

            Catch ex As Exception

            End Try

            ' An end before the start stops the save with a message. The activity already holds
            ' the copied edits, but neither the record nor the activity is updated. For example, a
            ' start of 10:00 with an end of 09:30 is refused, while equal times pass.
            If Activity Is Nothing Then
                If ActivityTemplate.EndTime < ActivityTemplate.StartTime Then
                    System.Windows.Forms.MessageBox.Show("End time cannot be before start time", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            Else
                If Activity.EndTime < Activity.StartTime Then
                    System.Windows.Forms.MessageBox.Show("End time cannot be before start time", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If

            End If

            ' The entity record is written unless the form is closing with Cancel. The activity or
            ' template is updated in both cases.
            If Me.DialogResult <> Windows.Forms.DialogResult.Cancel Then
                If EntityBindingSource.Current IsNot Nothing Then
                    EntityBindingSource.Current.Update()
                End If
            End If
            If Activity Is Nothing Then
                ActivityTemplate.Update()
            Else
                Activity.Update()
            End If
            Return True


        Catch memex As System.OutOfMemoryException
            System.Windows.Forms.MessageBox.Show(memex.Message & vbCr & vbCr &
                            "Please check all notes and memo fields for too many pictures or lengthy text.",
                            "Impact Suite",
                            System.Windows.Forms.MessageBoxButtons.OK,
                            System.Windows.Forms.MessageBoxIcon.Error)


        Catch ex As Exception
            LogError.Write(ex, "SaveChanges")
        End Try
        Return False
    End Function

#End Region
#Region " Calculations - Private "

    ''' <summary>
    ''' Math formula rows for CALENDAR. FieldCalculationType loads them during binding, and
    ''' CalculateMathFunctions loads them lazily.
    ''' </summary>
    Private oDSMathFunctions As DataSet = Nothing
    ''' <summary>
    ''' Set once the math formulas for opening have run for this form.
    ''' </summary>
    Private FormOpenMathDone As Boolean = False

    ''' <summary>
    ''' Selects which formulas CalculateMathFunctions runs: those triggered by a changed field,
    ''' those for opening or closing the form, or every row in turn.
    ''' </summary>
    Public Enum MathMode
        FieldChanged
        FormOpen
        FormClose
        All
    End Enum
    ''' <summary>
    ''' Passed as the current layout to the layout drop-down in UpdateNavBar.
    ''' </summary>
    Private CurrentLayoutFileName As String
    ''' <summary>
    ''' Signatures of the MobileSave and MobileCancel events, which take no arguments.
    ''' </summary>
    Public Delegate Sub SaveClicked()
    Public Delegate Sub CancelClicked()

    ''' <summary>
    ''' Copies the unbound controls into the activity, then runs the formulas that Mode selects
    ''' against the current record. The copy step has its own Try, so the formulas still run after a
    ''' copy failure.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal Mode As MathMode)

        Try
            For Each oControl As Control In Me.Controls
                SaveActivityFields(oControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions:SaveActivityFields")
        End Try

        Try

            ' The dataset is loaded only when nothing has loaded it yet, such as when no bound
            ' field matched any formula during binding.
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet("CALENDAR")
            End If

            Select Case Mode
                Case MathMode.FieldChanged
                    Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.FormClose
                    Math.CalcuateOnFormClose(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.All
                    ' Mode All runs every row through CalculateMathRow in table order, whatever
                    ' that row's Active flag.
                    For Each Row As DataRow In oDSMathFunctions.Tables(0).Rows
                        Math.CalculateMathRow(HostApplication, HostFramework, Row, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                    Next
            End Select
            Return

        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions")
        End Try
    End Sub
    ''' <summary>
    ''' The Validated handler attached in BindControl. It copies the unbound controls into the
    ''' activity, then recalculates for the field named by the sender's ACTField.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            For Each oControl As Control In Me.Controls
                SaveActivityFields(oControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions:SaveActivityFields")
        End Try

        Try
            Dim sACTField As String = String.Empty
            ' A sender without an ACTField property, or with Nothing in it, stops after the copy
            ' step.
            If TypeDescriptor.GetProperties(sender)("ACTField") Is Nothing Then Exit Sub
            sACTField = CStr(TypeDescriptor.GetProperties(sender)("ACTField").GetValue(sender))
            If sACTField Is Nothing Then Exit Sub
            ' The descriptor is looked up by alias only and may be Nothing. It tells
            ' CalculateValueChanged which field changed.
            Dim oFieldToCheck As Object = CustomSubEntity.GetFieldDescriptorByAlias(sACTField, EntityManager)


            ' oDSMathFunctions is already loaded at this point, because BindControl attaches this
            ' handler only after FieldCalculationType has assigned it.
            Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, oFieldToCheck, ACTData.ACTTableName.TBL_CUSTOM, Me)

            Return

        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions:2")
        End Try
    End Sub
#End Region
End Class
