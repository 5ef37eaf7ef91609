Imports System.IO
Imports Gallanex.Common.Utilities

' 006's geocoding of a contact list with the choice of the current lookup (the radius lookup calls
' GeocodeAddFields with it), with the steps it takes (GeocodeUpdateOneContact, UpdateContactgeocode): no
' other folder's GeoCode has these overloads.
Partial Public Class GeoCode

    ''' <summary>
    ''' Offers to add the geocoding fields when either table lacks them, with No as the default
    ''' answer. GeocodeUpdateALL then runs whatever the answer. Returns False after a logged
    ''' error.
    ''' </summary>
    Public Shared Function GeocodeAddFields(HostFramework As Act.Framework.ActFramework, contactList As Act.Framework.Contacts.ContactList, PostalCodeFileCulture As String, useCurrentlookup As Boolean) As Boolean
        Try
            Dim boolFieldsExist As Boolean = False

            boolFieldsExist = ACTData.IsGeocodingFieldsInstalledContact(HostFramework, False)
            boolFieldsExist = boolFieldsExist And ACTData.IsGeocodingFieldsInstalledCompany(HostFramework, False)

            If Not boolFieldsExist Then
                If MessageBox.Show("Fields need to be added to the Contact and Company table for the radius mapping features. You can remove these fields at any time." & vbCr & vbCr & "Add fields now?", "Radius Mapping", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    ACTData.IsGeocodingFieldsInstalledContact(HostFramework, True)
                    ACTData.IsGeocodingFieldsInstalledCompany(HostFramework, True)
                End If
            End If

            Return GeocodeUpdateALL(HostFramework, contactList, PostalCodeFileCulture, useCurrentlookup)
        Catch ex As Exception
            LogError.Write(ex, "GeocodeAddFields")
        End Try
    End Function

    ''' <summary>
    ''' Applies every .csv file, then every .cvo file, to the contact list. Returns True when
    ''' all files finish. Returns False when the user stops, the contact fields are missing, or
    ''' an error is logged.
    ''' </summary>
    Public Shared Function GeocodeUpdateALL(HostFramework As Act.Framework.ActFramework, contactList As Act.Framework.Contacts.ContactList, PostalCodeFileCulture As String, useCurrentlookup As Boolean) As Boolean
        Try

            If ACTData.IsGeocodingFieldsInstalledContact(HostFramework, False) Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Windows.Forms.Application.DoEvents()
                Dim oProgressBarDual As New Gallanex.Common.Utilities.frmProgressBarDual
                oProgressBarDual = New Gallanex.Common.Utilities.frmProgressBarDual
                Dim DirInfo As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\GeoCodes\")
                ' The bar gets one step per .csv file plus one. The .cvo files step the same
                ' bar, and PerformStep stops at Maximum.
                oProgressBarDual.ProgressBar1.Maximum = DirInfo.GetFiles("*.csv").Length + 1
                oProgressBarDual.Text = "Geocoding (Press 'Escape' key to stop)"
                oProgressBarDual.lblTop.Text = "Contacts"
                oProgressBarDual.lblBottom.Text = ""
                oProgressBarDual.ProgressBar1.Value = 0
                oProgressBarDual.TopMost = True
                oProgressBarDual.Show()
                Try
                oProgressBarDual.Invalidate()
                Windows.Forms.Application.DoEvents()

                Dim fldContactLatitude As Object = Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
                Dim fldContactLongitude As Object = Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
                Dim fldContactActLatitude As Object = Contacts.GetContactFieldDescriptorByANY("Act Latitude", HostFramework)
                Dim fldContactActLongitude As Object = Contacts.GetContactFieldDescriptorByANY("Act Longitude", HostFramework)
                Dim fldContactBusLatitude As Object = Contacts.GetContactFieldDescriptorByANY("BusinessLatitude", HostFramework)
                Dim fldContactBusLongitude As Object = Contacts.GetContactFieldDescriptorByANY("BusinessLongitude", HostFramework)
                Dim utcField As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("UniversalTimeCoordinate", HostFramework)

                ' Latitude, Longitude and UniversalTimeCoordinate must all exist. The Act and
                ' Business descriptors may be Nothing and are then skipped for each contact.
                If Not fldContactLatitude Is Nothing And Not fldContactLongitude Is Nothing And Not utcField Is Nothing Then
                    Dim cContactList As Act.Framework.Contacts.ContactList = contactList
                    Dim colLatLngFieldContact As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(fldContactLatitude)
                    Dim colLngLatFieldContact As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(fldContactLongitude)

                    'Make sure not to change the existing lookup/list
                    If colLngLatFieldContact Is Nothing Then
                        cContactList = contactList
                    Else
                        ' Unless useCurrentlookup is set, the contacts come from a new lookup
                        ' of records whose Longitude field is not empty.
                        If useCurrentlookup = True Then
                            cContactList = contactList
                        Else
                            Dim criteriaContact() = New Act.Framework.Lookups.Criteria(0) {}
                            criteriaContact(0) = New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, colLngLatFieldContact, Act.Framework.Lookups.OperatorEnum.IsNotEmpty, Act.Framework.Lookups.ValueEnum.NA)
                            Dim lookupContact As Act.Framework.Lookups.ContactLookup = HostFramework.Lookups.LookupContactsReplace(criteriaContact, True, True)
                            cContactList = lookupContact.GetContacts(Nothing)
                        End If
                    End If

                    Dim fldContactPostCode As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("BUSINESS_POSTALCODE", HostFramework)

                    Dim StopOndgeocoding As Boolean = False

                    Dim DirInfo2 As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\GeoCodes\")
                    For Each infofile As System.IO.FileInfo In DirInfo2.GetFiles("*.csv")
                        ' .csv files are matched with FirstDigits off. The .cvo files below
                        ' use it, so they match on the part before the first space. Every file
                        ' sees the whole list, so a later file's match overwrites an earlier
                        ' one.
                        StopOndgeocoding = GeocodeUpdateOneContact(HostFramework, infofile.Name, cContactList, fldContactPostCode, False, fldContactLatitude, fldContactLongitude, fldContactActLatitude, fldContactActLongitude, fldContactBusLatitude, fldContactBusLongitude, utcField, PostalCodeFileCulture, oProgressBarDual)
                        ' A True result means the user chose to stop, which also skips the
                        ' .cvo pass.
                        If StopOndgeocoding Then Exit For
                    Next
                    If StopOndgeocoding = False Then
                        For Each infofile As System.IO.FileInfo In DirInfo2.GetFiles("*.cvo")
                            StopOndgeocoding = GeocodeUpdateOneContact(HostFramework, infofile.Name, cContactList, fldContactPostCode, True, fldContactLatitude, fldContactLongitude, fldContactActLatitude, fldContactActLongitude, fldContactBusLatitude, fldContactBusLongitude, utcField, PostalCodeFileCulture, oProgressBarDual)
                            If StopOndgeocoding Then Exit For
                        Next
                    End If
                    oProgressBarDual.Close()
                    oProgressBarDual = Nothing

                    If StopOndgeocoding = False Then
                        Return True
                    Else
                        Return False
                    End If
                End If
                Finally
                    If oProgressBarDual IsNot Nothing Then oProgressBarDual.Close()
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnGeocodeUpdateALL_Click")
        End Try
    End Function

    ''' <summary>
    ''' Loads one postcode file, given by bare name, and applies it to every contact in the
    ''' list. Returns True only when the user stops with Escape. Otherwise it returns False,
    ''' including after a logged error.
    ''' </summary>
    Public Shared Function GeocodeUpdateOneContact(HostFramework As Act.Framework.ActFramework, filename As String, cContactList As Act.Framework.Contacts.ContactList, PostCodeField As Act.Framework.Contacts.ContactFieldDescriptor, FirstDigits As Boolean, fldContactLatitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactLongitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactActLatitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactActLongitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactBusLatitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactBusLongitude As Act.Framework.Contacts.ContactFieldDescriptor, utcField As Act.Framework.Contacts.ContactFieldDescriptor, PostalCodeFileCulture As String, oProgressBarDual As Gallanex.Common.Utilities.frmProgressBarDual) As Boolean
        Try
            Dim tblPostcodes As System.Data.DataTable = Nothing
            oProgressBarDual.ProgressBar1.PerformStep()
            oProgressBarDual.lblTop.Text = "Loading " & filename
            oProgressBarDual.lblBottom.Text = " "
            oProgressBarDual.ProgressBar2.Value = 0
            oProgressBarDual.Show()
            oProgressBarDual.Refresh()
            Windows.Forms.Application.DoEvents()

            Dim leadingZeros As Boolean = False
            ' Only the US file gets its postcodes padded to five digits.
            If filename.Contains("US_UnitedStateAmerica_Postcodes") Then leadingZeros = True

            tblPostcodes = ReadGeoCodesIntoTable(filename, leadingZeros)

            oProgressBarDual.lblTop.Text = "Updating " & filename
            oProgressBarDual.Show()
            oProgressBarDual.Refresh()
            Windows.Forms.Application.DoEvents()

            If tblPostcodes IsNot Nothing Then
                Dim criteriaString As String = String.Empty
                oProgressBarDual.lblTop.Text = filename
                ' Maximum is count + 1 because the bar starts at 1 and steps once per contact.
                oProgressBarDual.ProgressBar2.Maximum = cContactList.Count + 1
                oProgressBarDual.ProgressBar2.Value = 1
                oProgressBarDual.Show()
                oProgressBarDual.Refresh()
                System.Windows.Forms.Application.DoEvents()
                Dim processedCount As Integer = 0
                Dim countChanged As Integer = 0
                Dim arrTimestamp As New ArrayList
                For Each person As Act.Framework.Contacts.Contact In cContactList
                    ' Escape is checked before each contact. Answering No clears the flag and
                    ' carries on.
                    If oProgressBarDual.EscapeKeyPressed Then
                        If MessageBox.Show("Stop populating Geocode values?", "Geocode", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            GeocodeUpdateOneContact = True
                            Exit Function
                        Else
                            oProgressBarDual.EscapeKeyPressed = False
                        End If
                    End If
                    oProgressBarDual.lblBottom.Text = processedCount.ToString("n0") & " of " & cContactList.Count.ToString("n0")
                    oProgressBarDual.ProgressBar2.PerformStep()
                    oProgressBarDual.Show()
                    oProgressBarDual.Refresh()
                    Windows.Forms.Application.DoEvents()
                    Try
                        ' A failing contact is logged by name and the loop moves on.
                        If UpdateContactgeocode(HostFramework, person, String.Empty, PostCodeField, fldContactLatitude, fldContactLongitude, fldContactActLatitude, fldContactActLongitude, fldContactBusLatitude, fldContactBusLongitude, utcField, PostalCodeFileCulture, tblPostcodes, FirstDigits) Then
                            ' Only matched contacts are saved. Contacts with no match get
                            ' zeros set in memory, but Update is not called for them here.
                            person.Update()
                            countChanged += 1
                        End If

                    Catch ex As Exception
                        LogError.Write(ex, "UpdateContactgeocode:" & person.FullName)
                    End Try
                    processedCount += 1
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "UpdateContactgeocode")
        End Try

    End Function

    Public Shared Function UpdateContactgeocode(HostFramework As Act.Framework.ActFramework, contact As Act.Framework.Contacts.Contact, strGoogleAPIKey As String, PostCodeField As Act.Framework.Contacts.ContactFieldDescriptor, fldContactLatitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactLongitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactActLatitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactActLongitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactBusLatitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactBusLongitude As Act.Framework.Contacts.ContactFieldDescriptor, utcField As Act.Framework.Contacts.ContactFieldDescriptor, PostalCodeFileCulture As String, tblPostcodes As System.Data.DataTable, ByVal FirstDigits As Boolean) As Boolean
        Try
            Dim PostCode As String = CStr(PostCodeField.GetValue(contact))

            ' Codes shorter than five characters are rejected before any lookup. A null code
            ' passes this check and is then treated as empty at the next test.
            If PostCode IsNot Nothing Then
                If PostCode.Length < 5 Then Return False
            End If

            ' With a key, this method does nothing and returns False. Only the file lookup
            ' writes contact fields.
            If strGoogleAPIKey <> String.Empty Then

            Else

                Dim criteriaString As String = String.Empty
                ' The Canadian three-character cut below runs after the length check, so "K1A
                ' 0B1" is accepted and searched as "K1A".
                If Not PostCode = String.Empty Then
                    'Get the geo data

                    Select Case PostalCodeFileCulture
                        Case "CA"
                            If PostCode.Length > 3 Then PostCode = PostCode.Substring(0, 3)
                        Case "US"
                            If PostCode.Length = 10 And PostCode.Contains("-") Then PostCode = PostCode.Substring(0, 5)
                            If PostCode.StartsWith("-") Then PostCode = PostCode.Replace("-", "")
                            If PostCode.EndsWith("-") Then PostCode = PostCode.Replace("-", "")
                    End Select

                    Dim intCount As Integer = 0
                    criteriaString = "PostCode = '" & PostCode.ToString.Replace("'", "''") & "'"
                    intCount = tblPostcodes.Select(criteriaString).Length
                    If Not intCount > 0 Then
                        Try
                            criteriaString = "PostCode = '" & PostCode.ToString.Replace(" ", "").Replace("'", "''") & "'"
                            intCount = tblPostcodes.Select(criteriaString).Length
                            If FirstDigits Then
                                If Not PostCode.IndexOf(" ") = -1 Then
                                    criteriaString = "PostCode = '" & PostCode.Substring(0, PostCode.IndexOf(" ")).Replace("'", "''") & "'"
                                    intCount = tblPostcodes.Select(criteriaString).Length
                                End If
                            End If
                        Catch ex As Exception
                            Dim xxx As String = ""
                        End Try
                    End If

                    If intCount > 0 Then
                        Try
                            ' Each of the six coordinate descriptors is optional, and a
                            ' Nothing descriptor is skipped.
                            If fldContactLatitude IsNot Nothing Then
                                If fldContactLatitude.GetValue(contact) <> Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Latitude")) Then
                                    fldContactLatitude.SetValue(contact, Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Latitude")))
                                End If
                            End If

                            If fldContactLongitude IsNot Nothing Then
                                If fldContactLongitude.GetValue(contact) <> Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Longitude")) Then
                                    fldContactLongitude.SetValue(contact, Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Longitude")))
                                End If
                            End If

                            If fldContactActLatitude IsNot Nothing Then
                                If fldContactActLatitude.GetValue(contact) <> Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Latitude")) Then
                                    fldContactActLatitude.SetValue(contact, Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Latitude")))
                                End If
                            End If

                            If fldContactActLongitude IsNot Nothing Then
                                If fldContactActLongitude.GetValue(contact) <> Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Longitude")) Then
                                    fldContactActLongitude.SetValue(contact, Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Longitude")))
                                End If
                            End If

                            If fldContactBusLatitude IsNot Nothing Then
                                If fldContactBusLatitude.GetValue(contact) <> Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Latitude")) Then
                                    fldContactBusLatitude.SetValue(contact, Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Latitude")))
                                End If
                            End If

                            If fldContactBusLongitude IsNot Nothing Then
                                If fldContactBusLongitude.GetValue(contact) <> Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Longitude")) Then
                                    fldContactBusLongitude.SetValue(contact, Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Longitude")))
                                End If
                            End If
                            'Lets just check we can put in the time zone
                            Try
                                If utcField IsNot Nothing Then
                                    If utcField.GetValue(contact) <> Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("UTC")) Then
                                        utcField.SetValue(contact, Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("UTC")))
                                    End If
                                End If
                            Catch ex As Exception
                            End Try

                            ' Returns True on any match, even when no value changed, so the
                            ' caller updates every matched contact.
                            Return True
                        Catch ex As Exception
                            LogError.Write(ex, "UpdateContactgeocode")
                        End Try
                    Else
                        ' When nothing matches, every descriptor that is present is zeroed.
                        ' False is returned, so GeocodeUpdateOneContact does not save these
                        ' zeros.
                        If fldContactLatitude IsNot Nothing Then fldContactLatitude.SetValue(contact, 0D)
                        If fldContactLongitude IsNot Nothing Then fldContactLongitude.SetValue(contact, 0D)

                        If fldContactActLatitude IsNot Nothing Then fldContactActLatitude.SetValue(contact, 0D)
                        If fldContactActLongitude IsNot Nothing Then fldContactActLongitude.SetValue(contact, 0D)

                        If fldContactBusLatitude IsNot Nothing Then fldContactBusLatitude.SetValue(contact, 0D)
                        If fldContactBusLongitude IsNot Nothing Then fldContactBusLongitude.SetValue(contact, 0D)

                        'Lets just check we can put in the time zone
                        If utcField IsNot Nothing Then utcField.SetValue(contact, 0D)
                        Return False
                    End If
                End If
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
