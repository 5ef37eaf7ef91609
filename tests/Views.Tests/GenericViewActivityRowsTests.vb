Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) on the sample database, as GenericViewTests makes it (the built
''' copy of usrViewGeneric.35).
''' </summary>
Public Class GenericViewActivityRowsTests

    ''' <summary>
    ''' The view's activity rows (its in-memory activity loader) show each activity's start time as its start,
    ''' not its end time.
    ''' </summary>
    <Fact>
    Public Sub ActivityRowsShowTheStartTimeOfTheirActivity()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact")
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)
                View.CurrentActivityList = App.ActFramework.Activities.GetActivityList(Nothing, Nothing, Act.Framework.Activities.ActivityManager.MIN_SMALL_DATE_TIME, Act.Framework.Activities.ActivityManager.MAX_SMALL_DATE_TIME)
                Assert.Contains(View.CurrentActivityList.Cast(Of Act.Framework.Activities.Activity)(), Function(A) A.OccurEndTime <> A.OccurTime)

                ' The activity rows alone: the contact columns the list shows are hidden.
                For Each Column As Janus.Windows.GridEX.GridEXColumn In DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX).RootTable.Columns
                    Column.Visible = False
                Next

                Dim Load As Reflection.MethodInfo = GetType(usrViewGeneric).GetMethod("GetCustomDataSetActivities", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                Dim Rows As DataRowCollection = DirectCast(Load.Invoke(View, {String.Empty}), DataSet).Tables(0).Rows

                Assert.Equal(View.CurrentActivityList.Count, Rows.Count)
                For Each Row As DataRow In Rows
                    Dim Activity As Act.Framework.Activities.Activity = DirectCast(Row("ACTActivity"), Act.Framework.Activities.Activity)
                    Assert.Equal(Activity.OccurTime, CDate(Row("START_DATE_TIME")))
                Next
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
