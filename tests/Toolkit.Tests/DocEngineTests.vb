Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.DocEngine
Imports Xunit

''' <summary>
''' DocEngine on the sample database, logged on as Alex Reed: the template merge (the fields named
''' in double angle brackets take the values of a sample contact) and the report run modes.
''' </summary>
Public Class DocEngineTests

    Friend Shared Function LogOn(Optional ByVal Edit As Action(Of XElement) = Nothing) As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(DocEngineTests).Assembly.Location), "sample.xml"), File)
        If Edit IsNot Nothing Then
            Dim Data As XElement = XElement.Load(File)
            Edit(Data)
            Data.Save(File)
        End If
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    Private Shared Function Merge(ByVal Template As String) As String
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Folder As String = Path.Combine(Path.GetTempPath(), "de-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
            Directory.CreateDirectory(Folder)
            File.WriteAllText(Folder & "letter.htm", Template)
            Dim Dana As Act.Framework.Contacts.Contact = Nothing
            For Each Contact As Act.Framework.Contacts.Contact In App.ActFramework.Contacts.GetContacts(Nothing)
                If Contact.FullName = "Dana Moss" Then Dana = Contact
            Next
            Dim Documents As New MergeDocuments(App, App.ActFramework, Dana)
            Return Documents.GetMessageBody(Folder & "letter.htm", New PreferencesDataSet(Folder))
        Finally
            App.Close()
        End Try
    End Function

    <Fact>
    Public Sub TemplateTakesTheContactsFields()
        Assert.Equal("Dear Dana Moss of Northwind Tools, Springfield (555-0102)",
                     Merge("Dear <<Contact>> of <<Company>>, <<City>> (<<Phone>>)"))
    End Sub

    Private Shared Function RunModes(ByVal Form As Form) As Janus.Windows.EditControls.UIComboBox
        Return DirectCast(Form.Controls.Find("cboRunReportMode", True)(0), Janus.Windows.EditControls.UIComboBox)
    End Function

    ''' <summary>
    ''' The report options list DocEngine's report run modes; the mode chosen is kept (where
    ''' Reports.Run reads it) and shown again.
    ''' </summary>
    <Fact>
    Public Sub ReportOptionsListTheRunModesAndKeepTheChoice()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Using Options As New frmReportingOptions(App.ActFramework)
                Options.Show()
                Dim Modes As New List(Of Reports.RunMode)
                For Each Item As Janus.Windows.EditControls.UIComboBoxItem In RunModes(Options).Items
                    Modes.Add(CType(DirectCast(Item.Value, Gallanex.Common.Classes.Objects.ObjectNamed).Value, Reports.RunMode))
                Next
                Assert.Equal(New Reports.RunMode() {Reports.RunMode.ProcessAutoRun, Reports.RunMode.InternalRun, Reports.RunMode.InternalAutoRun, Reports.RunMode.ProcessStart, Reports.RunMode.ProcessStartAdmin}, Modes.ToArray())
                RunModes(Options).SelectedIndex = 3
                DirectCast(Options.Controls.Find("uiBtnOK", True)(0), Button).PerformClick()
            End Using
            Using Options As New frmReportingOptions(App.ActFramework)
                Assert.Equal(Reports.RunMode.ProcessStart, CType(DirectCast(RunModes(Options).SelectedValue, Gallanex.Common.Classes.Objects.ObjectNamed).Value, Reports.RunMode))
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>A field the database has not merges as the empty-field text, and the rest of the template still merges.</summary>
    <Fact>
    Public Sub UnknownFieldMergesAsTheEmptyFieldText()
        Assert.Equal("Dear ____________ of Springfield", Merge("Dear <<Shoe Size>> of <<City>>"))
    End Sub

End Class
