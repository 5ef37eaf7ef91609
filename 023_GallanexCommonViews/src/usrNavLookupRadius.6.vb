' Runs radius lookups for contacts and companies on background workers and shows the hits in the
' radius grid, alongside handlers for the previous and favorite lookup grids. Each DoWork handler
' builds a latitude/longitude bounding-box query from BackgroundGeoCodeArgs and, for contacts
' only, can first run a saved query file and narrow its results by that box. It then turns the
' hits into a table of at most 500 rows with rounded distances. The matching RunWorkerCompleted
' handler runs on the UI thread. It drops cancelled, failed or stale results by comparing the
' request id with _geoContactRequestId or _geoCompanyRequestId, then binds the table and updates
' the count and condition labels. The previous and favorite grids open the chosen entity on
' double-click, Enter or Escape, and ClearContactALL empties and saves either list.
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Lookups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Shared.Collections

Imports Gallanex.Common.Utilities.ImportEngineUtilities
Imports Gallanex.Common.DocEngine

Imports Janus.Windows.GridEX
Imports LogicalOperator = Act.Framework.Lookups.LogicalOperator
Imports Math = System.Math

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework.Groups
Imports Gallanex.Common.Reporting

Partial Public Class usrNavLookupRadius
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Loads saved lookup criteria without any UI, so it can be called from the contact worker's
    ''' DoWork. Any failure is written to the log and the caller gets Nothing, which the caller
    ''' treats as "no saved query".
    ''' </summary>
    Private Function GetCriteriaFromFileQuiet(cFilename As String) As Criteria()
        Try

            ' FileShare.ReadWrite allows the file to be read even while another process has it
            ' open for writing.
            Using fs = New IO.FileStream(cFilename, IO.FileMode.Open,
                                         IO.FileAccess.Read, IO.FileShare.ReadWrite)

                Return HostFramework.Lookups.LoadLookupCriteria(fs)

            End Using


        Catch ex As Exception
            LogError.Write(ex, "Radius:GetCriteriaFromFileQuiet")
        End Try
        ' Reached only when opening or parsing threw, because the Using block returns directly on
        ' success.
        Return Nothing
    End Function

    ''' <summary>
    ''' Turns a contact lookup result into rows for the radius grid. Each row holds display fields,
    ''' the contact ID, the rounded distance from the current record and the contact object itself.
    ''' The current contact is left out, and so is any contact whose latitude or longitude does not
    ''' parse. The loop stops after 500 kept rows.
    ''' </summary>
    Private Function BuildGeoContactTable(
    contactList As ContactList,
    args As BackgroundGeoCodeArgs,
    worker As System.ComponentModel.BackgroundWorker,
    e As System.ComponentModel.DoWorkEventArgs) As DataTable

        Dim dt As DataTable = CreateGeoWorkerTable()

        Dim kept As Integer = 0

        ' A Nothing list still yields the empty table with its columns, so binding the grid never
        ' fails for lack of a schema.
        If contactList Is Nothing Then Return dt

        For Each oContact As Contact In contactList

            ' On cancellation, e.Cancel is set and the partial table is returned. The DoWork
            ' caller checks e.Cancel and then publishes no result.
            If worker IsNot Nothing AndAlso worker.CancellationPending Then
                e.Cancel = True
                Return dt
            End If

            If oContact Is Nothing Then Continue For
            ' The contact the search is centred on would be at distance zero, so it is skipped.
            ' The completed handler subtracts it from the count for the same reason.
            If args.CurrentEntityId = oContact.ID Then Continue For

            Dim lat As Double = 0
            Dim lon As Double = 0

            ' Records without usable coordinates are skipped instead of being shown with a
            ' distance of zero.
            If Not TryGetDouble(LatitudeFieldContact.GetValue(oContact), lat) Then Continue For
            If Not TryGetDouble(LongitudeFieldContact.GetValue(oContact), lon) Then Continue For
            Dim drNew As DataRow = dt.NewRow()
            drNew("Contact") = SafeString(oContact.FullName)
            drNew("Company") = SafeString(oContact.Company)
            drNew("City") = SafeString(fldCityContact.GetValue(oContact))
            drNew("State") = SafeString(fldStateContact.GetValue(oContact))
            drNew("Zip") = SafeString(fldSPostCodeContact.GetValue(oContact))
            drNew("ID") = oContact.ID
            ' Math.Round with no mode rounds halves to even, so 12.5 gives 12 and 13.5 gives 14
            ' before the value is stored as a whole number.
            drNew("Distance") = CInt(Math.Round(CalculateDistance(args.CurrentLatitude, args.CurrentLongitude, lat, lon, args.DistanceUnit), 0))
            ' The entity is kept in the row so that later code can reach the record without
            ' looking it up again by ID.
            drNew("Entity") = oContact

            dt.Rows.Add(drNew)
            kept += 1

            ' Counts only the rows actually added, so skipped records do not use up the 500-row
            ' limit.
            If kept >= 500 Then Exit For
        Next

        Return dt

    End Function


    ''' <summary>
    ''' Company version of BuildGeoContactTable, with the same skipping, cancellation and 500-row
    ''' rules. The grid columns are reused: "Contact" holds the company name and "Company" holds a
    ''' city and state label.
    ''' </summary>
    Private Function BuildGeoCompanyTable(
    companyList As CompanyList,
    args As BackgroundGeoCodeArgs,
    worker As System.ComponentModel.BackgroundWorker,
    e As System.ComponentModel.DoWorkEventArgs) As DataTable

        Dim dt As DataTable = CreateGeoWorkerTable()

        Dim kept As Integer = 0

        If companyList Is Nothing Then Return dt

        For Each oCompany As Company In companyList

            If worker IsNot Nothing AndAlso worker.CancellationPending Then
                e.Cancel = True
                Return dt
            End If

            If oCompany Is Nothing Then Continue For
            If args.CurrentEntityId = oCompany.ID Then Continue For
            Dim lat As Double = 0
            Dim lon As Double = 0

            If Not TryGetDouble(LatitudeFieldCompany.GetValue(oCompany), lat) Then Continue For
            If Not TryGetDouble(LongitudeFieldCompany.GetValue(oCompany), lon) Then Continue For

            Dim cityName As String = SafeString(fldCityCompany.GetValue(oCompany))
            Dim state As String = SafeString(fldStateCompany.GetValue(oCompany))
            ' Joins city and state with a single space, and only when both are present. "Austin"
            ' and "TX" give "Austin TX", an empty city gives "TX", and an empty state gives
            ' "Austin".
            Dim companyDisplay As String = cityName

            If state <> String.Empty Then
                If companyDisplay <> String.Empty Then companyDisplay &= " "
                companyDisplay &= state
            End If

            Dim drNew As DataRow = dt.NewRow()
            drNew("Contact") = SafeString(oCompany.Name)
            drNew("Company") = companyDisplay
            drNew("City") = cityName
            drNew("State") = state
            drNew("Zip") = SafeString(fldSPostCodeCompany.GetValue(oCompany))
            drNew("ID") = oCompany.ID
            drNew("Distance") = CInt(Math.Round(CalculateDistance(args.CurrentLatitude, args.CurrentLongitude, lat, lon, args.DistanceUnit), 0))
            drNew("Entity") = oCompany

            dt.Rows.Add(drNew)
            kept += 1

            If kept >= 500 Then Exit For
        Next

        Return dt

    End Function
    ''' <summary>
    ''' Worker body for contact radius lookups. It returns a GeoCodeWorkerResult in e.Result that is
    ''' flagged either with RequiresActRestart or with the contact list, the grid table and any
    ''' saved-query condition text. A cancellation leaves e.Result unset.
    ''' </summary>
    Private Sub bgwContact_DoWork_Contact(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwGeoCodeLookupContact.DoWork
        Try
            Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
            Dim args As BackgroundGeoCodeArgs = CType(e.Argument, BackgroundGeoCodeArgs)

            ' The result is filled with the request id, the increment and an empty table before
            ' any work. This way the early restart return still carries an id that the completed
            ' handler can match.
            Dim result As New GeoCodeWorkerResult()
            result.RequestId = args.RequestId
            result.DistanceIncrement = args.DistanceIncrement
            result.GeoTable = CreateGeoWorkerTable()
            result.RadiusQueryCondition = String.Empty

            ' Checked before the framework lookup and again after it, since the lookup itself
            ' cannot be interrupted from here.
            If worker.CancellationPending Then
                e.Cancel = True
                Return
            End If

            Dim longitudeFld As CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(LongitudeFieldContact)
            Dim latitudeFld As CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(LatitudeFieldContact)

            ' If either coordinate field cannot be resolved as a criteria column, no query can be
            ' built. The UI is asked to show the restart message instead.
            If longitudeFld Is Nothing OrElse latitudeFld Is Nothing Then
                result.RequiresActRestart = True
                e.Result = result
                Return
            End If

            ' Four conditions form a box: latitude between fromLat and toLat, and longitude
            ' between fromLong and toLong. Double.ToString() formats the bounds using the current
            ' culture.
            Dim radiusCriteria(3) As Criteria
            radiusCriteria(0) = New Criteria(
                             LogicalOperator.AND,
                             1, 0,
                             latitudeFld,
                             OperatorEnum.GreaterThanOrEqualTo,
                             args.fromLat.ToString())
            radiusCriteria(1) = New Criteria(
                             LogicalOperator.AND,
                             0, 1,
                             latitudeFld,
                             OperatorEnum.LessThanOrEqualTo,
                             args.toLat.ToString())
            radiusCriteria(2) = New Criteria(
                             LogicalOperator.AND,
                             1, 0,
                             longitudeFld,
                             OperatorEnum.GreaterThanOrEqualTo,
                             args.fromLong.ToString())
            radiusCriteria(3) = New Criteria(
                             LogicalOperator.OR,
                             0, 1,
                             longitudeFld,
                             OperatorEnum.LessThanOrEqualTo,
                             args.toLong.ToString())

            Dim contactResult As ContactLookup = Nothing

            ' With the radius filter on and the saved query file present, the saved query runs
            ' first. Its results are then narrowed to the box, so the grid shows records that
            ' match both.
            If args.RadiusFilterOn _
               AndAlso Not String.IsNullOrWhiteSpace(args.RadiusQueryFileName) _
               AndAlso IO.File.Exists(args.RadiusQueryFileName) Then

                Dim savedCriteria As Criteria() = GetCriteriaFromFileQuiet(args.RadiusQueryFileName)
                If savedCriteria IsNot Nothing AndAlso savedCriteria.Length > 0 Then
                    contactResult = HostFramework.Lookups.LookupContactsReplace(savedCriteria, True, True)
                    ' Narrowing applies the box criteria only to the records returned by the saved
                    ' query.
                    contactResult = HostFramework.Lookups.LookupContactsNarrow(radiusCriteria, contactResult)
                    ' The readable text of the saved query is carried back so the completed
                    ' handler can show it under the count.
                    result.RadiusQueryCondition = GetRadiusConditionText(savedCriteria)
                End If
            End If

            ' Used when the filter is off, the file is missing, or the file loaded no criteria.
            ' The box alone then defines the lookup, and no condition text is shown.
            If contactResult Is Nothing Then
                contactResult = HostFramework.Lookups.LookupContactsReplace(radiusCriteria, True, True)
                result.RadiusQueryCondition = String.Empty
            End If

            If worker.CancellationPending Then
                e.Cancel = True
                Return
            End If

            ' The full lookup list is kept in the result even though the table stops at 500 rows.
            ' The completed handler counts this list, not the table.
            result.GeoContactList = contactResult.GetContacts(Nothing)

            result.GeoTable = BuildGeoContactTable(result.GeoContactList, args, worker, e)

            ' BuildGeoContactTable may have set e.Cancel mid-loop. In that case nothing is
            ' published, and the completed handler sees Cancelled.
            If e.Cancel Then Return

            e.Result = result
            Return
        Catch ex As Exception
            LogError.Write(ex, "bgwGeoCodeLookup.DoWork.Contact")
            ' Rethrowing after logging makes the worker report the exception through e.Error in
            ' RunWorkerCompleted.
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Company counterpart of the contact worker. There is no saved-query path here, so
    ''' RadiusQueryCondition always stays empty.
    ''' </summary>
    Private Sub bgwCompany_DoWork_Company(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwGeoCodeLookupCompany.DoWork
        Try
            Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
            Dim args As BackgroundGeoCodeArgs = CType(e.Argument, BackgroundGeoCodeArgs)

            Dim result As New GeoCodeWorkerResult()
            result.RequestId = args.RequestId
            result.DistanceIncrement = args.DistanceIncrement
            result.GeoTable = CreateGeoWorkerTable()
            result.RadiusQueryCondition = String.Empty

            If worker.CancellationPending Then
                e.Cancel = True
                Return
            End If
            Dim longitudeFld As CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(LongitudeFieldCompany)
            Dim latitudeFld As CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(LatitudeFieldCompany)

            If longitudeFld Is Nothing OrElse latitudeFld Is Nothing Then
                result.RequiresActRestart = True
                e.Result = result
                Return
            End If

            Dim radiusCriteria(3) As Criteria
            radiusCriteria(0) = New Criteria(
                             LogicalOperator.AND,
                             1, 0,
                             latitudeFld,
                             OperatorEnum.GreaterThanOrEqualTo,
                             args.fromLat.ToString())
            radiusCriteria(1) = New Criteria(
                             LogicalOperator.AND,
                             0, 1,
                             latitudeFld,
                             OperatorEnum.LessThanOrEqualTo,
                             args.toLat.ToString())
            radiusCriteria(2) = New Criteria(
                             LogicalOperator.AND,
                             1, 0,
                             longitudeFld,
                             OperatorEnum.GreaterThanOrEqualTo,
                             args.fromLong.ToString())
            radiusCriteria(3) = New Criteria(
                             LogicalOperator.OR,
                             0, 1,
                             longitudeFld,
                             OperatorEnum.LessThanOrEqualTo,
                             args.toLong.ToString())
            ' Companies are looked up by the bounding box alone. This uses the single-argument
            ' LookupCompaniesReplace overload.
            Dim companyResult As CompanyLookup = HostFramework.Lookups.LookupCompaniesReplace(radiusCriteria)

            If worker.CancellationPending Then
                e.Cancel = True
                Return
            End If
            result.GeoCompanyList = companyResult.GetCompanies(Nothing)
            result.GeoTable = BuildGeoCompanyTable(result.GeoCompanyList, args, worker, e)

            If e.Cancel Then Return

            e.Result = result
            Return
        Catch ex As Exception
            LogError.Write(ex, "bgwGeoCodeLookup.DoWork.Company")
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Loads saved lookup criteria and reports load errors to the user. A LoadLookupException shows
    ''' a message box, but only while the control is visible; any other exception is only logged.
    ''' Both paths return Nothing.
    ''' </summary>
    Private Function GetCriteriaFromFile(cFilename As String) As Criteria()
        Try

            Using fs = New IO.FileStream(cFilename, IO.FileMode.Open,
                                         IO.FileAccess.Read, IO.FileShare.ReadWrite)

                Return HostFramework.Lookups.LoadLookupCriteria(fs)

            End Using

        Catch ex As LoadLookupException
            ' invalid date formats for example
            If Me.Visible Then MessageBox.Show(cFilename & vbNewLine & vbNewLine & ex.Message.ToString _
                    & " : " & ex.InnerException.Message.ToString & vbNewLine & vbNewLine _
                    & "HINT: You may not have permission to read one of the fields in the query.", "I-Contact", MessageBoxButtons.OK)

        Catch ex As Exception
            ' Errors other than LoadLookupException are written to the log without telling the
            ' user.
            LogError.Write(ex, "Radius:GetContactListFromCriteria:LoadLookupException")
        End Try
        Return Nothing
    End Function

    Private Sub bgwContact_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwGeoCodeLookupContact.ProgressChanged

    End Sub
    ''' <summary>
    ''' Applies a finished company lookup on the UI thread. Cancelled, failed, empty or superseded
    ''' results are ignored, and a restart request shows a one-time message. Otherwise the grid is
    ''' bound, the first row is selected, and the count label and lookup button are updated.
    ''' </summary>
    Private Sub bgwCompany_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwGeoCodeLookupCompany.RunWorkerCompleted
        Try
            If e.Cancelled Then Return

            If e.Error IsNot Nothing Then
                LogError.Write(e.Error, "Radius:bgwCompany_RunWorkerCompleted")
                Return
            End If

            Dim result As GeoCodeWorkerResult = TryCast(e.Result, GeoCodeWorkerResult)
            If result Is Nothing Then Return
            ' A newer lookup has replaced _geoCompanyRequestId, so results from an older run are
            ' dropped and cannot overwrite newer ones.
            If result.RequestId <> _geoCompanyRequestId Then Return

            If result.RequiresActRestart Then
                ' AskUserToRestartACT is cleared after the first message, so later lookups that
                ' still lack the fields return quietly.
                If AskUserToRestartACT Then
                    MessageBox.Show("The radius lookup longitude and/or latitude fields need to be refreshed. Please restart ACT to complete the radius lookup installation.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    AskUserToRestartACT = False
                End If
                Return
            End If
            RadiusQueryCondition = result.RadiusQueryCondition
            GeoCompanyList = result.GeoCompanyList
            GeoTable = result.GeoTable
            ' The first row is selected and scrolled into view only when rows exist, because
            ' setting Row on an empty grid has nothing to point at.
            GridEX_Radius.DataSource = GeoTable
            If GridEX_Radius.RowCount > 0 Then
                GridEX_Radius.Row = 0
                GridEX_Radius.EnsureVisible(0)
            End If

            Dim displayedCount As Integer = 0
            ' The count comes from the whole lookup list, which is not capped at 500 like the grid
            ' table.
            If GeoCompanyList IsNot Nothing Then displayedCount = GeoCompanyList.Count

            If GeoCompanyList IsNot Nothing AndAlso HostApplication IsNot Nothing AndAlso HostApplication.ApplicationState IsNot Nothing AndAlso HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                ' The current company was skipped when the table was built, so it is removed from
                ' the count when the list contains it. For example, 12 found including the current
                ' company shows 11.
                If GeoCompanyList.IndexOfKey(HostApplication.ApplicationState.CurrentCompany.ID) <> -1 Then displayedCount -= 1
            End If

            If displayedCount < 0 Then displayedCount = 0

            ' The wording follows CultureDistanceUnit. Any other unit falls back to the miles
            ' wording, for example "11 found in 25 miles by postal code".
            Select Case CultureDistanceUnit
                Case DistanceUnit.Miles
                    lblNumberOfUnits.Text = displayedCount.ToString("n0") & " found in " & result.DistanceIncrement.ToString() & " miles by postal code"
                Case DistanceUnit.Kilometers
                    lblNumberOfUnits.Text = displayedCount.ToString("n0") & " found in " & result.DistanceIncrement.ToString() & " kilometers by postal code"
                Case DistanceUnit.NauticalMiles
                    lblNumberOfUnits.Text = displayedCount.ToString("n0") & " found in " & result.DistanceIncrement.ToString() & " nautical miles by postal code"
                Case Else
                    lblNumberOfUnits.Text = displayedCount.ToString("n0") & " found in " & result.DistanceIncrement.ToString() & " miles by postal code"
            End Select

            ' Company lookups never carry a condition, so the condition label is hidden and the
            ' top panel uses its shorter height of 60.
            lblRadiusCondition.Text = String.Empty
            lblRadiusCondition.Visible = False
            pnlRadiusTop.Height = 60
            btnLookup.Enabled = displayedCount > 0

        Catch ex As Exception
            LogError.Write(ex, "Radius:bgwCompany_RunWorkerCompleted")
        Finally
            ' Finally also runs on every early Return above, so the wait cursor is always reset,
            ' even for cancelled or stale results.
            Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Contact version of the completed handler, with the same filtering, binding and counting. It
    ''' also shows the saved-query condition when one was used.
    ''' </summary>
    Private Sub bgwContact_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwGeoCodeLookupContact.RunWorkerCompleted
        Try
            If e.Cancelled Then Return

            If e.Error IsNot Nothing Then
                LogError.Write(e.Error, "Radius:bgwContact_RunWorkerCompleted")
                Return
            End If

            Dim result As GeoCodeWorkerResult = TryCast(e.Result, GeoCodeWorkerResult)
            If result Is Nothing Then Return
            If result.RequestId <> _geoContactRequestId Then Return

            If result.RequiresActRestart Then
                If AskUserToRestartACT Then
                    MessageBox.Show("The radius lookup longitude and/or latitude fields need to be refreshed. Please restart ACT to complete the radius lookup installation.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    AskUserToRestartACT = False
                End If
                Return
            End If
            RadiusQueryCondition = result.RadiusQueryCondition
            GeoContactList = result.GeoContactList
            GeoTable = result.GeoTable
            GridEX_Radius.DataSource = GeoTable
            If GridEX_Radius.RowCount > 0 Then
                GridEX_Radius.Row = 0
                GridEX_Radius.EnsureVisible(0)
            End If

            Dim displayedCount As Integer = 0
            If GeoContactList IsNot Nothing Then displayedCount = GeoContactList.Count

            If GeoContactList IsNot Nothing AndAlso HostApplication IsNot Nothing AndAlso HostApplication.ApplicationState IsNot Nothing AndAlso HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                If GeoContactList.IndexOfKey(HostApplication.ApplicationState.CurrentContact.ID) <> -1 Then displayedCount -= 1
            End If

            If displayedCount < 0 Then displayedCount = 0

            Select Case CultureDistanceUnit
                Case DistanceUnit.Miles
                    lblNumberOfUnits.Text = displayedCount.ToString("n0") & " found in " & result.DistanceIncrement.ToString() & " miles by postal code"
                Case DistanceUnit.Kilometers
                    lblNumberOfUnits.Text = displayedCount.ToString("n0") & " found in " & result.DistanceIncrement.ToString() & " kilometers by postal code"
                Case DistanceUnit.NauticalMiles
                    lblNumberOfUnits.Text = displayedCount.ToString("n0") & " found in " & result.DistanceIncrement.ToString() & " nautical miles by postal code"
                Case Else
                    lblNumberOfUnits.Text = displayedCount.ToString("n0") & " found in " & result.DistanceIncrement.ToString() & " miles by postal code"
            End Select

            ' A non-empty condition is shown as "AND " plus its text, and the top panel grows from
            ' 60 to 78 to fit the label.
            If Not String.IsNullOrWhiteSpace(RadiusQueryCondition) Then
                lblRadiusCondition.Text = "AND " & RadiusQueryCondition
                lblRadiusCondition.Visible = True
                pnlRadiusTop.Height = 78
            Else
                lblRadiusCondition.Text = String.Empty
                lblRadiusCondition.Visible = False
                pnlRadiusTop.Height = 60
            End If
            btnLookup.Enabled = displayedCount > 0

        Catch ex As Exception
            LogError.Write(ex, "Radius:bgwContact_RunWorkerCompleted")
        Finally
            Cursor = Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Great-circle distance using the spherical law of cosines, scaled into the unit given by
    ''' CultureDistanceUnit. With any other unit, the arc is returned in degrees.
    ''' </summary>
    Public Function distance(ByVal lat1 As Double, ByVal lon1 As Double, ByVal lat2 As Double, ByVal lon2 As Double) As Double
        Dim theta As Double = lon1 - lon2
        Dim dist As Double = Math.Sin(deg2rad(lat1)) * Math.Sin(deg2rad(lat2)) + Math.Cos(deg2rad(lat1)) * Math.Cos(deg2rad(lat2)) * Math.Cos(deg2rad(theta))
        ' Acos turns the cosine of the central angle back into the angle. Identical points give a
        ' cosine of 1 and an angle of 0.
        dist = Math.Acos(dist)
        dist = rad2deg(dist)

        ' One degree of arc is 60 nautical miles, and 1.1515 converts nautical miles to statute
        ' miles. Two equator points one degree of longitude apart give 69.09 miles, 111.19 km
        ' (times 1.609344) or about 60.0 nautical miles (times 0.8684).
        Select Case CultureDistanceUnit
            Case DistanceUnit.Miles
                dist = dist * 60 * 1.1515
            Case DistanceUnit.Kilometers
                dist = dist * 60 * 1.1515 * 1.609344
            Case DistanceUnit.NauticalMiles
                dist = dist * 60 * 1.1515 * 0.8684
        End Select

        Return dist
    End Function

    ''' <summary>
    ''' Math.Sin and Math.Cos take radians, so coordinates in degrees are converted first.
    ''' </summary>
    Private Function deg2rad(ByVal deg As Double) As Double
        Return (deg * Math.PI / 180.0)
    End Function
    Private Function rad2deg(ByVal rad As Double) As Double
        Return rad / Math.PI * 180.0
    End Function
    Private Sub GridEX_Previous_SelectionChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub GridEX_Favorites_SelectionChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Double-clicking a previous or favorite lookup row opens its record through LookupChanged.
    ''' </summary>
    Private Sub GridEX_Previous_DoubleClick(sender As Object, e As EventArgs)
        LookupChanged(sender)
    End Sub

    Private Sub GridEX_Favorites_DoubleClick(sender As Object, e As EventArgs)
        LookupChanged(sender)

    End Sub


    Public Sub GridEX_Previous_KeyDown(sender As Object, e As KeyEventArgs)
        ' Key code 13 is the value of Keys.Enter. Enter and Escape both open the selected row's
        ' record.
        If e.KeyCode = 13 Or e.KeyCode = Keys.Escape Then LookupChanged(sender)
    End Sub
    Public Sub GridEX_Favorites_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = 13 Or e.KeyCode = Keys.Escape Then LookupChanged(sender)
    End Sub


    ''' <summary>
    ''' Opens the record behind the selected row of a previous or favorite lookup grid. The row's
    ''' LookupType value, compared in upper case, picks the kind of record. ENTITYID is parsed as a
    ''' Guid to fetch it, and the host then shows it. It does nothing while the control is hidden or
    ''' no row is selected.
    ''' </summary>
    Public Sub LookupChanged(sender As Janus.Windows.GridEX.GridEX)

        If Me.Visible = False Then Exit Sub
        Try
            If sender.Row > -1 Then
                ' Guards against a Row index beyond the last row before GetRow is called.
                If sender.Row > sender.RowCount - 1 Then Exit Sub
                If sender.GetRow(sender.Row).DataRow IsNot Nothing Then
                    Dim oRow As DataRow = sender.GetRow(sender.Row).DataRow
                    Select Case oRow.Item("LookupType").ToString.ToUpper
                        Case "CONTACT"
                            ' New Guid throws on a malformed ENTITYID. The Catch below logs that,
                            ' and nothing opens.
                            ShowContact(HostApplication, Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New Guid(sender.GetRow(sender.Row).DataRow.item("ENTITYID").ToString)))
                        Case "COMPANY"
                            ShowCompany(HostApplication, Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, New Guid(sender.GetRow(sender.Row).DataRow.item("ENTITYID").ToString)))
                        Case "GROUP"
                            ShowGroup(HostApplication, Gallanex.Common.Classes.Groups.GetGroupByGuid(HostFramework, New Guid(sender.GetRow(sender.Row).DataRow.item("ENTITYID").ToString)))
                        Case "OPPORTUNITY"
                            ShowOpportunity(HostApplication, Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(HostFramework, New Guid(sender.GetRow(sender.Row).DataRow.item("ENTITYID").ToString)))
                        ' Activity rows and unknown types are accepted but open nothing.
                        Case "ACTIVITY"
                        Case Else

                    End Select
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "LookupChanged")
        End Try
    End Sub
    ''' <summary>
    ''' After confirmation, empties the list on the active navigation panel and saves the emptied
    ''' list back to its XML file. This applies only to the favorites and previous panels.
    ''' </summary>
    Private Sub ClearContactALL()
        Try
            ' Button2 makes No the default, so pressing Enter at the prompt keeps the list.
            If MessageBox.Show("Clear all the lookups from the list?", "Remove All", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Select Case CurrentPanelName
                    Case NavPanelName.Favorites
                        GridEX_Favorites.Row = -3
                        oDSFavorites.Tables(0).Rows.Clear()
                        ' Writing the schema with the data lets the emptied file still define the
                        ' table's columns when it is read back.
                        oDSFavorites.WriteXml(xmlFileNameFavoriteLookups, System.Data.XmlWriteMode.WriteSchema)
                    Case NavPanelName.Previous
                        GridEX_Previous.Row = -3
                        oDSLookups.Tables(0).Rows.Clear()
                        oDSLookups.WriteXml(xmlFileNamePreviousLookups, System.Data.XmlWriteMode.WriteSchema)

                    ' The radius panel has nothing saved to clear, so this case does nothing.
                    Case NavPanelName.Radius
                End Select


            End If
        Catch ex As Exception
            LogError.Write(ex, "ClearContactALL")
        End Try

    End Sub

End Class
