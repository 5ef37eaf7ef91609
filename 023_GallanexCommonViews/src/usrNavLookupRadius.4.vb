' Partial user control that themes the lookup panel, loads and saves the previous and favorite
' lookup lists as XML files, switches between its Previous, Favorites, Radius and Theme tabs, and
' runs a radius search around the current contact. A logon triggers LoadPreferences, which binds
' the two lookup grids and, in a contact or company detail view, starts the radius search. Tab
' clicks, slider releases and the public Update methods start that same search again, chosen by
' the current view name. PopulateContactsFromCurrentContact turns the slider value into a
' latitude/longitude box and passes it to StartGeoCodeWorkerContact. PopulateGeoContactList fills
' GeoTable from a ContactList, reusing the coordinate fields cached by the search.
Imports System.IO
Imports Gallanex.Common.Classes
Imports Math = System.Math
Imports Gallanex.Common.Utilities
Imports Act.Shared.Collections
Imports Act.Framework.Contacts

Partial Public Class usrNavLookupRadius
    Inherits System.Windows.Forms.UserControl

#Region "Theme"

    ''' <summary>
    ''' Applies BackColor and ForeColor to the panels, the tab buttons, the three grids' rows and
    ''' each column's cells, and the color selector. pnlGeoTop is set twice, so its final color is
    ''' Lighten with -0.35, not -0.05. Any exception is swallowed, and whichever controls were
    ''' already themed keep their new colors.
    ''' </summary>
    Public Sub SetTheme(BackColor As Color, ForeColor As Color)
        Try


            backColorTheme = BackColor
            foreColorTheme = ForeColor
            pnlGeoTop.BackColor = Colors.Lighten(backColorTheme, -0.05)
            btnPrevious.Appearance.BackColor = Colors.Lighten(backColorTheme, -0.05)
            btnFavorites.Appearance.BackColor = Colors.Lighten(backColorTheme, -0.05)
            btnRadius.Appearance.BackColor = Colors.Lighten(backColorTheme, -0.05)
            btnPrevious.Appearance.ForeColor = ForeColor
            btnFavorites.Appearance.ForeColor = ForeColor
            btnRadius.Appearance.ForeColor = ForeColor
            uiBtnMapIt.BackColor = backColorTheme
            btnFilter.BackColor = backColorTheme
            btnLookup.BackColor = backColorTheme
            pnlTheme.BackColor = backColorTheme
            pnlRadius.BackColor = backColorTheme
            pnlRadiusBottom.BackColor = backColorTheme
            pnlRadiusTop.BackColor = backColorTheme
            lblNumberOfUnits.ForeColor = ForeColor

            GridEX_Previous.RootTable.RowFormatStyle.BackColor = backColorTheme
            GridEX_Favorites.RootTable.RowFormatStyle.BackColor = backColorTheme
            GridEX_Radius.RootTable.RowFormatStyle.BackColor = backColorTheme

            For Each oColumn As Janus.Windows.GridEX.GridEXColumn In GridEX_Previous.RootTable.Columns
                oColumn.CellStyle.BackColor = backColorTheme
                oColumn.CellStyle.ForeColor = foreColorTheme
            Next
            For Each oColumn As Janus.Windows.GridEX.GridEXColumn In GridEX_Favorites.RootTable.Columns
                oColumn.CellStyle.BackColor = backColorTheme
                oColumn.CellStyle.ForeColor = foreColorTheme
            Next
            For Each oColumn As Janus.Windows.GridEX.GridEXColumn In GridEX_Radius.RootTable.Columns
                oColumn.CellStyle.BackColor = backColorTheme
                oColumn.CellStyle.ForeColor = foreColorTheme
            Next
            GridEX_Previous.Refresh()

            pnlGeoTop.BackColor = Colors.Lighten(backColorTheme, -0.35)
            pnlRadiusBottom.BackColor = backColorTheme
            Me.BackColor = backColorTheme

            colorSelector1.BackColor = backColorTheme
            colorSelector1.SetPanelColor(backColorTheme, foreColorTheme)
        Catch ex As Exception

        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Preferences and the saved lists are reloaded each time the host reports a logon.
    ''' </summary>
    Private Sub LookupManager_AfterLogon(ByVal sender As Object, ByVal e As EventArgs)
        LoadPreferences()
    End Sub
    ''' <summary>
    ''' Does nothing unless the host is logged on. Each XML file has its own Try, so a bad
    ''' previous-lookups file does not stop the favorites from loading.
    ''' </summary>
    Private Sub LoadPreferences()
        Try

            If HostFramework.IsLoggedOn Then
                Try
                    ' A missing file is created from the empty DataSet with its schema, so later
                    ' ReadXml calls find the column types. For an existing file the in-memory rows
                    ' are cleared first, so repeated logons do not duplicate them.
                    If Not System.IO.File.Exists(xmlFileNamePreviousLookups) Then
                        oDSLookups.WriteXml(xmlFileNamePreviousLookups, XmlWriteMode.WriteSchema)
                    Else
                        oDSLookups.Tables(0).Rows.Clear()
                        oDSLookups.ReadXml(xmlFileNamePreviousLookups)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "TheLookupManager:MenusAdd:Preferences.xmlFileNamePreviousLookups")
                End Try

                Try
                    If Not System.IO.File.Exists(xmlFileNameFavoriteLookups) Then
                        oDSFavorites.WriteXml(xmlFileNameFavoriteLookups, XmlWriteMode.WriteSchema)
                    Else
                        oDSFavorites.Tables(0).Rows.Clear()
                        oDSFavorites.ReadXml(xmlFileNameFavoriteLookups)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "TheLookupManager:MenusAdd:Preferences.xmlFileNameFavoriteLookups")
                End Try
                ' Favorites with no ORDER get their 1-based position in the table. Sequence
                ' advances for every row, so rows with ORDER 5, empty and empty end up as 5, 2 and
                ' 3.
                Dim Sequence As Integer = 1
                For Each oDRW As DataRow In oDSFavorites.Tables(0).Rows
                    If oDRW("ORDER") Is DBNull.Value Then oDRW("ORDER") = Sequence
                    Sequence += 1
                Next
                GridEX_Previous.SetDataBinding(Me.oDSLookups.Tables(0), "")
                GridEX_Favorites.SetDataBinding(Me.oDSFavorites.Tables(0), "")
                ' Touch scrolling doubles the scroll bar width of all three grids from 16 to 32.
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

                ' Only contact and company detail views start a radius search; in other views the
                ' Radius grid is left as it was.
                Select Case HostApplication.CurrentViewName


                    Case "Act.UI.IContactDetailView"
                        PopulateContactsFromCurrentContact()

                    Case "Act.UI.ICompanyDetailView"
                        PopulateCompaniesFromCurrentCompany()

                End Select
                ' With shared preferences, the radius criteria query is kept under the workgroup's
                ' Queries folder; otherwise it is kept under the per-user support folder.
                ' PopulateContactsFromCurrentContact checks whether this file exists to set the
                ' label highlight.
                If Preferences.SharedPreferences Then
                    RadiusQueryFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\RadiusCriteria.qry"
                Else
                    RadiusQueryFileName = Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath + "\" + Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder + "Gallanex.UI.Toolkit\RadiusCriteria.qry"
                End If

            End If


        Catch Ex As Exception

            Call LogError.Write(Ex, "usrNavLookup:LoadPreferences")
        End Try

    End Sub

    ''' <summary>
    ''' Writes at most 101 previous lookups, newest first by LookupDate. Clone copies only the
    ''' schema, and the loop imports whichever of indexes 0 through 100 exist, so 250 saved rows
    ''' shrink to the 101 most recent. Favorites are written in full. Each write has its own Try, so
    ''' one failure does not block the other.
    ''' </summary>
    Private Sub SaveLookupXML()
        Try
            Dim dsTemp As DataSet = oDSLookups.Clone
            Dim dRW() As DataRow = oDSLookups.Tables(0).Select(Nothing, "LookupDate DESC")
            Try
                For I As Integer = 0 To 100
                    If I < dRW.Length Then dsTemp.Tables(0).ImportRow(dRW(I))

                Next
            Catch ex As Exception

            End Try

            dsTemp.WriteXml(xmlFileNamePreviousLookups, XmlWriteMode.WriteSchema)
        Catch Ex As Exception
            Call LogError.Write(Ex, "TheLookupManager:MenusRemove:ds.WriteXml")
        End Try

        Try
            Me.oDSFavorites.WriteXml(xmlFileNameFavoriteLookups, XmlWriteMode.WriteSchema)
        Catch Ex As Exception
            Call LogError.Write(Ex, "TheLookupManager:MenusRemove:oDSFavorites.WriteXml")
        End Try
    End Sub
    Private Sub frmMore_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        Try

            ' Both lookup grids get Row set to -3 each time the control is shown or hidden.
            GridEX_Previous.Row = -3
            GridEX_Favorites.Row = -3
        Catch ex As Exception
            Call LogError.Write(ex, "usrnavigation_VisibleChanged")
        End Try
    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        SetActivePanel(GallanexEnumorators.NavPanelName.Previous)
    End Sub

    Private Sub btnFavorites_Click(sender As Object, e As EventArgs) Handles btnFavorites.Click
        SetActivePanel(GallanexEnumorators.NavPanelName.Favorites)
    End Sub
    Private Sub btnRadius_Click(sender As Object, e As EventArgs) Handles btnRadius.Click
        SetActivePanel(GallanexEnumorators.NavPanelName.Radius)
    End Sub
    Private Sub btnTheme_Click(sender As Object, e As EventArgs)
        SetActivePanel(GallanexEnumorators.NavPanelName.Theme)
    End Sub
    ''' <summary>
    ''' Selects the tab page for the requested panel. Favorites also resizes its columns, and Radius
    ''' runs the search again for the current contact or company view before taking focus.
    ''' CurrentPanelName is updated only when no exception was thrown before it.
    ''' </summary>
    Private Sub SetActivePanel(ByVal PanelNameToSet As GallanexEnumorators.NavPanelName)
        Try

            Select Case PanelNameToSet
                Case Gallanex.Common.Utilities.GallanexEnumorators.NavPanelName.Theme
                    TabControl1.SelectedTabPage = xtpTheme
                Case Gallanex.Common.Utilities.GallanexEnumorators.NavPanelName.Previous
                    Me.TabControl1.SelectedTabPage = Me.xtpPrevious
                    GridEX_Previous.Focus()
                Case Gallanex.Common.Utilities.GallanexEnumorators.NavPanelName.Favorites
                    Me.TabControl1.SelectedTabPage = Me.xtpFavorites
                    GridEX_Favorites.AutoSizeColumns()
                    GridEX_Favorites.Focus()
                Case Gallanex.Common.Utilities.GallanexEnumorators.NavPanelName.Radius
                    Me.TabControl1.SelectedTabPage = Me.xtpRadius

                    Select Case HostApplication.CurrentViewName
                        Case "Act.UI.IContactDetailView"
                            PopulateContactsFromCurrentContact()
                        Case "Act.UI.ICompanyDetailView"
                            PopulateCompaniesFromCurrentCompany()
                    End Select

                    Me.GridEX_Radius.Focus()

            End Select

            CurrentPanelName = PanelNameToSet

        Catch ex As Exception
            Call LogError.Write(ex, "SetActivePanel")
        End Try
    End Sub
    ''' <summary>
    ''' The search runs on mouse release rather than on every value change. It runs only when the
    ''' slider ends on a value different from the last one searched, which is held in CurretnValue.
    ''' </summary>
    Private Sub uitbarNumberOfUnits_MouseUp(sender As Object, e As MouseEventArgs) Handles uitbarNumberOfUnits.MouseUp
        Try

            If CurretnValue <> uitbarNumberOfUnits.Value Then
                CurretnValue = uitbarNumberOfUnits.Value
                Select Case HostApplication.CurrentViewName


                    Case "Act.UI.IContactDetailView"
                        PopulateContactsFromCurrentContact()

                    Case "Act.UI.ICompanyDetailView"
                        PopulateCompaniesFromCurrentCompany()

                End Select
            End If

        Catch Ex As Exception


            Call LogError.Write(Ex, "uitbarNumberOfMiles_ValueChanged")
        End Try

    End Sub
    ''' <summary>
    ''' In a contact view this shows the not-found message and clears the radius grid; a company
    ''' view goes through PopulateCompaniesFromCurrentCompany instead.
    ''' </summary>
    Public Sub UpdatePostalCodeNotFound()

        Select Case HostApplication.CurrentViewName


            Case "Act.UI.IContactDetailView"
                SetPostalCodeNotFound()

            Case "Act.UI.ICompanyDetailView"
                PopulateCompaniesFromCurrentCompany()

        End Select
    End Sub
    Friend Sub SetPostalCodeNotFound()
        Me.lblNumberOfUnits.Text = "Postal code not found."
        Me.GridEX_Radius.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Lets other code run the radius search again for whichever detail view is active.
    ''' </summary>
    Public Sub UpdateRadius()

        Select Case HostApplication.CurrentViewName


            Case "Act.UI.IContactDetailView"
                PopulateContactsFromCurrentContact()

            Case "Act.UI.ICompanyDetailView"
                PopulateCompaniesFromCurrentCompany()

        End Select
    End Sub
    ''' <summary>
    ''' If contacts have no geocoding fields, it shows the install button and messages, hides the
    ''' grid, and returns before touching the cursor or preferences.
    ''' </summary>
    Friend Sub PopulateContactsFromCurrentContact()

        Try
            If ACTData.IsGeocodingFieldsInstalledContact(HostFramework, False) = False Then

                Me.btnInstallGeocode.Visible = True
                Me.btnInstallGeocode.Enabled = True
                lblRadiusInstallmsg1.Visible = True
                lblRadiusInstallmsg2.Visible = True
                GridEX_Radius.Visible = False
                Exit Sub
            End If
            lblRadiusInstallmsg1.Visible = False
            lblRadiusInstallmsg2.Visible = False
            Me.btnInstallGeocode.Visible = False
            Me.btnInstallGeocode.Enabled = False
            GridEX_Radius.Visible = True


            ' Pending UI messages are processed first, so the controls just shown repaint before
            ' the wait cursor appears.
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor


            ' A missing RadiusDistanceMaximum is stored as 100. A value that cannot be converted
            ' to an integer leaves the slider maximum as it was.
            If Preferences.GetValue("RadiusDistanceMaximum") = String.Empty Then Preferences.SetValue("RadiusDistanceMaximum", 100)

            Try
                uitbarNumberOfUnits.Properties.Maximum = Convert.ToInt32(Preferences.GetValue("RadiusDistanceMaximum"))
            Catch ex As Exception

            End Try

            ' 0 is miles (the settings window's first choice, shown as "m"), 1 kilometres and 2
            ' nautical miles; any other stored value is reset to 0. The unit sets the label suffix
            ' and the size of the search box below.
            If Preferences.GetValue("RadiusDistanceType") = "0" Then
                CultureDistanceUnit = GallanexEnumorators.DistanceUnit.Meters
                Me.lblSlider2.Text = uitbarNumberOfUnits.Properties.Maximum.ToString + "m"
            ElseIf Preferences.GetValue("RadiusDistanceType") = "1" Then
                CultureDistanceUnit = GallanexEnumorators.DistanceUnit.Kilometers
                Me.lblSlider2.Text = uitbarNumberOfUnits.Properties.Maximum.ToString + "km"
            ElseIf Preferences.GetValue("RadiusDistanceType") = "2" Then
                CultureDistanceUnit = GallanexEnumorators.DistanceUnit.NautMiles
                Me.lblSlider2.Text = uitbarNumberOfUnits.Properties.Maximum.ToString + "nm"
            Else
                Preferences.SetValue("RadiusDistanceType", "0")
                CultureDistanceUnit = GallanexEnumorators.DistanceUnit.Meters
                Me.lblSlider2.Text = uitbarNumberOfUnits.Properties.Maximum.ToString + "m"
            End If

            ' The latitude and longitude field descriptors are looked up once and cached. If
            ' either lookup returns Nothing, no search runs, and the lookup is tried again on the
            ' next call.
            If LongitudeFieldContact Is Nothing Or LatitudeFieldContact Is Nothing Then
                LongitudeFieldContact = Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
                LatitudeFieldContact = Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
            End If

            If LongitudeFieldContact IsNot Nothing And LatitudeFieldContact IsNot Nothing Then

                Dim DistanceUnit As Integer = uitbarNumberOfUnits.Value
                ' The slider value is saved under LookupManager.Radius.DistanceUnit before the
                ' search.
                Preferences.SetValue("LookupManager.Radius.DistanceUnit", uitbarNumberOfUnits.Value.ToString)

                Dim Latitude As Double = LatitudeFieldContact.GetValue(HostApplication.ApplicationState.CurrentContact)
                Dim Longitude As Double = LongitudeFieldContact.GetValue(HostApplication.ApplicationState.CurrentContact)

                ' A contact at exactly 0,0 is treated as having no coordinates. The grid is
                ' cleared, the lookup button is disabled and the cursor is restored, with the same
                ' message for every unit.
                If Latitude = 0.0 And Longitude = 0.0 Then
                    GridEX_Radius.DataSource = Nothing
                    Select Case CultureDistanceUnit
                        Case GallanexEnumorators.DistanceUnit.Meters
                            lblNumberOfUnits.Text = "0 found (no long/lat)"
                        Case Else
                            lblNumberOfUnits.Text = "0 found (no long/lat)"
                    End Select
                    btnLookup.Enabled = False
                    Cursor = Cursors.Default
                Else

                    ' For contact lists over 50,000 entries, the label shows the coordinates being
                    ' searched, formatted to six decimals.
                    If HostApplication.ApplicationState.CurrentContactList.Count > 50000 Then
                        lblNumberOfUnits.Text = "Searching " + Latitude.ToString("n6") + " / " + Longitude.ToString("n6") + " ..."
                    End If

                    Dim milesLatitude As Double = GetMilesPerDegree(Latitude)

                    ' The slider value is converted from the set unit to miles, then to degrees
                    ' on each side of the current contact.
                    Dim RadiusMiles As Double = GetRadiusMiles(DistanceUnit)
                    ' Example: for a radius of 10 miles, North and South are Latitude plus and
                    ' minus 10 / MilesPerDegLat. The longitude offset is 10 /
                    ' GetMilesPerDegree(Latitude), which widens as the latitude moves away from
                    ' the equator.
                    Dim North As Double = Latitude + RadiusMiles / MilesPerDegLat
                    Dim South As Double = Latitude - RadiusMiles / MilesPerDegLat

                    ' Longitude uses the miles per degree at this latitude. The worker receives
                    ' them in the order South, North, East, West.
                    Dim East As Double = Longitude - RadiusMiles / milesLatitude
                    Dim West As Double = Longitude + RadiusMiles / milesLatitude


                    Me.StartGeoCodeWorkerContact(South, North, East, West)
                End If
            End If

            ' The count and condition labels get the Info background only when the radius criteria
            ' file exists and the filter preference is TRUE; otherwise they are transparent.
            If System.IO.File.Exists(RadiusQueryFileName) And Preferences.GetValue("Radius.FilterConditions.ON") = "TRUE" Then
                lblNumberOfUnits.BackColor = SystemColors.Info
                lblRadiusCondition.BackColor = SystemColors.Info
            Else
                lblNumberOfUnits.BackColor = Color.Transparent
                lblRadiusCondition.BackColor = Color.Transparent
            End If
        Catch Ex As Exception

            Call LogError.Write(Ex, "PopulateContactsFromCurrentContact")
        End Try

    End Sub
    ''' <summary>
    ''' False1 is set to True just before the test. As a result, company views always show the
    ''' install button and messages with the grid hidden, and no company search is started.
    ''' </summary>
    Friend Sub PopulateCompaniesFromCurrentCompany()

        Try

            Dim False1 As Boolean = True

            If False1 = True Then
                btnInstallGeocode.Visible = True
                btnInstallGeocode.Enabled = True
                Me.lblRadiusInstallmsg1.Visible = True
                Me.lblRadiusInstallmsg2.Visible = True
                Me.GridEX_Radius.Visible = False

            End If

        Catch Ex As Exception

            Call LogError.Write(Ex, "PopulateCompaniesFromCurrentCompany")
        End Try

    End Sub


#Region "DistanceMethods"


    ''' <summary>
    ''' Gives the miles spanned by one degree of longitude at the given latitude: MilesPerDegLat
    ''' times the cosine of Latitude scaled by PiDiv180. Where that cosine is 0.5, a longitude
    ''' degree spans half of MilesPerDegLat.
    ''' </summary>
    Public Function GetMilesPerDegree(ByVal Latitude As Double) As Double
        Return MilesPerDegLat * Math.Cos(Latitude * PiDiv180)
    End Function

    ''' <summary>
    ''' A slider distance in the set unit (CultureDistanceUnit), in miles.
    ''' </summary>
    Private Function GetRadiusMiles(ByVal Distance As Double) As Double
        ' Kilometres are divided by 1.609344 and nautical miles are multiplied by 1.150779, so
        ' 16.09344 km gives 10 and 10 nm gives 11.50779. Miles and any other unit pass through
        ' unchanged.
        Select Case CultureDistanceUnit
            Case GallanexEnumorators.DistanceUnit.Kilometers
                Return Distance / 1.609344
            Case GallanexEnumorators.DistanceUnit.NautMiles, GallanexEnumorators.DistanceUnit.nautical_miles
                Return Distance * 1.150779
            Case Else
                Return Distance
        End Select
    End Function

    ''' <summary>
    ''' Rebuilds GeoTable from a contact list, measuring each contact's distance from the current
    ''' contact. It reads LatitudeFieldContact and LongitudeFieldContact, so
    ''' PopulateContactsFromCurrentContact must have cached them first.
    ''' </summary>
    Private Sub PopulateGeoContactList(GeoContactList As ContactList)
        Try
            Me.GeoTable.Rows.Clear()
            Dim count As Integer = 0
            ' The address field descriptors are cached together, and only the street field being
            ' Nothing triggers the lookup.
            If fldStreetContact Is Nothing Then
                fldStreetContact = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_LINE1", HostFramework)
                fldCityContact = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_CITY", HostFramework)
                fldStateContact = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_STATE", HostFramework)
                fldSPostCodeContact = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_POSTALCODE", HostFramework)
                fldCountryContact = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_COUNTRYNAME", HostFramework)

            End If

            Dim ContactLatitude As Object = LatitudeFieldContact.GetValue(HostApplication.ApplicationState.CurrentContact)
            Dim ContactLongitude As Object = LongitudeFieldContact.GetValue(HostApplication.ApplicationState.CurrentContact)

            ' The current contact itself is skipped and does not add to count.
            For Each oContact As Contact In GeoContactList
                If HostApplication.ApplicationState.CurrentContact.ID = oContact.ID Then Continue For

                Dim oRW As DataRow = GeoTable.NewRow
                oRW("Contact") = oContact.FullName
                oRW("Company") = oContact.Company
                oRW("City") = fldCityContact.GetValue(oContact)
                oRW("State") = fldStateContact.GetValue(oContact)
                oRW("Zip") = fldSPostCodeContact.GetValue(oContact)
                oRW("ID") = oContact.ID
                oRW("Distance") = distance(ContactLatitude, ContactLongitude, LatitudeFieldContact.GetValue(oContact), LongitudeFieldContact.GetValue(oContact))
                ' The Contact object itself is kept in the Entity column alongside the display
                ' values.
                oRW("Entity") = oContact
                GeoTable.Rows.Add(oRW)
                ' count is tested before it is incremented, so the loop stops after adding 502
                ' rows.
                If count > 500 Then Exit For

                count += 1
            Next
        Catch ex As Exception
            Call LogError.Write(ex, "PopulateGeoContactList")
        End Try

    End Sub
#End Region


End Class
