Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The web field controls (CustomControlsWeb), each used as a page or a layout copy uses it.
''' The controls are made by their type names and used late-bound: the test project does not reference System.Web.
''' </summary>
Public Class WebFieldLabelRichTextAndFontTests

    Private Shared Function NewWebControl(ByVal Name As String) As Object
        Return Activator.CreateInstance(GetType(CustomSubEntity).Assembly.GetType("Gallanex.Common.Classes.CustomControlsWeb." & Name, True))
    End Function

    ''' <summary>
    ''' A web field label can be made without arguments, as page markup and the designer make it, and keeps the text it
    ''' is given (it had only a constructor taking its text, so its making threw MissingMethodException).
    ''' </summary>
    <Fact>
    Public Sub WebFieldLabelCanBeMadeWithoutArguments()
        Dim Label As Object = NewWebControl("LabelFieldGallanex")

        Label.Text = "Company"

        Assert.Equal("Company", CStr(Label.Text))
    End Sub

    ''' <summary>
    ''' A web rich text box given an empty TextASC is cleared (the empty string was taken for Nothing and the old text
    ''' stayed).
    ''' </summary>
    <Fact>
    Public Sub WebRichTextBoxEmptyTextAscClearsTheText()
        Dim Box As Object = NewWebControl("RichTextBoxGallanex")
        Box.TextASC = "Call back on Monday"

        Box.TextASC = ""

        Assert.Equal("", CStr(Box.TextASC))
    End Sub

    ''' <summary>
    ''' A web check box and a web tab drop-down given a fractional font on a server whose culture writes a decimal comma
    ''' write a CSS font size with a decimal point (they wrote "9,75pt", which browsers ignore).
    ''' </summary>
    <Fact>
    Public Sub WebFontSizeIsWrittenWithADecimalPointInACommaCulture()
        Dim Thread As System.Threading.Thread = System.Threading.Thread.CurrentThread
        Dim OldCulture As System.Globalization.CultureInfo = Thread.CurrentCulture
        Dim OldUICulture As System.Globalization.CultureInfo = Thread.CurrentUICulture
        Try
            Dim German As New System.Globalization.CultureInfo("de-DE")
            Thread.CurrentCulture = German
            Thread.CurrentUICulture = German
            Dim FontText As String = "Arial" & German.TextInfo.ListSeparator & " 9" & German.NumberFormat.NumberDecimalSeparator & "75pt"

            For Each Name As String In New String() {"CheckBoxGallanex", "DropDownListTabGallanex"}
                Dim Control As Object = NewWebControl(Name)

                Control.Font = FontText

                Dim Style As Object = Control.Style
                Assert.Equal("9.75pt", CStr(Style.Item("font-size")))
            Next
        Finally
            Thread.CurrentCulture = OldCulture
            Thread.CurrentUICulture = OldUICulture
        End Try
    End Sub

End Class
