Imports System.Windows.Forms
Imports Gallanex.Common.DocEngine
Imports Xunit

''' <summary>
''' DocEngine's HTML preview and document-name dialog (the built 013 copies).
''' </summary>
Public Class DocEnginePrintTests

    ''' <summary>The HTML the preview's editor shows (read late bound: the tests do not name the editor's type).</summary>
    Private Shared Function Shown(ByVal Preview As Form) As String
        Dim Editor As Object = Preview.Controls.Find("HtmlEditControl1", True).Single()
        Return CStr(Editor.DocumentHTML)
    End Function

    ''' <summary>A file that starts with its body tag shows the body (the whole file, tags and all, was shown).</summary>
    <Fact>
    Public Sub PreviewOfAFileStartingWithItsBodyShowsTheBody()
        ' The preview opens inside ACT!, whose application its fields read.
        Dim App As Act.UI.ActApplication = DocEngineTests.LogOn()
        Try
            Using Preview As New frmHTMLPreview("<body>Dear Lee</body>", "Spring order", "lee@example.org")
                Assert.Equal("Dear Lee", Shown(Preview))
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>A file without its closing body tag shows the rest of its text (building the preview threw).</summary>
    <Fact>
    Public Sub PreviewOfAFileWithoutItsClosingBodyTagShowsTheRest()
        ' The preview opens inside ACT!, whose application its fields read.
        Dim App As Act.UI.ActApplication = DocEngineTests.LogOn()
        Try
            Using Preview As New frmHTMLPreview("<html><body>Dear Lee", "Spring order", "lee@example.org")
                Assert.Equal("Dear Lee", Shown(Preview))
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The document-name dialog opens on the Contact table with its fields listed (no table was
    ''' selected and the field list stayed empty).
    ''' </summary>
    <Fact>
    Public Sub DocumentNameDialogOpensOnTheContactFields()
        Dim App As Act.UI.ActApplication = DocEngineTests.LogOn()
        Try
            Using Dialog As New frmDialogPrintEntityDocName(App.ActFramework, "", Gallanex.Common.Classes.ACTData.ACTTableName.Contacts)
                Dim Tables As ListBox = CType(Dialog.Controls.Find("lstTables", True).Single(), ListBox)
                Dim Fields As ListBox = CType(Dialog.Controls.Find("lstFields", True).Single(), ListBox)

                Assert.Equal("Contact", CStr(Tables.SelectedItem))
                Assert.NotEmpty(Fields.Items)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The print dialog opened on an opportunity alone (as the opportunity list opens it: no activity, no record)
    ''' lists the opportunity under Opportunities, whose box it attaches to (it listed the opportunity's contacts).
    ''' </summary>
    <Fact>
    Public Sub PrintDialogOnAnOpportunityListsTheOpportunity()
        Dim App As Act.UI.ActApplication = DocEngineTests.LogOn()
        Try
            Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "pe-" & Guid.NewGuid().ToString("N")) & "\"
            Dim Workgroup As String = App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString()
            Dim Opportunity As Object = App.ActFramework.Opportunities.GetOpportunities(Nothing)(0)
            Using Dialog As New frmDialogPrintEntity(App, App.ActFramework, Nothing, Nothing, Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity, "", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Opportunity, Nothing, Nothing, Nothing,
                                                     New Gallanex.Common.Classes.Preferences_Impact(Folder, Workgroup), New Gallanex.Common.Classes.Preferences_View(Folder, Workgroup, "Sample", "OPPORTUNITY", False, ""), 0, 1, 1)
                Dim List As CheckedListBox = CType(Dialog.Controls.Find("ListBoxContacts", True).Single(), CheckedListBox)
                Assert.Equal(New Object() {Opportunity}, List.Items.Cast(Of Object)().ToArray())
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
