Imports System.IO
Imports Gallanex.Common.Utilities
Imports Xunit

' The support folder lives under the user's application data; the tests point that at a temp folder.
Public Class LoggingAndFormsTests

    Private Shared ReadOnly Home As String = InitHome()

    Private Shared Function InitHome() As String
        Dim p = Path.Combine(Path.GetTempPath(), "utilhome_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(p)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", p)
        Return p
    End Function

    Private Shared Function SupportFolder() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Gallanex Impact V12")
    End Function

    <Fact>
    Public Sub LogFile_Record_writes_timestamped_lines()
        Assert.StartsWith(Home, Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData))
        Dim log As New LogFile(True, True, "UtilTests")
        log.Record("first")
        log.Record("second")
        Dim lines = File.ReadAllLines(Path.Combine(SupportFolder(), "LogFiles", "LogFile.UtilTests.txt"))
        Assert.Equal(2, lines.Length)
        Assert.EndsWith(" - second", lines(1))
    End Sub

    <Fact>
    Public Sub LogFile_Write_stays_off_without_DisplayErrors_marker()
        Dim log As New LogFile(False, True, "UtilTestsQuiet")
        log.Write("not written")
        Assert.False(File.Exists(Path.Combine(SupportFolder(), "LogFiles", "LogFile.UtilTestsQuiet.txt")))
    End Sub

    <Fact>
    Public Sub LogError_Write_is_silent_without_the_marker_file()
        Try
            Throw New InvalidOperationException("boom")
        Catch ex As Exception
            LogError.Write(ex, "Test")
        End Try
        Assert.False(File.Exists(Path.Combine(SupportFolder(), "GallanexErrorLog.txt")))
    End Sub

    <Fact>
    Public Sub DateRange_form_returns_the_chosen_dates()
        Using f As New frmDateRange(#1/2/2024#, #2/3/2024#)
            Assert.Equal(#1/2/2024#, frmDateRange.Calendar1SelectedDate.Date)
            Assert.Equal(#2/3/2024#, frmDateRange.Calendar2SelectedDate.Date)
        End Using
    End Sub

    <Fact>
    Public Sub Error_form_shows_the_exception()
        Dim thrown As Exception = Nothing
        Try
            Throw New InvalidOperationException("OLE DB failed")
        Catch ex As Exception
            thrown = ex
        End Try
        Using f As New frmErrorACTOLEDB(thrown, "SELECT 1")
            f.CreateControl()
            Dim texts = AllText(f)
            Assert.Contains("OLE DB failed", texts)
        End Using
    End Sub

    Private Shared Function AllText(c As Control) As String
        Dim s = c.Text
        For Each child As Control In c.Controls
            s &= vbLf & AllText(child)
        Next
        Return s
    End Function

    <Fact>
    Public Sub IButton_replaces_flat_style_with_system()
        Dim b As New Gallanex.Common.UI.ImpactControls.iButton()
        b.FlatStyle = FlatStyle.Flat
        Assert.Equal(FlatStyle.System, b.FlatStyle)
        b.FlatStyle = FlatStyle.Popup
        Assert.Equal(FlatStyle.Popup, b.FlatStyle)
    End Sub

    <Fact>
    Public Sub UnDependent_error_form_view_log_expands_the_log()
        Using f As New Gallanex.Common.UnDependentDLL.frmError()
            f.Show()
            Application.DoEvents()
            Dim btn = CType(f.Controls.Find("uibtnViewLog", True)(0), Button)
            ' Only an outer height of exactly 200 counts as collapsed; the first click may collapse.
            btn.PerformClick()
            Application.DoEvents()
            If btn.Text = "View Log >" Then btn.PerformClick()
            Assert.Equal("View Log <", btn.Text)
            Assert.Equal(New Size(800, 700), f.Size)
        End Using
    End Sub
End Class
