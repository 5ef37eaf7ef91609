Imports System.IO
Imports System.Reflection
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The activity lists and the activity grid rows (Activities), over the sample database.
''' The grid is made by its type name and passed by reflection: the test project does not reference Janus.
''' </summary>
Public Class ActivityListAndGridRowTests

    ''' <summary>Logs on to a working copy of the sample data, as the host does.</summary>
    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    Private Shared Function Regardings(ByVal List As Act.Framework.Activities.ActivityList) As String()
        Dim Result As New List(Of String)
        For Each Item As Act.Framework.Activities.Activity In List
            Result.Add(Item.Regarding)
        Next
        Return Result.ToArray()
    End Function

    ''' <summary>
    ''' An activity list asked for without type, priority or user arrays lists the activities as one asked with every
    ''' type, priority and user (it threw NullReferenceException on the missing type array).
    ''' </summary>
    <Fact>
    Public Sub ActivityListWithoutTypePriorityOrUserArraysIsNotFilteredByThem()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Users As Guid() = {New Guid("00000000-0000-0000-0001-000000000001"), New Guid("00000000-0000-0000-0001-000000000002"), New Guid("00000000-0000-0000-0001-000000000003")}

        Dim Every As Act.Framework.Activities.ActivityList = Activities.GetActivityList(Framework, Nothing, New Date(2000, 1, 1), New Date(2040, 1, 1),
            CType(New Integer() {0, 1, 2}, Array), CType(New Integer() {0, 1, 2}, Array), CType(Users, Array), True, True, False, True,
            Act.Framework.Activities.FirstInstanceRestriction.All, Nothing, System.ComponentModel.ListSortDirection.Ascending)
        Dim Unfiltered As Act.Framework.Activities.ActivityList = Activities.GetActivityList(Framework, Nothing, New Date(2000, 1, 1), New Date(2040, 1, 1),
            CType(Nothing, Array), CType(Nothing, Array), CType(Nothing, Array), True, True, False, True,
            Act.Framework.Activities.FirstInstanceRestriction.All, Nothing, System.ComponentModel.ListSortDirection.Ascending)

        Assert.NotEmpty(Regardings(Every))
        Assert.Equal(Regardings(Every), Regardings(Unfiltered))
    End Sub

    ''' <summary>
    ''' A visible grid column of an activity field outside the fixed list (here the activity's Priority) gets the
    ''' activity's value in its row (the field's descriptor was found but the cell was left empty).
    ''' </summary>
    <Fact>
    Public Sub ActivityGridRowFillsAnActivityFieldOutsideTheFixedList()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Quote As Act.Framework.Activities.Activity = Activities.GetActivityByGuid(Framework, New Guid("00000000-0000-0000-0006-000000000001"), Act.Framework.Activities.FirstInstanceRestriction.All, False)

        Dim Janus As Assembly = Assembly.Load("Janus")
        Dim Grid As Object = Activator.CreateInstance(Janus.GetType("Janus.Windows.GridEX.GridEX", True))
        Grid.RootTable = Activator.CreateInstance(Janus.GetType("Janus.Windows.GridEX.GridEXTable", True))
        Dim Column As Object = Activator.CreateInstance(Janus.GetType("Janus.Windows.GridEX.GridEXColumn", True))
        Column.Key = "ACTIVITY Priority"
        Column.DataMember = "ACTIVITY Priority"
        Column.Caption = "Priority"
        Column.Visible = True
        Grid.RootTable.Columns.Add(Column)

        Dim Table As New DataTable("Activities")
        Table.Columns.Add("ACTIVITY Priority", GetType(String))
        Dim Row As DataRow = Table.NewRow()

        GetType(Activities).GetMethod("PopulateActivityRowGridExV5").Invoke(Nothing, New Object() {Framework, Row, Quote, Grid, Nothing, Nothing, Nothing, Nothing, Nothing, 12, False, False})
        Table.Rows.Add(Row)

        Assert.Equal("High", Table.Rows(0)("ACTIVITY Priority").ToString())
    End Sub

End Class
