' Turns Act contact and company business addresses into latitude, longitude and UTC offset values.
' It fills them in either from postcode tables read from CSV files in the Plugins GeoCodes folder
' under the startup path, or, for companies, from the Google geocoding and time zone web services.
' GeocodeAddFields offers to create the geocoding fields and then hands off to GeocodeUpdateALL.
' GeocodeUpdateALL picks the contact list and walks every *.csv file and then every *.cvo file.
' For each file GeocodeUpdateOneContact loads the table once and calls UpdateContactgeocode for
' each contact, saving the contact only when that call returns True. One progress form is passed
' down the whole chain, and pressing Escape on it, once confirmed, stops the remaining files.
Imports System.IO
Imports Gallanex.Common.Utilities
Imports System.Xml

''' <summary>
''' Holds only Shared functions and the nested GoogleGeoResponse type, so callers never create an
''' instance and nothing is kept between calls.
''' </summary>
Public Class GeoCode

#Region "Geocoding"

    ''' <summary>
    ''' Resolves the five business address descriptors by name on every call and joins their values
    ''' into one escaped string, the address form that GetGeoCodedDataTable places into its request
    ''' URL.
    ''' </summary>
    Public Shared Function GetContactAddress(Contact As Act.Framework.Contacts.Contact, HostFramework As Act.Framework.ActFramework) As String
        Try
            ' A missing contact gives an empty string, the same result as any failure, so callers
            ' can treat empty as "no address".
            If Contact Is Nothing Then Return String.Empty
            Dim LI1 As String = String.Empty
            Dim CI1 As String = String.Empty
            Dim ST1 As String = String.Empty
            Dim PC1 As String = String.Empty
            Dim CO1 As String = String.Empty
            ' If a name does not resolve, the GetValue call on the Nothing descriptor below throws
            ' inside the Try, and the method logs it and returns an empty string.
            Dim fldBus_Street As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_LINE1", HostFramework)
            Dim fldBus_City As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_CITY", HostFramework)
            Dim fldBus_State As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_STATE", HostFramework)
            Dim fldBus_PostalCode As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_POSTALCODE", HostFramework)
            Dim fldBus_Country As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_COUNTRYNAME", HostFramework)
            Dim fldContactType As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.ISUSER", HostFramework)


            ' CStr turns a field with no value into Nothing, which the checks below replace with
            ' an empty string.
            LI1 = CStr(fldBus_Street.GetValue(Contact))
            CI1 = CStr(fldBus_City.GetValue(Contact))
            ST1 = CStr(fldBus_State.GetValue(Contact))
            PC1 = CStr(fldBus_PostalCode.GetValue(Contact))
            CO1 = CStr(fldBus_Country.GetValue(Contact))
            Dim Postal_Region = True

            ' EscapeDataString throws on Nothing, so every part must be a real string before the
            ' join; an empty part still keeps its comma, so each value stays in its position.
            If LI1 Is Nothing Then LI1 = String.Empty
            If CI1 Is Nothing Then CI1 = String.Empty
            If ST1 Is Nothing Then ST1 = String.Empty
            If PC1 Is Nothing Then PC1 = String.Empty
            If CO1 Is Nothing Then CO1 = String.Empty

            ' Each part is percent-escaped, and escaped spaces (%20) become "+"; a comma inside a
            ' value becomes %2C, so only the separators stay literal commas. For example, street
            ' "1 Main St", city "Springfield", state "IL", postcode "62701" and country "USA" give
            ' "1+Main+St,,Springfield,IL,62701,USA", with the double comma leaving an empty slot
            ' after the street.
            Return System.Uri.EscapeDataString(LI1).Replace("%20", "+") & ",," & System.Uri.EscapeDataString(CI1).Replace("%20", "+") & "," & System.Uri.EscapeDataString(ST1).Replace("%20", "+") & "," & System.Uri.EscapeDataString(PC1).Replace("%20", "+") & "," & System.Uri.EscapeDataString(CO1).Replace("%20", "+")

        Catch ex As Exception
            ' Errors are logged under the method name and the code falls through to the
            ' empty-string return below.
            LogError.Write(ex, "GetContactAddress")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Gives the same output as the overload above but reads through descriptors the caller
    ''' resolved, so a batch can look the fields up once; a Nothing descriptor throws inside the Try
    ''' and yields an empty string.
    ''' </summary>
    Public Shared Function GetContactAddress(Contact As Act.Framework.Contacts.Contact, fldStreet As Act.Framework.Contacts.ContactFieldDescriptor, fldCIty As Act.Framework.Contacts.ContactFieldDescriptor, fldState As Act.Framework.Contacts.ContactFieldDescriptor, fldSPostCode As Act.Framework.Contacts.ContactFieldDescriptor, fldCountry As Act.Framework.Contacts.ContactFieldDescriptor) As String
        Try
            If Contact Is Nothing Then Return String.Empty
            ' Values are read in street, city, state, postcode, country order, which fixes each
            ' value's position in the returned string regardless of how the caller named its
            ' descriptors.
            Dim LI1 As String = CStr(fldStreet.GetValue(Contact))
            Dim CI1 As String = CStr(fldCIty.GetValue(Contact))
            Dim ST1 As String = CStr(fldState.GetValue(Contact))
            Dim PC1 As String = CStr(fldSPostCode.GetValue(Contact))
            Dim CO1 As String = CStr(fldCountry.GetValue(Contact))
            Dim Postal_Region = True

            If LI1 Is Nothing Then LI1 = String.Empty
            If CI1 Is Nothing Then CI1 = String.Empty
            If ST1 Is Nothing Then ST1 = String.Empty
            If PC1 Is Nothing Then PC1 = String.Empty
            If CO1 Is Nothing Then CO1 = String.Empty

            Return System.Uri.EscapeDataString(LI1).Replace("%20", "+") & ",," & System.Uri.EscapeDataString(CI1).Replace("%20", "+") & "," & System.Uri.EscapeDataString(ST1).Replace("%20", "+") & "," & System.Uri.EscapeDataString(PC1).Replace("%20", "+") & "," & System.Uri.EscapeDataString(CO1).Replace("%20", "+")
        Catch ex As Exception
            LogError.Write(ex, "GetContactAddress")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' The company counterpart of the name-based contact overload, reading the TBL_COMPANY business
    ''' columns and producing the same street,,city,state,postcode,country string.
    ''' </summary>
    Public Shared Function GetCompanyAddress(Company As Act.Framework.Companies.Company, HostFramework As Act.Framework.ActFramework) As String
        Try
            If Company Is Nothing Then Return String.Empty
            Dim LI1 As String = String.Empty
            Dim CI1 As String = String.Empty
            Dim ST1 As String = String.Empty
            Dim PC1 As String = String.Empty
            Dim CO1 As String = String.Empty
            ' Each descriptor is resolved by table and column name on every call; an unresolved
            ' one makes GetValue throw, which is logged and turns into an empty string.
            Dim fldBus_Street As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_LINE1", HostFramework)
            Dim fldBus_City As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_CITY", HostFramework)
            Dim fldBus_State As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_STATE", HostFramework)
            Dim fldBus_PostalCode As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_POSTALCODE", HostFramework)
            Dim fldBus_Country As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_COUNTRYNAME", HostFramework)
            Dim fldContactType As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.ISUSER", HostFramework)

            LI1 = CStr(fldBus_Street.GetValue(Company))
            CI1 = CStr(fldBus_City.GetValue(Company))
            ST1 = CStr(fldBus_State.GetValue(Company))
            PC1 = CStr(fldBus_PostalCode.GetValue(Company))
            CO1 = CStr(fldBus_Country.GetValue(Company))
            Dim Postal_Region = True

            If LI1 Is Nothing Then LI1 = String.Empty
            If CI1 Is Nothing Then CI1 = String.Empty
            If ST1 Is Nothing Then ST1 = String.Empty
            If PC1 Is Nothing Then PC1 = String.Empty
            If CO1 Is Nothing Then CO1 = String.Empty

            ' Uses the same escaping and join as the contact version, so both kinds of record give
            ' strings in one shape for the geocoding request.
            Return System.Uri.EscapeDataString(LI1).Replace("%20", "+") & ",," & System.Uri.EscapeDataString(CI1).Replace("%20", "+") & "," & System.Uri.EscapeDataString(ST1).Replace("%20", "+") & "," & System.Uri.EscapeDataString(PC1).Replace("%20", "+") & "," & System.Uri.EscapeDataString(CO1).Replace("%20", "+")

        Catch ex As Exception
            LogError.Write(ex, "GetCompanyAddress")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' UpdateCompanygeocode uses this overload, passing descriptors it resolved by name just before
    ''' the call.
    ''' </summary>
    Public Shared Function GetCompanyAddress(Company As Act.Framework.Companies.Company, fldStreet As Act.Framework.Companies.CompanyFieldDescriptor, fldCIty As Act.Framework.Companies.CompanyFieldDescriptor, fldState As Act.Framework.Companies.CompanyFieldDescriptor, fldSPostCode As Act.Framework.Companies.CompanyFieldDescriptor, fldCountry As Act.Framework.Companies.CompanyFieldDescriptor) As String
        Try
            If Company Is Nothing Then Return String.Empty
            Dim LI1 As String = CStr(fldStreet.GetValue(Company))
            Dim CI1 As String = CStr(fldCIty.GetValue(Company))
            Dim ST1 As String = CStr(fldState.GetValue(Company))
            Dim PC1 As String = CStr(fldSPostCode.GetValue(Company))
            Dim CO1 As String = CStr(fldCountry.GetValue(Company))
            Dim Postal_Region = True

            If LI1 Is Nothing Then LI1 = String.Empty
            If CI1 Is Nothing Then CI1 = String.Empty
            If ST1 Is Nothing Then ST1 = String.Empty
            If PC1 Is Nothing Then PC1 = String.Empty
            If CO1 Is Nothing Then CO1 = String.Empty

            Return System.Uri.EscapeDataString(LI1).Replace("%20", "+") & ",," & System.Uri.EscapeDataString(CI1).Replace("%20", "+") & "," & System.Uri.EscapeDataString(ST1).Replace("%20", "+") & "," & System.Uri.EscapeDataString(PC1).Replace("%20", "+") & "," & System.Uri.EscapeDataString(CO1).Replace("%20", "+")

        Catch ex As Exception
            LogError.Write(ex, "GetCompanyAddress")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Loads a postcode file from StartupPath\Plugins\Gallanex Computing\GeoCodes into a table
    ''' of strings keyed by "PostCode". Errors are rethrown to the caller.
    ''' </summary>
    Public Shared Function ReadGeoCodesIntoTable(PostaCodeFileName As String, leadingZeros As Boolean) As System.Data.DataTable
        ' Any failure while building the table is rethrown at the end; GeocodeUpdateOneContact and
        ' GeocodeUpdateOneCompany catch and log it, then skip that file.
        Try
            ' The name is always taken as relative to the GeoCodes folder under the startup path,
            ' so callers pass a bare file name such as one returned by DirectoryInfo.GetFiles.
            Dim PostCodeFile As String = String.Format("{0}\Plugins\Gallanex Computing\GeoCodes\{1}", Application.StartupPath, PostaCodeFileName)
            Dim tblPostcodes As New DataTable("Postcodes")

            ' When the file is missing, the nine-column schema is still returned with no rows, so
            ' every lookup against it finds nothing and the update methods write zeros for records
            ' that have a postcode.
            If (File.Exists(PostCodeFile)) Then
                ' The upper-cased full path, folder names included, is searched for "POSTCODES": a
                ' match means nine comma-separated columns, anything else means three
                ' semicolon-separated columns.
                If PostCodeFile.ToUpper.Contains("PostCodes".ToUpper) Then
                    tblPostcodes.Columns.Add("PostCode", GetType(String))
                    tblPostcodes.Columns.Add("City", GetType(String))
                    tblPostcodes.Columns.Add("County", GetType(String))
                    tblPostcodes.Columns.Add("State", GetType(String))
                    tblPostcodes.Columns.Add("TimeZone", GetType(String))
                    tblPostcodes.Columns.Add("UTC", GetType(String))
                    tblPostcodes.Columns.Add("DST", GetType(String))
                    tblPostcodes.Columns.Add("Latitude", GetType(String))
                    tblPostcodes.Columns.Add("Longitude", GetType(String))

                    ' In this branch each line is parsed inside its own Try, so a line with fewer
                    ' than nine fields throws on the missing index and is skipped while reading
                    ' continues.
                    Dim oStreamReader As StreamReader = New StreamReader(PostCodeFile)
                    'Iterate through the lines of the zip code file
                    Do
                        Try
                            Dim strLine As String
                            strLine = CStr(oStreamReader.ReadLine)
                            ' ReadLine returns Nothing only at the end of the stream, and that is
                            ' the only exit from this loop.
                            If strLine Is Nothing Then Exit Do

                            Dim dr As DataRow
                            ' Split does a plain split with no quote handling, so fields are taken
                            ' purely by position.
                            Dim LatLongArray() As String = Split(strLine, ",")
                            dr = tblPostcodes.NewRow
                            ' Pads short codes to five characters so they match stored postcodes
                            ' that keep their leading zeros; for example "501" becomes "00501" and
                            ' "2134" becomes "02134", while longer values are left unchanged.
                            If leadingZeros Then
                                dr.Item(0) = LatLongArray(0).PadLeft(5, "0"c)
                            Else
                                dr.Item(0) = LatLongArray(0)
                            End If
                            ' Columns are filled by position in the order the schema above was
                            ' built, and any fields past the ninth are ignored.
                            dr.Item(1) = LatLongArray(1)
                            dr.Item(2) = LatLongArray(2)
                            dr.Item(3) = LatLongArray(3)
                            dr.Item(4) = LatLongArray(4)
                            dr.Item(5) = LatLongArray(5)
                            dr.Item(6) = LatLongArray(6)
                            dr.Item(7) = LatLongArray(7)
                            dr.Item(8) = LatLongArray(8)
                            ' No primary key is set, so duplicate postcodes are all kept, and the
                            ' update methods use the first row Select returns.
                            tblPostcodes.Rows.Add(dr)
                        Catch ex As Exception
                        End Try
                    Loop
                    oStreamReader.Close()
                    oStreamReader.Dispose()
                Else
                    ' The three-column layout has no UTC column; the update methods read UTC
                    ' inside their own Try, so records matched from these files keep their current
                    ' UTC value.
                    tblPostcodes.Columns.Add("PostCode", GetType(String))
                    tblPostcodes.Columns.Add("Latitude", GetType(String))
                    tblPostcodes.Columns.Add("Longitude", GetType(String))
                    Dim oStreamReader As StreamReader = New StreamReader(PostCodeFile)
                    'Iterate through the lines of the zip code file
                    Try
                    ' This loop has no per-line Try: a line with fewer than three fields throws
                    ' out of the loop, the Finally closes the reader, and the exception reaches
                    ' the caller instead of a partly filled table.
                    Do
                        Dim strLine As String
                        strLine = CStr(oStreamReader.ReadLine)
                        If strLine Is Nothing Then Exit Do

                        Dim dr As DataRow
                        Dim LatLongArray() As String = Split(strLine, ";")
                        dr = tblPostcodes.NewRow
                        ' The leadingZeros flag is not applied in this branch, so postcodes are
                        ' stored exactly as written in the file.
                        dr.Item(0) = LatLongArray(0)
                        dr.Item(1) = LatLongArray(1)
                        dr.Item(2) = LatLongArray(2)
                        tblPostcodes.Rows.Add(dr)
                    Loop
                    Finally
                    oStreamReader.Close()
                    oStreamReader.Dispose()
                    End Try
                End If
            Else
                ' This schema matches the nine-column branch so that callers reading Latitude,
                ' Longitude or UTC by name do not hit a missing-column error on a missing file.
                tblPostcodes.Columns.Add("PostCode", GetType(String))
                tblPostcodes.Columns.Add("City", GetType(String))
                tblPostcodes.Columns.Add("County", GetType(String))
                tblPostcodes.Columns.Add("State", GetType(String))
                tblPostcodes.Columns.Add("TimeZone", GetType(String))
                tblPostcodes.Columns.Add("UTC", GetType(String))
                tblPostcodes.Columns.Add("DST", GetType(String))
                tblPostcodes.Columns.Add("Latitude", GetType(String))
                tblPostcodes.Columns.Add("Longitude", GetType(String))
            End If
            Return tblPostcodes
        Catch ex As Exception
            ' Rethrows to the caller; no table is returned when reading fails.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Works in one of two modes picked by the key. A non-empty key geocodes the full address
    ''' through GetGeoCodedDataTable. An empty key looks the postcode up in tblPostcodes. It returns
    ''' True only when the table path changed at least one field, and the Google path always ends at
    ''' the final Return False, so a caller using that path must save the company itself.
    ''' </summary>
    Public Shared Function UpdateCompanygeocode(HostFramework As Act.Framework.ActFramework, company As Act.Framework.Companies.Company, strGoogleAPIKey As String, PostCodeField As Act.Framework.Companies.CompanyFieldDescriptor, latiField As Act.Framework.Companies.CompanyFieldDescriptor, longField As Act.Framework.Companies.CompanyFieldDescriptor, utcField As Act.Framework.Companies.CompanyFieldDescriptor, PostalCodeFileCulture As String, tblPostcodes As System.Data.DataTable, FirstDigits As Boolean) As Boolean
        Try
            ' In VB a key of Nothing compares equal to String.Empty, so Nothing also selects the
            ' table path.
            If strGoogleAPIKey <> String.Empty Then
                Dim fldBus_Street As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_LINE1", HostFramework)
                Dim fldBus_City As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_CITY", HostFramework)
                Dim fldBus_State As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_STATE", HostFramework)
                Dim fldBus_PostalCode As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_POSTALCODE", HostFramework)
                Dim fldBus_Country As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_COUNTRYNAME", HostFramework)

                Dim formattedAddress As String = String.Empty
                ' An empty address only comes back for a Nothing company or a failed read, and in
                ' that case nothing is written.
                formattedAddress = GetCompanyAddress(company, fldBus_Street, fldBus_City, fldBus_State, fldBus_PostalCode, fldBus_Country)
                If formattedAddress <> String.Empty Then
                    Dim googleGeoResult = GetGeoCodedDataTable(strGoogleAPIKey, formattedAddress)
                    If googleGeoResult IsNot Nothing Then
                        ' Only an "OK" status carries coordinates; any other status, such as one
                        ' for no results, writes zeros to all three fields instead.
                        If googleGeoResult.status = "OK" Then
                            ' UTC stays at 0 when the time zone request inside
                            ' GetGeoCodedDataTable failed or returned a non-OK status, because
                            ' that call is best-effort.
                            latiField.SetValue(company, googleGeoResult.Latitude)
                            longField.SetValue(company, googleGeoResult.Longitude)
                            'Lets just check we can put in the time zone
                            utcField.SetValue(company, googleGeoResult.UTC)
                        Else
                            ' Zero acts as the "not geocoded" value, the same one the table path
                            ' writes when a postcode is not found.
                            latiField.SetValue(company, 0D)
                            longField.SetValue(company, 0D)
                            'Lets just check we can put in the time zone
                            utcField.SetValue(company, 0D)
                        End If
                    End If
                End If
            Else
                ' A postcode of Nothing compares equal to String.Empty in VB, so a company with no
                ' postcode is left untouched and the method returns False.
                Dim PostCode As String = CStr(PostCodeField.GetValue(company))
                Dim criteriaString As String = String.Empty
                If Not PostCode = String.Empty Then
                    'Get the geo data
                    Select Case PostalCodeFileCulture
                        ' Keeps only the first three characters; for example "K1A 0B1" becomes
                        ' "K1A", so Canadian files are expected to be keyed on three-character
                        ' prefixes.
                        Case "CA"
                            If PostCode.Length > 3 Then PostCode = PostCode.Substring(0, 3)
                        ' A ten-character ZIP+4 value is cut to its first five characters, for
                        ' example "12345-6789" becomes "12345", and a leading or trailing hyphen
                        ' removes every hyphen, so "-12345" becomes "12345". Other cultures keep
                        ' the postcode unchanged.
                        Case "US"
                            If PostCode.Length = 10 And PostCode.Contains("-") Then PostCode = PostCode.Substring(0, 5)
                            If PostCode.StartsWith("-") Then PostCode = PostCode.Replace("-", "")
                            If PostCode.EndsWith("-") Then PostCode = PostCode.Replace("-", "")
                    End Select

                    Dim intCount As Integer = 0
                    ' Single quotes are doubled so that a postcode containing an apostrophe cannot
                    ' end the string literal early in the DataTable.Select filter.
                    criteriaString = "PostCode = '" & PostCode.ToString.Replace("'", "''") & "'"
                    intCount = tblPostcodes.Select(criteriaString).Length
                    ' When the exact value misses, a space-free retry follows, turning "SW1A 1AA"
                    ' into "SW1A1AA". With FirstDigits set and a space present, the part before
                    ' the first space ("SW1A") is tried last, and its count and criteria replace
                    ' the earlier ones even when the space-free lookup had matched.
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
                            ' Failures in the fallback lookups are swallowed; intCount and
                            ' criteriaString keep whatever the last successful step left in them.
                            Dim xxx As String = ""
                        End Try
                    End If

                    ' The filter is run again for each value read, and the first matching row
                    ' supplies latitude, longitude and UTC; a field is only written when its
                    ' current value differs, so unchanged records report False.
                    If intCount > 0 Then
                        Try
                            ' Despite its name this is a flag, and it becomes the return value
                            ' that tells batch callers whether the company needs saving.
                            Dim intChanges As Boolean = False
                            If latiField.GetValue(company) <> Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Latitude")) Then
                                latiField.SetValue(company, Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Latitude")))
                                intChanges = True
                            End If
                            If longField.GetValue(company) <> Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Longitude")) Then
                                longField.SetValue(company, Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("Longitude")))
                                intChanges = True
                            End If
                            'Lets just check we can put in the time zone
                            Try
                                ' UTC is handled in its own Try so that a table with no UTC
                                ' column, or a value that is not numeric, leaves UTC as it is
                                ' without losing the latitude and longitude changes already made.
                                If utcField.GetValue(company) <> Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("UTC")) Then
                                    utcField.SetValue(company, Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("UTC")))
                                    intChanges = True
                                End If
                            Catch ex As Exception
                            End Try

                            ' Returns True when at least one of the three fields changed.
                            Return intChanges

                        Catch ex As Exception
                            ' After this is logged, the code falls through to the final Return
                            ' False, even if latitude was already written before the failure.
                            LogError.Write(ex, "UpdateContactgeocode")
                        End Try
                    Else
                        ' An unknown postcode zeroes all three fields and returns False, so
                        ' GeocodeUpdateOneCompany does not call Update after these writes.
                        latiField.SetValue(company, 0D)
                        longField.SetValue(company, 0D)
                        'Lets just check we can put in the time zone
                        utcField.SetValue(company, 0D)
                        Return False
                    End If
                End If
            End If
            ' Reached by the Google path, by an empty postcode and by a logged update failure.
            Return False
        Catch ex As Exception
            ' Errors outside the inner handlers are rethrown, and batch callers log them for the
            ' record being processed.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Uses only the postcode table: the branch for a non-empty key is empty, so with a key nothing
    ''' is written and False is returned. Any of the six coordinate descriptors and the UTC
    ''' descriptor may be Nothing and is then skipped. It returns True whenever a row matched, even
    ''' if no value changed, so GeocodeUpdateOneContact saves every matched contact.
    ''' </summary>
    Public Shared Function UpdateContactgeocode(HostFramework As Act.Framework.ActFramework, contact As Act.Framework.Contacts.Contact, strGoogleAPIKey As String, PostCodeField As Act.Framework.Contacts.ContactFieldDescriptor, fldContactLatitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactLongitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactActLatitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactActLongitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactBusLatitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactBusLongitude As Act.Framework.Contacts.ContactFieldDescriptor, utcField As Act.Framework.Contacts.ContactFieldDescriptor, PostalCodeFileCulture As String, tblPostcodes As System.Data.DataTable, ByVal FirstDigits As Boolean) As Boolean
        Try
            Dim PostCode As String = CStr(PostCodeField.GetValue(contact))

            If PostCode IsNot Nothing Then
                ' Postcodes shorter than five characters return False before any lookup or
                ' normalisation, so a stored "K1A" or "501" is never matched, although the CA rule
                ' below still shortens longer codes to three.
                If PostCode.Length < 5 Then Return False
            End If

            ' A postcode of Nothing passes the length check above and then compares equal to
            ' String.Empty below, so it falls through to Return False.
            If strGoogleAPIKey <> String.Empty Then

            Else

                Dim criteriaString As String = String.Empty
                If Not PostCode = String.Empty Then
                    'Get the geo data

                    Select Case PostalCodeFileCulture
                        ' This is the same culture-specific normalisation as in
                        ' UpdateCompanygeocode, and it must stay in step with how each postcode
                        ' file is keyed.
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
                    ' These fallbacks behave as in UpdateCompanygeocode: first a space-free retry,
                    ' then, with FirstDigits, the text before the first space, whose result
                    ' replaces the earlier ones.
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

                    ' The same row's Latitude and Longitude are copied into all three coordinate
                    ' pairs, the plain, Act and business ones, and each write happens only when
                    ' the stored value differs.
                    If intCount > 0 Then
                        Try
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
                                ' UTC is kept in its own Try so that three-column tables, which
                                ' have no UTC column, still let the coordinate updates count as a
                                ' match.
                                If utcField IsNot Nothing Then
                                    If utcField.GetValue(contact) <> Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("UTC")) Then
                                        utcField.SetValue(contact, Convert.ToDecimal(tblPostcodes.Select(criteriaString)(0).Item("UTC")))
                                    End If
                                End If
                            Catch ex As Exception
                            End Try

                            ' Returns True for any matched postcode, whether or not a value
                            ' actually changed.
                            Return True
                        Catch ex As Exception
                            ' After this is logged the method returns False, even though some
                            ' coordinate fields may already have been written.
                            LogError.Write(ex, "UpdateContactgeocode")
                        End Try
                    Else
                        ' Only the descriptors that were supplied are zeroed; the False return
                        ' means the batch loop does not call Update for this contact.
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
            ' Reached when a key was given, the postcode was empty, or an update error was logged.
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Makes up to two blocking web requests through XmlDocument.Load: a geocode lookup for the
    ''' escaped address and, on success, a time zone lookup for the returned point. Failures of the
    ''' first request are rethrown, while failures of the second are ignored.
    ''' </summary>
    Public Shared Function GetGeoCodedDataTable(GooglaAPIKey As String, addr As String) As GoogleGeoResponse
        Try
            Dim xd As XmlDocument = New XmlDocument
            ' addr is placed into the URL as given. GetContactAddress and GetCompanyAddress
            ' percent-escape each field.
            xd.Load("https://maps.googleapis.com/maps/api/geocode/xml?address=" + addr + "&key=" + GooglaAPIKey)
            ' The first status node decides the outcome; only "OK" responses are parsed for
            ' coordinates.
            If xd.SelectNodes("/GeocodeResponse/status")(0).InnerText = "OK" Then
                ' Only the first result is used, and the latitude and longitude are parsed with
                ' the invariant culture so the "." decimal point works under any local settings,
                ' then converted to Decimal by the constructor parameters.
                Dim gcr As GoogleGeoResponse = New GoogleGeoResponse(
                    xd.SelectNodes("/GeocodeResponse/status")(0).InnerText,
                    Convert.ToDouble(xd.SelectNodes("/GeocodeResponse/result/geometry/location/lat")(0).InnerText, System.Globalization.CultureInfo.InvariantCulture),
                    Convert.ToDouble(xd.SelectNodes("/GeocodeResponse/result/geometry/location/lng")(0).InnerText, System.Globalization.CultureInfo.InvariantCulture),
                    xd.SelectNodes("/GeocodeResponse/result/formatted_address")(0).InnerText
                )
                ' The time zone request is best-effort: any failure leaves UTC at its default of 0
                ' and still returns the coordinates.
                Try
                    Dim xx As XmlDocument = New XmlDocument
                    ' Coordinates are written with the invariant culture so the location reads,
                    ' for example, "51.5,-0.12" rather than using local decimal commas; the
                    ' timestamp is the current moment in whole seconds from ToTimestamp.
                    Dim xq As String = "https://maps.googleapis.com/maps/api/timezone/xml?location=" & gcr.Latitude.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & gcr.Longitude.ToString(System.Globalization.CultureInfo.InvariantCulture) & "&timestamp=" & ToTimestamp(Date.Now).ToString & "&key=" + GooglaAPIKey
                    xx.Load(xq)
                    If xx.SelectNodes("/TimeZoneResponse/status")(0).InnerText = "OK" Then
                        ' raw_offset is in seconds, and dividing by 3600 gives hours: 19800
                        ' becomes 5.5 and -18000 becomes -5.
                        gcr.UTC = Convert.ToDouble(xx.SelectNodes("/TimeZoneResponse/raw_offset")(0).InnerText, System.Globalization.CultureInfo.InvariantCulture) / 60 / 60
                    End If
                Catch ex As Exception
                    Dim xxx As String = ""
                End Try
                Return gcr
            Else
                ' A non-OK status returns an object carrying only the status, with zero
                ' coordinates, which UpdateCompanygeocode turns into zero field values.
                Return New GoogleGeoResponse(xd.SelectNodes("/GeocodeResponse/status")(0).InnerText)
            End If
        Catch
            ' A bare Throw passes the original exception, with its stack trace, on to the caller.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Carries the result of one geocoding call; status holds the raw service status text, and
    ''' callers compare it with "OK" before trusting the coordinates.
    ''' </summary>
    Public Class GoogleGeoResponse
        Public Property Latitude As Decimal
        Public Property Longitude As Decimal
        Public Property FormattedAddress As String
        Public Property UTC As Decimal
        Public Property status As String

        Public Sub New()

        End Sub

        Public Sub New(status As String)
            Me.status = status
        End Sub

        ''' <summary>
        ''' Sets everything except UTC, which stays 0 until GetGeoCodedDataTable fills it from the
        ''' time zone service.
        ''' </summary>
        Public Sub New(status As String, lat As Decimal, lon As Decimal, addr As String)
            Me.status = status
            Latitude = lat
            Longitude = lon
            FormattedAddress = addr
        End Sub

        Public Sub New(status As String, lat As Decimal, lon As Decimal, addr As String, UTC As Decimal)
            Me.status = status
            Latitude = lat
            Longitude = lon
            FormattedAddress = addr
            Me.UTC = UTC
        End Sub
    End Class

    ''' <summary>
    ''' Returns whole seconds between the given moment, converted to UTC, and the fixed origin built
    ''' below, rounded down; a moment 90.7 seconds after the origin gives 90.
    ''' </summary>
    Public Shared Function ToTimestamp([date] As Date) As Double
        Dim origin As New System.DateTime(1970, 1, 1, 0, 0, 0, 0)
        ' ToUniversalTime treats an unspecified or local date as local time, so Date.Now yields
        ' the true UTC offset from the origin.
        Dim diff As System.TimeSpan = [date].ToUniversalTime - origin
        Return Math.Floor(diff.TotalSeconds)
    End Function

    ''' <summary>
    ''' Checks both the contact and the company geocoding fields, offers to create them if either
    ''' set is missing, and then always runs GeocodeUpdateALL. On an exception it logs and returns
    ''' the default False.
    ''' </summary>
    Public Shared Function GeocodeAddFields(HostFramework As Act.Framework.ActFramework, contactList As Act.Framework.Contacts.ContactList, PostalCodeFileCulture As String, useCurrentlookup As Boolean) As Boolean
        Try
            Dim boolFieldsExist As Boolean = False

            boolFieldsExist = ACTData.IsGeocodingFieldsInstalledContact(HostFramework, False)
            ' And evaluates both sides, so the company check always runs even when the contact
            ' check has already failed.
            boolFieldsExist = boolFieldsExist And ACTData.IsGeocodingFieldsInstalledCompany(HostFramework, False)

            If Not boolFieldsExist Then
                ' No is the default button, so pressing Enter skips creating the fields.
                If MessageBox.Show("Fields need to be added to the Contact and Company table for the radius mapping features. You can remove these fields at any time." & vbCr & vbCr & "Add fields now?", "Radius Mapping", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    ' These are the same checks as above, now called with True once the user
                    ' agrees.
                    ACTData.IsGeocodingFieldsInstalledContact(HostFramework, True)
                    ACTData.IsGeocodingFieldsInstalledCompany(HostFramework, True)
                End If
            End If

            ' This runs whether or not the user agreed; GeocodeUpdateALL checks the contact fields
            ' again and does nothing if they are still missing.
            Return GeocodeUpdateALL(HostFramework, contactList, PostalCodeFileCulture, useCurrentlookup)
        Catch ex As Exception
            LogError.Write(ex, "GeocodeAddFields")
        End Try
    End Function

    ''' <summary>
    ''' Geocodes contacts only. It returns True when every file was processed, False when the user
    ''' stopped at Escape, and the default False when the fields or descriptors are missing or an
    ''' error was logged.
    ''' </summary>
    Public Shared Function GeocodeUpdateALL(HostFramework As Act.Framework.ActFramework, contactList As Act.Framework.Contacts.ContactList, PostalCodeFileCulture As String, useCurrentlookup As Boolean) As Boolean
        Try

            If ACTData.IsGeocodingFieldsInstalledContact(HostFramework, False) Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Windows.Forms.Application.DoEvents()
                Dim oProgressBarDual As New Gallanex.Common.Utilities.frmProgressBarDual
                oProgressBarDual = New Gallanex.Common.Utilities.frmProgressBarDual
                Dim DirInfo As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\GeoCodes\")
                ' The outer bar counts one step per .csv file plus one; GeocodeUpdateOneContact
                ' steps it once for each file it handles, .cvo files included.
                oProgressBarDual.ProgressBar1.Maximum = DirInfo.GetFiles("*.csv").Length + 1
                oProgressBarDual.Text = "Geocoding (Press 'Escape' key to stop)"
                oProgressBarDual.lblTop.Text = "Contacts"
                oProgressBarDual.lblBottom.Text = ""
                oProgressBarDual.ProgressBar1.Value = 0
                oProgressBarDual.TopMost = True
                oProgressBarDual.Show()
                ' The Finally closes the progress form on every exit path, including exceptions
                ' and the early return when descriptors are missing.
                Try
                oProgressBarDual.Invalidate()
                Windows.Forms.Application.DoEvents()

                ' The descriptors are held as Object and passed to typed parameters through late
                ' binding; the Act, business and UTC ones may be Nothing.
                Dim fldContactLatitude As Object = Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
                Dim fldContactLongitude As Object = Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
                Dim fldContactActLatitude As Object = Contacts.GetContactFieldDescriptorByANY("Act Latitude", HostFramework)
                Dim fldContactActLongitude As Object = Contacts.GetContactFieldDescriptorByANY("Act Longitude", HostFramework)
                Dim fldContactBusLatitude As Object = Contacts.GetContactFieldDescriptorByANY("BusinessLatitude", HostFramework)
                Dim fldContactBusLongitude As Object = Contacts.GetContactFieldDescriptorByANY("BusinessLongitude", HostFramework)
                Dim utcField As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("UniversalTimeCoordinate", HostFramework)

                ' Only plain latitude, longitude and UTC are required; the other pairs are skipped
                ' individually inside UpdateContactgeocode when Nothing.
                If Not fldContactLatitude Is Nothing And Not fldContactLongitude Is Nothing And Not utcField Is Nothing Then
                    Dim cContactList As Act.Framework.Contacts.ContactList = contactList
                    Dim colLatLngFieldContact As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(fldContactLatitude)
                    Dim colLngLatFieldContact As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(fldContactLongitude)

                    'Make sure not to change the existing lookup/list
                    If colLngLatFieldContact Is Nothing Then
                        cContactList = contactList
                    Else
                        ' When the current lookup is not kept, a new lookup is run for contacts
                        ' whose longitude is not empty and replaces the active lookup, and its
                        ' contacts become the list to process.
                        If useCurrentlookup = True Then
                            cContactList = contactList
                        Else
                            Dim criteriaContact() = New Act.Framework.Lookups.Criteria(0) {}
                            criteriaContact(0) = New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, colLngLatFieldContact, Act.Framework.Lookups.OperatorEnum.IsNotEmpty, Act.Framework.Lookups.ValueEnum.NA)
                            Dim lookupContact As Act.Framework.Lookups.ContactLookup = HostFramework.Lookups.LookupContactsReplace(criteriaContact, True, True)
                            cContactList = lookupContact.GetContacts(Nothing)
                        End If
                    End If

                    ' Every file matches against the business postal code, found by its column
                    ' name.
                    Dim fldContactPostCode As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("BUSINESS_POSTALCODE", HostFramework)

                    Dim StopOndgeocoding As Boolean = False

                    Dim DirInfo2 As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\GeoCodes\")
                    ' Every file is a full pass over the same list: .csv files run first with
                    ' FirstDigits off, then .cvo files with it on, so a contact matched in several
                    ' files is saved once for each match and keeps the values written last.
                    For Each infofile As System.IO.FileInfo In DirInfo2.GetFiles("*.csv")
                        StopOndgeocoding = GeocodeUpdateOneContact(HostFramework, infofile.Name, cContactList, fldContactPostCode, False, fldContactLatitude, fldContactLongitude, fldContactActLatitude, fldContactActLongitude, fldContactBusLatitude, fldContactBusLongitude, utcField, PostalCodeFileCulture, oProgressBarDual)
                        ' A True result means the user confirmed the stop, and no further files
                        ' are processed, including the .cvo pass.
                        If StopOndgeocoding Then Exit For
                    Next
                    If StopOndgeocoding = False Then
                        For Each infofile As System.IO.FileInfo In DirInfo2.GetFiles("*.cvo")
                            StopOndgeocoding = GeocodeUpdateOneContact(HostFramework, infofile.Name, cContactList, fldContactPostCode, True, fldContactLatitude, fldContactLongitude, fldContactActLatitude, fldContactActLongitude, fldContactBusLatitude, fldContactBusLongitude, utcField, PostalCodeFileCulture, oProgressBarDual)
                            If StopOndgeocoding Then Exit For
                        Next
                    End If
                    ' Setting the form to Nothing makes the Finally below skip a second Close.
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
            ' Errors are logged and the function returns its default False.
            LogError.Write(ex, "btnGeocodeUpdateALL_Click")
        End Try
    End Function

    ''' <summary>
    ''' Loads one postcode file and runs UpdateContactgeocode for every contact in the list, saving
    ''' those it reports as matched. It returns True only when the user confirms a stop at Escape;
    ''' otherwise, including after a logged error, it returns the default False so the caller moves
    ''' on to the next file.
    ''' </summary>
    Public Shared Function GeocodeUpdateOneContact(HostFramework As Act.Framework.ActFramework, filename As String, cContactList As Act.Framework.Contacts.ContactList, PostCodeField As Act.Framework.Contacts.ContactFieldDescriptor, FirstDigits As Boolean, fldContactLatitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactLongitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactActLatitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactActLongitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactBusLatitude As Act.Framework.Contacts.ContactFieldDescriptor, fldContactBusLongitude As Act.Framework.Contacts.ContactFieldDescriptor, utcField As Act.Framework.Contacts.ContactFieldDescriptor, PostalCodeFileCulture As String, oProgressBarDual As Gallanex.Common.Utilities.frmProgressBarDual) As Boolean
        Try
            Dim tblPostcodes As System.Data.DataTable = Nothing
            ' This advances the outer per-file bar; the inner bar is reset here and then counts
            ' contacts.
            oProgressBarDual.ProgressBar1.PerformStep()
            oProgressBarDual.lblTop.Text = "Loading " & filename
            oProgressBarDual.lblBottom.Text = " "
            oProgressBarDual.ProgressBar2.Value = 0
            oProgressBarDual.Show()
            oProgressBarDual.Refresh()
            Windows.Forms.Application.DoEvents()

            Dim leadingZeros As Boolean = False
            ' Only files whose name contains this text have their postcodes padded to five
            ' characters when read.
            If filename.Contains("US_UnitedStateAmerica_Postcodes") Then leadingZeros = True

            ' A read failure is caught by the outer handler, so this file is skipped with a log
            ' entry and the caller carries on with the next one.
            tblPostcodes = ReadGeoCodesIntoTable(filename, leadingZeros)

            oProgressBarDual.lblTop.Text = "Updating " & filename
            oProgressBarDual.Show()
            oProgressBarDual.Refresh()
            Windows.Forms.Application.DoEvents()

            If tblPostcodes IsNot Nothing Then
                Dim criteriaString As String = String.Empty
                oProgressBarDual.lblTop.Text = filename
                ' The inner bar starts at 1 with a maximum of count plus one and steps once per
                ' contact, so it fills as the last contact is reached.
                oProgressBarDual.ProgressBar2.Maximum = cContactList.Count + 1
                oProgressBarDual.ProgressBar2.Value = 1
                oProgressBarDual.Show()
                oProgressBarDual.Refresh()
                System.Windows.Forms.Application.DoEvents()
                Dim processedCount As Integer = 0
                Dim countChanged As Integer = 0
                Dim arrTimestamp As New ArrayList
                For Each person As Act.Framework.Contacts.Contact In cContactList
                    ' Escape is checked before each contact. Confirming stops this file and all
                    ' later ones, while declining clears the flag and continues.
                    If oProgressBarDual.EscapeKeyPressed Then
                        If MessageBox.Show("Stop populating Geocode values?", "Geocode", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            ' Assigning to the function name sets the return value that Exit
                            ' Function then returns.
                            GeocodeUpdateOneContact = True
                            Exit Function
                        Else
                            oProgressBarDual.EscapeKeyPressed = False
                        End If
                    End If
                    ' The label shows how many contacts were finished before this one, starting at
                    ' 0.
                    oProgressBarDual.lblBottom.Text = processedCount.ToString("n0") & " of " & cContactList.Count.ToString("n0")
                    oProgressBarDual.ProgressBar2.PerformStep()
                    oProgressBarDual.Show()
                    oProgressBarDual.Refresh()
                    Windows.Forms.Application.DoEvents()
                    Try
                        ' An empty key forces the table path, and Update is called only when a
                        ' postcode matched.
                        If UpdateContactgeocode(HostFramework, person, String.Empty, PostCodeField, fldContactLatitude, fldContactLongitude, fldContactActLatitude, fldContactActLongitude, fldContactBusLatitude, fldContactBusLongitude, utcField, PostalCodeFileCulture, tblPostcodes, FirstDigits) Then
                            person.Update()
                            countChanged += 1
                        End If

                    Catch ex As Exception
                        ' One contact's failure is logged with its name and does not stop the rest
                        ' of the list.
                        LogError.Write(ex, "UpdateContactgeocode:" & person.FullName)
                    End Try
                    processedCount += 1
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "UpdateContactgeocode")
        End Try

    End Function

    ''' <summary>
    ''' This is the company counterpart of GeocodeUpdateOneContact. Note that longitude comes before
    ''' latitude in this signature; they are passed on to UpdateCompanygeocode in its latitude,
    ''' longitude order, so callers must keep that order.
    ''' </summary>
    Public Shared Function GeocodeUpdateOneCompany(HostFramework As Act.Framework.ActFramework, filename As String, cCompanytList As Act.Framework.Companies.CompanyList, PostCodeFieldCompany As Act.Framework.Companies.CompanyFieldDescriptor, FirstDigits As Boolean, longFieldCOmpany As Act.Framework.Companies.CompanyFieldDescriptor, latiFieldCompany As Act.Framework.Companies.CompanyFieldDescriptor, utcFieldCompany As Act.Framework.Companies.CompanyFieldDescriptor, PostalCodeFileCulture As String, oProgressBarDual As Gallanex.Common.Utilities.frmProgressBarDual) As Boolean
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
            If filename.Contains("US_UnitedStateAmerica_Postcodes") Then leadingZeros = True

            ' Like the contact version, a read failure here is logged by the outer handler and the
            ' function returns False, so the file is skipped.
            tblPostcodes = ReadGeoCodesIntoTable(filename, leadingZeros)

            oProgressBarDual.lblTop.Text = "Updating " & filename
            oProgressBarDual.Show()
            oProgressBarDual.Refresh()
            Windows.Forms.Application.DoEvents()

            If tblPostcodes IsNot Nothing Then
                Dim criteriaString As String = String.Empty
                oProgressBarDual.lblTop.Text = filename
                oProgressBarDual.ProgressBar2.Maximum = cCompanytList.Count + 1
                oProgressBarDual.ProgressBar2.Value = 1
                oProgressBarDual.Show()
                oProgressBarDual.Refresh()
                System.Windows.Forms.Application.DoEvents()

                Dim processedCount As Integer = 0
                Dim countChanged As Integer = 0
                Dim arrTimestamp As New ArrayList
                For Each Company As Act.Framework.Companies.Company In cCompanytList
                    ' Behaves like the contact loop: a confirmed Escape returns True, and
                    ' declining resets the flag and carries on.
                    If oProgressBarDual.EscapeKeyPressed Then
                        If MessageBox.Show("Stop populating Geocode values?", "Geocode", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            GeocodeUpdateOneCompany = True
                            Exit Function
                        Else
                            oProgressBarDual.EscapeKeyPressed = False
                        End If
                    End If
                    oProgressBarDual.lblBottom.Text = processedCount.ToString("n0") & " of " & cCompanytList.Count.ToString("n0")
                    oProgressBarDual.ProgressBar2.PerformStep()
                    oProgressBarDual.Show()
                    oProgressBarDual.Refresh()
                    Windows.Forms.Application.DoEvents()
                    Try
                        ' UpdateCompanygeocode returns True only when a value changed, so only
                        ' changed companies are saved.
                        If UpdateCompanygeocode(HostFramework, Company, String.Empty, PostCodeFieldCompany, latiFieldCompany, longFieldCOmpany, utcFieldCompany, PostalCodeFileCulture, tblPostcodes, FirstDigits) Then
                            Company.Update()
                            countChanged += 1
                        End If

                    Catch ex As Exception
                        ' The failure is logged with the company name, and processing continues
                        ' with the next company.
                        LogError.Write(ex, "UpdateCompanygeocode:" & Company.Name)
                    End Try
                    processedCount += 1
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "GeocodeUpdateOneCompany")
        End Try

    End Function

#End Region


End Class
