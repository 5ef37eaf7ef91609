Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The activity classes, each through the built code as the calendar, the task list
''' and the document merge call it, on the sample database logged on as Alex Reed.
''' </summary>
Public Class ActivitiesAttachmentsTests

    ''' <summary>Logs on to a working copy of the sample data, each given text (old, new, ...) replaced first.</summary>
    Private Shared Function LogOn(ByVal ParamArray Replacements() As String) As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Text As String = IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"))
        For I As Integer = 0 To Replacements.Length - 2 Step 2
            Text = Text.Replace(Replacements(I), Replacements(I + 1))
        Next
        IO.File.WriteAllText(File, Text)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    Private Shared Function Activity(ByVal Framework As Act.Framework.ActFramework, ByVal Regarding As String) As Act.Framework.Activities.Activity
        Return Framework.Activities.GetActivityList(Nothing, Nothing, Act.Framework.Activities.ActivityManager.MIN_SMALL_DATE_TIME, Act.Framework.Activities.ActivityManager.MAX_SMALL_DATE_TIME).Cast(Of Act.Framework.Activities.Activity)().First(Function(A) A.Regarding = Regarding)
    End Function

    ''' <summary>
    ''' The calendar's resource sets: three new .res files in the shared folder are saved in the order the folder lists
    ''' them (SortID 0, 1, 2); every new row got SortID 0.
    ''' </summary>
    <Fact>
    Public Sub NewResourceSetsAreSavedInTheirOrder()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "res-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        For Each Name As String In {"Alpha.res", "Bravo.res", "Charlie.res"}
            File.WriteAllText(Path.Combine(Folder, Name), "")
        Next
        Dim FileName As String = Path.Combine(Folder, "CalendarResourcesSets.xml")

        ' (called by name: its Rules set is GridEx's, which this project does not reference)
        GetType(Activities).GetMethod("LoadCalendarResourcesSetsFromXML").Invoke(Nothing, New Object() {FileName, Folder})

        Dim Saved As New DataSet
        Saved.ReadXml(FileName)
        Dim Order = Saved.Tables("Rules").Rows.Cast(Of DataRow)().OrderBy(Function(R) CInt(R("SortID"))).Select(Function(R) CStr(R("Column2"))).ToArray()
        Assert.Equal(New DirectoryInfo(Folder).GetFiles("*.res").Select(Function(F) Path.GetFileNameWithoutExtension(F.Name)).ToArray(), Order)
        Assert.Equal({0, 1, 2}, Saved.Tables("Rules").Rows.Cast(Of DataRow)().Select(Function(R) CInt(R("SortID"))).OrderBy(Function(I) I).ToArray())
    End Sub

    ''' <summary>
    ''' A merge field of an activity's decimal field holding 12.75 gives 12.75; it was rounded to 13.
    ''' </summary>
    <Fact>
    Public Sub DecimalActivityFieldKeepsItsFraction()
        Dim Framework As Act.Framework.ActFramework = LogOn("<Regarding>Follow up on quote</Regarding>", "<Regarding>Follow up on quote</Regarding><Budget>12.75</Budget>",
                                                            "</ActDatabase>", "<Field><ID>00000000-0000-0000-0007-000000000087</ID><Table>Activity</Table><Column>Budget</Column><DisplayName>Budget</DisplayName><DataType>Decimal</DataType></Field></ActDatabase>")
        Dim Call1 As Act.Framework.Activities.Activity = Activity(Framework, "Follow up on quote")

        Assert.Equal((12.75D).ToString(), Activities.GetTableValue(Framework, "Budget", Call1, "(none)"))
    End Sub

    ''' <summary>
    ''' A calendar or task list column "Scheduled With" of another user's private activity is empty for
    ''' Alex Reed, as its company, e-mail and phone columns are; it showed the attendee's name.
    ''' </summary>
    <Fact>
    Public Sub ScheduledWithOfAnotherUsersPrivateActivityIsEmpty()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Review As Act.Framework.Activities.Activity = Activity(Framework, "Quarterly review")
        Dim Value As Func(Of String) = Function() Activities.GetValue(Nothing, Framework, Nothing, Nothing, Nothing, "ACTIVITY ScheduledWith", Review, ", ", "Contacts Only ", "", Nothing, 0, Nothing, Nothing, Nothing, Nothing, Nothing)
        Assert.Equal("Pat Nguyen", Value())

        Review.IsPrivate = True

        Assert.Equal("", Value())
    End Sub

End Class
