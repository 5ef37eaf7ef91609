Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The colour button (CustomControls) and the web drop-down list (CustomControlsWeb),
''' each used as a form or layout uses it.
''' </summary>
Public Class ColorAndWebControlsTests

    ''' <summary>
    ''' A colour chosen in the colour button's picker, with no click after it, is the value the bound field gets.
    ''' </summary>
    <Fact>
    Public Sub ColorButtonStoresAColourPickedWithoutAClick()
        ' Made by its type name: the test project does not reference the Janus library it derives from.
        Using Button As Control = CType(Activator.CreateInstance(GetType(CustomSubEntity).Assembly.GetType("Gallanex.Common.Classes.CustomControls.ColorButtonGallanex", True)), Control)
            Button.GetType().GetProperty("SelectedColor").SetValue(Button, Drawing.Color.Red)

            Assert.Equal(Drawing.Color.Red.ToArgb(), CInt(Button.GetType().GetProperty("ValueColor").GetValue(Button)))
        End Using
    End Sub

    ''' <summary>
    ''' A web drop-down list given the size read from another keeps its width and height in valid CSS.
    ''' </summary>
    <Fact>
    Public Sub WebDropDownListSizeCopiedFromAnotherKeepsWidthAndHeight()
        ' Made by its type name and used late-bound: the test project does not reference System.Web.
        Dim ListType As Type = GetType(CustomSubEntity).Assembly.GetType("Gallanex.Common.Classes.CustomControlsWeb.DropDownListGallanex", True)
        Dim Source As Object = Activator.CreateInstance(ListType)
        Dim Copy As Object = Activator.CreateInstance(ListType)
        Source.Size = "200, 24"

        Copy.Size = Source.Size

        Dim Style As Object = Copy.Style
        Assert.Equal("200px", CStr(Style.Item("Width")))
        Assert.Equal("24px", CStr(Style.Item("Height")))
    End Sub

End Class
