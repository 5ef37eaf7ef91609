Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The SmartNotes user list: Preferences_SmartNotes merges the stored rows with the database's
''' calendar users and writes the result back.
''' </summary>
Public Class SmartNotesUsersTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "smartnotes-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(Folder, True)
        Catch
        End Try
    End Sub

    ''' <summary>A stored user no longer in the database is dropped; each database user gets a row, enabled only for the logged-on user.</summary>
    <Fact>
    Sub CalendarUsersAreMergedIntoTheStoredList()
        Dim DataFile As String = Path.Combine(Folder, "act.xml")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), DataFile)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(DataFile, "Alex Reed", "")
        Dim UsersFile As String = Path.Combine(Folder, "SmartNoteUsers.xml")
        Dim Stored As New dsSmartNoteRules
        Dim Gone As DataRow = Stored.Tables(0).NewRow
        Gone("Column2") = "Gone User"
        Gone("Key") = Guid.NewGuid().ToString
        Gone("isEnabled") = True
        Stored.Tables(0).Rows.Add(Gone)
        Stored.WriteXml(UsersFile, XmlWriteMode.WriteSchema)

        Dim Users As DataTable = Preferences_SmartNotes.LoadCalendarAvailUsersFromXML(Framework, UsersFile).Tables(0)

        Dim Names As List(Of String) = Users.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Column2"))).ToList
        Assert.Equal(New String() {"Alex Reed", "Dana Moss", "Sam Ortiz"}, Names.ToArray)
        Assert.Equal(New Boolean() {True, False, False}, Users.Rows.Cast(Of DataRow).Select(Function(r) CBool(r("isEnabled"))).ToArray)
        Dim Saved As New dsSmartNoteRules
        Saved.ReadXml(UsersFile)
        Assert.Equal(3, Saved.Tables(0).Rows.Count)
    End Sub
End Class
