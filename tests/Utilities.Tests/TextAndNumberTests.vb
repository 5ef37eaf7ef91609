Imports Gallanex.Common.Utilities
Imports Xunit

Public Class TextAndNumberTests

    <Fact>
    Public Sub ProperCase_capitalises_each_word()
        Assert.Equal("John Smith", Strings.ProperCase("jOHN smith"))
    End Sub

    <Fact>
    Public Sub StripNonNumeric_keeps_digits_of_a_phone_entry()
        Assert.Equal("5551234567", Strings.StripNonNumeric("(555) 123 4567"))
    End Sub

    <Fact>
    Public Sub SplitDelimitedLine_keeps_delimiters_inside_qualifiers()
        Dim parts = Strings.SplitDelimitedLine("a,""b c"",d", ",", """")
        Assert.Equal(3, parts.Count)
        Assert.Equal("b c", CType(parts(2), MySection).Section)
    End Sub

    <Fact>
    Public Sub PluralToSingular_names_one_record()
        Assert.Equal("Company", Strings.PluralToSingular("Companies"))
        Assert.Equal("contact", Strings.PluralToSingular("contacts"))
    End Sub

    <Fact>
    Public Sub GetNumberWords_spells_an_amount()
        Assert.Equal("One Hundred Twenty Three Dollars 45/100", Strings_Trim(Numbers.GetNumberWords(123.45)))
    End Sub

    Private Shared Function Strings_Trim(s As String) As String
        Return System.Text.RegularExpressions.Regex.Replace(s, "\s+", " ").Trim()
    End Function

    <Fact>
    Public Sub Age_in_years_counts_only_full_years()
        Assert.Equal("19", DateStrings.GetAge(#3/15/2000#, #3/10/2020#))
        Assert.Equal("20", DateStrings.GetAge(#3/15/2000#, #3/15/2020#))
        Assert.Contains("20y", DateStrings.CalculateAge(#1/1/2000#, DateStrings.AgeInterval.Year, #6/1/2020#))
    End Sub

    <Fact>
    Public Sub Luhn_check_accepts_a_valid_card_and_refuses_a_changed_digit()
        Assert.True(CreditCards.ValidateCCNumber("4111111111111111"))
        Assert.False(CreditCards.ValidateCCNumber("4111111111111112"))
        Assert.True(Etier.CreditCardValidator.ValidateCardNumber("5500000000000004"))
        Assert.False(Etier.CreditCardValidator.ValidateCardNumber("5500000000000005"))
    End Sub

    <Fact>
    Public Sub Distance_New_York_to_Los_Angeles_in_miles()
        Dim miles = DistanceAlgorithm.DistanceBetweenPlaces(-74.006, 40.7128, -118.2437, 34.0522)
        Assert.InRange(miles, 2430.0, 2470.0)
    End Sub

    <Fact>
    Public Sub ContactParser_reads_a_pasted_card()
        Dim text = "Jane Doe" & vbTab & "Acme Inc" & vbTab & "12 Main Street" & vbTab & "Springfield" & vbTab & "IL" & vbTab & "62701" & vbTab & "jane@acme.com" & vbTab & "(217) 555-0100"
        Dim d = ContactParser.ParseContactElements(text)
        Assert.Equal("Jane Doe", d("Name"))
        Assert.Equal("Acme Inc", d("Company"))
        Assert.Equal("12 Main Street", d("Street"))
        Assert.Equal("Springfield", d("City"))
        Assert.Equal("IL", d("State"))
        Assert.Equal("62701", d("Zip"))
        Assert.Equal("jane@acme.com", d("Email"))
        Assert.Equal("(217) 555-0100", d("Phone"))
    End Sub

    <Fact>
    Public Sub EmailAddressExtractor_finds_the_signature_address()
        Dim body = "Hi," & vbCrLf & "see you." & vbCrLf & "Jane" & vbCrLf & "12 Main Street" & vbCrLf & "Springfield, IL 62701"
        Dim found = EmailAddressExtractor.ExtractAddressesFromBody(body)
        Assert.NotEmpty(found)
        Assert.Equal("Springfield", found(0).City)
        Assert.Equal("62701", found(0).Zip)
        Assert.Equal("acme.com", EmailAddressExtractor.ExtractDomain("Jane@ACME.com"))
    End Sub

    <Fact>
    Public Sub Colors_Lighten_moves_towards_white()
        Dim c = Colors.Lighten(Color.FromArgb(100, 100, 250), 0.2)
        Assert.Equal(151, CInt(c.R))
        Assert.Equal(255, CInt(c.B))
    End Sub
End Class
