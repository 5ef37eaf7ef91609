Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls

''' <summary>
''' The buttons, combo boxes and pickers (CustomControls), each used as a form, a binding or the
''' form designer's property grid uses it.
''' </summary>
Public Class ButtonsCombosAndPickersTests

    ''' <summary>
    ''' A colour loaded into the colour button through ValueColor (as the binding loads a stored colour) is the colour the
    ''' button shows (it kept showing its earlier colour, so a later click or change overwrote the stored one).
    ''' </summary>
    <Fact>
    Public Sub ColorButtonShowsAColourLoadedThroughValueColor()
        ' Made by its type name: the test project does not reference the Janus library it derives from.
        Using Button As Control = CType(Activator.CreateInstance(GetType(CustomSubEntity).Assembly.GetType("Gallanex.Common.Classes.CustomControls.ColorButtonGallanex", True)), Control)
            Button.GetType().GetProperty("ValueColor").SetValue(Button, Color.Red.ToArgb())

            Assert.Equal(Color.Red.ToArgb(), CType(Button.GetType().GetProperty("SelectedColor").GetValue(Button), Color).ToArgb())
            Assert.Equal(Color.Red.ToArgb(), CInt(Button.GetType().GetProperty("ValueColor").GetValue(Button)))
        End Using
    End Sub

    ''' <summary>
    ''' A colour drop-down made in code, with no ColorType set, lists its colours, selects the one given and reads back its
    ''' name (its list stayed empty, so nothing could be chosen, and SelectedText was always empty).
    ''' </summary>
    <Fact>
    Public Sub ColorDropDownMadeInCodeSelectsAListedColourAndReadsItsName()
        Using DropDown As New ColorDropDownGallanex()
            DropDown.SelectedColor = Color.Pink

            Assert.Equal(4, DropDown.SelectedIndex)
            Assert.Equal("Pink", DropDown.SelectedText)
        End Using
    End Sub

    ''' <summary>
    ''' A colour drop-down given a colour that is not listed keeps that colour (the cleared selection replaced it with an
    ''' empty colour).
    ''' </summary>
    <Fact>
    Public Sub ColorDropDownKeepsAnUnlistedColour()
        Using DropDown As New ColorDropDownGallanex()
            DropDown.ColorType = ColorDropDownGallanex.ColorEnum.KnownColor
            DropDown.SelectedColor = Color.Pink

            DropDown.SelectedColor = Color.Orange

            Assert.Equal(-1, DropDown.SelectedIndex)
            Assert.Equal(Color.Orange, DropDown.SelectedColor)
        End Using
    End Sub

    ''' <summary>
    ''' The DLL button's file name shows in the property grid with a file picker, and its class and method names show as
    ''' text (the file picker was named as their converter, so the grid could not make a converter for any of them).
    ''' </summary>
    <Fact>
    Public Sub DllButtonPropertiesShowInThePropertyGrid()
        Dim Properties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(GetType(ButtonDynamicDLLGallanex))

        For Each Name As String In {"DllFileName", "DllClass", "DllMethod"}
            Assert.IsAssignableFrom(Of TypeConverter)(Properties(Name).Converter)
        Next
        Dim FileEditor As Object = Properties("DllFileName").GetEditor(GetType(Design.UITypeEditor))
        Assert.NotNull(FileEditor)
        Assert.Equal("FileNameEditor", FileEditor.GetType().Name)
        Assert.Null(Properties("DllClass").GetEditor(GetType(Design.UITypeEditor)))
    End Sub

End Class
