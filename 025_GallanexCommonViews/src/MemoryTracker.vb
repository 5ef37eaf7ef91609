' Draws a scrolling line graph of the process's working set as a percentage of the first size it
' sampled, over a green grid and a pale band that marks a normal range. Each call to RefreshGraph
' samples memory, stores a clamped value in a fixed-width buffer sized to half the control's width
' in pixels, and invalidates the control. OnPaintBackground then draws the band, and OnPaint draws
' the grid and curve from that buffer. The range setters keep Minimum ≤ LowerRange ≤ UpperRange ≤
' Maximum, which the drawing code divides by.
Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Imports System.Reflection

Public Class MemoryTracker
    Inherits Control

#Region "Private Variables"

    Private BaseLineMemoryUsage As Integer = 0
    Private CurrentMemoryUsage As Integer = 0
    Private CurrentMemoryUsageString As String = "NA"

#End Region

#Region "Constructor and Destructor"

    ''' <summary>
    ''' Fills the parent and turns on user-drawn, double-buffered painting that repaints on resize,
    ''' so the graph redraws without flicker.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Dock = DockStyle.Fill
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
    End Sub


    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        flag = True
        Try
        Catch ex As Exception

        End Try
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BackColor = System.Drawing.SystemColors.WindowText
        Me.Text = "Tracker 1.0"
    End Sub

#End Region

#Region "Enumerations"

    'Values for the refresh speed of a tracker
    Public Enum eRefresh
        Running = 20
        Fast = 100
        Medium = 750
        Slow = 2000
    End Enum

#End Region

#Region "Private Data Members"

    'Private constant

    Private Const intDivision As Integer = 2

    ''' <summary>
    ''' Horizontal offset of the vertical grid lines. RefreshGraph advances it in steps of
    ''' intDivision so the grid appears to scroll along with the curve.
    ''' </summary>
    Dim mover As Integer = 0

    'Property Variables

    Private mValue As Integer = 50 'default is 50

    ''' <summary>
    ''' Sample buffer, oldest first. It holds at most Width / intDivision samples, and each sample
    ''' takes intDivision pixels across.
    ''' </summary>
    Private values As System.Collections.ArrayList = New System.Collections.ArrayList

    Private mMinimum As Integer = 0 'default is 0

    Private mMaximum As Integer = 100 'default is 100

    Private mLower As Integer = 25 'default is 25

    Private mUpper As Integer = 75 'default is 75

    Private mRefresh As eRefresh = eRefresh.Fast

    Private mGrid As Integer = 12

    Private flag As Boolean = False

#End Region


#Region "Properties"

    ''' <summary>
    ''' The value is only stored and returned here. Sampling happens whenever a caller invokes
    ''' RefreshGraph.
    ''' </summary>
    <Category("Behavior"), _
    Description("The refreshing time of Tracker."), _
    DefaultValue(2000)> _
    Public Property RefreshingTime() As eRefresh
        Get
            Return mRefresh
        End Get
        Set(ByVal Value As eRefresh)
            Try
                mRefresh = Value
            Catch ex As Exception
                LogError.Write(ex, "RefreshingTime:Set")
            End Try
        End Set
    End Property

    <Category("Behavior"), _
    Description("The grid of Tracker."), _
    DefaultValue(12)> _
    Public Property Grid() As Integer
        Get
            Return mGrid
        End Get
        Set(ByVal Value As Integer)
            Try
                ' Zero or negative spacings are ignored because OnPaint divides by mGrid and steps
                ' by it.
                If Value > 0 Then
                    mGrid = Value
                End If
            Catch ex As Exception
                LogError.Write(ex, "Grid:Set")
            End Try
        End Set
    End Property


    <Category("Behavior"), _
   Description("The current value of Tracker, in the range specified by the Minimum and Maximum properties."), _
   DefaultValue(50)> _
    Public Property Value() As Integer
        Get
            Return mValue
        End Get
        Set(ByVal Value As Integer)
            Try
                ' Clamps into [Minimum, Maximum]. With the defaults, 120 becomes 100. No repaint
                ' happens here; RefreshGraph invalidates after storing the sample.
                If Value > mMaximum Then
                    mValue = mMaximum
                ElseIf Value < mMinimum Then
                    mValue = mMinimum
                Else
                    mValue = Value
                End If

            Catch ex As Exception
                LogError.Write(ex, "Value:Set")
            End Try
        End Set

    End Property

    <Category("Behavior"), _
    Description("The lower bound of the range this Tracker is working with."), _
    DefaultValue(0)> _
    Public Property Minimum() As Integer
        Get
            Return mMinimum
        End Get
        Set(ByVal Value As Integer)
            Try
                ' A minimum above LowerRange is pulled down to LowerRange, so the band never
                ' starts below the graph's bottom.
                If Value > mLower Then
                    mMinimum = mLower
                Else
                    mMinimum = Value
                End If
                Invalidate()
            Catch ex As Exception
                LogError.Write(ex, "Minimum:Set")
            End Try
        End Set
    End Property

    <Category("Behavior"), _
     Description("The upper bound of the range this Tracker is working with."), _
     DefaultValue(100)> _
    Public Property Maximum() As Integer
        Get
            Return mMaximum
        End Get
        Set(ByVal Value As Integer)
            Try
                ' A maximum below UpperRange is raised to UpperRange. Together with the Minimum
                ' setter, this keeps Maximum - Minimum from going negative.
                If Value < mUpper Then
                    mMaximum = mUpper
                Else
                    mMaximum = Value
                End If
                Invalidate()
            Catch ex As Exception
                LogError.Write(ex, "Maximum:Set")
            End Try
        End Set
    End Property

    <Category("Behavior"), _
     Description("The upper value of the normal range."), _
     DefaultValue(75)> _
      Public Property UpperRange() As Integer
        Get
            Return mUpper
        End Get
        Set(ByVal Value As Integer)
            Try
                ' Keeps the upper edge of the band between LowerRange and Maximum.
                If Value > mMaximum Then
                    mUpper = mMaximum
                ElseIf Value < mLower Then
                    mUpper = mLower
                Else
                    mUpper = Value
                End If
                Invalidate()
            Catch ex As Exception
                LogError.Write(ex, "UpperRange:Set")
            End Try
        End Set
    End Property

    <Category("Behavior"), _
     Description("The lower value of the normal range."), _
     DefaultValue(25)> _
    Public Property LowerRange() As Integer
        Get
            Return mLower
        End Get
        Set(ByVal Value As Integer)
            Try
                ' Keeps the lower edge of the band between Minimum and UpperRange.
                If Value > mUpper Then
                    mLower = mUpper
                ElseIf Value < mMinimum Then
                    mLower = mMinimum
                Else
                    mLower = Value
                End If
                Invalidate()
            Catch ex As Exception
                LogError.Write(ex, "LowerRange:Set")
            End Try
        End Set
    End Property

#End Region

#Region "Public Methods"

    'Refresh the graph of the tracker

    Public Sub RefreshGraph()
        ' With the default Grid of 12, mover cycles 0, 2, 4, 6, 8, 10 and then back to 0, one step
        ' per refresh.
        If mover >= mGrid - intDivision Then
            mover = 0
        Else
            mover = mover + intDivision
        End If
        ' The first sample becomes the baseline, so that first reading is always 90. Later
        ' readings are scaled against it.
        If BaseLineMemoryUsage = 0 Then
            BaseLineMemoryUsage = CInt(System.Diagnostics.Process.GetCurrentProcess().WorkingSet64 \ 1024)
        End If
        ' Current working set in KB divided by the baseline, times 90. For example, a baseline of
        ' 50000 KB and a current 55000 KB gives 99. Going through Value clamps the result, so
        ' 60000 KB (108) is stored as 100.
        Value = System.Convert.ToDouble(System.Diagnostics.Process.GetCurrentProcess().WorkingSet64 / 1024) / (BaseLineMemoryUsage) * 90

        ' Below capacity the buffer grows; at capacity it shifts every sample one slot left,
        ' dropping the oldest. A 200-pixel-wide control keeps 100 samples.
        If values.Count < (Width / intDivision) Then
            'Add the current data
            values.Add(mValue)
        Else
            'Move the data
            Dim i As Integer
            For i = 0 To values.Count - 2
                values(i) = values(i + 1)
            Next
            'Update the latest value
            values((values.Count - 1)) = mValue
        End If

        Invalidate()

    End Sub

#End Region

#Region "Overrides"

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            MyBase.OnPaint(e)
            'Draw grid
            Dim i As Integer
            ' Horizontal grid lines every mGrid pixels from the top. With Height 100 and Grid 12,
            ' that gives lines at 12, 24 and so on.
            For i = 1 To (Height / mGrid)
                e.Graphics.DrawLine(Pens.Green, 0, i * mGrid, Width, i * mGrid)
            Next
            ' Vertical grid lines are shifted left by mover, so successive refreshes make them
            ' drift left.
            For i = 1 To (Width / mGrid)
                e.Graphics.DrawLine(Pens.Green, i * mGrid - mover, 0, i * mGrid - mover, Height)
            Next
            'Draw curve
            For i = 1 To values.Count - 1
                ' Each segment joins sample i to sample i-1. The newest sample sits at the right
                ' edge and each older one sits intDivision pixels further left. The y position is
                ' Height*(Maximum - v)/(Maximum - Minimum). With Height 100, Minimum 0 and Maximum
                ' 100, a value of 90 lands at y = 10.
                e.Graphics.DrawLine(Pens.Yellow, Width - intDivision * (values.Count - i), CSng(Height * (Maximum - CInt(values(i))) / (Maximum - Minimum)), Width - intDivision * (values.Count - i + 1), CSng(Height * (Maximum - CInt(values(i - 1))) / (Maximum - Minimum)))
            Next
            ControlPaint.DrawBorder3D(e.Graphics, 0, 0, Width, Height, Border3DStyle.Etched)
        Catch ex As Exception
            LogError.Write(ex, "OnPaint")
        End Try
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        Try
            MyBase.OnPaintBackground(pevent)
            Using tempSolidBrush As SolidBrush = New SolidBrush(Color.FromArgb(64, Color.White))
                ' The band runs from UpperRange down to LowerRange, scaled to the height. With the
                ' defaults and Height 100, the rectangle starts at y = 25 and is 50 high. Its
                ' 64-alpha white lets the background show through.
                Dim rect As Rectangle = New Rectangle(0, (Maximum - UpperRange) / (Maximum - Minimum) * Height, Width, (UpperRange - LowerRange) / (Maximum - Minimum) * Height)
                pevent.Graphics.FillRectangle(tempSolidBrush, rect)
            End Using
        Catch ex As Exception
            LogError.Write(ex, "OnPaintBackground")
        End Try
    End Sub

    Protected Overrides ReadOnly Property DefaultSize() As Size
        Get
            ' With the default width of 200, the buffer holds 100 samples.
            Dim tempSize As Size = New Size(200, 100)
            Return tempSize
        End Get
    End Property

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        Try
            MyBase.OnResize(e)
            'Trim extra values
            If values.Count > Width / intDivision Then
                values.RemoveRange(0, values.Count - CInt(Width / intDivision))
            End If
        Catch ex As Exception
            LogError.Write(ex, "OnResize")
        End Try
    End Sub

#End Region

End Class
