Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Xunit

' The column chooser (frmSelectColumnsGeneric) over the sample database's contact field
' descriptors: each field is offered as a hidden column of the grid; one moved to the visible
' list and saved shows in the grid.
Public Class ColumnSelectionTests

    <Fact>
    Public Sub A_contact_field_chosen_and_saved_becomes_a_visible_column()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(ColumnSelectionTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Try
            Dim Grid As New Janus.Windows.GridEX.GridEX
            Grid.RootTable = New Janus.Windows.GridEX.GridEXTable
            Using Form As New frmSelectColumnsGeneric(App, App.ActFramework, Grid, ACTData.ACTTableName.Contacts, "CONTACT", Nothing, Nothing, Nothing)
                Form.Show()
                Dim Avail As ListBox = DirectCast(Form.Controls.Find("lbAvail", True)(0), ListBox)
                Dim Offered As New List(Of String)
                For Each Item As Object In Avail.Items
                    Offered.Add(Avail.GetItemText(Item))
                Next
                Assert.Contains("E-mail", Offered)
                Assert.False(Grid.RootTable.Columns("CONTACT E-mail").Visible)

                Avail.SelectedIndex = Offered.IndexOf("E-mail")
                DirectCast(Form.Controls.Find("uiBtnAdd", True)(0), Button).PerformClick()
                DirectCast(Form.Controls.Find("uiBtnSave", True)(0), Button).PerformClick()
            End Using
            Assert.True(Grid.RootTable.Columns("CONTACT E-mail").Visible)
        Finally
            App.Close()
        End Try
    End Sub

End Class
