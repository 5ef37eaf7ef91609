''' <summary>
''' Date Range Form
''' </summary>
Public Class frmDateRange
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal StartDate As DateTime, ByVal EndDate As DateTime)
        MyBase.New()
        InitializeComponent()
        ' A date outside a calendar's allowed range makes the assignment throw, so the error is
        ' logged and that calendar keeps its default selection.
        Try
            MonthCalendar1.SelectionStart = StartDate
            MonthCalendar2.SelectionStart = EndDate
        Catch ex As Exception
            LogError.Write(ex, "frmDateRange:New-StartDate or EndDate wrong datetime string")
        End Try
    End Sub
#Region " ================ Declarations ================ "
    ''' <summary>
    ''' These shared values are held at class level, so they outlast any one form and are shared by
    ''' all instances; each starts at the time the class is first used.
    ''' </summary>
    Public Shared Calendar1SelectedDate As DateTime = Date.Now
    Public Shared Calendar2SelectedDate As DateTime = Date.Now
#End Region

#Region " ================ Form Methods ================ "

    ''' <summary>
    ''' Copies only the selection's start date.
    ''' </summary>
    Private Sub MonthCalendar1_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        Calendar1SelectedDate = MonthCalendar1.SelectionStart
    End Sub

    Private Sub MonthCalendar2_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar2.DateChanged
        Calendar2SelectedDate = MonthCalendar2.SelectionStart
    End Sub

#End Region

End Class
