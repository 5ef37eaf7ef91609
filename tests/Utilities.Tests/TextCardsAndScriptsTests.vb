Imports Gallanex.Common.Utilities
Imports Xunit

Public Class TextCardsAndScriptsTests

    <Fact>
    Public Sub StripNonNumeric_keeps_the_decimal_point_after_a_thousands_comma()
        Assert.Equal("1,234.56", Strings.StripNonNumeric("$1,234.56"))
    End Sub

    <Fact>
    Public Sub Card_checks_refuse_an_empty_number_and_accept_an_enRoute_card()
        Assert.False(Etier.CreditCardValidator.ValidateCardNumber(""))
        Dim Validator As New Etier.CreditCardValidator
        Validator.AcceptedCardTypes = "enRoute"
        Assert.True(Validator.IsValidCardType("201400000000009"))
        Validator.AcceptedCardTypes = "DinersClub"
        Assert.False(Validator.IsValidCardType("201400000000009"))
    End Sub

    <Fact>
    Public Sub A_VB_script_reads_the_record_it_is_run_on_as_CustomSubEntity()
        Dim Compiler As New CompilerDynamicVB(Nothing, Nothing)
        Assert.Equal("Row 7", Compiler.CompileAndRunCode("VB", "Return CustomSubEntity", Nothing, "Row 7"))
    End Sub
End Class
