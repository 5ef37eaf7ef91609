Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The view options dialog (frmDesigner) on the sample database's contacts, over a view whose
''' preferences hold no virtual mode yet.
''' </summary>
Public Class DesignerVirtualModeTests

    ''' <summary>
    ''' With no virtual mode saved, the dialog shows the view's default (0, Automatic) and saving
    ''' stores that, not the -1 of an empty choice.
    ''' </summary>
    <Fact>
    Public Sub DesignerWithNoVirtualModeSavedShowsAndSavesTheDefault()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Dim Prefs As New Preferences_Impact(Folder, "", "Sample")
            Prefs.SharedPreferences = False
            Dim PrefsView As New Preferences_View(Folder, "", "Sample", "CONTACT", False, "")
            Dim Key As String = "List.None.VirtualMode.Preference"
            Assert.Equal("", PrefsView.GetValue(Key))

            Dim Grid As New Janus.Windows.GridEX.GridEX
            Grid.RootTable = New Janus.Windows.GridEX.GridEXTable
            Using Form As frmDesigner = DesignerTests.Designer(App, Grid, Prefs, PrefsView)
                Form.Show()
                Assert.Equal(0, DesignerTests.Find(Of ComboBox)(Form, "cboVirtualMode").SelectedIndex)
                DesignerTests.Find(Of Button)(Form, "uiBtnSave").PerformClick()
                Assert.Equal(DialogResult.OK, Form.DialogResult)
            End Using
            Assert.Equal("0", PrefsView.GetValue(Key))
        Finally
            App.Close()
            If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
