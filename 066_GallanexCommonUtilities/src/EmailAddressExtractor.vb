' Pulls candidate postal addresses for an email's sender out of free text and headers, and returns
' them ranked. The body is scanned line by line for a street line followed by a US, Canadian or UK
' city or postcode line, or for a one-line US address. The last public IPv4 address found in the
' Received headers is handed to a geolocation lookup, and any candidate it yields is appended. The
' combined list is then ordered by the Source rank and, within a rank, by how many address fields
' are filled.
Imports System.Text.RegularExpressions
Imports System.Net

Public Module EmailAddressExtractor

    ''' <summary>
    ''' Every property starts as an empty string rather than Nothing, so the scorer and callers can
    ''' test for emptiness without null checks.
    ''' </summary>
    Public Class AddressCandidate
        Public Property Street As String = ""
        Public Property City As String = ""
        Public Property State As String = ""
        Public Property Zip As String = ""
        Public Property Country As String = ""
        Public Property Formatted As String = ""
        Public Property Source As String = ""   ' Signature, DomainEnrichment
    End Class

    Public Function GetPhysicalAddressesFromEmail(emailBody As String,
                                                  emailHeaders As String,
                                                  senderEmail As String) As List(Of AddressCandidate)

        Dim results As New List(Of AddressCandidate)

        ' -----------------------------
        ' 1. Extract from signature
        ' -----------------------------
        Dim sigAddresses = ExtractAddressesFromBody(emailBody)
        results.AddRange(sigAddresses)

        ' -----------------------------
        ' 2. No domain enrichment (removed in this version)
        ' -----------------------------
        Dim senderDomain = ExtractDomain(senderEmail)

        ' -----------------------------
        ' 3. IP enrichment (optional)
        ' -----------------------------
        Dim ip = TryExtractOriginatingIP(emailHeaders)
        ' An empty string means no public IPv4 address was found in any Received line, so the
        ' lookup is skipped.
        If Not String.IsNullOrEmpty(ip) Then
            Dim geo = TryGeoIP(ip)
            If geo IsNot Nothing Then
                results.Add(geo)
            End If
        End If

        ' -----------------------------
        ' 4. Sort by source and completeness
        ' -----------------------------
        results = results.
            OrderBy(Function(a)
                        If a.Source = "Signature" Then Return 0
                        If a.Source = "DomainEnrichment" Then Return 1
                        Return 2
                    End Function).
            ThenByDescending(Function(a) ScoreCandidate(a)).
            ToList()

        Return results

    End Function



    Public Function ExtractAddressesFromBody(body As String) As List(Of AddressCandidate)

        ' Matched against one trimmed line, so the anchors cover the whole line. The line must
        ' begin with a house number and end in a recognised street type, optionally followed by a
        ' suite or unit token.
        Dim rxNorm As New Regex("^\s*(?<street>\d+\s+[A-Z0-9\.\-'\s]+(?:Street|St\.|Road|Rd\.|Avenue|Ave\.|Boulevard|Blvd\.|Lane|Ln\.|Drive|Dr\.|Way|Court|Ct\.|Place|Pl\.|Terrace|Ter\.|Parkway|Pkwy\.))\s*(?<suite>(?:#|Suite|Ste\.?|Unit|Apt\.?)\s*[\w\-]+)?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.Compiled)
        Dim rxCity As New Regex("^\s*(?<city>[A-Z][A-Za-z\.\-'\s]+),\s*(?<state>[A-Z]{2})\s+(?<zip>\d{5}(?:-\d{4})?)\s*(?<country>(USA|U\.S\.A\.|United\s+States))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.Compiled)
        Dim rxCanada As New Regex("^\s*(?<city>[A-Z][A-Za-z\.\-'\s]+),\s*(?<prov>AB|BC|MB|NB|NL|NS|NT|NU|ON|PE|QC|SK|YT)\s+(?<postal>[ABCEGHJ-NPRSTVXY]\d[ABCEGHJ-NPRSTV-Z]\s?\d[ABCEGHJ-NPRSTV-Z]\d)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.Compiled)
        ' Not anchored to the line, so a UK postcode is found anywhere within the text it is
        ' given.
        Dim rxUK As New Regex("\b(GIR\s?0AA|((([A-PR-UWYZ][0-9]{1,2})|([A-PR-UWYZ][A-HK-Y][0-9]{1,2})|([A-PR-UWYZ][0-9][A-HJKSTUW])|([A-PR-UWYZ][A-HK-Y][0-9][ABEHMNPRVWXY]))\s?[0-9][ABD-HJLN-UW-Z]{2}))\b", RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.Compiled)

        ' vbCrLf is listed first so that CR LF is split as one break. RemoveEmptyEntries drops
        ' blank lines, so a street line and a city line separated by a blank line still count as
        ' adjacent.
        Dim lines = body.Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries)
        Dim results As New List(Of AddressCandidate)

        For i As Integer = 0 To lines.Length - 1
            Dim line = lines(i).Trim()

            Dim mNorm = rxNorm.Match(line)
            ' The second-line formats need a following line, so a street line in last position can
            ' only match the single-line fallback below.
            If mNorm.Success AndAlso i + 1 < lines.Length Then

                ' The city line is not consumed. It is tested again as line i on the next pass,
                ' where it can still match the single-line fallback.
                Dim cityLine = lines(i + 1).Trim()
                Dim mCity = rxCity.Match(cityLine)
                If mCity.Success Then
                    Dim addr As New AddressCandidate With {
                        .Street = (mNorm.Groups("street").Value & " " & mNorm.Groups("suite").Value).Trim(),
                        .City = mCity.Groups("city").Value.Trim(),
                        .State = mCity.Groups("state").Value.Trim().ToUpperInvariant(),
                        .Zip = mCity.Groups("zip").Value.Trim(),
                        .Country = "United States",
                        .Formatted = (line & vbCrLf & cityLine).Trim(),
                        .Source = "Signature"
                    }
                    results.Add(addr)
                    ' Continue For stops this street line from also being tried against the
                    ' Canadian, UK and single-line patterns.
                    Continue For
                End If

                Dim mCa = rxCanada.Match(cityLine)
                If mCa.Success Then
                    ' The optional space is removed and then put back after the third character,
                    ' so "K1A0B1" and "K1A 0B1" both become "K1A 0B1".
                    Dim postal = mCa.Groups("postal").Value.Replace(" ", "")
                    Dim addr As New AddressCandidate With {
                        .Street = (mNorm.Groups("street").Value & " " & mNorm.Groups("suite").Value).Trim(),
                        .City = mCa.Groups("city").Value.Trim(),
                        .State = mCa.Groups("prov").Value.Trim().ToUpperInvariant(),
                        .Zip = postal.Substring(0, 3) & " " & postal.Substring(3),
                        .Country = "Canada",
                        .Formatted = (line & vbCrLf & cityLine).Trim(),
                        .Source = "Signature"
                    }
                    results.Add(addr)
                    Continue For
                End If

                ' The UK postcode may sit on the line after the town, so up to two following lines
                ' are joined with a space and searched together.
                Dim cityOrProv As String = cityLine

                If i + 2 < lines.Length Then
                    cityOrProv &= " " & lines(i + 2).Trim()
                End If

                Dim mUk = rxUK.Match(cityOrProv)
                If mUk.Success Then
                    Dim postal = Regex.Replace(mUk.Value.ToUpperInvariant(), "\s+", "")
                    ' The space goes before the last three characters, for example "M11AE" becomes
                    ' "M1 1AE". The length check guards Substring; the shortest postcode the
                    ' pattern accepts is already five characters.
                    Dim normalizedPostal = If(postal.Length >= 5, postal.Substring(0, postal.Length - 3) & " " & postal.Substring(postal.Length - 3), mUk.Value.ToUpperInvariant())
                    Dim addr As New AddressCandidate With {
                        .Street = (mNorm.Groups("street").Value & " " & mNorm.Groups("suite").Value).Trim(),
                        .City = "",
                        .State = "",
                        .Zip = normalizedPostal,
                        .Country = "United Kingdom",
                        .Formatted = (line & vbCrLf & cityLine).Trim(),
                        .Source = "Signature"
                    }
                    results.Add(addr)
                    Continue For
                End If

            End If

            ' Handles a single line holding street, city, two-letter state and ZIP separated by
            ' commas. It runs for every line that did not take a Continue For above.
            Dim cityLineFallback = New Regex("^\s*(?<street>\d+\s+[A-Z0-9\.\-'\s]+(?:Street|St\.|Road|Rd\.|Avenue|Ave\.|Boulevard|Blvd\.|Lane|Ln\.|Drive|Dr\.|Way|Court|Ct\.|Place|Pl\.|Terrace|Ter\.|Parkway|Pkwy\.)),\s*(?<city>[A-Z][A-Za-z\.\-'\s]+),\s*(?<state>[A-Z]{2})\s+(?<zip>\d{5}(?:-\d{4})?)\s*$",
                                  RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.Compiled).Match(line)

            If cityLineFallback.Success Then
                results.Add(New AddressCandidate With {
                    .Street = cityLineFallback.Groups("street").Value.Trim(),
                    .City = cityLineFallback.Groups("city").Value.Trim(),
                    .State = cityLineFallback.Groups("state").Value.Trim().ToUpperInvariant(),
                    .Zip = cityLineFallback.Groups("zip").Value.Trim(),
                    .Country = "United States",
                    .Formatted = line,
                    .Source = "Signature"
                })
            End If

        Next

        Return results

    End Function


    Public Function ExtractDomain(email As String) As String
        If String.IsNullOrWhiteSpace(email) Then Return ""
        Dim idx = email.IndexOf("@"c)
        If idx <= 0 OrElse idx >= email.Length - 1 Then Return ""
        Return email.Substring(idx + 1).Trim().ToLowerInvariant()
    End Function



    Public Function TryExtractOriginatingIP(headers As String) As String
        If String.IsNullOrWhiteSpace(headers) Then Return ""

        Dim ips As New List(Of String)

        ' Each Received header line is matched on its own. Only its first physical line is
        ' captured, because ".*" stops at the line break.
        Dim rxReceived As New Regex("(?im)^\s*Received:.*$", RegexOptions.Compiled)
        For Each m As Match In rxReceived.Matches(headers)
            Dim rxIp As New Regex("\b\d{1,3}(\.\d{1,3}){3}\b", RegexOptions.Compiled)
            For Each ipm As Match In rxIp.Matches(m.Value)
                Dim s = ipm.Value
                If IsPublicIPv4(s) Then ips.Add(s)
            Next
        Next

        If ips.Count = 0 Then Return ""
        ' Addresses are collected in header order and the last one wins, so the public address
        ' from the lowest Received line is returned.
        Return ips.Last()
    End Function

    Private Function IsPublicIPv4(ip As String) As Boolean
        Try
            ' The caller's pattern limits each part to three digits, so Parse does not overflow.
            ' Any parse failure falls to the Catch and counts as not public.
            Dim parts = ip.Split("."c).Select(Function(s) Integer.Parse(s, Globalization.CultureInfo.InvariantCulture)).ToArray()

            If parts.Length <> 4 Then Return False
            ' Excludes the private ranges 10/8, 172.16/12 and 192.168/16, loopback 127/8 and
            ' link-local 169.254/16.
            If parts(0) = 10 Then Return False
            If parts(0) = 172 AndAlso parts(1) >= 16 AndAlso parts(1) <= 31 Then Return False
            If parts(0) = 192 AndAlso parts(1) = 168 Then Return False
            If parts(0) = 127 Then Return False
            If parts(0) = 169 AndAlso parts(1) = 254 Then Return False

            Return parts.All(Function(p) p >= 0 AndAlso p <= 255)
        Catch
            Return False
        End Try
    End Function




    Public Function TryGeoIP(ip As String) As AddressCandidate
        Try
            ' The address is placed directly in the path of the ipapi.co JSON endpoint.
            Dim url = $"https://ipapi.co/{ip}/json/"
            Using wc As New Net.WebClient()
                ' A User-Agent header is set on the WebClient before the request is made.
                wc.Headers(HttpRequestHeader.UserAgent) = "Gallanex-ContactParser"
                Dim response = wc.DownloadString(url)
                'here is a sample response
                '{
                '    "ip":  "8.8.8.8",
                '    "network":  "8.8.8.0/24",
                '    "version":  "IPv4",
                '    "city":  "Los Angeles",
                '    "region":  "California",
                '    "region_code":  "CA",
                '    "country":  "US",
                '    "country_name":  "United States",
                '    "country_code":  "US",
                '    "country_code_iso3":  "USA",
                '    "country_capital":  "Washington",
                '    "country_tld":  ".us",
                '    "continent_code":  "NA",
                '    "in_eu":  false,
                '    "postal":  "90291",
                '    "latitude":  33.994999999999997,
                '    "longitude":  -118.48180000000001,
                '    "timezone":  "America/Los_Angeles",
                '    "utc_offset":  "-0700",
                '    "country_calling_code":  "+1",
                '    "currency":  "USD",
                '    "currency_name":  "Dollar",
                '    "languages":  "en-US,es-US,haw,fr",
                '    "country_area":  9629091,
                '    "country_population":  327167434,
                '    "asn":  "AS15169",
                '    "org":  "GOOGLE",
                '    "hostname":  "dns.google"
                '}
            End Using
        Catch
        End Try

        Return Nothing
    End Function

    Private Function ScoreCandidate(a As AddressCandidate) As Integer
        Dim score As Integer = 0

        ' A Nothing candidate scores 0, the same as a candidate with every field empty.
        If a Is Nothing Then Return 0

        ' The weights add up to at most 12. A street with ZIP and country, as produced for a UK
        ' match, scores 7.
        If Not String.IsNullOrEmpty(a.Street) Then score += 4
        If Not String.IsNullOrEmpty(a.City) Then score += 3
        If Not String.IsNullOrEmpty(a.State) Then score += 2
        If Not String.IsNullOrEmpty(a.Zip) Then score += 2
        If Not String.IsNullOrEmpty(a.Country) Then score += 1

        Return score
    End Function

End Module
