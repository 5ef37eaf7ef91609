' Fills latitude, longitude and UTC-offset fields on contacts and companies. The values come
' either from Google geocoding and time-zone web requests, when an API key is given, or from
' postcode tables loaded from files in the plug-in's GeoCodes folder. The address builders read
' five business-address fields and join their escaped parts, and the update routines choose the
' web or the table path for each record. ReadGeoCodesIntoTable turns one file into a DataTable
' keyed by its PostCode column. GeocodeUpdateALL builds the contact list and a progress form, then
' hands each file in turn to GeocodeUpdateOneContact, which steps that same form, so the per-file
' routines must receive a form that is already open.
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Lookups
Imports Act.Shared.Collections
Imports Act.Shared
Imports System.Windows.Forms
Imports Gallanex.Common.DocEngine.DocEngineMod

Partial Public Class GeoCode
    ''' <summary>
    ''' Resolves the five address field descriptors by their table-qualified names on every call,
    ''' reads them from the contact and returns the escaped address. A null contact gives empty
    ''' text. If any descriptor is Nothing, its GetValue call throws, and the Catch logs the error
    ''' and also returns empty text.
    ''' </summary>
    Public Shared Function GetContactAddress(Contact As Contact, HostFramework As ActFramework) As String
        Try
            If Contact Is Nothing Then Return String.Empty
            Dim Street As String = String.Empty
            Dim City As String = String.Empty
            Dim State As String = String.Empty
            Dim PostalCode As String = String.Empty
            Dim Country As String = String.Empty
            Dim fldStreet As ContactFieldDescriptor
            Dim fldCIty As ContactFieldDescriptor
            Dim fldState As ContactFieldDescriptor
            Dim fldSPostCode As ContactFieldDescriptor
            Dim fldCountry As ContactFieldDescriptor
            Dim fldIsUser As ContactFieldDescriptor
            ' These lookups run on every call. A caller that handles many contacts can resolve the
            ' descriptors once and use the overload that takes them as arguments.
            fldStreet = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_LINE1", HostFramework)
            fldCIty = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_CITY", HostFramework)
            fldState = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_STATE", HostFramework)
            fldSPostCode = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_POSTALCODE", HostFramework)
            fldCountry = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_COUNTRYNAME", HostFramework)
            fldIsUser = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.ISUSER", HostFramework)

            ' CType to String yields Nothing for a null value. The checks below turn Nothing into
            ' empty text, so EncodeAddressPart never receives Nothing.
            Street = CType(fldStreet.GetValue(Contact), String)
            City = CType(fldCIty.GetValue(Contact), String)
            State = CType(fldState.GetValue(Contact), String)
            PostalCode = CType(fldSPostCode.GetValue(Contact), String)
            Country = CType(fldCountry.GetValue(Contact), String)
            Dim IsUser As Boolean = True

            If Street Is Nothing Then Street = String.Empty
            If City Is Nothing Then City = String.Empty
            If State Is Nothing Then State = String.Empty
            If PostalCode Is Nothing Then PostalCode = String.Empty
            If Country Is Nothing Then Country = String.Empty

            ' Each field is percent-escaped so the value survives in a query string, with
            ' spaces written as "+". The street is followed by two commas. Example: "1
            ' High St #4", "Leeds", "", "AB1 2CD", "UK" gives
            ' "1+High+St+%234,,Leeds,,AB1+2CD,UK".
            Return EncodeAddressPart(Street) & ",," &
                   EncodeAddressPart(City) & "," &
                   EncodeAddressPart(State) & "," &
                   EncodeAddressPart(PostalCode) & "," &
                   EncodeAddressPart(Country)
        Catch ex As Exception
            ' A contact with every field blank still yields ",,,,," (five commas). An empty result
            ' therefore means only a null contact or a logged exception.
            Call Gallanex.Common.Utilities.LogError.Write(ex, "GetContactAddress")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Gives the same output as the overload above but uses descriptors supplied by the caller.
    ''' UpdateContactgeocode resolves the descriptors itself and calls this form. Each descriptor
    ''' must be non-null; a null one throws inside the Try, is logged, and gives empty text.
    ''' </summary>
    Public Shared Function GetContactAddress(Contact As Contact, fldStreet As ContactFieldDescriptor, fldCIty As ContactFieldDescriptor, fldState As ContactFieldDescriptor, fldSPostCode As ContactFieldDescriptor, fldCountry As ContactFieldDescriptor) As String
        Try
            If Contact Is Nothing Then Return String.Empty
            Dim Street As String
            Dim City As String
            Dim State As String
            Dim PostalCode As String
            Dim Country As String
            Street = CType(fldStreet.GetValue(Contact), String)
            City = CType(fldCIty.GetValue(Contact), String)
            State = CType(fldState.GetValue(Contact), String)
            PostalCode = CType(fldSPostCode.GetValue(Contact), String)
            Country = CType(fldCountry.GetValue(Contact), String)
            Dim IsUser As Boolean = True

            If Street Is Nothing Then Street = String.Empty
            If City Is Nothing Then City = String.Empty
            If State Is Nothing Then State = String.Empty
            If PostalCode Is Nothing Then PostalCode = String.Empty
            If Country Is Nothing Then Country = String.Empty

            Return EncodeAddressPart(Street) & ",," &
                   EncodeAddressPart(City) & "," &
                   EncodeAddressPart(State) & "," &
                   EncodeAddressPart(PostalCode) & "," &
                   EncodeAddressPart(Country)
        Catch ex As Exception
            Call Gallanex.Common.Utilities.LogError.Write(ex, "GetContactAddress")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Uri.EscapeDataString percent-encodes every reserved character, so a comma inside a part
    ''' cannot be confused with the separators the callers add. Each "%20" is then swapped for "+".
    ''' Example: "Main St, Unit 2" becomes "Main+St%2C+Unit+2".
    ''' </summary>
    Private Shared Function EncodeAddressPart(Part As String) As String
        Return System.Uri.EscapeDataString(Part).Replace("%20", "+")
    End Function

    ''' <summary>
    ''' Company counterpart of the first GetContactAddress. It uses the company business-address
    ''' fields and the same layout, and it logs failures under its own name.
    ''' </summary>
    Public Shared Function GetCompanyAddress(Company As Company, HostFramework As ActFramework) As String
        Try
            If Company Is Nothing Then Return String.Empty
            Dim Street As String = String.Empty
            Dim City As String = String.Empty
            Dim State As String = String.Empty
            Dim PostalCode As String = String.Empty
            Dim Country As String = String.Empty
            Dim fldStreet As CompanyFieldDescriptor
            Dim fldCIty As CompanyFieldDescriptor
            Dim fldState As CompanyFieldDescriptor
            Dim fldSPostCode As CompanyFieldDescriptor
            Dim fldCountry As CompanyFieldDescriptor
            Dim fldIsUser As CompanyFieldDescriptor
            ' Resolved on every call. For repeated use, the overload that takes descriptors avoids
            ' these lookups.
            fldStreet = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_LINE1", HostFramework)
            fldCIty = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_CITY", HostFramework)
            fldState = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_STATE", HostFramework)
            fldSPostCode = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_POSTALCODE", HostFramework)
            fldCountry = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_COUNTRYNAME", HostFramework)
            fldIsUser = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.ISUSER", HostFramework)

            Street = CType(fldStreet.GetValue(Company), String)
            City = CType(fldCIty.GetValue(Company), String)
            State = CType(fldState.GetValue(Company), String)
            PostalCode = CType(fldSPostCode.GetValue(Company), String)
            Country = CType(fldCountry.GetValue(Company), String)
            Dim IsUser As Boolean = True

            If Street Is Nothing Then Street = String.Empty
            If City Is Nothing Then City = String.Empty
            If State Is Nothing Then State = String.Empty
            If PostalCode Is Nothing Then PostalCode = String.Empty
            If Country Is Nothing Then Country = String.Empty

            Return EncodeAddressPart(Street) & ",," &
                   EncodeAddressPart(City) & "," &
                   EncodeAddressPart(State) & "," &
                   EncodeAddressPart(PostalCode) & "," &
                   EncodeAddressPart(Country)
        Catch ex As Exception
            ' Logged errors fall through to the empty-string return. A company with blank fields
            ' instead yields ",,,,,".
            Call Gallanex.Common.Utilities.LogError.Write(ex, "GetCompanyAddress")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Overload used by UpdateCompanygeocode with descriptors it has already resolved. Null company
    ''' gives empty text, and a null descriptor is caught, logged and gives empty text.
    ''' </summary>
    Public Shared Function GetCompanyAddress(Company As Company, fldStreet As CompanyFieldDescriptor, fldCIty As CompanyFieldDescriptor, fldState As CompanyFieldDescriptor, fldSPostCode As CompanyFieldDescriptor, fldCountry As CompanyFieldDescriptor) As String
        Try
            If Company Is Nothing Then Return String.Empty
            Dim Street As String
            Dim City As String
            Dim State As String
            Dim PostalCode As String
            Dim Country As String

            Street = CType(fldStreet.GetValue(Company), String)
            City = CType(fldCIty.GetValue(Company), String)
            State = CType(fldState.GetValue(Company), String)
            PostalCode = CType(fldSPostCode.GetValue(Company), String)
            Country = CType(fldCountry.GetValue(Company), String)
            Dim IsUser As Boolean = True

            If Street Is Nothing Then Street = String.Empty
            If City Is Nothing Then City = String.Empty
            If State Is Nothing Then State = String.Empty
            If PostalCode Is Nothing Then PostalCode = String.Empty
            If Country Is Nothing Then Country = String.Empty

            Return EncodeAddressPart(Street) & ",," &
        EncodeAddressPart(City) & "," &
        EncodeAddressPart(State) & "," &
        EncodeAddressPart(PostalCode) & "," &
        EncodeAddressPart(Country)
        Catch ex As Exception
            Call Gallanex.Common.Utilities.LogError.Write(ex, "GetCompanyAddress")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Resolves the file name against the GeoCodes folder under the start-up path and returns a
    ''' table named "Postcodes". If the path contains "POSTCODES" in any letter case, the file is
    ''' read as nine comma-separated fields; otherwise it is read as three semicolon-separated
    ''' fields. A missing file still returns a table with the nine-column layout and no rows, so
    ''' callers get an empty lookup rather than Nothing. Other errors are rethrown.
    ''' </summary>
    Public Shared Function ReadGeoCodesIntoTable(PostaCodeFileName As String, leadingZeros As Boolean) As DataTable
        Try
            Dim Finename As String = String.Format("{0}\Plugins\Gallanex Computing\GeoCodes\{1}", Application.StartupPath, PostaCodeFileName)
            Dim NewTable As New DataTable("Postcodes")
            If IO.File.Exists(Finename) Then
                ' Both sides are upper-cased, so the test ignores case. It runs on the full path,
                ' not only on the file name.
                If Finename.ToUpper.Contains("PostCodes".ToUpper) Then
                    ' Every column is text. The update routines convert Latitude, Longitude and
                    ' UTC with Convert.ToDecimal when they read a row.
                    NewTable.Columns.Add("PostCode", GetType(String))
                    NewTable.Columns.Add("City", GetType(String))
                    NewTable.Columns.Add("County", GetType(String))
                    NewTable.Columns.Add("State", GetType(String))
                    NewTable.Columns.Add("TimeZone", GetType(String))
                    NewTable.Columns.Add("UTC", GetType(String))
                    NewTable.Columns.Add("DST", GetType(String))
                    NewTable.Columns.Add("Latitude", GetType(String))
                    NewTable.Columns.Add("Longitude", GetType(String))

                    Dim strmRdr As New IO.StreamReader(Finename)
                    Dim DataLine As String
                    Dim fldStrings() As String
                    ' Each line is parsed inside its own Try. A line with fewer than nine fields,
                    ' or one that fails in any other way, is skipped and reading goes on. Only a
                    ' Nothing from ReadLine ends the loop.
                    Do
                        Try
                            DataLine = strmRdr.ReadLine
                            If DataLine Is Nothing Then Exit Do
                            fldStrings = Split(DataLine, ",")
                            Dim NewRow As DataRow = NewTable.NewRow()
                            ' PadLeft pads to a total width of five, so "501" becomes "00501" and
                            ' "12345" stays as it is. This lets file keys match five-digit codes
                            ' that kept their leading zeros.
                            If leadingZeros Then
                                NewRow(0) = CType(fldStrings(0).PadLeft(5, "0"c), String)
                            Else
                                NewRow(0) = CType(fldStrings(0), String)
                            End If

                            NewRow(1) = CType(fldStrings(1), String)
                            NewRow(2) = CType(fldStrings(2), String)
                            NewRow(3) = CType(fldStrings(3), String)
                            NewRow(4) = CType(fldStrings(4), String)
                            NewRow(5) = CType(fldStrings(5), String)
                            NewRow(6) = CType(fldStrings(6), String)
                            NewRow(7) = CType(fldStrings(7), String)
                            NewRow(8) = CType(fldStrings(8), String)
                            NewTable.Rows.Add(NewRow)
                        Catch ex As Exception
                        End Try
                    Loop
                    ' The reader is closed here after the loop and not in a Finally. An exception
                    ' escaping the loop would skip this step.
                    strmRdr.Close()
                    strmRdr.Dispose()
                Else
                    ' Three-column layout: postcode, latitude and longitude separated by
                    ' semicolons. This table has no UTC column.
                    NewTable.Columns.Add("PostCode", GetType(String))
                    NewTable.Columns.Add("Latitude", GetType(String))
                    NewTable.Columns.Add("Longitude", GetType(String))
                    Dim strmRdr As New IO.StreamReader(Finename)
                    Dim DataLine As String
                    Dim fldStrings() As String
                    ' Unlike the nine-field branch, a malformed line here is not caught per line.
                    ' The exception leaves the loop, the Finally closes the reader, and the outer
                    ' Catch rethrows, so the whole file fails to load.
                    Try
                    Do
                        DataLine = strmRdr.ReadLine
                        If DataLine Is Nothing Then Exit Do
                        fldStrings = Split(DataLine, ";")
                        Dim NewRow As DataRow = NewTable.NewRow()
                        NewRow(0) = CType(fldStrings(0), String)
                        NewRow(1) = CType(fldStrings(1), String)
                        NewRow(2) = CType(fldStrings(2), String)
                        NewTable.Rows.Add(NewRow)
                    Loop
                    Finally
                    strmRdr.Close()
                    strmRdr.Dispose()
                    End Try
                End If
            Else
                ' With no file, the table gets the nine-column schema. Lookups on its PostCode
                ' column then run and simply find nothing.
                NewTable.Columns.Add("PostCode", GetType(String))
                NewTable.Columns.Add("City", GetType(String))
                NewTable.Columns.Add("County", GetType(String))
                NewTable.Columns.Add("State", GetType(String))
                NewTable.Columns.Add("TimeZone", GetType(String))
                NewTable.Columns.Add("UTC", GetType(String))
                NewTable.Columns.Add("DST", GetType(String))
                NewTable.Columns.Add("Latitude", GetType(String))
                NewTable.Columns.Add("Longitude", GetType(String))
            End If
            Return NewTable
        Catch ex As Exception
            ' Throw ex rethrows the same exception object but restarts its stack trace at this
            ' line.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sets a company's latitude, longitude and UTC fields through one of two paths, chosen by
    ''' whether an API key is supplied. With a key, the address is geocoded through
    ''' GetGeoCodedDataTable, and the web path always ends in the final Return False. Without a key,
    ''' the postcode is normalised for the culture and looked up in tblPostcodes. That path returns
    ''' True only when at least one stored value differed from the matching row.
    ''' </summary>
    Public Shared Function UpdateCompanygeocode(HostFramework As ActFramework, company As Company, strGoogleAPIKey As String, PostCodeField As CompanyFieldDescriptor, latiField As CompanyFieldDescriptor, longField As CompanyFieldDescriptor, utcField As CompanyFieldDescriptor, PostalCodeFileCulture As String, tblPostcodes As DataTable, FirstDigits As Boolean) As Boolean
        Try
            ' In VB string comparison, Nothing equals String.Empty, so a Nothing key also takes
            ' the table path.
            If strGoogleAPIKey <> String.Empty Then
                Dim fldStreet As CompanyFieldDescriptor
                Dim fldCIty As CompanyFieldDescriptor
                Dim fldState As CompanyFieldDescriptor
                Dim fldSPostCode As CompanyFieldDescriptor
                Dim fldCountry As CompanyFieldDescriptor
                fldStreet = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_LINE1", HostFramework)
                fldCIty = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_CITY", HostFramework)
                fldState = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_STATE", HostFramework)
                fldSPostCode = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_POSTALCODE", HostFramework)
                fldCountry = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.BUSINESS_COUNTRYNAME", HostFramework)
                Dim AddressToCheck As String = String.Empty
                ' Empty text comes back only for a null company or a logged failure. An all-blank
                ' address still produces commas and is sent to the web request.
                AddressToCheck = GetCompanyAddress(company, fldStreet, fldCIty, fldState, fldSPostCode, fldCountry)
                If AddressToCheck <> String.Empty Then
                    Dim objGeoResponse As GoogleGeoResponse = Classes.GeoCode.GetGeoCodedDataTable(strGoogleAPIKey, AddressToCheck)
                    ' A Nothing response leaves all three fields untouched.
                    If objGeoResponse IsNot Nothing Then
                        If objGeoResponse.status = "OK" Then
                            latiField.SetValue(company, objGeoResponse.Latitude)
                            longField.SetValue(company, objGeoResponse.Longitude)
                            utcField.SetValue(company, objGeoResponse.UTC)
                        Else
                            ' Any status other than "OK" overwrites the three fields with zero.
                            ' These writes are not saved here; whether Update runs is left to the
                            ' caller.
                            latiField.SetValue(company, New Decimal(0))
                            longField.SetValue(company, New Decimal(0))
                            utcField.SetValue(company, New Decimal(0))
                        End If
                    End If

                End If
            Else
                ' A blank field gives Nothing, and Nothing <> String.Empty is False in VB. A
                ' missing postcode therefore skips the lookup, leaves the fields unchanged and
                ' returns False.
                Dim PostCode As String = CType(PostCodeField.GetValue(company), String)
                Dim FilterforPostCode As String = String.Empty
                If PostCode <> String.Empty Then
                    ' "CA" keeps the first three characters, so "K1A 0B1" becomes "K1A". "US" cuts
                    ' a ten-character code containing a hyphen to five, so "12345-6789" becomes
                    ' "12345", and removes every hyphen when one leads or trails. Any other
                    ' culture uses the postcode as entered.
                    Select Case PostalCodeFileCulture
                        Case "CA"
                            If PostCode.Length > 3 Then
                                PostCode = PostCode.Substring(0, 3)
                            End If
                        Case "US"
                            If PostCode.Length = 10 And PostCode.Contains("-") Then
                                PostCode = PostCode.Substring(0, 5)
                            End If
                            If PostCode.StartsWith("-") Then
                                PostCode = PostCode.Replace("-", "")
                            End If
                            If PostCode.EndsWith("-") Then
                                PostCode = PostCode.Replace("-", "")
                            End If
                    End Select
                    Dim Count As Integer = 0
                    ' Single quotes are doubled so the value stays one string literal inside the
                    ' DataTable filter expression.
                    FilterforPostCode = "PostCode = '" & PostCode.ToString.Replace("'", "''") & "'"
                    Count = tblPostcodes.Select(FilterforPostCode).Length
                    ' When the exact value is not found, a second try removes all spaces, so "SW1A
                    ' 1AA" is looked up as "SW1A1AA". With FirstDigits set, a third try uses only
                    ' the text before the first space ("SW1A"). Its count and filter replace the
                    ' second try's results even if the second try matched.
                    If Count = 0 Then
                        Try
                            FilterforPostCode = "PostCode = '" & PostCode.ToString.Replace(" ", "").Replace("'", "''") & "'"
                            Count = tblPostcodes.Select(FilterforPostCode).Length
                            If FirstDigits Then
                                If PostCode.IndexOf(" ") <> -1 Then
                                    FilterforPostCode = "PostCode = '" & PostCode.Substring(0, PostCode.IndexOf(" ")).Replace("'", "''") & "'"
                                    Count = tblPostcodes.Select(FilterforPostCode).Length
                                End If
                            End If
                        Catch ex As Exception
                            ' A failure while filtering keeps whatever Count and filter were last
                            ' assigned. Processing then continues to the match test below.
                            Dim junkie As String = ""
                        End Try
                    End If
                    ' Each target field is compared with the first matching row and written only
                    ' when it differs. A record that already holds the row's values returns False,
                    ' and the caller does not save it.
                    If Count > 0 Then
                        Try
                            Dim WasChanged As Boolean = False
                            ' Select runs again for each read, and the first matching row wins
                            ' when several share a postcode. Convert.ToDecimal parses the stored
                            ' text with the current culture.
                            If latiField.GetValue(company) <> Convert.ToDecimal(tblPostcodes.Select(FilterforPostCode)(0).Item("Latitude")) Then
                                latiField.SetValue(company, Convert.ToDecimal(tblPostcodes.Select(FilterforPostCode)(0).Item("Latitude")))
                                WasChanged = True
                            End If
                            If longField.GetValue(company) <> Convert.ToDecimal(tblPostcodes.Select(FilterforPostCode)(0).Item("Longitude")) Then
                                longField.SetValue(company, Convert.ToDecimal(tblPostcodes.Select(FilterforPostCode)(0).Item("Longitude")))
                                WasChanged = True
                            End If
                            ' UTC has its own Try. A three-column table has no UTC column, and
                            ' some rows may hold non-numeric text; in both cases UTC is left alone
                            ' while latitude and longitude changes still count.
                            Try
                                If utcField.GetValue(company) <> Convert.ToDecimal(tblPostcodes.Select(FilterforPostCode)(0).Item("UTC")) Then
                                    utcField.SetValue(company, Convert.ToDecimal(tblPostcodes.Select(FilterforPostCode)(0).Item("UTC")))
                                    WasChanged = True
                                End If
                            Catch ex As Exception

                            End Try
                            Return WasChanged
                        Catch ex As Exception
                            ' A logged failure here falls through to the final Return False.
                            ' Fields set before the failure stay set on the in-memory record.
                            Call Gallanex.Common.Utilities.LogError.Write(ex, "UpdateCompanygeocode")
                        End Try
                    Else
                        ' No row matched. Zeros are written, but False is returned, so
                        ' GeocodeUpdateOneCompany does not call Update for this record.
                        latiField.SetValue(company, New Decimal(0))
                        longField.SetValue(company, New Decimal(0))
                        utcField.SetValue(company, New Decimal(0))
                        Return False
                    End If
                End If
            End If
            Return False
        Catch ex As Exception
            ' Rethrown to the caller. GeocodeUpdateOneCompany catches this per record and logs the
            ' company name.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Contact counterpart of UpdateCompanygeocode, with the same two paths and postcode rules. On
    ''' the web path it returns True after an "OK" response is stored and False after zeros are
    ''' written; a Nothing response ends in the final Return False. On the table path, a failure
    ''' while comparing or setting is swallowed without logging and ends in False.
    ''' </summary>
    Public Shared Function UpdateContactgeocode(HostFramework As ActFramework, contact As Contact, strGoogleAPIKey As String, PostCodeField As ContactFieldDescriptor,
                                                latiField As ContactFieldDescriptor, longField As ContactFieldDescriptor, utcField As ContactFieldDescriptor,
                                                PostalCodeFileCulture As String, tblPostcodes As DataTable, FirstDigits As Boolean) As Boolean

        Try
            If strGoogleAPIKey <> String.Empty Then
                Dim fldStreet As ContactFieldDescriptor
                Dim fldCIty As ContactFieldDescriptor
                Dim fldState As ContactFieldDescriptor
                Dim fldSPostCode As ContactFieldDescriptor
                Dim fldCountry As ContactFieldDescriptor
                fldStreet = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_LINE1", HostFramework)
                fldCIty = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_CITY", HostFramework)
                fldState = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_STATE", HostFramework)
                fldSPostCode = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_POSTALCODE", HostFramework)
                fldCountry = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_COUNTRYNAME", HostFramework)
                Dim AddressToCheck As String = String.Empty
                ' Uses the overload with prepared descriptors. The encoded result is passed
                ' straight into the request URL.
                AddressToCheck = GetContactAddress(contact, fldStreet, fldCIty, fldState, fldSPostCode, fldCountry)
                If AddressToCheck <> String.Empty Then
                    Dim objGeoResponse As GoogleGeoResponse = Classes.GeoCode.GetGeoCodedDataTable(strGoogleAPIKey, AddressToCheck)
                    If objGeoResponse IsNot Nothing Then
                        ' Only this branch returns True on the web path. Exceptions from the
                        ' setters are rethrown and reach the outer Catch.
                        If objGeoResponse.status = "OK" Then
                            Try
                                latiField.SetValue(contact, objGeoResponse.Latitude)
                                longField.SetValue(contact, objGeoResponse.Longitude)
                                utcField.SetValue(contact, objGeoResponse.UTC)
                            Catch ex As Exception
                                Throw ex
                            End Try
                            Return True
                        Else
                            latiField.SetValue(contact, New Decimal(0))
                            longField.SetValue(contact, New Decimal(0))
                            utcField.SetValue(contact, New Decimal(0))
                            Return False
                        End If
                    End If
                End If
            Else
                ' Same normalisation and fallback lookups as UpdateCompanygeocode. A blank
                ' postcode skips everything and returns False.
                Dim PostCode As String = CType(PostCodeField.GetValue(contact), String)
                Dim FilterforPostCode As String = String.Empty
                If PostCode <> String.Empty Then
                    Select Case PostalCodeFileCulture
                        Case "CA"
                            If PostCode.Length > 3 Then
                                PostCode = PostCode.Substring(0, 3)
                            End If
                        Case "US"
                            If PostCode.Length = 10 And PostCode.Contains("-") Then
                                PostCode = PostCode.Substring(0, 5)

                            End If
                            If PostCode.StartsWith("-") Then
                                PostCode = PostCode.Replace("-", "")
                            End If
                            If PostCode.EndsWith("-") Then
                                PostCode = PostCode.Replace("-", "")
                            End If
                    End Select
                    Dim Count As Integer = 0
                    FilterforPostCode = "PostCode = '" & PostCode.ToString.Replace("'", "''") & "'"
                    Count = tblPostcodes.Select(FilterforPostCode).Length
                    If Count = 0 Then
                        Try
                            FilterforPostCode = "PostCode = '" & PostCode.ToString.Replace(" ", "").Replace("'", "''") & "'"
                            Count = tblPostcodes.Select(FilterforPostCode).Length
                            If FirstDigits Then
                                If PostCode.IndexOf(" ") <> -1 Then
                                    FilterforPostCode = "PostCode = '" & PostCode.Substring(0, PostCode.IndexOf(" ")).Replace("'", "''") & "'"
                                    Count = tblPostcodes.Select(FilterforPostCode).Length
                                End If
                            End If
                        Catch ex As Exception
                            Dim junkie As String = ""
                        End Try
                    End If
                    ' Change detection mirrors the company routine. A contact whose fields already
                    ' match the row returns False and is not saved by GeocodeUpdateOneContact.
                    If Count > 0 Then
                        Try
                            Dim WasChanged As Boolean = False
                            If latiField.GetValue(contact) <> Convert.ToDecimal(tblPostcodes.Select(FilterforPostCode)(0).Item("Latitude")) Then
                                latiField.SetValue(contact, Convert.ToDecimal(tblPostcodes.Select(FilterforPostCode)(0).Item("Latitude")))
                                WasChanged = True
                            End If
                            If longField.GetValue(contact) <> Convert.ToDecimal(tblPostcodes.Select(FilterforPostCode)(0).Item("Longitude")) Then
                                longField.SetValue(contact, Convert.ToDecimal(tblPostcodes.Select(FilterforPostCode)(0).Item("Longitude")))
                                WasChanged = True
                            End If
                            Try
                                ' Guarded separately, so a table without a UTC column or with
                                ' non-numeric UTC text still lets the latitude and longitude
                                ' changes be reported.
                                If utcField.GetValue(contact) <> Convert.ToDecimal(tblPostcodes.Select(FilterforPostCode)(0).Item("UTC")) Then
                                    utcField.SetValue(contact, Convert.ToDecimal(tblPostcodes.Select(FilterforPostCode)(0).Item("UTC")))
                                    WasChanged = True
                                End If
                            Catch ex As Exception

                            End Try
                            Return WasChanged
                        Catch ex As Exception
                        End Try
                    Else
                        ' The not-found case writes zeros but returns False.
                        ' GeocodeUpdateOneContact therefore does not call Update for this contact.
                        latiField.SetValue(contact, New Decimal(0))
                        longField.SetValue(contact, New Decimal(0))
                        utcField.SetValue(contact, New Decimal(0))
                        Return False
                    End If
                End If
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Use Google to get the Lat and Longitude 
    ''' </summary>
    Public Shared Function GetGeoCodedDataTable(GooglaAPIKey As String, addr As String) As GoogleGeoResponse
        ' Makes up to two HTTP requests through XmlDocument.Load. First comes a geocode request
        ' for the address; then, only when its status is "OK", a time-zone request for the
        ' returned point. The first result's location and formatted address fill the response. A
        ' non-OK status returns an object carrying only that status, and network or parse errors
        ' are rethrown.
        Try
            Dim doc = New Xml.XmlDocument
            ' Call Google API
            doc.Load("https://maps.googleapis.com/maps/api/geocode/xml?address=" & addr & "&key=" & GooglaAPIKey)
            ' Only the first status node is read. If the reply has no status element, this line
            ' throws and the Catch rethrows.
            If doc.SelectNodes("/GeocodeResponse/status")(0).InnerText = "OK" Then
                ' Coordinates are parsed with the invariant culture before being narrowed to
                ' Decimal. "51.5074" therefore reads correctly even where the comma is the decimal
                ' separator.
                Dim objGoogleGeoResponse As GoogleGeoResponse = New GoogleGeoResponse(doc.SelectNodes("/GeocodeResponse/status")(0).InnerText,
                                                                                      CDec(Convert.ToDouble(doc.SelectNodes("/GeocodeResponse/result/geometry/location/lat")(0).InnerText, System.Globalization.CultureInfo.InvariantCulture)),
                                                                                      CDec(Convert.ToDouble(doc.SelectNodes("/GeocodeResponse/result/geometry/location/lng")(0).InnerText, System.Globalization.CultureInfo.InvariantCulture)),
                                                                                      doc.SelectNodes("/GeocodeResponse/result/formatted_address")(0).InnerText)

                ' The time-zone lookup is best effort. Any failure is caught, UTC stays at its
                ' default of 0, and the coordinates are still returned.
                Try
                    Dim doc1 = New Xml.XmlDocument
                    ' Both coordinates are formatted invariantly, so the comma between them is the
                    ' only comma in the location value. The timestamp is the current moment in
                    ' whole seconds from ToTimestamp.
                    Dim UTCAddress As String = "https://maps.googleapis.com/maps/api/timezone/xml?location=" & objGoogleGeoResponse.Latitude.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & objGoogleGeoResponse.Longitude.ToString(System.Globalization.CultureInfo.InvariantCulture) & "&timestamp=" & ToTimestamp(Date.Now).ToString & "&key=" & GooglaAPIKey
                    doc1.Load(UTCAddress)
                    If doc1.SelectNodes("/TimeZoneResponse/status")(0).InnerText = "OK" Then
                        ' raw_offset is in seconds and is divided by 3600 to give hours. For
                        ' example, 19800 gives 5.5 and -18000 gives -5.
                        objGoogleGeoResponse.UTC = CDec((Convert.ToDouble(doc1.SelectNodes("/TimeZoneResponse/raw_offset")(0).InnerText, System.Globalization.CultureInfo.InvariantCulture) / 60.0) / 60)
                    End If
                Catch ex As Exception
                    Dim RetBack As String = ""
                End Try
                Return objGoogleGeoResponse
            Else
                ' Carries only the status text, so every numeric property stays 0.
                Return New GoogleGeoResponse(doc.SelectNodes("/GeocodeResponse/status")(0).InnerText)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Holds one geocoding result. status keeps the service's status text, and the numeric
    ''' properties stay 0 unless set. The update routines write these values straight into the
    ''' record fields.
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
        ''' Leaves UTC at 0. GetGeoCodedDataTable sets UTC afterwards, and only if the time-zone
        ''' request succeeds.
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
    ''' Converts the value to UTC first, so a local time is shifted by the machine's offset. It then
    ''' floors the elapsed seconds since the epoch built below; for example, 90.7 seconds becomes
    ''' 90.
    ''' </summary>
    Public Shared Function ToTimestamp(ByVal [date] As DateTime) As Double
        Dim epoch = New DateTime(1970, 1, 1, 0, 0, 0, 0)
        Dim diff = [date].ToUniversalTime() - epoch
        Return System.Math.Floor(diff.TotalSeconds)
    End Function
    ''' <summary>
    ''' Checks both field sets without installing them and asks once whether to add them. On Yes it
    ''' installs both sets, then runs GeocodeUpdateALL whatever the answer and returns that result.
    ''' If an exception is logged, the function ends without a Return and yields False.
    ''' </summary>
    Public Shared Function GeocodeAddFields(HostFramework As ActFramework, contactList As ContactList, PostalCodeFileCulture As String) As Boolean
        Try
            Dim Changes As Boolean = False
            ' Both checks count, so the prompt below appears when either the contact or the
            ' company fields are missing.
            Changes = ACTData.IsGeocodingFieldsInstalledContact(HostFramework, False)
            Changes = Changes And ACTData.IsGeocodingFieldsInstalledCompany(HostFramework, False)
            If Changes = False Then
                If MessageBox.Show("Fields need to be added to the Contact and Company table for the radius mapping features. You can remove these fields at any time." &
                                   vbCr & vbCr & "Add fields now?", "Radius Mapping",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    ' The wait cursor is shown while both installs run. Nothing here resets it.
                    Cursor.Current = Cursors.WaitCursor
                    ACTData.IsGeocodingFieldsInstalledContact(HostFramework, True)
                    ACTData.IsGeocodingFieldsInstalledCompany(HostFramework, True)
                End If
            End If
            ' Runs even when the user declined. GeocodeUpdateALL then checks for the contact
            ' fields itself.
            Return GeoCode.GeocodeUpdateALL(HostFramework, contactList, PostalCodeFileCulture)
        Catch ex As Exception
            Call Gallanex.Common.Utilities.LogError.Write(ex, "GeocodeAddFields")
        End Try
    End Function

    ''' <summary>
    ''' Runs only when the contact geocoding fields exist; otherwise it ends without a Return and
    ''' yields False. It opens the progress form, resolves the three target contact fields, builds
    ''' the contact list, and feeds the .csv files to GeocodeUpdateOneContact. The .cvo files follow
    ''' with FirstDigits on, but only if no run asked to stop. It returns True when no file run
    ''' reported a stop and False when the user stopped.
    ''' </summary>
    Public Shared Function GeocodeUpdateALL(HostFramework As ActFramework, contactList As ContactList, PostalCodeFileCulture As String) As Boolean
        Try
            If ACTData.IsGeocodingFieldsInstalledContact(HostFramework, False) Then
                Cursor.Current = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
                Dim ofrmProgressBarDual As New Gallanex.Common.Utilities.frmProgressBarDual
                ofrmProgressBarDual = New Gallanex.Common.Utilities.frmProgressBarDual()
                ' The outer bar's maximum is the .csv count plus one. Each GeocodeUpdateOneContact
                ' call steps this bar once.
                ofrmProgressBarDual.ProgressBar1.Maximum = New IO.DirectoryInfo(Application.StartupPath & "\Plugins\Gallanex Computing\GeoCodes\").GetFiles("*.csv").Length + 1
                ofrmProgressBarDual.Text = "Geocoding (Press 'Escape' key to stop)"
                ofrmProgressBarDual.lblTop.Text = "Contacts"
                ofrmProgressBarDual.lblBottom.Text = ""
                ofrmProgressBarDual.ProgressBar1.Value = 0
                ofrmProgressBarDual.TopMost = True
                ofrmProgressBarDual.Show()
                Try
                ofrmProgressBarDual.Invalidate()
                Application.DoEvents()
                Dim LongFieldDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
                Dim LatiFieldDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
                Dim utcFieldDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("UniversalTimeCoordinate", HostFramework)
                ' And, not AndAlso, evaluates all three tests. All three descriptors must be found
                ' for any update to run.
                If LongFieldDescriptor IsNot Nothing And LatiFieldDescriptor IsNot Nothing And utcFieldDescriptor IsNot Nothing Then
                    Dim useContactList As ContactList = contactList
                    Dim crtCriteriaColumn As CriteriaColumn
                    ' When the longitude field has a criteria column, the contacts are taken from
                    ' a lookup built on it, and the contactList argument is kept only when no such
                    ' column exists.
                    crtCriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(LongFieldDescriptor)
                    If crtCriteriaColumn IsNot Nothing Then
                        Dim newCriteria(0) As Criteria
                        newCriteria(0) = New Criteria(CType(0, LogicalOperator), 0, 0, crtCriteriaColumn, CType(101, OperatorEnum), CType(100, ValueEnum))
                        Dim lookup As ContactLookup
                        lookup = HostFramework.Lookups.LookupContactsReplace(newCriteria, True, True)
                        useContactList = lookup.GetContacts(Nothing)
                    Else
                        useContactList = contactList
                    End If
                    Dim PostCodeField As ContactFieldDescriptor
                    ' Resolved by its short name, unlike the table-qualified names used by the
                    ' address readers.
                    PostCodeField = Contacts.GetContactFieldDescriptorByANY("BUSINESS_POSTALCODE", HostFramework)
                    Dim FieldsAreReady As Boolean = False
                    ' Each call loads one file and updates every contact in the list. A True
                    ' result means the user confirmed stopping, which ends the loop.
                    For Each objFI As System.IO.FileInfo In New IO.DirectoryInfo(Application.StartupPath & "\Plugins\Gallanex Computing\GeoCodes\").GetFiles("*.csv")
                        FieldsAreReady = GeocodeUpdateOneContact(HostFramework, objFI.Name, useContactList, PostCodeField, False, LongFieldDescriptor, LatiFieldDescriptor, utcFieldDescriptor, PostalCodeFileCulture, ofrmProgressBarDual)
                        If FieldsAreReady Then Exit For
                    Next
                    For Each objFI As System.IO.FileInfo In New IO.DirectoryInfo(Application.StartupPath & "\Plugins\Gallanex Computing\GeoCodes\").GetFiles("*.csv")
                        FieldsAreReady = GeocodeUpdateOneContact(HostFramework, objFI.Name, useContactList, PostCodeField, False, LongFieldDescriptor, LatiFieldDescriptor, utcFieldDescriptor, PostalCodeFileCulture, ofrmProgressBarDual)
                        If FieldsAreReady Then Exit For
                    Next
                    ' The .cvo files are matched with FirstDigits on, so postcodes that contain a
                    ' space can also be tried by the text before the space.
                    If Not FieldsAreReady Then
                        For Each objFI As System.IO.FileInfo In New IO.DirectoryInfo(Application.StartupPath & "\Plugins\Gallanex Computing\GeoCodes\").GetFiles("*.cvo")
                            FieldsAreReady = GeocodeUpdateOneContact(HostFramework, objFI.Name, useContactList, PostCodeField, True, LongFieldDescriptor, LatiFieldDescriptor, utcFieldDescriptor, PostalCodeFileCulture, ofrmProgressBarDual)
                            If FieldsAreReady Then Exit For
                        Next
                    End If
                    ' Setting the form to Nothing keeps the Finally from closing it a second time.
                    ofrmProgressBarDual.Close()
                    ofrmProgressBarDual = Nothing
                    ' FieldsAreReady is True only after a confirmed stop. Finishing all files
                    ' therefore returns True, and stopping returns False.
                    If Not FieldsAreReady Then
                        Return True
                    Else
                        Return False
                    End If
                End If
                Finally
                    ' Closes the form when an exception or the missing-descriptor path skipped the
                    ' normal close.
                    If ofrmProgressBarDual IsNot Nothing Then ofrmProgressBarDual.Close()
                End Try
            End If

        Catch ex As Exception
            ' Errors are logged under this tag, and the function then ends without a Return,
            ' giving False.
            Call Gallanex.Common.Utilities.LogError.Write(ex, "btnGeocodeUpdateALL_Click")
        End Try
    End Function

    ''' <summary>
    ''' Loads one postcode file into a table, then walks the contact list, updating each contact
    ''' from the table and saving only those whose fields changed. The top bar steps once per file
    ''' and the bottom bar once per contact. It returns True only when the user presses Escape and
    ''' confirms. After a full pass, or when an exception is logged, it ends without a Return and
    ''' yields False, which makes GeocodeUpdateALL go on to the next file.
    ''' </summary>
    Public Shared Function GeocodeUpdateOneContact(HostFramework As ActFramework, filename As String, cContactList As ContactList, PostCodeField As ContactFieldDescriptor, FirstDigits As Boolean, longField As ContactFieldDescriptor, latiField As ContactFieldDescriptor,
        utcField As ContactFieldDescriptor, PostalCodeFileCulture As String, oProgressBarDual As Utilities.frmProgressBarDual) As Boolean
        Try
            Dim CPostalCode As DataTable = Nothing
            oProgressBarDual.ProgressBar1.PerformStep()
            oProgressBarDual.lblTop.Text = "Loading " & filename
            oProgressBarDual.lblBottom.Text = " "
            oProgressBarDual.ProgressBar2.Value = 0
            oProgressBarDual.Show()
            oProgressBarDual.Refresh()
            Application.DoEvents()
            Dim leadingZeros As Boolean = False
            ' Files with this name have their table keys padded to five digits, so a stored "501"
            ' becomes "00501".
            If filename.Contains("US_UnitedStateAmerica_Postcodes") Then leadingZeros = True
            CPostalCode = Classes.GeoCode.ReadGeoCodesIntoTable(filename, leadingZeros)
            oProgressBarDual.lblTop.Text = "Updating " & filename
            oProgressBarDual.Show()
            oProgressBarDual.Refresh()
            Application.DoEvents()
            ' A missing file gives an empty table. Every lookup then misses, and no contact is
            ' saved.
            If CPostalCode IsNot Nothing Then
                Dim lstAddress As String = String.Empty
                oProgressBarDual.lblTop.Text = filename
                ' The bar starts at 1 and its maximum is the count plus one, so one step per
                ' contact fills it.
                oProgressBarDual.ProgressBar2.Maximum = cContactList.Count + 1
                oProgressBarDual.ProgressBar2.Value = 1
                oProgressBarDual.Show()
                oProgressBarDual.Refresh()
                Application.DoEvents()
                Dim counter As Integer = 0
                Dim Updated As Integer = 0
                Dim lstUpdated As ArrayList = New ArrayList
                For Each contact As Contact In cContactList
                    ' Escape is checked once per contact. Choosing No clears the flag and the pass
                    ' continues.
                    If oProgressBarDual.EscapeKeyPressed = True Then
                        If MessageBox.Show("Stop populating Geocode values?", "Geocode", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            Return True
                        Else
                            oProgressBarDual.EscapeKeyPressed = False
                        End If
                    End If
                    oProgressBarDual.lblBottom.Text = counter.ToString("n0") & " of " & cContactList.Count.ToString("n0")
                    oProgressBarDual.ProgressBar2.PerformStep()
                    oProgressBarDual.Show()
                    oProgressBarDual.Refresh()
                    Application.DoEvents()
                    Try
                        ' An empty key forces the table path. Only a True result, meaning a field
                        ' changed, leads to contact.Update.
                        If Classes.GeoCode.UpdateContactgeocode(HostFramework, contact, String.Empty, PostCodeField, latiField, longField, utcField, PostalCodeFileCulture, CPostalCode, FirstDigits) Then
                            contact.Update()
                            Updated += 1
                        End If
                    Catch ex As Exception
                        ' A failure for one contact is logged with its name, and the loop moves on
                        ' to the next contact.
                        LogError.Write(ex, "UpdateContactgeocode:" & contact.FullName)
                    End Try
                    counter += 1

                Next

            End If
        Catch ex As Exception
            LogError.Write(ex, "UpdateContactgeocode")
        End Try
    End Function
    ''' <summary>
    ''' Company counterpart of GeocodeUpdateOneContact, with the same loading, progress, Escape
    ''' handling and return rule. Each company goes through UpdateCompanygeocode and is saved only
    ''' when that reports a change.
    ''' </summary>
    Public Shared Function GeocodeUpdateOneCompany(HostFramework As ActFramework, filename As String, cCompanytList As CompanyList, PostCodeFieldCompany As CompanyFieldDescriptor, FirstDigits As Boolean, longFieldCOmpany As CompanyFieldDescriptor, latiFieldCompany As CompanyFieldDescriptor,
        utcFieldCompany As CompanyFieldDescriptor, PostalCodeFileCulture As String, oProgressBarDual As Utilities.frmProgressBarDual) As Boolean
        Try
            Dim CPostalCode As DataTable = Nothing
            oProgressBarDual.ProgressBar1.PerformStep()
            oProgressBarDual.lblTop.Text = "Loading " & filename
            oProgressBarDual.lblBottom.Text = " "
            oProgressBarDual.ProgressBar2.Value = 0
            oProgressBarDual.Show()
            oProgressBarDual.Refresh()
            Application.DoEvents()
            Dim leadingZeros As Boolean = False
            If filename.Contains("US_UnitedStateAmerica_Postcodes") Then leadingZeros = True
            CPostalCode = Classes.GeoCode.ReadGeoCodesIntoTable(filename, leadingZeros)
            oProgressBarDual.lblTop.Text = "Updating " & filename
            oProgressBarDual.Show()
            oProgressBarDual.Refresh()
            Application.DoEvents()
            If CPostalCode IsNot Nothing Then
                Dim lstAddress As String = String.Empty
                oProgressBarDual.lblTop.Text = filename
                oProgressBarDual.ProgressBar2.Maximum = cCompanytList.Count + 1
                oProgressBarDual.ProgressBar2.Value = 1
                oProgressBarDual.Show()
                oProgressBarDual.Refresh()
                Application.DoEvents()
                Dim counter As Integer = 0
                Dim Updated As Integer = 0
                Dim lstUpdated As ArrayList = New ArrayList
                For Each company As Company In cCompanytList
                    If oProgressBarDual.EscapeKeyPressed = True Then
                        If MessageBox.Show("Stop populating Geocode values?", "Geocode", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            Return True
                        Else
                            oProgressBarDual.EscapeKeyPressed = False
                        End If
                    End If
                    oProgressBarDual.lblBottom.Text = counter.ToString("n0") & " of " & cCompanytList.Count.ToString("n0")
                    oProgressBarDual.ProgressBar2.PerformStep()
                    oProgressBarDual.Show()
                    oProgressBarDual.Refresh()
                    Application.DoEvents()
                    Try
                        ' An empty key forces the table path, and Update runs only when a field
                        ' changed.
                        If Classes.GeoCode.UpdateCompanygeocode(HostFramework, company, String.Empty, PostCodeFieldCompany, latiFieldCompany, longFieldCOmpany, utcFieldCompany, PostalCodeFileCulture, CPostalCode, FirstDigits) Then
                            company.Update()
                            Updated += 1
                        End If
                    Catch ex As Exception
                        ' Logged with the company name, and the loop continues with the next
                        ' company.
                        LogError.Write(ex, "UpdateCompanygeocode:" & company.Name)
                    End Try
                    counter += 1
                Next
            End If
        Catch ex As Exception
            ' File-level failures are logged, and the function ends without a Return, yielding
            ' False.
            LogError.Write(ex, "GeocodeUpdateOneCompany")
        End Try
    End Function

End Class
