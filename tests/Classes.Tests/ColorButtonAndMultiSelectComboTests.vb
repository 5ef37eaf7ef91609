Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The field controls (CustomControls), each used as an edit form uses it.
''' </summary>
Public Class ColorButtonAndMultiSelectComboTests

    ''' <summary>A click on the colour button stores the colour it shows.</summary>
    <Fact>
    Public Sub ColorButtonClickStoresTheSelectedColour()
        ' Made by its type name: the test project does not reference the Janus library it derives from.
        Using Button As Control = CType(Activator.CreateInstance(GetType(CustomSubEntity).Assembly.GetType("Gallanex.Common.Classes.CustomControls.ColorButtonGallanex", True)), Control)
            Button.GetType().GetProperty("SelectedColor").SetValue(Button, Drawing.Color.Red)

            GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Button, {EventArgs.Empty})

            Assert.Equal(Drawing.Color.Red.ToArgb(), CInt(Button.GetType().GetProperty("ValueColor").GetValue(Button)))
        End Using
    End Sub

    ''' <summary>
    ''' Items checked in code on a multi-select combo whose dropdown is closed show as its text.
    ''' </summary>
    <Fact>
    Public Sub MultiSelectComboCheckedWhileClosedShowsTheCheckedItems()
        Using Combo As New CustomControls.ComboBoxGallanex
            Combo.intListType = 1
            Dim Dropdown As Object = GetType(CustomControls.ComboBoxMultiSelect).GetField("dropdown", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Combo)
            Dim List As CheckedListBox = CType(Dropdown.GetType().GetField("ddListBoxChecked").GetValue(Dropdown), CheckedListBox)
            For Each Name As String In {"Red", "Blue"}
                Combo.Items.Add(New Objects.ObjectNamed(Name, Name))
                List.Items.Add(New Objects.ObjectNamed(Name, Name))
            Next

            Combo.SetItemChecked(0, True)
            Combo.SetItemChecked(1, True)

            Assert.Equal("Red; Blue", Combo.Text)
        End Using
    End Sub

End Class
