Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The label and web browser controls: LabelGallanex (the built 005 copy in
''' CustomControls.2.vb) and WebBrowserGallanex (the built 008 copy).
''' </summary>
Public Class LabelAndBrowserControlsTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>
    ''' A field label set to a contact field shows the field's display name, and its label's
    ''' LabelText (the caption the layout designer shows and saves) is that name too, not the
    ''' caption it was built with.
    ''' </summary>
    <Fact>
    Public Sub FieldLabelSetToAContactFieldReportsTheFieldNameAsItsLabelText()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Alex As Act.Framework.Contacts.Contact = Framework.Contacts.GetContactsByID(Nothing, {New Guid("00000000-0000-0000-0002-000000000001")})(0)

        Using FieldLabel As New usrLabelGallanexACT With {.ACTTable = "TBL_CONTACT", .ACTField = "TBL_CONTACT.BUSINESS_PHONE"}
            Assert.True(FieldLabel.SetLabel(Framework, Alex))

            Assert.Equal("Phone", FieldLabel.Label1.Text)
            Assert.Equal("Phone", FieldLabel.Label1.LabelText)
        End Using
    End Sub

    ''' <summary>
    ''' A web browser control switched off before it is placed on its parent, as a form's designer
    ''' code does, stays switched off and then takes its parent's colour.
    ''' </summary>
    <Fact>
    Public Sub BrowserSwitchedOffBeforeItIsPlacedTakesItsParentsColour()
        Using Host As New Panel With {.BackColor = Color.Khaki}, Browser As New CustomControls.WebBrowserGallanex
            Browser.isEnabled = False
            Host.Controls.Add(Browser)

            Assert.False(Browser.isEnabled)
            Assert.Equal(Color.Khaki, Browser.BackColor)
        End Using
    End Sub

End Class
