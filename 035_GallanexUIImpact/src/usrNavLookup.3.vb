' A navigation user control with three stacked panels: recent lookups, favourite lookups and a
' radius search around the current contact. The recent and favourite lists live in datasets that
' are read from XML files after logon and written back by SaveLookupXML, with the history trimmed
' to its newest rows. The radius search reads the current contact's latitude and longitude and
' converts the slider distance to miles using the unit from preferences. It turns that into a
' latitude/longitude box, which either goes to a background worker or, from the lookup button, to
' a host lookup whose hits open in the host's views. CultureDistanceUnit and the cached
' LatitudeField/LongitudeField are shared state, and each path sets them before GetRadiusMiles and
' the coordinate reads use them.
Imports Gallanex.Common.DocEngine.v5
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views

Imports Act.Framework
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.Framework.Contacts
Imports Act.Framework.Lookups
Imports Act.Framework.MutableEntities
Imports Act.UI.Core
Imports Gallanex.Common.Hook.v5.Toolkit
Imports Gallanex.Common.Hook.v5.ImportEngine
Imports Gallanex.Common.GridEx.v5
Imports Gallanex.Common.Toolkit.v5

Partial Public Class usrNavLookup : Inherits System.Windows.Forms.UserControl

#Region "Preferences"
    ''' <summary>
    ''' Only calls LoadPreferences, which itself checks that the host is logged on before touching
    ''' the files or grids.
    ''' </summary>
    Private Sub LookupManager_AfterLogon()
        LoadPreferences()

    End Sub
    ''' <summary>
    ''' Loads the recent and favourite lookup datasets from their XML files, binds them to their
    ''' grids and sets scroll bar widths from the touch preference; nothing happens while logged
    ''' off.
    ''' </summary>
    Private Sub LoadPreferences()
        Try
            If HostFramework.IsLoggedOn Then
                'display last n contacts used in panel

                Try
                    ' A missing file is created from the dataset's current contents with its
                    ' schema, so later loads find a matching file; an existing file is read into
                    ' oDSLookups.
                    If Not IO.File.Exists(xmlFileNamePreviousLookups) Then
                        oDSLookups.WriteXml(xmlFileNamePreviousLookups, XmlWriteMode.WriteSchema)
                    Else
                        oDSLookups.ReadXml(xmlFileNamePreviousLookups)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "TheLookupManager:MenusAdd:Preferences.xmlFileNamePreviousLookups")
                End Try

                ' This has its own Try, so a failure on the history file above does not stop the
                ' favourites file from loading, and the reverse.
                Try
                    If Not IO.File.Exists(xmlFileNameFavoriteLookups) Then
                        oDSFavorites.WriteXml(xmlFileNameFavoriteLookups, XmlWriteMode.WriteSchema)
                    Else
                        oDSFavorites.ReadXml(xmlFileNameFavoriteLookups)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "TheLookupManager:MenusAdd:Preferences.xmlFileNameFavoriteLookups")
                End Try

                ' Each grid shows table 0 of its dataset, the same table that SaveLookupXML writes
                ' back.
                GridEX_Previous.SetDataBinding(oDSLookups.Tables(0), "")
                GridEX_Favorites.SetDataBinding(oDSFavorites.Tables(0), "")
                ' Only the exact text TRUE selects the 32-pixel bars; any other value, including a
                ' missing one, gives 16. IsWindowsTouchScroll is only ever set to True here.
                If Preferences.GetValue("Windows8.TouchScroll") = "TRUE" Then
                    IsWindowsTouchScroll = True
                    GridEX_Favorites.ScrollBarWidth = 32
                    GridEX_Previous.ScrollBarWidth = 32
                    GridEX_Radius.ScrollBarWidth = 32
                Else
                    GridEX_Favorites.ScrollBarWidth = 16
                    GridEX_Previous.ScrollBarWidth = 16
                    GridEX_Radius.ScrollBarWidth = 16
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrNavLookup:LoadPreferences")
        End Try
    End Sub
    Private Sub SaveLookupXML()
        Try
            ' Clone copies the schema but no rows, so tmpDS receives only the rows picked below.
            Dim tmpDS As DataSet = oDSLookups.Clone
            Dim rows() As DataRow
            ' A Nothing filter takes every row; sorting LookupDate descending puts the newest
            ' lookups first.
            rows = oDSLookups.Tables(0).Select(Nothing, "LookupDate DESC")

            Try
                ' This copies indexes 0 to 100, the 101 newest rows. With fewer rows, rows(i)
                ' throws once i passes the end, and the empty Catch ends the copy with what was
                ' taken, so 40 rows save as 40.
                For i As Integer = 0 To 100
                    tmpDS.Tables(0).ImportRow(rows(i))
                Next
            Catch
            End Try

            ' The trimmed copy is written rather than oDSLookups, so the file holds at most 101
            ' entries while the in-memory set keeps all its rows.
            tmpDS.WriteXml(xmlFileNamePreviousLookups, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "TheLookupManager:MenusRemove:ds.WriteXml")
        End Try

        Try
            ' Favourites are written in full, without trimming, in their own Try so that a failed
            ' history write does not block them.
            oDSFavorites.WriteXml(xmlFileNameFavoriteLookups, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "TheLookupManager:MenusRemove:oDSFavorites.WriteXml")
        End Try
    End Sub

#End Region

#Region "Active Panel Selection"
    ''' <summary>
    ''' Runs both when the control is shown and when it is hidden; both list grids get their Row set
    ''' each time, and any failure is only logged.
    ''' </summary>
    Private Sub frmMore_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Try
            GridEX_Previous.Row = -3
            GridEX_Favorites.Row = -3
        Catch ex As Exception
            LogError.Write(ex, "usrnavigation_VisibleChanged")
        End Try
    End Sub
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        SetActivePanel(PanelName.Previous)

    End Sub
    Private Sub btnFavorites_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFavorites.Click
        SetActivePanel(PanelName.Favorites)
    End Sub
    Private Sub btnRadius_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRadius.Click
        SetActivePanel(PanelName.Radius)
    End Sub
    ''' <summary>
    ''' The panels share one area, so BringToFront puts the chosen one on top, and its grid then
    ''' takes focus.
    ''' </summary>
    Private Sub SetActivePanel(ByVal PanelNameToSet As PanelName)
        Try
            Select Case PanelNameToSet
                Case PanelName.Previous
                    pnlPrevious.BringToFront()
                    GridEX_Previous.Focus()
                Case PanelName.Favorites
                    pnlFavorites.BringToFront()
                    GridEX_Favorites.Focus()
                Case PanelName.Radius
                    pnlRadius.BringToFront()
                    ' The radius results are rebuilt every time this panel is chosen, so they
                    ' follow whichever contact is current at that moment.
                    PopulateContactsFromCurrentContact()
                    GridEX_Radius.Focus()
            End Select

            ' This is recorded only after the switch; an exception above skips it and leaves the
            ' previous panel name in place.
            CurrentPanelName = PanelNameToSet

        Catch ex As Exception
            LogError.Write(ex, "SetActivePanel")
        End Try
    End Sub

    ''' <summary>
    ''' Searching on mouse release rather than on every value change means a drag starts one search.
    ''' CurretnValue holds the value of the last search, so a click that leaves the slider where it
    ''' was starts none.
    ''' </summary>
    Private Sub uitbarNumberOfUnits_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uitbarNumberOfUnits.MouseUp
        Try
            If CurretnValue <> uitbarNumberOfUnits.Value Then
                CurretnValue = uitbarNumberOfUnits.Value
                PopulateContactsFromCurrentContact()
            End If

        Catch ex As Exception
            LogError.Write(ex, "uitbarNumberOfMiles_ValueChanged")
        End Try
    End Sub


#End Region
    ''' <summary>
    ''' Clears the radius grid and puts the not-found text in the count label.
    ''' </summary>
    Friend Sub SetPostalCodeNotFound()

        lblNumberOfUnits.Text = "Postal code not found."
        GridEX_Radius.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Checks the geocode fields, reads the distance unit and the current contact's coordinates,
    ''' turns the slider distance into a latitude/longitude box and hands that box to
    ''' StartGeoCodeWorker.
    ''' </summary>
    Friend Sub PopulateContactsFromCurrentContact()
        Try
            ' Without the geocoding fields, the install button and messages replace the grid and
            ' the method stops. Otherwise the opposite state is set, so the grid comes back after
            ' a later install.
            If ACTData.IsGeocodingFieldsInstalled(HostFramework, False) = False Then
                btnInstallGeocode.Visible = True
                btnInstallGeocode.Enabled = True
                Me.lblRadiusInstallmsg1.Visible = True
                Me.lblRadiusInstallmsg2.Visible = True
                GridEX_Radius.Visible = False
                Exit Sub
            Else
                lblRadiusInstallmsg1.Visible = False
                lblRadiusInstallmsg2.Visible = False
                btnInstallGeocode.Visible = False
                btnInstallGeocode.Enabled = False
                GridEX_Radius.Visible = True
            End If

            ' DoEvents lets the visibility changes above paint before the wait cursor appears and
            ' the search work begins.
            Application.DoEvents()
            Cursor = Cursors.WaitCursor

            ' RadiusDistanceType values 0, 1 and 2 select miles, kilometres and nautical miles.
            ' Any other or missing value is reset to 0 and treated as miles. CultureDistanceUnit
            ' must be set here, before GetRadiusMiles reads it.
            If Preferences.GetValue("RadiusDistanceType") = "0" Then
                CultureDistanceUnit = DistanceUnit.Miles
                lblSlider2.Text = "100m"
            ElseIf Preferences.GetValue("RadiusDistanceType") = "1" Then
                CultureDistanceUnit = DistanceUnit.Kilometers
                lblSlider2.Text = "100km"
            ElseIf Preferences.GetValue("RadiusDistanceType") = "2" Then
                CultureDistanceUnit = DistanceUnit.NauticalMiles
                lblSlider2.Text = "100nm"
            Else
                Preferences.SetValue("RadiusDistanceType", "0")
                CultureDistanceUnit = DistanceUnit.Miles
                lblSlider2.Text = "100m"
            End If

            ' The field descriptors are looked up once and then cached. Or evaluates both sides,
            ' and if either is Nothing, both are looked up again.
            If LongitudeField Is Nothing Or LatitudeField Is Nothing Then
                LongitudeField = Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
                LatitudeField = Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
            End If

            ' If either field still cannot be found, no box is built and no search starts.
            If LongitudeField IsNot Nothing And LatitudeField IsNot Nothing Then
                ' The slider value is a distance in the unit set (CultureDistanceUnit).
                Dim LimitMiles As Integer = uitbarNumberOfUnits.Value

                ' The slider position is stored under this key on every run, whatever unit is in
                ' use.
                Preferences.SetValue("LookupManager.Radius.DistanceUnit", uitbarNumberOfUnits.Value.ToString)

                Dim fromLat As Double = LatitudeField.GetValue(HostApplication.ApplicationState.CurrentContact) ' instead of using the current contact's postal code; we use their geocodes
                Dim fromLong As Double = LongitudeField.GetValue(HostApplication.ApplicationState.CurrentContact)

                'Exclude default values
                If (fromLat = 0.0 And fromLong = 0.0) Then
                    ' Both coordinates being zero is taken as a contact with no geocode. The grid
                    ' is emptied, the lookup button is disabled and no worker starts; both unit
                    ' cases show the same text.
                    Me.GridEX_Radius.DataSource = Nothing
                    Select Case CultureDistanceUnit

                        Case DistanceUnit.Miles
                            Me.lblNumberOfUnits.Text = "0 found (no long/lat)"

                        Case Else
                            Me.lblNumberOfUnits.Text = "0 found (no long/lat)"
                    End Select

                    btnLookup.Enabled = False
                    Cursor = Cursors.Default

                Else
                    ' For a current list of more than 50000 contacts, a progress text showing the
                    ' centre coordinates to six decimals is displayed first.
                    If HostApplication.ApplicationState.CurrentContactList.Count > 50000 Then
                        Me.lblNumberOfUnits.Text = "Searching " + fromLat.ToString("n6") + " / " + fromLong.ToString("n6") + " ..."
                    End If

                    ' This is computed from the centre latitude before fromLat is moved down to
                    ' the box's lower edge below.
                    Dim milesPerDegree As Double = GetMilesPerDegree(fromLat)
                    ' The slider distance, taken to miles, is turned into degrees: the miles of a
                    ' degree of latitude, and of a degree of longitude at the contact's latitude.
                    Dim RadiusMiles As Double = GetRadiusMiles(LimitMiles)
                    ' The latitude half-width in degrees is RadiusMiles / MilesPerDegLat. toLat
                    ' must be computed before fromLat is overwritten, because both need the centre
                    ' value.
                    Dim toLat As Double = fromLat + RadiusMiles / MilesPerDegLat
                    fromLat = fromLat - RadiusMiles / MilesPerDegLat

                    ' Longitude uses the narrower degree at this latitude. At 60° the cosine is
                    ' 0.5, so the box spans twice as many degrees of longitude as of latitude for
                    ' the same radius.
                    Dim toLong As Double = fromLong + RadiusMiles / milesPerDegree
                    fromLong = fromLong - RadiusMiles / milesPerDegree

                    ' The four box edges, now in degrees, are the only input the worker receives.
                    StartGeoCodeWorker(fromLat, toLat, fromLong, toLong)

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetContactsByGeoCodes")
        End Try

    End Sub
    ''' <summary>
    ''' Miles in one degree of longitude at the given latitude, found by scaling MilesPerDegLat by
    ''' the cosine. Math.Cos works in radians, and the latitude is multiplied by PiDiv180 before it.
    ''' At the equator the result equals MilesPerDegLat, and it shrinks toward zero near the poles.
    ''' </summary>
    Public Function GetMilesPerDegree(ByVal Latitude As Double) As Double

        Return MilesPerDegLat * Math.Cos(Latitude * PiDiv180)

    End Function

    ''' <summary>
    ''' A slider distance in the set unit (CultureDistanceUnit), in miles.
    ''' </summary>
    Private Function GetRadiusMiles(ByVal Distance As Double) As Double
        ' Kilometres are divided by 1.609344 and nautical miles multiplied by 1.150779, so
        ' 16.09344 km gives 10 miles and 10 nm gives 11.50779 miles. Miles, and any other unit,
        ' pass through unchanged.
        Select Case CultureDistanceUnit
            Case DistanceUnit.Kilometers
                Return Distance / 1.609344
            Case DistanceUnit.NauticalMiles
                Return Distance * 1.150779
            Case Else
                Return Distance
        End Select
    End Function
    ''' <summary>
    ''' Fills GeoTable with the contacts of GeoContactList, except the current contact, each with
    ''' its distance from the current contact as returned by distance.
    ''' </summary>
    Private Sub PopulateGeoContactList(ByVal GeoContactList As ContactList)

        Try
            ' Rows from the previous search are cleared first, so the table holds only this list.
            GeoTable.Rows.Clear()

            Dim i As Integer = 0
            ' The current contact's coordinates are read once and reused for the distance of every
            ' row.
            Dim Lat As Object = LatitudeField.GetValue(HostApplication.ApplicationState.CurrentContact)
            Dim [Long] As Object = LongitudeField.GetValue(HostApplication.ApplicationState.CurrentContact)

            For Each gContact As Contact In GeoContactList
                ' The centre contact is skipped, and skipped contacts do not count toward the row
                ' limit.
                If Not (HostApplication.ApplicationState.CurrentContact.ID = gContact.ID) Then

                    Dim newRow As DataRow = GeoTable.NewRow()

                    newRow.Item("Contact") = gContact.FullName
                    newRow.Item("Company") = gContact.Company
                    newRow.Item("ID") = gContact.ID
                    newRow.Item("Distance") = distance(Lat, [Long], LatitudeField.GetValue(gContact), LongitudeField.GetValue(gContact))
                    ' The Entity column holds the Contact itself, and uiBtnMapIt_Click reads it
                    ' back from the radius grid rows as a Contact.
                    newRow.Item("Entity") = gContact
                    GeoTable.Rows.Add(newRow)

                    ' i counts the rows added before this one, and the test runs after the add.
                    ' The loop therefore stops after the 502nd row, when i is 501.
                    If i > 500 Then
                        '4000 = about 2200 seconds
                        '500 = about 100sec
                        Exit For
                    Else
                        i += 1
                    End If
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "PopulateGeoContactList")
        End Try
    End Sub
    Private Sub StartGeoCodeWorker(ByVal fromLat As Double, ByVal toLat As Double, ByVal fromLong As Double, ByVal toLong As Double)

        Try
            ' The radius grid is emptied before the new search, so old results are not left on
            ' screen.
            Me.GridEX_Radius.DataSource = Nothing
            Cursor = Cursors.WaitCursor

            ' A running worker is only asked to cancel. It is not waited for, and the field is
            ' pointed at a new worker below.
            If Not bgwGeoCodeLookup Is Nothing Then
                If bgwGeoCodeLookup.IsBusy = True Then
                    bgwGeoCodeLookup.CancelAsync()
                End If
            End If
            Dim GeoContactList As ContactList = Nothing

            If LongitudeField Is Nothing Or LatitudeField Is Nothing Then
                LongitudeField = Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
                LatitudeField = Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
            End If
            If LongitudeField IsNot Nothing And LatitudeField IsNot Nothing Then


                ' The box edges reach the worker in one BackgroundGeoCodeArgs object, passed as
                ' the RunWorkerAsync argument.
                Dim BgArgs As New BackgroundGeoCodeArgs
                BgArgs.fromLat = fromLat
                BgArgs.toLat = toLat
                BgArgs.fromLong = fromLong
                BgArgs.toLong = toLong

                ' A new worker is created for each run and set to report progress and accept
                ' cancellation, so the next call can cancel it through CancelAsync above.
                bgwGeoCodeLookup = New System.ComponentModel.BackgroundWorker()
                bgwGeoCodeLookup.WorkerReportsProgress = True
                bgwGeoCodeLookup.WorkerSupportsCancellation = True

                bgwGeoCodeLookup.RunWorkerAsync(BgArgs)

            End If

        Catch ex As Exception
            LogError.Write(ex, "GetGeoContactList")
        End Try

    End Sub

#Region "Install lookup fields"
    Private Sub btnInstallGeocode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstallGeocode.Click
        ' Opens the about window on its additional-functionality tab, then reruns the radius
        ' search so the panel shows whether the fields are now installed.
        ImpactforACT.OpenAbout(frmAboutImpact.TabPageIndex.AdditionalFunctionality)
        PopulateContactsFromCurrentContact()
    End Sub

#End Region

    ''' <summary>
    ''' Builds the same box as the radius panel, but runs the search on the UI thread through the
    ''' host lookup and shows the hits in the host's own views instead of the grid.
    ''' </summary>
    Private Sub btnLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLookup.Click

        Try
            Cursor = Cursors.WaitCursor

            ' Same unit selection as in PopulateContactsFromCurrentContact; it must run before
            ' GetRadiusMiles.
            If Preferences.GetValue("RadiusDistanceType") = "0" Then
                CultureDistanceUnit = DistanceUnit.Miles
                lblSlider2.Text = "100m"
            ElseIf Preferences.GetValue("RadiusDistanceType") = "1" Then
                CultureDistanceUnit = DistanceUnit.Kilometers
                lblSlider2.Text = "100km"
            ElseIf Preferences.GetValue("RadiusDistanceType") = "2" Then
                CultureDistanceUnit = DistanceUnit.NauticalMiles
                lblSlider2.Text = "100nm"
            Else
                Preferences.SetValue("RadiusDistanceType", "0")
                CultureDistanceUnit = DistanceUnit.Miles
                lblSlider2.Text = "100m"
            End If

            If LongitudeField Is Nothing Or LatitudeField Is Nothing Then
                LongitudeField = Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
                LatitudeField = Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
            End If

            If LongitudeField IsNot Nothing And LatitudeField IsNot Nothing Then
                Dim LimitMiles As Integer = uitbarNumberOfUnits.Value

                Preferences.SetValue("LookupManager.Radius.DistanceUnit", uitbarNumberOfUnits.Value.ToString)

                Dim fromLat As Double = LatitudeField.GetValue(HostApplication.ApplicationState.CurrentContact) ' instead of using the current contact's postal code; we use their geocodes
                Dim fromLong As Double = LongitudeField.GetValue(HostApplication.ApplicationState.CurrentContact)

                'Exclude default values
                If (fromLat = 0.0 And fromLong = 0.0) Then

                    ' Zero coordinates end the method here, and the cursor is reset first because
                    ' Exit Sub skips the reset after the Try.
                    GridEX_Radius.DataSource = Nothing
                    Select Case CultureDistanceUnit

                        Case DistanceUnit.Miles
                            lblNumberOfUnits.Text = "0 found (no long/lat)"

                        Case Else
                            lblNumberOfUnits.Text = "0 found (no long/lat)"
                    End Select

                    btnLookup.Enabled = False
                    Cursor = Cursors.Default
                    Exit Sub
                End If


                If HostApplication.ApplicationState.CurrentContactList.Count > 50000 Then
                    lblNumberOfUnits.Text = "Searching " + fromLat.ToString("n6") + " / " + fromLong.ToString("n6") + " ..."
                End If


                Dim milesPerDegree As Double = GetMilesPerDegree(fromLat)
                Dim RadiusMiles As Double = GetRadiusMiles(LimitMiles)
                Dim toLat As Double = fromLat + RadiusMiles / MilesPerDegLat
                fromLat = fromLat - RadiusMiles / MilesPerDegLat

                Dim toLong As Double = fromLong + RadiusMiles / milesPerDegree
                fromLong = fromLong - RadiusMiles / milesPerDegree

                'build a bounding box around fromLat and fromLong with the dimensions of 2*limit (miles)
                'convert that to minlong, maxlong, minlat,maxlat and find all contacts within that bounding box

                Dim BgArgs As New BackgroundGeoCodeArgs
                BgArgs.fromLat = fromLat
                BgArgs.toLat = toLat
                BgArgs.fromLong = fromLong
                BgArgs.toLong = toLong

                Dim BgWorkerObjBgArgs As New BackgroundGeoCodeArgs
                ' BgWorkerObjBgArgs now refers to the same object as BgArgs, and the criteria
                ' below read the box edges through it.
                BgWorkerObjBgArgs = BgArgs

                Dim ContactLookup As ContactLookup
                Dim LongitudeCriteriaColumn As CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(LongitudeField)
                Dim LatitudeCriteriaColumn As CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(LatitudeField)

                ' When either criteria column is Nothing, no search runs; the restart notice is
                ' shown instead.
                If LongitudeCriteriaColumn Is Nothing Or LatitudeCriteriaColumn Is Nothing Then
                    ' AskUserToRestartACT is cleared after the message, so the notice appears only
                    ' once while the flag stays False.
                    If AskUserToRestartACT Then
                        MessageBox.Show("The radius lookup longitude and/or latitude fields need to be refreshed. Please restart ACT to complete the radius lookup installation.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        AskUserToRestartACT = False
                    End If
                Else
                    Dim CriteriaListOuter As Criteria() = {New Criteria(LogicalOperator.End, 0, 0, LatitudeCriteriaColumn, OperatorEnum.Between, BgWorkerObjBgArgs.fromLat, BgWorkerObjBgArgs.toLat)}
                    ' Four conditions joined by And: latitude at least fromLat and at most toLat,
                    ' and longitude at least fromLong and at most toLong, which together form the
                    ' box. The bounds are passed as text from Double.ToString.
                    Dim CriteriaListRadius As Criteria() = {New Criteria(LogicalOperator.And, 1, 0, LatitudeCriteriaColumn, OperatorEnum.MoreThanOrEqual, BgWorkerObjBgArgs.fromLat.ToString), New Criteria(LogicalOperator.And, 0, 1, LatitudeCriteriaColumn, OperatorEnum.LessThanOrEqual, BgWorkerObjBgArgs.toLat.ToString),
                                                 New Criteria(LogicalOperator.And, 1, 0, LongitudeCriteriaColumn, OperatorEnum.MoreThanOrEqual, BgWorkerObjBgArgs.fromLong.ToString),
                                                 New Criteria(LogicalOperator.End, 0, 1, LongitudeCriteriaColumn, OperatorEnum.LessThanOrEqual, BgWorkerObjBgArgs.toLong.ToString)}

                    ' The box criteria replace the current lookup, and the resulting contacts are
                    ' fetched on the next line.
                    ContactLookup = HostFramework.Lookups.LookupContactsReplace(CriteriaListRadius, True, True)

                    GeoContactList = ContactLookup.GetContacts(Nothing)

                    If Not GeoContactList Is Nothing Then

                        ' Zero hits show a notice using the host's contact label, one hit opens
                        ' that contact in detail view, and more hits become the current contact
                        ' list in list view.
                        Select Case GeoContactList.Count
                            Case 0
                                ' No contacts found.
                                MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Contact.Text") & "(s) attached.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case 1
                                HostApplication.UIContactManager.ShowContact(GeoContactList.Item(0))
                                If Not ImpactforACT Is Nothing Then
                                    ImpactforACT.ShowViewACT()
                                    ImpactforACT.ChangeSelectedTableIndex("Act.UI.IContactDetailView")
                                End If
                            Case Else
                                HostApplication.UIContactManager.ShowListView()
                                ' A custom query object is given as the list's source when
                                ' GeoContactList is made the current list.
                                Dim tmpContactSource As Act.UI.UILookupManager.SimpleContactQuery = New Act.UI.UILookupManager.SimpleContactQuery(Nothing, UILookupManager.SimpleContactQuery.ContactQueryType.Custom)
                                HostApplication.ApplicationState.SetCurrentContactList(GeoContactList, tmpContactSource, False)

                                ' Show the list view.
                                If Not ImpactforACT Is Nothing Then
                                    ImpactforACT.ShowViewACT()
                                    ImpactforACT.ChangeSelectedTableIndex("Act.UI.IContactListView")
                                End If
                        End Select

                    End If
                End If
            End If

        Catch ex As Exception
            ' Any failure here is shown to the user in a message box rather than logged.
            MessageBox.Show(ex.Message.ToString, "Unable to Lookup")

        End Try
        ' Reached after the Try on both success and failure, but not after the early Exit Sub.
        Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Builds one map search URL from the addresses of the radius grid rows and opens it.
    ''' </summary>
    Private Sub uiBtnMapIt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMapIt.Click
        Try
            Dim c = CType(GridEX_Radius.GetRow.DataRow.Item("Entity"), Contact)
            ' The business address field descriptors are looked up again on each click and kept in
            ' the shared fields.
            fldStreet = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_LINE1", HostFramework)
            fldCIty = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_CITY", HostFramework)
            fldState = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_STATE", HostFramework)
            fldSPsotCode = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_POSTALCODE", HostFramework)
            fldCountry = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_COUNTRYNAME", HostFramework)

            Dim street As String = String.Empty
            Dim country As String = String.Empty
            Dim city As String = String.Empty
            Dim zipcode As String = String.Empty
            Dim coords As New Text.StringBuilder
            ' Each address is appended to this search URL, escaped with EscapeDataString and
            ' followed by a separator, so one URL carries all of them.
            coords.Append("http://maps.google.com/maps?q=")

            Dim limitdisplay As Integer = 10
            Dim limitcounter As Integer = 0
            ' limitcounter starts at 0 and the loop exits when it reaches 10, so at most ten
            ' addresses go into the URL. The notice shows whenever the grid has ten or more rows.
            For g As Integer = 0 To GridEX_Radius.RowCount - 1
                ' A contact whose address comes back Nothing adds an empty entry through If(...,
                ' String.Empty).
                coords.Append(Uri.EscapeDataString(If(GetContactAddress(CType(GridEX_Radius.GetRow(g).DataRow.Item("Entity"), Contact)), String.Empty)) & " ; ")
                limitcounter = limitcounter + 1
                If limitdisplay = limitcounter Then
                    MessageBox.Show("Google maps only allows the first ten to be plotted without a google API key.")
                    Exit For
                End If
            Next
            ' Process.Start hands the URL to the system, which opens it with the default handler,
            ' normally the browser.
            System.Diagnostics.Process.Start(coords.ToString)
        Catch ex As Exception
            ' Failures are shown to the user rather than logged.
            MessageBox.Show(ex.Message.ToString, "Unable to Retrieve Map")
        End Try
    End Sub

End Class
