Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) on the sample database, as GenericViewTests makes it (the built
''' copy of usrViewGeneric.68).
''' </summary>
Public Class GenericViewFilterRowTests

    ''' <summary>
    ''' In the group list, whose first column is the create date (a date field, as in ACT!), Filter Row gives the
    ''' text columns after it the Contains operator, and the date column none.
    ''' </summary>
    <Fact>
    Public Sub FilterRowGivesTheTextColumnsAfterADateColumnContains()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn(Sub(Data As XElement)
                                                                       Data.Elements("Field").First(Function(F) CStr(F.Element("ID")) = "00000000-0000-0000-0007-000000000023").Add(New XElement("DataType", "Date"))
                                                                   End Sub)
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.Group, "Group")
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)
                Dim Columns As Janus.Windows.GridEX.GridEXColumnCollection = DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX).RootTable.Columns
                Assert.Equal("GROUP CREATE_DATE", Columns(0).Key)

                GetType(usrViewGeneric).GetMethod("FilterRow", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(View, Nothing)

                Assert.Equal(Janus.Windows.GridEX.ConditionOperator.None, Columns("GROUP CREATE_DATE").FilterRowComparison)
                Assert.Equal(Janus.Windows.GridEX.ConditionOperator.Contains, Columns("GROUP GROUP_NAME").FilterRowComparison)
                Assert.Equal(Janus.Windows.GridEX.ConditionOperator.Contains, Columns("GROUP GROUP_DESCRIPTION").FilterRowComparison)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
