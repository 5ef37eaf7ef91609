Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The combo boxes, drop-down lists and tab control (CustomControls), each used as an
''' edit form or layout uses it.
''' </summary>
Public Class ComboAndListControlsTests

    ''' <summary>A value given to the drop-down list (MaxLength left at 0, no limit) selects its item.</summary>
    <Fact>
    Public Sub DropDownListShowsTheValueGivenWithNoMaxLength()
        Using List As New CustomControls.DropDownListGallanex
            List.Items.Add(New Objects.ObjectNamed("North", "North"))
            List.Items.Add(New Objects.ObjectNamed("South", "South"))

            List.Value = "South"

            Assert.Equal("South", List.Value)
            Assert.Equal(1, List.SelectedIndex)
        End Using
    End Sub

    ''' <summary>
    ''' The combo box bound to a custom table's Yes/No field ("Completed", made by CustomSubEntity) shows the
    ''' record's Boolean value.
    ''' </summary>
    <Fact>
    Public Sub ComboBoxShowsABooleanValueOfAYesNoField()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
        Dim Manager = CustomSubEntity.GetEntityManager(Framework, "PROJECTS")
        Using Combo As New CustomControls.ComboBoxGallanex
            Combo.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Completed", Manager)

            Combo.Value = True

            Assert.Equal("True", Combo.Text)
        End Using
    End Sub

    ''' <summary>
    ''' A URL validated in the URL combo box whose MRU key does not exist yet is stored as url1 under that key.
    ''' </summary>
    <Fact>
    Public Sub UrlComboBoxStoresTheFirstUrlUnderANewKey()
        Dim KeyName As String = "Software\GallanexTests85\" & Guid.NewGuid().ToString("N")
        Try
            Using Combo As New CustomControls.ComboBoxURLGallanex
                Combo.MRUKeyHive = CustomControls.MRUKeyHive.CurrentUser
                Combo.MRUKey = KeyName
                Combo.Text = "http://example.org/"

                GetType(CustomControls.ComboBoxURLGallanex).GetMethod("OnValidated", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Combo, {EventArgs.Empty})
            End Using

            Using Key As RegistryKey = Registry.CurrentUser.OpenSubKey(KeyName)
                Assert.NotNull(Key)
                Assert.Equal("http://example.org/", Key.GetValue("url1"))
            End Using
        Finally
            Registry.CurrentUser.DeleteSubKeyTree("Software\GallanexTests85", False)
        End Try
    End Sub

    ''' <summary>
    ''' The checked combo box greyed (isEnabled False) as a designer does it, before it is placed on its
    ''' parent, takes the parent's colour once placed.
    ''' </summary>
    <Fact>
    Public Sub CheckedComboBoxGreyedBeforeItsParentTakesTheParentsColour()
        Using Parent As New Panel With {.BackColor = Drawing.Color.LightGray}
            ' Made by its type name: the test project does not reference the grid library it derives from.
            Dim Combo As Control = CType(Activator.CreateInstance(GetType(CustomSubEntity).Assembly.GetType("Gallanex.Common.Classes.CustomControls.ComboBoxCheckedGallanex", True)), Control)

            Combo.GetType().GetProperty("isEnabled").SetValue(Combo, False)
            Parent.Controls.Add(Combo)

            Assert.Equal(Drawing.Color.LightGray, Combo.BackColor)
        End Using
    End Sub

    ''' <summary>The tab control's headers hidden (ShowTabs False) come back when ShowTabs is set again.</summary>
    <Fact>
    Public Sub TabControlShowsItsHeadersAgain()
        Using Tabs As New CustomControls.TabControlGallanex
            Tabs.TabPages.Add("One")
            Dim Before As Drawing.Size = Tabs.ItemSize
            Dim BeforeMode As TabSizeMode = Tabs.SizeMode

            Tabs.ShowTabs = False
            Tabs.ShowTabs = True

            Assert.Equal(Before, Tabs.ItemSize)
            Assert.Equal(BeforeMode, Tabs.SizeMode)
        End Using
    End Sub

End Class
