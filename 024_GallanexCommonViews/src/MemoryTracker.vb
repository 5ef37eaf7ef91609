' Draws a scrolling strip chart of this process's working set as a custom WinForms control. Each
' external call to RefreshGraph samples memory against a baseline taken on the first call and
' clamps the sample through Value. It appends the sample to a width-limited list and invalidates
' the control. OnPaintBackground then shades the band between LowerRange and UpperRange, and
' OnPaint draws a grid that shifts 2 pixels per sample plus the yellow sample line. The range
' setters keep Minimum <= LowerRange <= UpperRange <= Maximum.
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Public Class MemoryTracker
    Inherits System.Windows.Forms.Control

    Public Enum eRefresh
        Running = 20
        Fast = 100
        Medium = 750
        Slow = 2000
    End Enum

    ''' <summary>
    ''' Pixel offset of the vertical grid lines, advanced by RefreshGraph so the grid scrolls left
    ''' with the samples.
    ''' </summary>
    Private mover As Integer = 0

    Private flag As Boolean = False

    Private mValue As Integer = 50
    ''' <summary>
    ''' Boxed Integer samples, oldest first, capped at about Width / 2 entries because each sample
    ''' takes 2 pixels horizontally.
    ''' </summary>
    Private values As New ArrayList
    Private mMinimum As Integer = 0
    Private mMaximum As Integer = 100
    Private mLower As Integer = 25
    Private mUpper As Integer = 75
    Private mRefresh As eRefresh = eRefresh.Fast
    ''' <summary>
    ''' Pixels per sample as used by OnResize; it must match the literal 2 used in RefreshGraph and
    ''' OnPaint.
    ''' </summary>
    Private Const intDivision As Integer = 2
    Private mGrid As Integer = 12
    Private BaseLineMemoryUsage As Integer = 0
    Private CurrentMemoryUsage As Integer = 0
    Private CurrentMemoryUsageString As String = "NA"

    Public Sub New()
        InitializeComponent()
        Dock = DockStyle.Fill
        ' Double buffering, user painting and painting the background inside WM_PAINT together
        ' avoid flicker on each Invalidate, and ResizeRedraw repaints the whole chart when the
        ' size changes.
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

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        BackColor = SystemColors.WindowText
        Text = "Tracker 1.0"
    End Sub


    <Category("Behavior"), DefaultValue(2000), _
     Description("The refreshing time of Tracker.")> _
    Public Property RefreshingTime() As eRefresh
        Get
            Return mRefresh
        End Get
        Set(ByVal newValue As eRefresh)
            Try
                mRefresh = newValue
            Catch ex As Exception
                LogError.Write(ex, "RefreshingTime:Set")
            End Try
        End Set
    End Property

    <Category("Behavior"), DefaultValue(12), _
     Description("The grid of Tracker.")> _
    Public Property Grid() As Integer
        Get
            Return mGrid
        End Get
        Set(ByVal newValue As Integer)
            Try
                If newValue > 0 Then mGrid = newValue
            Catch ex As Exception
                LogError.Write(ex, "Grid:Set")
            End Try
        End Set
    End Property

    <Category("Behavior"), DefaultValue(50), _
     Description("The current value of Tracker, in the range specified by the Minimum and Maximum properties.")> _
    Public Property Value() As Integer
        Get
            Return mValue
        End Get
        Set(ByVal newValue As Integer)
            ' Clamps to Minimum..Maximum without repainting; RefreshGraph invalidates after
            ' setting it.
            Try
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

    <Category("Behavior"), DefaultValue(0), _
    Description("The lower bound of the range this Tracker is working with.")> _
    Public Property Minimum() As Integer
        Get
            Return mMinimum
        End Get
        Set(ByVal newValue As Integer)
            Try
                ' Minimum may not rise above LowerRange, so the ordering of the four bounds
                ' survives any setter order.
                If newValue > mLower Then
                    mMinimum = mLower
                Else
                    mMinimum = newValue
                End If
                Invalidate()
            Catch ex As Exception
                LogError.Write(ex, "Minimum:Set")
            End Try
        End Set
    End Property

    <Category("Behavior"), DefaultValue(100), _
    Description("The upper bound of the range this Tracker is working with.")> _
    Public Property Maximum() As Integer
        Get
            Return mMaximum
        End Get
        Set(ByVal newValue As Integer)
            Try
                ' Maximum may not fall below UpperRange; with the defaults, setting 60 leaves
                ' Maximum at 75.
                If newValue < mUpper Then
                    mMaximum = mUpper
                Else
                    mMaximum = newValue
                End If
                Invalidate()
            Catch ex As Exception
                LogError.Write(ex, "Maximum:Set")
            End Try
        End Set
    End Property

    <Category("Behavior"), DefaultValue(75), _
    Description("The upper value of the normal range.")> _
     Public Property UpperRange() As Integer
        Get
            Return mUpper
        End Get
        Set(ByVal newValue As Integer)
            Try
                ' UpperRange is held between LowerRange and Maximum.
                If newValue > mMaximum Then
                    mUpper = mMaximum
                ElseIf newValue < mLower Then
                    mUpper = mLower
                Else
                    mUpper = newValue
                End If
                Invalidate()
            Catch ex As Exception
                LogError.Write(ex, "UpperRange:Set")
            End Try
        End Set
    End Property


    <Category("Behavior"), DefaultValue(25), _
    Description("The lower value of the normal range.")> _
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
        ' With Grid 12 the offset cycles 0, 2, 4, 6, 8, 10, 0, so the grid moves in step with the
        ' 2-pixel sample spacing and wraps after one grid cell.
        If mover >= mGrid - 2 Then
            mover = 0
        Else
            mover += 2
        End If
        ' The baseline is captured only on the first call, while it is still zero. It uses the
        ' current process, in kilobytes.
        If BaseLineMemoryUsage = 0 Then BaseLineMemoryUsage = CInt(System.Diagnostics.Process.GetCurrentProcess().WorkingSet64 \ 1024)
        ' The baseline maps to 90, so growth shows as proportionally higher values. For example, a
        ' baseline of 100000 KB and a current set of 105000 KB gives 94.5, which is rounded when
        ' assigned. A current set of 120000 KB gives 108, which the setter clamps to Maximum (100
        ' by default).
        Value = 90 * ((System.Diagnostics.Process.GetCurrentProcess().WorkingSet64 / 1024) / BaseLineMemoryUsage)
        ' Until the list fills the width it just grows. With Width 200, up to 100 samples are
        ' kept.
        If values.Count < Width / 2 Then
            values.Add(mValue)
        Else
            ' Once full, every sample moves one slot toward the front, dropping the oldest, and
            ' the newest takes the last slot.
            For i As Integer = 0 To values.Count - 2
                values(i) = values(i + 1)
            Next
            values(values.Count - 1) = mValue
        End If
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint( _
            ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            MyBase.OnPaint(e)
            ' The Double bound is rounded to Integer, so Height 100 with Grid 12 draws 8 lines, at
            ' 12 through 96.
            For i As Integer = 1 To Height / mGrid
                e.Graphics.DrawLine(Pens.Green, 0, i * mGrid, Width, i * mGrid)
            Next
            ' Subtracting mover slides each vertical line left. Lines that pass x = 0 vanish, and
            ' a new line appears at the right when mover wraps to 0.
            For i As Integer = 1 To Width / mGrid
                e.Graphics.DrawLine(Pens.Green, _
                    i * mGrid - mover, 0, _
                   i * mGrid - mover, Height)
            Next
            ' Each segment joins sample i to sample i-1, 2 pixels to its left, and the newest
            ' sample sits at Width - 2. The y value is inverted and scaled to the range: with
            ' Height 100, Minimum 0 and Maximum 100, a value of 90 is drawn at y = 10.
            For i As Integer = 1 To values.Count - 1
                e.Graphics.DrawLine(Pens.Yellow, _
                    Width - 2 * (values.Count - i), _
                    CInt(Height * (Maximum - CInt(values(i))) / _
                        (Maximum - Minimum)), _
                    Width - 2 * (values.Count - i + 1), _
                    CInt(Height * (Maximum - CInt(values(i - 1))) / _
                        (Maximum - Minimum)))
            Next
            ControlPaint.DrawBorder3D(e.Graphics, _
                0, 0, Width, Height, _
                Border3DStyle.Etched)
        Catch ex As Exception
            LogError.Write(ex, "OnPaint")
        End Try
    End Sub

    Protected Overrides Sub OnPaintBackground( _
            ByVal pevent As System.Windows.Forms.PaintEventArgs)
        Try
            MyBase.OnPaintBackground(pevent)
            Dim LightBlue As Color = Color.FromArgb(64, Color.White)

            Using semiLightBlue As New SolidBrush(LightBlue)

            ' The band runs from UpperRange down to LowerRange. With defaults and Height 100 it
            ' starts at y = 25 with height 50.
            Dim backgroundPart As Rectangle = New Rectangle( _
                0, CInt((Maximum - UpperRange) / (Maximum - Minimum) * Height), _
                Width, CInt((UpperRange - LowerRange) / _
                    (Maximum - Minimum) * Height))


            pevent.Graphics.FillRectangle(semiLightBlue, backgroundPart)
            End Using
        Catch ex As Exception
            LogError.Write(ex, "OnPaintBackground")
        End Try
    End Sub

    Protected Overrides ReadOnly Property DefaultSize() As System.Drawing.Size
        Get
            Return New Size(200, 100)
        End Get
    End Property

    Protected Overrides Sub OnResize( _
            ByVal e As EventArgs)
        Try
            MyBase.OnResize(e)
            ' Drops the oldest samples so the list fits the new width. For example, 100 samples
            ' resized to Width 150 removes the first 25.
            If values.Count > Width / intDivision Then
                values.RemoveRange(0, values.Count - CInt(Width / intDivision))
            End If
        Catch ex As Exception
            LogError.Write(ex, "OnResize")
        End Try
    End Sub

End Class
