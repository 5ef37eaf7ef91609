Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The activities list a layout places on the contact detail view (Classes' List_Activities, a Components
''' ComponentsBaseGallanex): at its first paint it builds the generic view of the activity table, with the
''' activity columns (the view's default layout for that table).
''' </summary>
Public Class ActivitiesComponentTests

    <Fact>
    Public Sub ActivitiesListBuildsTheActivityViewWithItsColumns()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Try
            App.UIContactManager.ShowDetailView()
            Using Layout As New Form
                Dim Component As New Gallanex.Common.Classes.CustomControls.List_Activities With {.Name = "List_Activities1"}
                Layout.Controls.Add(Component)
                Layout.Show()
                ' The list builds its view when it is first painted.
                Dim List As Control = Component.Controls.Cast(Of Control)().Single(Function(c) c.GetType().Name = "usrComponentControlGeneric")
                Using Canvas As New Drawing.Bitmap(10, 10), G As Drawing.Graphics = Drawing.Graphics.FromImage(Canvas)
                    GetType(Control).GetMethod("OnPaint", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(List, {New PaintEventArgs(G, New Drawing.Rectangle(0, 0, 10, 10))})
                End Using

                Dim View As Control = List.Controls.Find("usrViewGeneric_Activity", True).Single()
                Dim Grid As Object = View.Controls.Find("usrGridExGeneric", True).Single().Controls.Find("GridEX", True).Single()
                Dim Fields As New List(Of String)
                For Each Column As Object In Grid.RootTable.Columns
                    Fields.Add(CStr(Column.DataMember))
                Next
                Assert.Contains("ACTIVITY Regarding", Fields)
                Assert.Contains("ACTIVITY ScheduledWith", Fields)
            End Using
        Finally
            App.Dispose()
        End Try
    End Sub
End Class
