' Shows a supplied DataSet in a DevExpress pivot grid and keeps the grid's full layout as XML in a
' file. The constructor restores a saved layout before binding the data. The design button adds a
' field for each column of the first table that has no matching field, opens the DevExpress pivot
' editor on the grid, and then writes the full layout back to the file. Errors on that path are
' logged.
Imports System.IO
Imports DevExpress.XtraPivotGrid
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraPivotGrid.Design
Imports Act.Framework
Imports DevExpress.Utils

Public Class usrPivotTable

#Region "Enumerations and Constants "
    Private HostFramework As ActFramework
    Private LayoutFilename As String = String.Empty
#End Region

#Region "Private Properties"

#End Region

    Friend Property pivotDataSet() As DataSet
        Get
            Return _pivotDataSet
        End Get
        Set(ByVal value As DataSet)
            _pivotDataSet = value
            ' The whole DataSet is bound; the design handler casts DataSource back to DataSet to
            ' read Tables(0), so this must remain a DataSet.
            PivotGridControl1.DataSource = value
        End Set
    End Property
    Private _pivotDataSet As DataSet

#Region "Public Methods"
    Public Sub New(ByVal HostFramework As ActFramework, _
                    ByVal LayoutFilename As String, _
                    ByVal ds As DataSet)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.LayoutFilename = LayoutFilename
        If File.Exists(Me.LayoutFilename) = True Then Me.PivotGridControl1.RestoreLayoutFromXml(Me.LayoutFilename, OptionsLayoutBase.FullLayout)
        pivotDataSet = ds
    End Sub

#End Region

#Region "Private Methods"

    Private Sub uiBtnPivotDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnPivotDesign.Click
        Try
            For Each d As DataColumn In CType(PivotGridControl1.DataSource, DataSet).Tables(0).Columns
                ' Fields are matched by column name, so fields already restored from the layout
                ' keep their areas.
                If PivotGridControl1.Fields(d.ColumnName) Is Nothing Then
                    ' The comparison ignores case through ToUpper: a column named "Record Manager"
                    ' goes to the row area, while "Date Created" and every other unmatched column
                    ' go to the column area.
                    If d.ColumnName.ToUpper.Contains("CREATED") = True Then
                        PivotGridControl1.Fields.Add(d.ColumnName, PivotArea.ColumnArea)
                    ElseIf d.ColumnName.ToUpper.Contains("RECORD MANAGER") = True Then
                        PivotGridControl1.Fields.Add(d.ColumnName, PivotArea.RowArea)
                    Else
                        PivotGridControl1.Fields.Add(d.ColumnName, PivotArea.ColumnArea)
                    End If
                End If
            Next


            Using MyPivotDesigner As New PivotGridEditorForm()
                MyPivotDesigner.InitEditingObject(PivotGridControl1)
                MyPivotDesigner.ShowDialog()
            End Using
            ' The layout is saved whatever the editor's dialog result, so fields added above are
            ' persisted even if nothing was edited.
            PivotGridControl1.SaveLayoutToXml(LayoutFilename, OptionsLayoutBase.FullLayout)

        Catch ex As Exception
            LogError.Write(ex, "uiBtnPivotDesign_Click")

        End Try
    End Sub

#End Region

    Friend Function ShowDesigner() As Boolean
        Try
            Dim designerName As String = ""

        Catch ex As Exception
            LogError.Write(ex, "ShowDesigner")
            Return False
        End Try
        Return True
    End Function

End Class
