Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The memory settings window that the about window's memory tab opens (frmSettings): the reset
''' interval and memory floor follow "Reset Memory Automatically", the toolbar choice follows
''' "Place button on ACT Toolbar", and Reset Defaults turns both on.
''' </summary>
Public Class MemorySettingsTests

    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub ResetDefaultsTurnsOnAutomaticResetAndTheToolbarButton()
        Using form As New frmSettings()
            form.Show()
            Dim timer As ComboBox = Find(Of ComboBox)(form, "cboTimer")
            Dim floor As ComboBox = Find(Of ComboBox)(form, "cboFloor")
            Dim toolBarEvent As ComboBox = Find(Of ComboBox)(form, "cboToolBarEvent")
            Assert.False(timer.Enabled)
            Assert.False(floor.Enabled)
            Assert.False(toolBarEvent.Enabled)

            Find(Of Button)(form, "UiButton2").PerformClick()

            Assert.Equal(CheckState.Checked, Find(Of CheckBox)(form, "chkManageMemoryAutomatically").CheckState)
            Assert.Equal(CheckState.Checked, Find(Of CheckBox)(form, "chkToolbarVisible").CheckState)
            Assert.True(timer.Enabled)
            Assert.True(floor.Enabled)
            Assert.True(toolBarEvent.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ClearingAutomaticResetDisablesItsChoicesOnly()
        Using form As New frmSettings()
            form.Show()
            Find(Of Button)(form, "UiButton2").PerformClick()

            Find(Of CheckBox)(form, "chkManageMemoryAutomatically").Checked = False

            Assert.False(Find(Of ComboBox)(form, "cboTimer").Enabled)
            Assert.False(Find(Of ComboBox)(form, "cboFloor").Enabled)
            Assert.True(Find(Of ComboBox)(form, "cboToolBarEvent").Enabled)
        End Using
    End Sub

End Class
