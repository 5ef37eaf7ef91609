Imports DevExpress.XtraCharts

Public Class UserWizardPageACT

    ''' <summary>
    ''' Without InitializeComponent here, the button and chart are never created.
    ''' </summary>
    Public Sub New()
        MyBase.New
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub BoundDataChanged() _
            Handles ChartControl1.BoundDataChanged

        Dim foo As String

        foo = ""
    End Sub
End Class
