' Handlers for a navigation control with three panels: a postal-code radius lookup and two
' saved-lookup lists, Previous and Favorites. For the radius search, a background worker queries
' the host's contacts inside a latitude/longitude box and stores them in the shared GeoContactList
' field. Its completion handler then binds GeoTable to the radius grid and reports the count in
' the selected distance unit. Double-click or key handlers on the saved-lookup grids go through
' LookupChanged, which opens the stored record by its type. The edit routines change the
' oDSLookups or oDSFavorites tables and, when removing, rewrite their XML files, choosing which
' list to act on by CurrentPanelName.
Imports System.Net.Mail
Imports Gallanex.Common.Views
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Partial Public Class usrNavLookup
 Inherits System.Windows.Forms.UserControl

#Region "user declared variables"
#End Region

#Region "Postal Code Radius declared variables"

 ''' <summary>
 ''' Builds one address line from the contact's street, city, state, postal code and country, read
 ''' through the fld* field objects and joined by single spaces.
 ''' </summary>
 Private Function GetContactAddress(ByVal Contact As ACT.Framework.Contacts.Contact) As String
   Try
     If Contact Is Nothing Then
       ' A missing contact yields an empty string rather than an exception.
       Return String.Empty
     End If
     Dim Street As String = String.Empty
     Dim City As String = String.Empty
     Dim State As String = String.Empty
     Dim PostalCode As String = String.Empty
     Dim Country As String = String.Empty
     Street = CStr(fldStreet.GetValue(Contact))
     City = CStr(fldCIty.GetValue(Contact))
     State = CStr(fldState.GetValue(Contact))
     PostalCode = CStr(fldSPsotCode.GetValue(Contact))
     Country = CStr(fldCountry.GetValue(Contact))
     ' A Nothing part becomes empty but its separator stays, so a contact with only City "Paris"
     ' gives " Paris   " (one leading and three trailing spaces).
     Return IIf(Street Is Nothing, "", Street) + " " + IIf(City Is Nothing, "", City) + " " + IIf(State Is Nothing, "", State) + " " + IIf(PostalCode Is Nothing, "", PostalCode) + " " + IIf(Country Is Nothing, "", Country)
   Catch ex As Exception
     ' Any failure reading a field is logged, and the caller gets the empty string from the Return
     ' below.
     Call LogError.Write(ex, "GetContactAddress")
   End Try
   Return String.Empty
 End Function

#End Region

#Region "Grid Navigate single Click  EVENTS"
 Private Sub uiBtnDriveIt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnDriveIt.Click
   ' The form gets the current user's own record as a one-item contact list plus the last radius
   ' results; Show keeps it non-modal, so this control stays usable.
   Dim setMapIt As New frmMapit(HostApplication, HostFramework, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord()), GeoContactList)
   Call setMapIt.Show()
 End Sub

 Private Sub GridEX_Radius_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Radius.DoubleClick
   Try
     ' Uses the "Entity" column of the grid's current row; if no row is current, the resulting
     ' exception is logged instead of propagating.
     Call Gallanex.Common.Classes.ACTAPPFunctions.ShowContact(HostApplication, GridEX_Radius.GetRow().DataRow.Item("Entity"))
   Catch ex As Exception
     Call LogError.Write(ex, "GridEX_Radius_DoubleClick")
   End Try
 End Sub
#End Region


#Region "ProgressChange Event"
 ''' <summary>
 ''' Runs on the worker thread. It gets the bounding box from the BackgroundGeoCodeArgs passed to
 ''' RunWorkerAsync and leaves its result in GeoContactList for RunWorkerCompleted.
 ''' </summary>
 Private Sub bgwContact_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwGeoCodeLookup.DoWork
   Try
     Dim bgECArgs As New BackgroundGeoCodeArgs
     bgECArgs = e.Argument
     Dim oCriteriaColumnLongitude As ACT.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(LongitudeField)
     Dim oCriteriaColumnLatitude As ACT.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(LatitudeField)
     ' Without both criteria columns no lookup can be built, so the sub exits early and
     ' GeoContactList keeps its previous value.
     If oCriteriaColumnLongitude Is Nothing Or oCriteriaColumnLatitude Is Nothing Then
       If AskUserToRestartACT Then
         System.Windows.Forms.MessageBox.Show("The radius lookup longitude and/or latitude fields need to be refreshed. Please restart ACT to complete the radius lookup installation.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
         ' Clearing the flag means the restart notice appears at most once while it stays False.
         AskUserToRestartACT = False
       End If
       Exit Sub
     End If
     Dim OuterDimensionCriteria() As ACT.Framework.Lookups.Criteria
     ReDim OuterDimensionCriteria(0)
     OuterDimensionCriteria(0) = New ACT.Framework.Lookups.Criteria(ACT.Framework.Lookups.LogicalOperator.And, 0, 0, oCriteriaColumnLatitude, ACT.Framework.Lookups.OperatorEnum.OperatorBetween, bgECArgs.fromLat, bgECArgs.toLat)
     Dim InnerDimensionCriteria() As ACT.Framework.Lookups.Criteria
     ' Four bounds make the box: latitude at least fromLat and at most toLat, longitude at least
     ' fromLong and at most toLong, all joined with And and given as strings.
     ReDim InnerDimensionCriteria(3)
     InnerDimensionCriteria(0) = New ACT.Framework.Lookups.Criteria(ACT.Framework.Lookups.LogicalOperator.And, 1, 0, oCriteriaColumnLatitude, ACT.Framework.Lookups.OperatorEnum.OperatorGreaterThanOrEqual, bgECArgs.fromLat.ToString)
     InnerDimensionCriteria(1) = New ACT.Framework.Lookups.Criteria(ACT.Framework.Lookups.LogicalOperator.And, 0, 1, oCriteriaColumnLatitude, ACT.Framework.Lookups.OperatorEnum.OperatorSmallerThanOrEqual, bgECArgs.toLat.ToString)
     InnerDimensionCriteria(2) = New ACT.Framework.Lookups.Criteria(ACT.Framework.Lookups.LogicalOperator.And, 1, 0, oCriteriaColumnLongitude, ACT.Framework.Lookups.OperatorEnum.OperatorGreaterThanOrEqual, bgECArgs.fromLong.ToString)
     InnerDimensionCriteria(3) = New ACT.Framework.Lookups.Criteria(ACT.Framework.Lookups.LogicalOperator.And, 0, 1, oCriteriaColumnLongitude, ACT.Framework.Lookups.OperatorEnum.OperatorSmallerThanOrEqual, bgECArgs.toLong.ToString)
     Dim oLookupContact As ACT.Framework.Lookups.ContactLookup = HostFramework.Lookups.LookupContactsReplace(InnerDimensionCriteria, True, True)
     ' The shared field is written here and read by RunWorkerCompleted and the Drive It button, so
     ' those see whatever the latest finished search produced.
     GeoContactList = oLookupContact.GetContacts(Nothing)
     PopulateGeoContactList(GeoContactList)
   Catch ex As Exception
     Call Gallanex.Common.Utilities.LogError.Write(ex, "bgwGeoCodeLookup.DoWork")
   End Try
 End Sub

 Private Sub bgwContact_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwGeoCodeLookup.ProgressChanged

 End Sub

 Private Sub bgwContact_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwGeoCodeLookup.RunWorkerCompleted
   ' On cancellation the grid, label and button keep their previous state.
   If e.Cancelled Then Exit Sub
   GridEX_Radius.DataSource = GeoTable
   ' Selects and scrolls to the first row only when there is one, so an empty result does not
   ' index row 0.
   If GridEX_Radius.RowCount > 0 Then
     GridEX_Radius.Row = 0
     GridEX_Radius.EnsureVisible(0)
   End If
   Dim iCount As Integer = 0
   If GeoContactList IsNot Nothing Then iCount = GeoContactList.Count
   ' The contact currently open in the host is not counted, so a list of 5 that includes it
   ' reports 4.
   If GeoContactList IsNot Nothing AndAlso GeoContactList.IndexOfKey(HostApplication.ApplicationState.CurrentContact.ID) <> -1 Then iCount = iCount - 1
   ' Only the unit word changes; any unit not listed falls back to "miles".
   Select Case CultureDistanceUnit
     Case DistanceUnit.Miles
       lblNumberOfUnits.Text = iCount.ToString("n0") & " found in " & uitbarNumberOfUnits.Value.ToString & " miles by postal code"
     Case DistanceUnit.Kilometers
       lblNumberOfUnits.Text = iCount.ToString("n0") & " found in " & uitbarNumberOfUnits.Value.ToString & " kilometers by postal code"
     Case DistanceUnit.NauticalMiles
       lblNumberOfUnits.Text = iCount.ToString("n0") & " found in " & uitbarNumberOfUnits.Value.ToString & " nautical miles by postal code"
     Case Else
       lblNumberOfUnits.Text = iCount.ToString("n0") & " found in " & uitbarNumberOfUnits.Value.ToString & " miles by postal code"
   End Select
   ' Lookup is enabled only with at least two results, i.e. at least one besides a single entry
   ' such as the centre contact.
   btnLookup.Enabled = (GeoContactList IsNot Nothing AndAlso (GeoContactList.Count - 1) > 0)
   Cursor = Cursors.Default
 End Sub

 ''' <summary>
 ''' Great-circle distance by the spherical law of cosines. The angle in degrees times 60 gives
 ''' nautical miles, and 1.1515 turns that into statute miles. For example, two points one degree of
 ''' latitude apart give 1 degree, so 69.09 miles, 111.19 km or about 60.0 nautical miles. The
 ''' parameters are untyped, so the arithmetic is late-bound on Object values.
 ''' </summary>
 Public Function distance(ByVal lat1, ByVal lon1, ByVal lat2, ByVal lon2)
   Dim dist As Object
   Dim theta As Object = lon1 - lon2
   dist = Math.Sin(deg2rad(lat1)) * Math.Sin(deg2rad(lat2)) + Math.Cos(deg2rad(lat1)) * Math.Cos(deg2rad(lat2)) * Math.Cos(deg2rad(theta))
   ' The cosine sum goes through the local acos, not Math.Acos.
   dist = acos(dist)
   dist = rad2deg(dist)
   Select Case CultureDistanceUnit
     Case DistanceUnit.Miles
       Return dist * 60 * 1.1515
     Case DistanceUnit.Kilometers
       Return dist * 60 * 1.1515 * 1.609344
     Case DistanceUnit.NauticalMiles
       Return dist * 60 * 1.1515 * 0.8684
     Case Else
       ' A unit outside the three known ones gives a distance of 0.
       Return 0
   End Select
 End Function

 ''' <summary>
 ''' Arc-cosine from arctangent: pi/2 - atan(x / sqrt(1 - x²)). For example, x = 0 gives pi/2. The
 ''' formula divides by zero at x = ±1, so -1 is handled separately as pi.
 ''' </summary>
 Public Function acos(ByVal rad)
   If Math.Abs(rad) <> 1 Then
     acos = pi / 2 - Math.Atan(rad / Math.Sqrt(1 - rad * rad))
   ElseIf rad = -1 Then
     acos = pi
   End If
 End Function

 'convert degrees to radians:
 Function deg2rad(ByVal Deg)
   ' Multiplies by pi/180, so 180 degrees gives pi.
   Return CDbl(Deg * pi / 180)
 End Function
 'convert radians to degrees:
 Function rad2deg(ByVal Rad)
   ' The inverse of deg2rad, so pi gives 180.
   Return CDbl(Rad * 180 / pi)
 End Function

#End Region

#Region "Previous Lookup-click to navigate"

 Private Sub GridEX_Previous_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
 End Sub

 Private Sub GridEX_Favorites_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
 End Sub

 Private Sub GridEX_Previous_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
   Call LookupChanged(sender)
 End Sub

 Private Sub GridEX_Favorites_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
   Call LookupChanged(sender)
 End Sub

 Public Sub GridEX_Previous_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
   ' Enter and Escape both open the selected lookup; any other key is ignored.
   If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
     Call LookupChanged(sender)
   End If

 End Sub

 Public Sub GridEX_Favorites_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
   If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
     Call LookupChanged(sender)
   End If
 End Sub

 ''' <summary>
 ''' Opens the record behind the grid's current row, chosen by its LookupType column and identified
 ''' by the GUID in ENTITYID.
 ''' </summary>
 Public Sub LookupChanged(ByVal sender As Janus.Windows.GridEX.GridEX)
   ' Does nothing while the control is hidden.
   If Not Me.Visible Then Exit Sub
   Try
     ' The row index must lie in 0..RowCount-1 and carry a DataRow; otherwise nothing is opened.
     If sender.Row > -1 AndAlso sender.Row <= sender.RowCount - 1 AndAlso sender.GetRow(sender.Row).DataRow IsNot Nothing Then
       Dim LookupType As String = sender.GetRow(sender.Row).DataRow.item("LookupType").ToString.ToUpper
       Select Case LookupType
         Case "CONTACT"
           ' Custom views are hidden before a contact is shown; the other branches do not do this.
           ImpactforACT.HideAllViewCustom()
           ' New Guid throws on a malformed ENTITYID; the Catch below logs it and no navigation
           ' happens.
           Call Gallanex.Common.Classes.ACTAPPFunctions.ShowContact(HostApplication, Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New Guid(sender.GetRow(sender.Row).DataRow.item("ENTITYID").ToString)))
         Case "COMPANY"
           Call Gallanex.Common.Classes.ACTAPPFunctions.ShowCompany(HostApplication, Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, New Guid(sender.GetRow(sender.Row).DataRow.item("ENTITYID").ToString)))
         Case "GROUP"
           Call Gallanex.Common.Classes.ACTAPPFunctions.ShowGroup(HostApplication, Gallanex.Common.Classes.Groups.GetGroupByGuid(HostFramework, New Guid(sender.GetRow(sender.Row).DataRow.item("ENTITYID").ToString)))
         Case "OPPORTUNITY"
           Call Gallanex.Common.Classes.ACTAPPFunctions.ShowOpportunity(HostApplication, Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(HostFramework, New Guid(sender.GetRow(sender.Row).DataRow.item("ENTITYID").ToString)))
         ' ACTIVITY rows open nothing, but the nav-bar sync after the Select still runs.
         Case "ACTIVITY"

         Case Else
           Dim FormCaption As String = sender.GetRow(sender.Row).DataRow.item("LookupType").ToString.ToUpper
           ' Any other type is taken as a custom view. Its URI ends in the upper-cased type name,
           ' which is also the view's caption, and the record is then opened for editing in that
           ' view.
           Dim oView As usrViewGeneric = ImpactforACT.ShowViewCustom("act-ui://com.act/application/menu/view/Gallanex.UI.iCustomView_" & FormCaption, FormCaption)
           oView.SubItemEdit(New Guid(sender.GetRow(sender.Row).DataRow.item("ENTITYID").ToString))
       End Select
       ' Keeps the navigation bar's selected table in step with the view the host now shows.
       ImpactforACT.NavBarGallanex.ChangeSelectedTableIndex(HostApplication.CurrentViewName)
     End If
   Catch ex As Exception
     Call LogError.Write(ex, "LookupChanged")
   End Try
 End Sub

#End Region

#Region "Previous Lookup-Separate functions"
 Private Sub ClearContactALL()
   Try
     ' Button2 makes "No" the default, so pressing Enter keeps the list.
     If MessageBox.Show("Clear all the lookups from the list?", "Remove All", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
       Select Case CurrentPanelName
         Case PanelName.Favorites
           GridEX_Favorites.Row = -3
           oDSFavorites.Tables(0).Rows.Clear()
           ' Writing with the schema keeps the saved file self-describing, so it can be read back
           ' with its column definitions.
           Call oDSFavorites.WriteXml(xmlFileNameFavoriteLookups, XmlWriteMode.WriteSchema)
         Case PanelName.Previous
           GridEX_Previous.Row = -3
           oDSLookups.Tables(0).Rows.Clear()
           Call oDSLookups.WriteXml(xmlFileNamePreviousLookups, XmlWriteMode.WriteSchema)
       End Select
     End If
   Catch ex As Exception
     Call LogError.Write(ex, "ClearContactALL")
   End Try
 End Sub

 Private Sub ClearContact()
   Try
     Select Case CurrentPanelName
       Case PanelName.Previous
         Dim oAddlaterContactRows As New Collections.ArrayList
         ' Selected entity IDs are collected first, because removing table rows while walking the
         ' grid selection would change the selection being walked.
         For Each oAddrow As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Previous.SelectedItems
           oAddlaterContactRows.Add(oAddrow.GetRow.DataRow.item("ENTITYID").ToString)
         Next oAddrow
         ' Walks the table backward so that removing a row does not shift the rows still to be
         ' checked. Every row whose ENTITYID is in the selection is removed, duplicates included.
         For iCol As Integer = oDSLookups.Tables(0).Rows.Count - 1 To 0 Step -1
           If oAddlaterContactRows.LastIndexOf(oDSLookups.Tables(0).Rows(iCol).Item("ENTITYID").ToString) <> -1 Then
             oDSLookups.Tables(0).Rows.Remove(oDSLookups.Tables(0).Rows(iCol))
           End If
         Next
         ' Commits the removals before the grid reloads and the XML is saved.
         oDSLookups.Tables(0).AcceptChanges()
         GridEX_Previous.Refetch()
         GridEX_Previous.Refresh()
         Call oDSLookups.WriteXml(xmlFileNamePreviousLookups, XmlWriteMode.WriteSchema)
       Case PanelName.Favorites
         Dim oRemovelaterContactRows As New Collections.ArrayList
         For Each oRemoveRow As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Favorites.SelectedItems
           oRemovelaterContactRows.Add(oRemoveRow.GetRow.DataRow.item("ENTITYID").ToString)
         Next
         For iCol As Integer = oDSFavorites.Tables(0).Rows.Count - 1 To 0 Step -1
           If oRemovelaterContactRows.LastIndexOf(oDSFavorites.Tables(0).Rows(iCol).Item("ENTITYID").ToString) <> -1 Then
             oDSFavorites.Tables(0).Rows.Remove(oDSFavorites.Tables(0).Rows(iCol))
           End If
         Next
         oDSFavorites.Tables(0).AcceptChanges()
         GridEX_Favorites.Refetch()
         GridEX_Favorites.Refresh()
         Call oDSFavorites.WriteXml(xmlFileNameFavoriteLookups, XmlWriteMode.WriteSchema)
     End Select
   Catch ex As Exception
     Call LogError.Write(ex, "ClearContact")
   End Try
 End Sub

 ''' <summary>
 ''' Copies each selected Previous row's source row from oDSLookups into the Favorites table; only
 ''' the first table row with a matching ENTITYID is copied for each selection.
 ''' </summary>
 Private Sub AddContactToFavorites()
   Try
     If GridEX_Previous.SelectedItems.Count > 0 Then
       For Each oAddRow As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Previous.SelectedItems
         If oAddRow.GetRow.DataRow IsNot Nothing Then
           For Each oDataRow As DataRow In oDSLookups.Tables(0).Rows
             If oDataRow.Item("ENTITYID").ToString = oAddRow.GetRow.DataRow.item("ENTITYID").ToString Then
               Dim oFavRow As DataRow = oDSFavorites.Tables(0).NewRow
               ' ImportRow adds a copy of the row's values to the Favorites table; the original
               ' stays in the Previous table.
               Call oDSFavorites.Tables(0).ImportRow(oDataRow)
               oDSFavorites.Tables(0).AcceptChanges()
               Exit For
             End If
           Next
         End If
       Next
     End If
   Catch ex As Exception
     Call LogError.Write(ex, "AddContactToFavorites")
   End Try
 End Sub

#End Region

#Region "Mouse Right Click"
 Private Sub GridEX_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Previous.MouseUp, GridEX_Favorites.MouseUp
   Try
     ' Only the right button opens the context menu; the menu opens for every panel once the items
     ' are set.
     If e.Button = Windows.Forms.MouseButtons.Right Then
       Select Case CurrentPanelName
         Case PanelName.Favorites
           ' Adding is never offered from Favorites; removing needs at least one selected row.
           mnuGrid_Add.Enabled = Janus.Windows.UI.InheritableBoolean.False
           If (GridEX_Favorites.SelectedItems.Count) > 0 Then
             mnuGrid_Remove.Enabled = Janus.Windows.UI.InheritableBoolean.True
           Else
             mnuGrid_Remove.Enabled = Janus.Windows.UI.InheritableBoolean.False
           End If
         Case PanelName.Previous
           'add contact to favourites
           If (GridEX_Previous.SelectedItems.Count) > 0 Then
             mnuGrid_Add.Enabled = Janus.Windows.UI.InheritableBoolean.True
             mnuGrid_Remove.Enabled = Janus.Windows.UI.InheritableBoolean.True
           Else
             mnuGrid_Add.Enabled = Janus.Windows.UI.InheritableBoolean.False
             mnuGrid_Remove.Enabled = Janus.Windows.UI.InheritableBoolean.False
           End If
         ' The radius panel leaves both items as they were last set.
         Case PanelName.Radius
       End Select
       UiContextMenu.Show(Me)
     End If
   Catch ex As Exception
     Call LogError.Write(ex, "GridEX_MouseUp")
   End Try
 End Sub
#End Region

End Class
