Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) on the sample database, as GenericViewTests makes it (usrViewGeneric.4
''' and .9).
''' </summary>
Public Class GenericViewSortAndLookupTests

    ''' <summary>
    ''' A saved sort whose first level names a column no longer in the grid still restores its second level.
    ''' </summary>
    <Fact>
    Public Sub ASavedSortLevelWhoseColumnIsGoneKeepsTheOtherLevels()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact")
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)

                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX)
                Dim Caption As String = Nothing
                For Each Column As Janus.Windows.GridEX.GridEXColumn In Grid.RootTable.Columns
                    If Column.Visible AndAlso TypeOf Column.Tag Is Act.Framework.ComponentModel.DBFieldDescriptor Then Caption = Column.Caption : Exit For
                Next
                Dim Layout As String = View.CurrentGridExLayoutFileNameListView
                View.GetPreferencesEntity.SetValue(Layout & ".Sort1.Column", "Removed Field")
                View.GetPreferencesEntity.SetValue(Layout & ".Sort1.Order", "0")
                View.GetPreferencesEntity.SetValue(Layout & ".Sort2.Column", Caption)
                View.GetPreferencesEntity.SetValue(Layout & ".Sort2.Order", "0")

                Dim Sorts As Act.Shared.Collections.SortCriteria() = DirectCast(GetType(usrViewGeneric).GetMethod("LoadSortCriteriaFromPreference", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(View, Nothing), Act.Shared.Collections.SortCriteria())
                Assert.NotNull(Sorts)
                Assert.Equal(1, Sorts.Length)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A lookup criterion "contains the text" becomes a substring match, not an equality.
    ''' </summary>
    <Fact>
    Public Sub AContainsTheTextCriterionMatchesASubstring()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact")
                form.Controls.Add(View)
                form.Show()

                Dim Query As New IO.MemoryStream(Text.Encoding.UTF8.GetBytes("<lookup><criteria Column=""City"" Operator=""Containing_the_text"" Value=""ost"" /></lookup>"))
                Dim Criteria() As Act.Framework.Lookups.Criteria = App.ActFramework.Lookups.LoadLookupCriteria(Query)
                Dim Where As String = CStr(GetType(usrViewGeneric).GetMethod("ConvertACTCriteriatoSQLWhereString", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(View, New Object() {Criteria}))
                Assert.Contains("like '%ost%'", Where)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
