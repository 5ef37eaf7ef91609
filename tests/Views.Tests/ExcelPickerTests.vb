Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Xunit

''' <summary>
''' A link button (LinkContactFields) on the contact detail view, linked to a workbook (data/people.xlsx) as its
''' designer wizard links it: its click opens the Excel picker frmExcelPicker, which lists the workbook's rows read
''' through the ACE OLE DB provider; a double-click on a row writes that row's mapped column into the current contact.
''' </summary>
Public Class ExcelPickerTests

    <Fact>
    Public Sub PickedWorkbookRowFillsTheCurrentContact()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Here As String = Path.GetDirectoryName(GetType(ExcelPickerTests).Assembly.Location)
        IO.File.Copy(Path.Combine(Here, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Dim Listed As New List(Of String)
        Dim Picker As New Timer With {.Interval = 200}
        AddHandler Picker.Tick, Sub()
                                    For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If F.Visible AndAlso TypeOf F Is Gallanex.Common.Views.frmExcelPicker Then
                                            Picker.Stop()
                                            Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(F.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX)
                                            For Each Row As Janus.Windows.GridEX.GridEXRow In Grid.GetRows()
                                                Listed.Add(CStr(Row.Cells("Contact").Value) & " " & CStr(Row.Cells("Phone").Value))
                                            Next
                                            Grid.Row = 1
                                            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Grid, {EventArgs.Empty})
                                        End If
                                    Next
                                End Sub
        Try
            App.UIContactManager.ShowDetailView()
            Using Layout As New Form
                Dim Link As New CustomControls.LinkContactFields With {.LinkedExcelFile = Path.Combine(Here, "data", "people.xlsx"), .LinkedFields = "Phone:Phone"}
                Layout.Controls.Add(Link)
                Layout.Show()
                Picker.Start()
                Link.PerformClick()
            End Using
            Assert.Equal({"Lee Carter 555-0199", "Kim Lowe 555-0288"}, Listed.ToArray())
            Dim Phone As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Phone", App.ActFramework)
            Assert.Equal("555-0288", CStr(Phone.GetValue(App.ApplicationState.CurrentContact)))
        Finally
            Picker.Dispose()
            App.Close()
        End Try
    End Sub

End Class
