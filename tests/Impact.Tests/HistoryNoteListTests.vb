Imports Xunit

''' <summary>
''' The plug-in's History and Notes lists behind the licence check, opened by their navigation groups (tHistory/tNote), as
''' the host's start joins the plug-in (ActHost.exe in an application domain of its own, as in ImpactTests).
''' </summary>
Public Class HistoryNoteListTests

    ''' <summary>
    ''' In the Full mode, on a data file with a record of the kind dated today, one of 2024, one of 2024 private to the user
    ''' logged on (Alex Reed) and one private to Dana Moss, the list's Show Private turned off: Today picked in its Date
    ''' Range panel lists today's, All Dates every one but Dana Moss's private one.
    ''' </summary>
    <Theory>
    <InlineData("History")>
    <InlineData("Note")>
    Public Sub ListsDateRangeAndPrivateRecords(ByVal Kind As String)
        ' the list's Today is the day it refreshes on: a run that would cross midnight waits for it
        Do While Date.Now.AddMinutes(1).Date > Date.Today
            Threading.Thread.Sleep(1000)
        Loop
        Dim Data As String = Host.SampleCopy()
        Dim File As XElement = XElement.Load(Data)
        For Each R In {Tuple.Create("Today's", Date.Today.AddHours(9), "false", "0001"), Tuple.Create("Older", New Date(2024, 2, 1, 10, 0, 0), "false", "0001"),
                       Tuple.Create("Alex's private", New Date(2024, 2, 2, 10, 0, 0), "true", "0001"), Tuple.Create("Dana's private", New Date(2024, 2, 3, 10, 0, 0), "true", "0002")}
            Dim Maker As String = "00000000-0000-0000-0002-00000000" & R.Item4
            File.Add(If(Kind = "History",
                New XElement("History", New XElement("ID", Guid.NewGuid()), New XElement("HistoryTypeID", 1), New XElement("Regarding", R.Item1), New XElement("StartTime", R.Item2.ToString("s")),
                             New XElement("EndTime", R.Item2.AddMinutes(20).ToString("s")), New XElement("IsPrivate", R.Item3), New XElement("CreateUserID", Maker), New XElement("ContactIDs", "00000000-0000-0000-0002-000000000004")),
                New XElement("Note", New XElement("ID", Guid.NewGuid()), New XElement("Text", R.Item1), New XElement("DisplayDate", R.Item2.ToString("s")), New XElement("IsPrivate", R.Item3),
                             New XElement("CreatedByID", Maker), New XElement("ContactIDs", "00000000-0000-0000-0002-000000000004"))))
        Next
        File.Save(Data)
        Assert.Equal({"Today:Today's", "All Dates:Alex's private,Older,Today's"},
                     DomainHand.Run(Of HistoryNoteHand, String())(Data, Sub(Hand) Hand.Arm(Kind), Function(Hand) Hand.Texts))
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain: once the host is logged on, it goes behind the licence check (Full
''' mode), opens the History or Notes list by its navigation group, turns its Show Private off and picks Today, then All
''' Dates, in its Date Range panel.
''' </summary>
Public Class HistoryNoteHand
    Inherits DomainHand

    Public Texts As String()
    Private Kind As String

    Public Overloads Sub Arm(ByVal Kind As String)
        Me.Kind = Kind
        Arm()
    End Sub

    Protected Overrides Sub Use(ByVal App As Act.UI.ActApplication)
        Host.Pump(1500)
        FindPlugin(App, "Full")
        Invoke("PreferencesSaved")
        Dim Bar As Object = Value("_UltraExplorerBar")
        Dim Group As Object = CType(Bar.Groups, IEnumerable).Cast(Of Object)().First(Function(G) CStr(G.Key).EndsWith(If(Kind = "History", "Histories", "Notes")))
        ' the plug-in's GroupClick handler, as the bar raises it for the group's button (as in LicensedViewsTests)
        Invoke("ImpactNavBar_GroupClick", {Bar, Activator.CreateInstance(Bar.GetType().Assembly.GetType("Infragistics.Win.UltraWinExplorerBar.GroupEventArgs"), Group)})
        Host.Pump(300)
        Dim View As Gallanex.UI.Impact.frmViewGeneric = CType(Value("CurrentfrmViewGeneric"), Gallanex.UI.Impact.frmViewGeneric)
        ' Show Private off, as the view designer's box saves it (on by default)
        View.CurrentViewGeneric.GetPreferencesEntity.SetValue("MultiDimensionalFramework.SingleTab.Show.Private", "FALSE")
        ' each range picked in the Date Range panel's grid (the panel's handler refreshes the list)
        Dim Ranges As Janus.Windows.GridEX.GridEX = CType(Host.Find(View, "GridEX_DateRange"), Janus.Windows.GridEX.GridEX)
        Dim Noted As New List(Of String)
        For Each Range As String In {"Today", "All Dates"}
            Ranges.Row = Enumerable.Range(0, Ranges.RowCount).First(Function(I) CStr(Ranges.GetRow(I).DataRow.Key) = Range)
            Host.Pump(500)
            Dim Rows = CType(CType(Host.Find(View, "GridEX"), Janus.Windows.GridEX.GridEX).DataSource, DataTable).Rows.Cast(Of DataRow)()
            Noted.Add(Range & ":" & String.Join(",", Rows.Select(Function(R) CStr(R(If(Kind = "History", "HISTORY REGARDING", "NOTE NOTE")))).OrderBy(Function(T) T)))
        Next
        Texts = Noted.ToArray()
        View.Hide()
    End Sub

End Class
