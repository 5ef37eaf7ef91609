' Provides the selection-change and double-click handlers for the grid embedded in the generic
' entity view. When the selection changes under the ACT host for a contact, company, group or
' opportunity table, the selected record becomes the host's current record and, if the host shows
' the matching list view, the host's own grid is scrolled to that record by a time-limited scan.
' Any other table or host positions the split container on the selected item and raises
' EventCurrentEntityItemsChanged. Each non-empty selection then refreshes the menu conditions,
' folds the selection into the tag-mode list when tag mode is visible, and updates the
' selected-count label. A double-click in list view packs the current record and view context into
' CustomDoubleClickEventArgs and raises EventDoubleClicked.
#Region "  Imports  "

Imports Act.Framework.MySQL
Imports Act.UI.ACTForm

Imports Act.Shared

Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.FileAttachments
Imports Act.Framework.Common

Imports Act.Components.ComboBox
Imports Act.Components.TextBox

Imports Act.UI
Imports Act.UI.Core

Imports Act.Util


Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.Enumerators
Imports Gallanex.Common.Utilities.ACTUtilities

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.ACTAPPFunctions
Imports Gallanex.Common.Classes.ACTFunctions
Imports Gallanex.Common.Classes.ACTUtilities
Imports Gallanex.Common.Classes.CustomCalendarMethods
Imports Gallanex.Common.Classes.ACTSearchData
Imports Gallanex.Common.Classes.CustomEntities
Imports Gallanex.Common.Classes.mySchedule
Imports Gallanex.Common.Classes.SearchEntity

Imports System.Text.RegularExpressions

Imports Gallanex.Common.Controls.ShortDateTime

Imports Janus.Data
Imports Janus.Windows.Common
Imports Janus.Windows.GridEX
Imports Janus.Windows.EditControls

Imports System.Data.SqlClient

Imports Janus.Windows.CalendarCombo
Imports System.Data.Common
Imports Gallanex.Common.Toolkit
Imports Act.WinApplication.Data
Imports Gallanex.Common.Data
Imports Gallanex.Common.WebService
Imports Act.DocumentProperties
Imports Janus.Windows.Ribbon
Imports Gallanex.Common.Classes.CustomEntityRuleEngine
Imports Act.Framework.CustomEntities
Imports Gallanex.UI.Designer.v4
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports Gallanex.Common.Classes.GallanexLayoutRuleEngine

#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "  Declarations  "

#End Region

#Region "  Handlers  "

    ''' <summary>
    ''' Runs in a fixed order: empty-selection exit, then host record sync, then SetMenuConditions,
    ''' then the tag-mode rebuild, and last the count label. That way the label counts the rows
    ''' after tag mode has rewritten the selection. Any exception outside the inner tag-mode block
    ''' is logged under this method's name and stops the remaining steps.
    ''' </summary>
    Private Sub GridEX1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ' An empty selection changes no host record and raises no event; the menu conditions
            ' and the label are refreshed.
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                SetMenuConditions()
                lblSelectedText.Text = "Selected " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString
                Exit Sub
            End If

            ' Only the ACT host type uses the built-in contact, company, group and opportunity
            ' sync below. Every other host type goes straight to the custom-entity path in the
            ' Else branch.
            If HostApplicationType = Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.ACT Then
                Select Case HostTableName
                    Case ACTTableName.Contact
                        ' Only a current row whose AbsolutePosition is greater than zero is pushed
                        ' to the host. A current row at position zero leaves the host's current
                        ' contact unchanged.
                        If usrGridExGeneric.GridEX.GetRow.AbsolutePosition > 0 Then
                            Dim contact As Contact = GetContact(usrGridExGeneric.GridEX.GetRow)

                            ' The contact case also assigns when the host has no current contact
                            ' yet. The company, group and opportunity cases below do nothing while
                            ' their current record is Nothing.
                            If HostApplication.ApplicationState.CurrentContact Is Nothing OrElse HostApplication.ApplicationState.CurrentContact.ID <> contact.ID Then
                                'set the current Contact
                                HostApplication.ApplicationState.CurrentContact = contact

                                ' Static keeps a single value for this method across calls. It is
                                ' reset to Now just before the scan, so the time limit measures
                                ' only the current scan.
                                Static timeStart As DateTime = Now

                                ' The host grid is only searched when the host is showing the
                                ' contact list view. In any other view, setting CurrentContact is
                                ' the whole effect.
                                If HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                                    If HostApplication.ApplicationState.CurrentContactList IsNot Nothing Then
                                        ' IndexOf gives -1 when the contact is not in the host's
                                        ' current list, and then no scan takes place.
                                        Dim contactIndex As Integer = HostApplication.ApplicationState.CurrentContactList.IndexOf(contact)
                                        If contactIndex <> -1 Then
                                            ' The host control found by the name "grid" is held as
                                            ' Object, so Rows, DataSource, ID and row are resolved
                                            ' by late binding at run time. A missing member
                                            ' surfaces as an exception that the outer Catch logs.
                                            Dim gridEx As Object = FindControl("grid", HostApplication)
                                            If gridEx IsNot Nothing Then

                                                'highlighting row
                                                timeStart = Now

                                                ' The scan starts 100 rows before the list index
                                                ' once that index exceeds 101. For example, index
                                                ' 250 starts at row 150 and index 102 starts at row
                                                ' 2, while index 101 or lower starts at row 0.
                                                Dim iRow As Integer = 0
                                                If contactIndex > 101 Then iRow = contactIndex - 100
                                                ' Each row's DataSource ID is cast to Guid and
                                                ' compared with the contact's ID. On a match,
                                                ' assigning row moves the host grid's current row
                                                ' there and ends the loop.
                                                For ir As Object = iRow To (gridEx.Rows.Count - 1)
                                                    Dim grdRow As Object = gridEx.Rows(ir)
                                                    If grdRow.DataSource IsNot Nothing Then
                                                        If CType(grdRow.DataSource.ID, Guid) = contact.ID Then
                                                            gridEx.row = ir
                                                            Exit For
                                                        End If
                                                    End If

                                                    ' Seconds is only the whole-second part of the
                                                    ' elapsed span, so Seconds > 1 ends the scan once
                                                    ' two full seconds have passed. For example, 1.9 s
                                                    ' keeps scanning and 2.0 s stops without a match.
                                                    Dim difTime As System.TimeSpan = DateTime.Now - timeStart
                                                    If difTime.Seconds > 1 Then
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    ' The company case repeats the contact pattern against CurrentCompany,
                    ' CurrentCompanyList and the company list view. It acts only when a current
                    ' company already exists and differs from the selected one.
                    Case ACTTableName.Company
                        If usrGridExGeneric.GridEX.GetRow.AbsolutePosition > 0 Then
                            Dim company As Company = GetCompany(usrGridExGeneric.GridEX.GetRow)
                            If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                                If HostApplication.ApplicationState.CurrentCompany.ID <> company.ID Then
                                    'set the current Company
                                    HostApplication.ApplicationState.CurrentCompany = company

                                    ' Here timeStart is an ordinary local rather than Static, and
                                    ' it is reset to Now again before the scan.
                                    Dim timeStart As DateTime = Now

                                    If HostApplication.CurrentViewName = "Act.UI.ICompanyListView" Then
                                        If HostApplication.ApplicationState.CurrentCompanyList IsNot Nothing Then
                                            Dim companyIndex As Integer = HostApplication.ApplicationState.CurrentCompanyList.IndexOf(company)
                                            If companyIndex <> -1 Then
                                                Dim gridEx As Object = FindControl("grid", HostApplication)
                                                If gridEx IsNot Nothing Then
                                                    'highlighting row
                                                    timeStart = Now

                                                    Dim iRow As Integer = 0
                                                    ' The same window rule applies here: a company index
                                                    ' of 300 starts the scan at row 200.
                                                    If companyIndex > 101 Then iRow = companyIndex - 100
                                                    For ir As Object = iRow To (gridEx.Rows.Count - 1)
                                                        Dim grdRow As Object = gridEx.Rows(ir)
                                                        If grdRow.DataSource IsNot Nothing Then
                                                            If CType(grdRow.DataSource.ID, Guid) = company.ID Then
                                                                gridEx.row = ir
                                                                Exit For
                                                            End If
                                                        End If
                                                        Dim difTime As System.TimeSpan = DateTime.Now - timeStart
                                                        If difTime.Seconds > 1 Then
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    ' The group case follows the same steps with CurrentGroup, CurrentGroupList
                    ' and the group list view. A missing current group leaves the host untouched.
                    Case ACTTableName.Group
                        If usrGridExGeneric.GridEX.GetRow.AbsolutePosition > 0 Then
                            Dim group As Group = GetGroup(usrGridExGeneric.GridEX.GetRow)
                            If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                                If HostApplication.ApplicationState.CurrentGroup.ID <> group.ID Then
                                    'set the current Group
                                    HostApplication.ApplicationState.CurrentGroup = group

                                    Dim timeStart As DateTime = Now

                                    If HostApplication.CurrentViewName = "Act.UI.IGroupListView" Then
                                        If HostApplication.ApplicationState.CurrentGroupList IsNot Nothing Then
                                            Dim groupIndex As Integer = HostApplication.ApplicationState.CurrentGroupList.IndexOf(group)
                                            If groupIndex <> -1 Then
                                                Dim gridEx As Object = FindControl("grid", HostApplication)
                                                If gridEx IsNot Nothing Then
                                                    'highlighting row
                                                    timeStart = Now

                                                    Dim iRow As Integer = 0
                                                    If groupIndex > 101 Then iRow = groupIndex - 100
                                                    For ir As Object = iRow To (gridEx.Rows.Count - 1)
                                                        Dim grdRow As Object = gridEx.Rows(ir)
                                                        If grdRow.DataSource IsNot Nothing Then
                                                            If CType(grdRow.DataSource.ID, Guid) = group.ID Then
                                                                gridEx.row = ir
                                                                Exit For
                                                            End If
                                                        End If
                                                        Dim difTime As System.TimeSpan = DateTime.Now - timeStart
                                                        If difTime.Seconds > 1 Then
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    ' The opportunity case checks the view name Act.UI.IOpportunityView and
                    ' searches CurrentOpportunities. Otherwise it matches the contact, company and
                    ' group scans.
                    Case ACTTableName.Opportunity
                        If usrGridExGeneric.GridEX.GetRow.AbsolutePosition > 0 Then
                            Dim opportunity As Opportunity = GetOpportunity(usrGridExGeneric.GridEX.GetRow)
                            If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                If HostApplication.ApplicationState.CurrentOpportunity.ID <> opportunity.ID Then
                                    'set the current Opportunity
                                    HostApplication.ApplicationState.CurrentOpportunity = opportunity

                                    Dim timeStart As DateTime = Now

                                    If HostApplication.CurrentViewName = "Act.UI.IOpportunityView" Then
                                        If HostApplication.ApplicationState.CurrentOpportunities IsNot Nothing Then
                                            Dim oppListIndex As Integer = HostApplication.ApplicationState.CurrentOpportunities.IndexOf(opportunity)
                                            If oppListIndex <> -1 Then
                                                Dim gridEx As Object = FindControl("grid", HostApplication)
                                                If gridEx IsNot Nothing Then
                                                    'highlighting row
                                                    timeStart = Now

                                                    Dim iRow As Integer = 0
                                                    If oppListIndex > 101 Then iRow = oppListIndex - 100
                                                    For ir As Object = iRow To (gridEx.Rows.Count - 1)
                                                        Dim grdRow As Object = gridEx.Rows(ir)
                                                        If grdRow.DataSource IsNot Nothing Then
                                                            If CType(grdRow.DataSource.ID, Guid) = opportunity.ID Then
                                                                gridEx.row = ir
                                                                Exit For
                                                            End If
                                                        End If
                                                        Dim difTime As System.TimeSpan = DateTime.Now - timeStart
                                                        If difTime.Seconds > 1 Then
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    ' Any other ACT table, custom entities included, positions the split container
                    ' on the selected sub-entity item. It then raises
                    ' EventCurrentEntityItemsChanged carrying the list returned by
                    ' GetCustomEntityListSelected.
                    Case Else
                        '2014-09-06
                        SplitContainerSetRecordPosition(GetSubEntityItem(usrGridExGeneric.GridEX.GetRow))

                        RaiseEvent EventCurrentEntityItemsChanged(Me, New CustomEntityItemSelectedEventArgs(GetCustomEntityListSelected))
                End Select

            Else
                ' A non-ACT host always takes this path, whatever HostTableName holds.
                SplitContainerSetRecordPosition(GetSubEntityItem(usrGridExGeneric.GridEX.GetRow))

                RaiseEvent EventCurrentEntityItemsChanged(Me, New CustomEntityItemSelectedEventArgs(GetCustomEntityListSelected))
            End If

            ' Menu conditions are refreshed after the host record has changed, so they reflect the
            ' new selection.
            SetMenuConditions()

            ' This inner Try means a tag-mode failure is logged under TagMode without skipping the
            ' label update that follows.
            Try
                If PanelTagMode.Visible Then
                    ' Each selected grid position toggles in TagModeList. A new position is added,
                    ' and one already tagged is removed unless Shift is held, which keeps it. For
                    ' example, with {3, 5} a plain click on row 5 leaves {3}, while a Shift-click
                    ' leaves {3, 5}.
                    For Each gridExSelectedItem As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                        If TagModeList.IndexOf(gridExSelectedItem.Position) = -1 Then
                            TagModeList.Add(Convert.ToInt32(gridExSelectedItem.Position))
                        Else
                            If Control.ModifierKeys = Keys.Shift Then

                            Else
                                TagModeList.Remove(Convert.ToInt32(gridExSelectedItem.Position))
                            End If
                        End If
                    Next

                    ' The grid selection is rewritten between GridEXRemoveHandlers and
                    ' GridEXAddHandlers. The Finally block re-adds the handlers even when Clear or
                    ' Add throws.
                    GridEXRemoveHandlers()
                    Try
                        usrGridExGeneric.GridEX.SelectedItems.Clear()

                        ' The selection is rebuilt from the whole TagModeList, so the grid shows
                        ' every tagged row rather than only the rows just clicked.
                        For Each o As Object In TagModeList
                            usrGridExGeneric.GridEX.SelectedItems.Add(CInt(o))
                        Next

                    Finally
                        GridEXAddHandlers()
                    End Try

                Else

                    ' Once tag mode is hidden, the list is emptied so that old positions do not
                    ' reappear when tag mode is next shown.
                    TagModeList.Clear()
                End If
            Catch ex As Exception
                LogError.Write(ex, "TagMode")
            End Try

            ' The count is read after the tag-mode rebuild, so in tag mode it shows every tagged
            ' row.
            lblSelectedText.Text = "Selected " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Raises EventDoubleClicked only in list view mode; in any other EntityViewMode a double-click
    ''' does nothing. Unlike the selection handler, the record type here is chosen by HostTableName
    ''' alone, without checking the host type.
    ''' </summary>
    Private Sub GridEX1_DoubleClickSelected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ListView Then

                Dim CustomDoubleClickEventArgs As CustomDoubleClickEventArgs

                Dim CustomEntity As CustomSubEntityGallanex = Nothing
                Dim EntityItemContact As Contact = Nothing
                Dim EntityItemCompany As Company = Nothing
                Dim EntityItemGroup As Group = Nothing
                Dim EntityItemOpportunity As Opportunity = Nothing

                ' Only the variable matching HostTableName is filled from the current row, and the
                ' other four stay Nothing. A table outside these five cases passes all five as
                ' Nothing.
                Select Case HostTableName
                    Case ACTTableName.Contact
                        EntityItemContact = GetContact(usrGridExGeneric.GridEX.GetRow)
                    Case ACTTableName.Company
                        EntityItemCompany = GetCompany(usrGridExGeneric.GridEX.GetRow)
                    Case ACTTableName.Group
                        EntityItemGroup = GetGroup(usrGridExGeneric.GridEX.GetRow)
                    Case ACTTableName.Opportunity
                        EntityItemOpportunity = GetOpportunity(usrGridExGeneric.GridEX.GetRow)
                    Case ACTTableName.Custom
                        CustomEntity = GetSubEntityItem(usrGridExGeneric.GridEX.GetRow)
                End Select

                ' The arguments carry the typed record together with the binding source's current
                ' item, entity name, manager, binding source, grid and preferences. Subscribers
                ' therefore get the full view context from the event alone.
                CustomDoubleClickEventArgs = New CustomDoubleClickEventArgs(CustomEntity, EntityBindingSource.Current, _
                    EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, _
                    PreferencesEntity, _
                    EntityItemContact, EntityItemCompany, EntityItemGroup, EntityItemOpportunity)

                ' The sender received by this handler is passed on, not Me.
                RaiseEvent EventDoubleClicked(sender, CustomDoubleClickEventArgs)

            End If

        Catch ex As Exception
            ' Exceptions are logged under this method's name and not rethrown, so a failing
            ' subscriber does not propagate out of the grid event.
            LogError.Write(ex, "GridEX1_DoubleClickSelected")
        End Try
    End Sub

#End Region

#Region "  Properties  "


#End Region
End Class
