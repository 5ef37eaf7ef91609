Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The views' selection dialogs: the calendar's resource set builder and the bundle
''' picker.
''' </summary>
Public Class ResourceSetAndBundleSelectionTests

    ''' <summary>
    ''' Saving an edited resource set with "Room B" selected leaves "Room" disabled (a substring test on the joined
    ''' names enabled it too).
    ''' </summary>
    <Fact>
    Public Sub SavingAnEditedSetEnablesOnlyTheSelectedResources()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "sets-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(Folder)
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn(Sub(Data As XElement) Data.Add(
            XElement.Parse("<Resource><ID>00000000-0000-0000-0010-000000000001</ID><Name>Room</Name></Resource>"),
            XElement.Parse("<Resource><ID>00000000-0000-0000-0010-000000000002</ID><Name>Room B</Name></Resource>")))
        Try
            Dim Resources() As Act.Framework.ActivityResources.ActivityResource = App.ActFramework.ActivityResources.GetResources()
            Using Builder As New frmResourceSetBuilder(App, App.ActFramework, Folder, False)
                DesignerTests.Find(Of ListBox)(Builder, "lbAvail").Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Resources(0), Resources(0).Name))
                DesignerTests.Find(Of ListBox)(Builder, "lbSelected").Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Resources(1), Resources(1).Name))
                DesignerTests.Find(Of Control)(Builder, "txtSetName").Text = "Rooms"
                Builder.Show()
                DesignerTests.Find(Of Button)(Builder, "uiBtnSave").PerformClick()
            End Using
            Dim Saved As New Gallanex.Common.GridEx.Rules
            Saved.ReadXml(Folder & "Rooms.res")
            Assert.Equal({"Room:False", "Room B:True"}, Saved.Tables("Rules").Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("Column2")) & ":" & CStr(R("isEnabled"))).ToArray())
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Choosing Show all in the bundle picker, after a bundle, leaves Design Bundle disabled (SetPrefValue turned it
    ''' on again, and it opened a designer for set 0).
    ''' </summary>
    <Fact>
    Public Sub ShowAllLeavesDesignBundleDisabled()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
        Dim Prefs As New Gallanex.Common.Classes.Preferences_View(Folder, Folder, "Sample", "OPPORTUNITY", False, "")
        Prefs.SetValue("Products.SelectedSet", "1")
        Prefs.SetValue("Products.Guids.Set1", "00000000-0000-0000-0008-000000000001|")
        Using Picker As New frmSetProducts(Nothing, Nothing, Nothing, Prefs, 1)
            Picker.Show()
            DesignerTests.Find(Of Janus.Windows.EditControls.UIRadioButton)(Picker, "uiRadShowAll").Checked = True
            Assert.False(DesignerTests.Find(Of Control)(Picker, "uibtnBuildSet").Enabled)
        End Using
    End Sub

End Class
