' Keeps a recent-lookups list for a navigation user control and lets its grids be scrolled by
' touch-style dragging. Handlers for the host's current contact, company, group and opportunity,
' and for the custom sub-entity edit form, update or insert a row keyed by ENTITYID in the first
' table of oDSLookups. A new row is written out through SaveLookupXML, and then GridEX_Previous is
' moved to its first row. Contact and company changes also rebuild the radius list while the
' Radius panel is showing. The favorites grid's sort choice is saved to Preferences and mirrored
' onto the Previous grid's LookupDate column.
Imports Gallanex.Common.Classes
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports System.Windows.Forms

Imports Act.Framework.Groups
Imports Gallanex.Common.Dashboards
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Classes.ImportSources

Imports Act.Framework.CustomEntities
Imports Gallanex.Common
Imports Microsoft.Win32
Imports Act.Framework.MutableEntities
Imports Act.Framework.Contacts

Partial Public Class usrNavLookupRadius

    Inherits UserControl

    ''' <summary>
    ''' Bundles a request number, a distance step, a query condition string, a restart flag, a
    ''' result table and contact and company lists into one object; it has no behavior, so the code
    ''' that fills it decides which members are set.
    ''' </summary>
    Private Class GeoCodeWorkerResult

        Public Property RequestId As Integer

        Public Property DistanceIncrement As Integer
        Public Property RadiusQueryCondition As String
        Public Property RequiresActRestart As Boolean

        Public Property GeoTable As DataTable
        Public Property GeoContactList As Act.Framework.Contacts.ContactList
        Public Property GeoCompanyList As Act.Framework.Companies.CompanyList
    End Class


    ''' <summary>
    ''' Runs whenever the favorites grid's sort keys change, and reads only the first key.
    ''' </summary>
    Public Sub GridEX_Favorites_SortKeysChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_Favorites.SortKeysChanged
        Try
            ' Or evaluates both comparisons. If the grid has no sort key, SortKeys(0) throws and
            ' the empty Catch ends the handler without saving anything or logging.
            If GridEX_Favorites.RootTable.SortKeys(0).Column.DataMember = "DisplayDate" Or GridEX_Favorites.RootTable.SortKeys(0).Column.DataMember = "DisplayTime" Then
                ' SrtOrder flips on every date or time sort, whatever direction the favorites grid
                ' itself chose; Ascending becomes Descending and the next time back again.
                If SrtOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                    SrtOrder = Janus.Windows.GridEX.SortOrder.Descending
                Else
                    SrtOrder = Janus.Windows.GridEX.SortOrder.Ascending
                End If
                ' Clearing first leaves the Previous grid with exactly one sort key, on
                ' LookupDate, in the toggled order.
                GridEX_Previous.RootTable.SortKeys.Clear()
                GridEX_Previous.RootTable.SortKeys.Add(New Janus.Windows.GridEX.GridEXSortKey(GridEX_Previous.RootTable.Columns("LookupDate"), SrtOrder))
            End If
            ' Both preference keys are fixed strings, so each new sort overwrites the last saved
            ' column name and order text.
            Preferences.SetValue("usrNavLookupRadius.GridEX_Favorites.SortKey", GridEX_Favorites.RootTable.SortKeys(0).Column.DataMember)
            Preferences.SetValue("usrNavLookupRadius.GridEX_Favorites.SortOrder", GridEX_Favorites.RootTable.SortKeys(0).SortOrder.ToString())
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Records a custom sub-entity in the lookups table when its edit form raises this handler; any
    ''' other sender is ignored.
    ''' </summary>
    Private Sub LookupManager_frmSubEntityItemEditGallanexOpen(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If TypeOf sender Is frmSubEntityItemEditGallanex Then
                Dim entityItem As CustomSubEntityGallanex = CType(sender, frmSubEntityItemEditGallanex).GetEntityItem()
                Dim entityName As String = CType(sender, frmSubEntityItemEditGallanex).GetEntityName()
                Dim trackField As CustomEntityFieldDescriptor = Nothing
                ' The preference key joins the current database name, ".Custom.", the entity name
                ' and ".NavTrackField", so each database and entity keeps its own tracked field.
                Dim trackFieldName As String = Preferences.GetValue(HostFramework.CurrentDatabase & ".Custom." & entityName & ".NavTrackField")
                ' With no tracked field configured, nothing is recorded and the grid position is
                ' left alone.
                If Not String.IsNullOrEmpty(trackFieldName) Then
                    trackField = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(trackFieldName, CType(sender, frmSubEntityItemEditGallanex).GetEntityManager())
                    Dim isNewLookup As Boolean = True
                    ' Linear scan that stops at the first row whose ENTITYID text matches the
                    ' item's ID, so each entity has at most one row.
                    For Each lookupRow As DataRow In oDSLookups.Tables(0).Rows
                        If lookupRow("ENTITYID").ToString() = entityItem.ID.ToString() Then
                            lookupRow("LookupDate") = DateTime.Now
                            lookupRow("LookupType") = entityName
                            lookupRow("DisplayTime") = lookupRow("LookupDate").ToShortTimeString().ToLower()
                            ' AcceptChanges returns the edited row to Unchanged. This path does
                            ' not call SaveLookupXML, so only a newly added row is written out
                            ' here.
                            lookupRow.AcceptChanges()
                            isNewLookup = False
                            Exit For
                        End If
                    Next
                    If isNewLookup Then
                        Dim newRow As DataRow = oDSLookups.Tables(0).NewRow()
                        ' The row's FullName is the tracked field's value read from the item.
                        newRow("FullName") = trackField.GetValue(entityItem)
                        If entityItem.GetContacts(Nothing) IsNot Nothing Then
                            Select Case entityItem.GetContacts(Nothing).Count
                                Case 0
                                    newRow("CompanyName") = String.Empty
                                Case 1
                                    newRow("CompanyName") = "Contact: " & entityItem.GetContacts(Nothing)(0).FullName
                                Case Else
                                    Dim contactNames As String = String.Empty
                                    For Each linkedContact As Contact In entityItem.GetContacts(Nothing)
                                        ' IIf puts no separator before the first name and ", "
                                        ' before each later one, so two contacts "Ann Lee" and "Bo
                                        ' Park" give "Contact(s): Ann Lee, Bo Park".
                                        contactNames = contactNames & IIf(contactNames = String.Empty, "", ", ").ToString() & linkedContact.FullName
                                    Next
                                    newRow("CompanyName") = "Contact(s): " & contactNames
                            End Select
                        Else
                            newRow("CompanyName") = String.Empty
                        End If
                        ' For custom entities the Phone column holds the entity name.
                        newRow("Phone") = entityName
                        newRow("LookupDate") = DateTime.Now
                        newRow("DisplayTime") = newRow("LookupDate").ToShortTimeString().ToLower()
                        newRow("DisplayName") = newRow("FullName").ToString() & " [ " & newRow("CompanyName").ToString() & " ]"
                        newRow("LookupType") = entityName
                        ' New rows get -1 in COLORINLIST, the same value every handler in this
                        ' file uses.
                        newRow("COLORINLIST") = -1
                        newRow("ENTITYID") = entityItem.ID
                        oDSLookups.Tables(0).Rows.Add(newRow)
                        ' SaveLookupXML runs only after the row is added, so the saved data
                        ' includes it.
                        SaveLookupXML()
                    End If
                    ' Moves the Previous grid to position 0 and scrolls it into view; the grid's
                    ' current sort decides which lookup sits there.
                    If GridEX_Previous.RowCount > 0 Then
                        GridEX_Previous.Row = 0
                        GridEX_Previous.EnsureVisible(0)
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "LookupManager_frmSubEntityItemEditGallanexOpen")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the radius list and, in the contact detail view, records the current contact as a
    ''' lookup unless it is the user's own record.
    ''' </summary>
    Private Sub LookupManager_CurrentContactChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            ' The user's own record ID is fetched only while MyRecordID is still unset and is
            ' reused after that.
            If MyRecordID = Nothing Then MyRecordID = HostFramework.Contacts.GetMyRecord().ID
            ' The radius list follows the current contact only while the Radius panel is active,
            ' and it is rebuilt before the view check, so it refreshes in every view.
            If CurrentPanelName = GallanexEnumorators.NavPanelName.Radius Then PopulateContactsFromCurrentContact()
            If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                Dim addLookup As Boolean = True
                ' When the current list does not hold exactly one contact, no lookup is added if
                ' the current contact is the list's first entry. A list with one contact always
                ' leads to a lookup.
                If Not HostApplication.ApplicationState.CurrentContactList.Count = 1 Then
                    If HostApplication.ApplicationState.CurrentContactList(0).ID.ToString() = HostApplication.ApplicationState.CurrentContact.ID.ToString() Then
                        addLookup = False
                    Else
                        addLookup = True
                    End If
                Else
                    If HostApplication.ApplicationState.CurrentContactList.Count = 0 Then
                        addLookup = False
                    Else
                        addLookup = True
                    End If
                End If
                ' The user's own record is never recorded, whatever the list test above decided.
                If MyRecordID = HostApplication.ApplicationState.CurrentContact.ID Then addLookup = False
                If addLookup Then
                    Dim isNewLookup As Boolean = True
                    For Each lookupRow As DataRow In oDSLookups.Tables(0).Rows
                        ' Same single-row rule as the other handlers: a matching ENTITYID only
                        ' refreshes the row's time and type, with no save.
                        If lookupRow("ENTITYID").ToString() = HostApplication.ApplicationState.CurrentContact.ID.ToString() Then
                            lookupRow("LookupDate") = DateTime.Now
                            lookupRow("LookupType") = "CONTACT"
                            ' LookupDate comes back as Object, so ToShortTimeString is resolved
                            ' late; for example "2:05 PM" is stored as "2:05 pm".
                            lookupRow("DisplayTime") = lookupRow("LookupDate").toshorttimestring.ToString().ToLower()
                            lookupRow.AcceptChanges()
                            isNewLookup = False
                            Exit For
                        End If
                    Next
                    If isNewLookup Then
                        Dim newRow As DataRow = oDSLookups.Tables(0).NewRow()
                        newRow("FullName") = HostApplication.ApplicationState.CurrentContact.FullName
                        newRow("CompanyName") = HostApplication.ApplicationState.CurrentContact.Company
                        ' If no phone field descriptor is set, Phone keeps the column's default.
                        If FieldContactPhone IsNot Nothing Then newRow("Phone") = FieldContactPhone.GetValue(HostApplication.ApplicationState.CurrentContact)
                        newRow("LookupDate") = DateTime.Now
                        newRow("DisplayTime") = newRow("LookupDate").ToShortTimeString().ToLower()
                        ' Contact rows read "name [ company ]", for example "Ann Lee [ Acme ]".
                        newRow("DisplayName") = newRow("FullName").ToString() & " [ " & newRow("CompanyName").ToString() & " ]"
                        newRow("LookupType") = "CONTACT"
                        newRow("COLORINLIST") = -1
                        newRow("ENTITYID") = HostApplication.ApplicationState.CurrentContact.ID
                        oDSLookups.Tables(0).Rows.Add(newRow)
                        SaveLookupXML()
                    End If
                    If GridEX_Previous.RowCount > 0 Then
                        GridEX_Previous.Row = 0
                        GridEX_Previous.EnsureVisible(0)
                    End If
                End If
            End If
        Catch ex As Exception
            ' The log tag differs from the method name; search logs for
            ' "ACTAPP_CurrentContactChanged".
            LogError.Write(ex, "ACTAPP_CurrentContactChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the contact handler for companies, with no own-record or list checks.
    ''' </summary>
    Private Sub LookupManager_CurrentCompanyChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            ' As with contacts, the radius list is refreshed whenever the Radius panel is active,
            ' before the view check.
            If CurrentPanelName = GallanexEnumorators.NavPanelName.Radius Then PopulateCompaniesFromCurrentCompany()
            If HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                Dim isNewLookup As Boolean = True
                For Each lookupRow As DataRow In oDSLookups.Tables(0).Rows
                    If lookupRow("ENTITYID").ToString() = HostApplication.ApplicationState.CurrentCompany.ID.ToString() Then
                        lookupRow("LookupDate") = DateTime.Now
                        lookupRow("LookupType") = "COMPANY"
                        lookupRow("DisplayTime") = lookupRow("LookupDate").toshorttimestring.ToString().ToLower()
                        lookupRow.AcceptChanges()
                        isNewLookup = False
                        Exit For
                    End If
                Next
                If isNewLookup Then
                    Dim newRow As DataRow = oDSLookups.Tables(0).NewRow()
                    newRow("FullName") = HostApplication.ApplicationState.CurrentCompany.Name
                    ' Division and phone are read only when their field descriptors are set;
                    ' otherwise those columns keep their defaults.
                    If FieldCompanyDivision IsNot Nothing Then newRow("CompanyName") = FieldCompanyDivision.GetValue(HostApplication.ApplicationState.CurrentCompany)
                    If FieldCompanyPhone IsNot Nothing Then newRow("Phone") = FieldCompanyPhone.GetValue(HostApplication.ApplicationState.CurrentCompany)
                    newRow("LookupDate") = DateTime.Now
                    newRow("DisplayTime") = newRow("LookupDate").ToShortTimeString().ToLower()
                    ' Company rows put the division first, so division "East" and name "Acme" give
                    ' "East [Acme ]".
                    newRow("DisplayName") = newRow("CompanyName").ToString() & " [" & newRow("FullName").ToString() & " ]"
                    newRow("LookupType") = "COMPANY"
                    newRow("COLORINLIST") = -1
                    newRow("ENTITYID") = HostApplication.ApplicationState.CurrentCompany.ID
                    oDSLookups.Tables(0).Rows.Add(newRow)
                    SaveLookupXML()
                End If
                If GridEX_Previous.RowCount > 0 Then
                    GridEX_Previous.Row = 0
                    GridEX_Previous.EnsureVisible(0)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CurrentCompanyChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Records the current group as a lookup while the group detail view is showing; there is no
    ''' radius refresh for groups.
    ''' </summary>
    Private Sub LookupManager_CurrentGroupChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                Dim isNewLookup As Boolean = True
                For Each lookupRow As DataRow In oDSLookups.Tables(0).Rows
                    If lookupRow("ENTITYID").ToString() = HostApplication.ApplicationState.CurrentGroup.ID.ToString() Then
                        lookupRow("LookupDate") = DateTime.Now
                        lookupRow("LookupType") = "GROUP"
                        lookupRow("DisplayTime") = lookupRow("LookupDate").toshorttimestring.ToString().ToLower()
                        lookupRow.AcceptChanges()
                        isNewLookup = False
                        Exit For
                    End If
                Next
                If isNewLookup Then
                    Dim newRow As DataRow = oDSLookups.Tables(0).NewRow()
                    newRow("FullName") = HostApplication.ApplicationState.CurrentGroup.Name
                    ' The group's description field, when configured, fills CompanyName, and Phone
                    ' is always empty for groups.
                    If FieldGroupDescription IsNot Nothing Then newRow("CompanyName") = FieldGroupDescription.GetValue(HostApplication.ApplicationState.CurrentGroup)
                    newRow("Phone") = String.Empty
                    newRow("LookupDate") = DateTime.Now
                    newRow("DisplayTime") = newRow("LookupDate").ToShortTimeString().ToLower()
                    ' Group rows follow the company layout, for example "Key accounts [Top 50 ]".
                    newRow("DisplayName") = newRow("CompanyName").ToString() & " [" & newRow("FullName").ToString() & " ]"
                    newRow("LookupType") = "GROUP"
                    newRow("COLORINLIST") = -1
                    newRow("ENTITYID") = HostApplication.ApplicationState.CurrentGroup.ID
                    oDSLookups.Tables(0).Rows.Add(newRow)
                    SaveLookupXML()
                End If
                If GridEX_Previous.RowCount > 0 Then
                    GridEX_Previous.Row = 0
                    GridEX_Previous.EnsureVisible(0)
                End If
            End If
        Catch ex As Exception
            ' The error is logged under the company handler's tag.
            LogError.Write(ex, "ACTAPP_CurrentCompanyChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Records the current opportunity as a lookup while the opportunity detail view is showing.
    ''' </summary>
    Private Sub LookupManager_CurrentOpportunityChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                Dim isNewLookup As Boolean = True
                For Each lookupRow As DataRow In oDSLookups.Tables(0).Rows
                    If lookupRow("ENTITYID").ToString() = HostApplication.ApplicationState.CurrentOpportunity.ID.ToString() Then
                        lookupRow("LookupDate") = DateTime.Now
                        lookupRow("LookupType") = "OPPORTUNITY"
                        lookupRow("DisplayTime") = lookupRow("LookupDate").toshorttimestring.ToString().ToLower()
                        lookupRow.AcceptChanges()
                        isNewLookup = False
                        Exit For
                    End If
                Next
                If isNewLookup Then
                    Dim newRow As DataRow = oDSLookups.Tables(0).NewRow()
                    newRow("FullName") = HostApplication.ApplicationState.CurrentOpportunity.Name
                    ' The opportunity's contact names fill CompanyName, so they come first in
                    ' DisplayName.
                    newRow("CompanyName") = HostApplication.ApplicationState.CurrentOpportunity.ContactNames
                    ' For opportunities, the Phone column holds days open and the estimated
                    ' close date rather than a phone number.
                    newRow("Phone") = HostApplication.ApplicationState.CurrentOpportunity.DaysOpen.ToString() & " " & HostApplication.ApplicationState.CurrentOpportunity.EstimatedCloseDate.ToShortDateString()
                    newRow("LookupDate") = DateTime.Now
                    newRow("DisplayTime") = newRow("LookupDate").toshorttimestring.ToString().ToLower()
                    newRow("DisplayName") = newRow("CompanyName").ToString() & " [" & newRow("FullName").ToString() & " ]"
                    newRow("LookupType") = "OPPORTUNITY"
                    newRow("COLORINLIST") = -1
                    ' The opportunity's own ID is the key, so repeat visits refresh one row.
                    newRow("ENTITYID") = HostApplication.ApplicationState.CurrentOpportunity.ID
                    oDSLookups.Tables(0).Rows.Add(newRow)
                    SaveLookupXML()
                End If
                If GridEX_Previous.RowCount > 0 Then
                    GridEX_Previous.Row = 0
                    GridEX_Previous.EnsureVisible(0)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CurrentCompanyChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Emulates touch drag-scrolling while IsWindowsTouchScroll is on and the left button is held.
    ''' If the current row is 10 and the pointer is over row 13, FirstRow drops by 3, so the content
    ''' moves with the pointer.
    ''' </summary>
    Private Sub GridEX_Previous_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GridEX_Previous.MouseMove
        Try
            If IsWindowsTouchScroll Then
                If e.Button = MouseButtons.Left Then
                    Dim rowPosition As Integer = GridEX_Previous.RowPositionFromPoint(e.X, e.Y)
                    ' A value of -1 means the pointer is not over a row, and nothing scrolls.
                    If rowPosition > -1 Then
                        If Not rowPosition = GridEX_Previous.Row Then
                            GridEX_Previous.FirstRow = GridEX_Previous.FirstRow - (rowPosition - GridEX_Previous.Row)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Previous_MouseMove")
        End Try
    End Sub

    ''' <summary>
    ''' Same drag-scroll rule as GridEX_Previous, applied to the favorites grid.
    ''' </summary>
    Private Sub GridEX_Favorites_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GridEX_Favorites.MouseMove
        Try
            If IsWindowsTouchScroll Then
                If e.Button = MouseButtons.Left Then
                    Dim rowPosition As Integer = GridEX_Favorites.RowPositionFromPoint(e.X, e.Y)
                    If rowPosition > -1 Then
                        If Not rowPosition = GridEX_Favorites.Row Then
                            GridEX_Favorites.FirstRow = GridEX_Favorites.FirstRow - (rowPosition - GridEX_Favorites.Row)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Favorites_MouseMove")
        End Try
    End Sub

    ''' <summary>
    ''' Same drag-scroll rule, applied to the radius grid.
    ''' </summary>
    Private Sub GridEX_Radius_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GridEX_Radius.MouseMove
        Try
            If IsWindowsTouchScroll Then
                If e.Button = MouseButtons.Left Then
                    Dim rowPosition As Integer = GridEX_Radius.RowPositionFromPoint(e.X, e.Y)
                    If rowPosition > -1 Then
                        If Not rowPosition = GridEX_Radius.Row Then
                            GridEX_Radius.FirstRow = GridEX_Radius.FirstRow - (rowPosition - GridEX_Radius.Row)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Radius_MouseMove")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the radius query dialog modally with the query file name and then rebuilds the radius
    ''' contact list.
    ''' </summary>
    Private Sub btnFilter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFilter.Click
        Try
            ' Using disposes the dialog as soon as it closes, before the list is rebuilt.
            Using radiusQuery As New frmRadiusQuery(HostApplication, HostFramework, Preferences, RadiusQueryFileName)
                radiusQuery.ShowDialog()
            End Using
            ' The dialog's result is not checked, so the list is rebuilt even when the dialog is
            ' cancelled.
            PopulateContactsFromCurrentContact()
        Catch ex As Exception
            LogError.Write(ex, "btnFilter_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Passes the color selector's sender straight on through ThemeColorChanges so the control's
    ''' host receives theme changes.
    ''' </summary>
    Private Sub colorSelector1_ThemeColorChanged(ByVal sender As Object) Handles colorSelector1.ThemeColorChanged
        RaiseEvent ThemeColorChanges(sender)
    End Sub

    ''' <summary>
    ''' Handler signature with only a sender argument and no event arguments.
    ''' </summary>
    Public Delegate Sub EventHandlerColorChange(ByVal sender As Object)

End Class
