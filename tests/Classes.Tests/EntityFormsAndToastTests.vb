Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The activity alarm toast (ToastFormActivity) and docking and rolling up a
''' note (FormHelpers).
''' </summary>
Public Class EntityFormsAndToastTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>
    ''' The alarm toast of an activity scheduled with no contact, with a contact phone field chosen
    ''' for it, is built and shows the activity's date and the phone field empty.
    ''' </summary>
    <Fact>
    Public Sub ToastOfAnActivityWithoutContactsShowsItsDate()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Preferences As New Preferences_Impact(Path.Combine(Path.GetTempPath(), "toast-" & Guid.NewGuid().ToString("N")) & "\", Framework.SupplementalFileManager.Workgroup.Path.ToString)
        Preferences.SetValue("PopupAlarms.Phone1", "Phone")
        Dim Call1 As Act.Framework.Activities.Activity = Activities.GetActivityByGuid(Framework, New Guid("00000000-0000-0000-0006-000000000001"), Act.Framework.Activities.FirstInstanceRestriction.All, False)
        Call1.ActivityContacts.Clear()

        Using Toast As New ToastFormActivity(Nothing, Framework, Preferences, Call1)
            Assert.Equal(Call1.StartTime.ToString("dddd, MMMM d"), Toast.Controls.Find("lblDate", True)(0).Text)
            Assert.Equal("Phone: ", Toast.Controls.Find("lnkPhone1", True)(0).Text)
        End Using
    End Sub

    ''' <summary>A note window as FormHelpers docks and rolls it up (it reads these members late-bound).</summary>
    Public Class NoteWindow
        Inherits Form
        Public Property isDocked As Boolean
        Public Property Tempheight As Integer
        Public Property Tempwidth As Integer
        Public Property TempX As Integer
        Public Property TempY As Integer
    End Class

    ''' <summary>A note docked, rolled up and down, then undocked gets its own height back.</summary>
    <Fact>
    Public Sub NoteDockedRolledUpAndDownThenUndockedGetsItsHeightBack()
        Using Note As New NoteWindow With {.FormBorderStyle = FormBorderStyle.None, .Width = 300, .Height = 400}
            FormHelpers.DockForm(Note, EventArgs.Empty)
            FormHelpers.RollUpForm(Note, EventArgs.Empty)
            FormHelpers.RollUpForm(Note, EventArgs.Empty)
            Assert.Equal(140, Note.Height)
            FormHelpers.UnDockForm(Note, EventArgs.Empty)
            Assert.Equal(400, Note.Height)
        End Using
    End Sub

End Class
