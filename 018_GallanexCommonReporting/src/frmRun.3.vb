Partial Public Class frmRun
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Private WithEvents StyleControlGrey As DevExpress.XtraBars.BarAndDockingController
    Private WithEvents StyleControlWhite As DevExpress.XtraBars.BarAndDockingController

    ''' <summary>
    ''' Records whether the window was opened from the report designer. Setting it to True also fixes the
    ''' criteria choice and hides the combo, so the user cannot change it afterwards.
    ''' </summary>
    Public Property RanFromDesigner() As Boolean
        Get
            Return _FromDesigner
        End Get
        Set(ByVal value As Boolean)
            _FromDesigner = value
            If value Then
                ' The combo must already exist and hold at least two items when this property is set,
                ' or this line throws ArgumentOutOfRangeException. Changing the index raises
                ' SelectedIndexChanged, so its handlers run while the combo is still visible.
                cboReportCriteria.SelectedIndex = 1
                ' Hidden only after the index is set.
                cboReportCriteria.Visible = False
            End If
        End Set
    End Property

End Class
