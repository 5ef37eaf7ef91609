Imports System.Text.RegularExpressions

''' <summary>
''' Parses a clipboard string from Salesforce (or any vCard‑like layout)
''' into the fields needed by Advisor.
''' </summary>
Public Class ContactParser
    ''' <summary>
    ''' Returns a dictionary with these keys:
    ''' Name, Company, Title, Street, Suite, City, State, Zip, Country,
    ''' Email, Web, Phone, Mobile, Region
    ''' </summary>
    ''' <param name="clipboardText">Raw string copied from Salesforce.</param>
    Public Shared Function ParseContactElements(clipboardText As String) As Dictionary(Of String, String)
        '-------------------------------------------------------------
        ' 1. Normalise whitespace → put every element on its own line.
        '    Salesforce uses tabs between fields; older formats may
        '    already be vertical.  We convert tabs => line‑breaks.
        '-------------------------------------------------------------
        clipboardText = clipboardText.Replace(vbTab, vbCrLf) 'vbTab = Chr(9)

        '-------------------------------------------------------------
        ' 2. Split into an array of non‑empty trimmed lines.
        '-------------------------------------------------------------
        Dim lines() As String = clipboardText.Split(
            {vbCrLf, vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries)

        '-------------------------------------------------------------
        ' 3. Prepare the result with empty defaults.
        '-------------------------------------------------------------
        Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"Name", ""}, {"Company", ""}, {"Title", ""},
        {"Street", ""}, {"Suite", ""}, {"City", ""},
        {"State", ""}, {"Zip", ""}, {"Country", ""},
        {"Email", ""}, {"Web", ""}, {"Phone", ""},
        {"Mobile", ""}, {"Region", ""}
    }

        '-------------------------------------------------------------
        ' 4. Regular‑expressions (compiled for speed).
        '-------------------------------------------------------------
        Dim ops As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Compiled Or RegexOptions.CultureInvariant

        ' IgnoreCase lets the upper-case classes in these patterns match lower-case text too.
        Dim emailRx As New Regex(
            "[A-Z0-9._%+\-]+@[A-Z0-9.\-]+\.[A-Z]{2,}", ops)

        Dim urlRx As New Regex(
            "(?:(?:https?://)|(?:www\.))[A-Z0-9\-]+(?:\.[A-Z0-9\-]+)+(?:/[^\s]*)?", ops)

        '  North‑American style phone numbers, with optional extension
        Dim phoneRx As New Regex(
            "(?<!\w)(?:\+?\d{1,3}[\s\.-]?)?(?:\(?\d{3}\)?[\s\.-]?)\d{3}[\s\.-]?\d{4}(?:\s*(?:x|ext\.?)\s*\d{1,6})?(?!\w)", ops)
        Dim genericPhoneRx As New Regex(
            "(?<!\w)(?!\d{5}-\d{4}(?!\w))(?:\+?\d[\d\(\)\s\.-]{6,}\d)(?:\s*(?:x|ext\.?)\s*\d{1,6})?(?!\w)", ops)

        ' Street starts with a number (after whitespace)
        Dim streetRx As New Regex("^\s*\d+\s+\S.+$", ops)

        ' Suite / Apt / Unit keywords in the same line
        Dim suiteRx As New Regex(
            "\b(?:Suite|Ste\.?|Unit|Apt\.?|Apartment|#)\s*[\w\d\-]+", ops)

        ' City, State Zip on one line (e.g. “Rochester, NY 14616”)
        Dim cityStZipRx As New Regex(
            "^\s*(?<city>[^,]+?),\s*(?<state>[A-Z]{2})\s+(?<zip>\d{5}(?:-\d{4})?)", ops)

        '-------------------------------------------------------------
        ' 5. State abbreviations.
        '-------------------------------------------------------------
        Dim stateDict As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"MI", "MI"}, {"Michigan", "MI"}
    }

        '-------------------------------------------------------------
        ' 6. Walk through the lines and classify.
        ' -------------------------------------------------------------
        Dim phoneFound As Boolean = False

        ' Each field keeps the first line that matches it. One line may fill several fields, such
        ' as a street line that also holds a phone number.
        For i As Integer = 0 To lines.Length - 1

            Dim ln As String = lines(i)
            Dim trimmed As String = ln.Trim()

            ' --------------------------------- EMAIL ------------------------------------------
            Dim isStreetLine As Boolean = streetRx.IsMatch(trimmed)
            Dim isEmailLine As Boolean = emailRx.IsMatch(trimmed)
            Dim isUrlLine As Boolean = urlRx.IsMatch(trimmed)

            If result("Email") = "" AndAlso isEmailLine Then
                Dim em As Object = emailRx.Match(trimmed)
                If em.Success Then result("Email") = em.Value
            End If

            ' --------------------------------- WEB --------------------------------------------
            If result("Web") = "" AndAlso isUrlLine Then
                Dim wm As Object = urlRx.Match(trimmed)
                If wm.Success Then result("Web") = wm.Value
            End If

            ' --------------------------------- PHONE ------------------------------------------

            ' Phone numbers anywhere on the line
            CollectPhonesFromLine(result, trimmed, phoneRx)
            ' Runs after the North-American pattern, and Phone is filled only while empty, so the
            ' stricter match wins when both hit.
            CollectPhonesFromLine(result, trimmed, genericPhoneRx)

            ' --------------------------------- STREET -----------------------------------------
            If result("Street") = "" AndAlso isStreetLine Then
                result("Street") = trimmed
            End If

            ' --------------------------------- STATE, ZIP, CITY fallback ----------------------
            ' City, State Zip on one line
            Dim csz As Match = cityStZipRx.Match(trimmed)
            If result("City") = "" AndAlso csz.Success Then
                result("City") = csz.Groups("city").Value.Trim()
                If result("State") = "" Then result("State") = csz.Groups("state").Value.ToUpperInvariant()
                If result("Zip") = "" Then result("Zip") = csz.Groups("zip").Value
            End If

            ' State alone
            If result("State") = "" AndAlso Regex.IsMatch(trimmed, "^[A-Za-z]{2}$") Then
                ' Any two-letter line is taken as the state, whatever the letters.
                result("State") = trimmed.ToUpperInvariant()
            End If

            ' Zip alone
            If result("Zip") = "" AndAlso Regex.IsMatch(trimmed, "^\d{5}(-\d{4})?$") Then
                result("Zip") = trimmed
            End If

            ' City fallback - seen state & zip immediately next
            If result("City") = "" AndAlso result("State") <> "" AndAlso result("Zip") <> "" Then
                ' Try: if prev line was City and next are State and Zip
                Dim idxState As Integer = Array.FindIndex(lines, Function(l) l.Trim().Equals(result("State"), StringComparison.OrdinalIgnoreCase))
                ' Lines are trimmed and compared ignoring case, so a lower-case or padded state
                ' line is still found.
                Dim idxZip As Integer = Array.FindIndex(lines, Function(l) l.Trim() = result("Zip"))
                ' City is set only when the state line sits directly above the zip line and is not
                ' the first line.
                If idxState > 0 AndAlso idxZip = idxState + 1 Then
                    result("City") = lines(idxState - 1).Trim()
                End If
            End If

        Next

        '-------------------------------------------------------------
        ' 7. Fallback heuristics for Name & Company
        ' -------------------------------------------------------------
        ' If still no name, assume first line is name
        If lines.Length > 0 AndAlso result("Name") = "" Then
            ' Name is never set in the loop, so it is always the first line, trimmed.
            result("Name") = lines(0).Trim()
        End If

        ' If no company yet, guess 2nd line (if it’s not an email/URL/street/state/zip)
        If lines.Length > 1 AndAlso result("Company") = "" Then
            Dim candidate As String = lines(1).Trim()
            ' Company is only ever the second line, and only when it looks like none of these
            ' kinds.
            If Not emailRx.IsMatch(candidate) AndAlso
           Not urlRx.IsMatch(candidate) AndAlso
           Not streetRx.IsMatch(candidate) AndAlso
           Not Regex.IsMatch(candidate, "^[A-Za-z]{2}$") AndAlso
           Not Regex.IsMatch(candidate, "^\d{5}(-\d{4})?$") Then

                result("Company") = candidate
            End If
        End If

        ' Suite, Country, Mobile, Title and Region are never assigned here and come back empty.
        Return result
    End Function

    ' Helper for multi‑phone lines -------------------------------------------------------------
    Private Shared Sub CollectPhonesFromLine(result As Dictionary(Of String, String), line As String, rx As Regex)
        Dim matches As Object = rx.Matches(line)
        If matches Is Nothing OrElse matches.Count = 0 Then Return

        ' Only the first match across all calls is kept; further numbers on the line are ignored.
        For Each m As Match In matches
            ' First occurrence → phone 1
            If result("Phone") = "" Then
                result("Phone") = m.Value
            End If
        Next
    End Sub

End Class
