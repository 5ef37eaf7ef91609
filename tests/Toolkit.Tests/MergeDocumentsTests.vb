Imports System.IO
Imports Gallanex.Common.DocEngine
Imports Xunit

''' <summary>
''' MergeDocuments (the built 013 copy): the template merge of DocEngine on the sample
''' database, logged on as Alex Reed.
''' </summary>
Public Class MergeDocumentsTests

    ''' <summary>A folder of its own holding the template Text as letter.htm, and the preferences kept there.</summary>
    Private Shared Function NewTemplate(ByVal Text As String, ByRef Preferences As PreferencesDataSet) As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "de99-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(Folder)
        File.WriteAllText(Folder & "letter.htm", Text)
        Preferences = New PreferencesDataSet(Folder)
        Return Folder & "letter.htm"
    End Function

    Private Shared Function Dana(ByVal App As Act.UI.ActApplication) As Act.Framework.Contacts.Contact
        For Each Contact As Act.Framework.Contacts.Contact In App.ActFramework.Contacts.GetContacts(Nothing)
            If Contact.FullName = "Dana Moss" Then Return Contact
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A right bracket pair before the first field leaves the rest of the text as it is and the field still
    ''' merges (the whole message came back empty).
    ''' </summary>
    <Fact>
    Public Sub TextWithARightBracketBeforeTheFieldStillMerges()
        Dim App As Act.UI.ActApplication = DocEngineTests.LogOn()
        Try
            Dim Preferences As PreferencesDataSet = Nothing
            Dim Template As String = NewTemplate("Prices >> see the list. Dear <<Contact>> of <<City>>", Preferences)
            Dim Documents As New MergeDocuments(App, App.ActFramework, Dana(App))
            Assert.Equal("Prices >> see the list. Dear Dana Moss of Springfield", Documents.GetMessageBody(Template, Preferences))
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A product's discount merges in the discount format set in the preferences (a format other than "p" or
    ''' "P" was ignored and the stored 15 printed as 1,500 %).
    ''' </summary>
    <Fact>
    Public Sub ProductDiscountTakesTheFormatOfThePreferences()
        Dim App As Act.UI.ActApplication = DocEngineTests.LogOn(Sub(Data) Data.Elements("OpportunityProduct").First().Element("Discount").Value = "15")
        Try
            Dim Preferences As PreferencesDataSet = Nothing
            Dim Template As String = NewTemplate("Discount: <<[ACTFIELD]PRODUCT_SERVICE.DISCOUNT>>", Preferences)
            Preferences.SetValue("Discount.FormatString", "0.00")
            Dim Documents As New MergeDocuments(App, App.ActFramework, Dana(App))
            For Each Opportunity As Act.Framework.Opportunities.Opportunity In App.ActFramework.Opportunities.GetOpportunities()
                If Opportunity.Name = "Tool supply 2025" Then Documents.CurrentOpportunity = Opportunity
            Next
            Assert.Equal("Discount: 15.00", Documents.GetMessageBodyFromHTML(Template, Nothing, Preferences))
        Finally
            App.Close()
        End Try
    End Sub

End Class
