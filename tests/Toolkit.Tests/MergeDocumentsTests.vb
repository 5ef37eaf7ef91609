Imports System.IO
Imports System.Windows.Forms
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

    ''' <summary>
    ''' A report template that needs a higher security role than the user's is refused and not opened in the
    ''' designer.
    ''' </summary>
    <Fact>
    Public Sub ReportTemplateAboveTheUsersRoleIsRefused()
        ImpactReportDesignerTests.WatchOpeningReportWindows()
        Dim App As Act.UI.ActApplication = DocEngineTests.LogOn(Sub(Data) Data.Elements("User").First().Element("Role").Value = "Standard")
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "de99-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim Template As String = Path.Combine(Folder, "Managers.repx")
        Gallanex.Common.Reporting.Report.CreateReport("", Gallanex.Common.Reporting.ReportType.Table, "CONTACT", "SELECT CONTACT.CONTACT FROM [CONTACT]", "Sample", Template, "", "Alex Reed", Gallanex.Common.Reporting.Data.SecurityRoles.Manager, "Sales", True)
        Dim Refused As Boolean = False
        Dim Hand As New Timer With {.Interval = 150}
        AddHandler Hand.Tick, Sub()
                                  For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                      If F.Visible AndAlso F.GetType().FullName.Contains("MessageBox") Then
                                          Refused = True
                                          F.DialogResult = DialogResult.OK
                                      End If
                                  Next
                              End Sub
        Hand.Start()
        Try
            MergeDocuments.TemplateOpenWithReportDesigner(App, App.ActFramework, Template, Nothing, "", Nothing)
        Finally
            Hand.Stop()
        End Try
        Dim Designers As List(Of Gallanex.Common.Reporting.frmReportDesigner) = Application.OpenForms.OfType(Of Gallanex.Common.Reporting.frmReportDesigner).ToList()
        Designers.ForEach(Sub(Designer) Designer.Dispose())
        App.Close()
        Directory.Delete(Folder, True)
        Assert.Empty(Designers)
        Assert.True(Refused)
    End Sub

End Class
