Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) on the sample database, as GenericViewTests makes it (the built
''' copy of usrViewGeneric.5).
''' </summary>
Public Class GenericViewAllDatesTests

    ''' <summary>
    ''' The contact list's date filter on Birth Date, which one contact fills in: All Dates lists every contact.
    ''' </summary>
    <Fact>
    Public Sub AllDatesListsContactsWithoutTheFiltersDate()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn(Sub(Data As XElement)
                                                                       Data.Elements("Field").Last().AddAfterSelf(New XElement("Field", New XElement("ID", Guid.NewGuid()), New XElement("Table", "Contact"),
                                                                           New XElement("Column", "BIRTH_DATE"), New XElement("DisplayName", "Birth Date"), New XElement("Alias", "BIRTH_DATE"), New XElement("DataType", "Date")))
                                                                       Data.Elements("Contact").First().Add(New XElement("BIRTH_DATE", "1980-05-17T00:00:00"))
                                                                   End Sub)
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact")
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)
                View.GetPreferencesEntity.SetValue("Contact.Filter.CurrentDateField", "Birth Date")
                Dim Ranges As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX_DateRange", True)(0), Janus.Windows.GridEX.GridEX)
                Ranges.SelectedItems.Clear()
                Ranges.SelectedItems.Add(Enumerable.Range(0, Ranges.RowCount).First(Function(I) CStr(Ranges.GetRow(I).DataRow.Key) = "All Dates"))
                View.RefreshList(True)

                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX)
                Assert.Equal(5, DirectCast(Grid.DataSource, DataTable).Rows.Count)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
