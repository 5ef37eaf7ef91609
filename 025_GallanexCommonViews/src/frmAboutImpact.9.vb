' Part of the form class that handles geocoding setup, custom table creation and a few small
' settings-page handlers. PopulateGeoCodes checks whether the geocode contact fields exist,
' enables the buttons to match, and fills both region combos from the CSV files in the plugin
' GeoCodes folder; both update handlers depend on those combos being filled first. Each update
' handler finds contacts whose Longitude is blank, loads a region table, and writes latitude,
' longitude and UTC values through GeoCode.UpdateContactgeocode, showing a progress form that
' Escape can interrupt. CreateNewTable builds a custom sub-entity from a blank or template schema,
' records it in Preferences, and places it in the first free custom view slot. Shared state is
' kept in Preferences, HostFramework, the oProgressBarDual field and the isGeocodeFieldsInstalled
' flag.
#Region " Imports "

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

#End Region
Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " General Methods "


    ''' <summary>
    ''' Returns the first PNG entry listed from a settings zip, or an empty string if there is none
    ''' or the read fails. It first tries without a password and asks the user for one only if that
    ''' attempt throws.
    ''' </summary>
    Private Function GetImageLocationFromZip(ByVal ZipFileNameAndPath As String) As String
        Try
            Dim SubEntityNames As New ArrayList
            Dim strPwd As String

            ' Set by any exception from the no-password attempt, not only by a password error, so
            ' any failure leads to a password prompt and a second try.
            Dim GetPwd As Boolean = False

            'Assume no pwd
            Try
                ' The empty password is the first guess; if the zip needs a password, the
                ' exception sends control to the prompt below.
                SubEntityNames = CustomSubEntity.GetFilesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, ZipFileNameAndPath, String.Empty, "PNG", True)
            Catch ex As Exception
                GetPwd = True
            End Try

            If GetPwd Then
                Try
                    Dim frm As New frmEntitySettingsPassword
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        strPwd = frm.getPassword
                    End If
                    ' The second attempt runs after the dialog closes, whatever the dialog result
                    ' was.
                    SubEntityNames = CustomSubEntity.GetFilesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, ZipFileNameAndPath, strPwd, "PNG", True)

                Catch ex As Exception
                    ' Two exception messages are matched by exact text and shown as warnings; any
                    ' other error is only logged, and SubEntityNames keeps whatever it held before
                    ' the failed call.
                    If ex.Message = "No password set." Then
                        MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ElseIf ex.Message = "Invalid password" Then
                        MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        LogError.Write(ex, "GetZipFile")
                    End If

                End Try

            End If

            ' Only the first listed entry is used; for example, a zip with three PNGs returns the
            ' first name that GetFilesFromSettingsZip put in the list.
            If SubEntityNames.Count > 0 Then
                Return CStr(SubEntityNames(0))
            Else
                Return String.Empty
            End If

        Catch ex As Exception
            LogError.Write(ex, "GetImageLocation")
        End Try

        Return String.Empty

    End Function

#End Region

#Region " AboutImpact Methods "


    Private Sub chkNavBarEnhanced_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNavBarEnhanced.CheckedChanged
        ' The geocoding panel is usable only while the enhanced nav bar option is checked.
        pnlNavBarGeocoding.Enabled = chkNavBarEnhanced.Checked

    End Sub

    ''' <summary>
    ''' Syncs the geocoding controls with the database and the stored preferences. The add-fields
    ''' button is usable only while the fields are missing, and the update controls only once they
    ''' exist.
    ''' </summary>
    Private Sub PopulateGeoCodes()
        Try
            ' The False argument is used for a check only; btnGeocodeAddFields_Click passes True
            ' to the same call after the user confirms.
            If Not ACTData.IsGeocodingFieldsInstalledContact(HostFramework, False) Then
                btnGeocodeAddFields.Enabled = True
                lblGeoCodeheader.Enabled = True
                btnGeocodeUpdate.Enabled = False
                btnGeocodeUpdateALL.Enabled = False
                cboRadiusDistanceType.Enabled = False
                ' Later read by both update handlers, which add a restart hint to their completion
                ' messages while this flag is False.
                isGeocodeFieldsInstalled = False
            Else
                btnGeocodeAddFields.Enabled = False
                lblGeoCodeheader.Enabled = False
                btnGeocodeUpdate.Enabled = True
                btnGeocodeUpdateALL.Enabled = True
                cboRadiusDistanceType.Enabled = True
            End If

            'default is US_UnitedStateAmerica_Postcodes
            If Preferences.GetValue("PostaCodeFileName") = String.Empty Then
                ' Seeds a default region file when none has been chosen, so the combos below have
                ' something to select.
                Preferences.SetValue("PostaCodeFileName", "US_UnitedStateAmerica_Postcodes.csv")
            End If

            'in KM/M
            If Preferences.GetValue("RadiusDistanceType") = String.Empty Then
                ' Seeds the default distance unit when none is stored.
                Preferences.SetValue("RadiusDistanceType", DistanceUnit.Miles)
            End If

            'Populate combos
            cboGeocodeInstall.Items.Clear()
            cboGeocodeDefault.Items.Clear()

            cboGeocodeDefault.Items.Add("<none>")

            ' Region files are found by scanning this folder under the application startup path,
            ' so the region choices are the CSV files present there.
            Dim dirInfo As New IO.DirectoryInfo(Application.StartupPath & "\Plugins\Gallanex Computing\GeoCodes\")
            For Each fInfo As IO.FileInfo In dirInfo.GetFiles("*.csv")
                cboGeocodeInstall.Items.Add(fInfo.Name)
                cboGeocodeDefault.Items.Add(fInfo.Name)

            Next

            ' Setting the default combo's selection raises its SelectedIndexChanged handler, which
            ' compares against the same preference and so does not write it again.
            cboGeocodeInstall.SelectedItem = Preferences.GetValue("PostaCodeFileName")
            cboGeocodeDefault.SelectedItem = Preferences.GetValue("PostaCodeFileName")

        Catch ex As Exception
            LogError.Write(ex, "PopulateGeoCodes")

        End Try

    End Sub

    ''' <summary>
    ''' Stores the chosen default region file. The inequality check avoids a redundant write when
    ''' the selection is set from the stored value itself.
    ''' </summary>
    Private Sub cboGeocodeDefault_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGeocodeDefault.SelectedIndexChanged

        If Preferences.GetValue("PostaCodeFileName") <> cboGeocodeDefault.SelectedItem.ToString Then
            Preferences.SetValue("PostaCodeFileName", cboGeocodeDefault.SelectedItem.ToString)

        End If

    End Sub


    ''' <summary>
    ''' Asks before adding the geocode fields, with No as the default button. It always ends by
    ''' refreshing the controls so their enabled states reflect the result.
    ''' </summary>
    Private Sub btnGeocodeAddFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeocodeAddFields.Click
        If Not ACTData.IsGeocodingFieldsInstalledContact(HostFramework, False) Then
            If MessageBox.Show("Fields need to be added to your database for the Geocoding features. " _
                            & "You can remove these fields at any time." & vbCr & vbCr _
                            & "Add fields now?", _
                                "Geocodes", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' Lets the wait cursor paint before the field call, which may take a while.
                Application.DoEvents()
                ' Same call as the check above, but with True; the message that follows tells the
                ' user the fields are installed and that the region data still has to be loaded.
                ACTData.IsGeocodingFieldsInstalledContact(HostFramework, True)
                MessageBox.Show("Radius fields installed." & vbCr & vbCr _
                                  & "Now select your region from the Radius/Geocoding list and " & vbCr _
                                  & "click 'Install Radius Data' to completed the installation.", _
                                  "Geocodes", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        End If
        ' Runs whether or not fields were added, so cancelling also leaves the controls
        ' consistent.
        PopulateGeoCodes()

    End Sub

    ''' <summary>
    ''' Geocodes contacts with a blank Longitude using the single region file selected in
    ''' cboGeocodeInstall. It first checks that the Longitude, Latitude and UniversalTimeCoordinate
    ''' fields exist and are decimal, and it stops at the first field that is not.
    ''' </summary>
    Private Sub btnUpdategeoCodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeocodeUpdate.Click
        Try
            If ACTData.IsGeocodingFieldsInstalledContact(HostFramework, False) Then

                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Application.DoEvents()

                'Requirements
                Dim oLongitude As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
                Dim oLatitude As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
                Dim oUniversalTimeCoordinate As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("UniversalTimeCoordinate", HostFramework)

                ' If any of the three fields is missing, the method ends silently without a
                ' message.
                If Not oLongitude Is Nothing And Not oLatitude Is Nothing And Not oUniversalTimeCoordinate Is Nothing Then

                    If oLongitude.ACTFieldType <> Act.Framework.Database.FieldDataType.pfDECIMAL Then
                        Dim strMessage As String = "Your 'Longitude' field need to be a decimal (13,5). " & vbCr _
                                                   & "Please change this field manually to continue."

                        MessageBox.Show(strMessage, "Geocodes", _
                                       MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Exit Sub
                    End If

                    If oLatitude.ACTFieldType <> Act.Framework.Database.FieldDataType.pfDECIMAL Then
                        Dim strMessage As String = "Your 'Latitude' field need to be a decimal (13,5). " & vbCr _
                                                   & "Please change this field manually to continue."

                        MessageBox.Show(strMessage, "Geocodes", _
                                       MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Exit Sub
                    End If

                    If oUniversalTimeCoordinate.ACTFieldType <> Act.Framework.Database.FieldDataType.pfDECIMAL Then
                        Dim strMessage As String = "Your 'UniversalTimeCoordinate' field need to be a decimal (13,5). " & vbCr _
                                                   & "Please change this field manually to continue."

                        MessageBox.Show(strMessage, "Geocodes", _
                                       MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Exit Sub
                    End If


                    ' The region table is loaded before the progress form appears; if it comes
                    ' back as Nothing, nothing else happens.
                    Dim dTable As DataTable = Gallanex.Common.Classes.GeoCode.ReadGeoCodesIntoTable(cboGeocodeInstall.SelectedItem.ToString)
                    If Not dTable Is Nothing Then
                        Dim strPath As String = String.Empty
                        'loading geocodes
                        ' Display progress bar with stop button
                        Dim oProgressBarLocal As New frmProgressBarwithTitle
                        oProgressBarLocal.Text = "Geocoding (Press 'Escape' key to stop)"
                        oProgressBarLocal.lblTitle.Text = "Loading " & cboGeocodeInstall.SelectedItem.ToString & "..."
                        oProgressBarLocal.TopMost = True
                        oProgressBarLocal.Visible = True
                        oProgressBarLocal.ProgressBar1.Value = 1
                        ' This maximum is only provisional; it is replaced by the contact count
                        ' once the list is known.
                        oProgressBarLocal.ProgressBar1.Maximum = 1000

                        oProgressBarLocal.Show()
                        oProgressBarLocal.Refresh()

                        Dim oContactList As Act.Framework.Contacts.ContactList = Nothing
                        Dim oCriteriaColumn As Act.Framework.Lookups.CriteriaColumn
                        ' Contacts are chosen by a lookup for a blank Longitude, so contacts that
                        ' already have coordinates are not processed again. If no criteria column
                        ' exists for the field, the contact list currently shown in the
                        ' application is used instead.
                        oCriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(oLongitude)
                        If oCriteriaColumn Is Nothing Then
                            oContactList = HostApplication.ApplicationState.CurrentContactList
                        Else
                            Dim oCriteria(0) As Act.Framework.Lookups.Criteria
                            ' Builds one criterion: Longitude matches blank, joined with a logical
                            ' AND.
                            oCriteria(0) = New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.pfLogicalAnd, 0, 0, oCriteriaColumn, Act.Framework.Lookups.OperatorEnum.pfMatches, Act.Framework.Lookups.ValueEnum.pfBlank)
                            Dim oContactLookup As Act.Framework.Lookups.ContactLookup = HostFramework.Lookups.LookupContactsReplace(oCriteria, True, True)
                            oContactList = oContactLookup.GetContacts(Nothing)
                        End If

                        oProgressBarLocal.ProgressBar1.Maximum = oContactList.Count
                        Dim CurrentCount As Integer = 0
                        Dim TotalCount As Integer = 0
                        Dim blnEscape As Boolean = False
                        Dim oPostalCodeField As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("BUSINESS_POSTALCODE", HostFramework)
                        ' The ISO code is the first two letters of the region file name in upper
                        ' case, for example "US_UnitedStateAmerica_Postcodes.csv" gives "US". A
                        ' name shorter than two characters throws here, and the outer handler logs
                        ' it.
                        Dim strISO As String = cboGeocodeInstall.SelectedItem.ToString.ToUpper.Substring(0, 2)
                        Dim strNoPostCode As New ArrayList

                        For Each oContact As Act.Framework.Contacts.Contact In oContactList

                            ' Allow the user to stop populating by pressing the 'Escape' key
                            ' if they press 'yes' at the confirmation dialog
                            If oProgressBarLocal.EscapeKeyPressed Then
                                If MessageBox.Show("Stop populating Geocode values?", "Geocode", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, MessageBoxOptions.ServiceNotification) = DialogResult.Yes Then
                                    blnEscape = True
                                    Exit For
                                Else
                                    oProgressBarLocal.EscapeKeyPressed = False
                                End If
                            End If

                            ' CurrentCount is increased only after a contact is processed, so the
                            ' label reads "0 of N" while the first contact is being handled.
                            oProgressBarLocal.lblTitle.Text = CurrentCount.ToString("n0") & " of " & oContactList.Count.ToString("n0")
                            oProgressBarLocal.ProgressBar1.PerformStep()
                            Application.DoEvents()


                            Try
                                ' A contact is saved and counted only when UpdateContactgeocode
                                ' returns True. TotalCount therefore counts updated contacts,
                                ' while CurrentCount counts every contact visited.
                                If Gallanex.Common.Classes.GeoCode.UpdateContactgeocode(oContact, oPostalCodeField, oLatitude, oLongitude, oUniversalTimeCoordinate, strISO, dTable) Then
                                    oContact.Update()
                                    TotalCount += 1

                                End If

                            Catch ex As Exception
                                ' A failure on one contact is logged with its name, and the loop
                                ' moves on to the next contact.
                                LogError.Write(ex, "UpdateContactgeocode:" & oContact.FullName)

                            End Try

                            CurrentCount += 1

                        Next

                        ' Get rid of progress bar
                        oProgressBarLocal.Close()

                        ' The completion message is shown only when the run was not stopped with
                        ' Escape.
                        If Not blnEscape Then
                            If isGeocodeFieldsInstalled = False Then
                                MessageBox.Show("Geocoding complete. " & TotalCount.ToString("n0") & " updated using " & cboGeocodeInstall.SelectedItem.ToString & "." & vbCr _
                                                & vbCr & "If this is the first time installing the radius feature you may need to restart ACT!", "Geocoding", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show("Geocoding complete. " & TotalCount.ToString("n0") & " updated using " & cboGeocodeInstall.SelectedItem.ToString & ".", "Geocoding", MessageBoxButtons.OK, MessageBoxIcon.Information)

                            End If


                        End If

                    End If
                End If


            End If
        Catch ex As Exception
            LogError.Write(ex, "btnUpdategeoCodes")

        End Try

    End Sub

    ''' <summary>
    ''' Runs the same blank-Longitude geocoding over every region file in cboGeocodeInstall, one
    ''' after another. A dual progress form shows the region count on the top bar and the contact
    ''' count on the bottom bar.
    ''' </summary>
    Private Sub btnGeocodeUpdateALL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeocodeUpdateALL.Click
        Try
            If ACTData.IsGeocodingFieldsInstalledContact(HostFramework, False) Then

                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Application.DoEvents()

                ' oProgressBarDual is a form-level field. It is closed and set to Nothing at the
                ' end, and the Finally block closes it on any path that leaves it open.
                oProgressBarDual = New frmProgressBarDual

                ' The top bar moves one step per region, so its maximum is the number of region
                ' files listed.
                oProgressBarDual.ProgressBar1.Maximum = cboGeocodeInstall.Items.Count
                oProgressBarDual.Text = "Geocoding (Press 'Escape' key to stop)"
                oProgressBarDual.lblTop.Text = "Contacts"
                oProgressBarDual.lblBottom.Text = ""
                oProgressBarDual.ProgressBar1.Value = 0
                oProgressBarDual.Show(Me)
                oProgressBarDual.Invalidate()
                Application.DoEvents()

                'Requirements
                Dim oLongitude As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
                Dim oLatitude As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
                Dim oUniversalTimeCoordinate As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("UniversalTimeCoordinate", HostFramework)

                ' If any of the three fields is missing, nothing runs. The progress form already
                ' shown is then closed by the Finally block.
                If Not oLongitude Is Nothing And Not oLatitude Is Nothing And Not oUniversalTimeCoordinate Is Nothing Then

                    Dim oContactList As Act.Framework.Contacts.ContactList = Nothing
                    Dim oCriteriaColumn As Act.Framework.Lookups.CriteriaColumn
                    ' The contact list is looked up once, before the region loop, so every region
                    ' pass works over the same contacts.
                    oCriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(oLongitude)
                    If oCriteriaColumn Is Nothing Then
                        oContactList = HostApplication.ApplicationState.CurrentContactList
                    Else
                        Dim oCriteria(0) As Act.Framework.Lookups.Criteria
                        oCriteria(0) = New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.pfLogicalAnd, 0, 0, oCriteriaColumn, Act.Framework.Lookups.OperatorEnum.pfMatches, Act.Framework.Lookups.ValueEnum.pfBlank)
                        Dim oContactLookup As Act.Framework.Lookups.ContactLookup = HostFramework.Lookups.LookupContactsReplace(oCriteria, True, True)
                        oContactList = oContactLookup.GetContacts(Nothing)
                    End If

                    Dim dTable As DataTable = Nothing
                    Dim blnEscape As Boolean = False
                    Dim oPostalCodeField As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("BUSINESS_POSTALCODE", HostFramework)

                    For Each oRegion As Object In cboGeocodeInstall.Items
                        oProgressBarDual.ProgressBar1.PerformStep()

                        oProgressBarDual.lblTop.Text = "Loading " & oRegion.ToString
                        oProgressBarDual.lblBottom.Text = " "
                        oProgressBarDual.ProgressBar2.Value = 0
                        oProgressBarDual.Show()
                        oProgressBarDual.Refresh()
                        Application.DoEvents()
                        ' Each region's table replaces the previous one, so only one region's data
                        ' is held at a time.
                        dTable = Gallanex.Common.Classes.GeoCode.ReadGeoCodesIntoTable(oRegion.ToString)
                        oProgressBarDual.lblTop.Text = "Updating " & oRegion.ToString
                        oProgressBarDual.Show()
                        oProgressBarDual.Refresh()
                        Application.DoEvents()
                        If Not dTable Is Nothing Then
                            Dim strPath As String = String.Empty
                            'loading geocodes
                            ' Display progress bar with stop button
                            oProgressBarDual.lblTop.Text = oRegion.ToString
                            ' The bar starts at 1 with a maximum of count + 1; for example, with 3
                            ' contacts the maximum is 4, and three steps bring the bar from 1 to
                            ' 4, which is full.
                            oProgressBarDual.ProgressBar2.Maximum = oContactList.Count + 1
                            oProgressBarDual.ProgressBar2.Value = 1
                            oProgressBarDual.Show()
                            oProgressBarDual.Refresh()
                            Application.DoEvents()
                            Dim CurrentCount As Integer = 0
                            Dim TotalCount As Integer = 0
                            ' The ISO code comes from the first two letters of this region's file
                            ' name, as in the single-region handler.
                            Dim strISO As String = oRegion.ToString.ToUpper.Substring(0, 2)
                            Dim strNoPostCode As New ArrayList

                            For Each oContact As Act.Framework.Contacts.Contact In oContactList

                                ' Allow the user to stop populating by pressing the 'Escape' key
                                ' if they press 'yes' at the confirmation dialog
                                If oProgressBarDual.EscapeKeyPressed Then
                                    If MessageBox.Show("Stop populating Geocode values?", "Geocode", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, MessageBoxOptions.ServiceNotification) = DialogResult.Yes Then
                                        blnEscape = True
                                        ' Exit For here leaves only the contact loop; the
                                        ' blnEscape check after it also ends the region loop.
                                        Exit For
                                    Else
                                        oProgressBarDual.EscapeKeyPressed = False
                                    End If
                                End If

                                oProgressBarDual.lblBottom.Text = CurrentCount.ToString("n0") & " of " & oContactList.Count.ToString("n0")
                                oProgressBarDual.ProgressBar2.PerformStep()
                                oProgressBarDual.Show()
                                oProgressBarDual.Refresh()
                                Application.DoEvents()


                                Try
                                    ' Each contact is handed this region's table and ISO code;
                                    ' whether it changes the contact depends on the True result,
                                    ' as in the single-region handler.
                                    If Gallanex.Common.Classes.GeoCode.UpdateContactgeocode(oContact, oPostalCodeField, oLatitude, oLongitude, oUniversalTimeCoordinate, strISO, dTable) Then
                                        oContact.Update()
                                        TotalCount += 1
                                    End If

                                Catch ex As Exception
                                    LogError.Write(ex, "UpdateContactgeocode:" & oContact.FullName)

                                End Try

                                CurrentCount += 1

                            Next

                            ' Stops processing the remaining regions once the user has confirmed
                            ' Escape.
                            If blnEscape Then
                                Exit For
                            End If

                        End If

                    Next

                    ' Get rid of progress bar
                    oProgressBarDual.Close()
                    ' Clearing the field keeps the Finally block from closing the form a second
                    ' time.
                    oProgressBarDual = Nothing

                    If Not blnEscape Then
                        If isGeocodeFieldsInstalled = False Then
                            MessageBox.Show("Geocoding complete using ALL." & vbCr & vbCr _
                                            & "If this is the first time installing the radius feature you may need to restart ACT!", _
                                            "Geocoding", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("Geocoding complete  using ALL.", "Geocoding", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)

                        End If

                    End If

                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "btnUpdategeoCodes")
        Finally
            ' Covers exits through an exception or through missing fields, where the progress form
            ' would otherwise stay open.
            If oProgressBarDual IsNot Nothing Then
                oProgressBarDual.Close()
                oProgressBarDual = Nothing
            End If

        End Try

    End Sub


    Private Sub uibtnInstallImpactDemoDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnInstallImpactDemoDB.Click


        ' Passes the host application and framework straight to ActDiag.RunOLEBDReportRebuild;
        ' this handler does nothing else.
        ActDiag.RunOLEBDReportRebuild(HostApplication, HostFramework)

    End Sub

    ''' <summary>
    ''' The delete and edit buttons are enabled only while the grid's Row is zero or above.
    ''' </summary>
    Private Sub GridEX_MathFunctions_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_MathFunctions.SelectionChanged
        UiBtnMathDelete.Enabled = GridEX_MathFunctions.Row > -1
        UiBtnMathEdit.Enabled = GridEX_MathFunctions.Row > -1
    End Sub

#Region " Images "

    ''' <summary>
    ''' Each image button moves focus to its matching name box and selects the text, so typing
    ''' replaces the current name.
    ''' </summary>
    Private Sub btnImage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage1.Click
        txtContactName.Focus()
        txtContactName.SelectAll()
    End Sub

    Private Sub btnImage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage2.Click
        txtCompanyName.Focus()
        txtCompanyName.SelectAll()
    End Sub

    Private Sub btnImage3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage3.Click
        txtGroupName.Focus()
        txtGroupName.SelectAll()
    End Sub

    Private Sub btnImage4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage4.Click
        txtOpportunityName.Focus()
        txtOpportunityName.SelectAll()
    End Sub

    Private Sub btnImage5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage5.Click
        txtCalendarName.Focus()
        txtCalendarName.SelectAll()
    End Sub

    Private Sub btnImage6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage6.Click
        txtActivityName.Focus()
        txtActivityName.SelectAll()
    End Sub

    Private Sub btnImage7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage7.Click
        txtDashboardName.Focus()
        txtDashboardName.SelectAll()
    End Sub

    Private Sub btnImage8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage8.Click
        txtReportname.Focus()
        txtReportname.SelectAll()
    End Sub

    Private Sub btnImage9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage9.Click
        txtSearchName.Focus()
        txtSearchName.SelectAll()
    End Sub

#End Region

#End Region

#Region " Tables "

    ''' <summary>
    ''' Passes an empty name and an empty template path. File.Exists is False for the empty path, so
    ''' CreateNewTable uses the blank schema.
    ''' </summary>
    Private Sub uiBtnTableCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTableCreate.Click
        CreateNewTable(String.Empty, String.Empty)
    End Sub

    Private Sub uiBtnTableCreateTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTableCreateTemplate.Click
        Dim TemplateLocation, strFilter As String


        TemplateLocation = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\Tables"
        ' Upper-cases the extension, so the filter reads "*.DTB".
        strFilter = "dtb".ToUpper

        Dim dlg As New OpenFileDialog
        dlg.Filter = "ACT! Data Schema Template (*." & strFilter & ")|*." & strFilter
        dlg.InitialDirectory = TemplateLocation
        dlg.Title = "Impact Suite"

        'Display dlg
        If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The template's file name without extension becomes the suggested table name; for
            ' example, "...\Leads.DTB" suggests "Leads" and loads that template.
            CreateNewTable(Gallanex.Common.Utilities.Computer.JustFileNameNoExt(dlg.FileName), dlg.FileName)

        End If

    End Sub

    ''' <summary>
    ''' Asks for a table name, builds the schema, creates the sub-entity under Contacts, records it
    ''' in Preferences and reloads the form. It returns True only when the dialog was accepted and
    ''' every step succeeded, and False on cancel or on any exception.
    ''' </summary>
    Private Function CreateNewTable(ByVal tempTableName As String, ByVal TemplateFileName As String) As Boolean

        Dim NewSubEntityKey As String
        Dim NewSubEntityDescription As String
        Dim DatabaseCode As String
        Dim iPosition As Integer
        Try
            'What is the name of this view?
            Dim frm As New Views.frmNewTableName(HostFramework, tempTableName)

            frm.ShowDialog(HostApplication)

            If frm.DialogResult = System.Windows.Forms.DialogResult.OK Then

                ' The key is the typed name with invalid characters stripped and spaces removed,
                ' while the description keeps the trimmed name as typed. For example, "Sales
                ' Leads" gives the description "Sales Leads" and a key without the space.
                NewSubEntityKey = frm.NewTableName.Trim

                'Remove invalid characters e.g. comma
                NewSubEntityKey = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(NewSubEntityKey)

                NewSubEntityKey = NewSubEntityKey.Replace(" ", "")

                NewSubEntityDescription = frm.NewTableName.Trim
                DatabaseCode = String.Empty

                ' Keeps the current cursor so it can be restored after the wait cursor.
                Dim cCursor As Cursor = Cursor.Current

                Cursor.Current = Cursors.WaitCursor

                'Populate dataset from template
                If System.IO.File.Exists(TemplateFileName) Then
                    dsStructure = DataSchema.PopulateDataSetfromTemplate(HostFramework, tempTableName, TemplateFileName)
                Else
                    dsStructure = DataSchema.PopulateDataSetfromTemplate(HostFramework, "_BLANK", String.Empty)
                End If

                ' Uses the "Schema" table of the filled dataset as the structure of the new
                ' sub-entity.
                CustomSubEntity.NewSubEntity(HostFramework, NewSubEntityKey, NewSubEntityDescription, Act.Framework.CustomEntities.ParentEntity.Contacts, True, DatabaseCode, dsStructure.Tables("Schema"))

                Cursor.Current = cCursor

                'Add to navbar and set it visible
                Preferences.SetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Gallanex.UI.iCustomView_" & NewSubEntityKey, "TRUE")

                Preferences.SetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch.act-ui://com.act/application/menu/view/" & NewSubEntityKey, "TRUE")

                'Determine which place in the Custom views to put it
                iPosition = 0
                ' Takes the first of slots 1 to 15 whose ViewKey is "(none)". For example, if
                ' slots 1 and 2 are in use and slot 3 reads "(none)", slot 3 is chosen. If no slot
                ' matches, iPosition stays 0 and the keys below are written under "Custom0".
                For n As Integer = 1 To 15
                    If Preferences.GetValue(HostFramework.CurrentDatabase & ".Custom" & n.ToString & ".ViewKey") = "(none)" Then
                        iPosition = n
                        Exit For
                    End If
                Next

                Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom" & iPosition.ToString & ".ViewKey", NewSubEntityKey)
                ' The display name is set to the stripped key rather than to the description.
                Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom" & iPosition.ToString & ".ViewDisplayName", NewSubEntityKey)

                If MessageBox.Show("Table created!" & vbCr & vbCr & "Would you like to select a custom icon fro your new custom table?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                    GetCustomTableImage(NewSubEntityKey)
                End If

                ' Reloads the form's settings so the new table and slot show up.
                LoadPreferences()

                Return True

            End If

        Catch ex As Exception
            LogError.Write(ex, "SaveView")

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Lets the user pick an image and copies it into the shared preferences folder as
    ''' "&lt;name&gt;.jpg". The name is always given the .jpg extension, whatever the source format.
    ''' </summary>
    Private Sub GetCustomTableImage(ByVal EntitytName As String)
        Try
            Dim folderName As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewIcons\"

            Dim dlg As New OpenFileDialog
            dlg.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
            dlg.InitialDirectory = folderName
            dlg.Title = "Gallanex.UI.Impact.v5"

            'Display dlg
            If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                'Copy to preferences folder
                Try
                    ' File.Copy without the overwrite flag throws if the target exists, so any
                    ' earlier icon is deleted first.
                    If System.IO.File.Exists(Preferences.PreferenceFolderShared & EntitytName & ".jpg") Then
                        System.IO.File.Delete(Preferences.PreferenceFolderShared & EntitytName & ".jpg")
                    End If

                    System.IO.File.Copy(dlg.FileName, Preferences.PreferenceFolderShared & EntitytName & ".jpg")

                Catch ex As Exception
                    ' Copy errors are shown to the user; errors outside the copy are only logged.
                    MessageBox.Show(ex.Message, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Try

            End If


        Catch ex As Exception
            LogError.Write(ex, "GetCustomTableImage")

        End Try

    End Sub

#End Region


End Class
