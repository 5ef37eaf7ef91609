' Loads a postcode geocode file into a DataTable whose columns are all strings, then uses that
' table to copy latitude, longitude and UTC offset onto an Act contact's fields.
' ReadGeoCodesIntoTable picks the file format by path: a path containing "POSTCODES"
' (case-insensitive) is read as nine comma-separated columns, and any other path as three
' semicolon-separated columns. A missing file yields an empty nine-column table. The returned
' table is then passed to UpdateContactgeocode for each contact. That method needs the PostCode,
' Latitude and Longitude columns, and it reads UTC only when that column exists.
Imports System.Data
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Contacts
Partial Public Class GeoCode

    Public Shared Function ReadGeoCodesIntoTable(ByVal PostaCodeFileName As String) As DataTable

        Try
            Dim TextLine As String
            Dim SplitLine As String()

            Dim PostCodeFullName As String

            PostCodeFullName = String.Format("{0}\Plugins\Gallanex Computing\GeoCodes\{1}", Application.StartupPath, PostaCodeFileName)

            Dim tblPostCodes As New DataTable("Postcodes")

            If File.Exists(PostCodeFullName) Then

                ' The test runs on the whole path, including the startup folder, so "PostCodes"
                ' anywhere in it selects the detailed format.
                If PostCodeFullName.ToUpper.Contains("PostCodes".ToUpper) Then
                    'NEW MORE DETAILED VERSION OF POSTCODE DATABASE


                    Dim NewDetailRow As DataRow

                    tblPostCodes.Columns.Add("PostCode", GetType(String))
                    tblPostCodes.Columns.Add("City", GetType(String))
                    tblPostCodes.Columns.Add("County", GetType(String))
                    tblPostCodes.Columns.Add("State", GetType(String))
                    tblPostCodes.Columns.Add("TimeZone", GetType(String))
                    tblPostCodes.Columns.Add("UTC", GetType(String))
                    tblPostCodes.Columns.Add("DST", GetType(String))
                    tblPostCodes.Columns.Add("Latitude", GetType(String))
                    tblPostCodes.Columns.Add("Longitude", GetType(String))

                    Dim sr As New StreamReader(PostCodeFullName)
                    Try
                    Do
                        TextLine = sr.ReadLine

                        If TextLine Is Nothing Then Exit Do
                        ' Split does no quote handling, so a city or county containing a comma
                        ' shifts every later column by one.
                        SplitLine = Split(TextLine, ",")

                        NewDetailRow = tblPostCodes.NewRow
                        ' Numeric zip codes can lose leading zeros, so they are padded to five
                        ' characters, e.g. "501" becomes "00501". Longer values are left as they
                        ' are. A line with fewer than nine fields throws, the Finally closes the
                        ' reader, and the exception is rethrown to the caller.
                        NewDetailRow(0) = CType(SplitLine(0), String).PadLeft(5, "0")
                        NewDetailRow(1) = SplitLine(1) 'City
                        NewDetailRow(2) = SplitLine(2) 'County
                        NewDetailRow(3) = SplitLine(3) 'State
                        NewDetailRow(4) = SplitLine(4) 'TimeZone
                        NewDetailRow(5) = SplitLine(5) 'UTC
                        NewDetailRow(6) = SplitLine(6) 'DST
                        NewDetailRow(7) = SplitLine(7) 'Latitude
                        NewDetailRow(8) = SplitLine(8) 'Longitude
                        tblPostCodes.Rows.Add(NewDetailRow)

                    Loop
                    Finally
                    sr.Close()
                    sr.Dispose()
                    End Try

                Else

                    Dim NewDetailRow As DataRow

                    tblPostCodes.Columns.Add("PostCode", GetType(String))
                    tblPostCodes.Columns.Add("Latitude", GetType(String))
                    tblPostCodes.Columns.Add("Longitude", GetType(String))

                    Dim sr As New StreamReader(PostCodeFullName)
                    Try
                    Do
                        TextLine = sr.ReadLine

                        If TextLine Is Nothing Then Exit Do

                        ' This format is semicolon-separated: fields beyond the third are ignored,
                        ' and the postcode is stored without padding.
                        SplitLine = Split(TextLine, ";")
                        NewDetailRow = tblPostCodes.NewRow

                        NewDetailRow(0) = SplitLine(0)
                        NewDetailRow(1) = SplitLine(1)
                        NewDetailRow(2) = SplitLine(2)

                        tblPostCodes.Rows.Add(NewDetailRow)

                    Loop
                    Finally
                    sr.Close()
                    sr.Dispose()
                    End Try

                End If
            Else

                ' With no file, the table still gets the nine detailed columns. Lookups then find
                ' nothing, so UpdateContactgeocode zeroes the fields of every contact that has a
                ' postcode.
                tblPostCodes.Columns.Add("PostCode", GetType(String))
                tblPostCodes.Columns.Add("City", GetType(String))
                tblPostCodes.Columns.Add("County", GetType(String))
                tblPostCodes.Columns.Add("State", GetType(String))
                tblPostCodes.Columns.Add("TimeZone", GetType(String))
                tblPostCodes.Columns.Add("UTC", GetType(String))
                tblPostCodes.Columns.Add("DST", GetType(String))
                tblPostCodes.Columns.Add("Latitude", GetType(String))
                tblPostCodes.Columns.Add("Longitude", GetType(String))

            End If

            Return tblPostCodes

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when at least one of latitude, longitude or UTC was changed. It returns
    ''' False for an empty postcode, for no match, for no change or after a logged failure.
    ''' </summary>
    Public Shared Function UpdateContactgeocode(ByVal contact As Act.Framework.Contacts.Contact, ByVal PostCodeField As Act.Framework.Contacts.ContactFieldDescriptor, ByVal latiField As Act.Framework.Contacts.ContactFieldDescriptor, ByVal longField As Act.Framework.Contacts.ContactFieldDescriptor, ByVal utcField As Act.Framework.Contacts.ContactFieldDescriptor, ByVal PostalCodeFileCulture As String, ByVal tblPostcodes As System.Data.DataTable) As Boolean

        Try
            Dim postcode As String = PostCodeField.GetValue(contact)
            Dim sSelect As String = String.Empty
            Dim iResultCount As Integer

            Dim FieldUpdated As Boolean

            'Strip anything we dont want
            If postcode <> String.Empty Then
                'US post code consists of a 5 letter zip code followed by a space and four letter zone code. The full 9 letter post code is required for an address before being emailed to the Post Office. Check with the Post Office for a full list of acceptable codes.

                'Canadian post codes for metropolitan cities: only the first 3 letters of the full Canadian 6 letter post code are used.

                Select Case PostalCodeFileCulture
                    Case "CA"
                        ' For "CA" only the first three characters are matched, e.g. "K1A 0B1"
                        ' becomes "K1A".
                        If postcode.Length > 3 Then
                            postcode = postcode.Substring(0, 3)
                        End If
                    Case "US"
                        ' A ZIP+4 such as "12345-6789" has length 10 and is cut to "12345".
                        If postcode.Length = 10 And postcode.Contains("-") Then

                            postcode = postcode.Substring(0, 5)
                        End If

                        If postcode.StartsWith("-") Then
                            ' Replace removes every hyphen, not just the leading or trailing one,
                            ' e.g. "12345-" becomes "12345".
                            postcode = postcode.Replace("-", "")
                        End If

                        If postcode.EndsWith("-") Then
                            postcode = postcode.Replace("-", "")
                        End If
                End Select

                'Check the postcode is a match with established postcode data.

                sSelect = "PostCode = '" + postcode.ToString.Replace("'", "''") + "'"


                iResultCount = tblPostcodes.Select(sSelect).Length


                ' Retry with an unquoted number when the text match failed. Any filter error is
                ' swallowed and the count stays 0. The sSelect kept here is the one reused below
                ' to fetch the row.
                If iResultCount = 0 AndAlso IsNumeric(postcode) Then

                    Try ' Check for numeric codes
                        sSelect = "PostCode = " + postcode.ToString
                        iResultCount = tblPostcodes.Select(sSelect).Length

                    Catch ex As Exception

                    End Try
                End If

                If iResultCount > 0 Then
                    ' Any failure here, such as a latitude that is not a number, is logged and
                    ' the method returns False.
                    Try
                        FieldUpdated = False

                        ' Only the first matching row is used, and each Select re-runs the filter
                        ' on the table.
                        If latiField.GetValue(contact) <> Convert.ToDecimal(tblPostcodes.Select(sSelect)(0)("Latitude")) Then
                            latiField.SetValue(contact, Convert.ToDecimal(tblPostcodes.Select(sSelect)(0)("Latitude")))

                            FieldUpdated = True
                        End If

                        If longField.GetValue(contact) <> Convert.ToDecimal(tblPostcodes.Select(sSelect)(0)("Longitude")) Then
                            longField.SetValue(contact, Convert.ToDecimal(tblPostcodes.Select(sSelect)(0)("Longitude")))

                            FieldUpdated = True
                        End If

                        ' A three-column table has no UTC column, and a blank UTC value cannot
                        ' convert. Either error is caught here, so latitude and longitude changes
                        ' still count.
                        Try ' Only some codes have utc set.

                            If utcField.GetValue(contact) <> Convert.ToDecimal(tblPostcodes.Select(sSelect)(0)("UTC")) Then
                                utcField.SetValue(contact, Convert.ToDecimal(tblPostcodes.Select(sSelect)(0)("UTC")))

                                FieldUpdated = True

                            End If

                        Catch ex As Exception

                        End Try

                        ' FieldUpdated is True if any of the three SetValue calls ran.
                        Return FieldUpdated

                    Catch ex As Exception
                        Gallanex.Common.Utilities.LogError.Write(ex, "UpdateContactgeocode")
                    End Try
                Else

                    ' With no match, the fields are zeroed so coordinates from an earlier postcode
                    ' do not remain. It still returns False even though the fields changed.
                    latiField.SetValue(contact, Decimal.Zero)
                    longField.SetValue(contact, Decimal.Zero)
                    utcField.SetValue(contact, Decimal.Zero)
                    Return False

                End If

            End If

            ' Reached when the postcode is empty, leaving the fields untouched, or after a failure
            ' logged above.
            Return False

        Catch ex As Exception

            Throw ex

        End Try

    End Function

End Class
