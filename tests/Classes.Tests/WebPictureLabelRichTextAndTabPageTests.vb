Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The web field controls (CustomControlsWeb), each used as a page or a layout copy uses it.
''' The controls are made by their type names and used late-bound: the test project does not reference System.Web.
''' </summary>
Public Class WebPictureLabelRichTextAndTabPageTests

    Private Shared Function NewWebControl(ByVal Name As String) As Object
        Return Activator.CreateInstance(GetType(CustomSubEntity).Assembly.GetType("Gallanex.Common.Classes.CustomControlsWeb." & Name, True))
    End Function

    ''' <summary>
    ''' A web picture box can be made and placed with its size (its making threw InvalidCastException, so no page could hold one).
    ''' </summary>
    <Fact>
    Public Sub WebPictureBoxCanBePlacedWithItsSize()
        Dim Picture As Object = NewWebControl("PictureBoxGallanex")

        Picture.Size = "120, 40"

        Dim Style As Object = Picture.Style
        Assert.Equal("120px", CStr(Style.Item("Width")))
        Assert.Equal("40px", CStr(Style.Item("Height")))
    End Sub

    ''' <summary>
    ''' A web label given the size read from another keeps its width and height (they came back swapped, each as "NNpxpx").
    ''' </summary>
    <Fact>
    Public Sub WebLabelSizeCopiedFromAnotherKeepsWidthAndHeight()
        Dim Source As Object = NewWebControl("LabelGallanex")
        Dim Copy As Object = NewWebControl("LabelGallanex")
        Source.Size = "200, 24"

        Copy.Size = Source.Size

        Dim Style As Object = Copy.Style
        Assert.Equal("200px", CStr(Style.Item("Width")))
        Assert.Equal("24px", CStr(Style.Item("Height")))
    End Sub

    ''' <summary>
    ''' A web rich text box changed from a bold font to a regular one reads back the regular font and is no longer bold
    ''' (its font read back as nothing, and the bold weight stayed).
    ''' </summary>
    <Fact>
    Public Sub WebRichTextBoxRegularFontAfterBoldReadsBackAndIsNotBold()
        Dim Box As Object = NewWebControl("RichTextBoxGallanex")
        Box.Font = "Arial, 9pt, style=Bold"

        Box.Font = "Arial, 9pt"

        Assert.Equal("Arial, 9pt", CStr(Box.Font))
        Dim Style As Object = Box.Style
        Assert.Null(Style.Item("font-weight"))
    End Sub

    ''' <summary>
    ''' A web rich text box given RTF text gives the same text back (it kept none of it and read back nothing).
    ''' </summary>
    <Fact>
    Public Sub WebRichTextBoxGivesBackTheRtfItWasGiven()
        Dim Box As Object = NewWebControl("RichTextBoxGallanex")
        Dim Rtf As String = "{\rtf1\ansi Project notes\par}"

        Box.TextRTF = Rtf

        Assert.Equal(Rtf, CStr(Box.TextRTF))
    End Sub

    ''' <summary>
    ''' A web tab page's Text reads back the caption it was given (it read back the empty client id).
    ''' </summary>
    <Fact>
    Public Sub WebTabPageTextReadsBackItsCaption()
        Dim Page As Object = NewWebControl("TabPageGallanex")

        Page.Text = "Details"

        Assert.Equal("Details", CStr(Page.Text))
    End Sub

End Class
