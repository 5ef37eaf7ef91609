Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports DevExpress.XtraPivotGrid
Imports Gallanex.Common.Dashboards.v4

Public Class DashboardPivotTests

    ''' <summary>The sample contacts, with the user who manages each record, as a dashboard's data set.</summary>
    Private Shared Function SampleContacts() As DataSet
        Dim Sample As New DataSet
        Sample.ReadXml(Host.SampleCopy())
        Dim Contacts As DataTable = Sample.Tables("Contact").Copy()
        Contacts.Columns.Add("Record Manager")
        For Each Row As DataRow In Contacts.Rows
            Row("Record Manager") = "Alex Reed"
        Next
        Dim Data As New DataSet
        Data.Tables.Add(Contacts)
        Return Data
    End Function

    Private Shared Function Pivot(ByVal Panel As usrPivotTable) As PivotGridControl
        Return CType(Host.Find(Panel, "PivotGridControl1"), PivotGridControl)
    End Function

    ''' <summary>
    ''' Design puts a field for each column of the data (record manager as rows, the rest as columns) and saves the
    ''' layout; a new pivot panel with that layout file starts with those fields.
    ''' </summary>
    <Fact>
    Public Sub DesignBuildsFieldsFromSampleRecordsAndSavesLayout()
        Dim Layout As String = Path.Combine(Path.GetTempPath(), "pivot-" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Data As DataSet = SampleContacts()
        Using F As New Form
            Dim Panel As New usrPivotTable(Nothing, Layout, Data)
            F.Controls.Add(Panel)
            F.Show()
            Host.OnWindows("PivotGridEditorForm", DialogResult.OK)
            CType(Host.Find(Panel, "uiBtnPivotDesign"), Button).PerformClick()
            Dim Fields As PivotGridFieldCollection = Pivot(Panel).Fields
            Assert.Equal(Data.Tables(0).Columns.Count, Fields.Count)
            Assert.Equal(PivotArea.RowArea, Fields("Record Manager").Area)
            Assert.Equal(PivotArea.ColumnArea, Fields("BUSINESS_CITY").Area)
        End Using
        Assert.True(File.Exists(Layout))
        Using F As New Form
            Dim Restored As New usrPivotTable(Nothing, Layout, SampleContacts())
            F.Controls.Add(Restored)
            Assert.Equal(PivotArea.RowArea, Pivot(Restored).Fields("Record Manager").Area)
            Assert.Equal(Data.Tables(0).Columns.Count, Pivot(Restored).Fields.Count)
        End Using
    End Sub

    ''' <summary>A field that the saved layout placed keeps its area when Design adds the missing ones.</summary>
    <Fact>
    Public Sub DesignKeepsTheAreaOfFieldsFromTheLayout()
        Dim Layout As String = Path.Combine(Path.GetTempPath(), "pivot-" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Saved As New PivotGridControl
        Saved.Fields.Add("BUSINESS_CITY", PivotArea.DataArea)
        Saved.SaveLayoutToXml(Layout, DevExpress.Utils.OptionsLayoutBase.FullLayout)
        Using F As New Form
            Dim Panel As New usrPivotTable(Nothing, Layout, SampleContacts())
            F.Controls.Add(Panel)
            F.Show()
            Host.OnWindows("PivotGridEditorForm", DialogResult.OK)
            CType(Host.Find(Panel, "uiBtnPivotDesign"), Button).PerformClick()
            Assert.Equal(PivotArea.DataArea, Pivot(Panel).Fields("BUSINESS_CITY").Area)
            Assert.Equal(1, Pivot(Panel).Fields.AsEnumerable().Count(Function(X) X.FieldName = "BUSINESS_CITY"))
        End Using
    End Sub

End Class
