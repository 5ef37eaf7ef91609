' Draws a scrolling line graph of the current process's working set, measured against the first
' reading taken. Each RefreshGraph call takes a reading, scales and clamps it through Value, and
' pushes it into a history capped at one point per two pixels of width. It also steps the grid
' offset and invalidates the control. OnPaintBackground shades the band between LowerRange and
' UpperRange, and OnPaint draws the moving grid and joins the history points from right to left.
' OnResize trims the history when the control narrows, and RefreshingTime is only stored and
' returned here.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Diagnostics
Imports Gallanex.Common.Utilities

Public Class MemoryTracker
    Inherits Control
    ''' <summary>
    ''' Offset for the vertical grid lines, advanced by 2 on each refresh and wrapped to 0, so with
    ''' mGrid 12 it cycles 0, 2, 4, 6, 8, 10, 0 and the grid scrolls in step with the graph.
    ''' </summary>
    Dim mover As Integer = 0
    Dim flag As Boolean = False
    Private mValue As Integer = 50
    ''' <summary>
    ''' Clamped readings as boxed Integers, oldest first, each drawn two pixels apart.
    ''' </summary>
    Private values As New ArrayList
    Private mMinimum As Integer = 0
    Private mMaximum As Integer = 100
    Private mLower As Integer = 25
    Private mUpper As Integer = 75
    Private mRefresh As eRefresh = eRefresh.Fast
    ''' <summary>
    ''' Pixels per sample used when trimming on resize, the same 2-pixel step that RefreshGraph and
    ''' OnPaint use.
    ''' </summary>
    Const intDivision As Integer = 2
    Private mGrid As Integer = 12
    ''' <summary>
    ''' Held in kilobytes; zero means no baseline has been taken yet.
    ''' </summary>
    Private BaseLineMemoryUsage As Int32 = 0
    Private CurrentMemoryUsage As Int32 = 0
    Private CurrentMemoryUsageString As String = "NA"

    Public Sub New()
        Me.InitializeComponent()
        Me.Dock = DockStyle.Fill
        ' ResizeRedraw rescales the graph on every size change, and the double-buffering styles
        ' keep the frequent repaints from flickering.
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
    End Sub

    Protected Overrides Sub Dispose( _
    ByVal disposing As Boolean)
        flag = True
        Try
        Catch ex As Exception
        End Try

        MyBase.Dispose(disposing)
    End Sub

#Region "Methods"
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BackColor = System.Drawing.SystemColors.WindowText
        Me.Text = "Tracker 1.0"
    End Sub

    <Category("Behavior"), DefaultValue(2000), Description("The refreshing time of Tracker.")> _
    Public Property RefreshingTime() As eRefresh
        Get
            Return mRefresh
        End Get
        Set(ByVal Value As eRefresh)
            ' The setter only stores the enum; no code shown here reads it to time refreshes.
            Try
                mRefresh = Value
            Catch ex As Exception
                LogError.Write(ex, "RefreshingTime:Set")
            End Try
        End Set
    End Property

    <Category("Behavior"), DefaultValue(12), Description("The grid of Tracker.")> _
    Public Property Grid() As Integer
        Get
            Return mGrid
        End Get
        Set(ByVal Value As Integer)
            Try
                ' Zero or negative input is ignored and the old spacing kept, since OnPaint
                ' divides Height and Width by mGrid.
                If Value > 0 Then mGrid = Value
            Catch ex As Exception
                LogError.Write(ex, "Grid:Set")
            End Try
        End Set
    End Property

    <Category("Behavior"), DefaultValue(50), Description("The current value of Tracker, in the range specified by the Minimum and Maximum properties.")> _
    Public Property Value() As Integer
        Get
            Return mValue
        End Get
        Set(ByVal newValue As Integer)
            Try
                ' Out-of-range readings are pinned, so 135 with the default Maximum of 100 becomes
                ' 100. The setter does not invalidate, and RefreshGraph repaints afterwards.
                If newValue > mMaximum Then
                    mValue = mMaximum
                ElseIf newValue < mMinimum Then
                    mValue = mMinimum
                Else
                    mValue = newValue
                End If
            Catch ex As Exception
                LogError.Write(ex, "Value:Set")
            End Try
        End Set
    End Property

    <Category("Behavior"), DefaultValue(0), Description("The lower bound of the range this Tracker is working with.")> _
    Public Property Minimum() As Integer
        Get
            Return mMinimum
        End Get
        Set(ByVal Value As Integer)
            Try
                ' Minimum may not rise above LowerRange, so setting 40 while LowerRange is 25
                ' stores 25.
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

    <Category("Behavior"), DefaultValue(100), Description("The upper bound of the range this Tracker is working with.")> _
    Public Property Maximum() As Integer
        Get
            Return mMaximum
        End Get
        Set(ByVal Value As Integer)
            Try
                ' Maximum may not fall below UpperRange, so setting 60 while UpperRange is 75
                ' stores 75.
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

    <Category("Behavior"), DefaultValue(75), Description("The upper value of the normal range.")> _
    Public Property UpperRange() As Integer
        Get
            Return mUpper
        End Get
        Set(ByVal Value As Integer)
            Try
                ' UpperRange is held between LowerRange and Maximum, keeping the shaded band
                ' inside the plotted range.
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

    <Category("Behavior"), DefaultValue(25), Description("The lower value of the normal range.")> _
    Public Property LowerRange() As Integer
        Get
            Return mLower
        End Get
        Set(ByVal newValue As Integer)
            Try
                ' LowerRange is held between Minimum and UpperRange.
                If newValue > mUpper Then
                    mLower = mUpper
                ElseIf newValue < mMinimum Then
                    mLower = mMinimum
                Else
                    mLower = newValue
                End If
                Invalidate()
            Catch ex As Exception
                LogError.Write(ex, "LowerRange:Set")
            End Try
        End Set
    End Property

    Public Sub RefreshGraph()
        If mover >= mGrid - 2 Then
            mover = 0
        Else
            mover += 2
        End If


        ' The first reading becomes the baseline, and every later reading is scaled so that
        ' the baseline shows as 90. With a 100 MB baseline, a working set of 150 MB gives 135,
        ' which Value clamps to Maximum (100 by default). Readings come from the current
        ' process, and the baseline is kept in kilobytes.
        If BaseLineMemoryUsage = 0 Then BaseLineMemoryUsage = CInt(System.Diagnostics.Process.GetCurrentProcess().WorkingSet64 \ 1024)
        ' The Double ratio is converted to Integer when Value is assigned, and the setter then
        ' clamps it.
        Value = (((System.Diagnostics.Process.GetCurrentProcess().WorkingSet64 / 1024) / BaseLineMemoryUsage) * 90)

        ' With a width of 200 the history grows to 100 points. After that, each reading shifts
        ' every entry left, dropping the oldest, and the newest goes in the last slot.
        If values.Count < Me.Width / 2 Then
            values.Add(mValue)
        Else
            For i As Integer = 0 To values.Count - 2
                values.Item(i) = values.Item(i + 1)
            Next
            values.Item(values.Count - 1) = mValue
        End If

        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            MyBase.OnPaint(e)

            'Draw grid
            Dim nCount As Integer
            ' Horizontal lines are drawn every mGrid pixels from the top; they do not move.
            For nCount = 1 To CInt(Me.Height / mGrid)
                e.Graphics.DrawLine(Pens.Green, 0, nCount * mGrid, Me.Width, nCount * mGrid)
            Next

            For nCount = 1 To CInt(Me.Width / mGrid)
                ' Vertical lines are shifted left by mover, so their positions change on each
                ' refresh.
                e.Graphics.DrawLine(Pens.Green, nCount * mGrid - mover, 0, nCount * mGrid - mover, Me.Height)
            Next

            'Draw current state
            For nCount = 1 To values.Count - 1
                ' Point n is drawn at x = Width - 2*(Count - n), so the newest point lands at
                ' Width - 2. The y value maps Maximum to the top and Minimum to the bottom. For
                ' example, with a height of 100 and a range of 0 to 100, a value of 75 is drawn at
                ' y 25.
                e.Graphics.DrawLine(Pens.Yellow, Me.Width - 2 * (values.Count - nCount), CInt(Me.Height * (mMaximum - CInt(values.Item(nCount))) / (mMaximum - mMinimum)), Me.Width - 2 * (values.Count - nCount + 1), CInt(Me.Height * (mMaximum - CInt(values.Item(nCount - 1))) / (mMaximum - mMinimum)))
            Next

            ControlPaint.DrawBorder3D(e.Graphics, 0, 0, Me.Width, Me.Height, Border3DStyle.Etched)
        Catch ex As Exception
            LogError.Write(ex, "OnPaint")
        End Try
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        Try
            MyBase.OnPaintBackground(pevent)

            Dim bkgColor As Color = Color.FromArgb(64, Color.White)
            Using cBrush1 As New SolidBrush(bkgColor)

                'Clear background
                Dim rct As New System.Drawing.Rectangle(0, CInt(((mMaximum - mUpper) / (mMaximum - mMinimum)) * Me.Height), Me.Width, CInt((mUpper - mLower) / (mMaximum - mMinimum) * (Me.Height)))
                pevent.Graphics.FillRectangle(cBrush1, rct)
            End Using
        Catch ex As Exception
            LogError.Write(ex, "OnPaintBackground")
        End Try
    End Sub

    Protected Overrides ReadOnly Property DefaultSize() As Size
        Get
            Return New Size(200, 100)
        End Get
    End Property

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        Try
            MyBase.OnResize(e)
            ' Drops the oldest entries so that no more than Width/2 points remain; narrowing to
            ' 100 pixels keeps the newest 50.
            If values.Count > Me.Width / intDivision Then values.RemoveRange(0, values.Count - CInt(Me.Width / intDivision))
        Catch ex As Exception
            LogError.Write(ex, "OnResize")
        End Try
    End Sub

#End Region

    Public Enum eRefresh
        Running = 20
        Fast = 100
        Medium = 750
        Slow = 2000
    End Enum
End Class
