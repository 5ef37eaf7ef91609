' Finds contacts or companies near the current record by building a latitude/longitude box around
' it, either running a contact lookup directly from the Lookup button or packing the box and
' settings into a BackgroundGeoCodeArgs for a BackgroundWorker. Field descriptors for coordinates
' and address parts are resolved on first use and cached in fields that later calls reuse.
' GeoTable holds the result rows, and GeoContactList holds the last lookup result for the map
' buttons. The company coordinate descriptors must already be resolved, as
' StartGeoCodeWorkerCompany does, before PopulateGeoCompanyList reads them. The remaining helpers
' parse numbers, compute great-circle distance and render a criterion as text.
#Region " Imports "

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Imports Act.Shared
Imports Act.Shared.Utilities
Imports Act.Framework
Imports Act.Framework.Utilities

Imports Act.UI
Imports Act.UI.Framework
Imports Act.UI.Framework.Utilities

Imports System
Imports Math = System.Math
Imports System.ComponentModel
Imports System.Data
Imports System.Globalization
Imports System.Windows.Forms
Imports Microsoft.VisualBasic


#End Region

Partial Public Class usrNavLookupRadius
    Inherits System.Windows.Forms.UserControl

#Region " Methods "

    ''' <summary>
    ''' Fills GeoTable from the given list with one row per company other than the current one,
    ''' holding its name, a "City State" text, address parts, ID, the entity and its distance from
    ''' the current company. Any exception is logged, and rows added before it remain in the table.
    ''' </summary>
    Private Sub PopulateGeoCompanyList(ByVal GeoCompanyList As Act.Framework.Companies.CompanyList)

        Try

            ' Clearing first means each call replaces the previous result rather than appending to
            ' it.
            GeoTable.Rows.Clear()
            ' Counter is checked after a row is added and before it is incremented, so the loop
            ' stops once 502 rows exist: after row k the check sees k-1, which first exceeds 500
            ' at k = 502.
            Dim Counter As Integer = 0
            ' Only fldStreetCompany is tested, so all five address descriptors are treated as
            ' resolved together.
            If fldStreetCompany Is Nothing Then
                fldStreetCompany = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_LINE1", HostFramework)
                fldCityCompany = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_CITY", HostFramework)
                fldStateCompany = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_STATE", HostFramework)
                fldSPostCodeCompany = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_POSTALCODE", HostFramework)
                fldCountryCompany = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_COUNTRYNAME", HostFramework)
            End If

            Dim cLat As Object
            Dim cLong As Object
            ' The current company's coordinates are read once, as Object; CDbl converts them for
            ' each distance call.
            cLat = LatitudeFieldCompany.GetValue(HostApplication.ApplicationState.CurrentCompany)
            cLong = LongitudeFieldCompany.GetValue(HostApplication.ApplicationState.CurrentCompany)


            For Each curComp As Act.Framework.Companies.Company In GeoCompanyList
                ' Rows are matched by ID, so the current company never appears in its own result
                ' list.
                If HostApplication.ApplicationState.CurrentCompany.ID <> curComp.ID Then
                    Dim r As System.Data.DataRow = GeoTable.NewRow
                    r("Contact") = curComp.Name
                    ' City comes first, then a space and the state, so "Austin" and "TX" give
                    ' "Austin TX", and a company with only a state gives " TX".
                    Dim CityStateRow As String = String.Empty
                    If Not fldCityCompany.GetValue(curComp) Is Nothing Then
                        CityStateRow &= fldCityCompany.GetValue(curComp).ToString
                    End If
                    If Not fldStateCompany.GetValue(curComp) Is Nothing Then
                        CityStateRow &= " " & fldStateCompany.GetValue(curComp).ToString
                    End If
                    r("Company") = CityStateRow
                    r("City") = fldCityCompany.GetValue(curComp)
                    r("State") = fldStateCompany.GetValue(curComp)
                    r("Zip") = fldSPostCodeCompany.GetValue(curComp)

                    r("ID") = curComp.ID
                    ' CDbl turns Nothing into 0 but throws on non-numeric text, which ends the
                    ' whole loop in the Catch. The result is stored in an Integer column, so it is
                    ' converted on assignment.
                    r("Distance") = distance(CDbl(cLat), CDbl(cLong), CDbl(LatitudeFieldCompany.GetValue(curComp)), CDbl(LongitudeFieldCompany.GetValue(curComp)))

                    r("Entity") = curComp
                    GeoTable.Rows.Add(r)
                    If Counter > 500 Then
                        Exit For
                    End If
                    Counter += 1
                End If
            Next

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateGeoCompanyList")
        End Try

    End Sub


    ''' <summary>
    ''' Prepares a contact radius search: it clears the grid, sets the wait cursor, asks any running
    ''' contact worker to cancel, resolves descriptors, reads the current contact's coordinates and
    ''' starts a new worker with the box. Every early return and the Catch restore the default
    ''' cursor; after a successful start the wait cursor stays set.
    ''' </summary>
    Private Sub StartGeoCodeWorkerContact(ByVal fromLat As Double, _
                                            ByVal toLat As Double, _
                                            ByVal fromLong As Double, _
                                            ByVal toLong As Double)

        Try

            ' Unbinding the grid first keeps old results from showing while the new search is
            ' prepared.
            GridEX_Radius.DataSource = Nothing

            Me.Cursor = Cursors.WaitCursor

            ' CancelAsync only requests cancellation, so an earlier worker can still be running
            ' when the new one starts; the increasing RequestId tells the runs apart.
            If Not bgwGeoCodeLookupContact Is Nothing Then
                If bgwGeoCodeLookupContact.IsBusy Then bgwGeoCodeLookupContact.CancelAsync()
            End If

            ' make sure we have long and lat fields.
            If LongitudeFieldContact Is Nothing OrElse LatitudeFieldContact Is Nothing Then
                ' The coordinate fields are looked up by the names "Longitude" and "Latitude".
                LongitudeFieldContact = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
                LatitudeFieldContact = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
            End If

            ' make sure we have the contact address field descriptors.
            If fldStreetContact Is Nothing Then
                fldStreetContact = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_LINE1", HostFramework)
                fldCityContact = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_CITY", HostFramework)
                fldStateContact = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_STATE", HostFramework)
                fldSPostCodeContact = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_POSTALCODE", HostFramework)
                fldCountryContact = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_COUNTRYNAME", HostFramework)
            End If

            ' if we have no longitude and latitude just exit.
            If LongitudeFieldContact Is Nothing OrElse LatitudeFieldContact Is Nothing Then
                Me.Cursor = Cursors.Default
                Return
            End If

            ' Make sure we have a current contact.
            If HostApplication Is Nothing OrElse HostApplication.ApplicationState Is Nothing OrElse HostApplication.ApplicationState.CurrentContact Is Nothing Then
                Me.Cursor = Cursors.Default
                Return
            End If

            ' These stay 0 when a value is missing or unparsable, because TryGetDouble resets its
            ' result to 0 and its return value is ignored here.
            Dim cLatitude As Double = 0
            Dim cLongitude As Double = 0

            TryGetDouble(LatitudeFieldContact.GetValue(HostApplication.ApplicationState.CurrentContact), cLatitude)
            TryGetDouble(LongitudeFieldContact.GetValue(HostApplication.ApplicationState.CurrentContact), cLongitude)


            Dim args As New BackgroundGeoCodeArgs
            args.fromLat = fromLat
            args.toLat = toLat
            args.fromLong = fromLong
            args.toLong = toLong
            args.CurrentEntityId = HostApplication.ApplicationState.CurrentContact.ID
            args.CurrentLatitude = cLatitude
            args.CurrentLongitude = cLongitude
            ' The slider value and unit travel with the box, so the worker receives the same
            ' radius settings the user chose.
            args.DistanceIncrement = uitbarNumberOfUnits.Value
            args.DistanceUnit = CultureDistanceUnit

            args.RadiusQueryFileName = RadiusQueryFileName
            ' The filter flag is True only when Preferences exists and the stored value is exactly
            ' "TRUE".
            args.RadiusFilterOn = (Not Preferences Is Nothing AndAlso Preferences.GetValue("Radius.FilterConditions.ON") = "TRUE")
            ' The counter is raised before it is copied, so the first request gets 1 and each
            ' later one a higher number.
            _geoContactRequestId += 1
            args.RequestId = _geoContactRequestId

            ' A new BackgroundWorker replaces the field on every start, so bgwGeoCodeLookupContact
            ' always refers to the latest request.
            bgwGeoCodeLookupContact = New System.ComponentModel.BackgroundWorker
            bgwGeoCodeLookupContact.WorkerReportsProgress = False
            bgwGeoCodeLookupContact.WorkerSupportsCancellation = True
            bgwGeoCodeLookupContact.RunWorkerAsync(args)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Gallanex.Common.Utilities.LogError.Write(ex, "StartGeoCodeWorkerContact")
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors StartGeoCodeWorkerContact for the current company, using the company descriptors and
    ''' its own request counter. It also resolves the latitude and longitude descriptors that
    ''' PopulateGeoCompanyList relies on.
    ''' </summary>
    Private Sub StartGeoCodeWorkerCompany(ByVal fromLat As Double, _
                                            ByVal toLat As Double, _
                                            ByVal fromLong As Double, _
                                            ByVal toLong As Double)

        Try

            GridEX_Radius.DataSource = Nothing

            Me.Cursor = Cursors.WaitCursor

            If Not bgwGeoCodeLookupCompany Is Nothing Then
                If bgwGeoCodeLookupCompany.IsBusy Then bgwGeoCodeLookupCompany.CancelAsync()
            End If

            ' make sure we have long and lat fields.
            If LongitudeFieldCompany Is Nothing OrElse LatitudeFieldCompany Is Nothing Then
                LongitudeFieldCompany = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("Longitude", HostFramework)
                LatitudeFieldCompany = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("Latitude", HostFramework)
            End If

            ' make sure we have the company address field descriptors.
            If fldStreetCompany Is Nothing Then
                fldStreetCompany = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_LINE1", HostFramework)
                fldCityCompany = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_CITY", HostFramework)
                fldStateCompany = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_STATE", HostFramework)
                fldSPostCodeCompany = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_POSTALCODE", HostFramework)
                fldCountryCompany = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_COUNTRYNAME", HostFramework)
            End If


            ' if we have no longitude and latitude just exit.
            If LongitudeFieldCompany Is Nothing OrElse LatitudeFieldCompany Is Nothing Then
                Me.Cursor = Cursors.Default
                Return
            End If


            ' Make sure we have a current company.
            If HostApplication Is Nothing OrElse HostApplication.ApplicationState Is Nothing OrElse HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                Me.Cursor = Cursors.Default
                Return
            End If

            Dim cLatitude As Double = 0
            Dim cLongitude As Double = 0

            TryGetDouble(LatitudeFieldCompany.GetValue(HostApplication.ApplicationState.CurrentCompany), cLatitude)
            TryGetDouble(LongitudeFieldCompany.GetValue(HostApplication.ApplicationState.CurrentCompany), cLongitude)


            Dim args As New BackgroundGeoCodeArgs
            args.fromLat = fromLat
            args.toLat = toLat
            args.fromLong = fromLong
            args.toLong = toLong
            args.CurrentEntityId = HostApplication.ApplicationState.CurrentCompany.ID
            args.CurrentLatitude = cLatitude
            args.CurrentLongitude = cLongitude
            args.DistanceIncrement = uitbarNumberOfUnits.Value
            args.DistanceUnit = CultureDistanceUnit

            args.RadiusQueryFileName = RadiusQueryFileName

            ' Unlike the contact path, saved filter conditions are never applied to company
            ' searches.
            args.RadiusFilterOn = False
            _geoCompanyRequestId += 1
            args.RequestId = _geoCompanyRequestId
            bgwGeoCodeLookupCompany = New System.ComponentModel.BackgroundWorker
            bgwGeoCodeLookupCompany.WorkerReportsProgress = False
            bgwGeoCodeLookupCompany.WorkerSupportsCancellation = True
            bgwGeoCodeLookupCompany.RunWorkerAsync(args)


        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Gallanex.Common.Utilities.LogError.Write(ex, "StartGeoCodeWorkerCompany")
        End Try

    End Sub

    Private Sub btnInstallGeocode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInstallGeocode.Click
        ' Adds the geocoding fields and data for the current contact list with "US" and False.
        ' Only when that returns True is the view refreshed, for the contact or company detail
        ' views only, and the completion message shown. There is no Try here, so exceptions reach
        ' the event caller.
        If GeoCode.GeocodeAddFields(HostFramework, HostApplication.ApplicationState.CurrentContactList, "US", False) Then
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    PopulateContactsFromCurrentContact()
                Case "Act.UI.ICompanyDetailView"
                    PopulateCompaniesFromCurrentCompany()
                Case Else
            End Select
            MessageBox.Show("Installation of radius fields and data complete.", "Geocoding", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Runs a contact radius lookup in the foreground. It sets the distance unit from preferences,
    ''' reads the current contact's coordinates, turns the slider radius into a latitude/longitude
    ''' box and looks up contacts inside it, optionally after the saved filter. It then shows no
    ''' contacts, the single match, or the list. Any exception shows its message in a box.
    ''' </summary>
    Private Sub btnLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLookup.Click

        Try
            Me.Cursor = Cursors.WaitCursor

            ' A missing or unrecognised value is written back as "0", so later reads see
            ' miles.
            If Preferences.GetValue("RadiusDistanceType") = "0" Then
                CultureDistanceUnit = GallanexEnumorators.DistanceUnit.Meters
                lblSlider2.Text = "100m"
            ElseIf Preferences.GetValue("RadiusDistanceType") = "1" Then
                CultureDistanceUnit = GallanexEnumorators.DistanceUnit.kilometers
                lblSlider2.Text = "100km"
            ElseIf Preferences.GetValue("RadiusDistanceType") = "2" Then
                CultureDistanceUnit = GallanexEnumorators.DistanceUnit.nautical_miles
                lblSlider2.Text = "100nm"
            Else
                Preferences.SetValue("RadiusDistanceType", "0")
                CultureDistanceUnit = GallanexEnumorators.DistanceUnit.Meters
                lblSlider2.Text = "100m"
            End If

            ' Both descriptors are re-resolved when either one is missing.
            If LongitudeFieldContact Is Nothing Or LatitudeFieldContact Is Nothing Then
                LongitudeFieldContact = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
                LatitudeFieldContact = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
            End If

            If Not LongitudeFieldContact Is Nothing And Not LatitudeFieldContact Is Nothing Then
                Dim lDistanceIncrement As Integer = uitbarNumberOfUnits.Value
                ' The slider value is saved as text, so the next session can restore it.
                Preferences.SetValue("LookupManager.Radius.DistanceUnit", uitbarNumberOfUnits.Value.ToString)
                ' CDbl of Nothing gives 0, so a contact lacking both values takes the "no
                ' long/lat" branch below; non-numeric text throws into the Catch.
                Dim cLatitude As Double = CDbl(LatitudeFieldContact.GetValue(HostApplication.ApplicationState.CurrentContact))
                Dim cLongitude As Double = CDbl(LongitudeFieldContact.GetValue(HostApplication.ApplicationState.CurrentContact))

                ' A 0/0 pair is treated as "not geocoded". The grid is cleared and the Lookup
                ' button disabled instead of searching.
                If cLatitude = 0 And cLongitude = 0 Then
                    GridEX_Radius.DataSource = Nothing
                    Select Case CultureDistanceUnit
                        Case GallanexEnumorators.DistanceUnit.Meters
                            lblNumberOfUnits.Text = "0 found (no long/lat)"
                        Case Else
                            lblNumberOfUnits.Text = "0 found (no long/lat)"
                    End Select

                    btnLookup.Enabled = False
                    Me.Cursor = Cursors.Default
                Else
                    ' For lists over 50000 contacts the label shows the centre being searched,
                    ' each coordinate formatted with six decimals in the current culture.
                    If HostApplication.ApplicationState.CurrentContactList.Count > 50000 Then
                        lblNumberOfUnits.Text = "Searching " & cLatitude.ToString("n6") & " / " & cLongitude.ToString("n6") & " ..."
                    End If

                    Dim MilesPerDegLongHere As Double = GetMilesPerDegree(cLatitude)
                    ' The slider value is converted from the set unit to miles ("0" is miles),
                    ' then to degrees: the miles of a degree of latitude, and of a degree of
                    ' longitude at this latitude.
                    Dim RadiusMiles As Double = GetRadiusMiles(lDistanceIncrement)
                    ' As an example, with RadiusMiles 10 and a MilesPerDegLat of 69, the box
                    ' reaches about 0.145 degrees north and south of the centre.
                    Dim NorthKMRadiusLat As Double = cLatitude + RadiusMiles / MilesPerDegLat
                    Dim SouthKMRadiusLat As Double = cLatitude - RadiusMiles / MilesPerDegLat

                    ' The longitude half-width divides by the miles per degree at this latitude,
                    ' so the same radius spans more degrees of longitude farther from the equator.
                    Dim WestKMRadiusLong As Double = cLongitude - RadiusMiles / MilesPerDegLongHere
                    Dim EastKMRadiusLong As Double = cLongitude + RadiusMiles / MilesPerDegLongHere

                    'Set up the background processor
                    Dim args As New BackgroundGeoCodeArgs
                    args.fromLat = SouthKMRadiusLat
                    args.toLat = NorthKMRadiusLat
                    args.fromLong = WestKMRadiusLong
                    args.toLong = EastKMRadiusLong

                    'initialise
                    Dim LUGeoCode As New BackgroundGeoCodeArgs
                    ' LUGeoCode now refers to the same object as args, so the box values read
                    ' below are the ones just set.
                    LUGeoCode = args

                    ' Lookups work through criteria columns, so a coordinate field with no column
                    ' cannot be searched yet.
                    Dim colLongitude As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(Me.LongitudeFieldContact)
                    Dim colLatitude As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(Me.LatitudeFieldContact)

                    ' Radius lookup go through these columns.
                    If colLongitude Is Nothing Or colLatitude Is Nothing Then

                        ' The flag is cleared after the message, so the restart prompt appears
                        ' once while repeated clicks still stop here.
                        If AskUserToRestartACT Then
                            MessageBox.Show("The radius lookup longitude and/or latitude fields need to be refreshed. Please restart ACT to complete the radius lookup installation.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            AskUserToRestartACT = False
                        End If

                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    Dim args2 As Act.Framework.Lookups.Criteria() = New Act.Framework.Lookups.Criteria(0) {}

                    args2(0) = New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.None, 0, 0, colLatitude, Act.Framework.Lookups.OperatorEnum.IsBetween, LUGeoCode.fromLat, LUGeoCode.toLat)
                    ' The four criteria require latitude >= south, latitude < north, longitude >=
                    ' west and longitude < east. The bounds are half-open, so a contact exactly on
                    ' the north or east edge is left out. The values are passed as current-culture
                    ' strings.
                    Dim latargs2 As Act.Framework.Lookups.Criteria() = New Act.Framework.Lookups.Criteria(3) {}

                    latargs2(0) = New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.And_, 1, 0, colLatitude, Act.Framework.Lookups.OperatorEnum.IsGreaterThanOrEqualTo, LUGeoCode.fromLat.ToString)
                    latargs2(1) = New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.And_, 0, 1, colLatitude, Act.Framework.Lookups.OperatorEnum.IsLessThan, LUGeoCode.toLat.ToString)
                    latargs2(2) = New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.And_, 1, 0, colLongitude, Act.Framework.Lookups.OperatorEnum.IsGreaterThanOrEqualTo, LUGeoCode.fromLong.ToString)
                    latargs2(3) = New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.None, 0, 1, colLongitude, Act.Framework.Lookups.OperatorEnum.IsLessThan, LUGeoCode.toLong.ToString)
                    Dim lu As Act.Framework.Lookups.ContactLookup

                    ' The saved filter is used only when the query file exists and the preference
                    ' is "TRUE". The filter then replaces the lookup and the box narrows it;
                    ' otherwise the box alone replaces it.
                    If System.IO.File.Exists(Me.RadiusQueryFileName) And Preferences.GetValue("Radius.FilterConditions.ON") = "TRUE" Then

                        Dim filecriteria As Act.Framework.Lookups.Criteria() = GetCriteriaFromFile(Me.RadiusQueryFileName)


                        lu = HostFramework.Lookups.LookupContactsReplace(filecriteria, True, True)
                        lu = HostFramework.Lookups.LookupContactsNarrow(latargs2, lu)
                    Else

                        lu = HostFramework.Lookups.LookupContactsReplace(latargs2, True, True)
                    End If


                    ' The result is kept in GeoContactList, so the map buttons can show the same
                    ' contacts.
                    GeoContactList = lu.GetContacts(Nothing)


                    If Not GeoContactList Is Nothing Then

                        ' No matches shows a message built from the entity label preference. One
                        ' match opens that contact directly, and more switch to the list view with
                        ' this lookup.
                        Select Case GeoContactList.Count
                            Case 0
                                System.Windows.Forms.MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Contact.Text") & "(s) attached.", "Gallanex.UI.Impact.v12", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                            Case 1
                                HostApplication.UIContactManager.ShowContact(GeoContactList(0))
                            Case Else
                                HostApplication.UIContactManager.ShowListView()
                                HostApplication.UILookupManager.LookupContacts(lu, True)
                        End Select

                    End If


                End If
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message.ToString, "Unable to Lookup")
        End Try


    End Sub

    ''' <summary>
    ''' Opens the map form with the user's own record as a one-item list, the last lookup's
    ''' GeoContactList and True. The list is whatever the last lookup left, possibly Nothing. Errors
    ''' are logged and not shown.
    ''' </summary>
    Private Sub uiBtnMapIt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnMapIt.Click
        Dim frm As frmMapit

        Try
            frm = New frmMapit(HostApplication, HostFramework, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord), GeoContactList, True)
            frm.Show()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnDriveIt_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Joins street, city, state, postcode and country with single spaces, using empty text for
    ''' Nothing. For example, "1 Main St", "Austin", "TX", "78701" and "USA" give "1 Main St Austin
    ''' TX 78701 USA", and a missing city leaves a double space. The contact descriptors must
    ''' already be resolved; otherwise the exception is logged and empty text returned.
    ''' </summary>
    Private Function GetContactAddress(ByVal Contact As Act.Framework.Contacts.Contact) As String
        Try
            If Contact Is Nothing Then Return String.Empty
            Dim txtAddress As String = String.Empty
            Dim txtCity As String = String.Empty
            Dim txtState As String = String.Empty
            Dim txtPost As String = String.Empty
            Dim txtCountry As String = String.Empty
            txtAddress = CStr(fldStreetContact.GetValue(Contact))
            txtCity = CStr(fldCityContact.GetValue(Contact))
            txtState = CStr(fldStateContact.GetValue(Contact))
            txtPost = CStr(fldSPostCodeContact.GetValue(Contact))
            txtCountry = CStr(fldCountryContact.GetValue(Contact))

            Return IIf(txtAddress Is Nothing, "", txtAddress).ToString & " " & IIf(txtCity Is Nothing, "", txtCity).ToString & " " & IIf(txtState Is Nothing, "", txtState).ToString & " " & IIf(txtPost Is Nothing, "", txtPost).ToString & " " & IIf(txtCountry Is Nothing, "", txtCountry).ToString


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetContactAddress")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Same as the map button, but passes False as the last argument to the map form.
    ''' </summary>
    Private Sub uiBtnDriveIt_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim frm As New frmMapit(HostApplication, HostFramework, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord), GeoContactList, False)
            frm.Show()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnDriveIt_Click")
        End Try
    End Sub

    Private Sub GridEX_Radius_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Radius.DoubleClick
        Try
            ' The grid's current row carries the record itself in its "Entity" column, so it can
            ' be opened without another lookup by ID.
            ACTAPPFunctions.ShowContact(HostApplication, GridEX_Radius.GetRow.DataRow("Entity"))
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_Radius_DoubleClick")
        End Try
    End Sub


    ''' <summary>
    ''' Builds the schema whose column names match the keys that PopulateGeoCompanyList writes.
    ''' Distance is Integer, so fractional distances are stored as whole numbers.
    ''' </summary>
    Private Function CreateGeoWorkerTable() As DataTable
        Dim table As New DataTable("GeoTable")
        With table.Columns
            .Add("Contact", GetType(String))
            .Add("Company", GetType(String))
            .Add("Distance", GetType(Integer))
            .Add("ID", GetType(Guid))
            .Add("Entity", GetType(Object))
            .Add("City", GetType(String))
            .Add("State", GetType(String))
            .Add("Zip", GetType(String))
        End With

        Return table

    End Function

    ''' <summary>
    ''' Maps Nothing and DBNull to empty text and converts any other value with Convert.ToString.
    ''' </summary>
    Private Shared Function SafeString(ByVal value As Object) As String

        If value Is Nothing OrElse value Is DBNull.Value Then
            Return String.Empty
        End If

        Return Convert.ToString(value)

    End Function

    ''' <summary>
    ''' Parses a field value into result, returning False for Nothing, DBNull, blank text or text
    ''' neither culture accepts. result is set to 0 first, so a False return always leaves 0.
    ''' NumberStyles.Any also accepts group separators, currency symbols and parentheses.
    ''' </summary>
    Private Shared Function TryGetDouble(ByVal value As Object, ByRef result As Double) As Boolean
        result = 0

        If value Is Nothing OrElse value Is DBNull.Value Then
            Return False
        End If

        Dim s As String = Convert.ToString(value)

        If String.IsNullOrWhiteSpace(s) Then
            Return False
        End If

        ' Try current culture first.
        If Double.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, result) Then
            Return True
        End If

        ' Then try invariant.
        If Double.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, result) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Computes the great-circle angle between two points with the spherical law of cosines, then
    ''' scales it by unit. For two points one degree apart on the same meridian, theta is 0, dist
    ''' becomes cos of 1 degree, and Acos gives back 1 degree.
    ''' </summary>
    Private Function CalculateDistance(ByVal lat1 As Double, _
                                        ByVal lon1 As Double, _
                                        ByVal lat2 As Double, _
                                        ByVal lon2 As Double, _
                                        ByVal distanceUnit As GallanexEnumorators.DistanceUnit) As Double

        Dim theta As Double = lon1 - lon2
        Dim dist As Double = Math.Sin(deg2rad(lat1)) * Math.Sin(deg2rad(lat2)) + Math.Cos(deg2rad(lat1)) * Math.Cos(deg2rad(lat2)) * Math.Cos(deg2rad(theta))

        ' Rounding can push the cosine slightly past ±1, where Math.Acos returns NaN; clamping
        ' keeps nearly identical or opposite points valid.
        If dist > 1 Then
            dist = 1
        ElseIf dist < -1 Then
            dist = -1
        End If

        dist = Math.Acos(dist)
        dist = rad2deg(dist)

        ' One degree of arc becomes 60 × 1.1515 = 69.09 in the Meters case, about 111.19 for
        ' kilometers and about 60.0 for nautical miles. A unit not listed returns the angle in
        ' degrees.
        Select Case distanceUnit
            Case GallanexEnumorators.DistanceUnit.Meters
                dist = dist * 60 * 1.1515
            Case GallanexEnumorators.DistanceUnit.kilometers
                dist = dist * 60 * 1.1515 * 1.609344
            Case GallanexEnumorators.DistanceUnit.nautical_miles
                dist = dist * 60 * 1.1515 * 0.8684
        End Select

        Return dist

    End Function

    ''' <summary>
    ''' Describes only the first criterion as column display name, operator name and value; for
    ''' example, a City column with IsEqualTo and "Austin" gives "City IsEqualTo Austin". A null or
    ''' empty array gives empty text.
    ''' </summary>
    Private Function GetRadiusConditionText(ByVal criteria As Act.Framework.Lookups.Criteria()) As String

        Try

            If criteria Is Nothing OrElse criteria.Length = 0 OrElse criteria(0) Is Nothing Then
                Return String.Empty
            End If

            Dim c As Act.Framework.Lookups.Criteria = criteria(0)
            Dim columnName As String = String.Empty

            ' The column name stays empty unless the column is a CriteriaColumn.
            If TypeOf c.Column Is Act.Framework.Lookups.CriteriaColumn Then
                columnName = c.Column.DisplayName
            End If

            Dim value As String = SafeString(c.Value)

            ' A value whose text is "NOTHING" in any letter case is left out, so only the column
            ' and operator are shown.
            If value.ToUpper = "NOTHING" Then
                Return columnName & " " & c.Operator.ToString
            Else
                Return columnName & " " & c.Operator.ToString & " " & value
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetRadiusConditionText")
        End Try

        Return String.Empty

    End Function

#End Region

End Class
