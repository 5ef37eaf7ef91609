' Hosts a grid panel, a pivot grid and a chart, all docked to fill the control, and shows at most
' one at a time. SetStyle chooses the visible view and can relabel every grid column, while the
' ShowToolbar setter shows or hides the toolbar panel.
Imports Gallanex.Common.Utilities

Public Class ComponentListPlaceHolder

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.pnlGridEx.Dock = DockStyle.Fill
        ' All three views can share the fill area because SetStyle never leaves more than one of
        ' them visible.
        Me.PivotGridControl1.Dock = DockStyle.Fill
        Me.ChartControl1.Dock = DockStyle.Fill
        pnlToolbar.BackColor = System.Drawing.SystemColors.Control

    End Sub

    ''' <summary>
    ''' Only the ShowToolbar setter changes pnlToolbar.Visible, so this initial True does not reach
    ''' the panel by itself.
    ''' </summary>
    Private _ShowToolbar As Boolean = True
    Private _ShowAllRecords As Boolean = True
    Public Property ShowAllRecords() As Boolean
        Get
            Return _ShowAllRecords
        End Get
        Set(ByVal Value As Boolean)
            _ShowAllRecords = Value
        End Set
    End Property
    Public Property ShowToolbar() As Boolean
        Get
            Return _ShowToolbar
        End Get
        Set(ByVal Value As Boolean)
            _ShowToolbar = Value
            pnlToolbar.Visible = Value
        End Set
    End Property
    Public Function SetStyle(ByVal Style As GallanexEnumorators.ComponentStyle, ByVal EntityName As String) As Boolean
        ' A value not listed here matches no Case, so the current visibility stays as it is.
        Select Case Style
            Case GallanexEnumorators.ComponentStyle.Grid
                pnlGridEx.Visible = True
                PivotGridControl1.Visible = False
                ChartControl1.Visible = False
            Case GallanexEnumorators.ComponentStyle.Chart
                pnlGridEx.Visible = False
                PivotGridControl1.Visible = False
                ChartControl1.Visible = True
            Case GallanexEnumorators.ComponentStyle.Pivot
                pnlGridEx.Visible = False
                PivotGridControl1.Visible = True
                ChartControl1.Visible = False
            Case GallanexEnumorators.ComponentStyle.None
                pnlGridEx.Visible = False
                PivotGridControl1.Visible = False
                ChartControl1.Visible = False
        End Select

        ' This runs for every style, None included, and gives all columns the same caption; an
        ' empty EntityName leaves the captions unchanged.
        For Each GridExColumn As Janus.Windows.GridEX.GridEXColumn In GridEX1.RootTable.Columns
            If EntityName <> "" Then
                GridExColumn.Caption = EntityName
            End If
        Next
        Return True
    End Function

End Class
