Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Xunit
Imports Gallanex.Common.Dashboards
Imports Janus.Windows.GridEX

Public Class ListDashboardTests

    ''' <summary>A copy of the sample data in which Alex Reed's contact was created today, by him (its record manager).</summary>
    Private Shared Function AlexCreatedToday() As String
        Dim Data As String = Host.SampleCopy()
        Dim File As XElement = XElement.Load(Data)
        Dim Alex As XElement = File.Elements("Contact").First(Function(C) C.Element("FullName").Value = "Alex Reed")
        Alex.Element("Created").Value = Date.Today.AddHours(9).ToString("s")
        Alex.Add(New XElement("RecordManagerID", File.Elements("User").First(Function(U) U.Element("Name").Value = "Alex Reed").Element("ID").Value))
        File.Save(Data)
        Return Data
    End Function

    ''' <summary>The component the host's dashboard view makes when its toolbox name is picked.</summary>
    Friend Shared Function Place(ByVal App As Act.UI.ActApplication, ByVal Name As String) As DashboardBaseGallanex
        App.UIDashboardManager.ShowDashboardView()
        Dim Toolbox As ComboBox = CType(Host.Find(App.CurrentView, "toolbox"), ComboBox)
        Toolbox.SelectedItem = Name
        Return Toolbox.Parent.Controls.OfType(Of DashboardBaseGallanex)().Single()
    End Function

    ''' <summary>
    ''' List - Contacts, placed on the host's dashboard view, shows its grid with the contacts of its default date range
    ''' (Current Month on the create date): Alex Reed's, created today, and none of the older ones.
    ''' </summary>
    <Fact>
    Public Sub ListContactsShowsThisMonthsContacts()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardGridContact), AlexCreatedToday())
        Try
            Dim Grid As GridEX = CType(Host.Find(Place(App, "List - Contacts").GetusrDashboardGeneric, "GridEX1"), GridEX)
            Assert.True(Grid.Visible)
            Assert.Equal({"Alex Reed"}, Grid.GetRows().Select(Function(R) CStr(CType(R.DataRow, DataRowView)("CONTACT FULLNAME"))).ToArray())
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Pivot - Contacts, placed so, shows its pivot of this month's contacts by record manager (the table's default
    ''' fields, as no layout was saved): Alex Reed's row and the grand total.
    ''' </summary>
    <Fact>
    Public Sub PivotContactsShowsAlexReedsRow()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardPivotContact), AlexCreatedToday())
        Try
            Dim Cells As DataGridView = CType(Host.Find(Place(App, "Pivot - Contacts").GetusrDashboardGeneric, "cells"), DataGridView)
            Assert.True(Cells.Visible)
            Assert.Equal({"Alex Reed", "Grand Total"}, Cells.Rows.Cast(Of DataGridViewRow)().Select(Function(R) CStr(R.Cells(0).Value)).ToArray())
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' An administrator's double click on List - Contacts' grid opens its designer showing its list panel with the list view's
    ''' grid (the designer read its list under the style List, the component sets Grid).
    ''' </summary>
    <Fact>
    Public Sub DesignerShowsTheListsPanel()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardGridContact), Host.SampleCopy())
        Try
            Dim Grid As GridEX = CType(Host.Find(Place(App, "List - Contacts").GetusrDashboardGeneric, "GridEX1"), GridEX)
            Dim Shown As Boolean = False
            Host.OnWindows("frmDashboardDesigner", New Action(Of Form)(Sub(F)
                                                                           Dim Panel As Control = Host.Find(F, "pnlDesingerList")
                                                                           Shown = Panel.Visible AndAlso Host.Find(Panel, "GridEX") IsNot Nothing
                                                                           CType(Host.Find(F, "uiBtnOK"), Button).PerformClick()
                                                                       End Sub))
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Grid, {EventArgs.Empty})
            Assert.True(Shown)
        Finally
            App.Close()
        End Try
    End Sub

End Class
