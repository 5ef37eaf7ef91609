' Extends the WinForms RichTextBox so that its parent repaints behind it whenever text, scrolling
' or selection changes, and adds font, style and printing helpers that talk to the native rich
' edit control directly. Each helper fills one of the private structures, copies it into unmanaged
' memory, sends a message through SendMessage, then frees that memory. FormatRange is called once
' per printed page and FormatRangeDone after the last page. Errors are logged through
' LogError.Write, and the method then returns its type's default (False or 0).
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Gallanex.Common.Utilities
Public Class RichTextBoxEx
    Inherits System.Windows.Forms.RichTextBox
#Region "Structures"
    ''' <summary>
    ''' Mirrors the native character format layout field by field, so order and types must not
    ''' change; cbSize must hold the marshaled size before sending, and szFaceName is a fixed
    ''' 32-character inline buffer.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure STRUCT_CHARFORMAT
        Public cbSize As Integer
        Public dwMask As UInt32
        Public dwEffects As UInt32
        Public yHeight As Int32
        Public yOffset As Int32
        Public crTextColor As Int32
        Public bCharSet As Byte
        Public bPitchAndFamily As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Public szFaceName() As Char
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure STRUCT_CHARRANGE
        Public cpMin As Integer
        Public cpMax As Integer
    End Structure

    ''' <summary>
    ''' Native page layout passed to EM_FORMATRANGE: hdc is drawn on, hdcTarget is measured against,
    ''' both rectangles are in twips and chrg picks the characters.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure STRUCT_FORMATRANGE
        Public hdc As IntPtr
        Public hdcTarget As IntPtr
        Public rc As STRUCT_RECT
        Public rcPage As STRUCT_RECT
        Public chrg As STRUCT_CHARRANGE
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure STRUCT_RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure

#End Region


    <DllImport("user32.dll")> Private Shared Function SendMessage( _
                         ByVal hWnd As IntPtr, _
                         ByVal msg As Integer, _
                         ByVal wParam As Integer, _
                         ByVal lParam As IntPtr) As Integer
    End Function
    Private Const WM_USER As Integer = &H400S
    Private Const EM_FORMATRANGE As Integer = WM_USER + 57
    Private Const EM_GETCHARFORMAT As Integer = WM_USER + 58
    Private Const EM_SETCHARFORMAT As Integer = WM_USER + 68

    ''' <summary>
    ''' SCF_SELECTION makes EM_SETCHARFORMAT change only the current selection, or the insertion
    ''' point's format when nothing is selected.
    ''' </summary>
    Private Const SCF_SELECTION As Integer = &H1
    Private SCF_WORD As Integer = &H2
    Private SCF_ALL As Integer = &H4
    'Character effects
    Private Const CFM_BOLD As Long = &H1
    Private Const CFM_ITALIC As Long = &H2
    Private Const CFM_UNDERLINE As Long = &H4
    Private Const CFM_STRIKEOUT As Long = &H8
    Private Const CFM_PROTECTED As Long = &H10
    Private Const CFM_LINK As Long = &H20

    ''' <summary>
    ''' CFM_ values go in dwMask to say which fields of the structure the control should read;
    ''' fields whose bit is absent are left unchanged.
    ''' </summary>
    Private Const CFM_SIZE As Long = &H80000000L
    Private Const CFM_COLOR As Long = &H40000000
    Private Const CFM_FACE As Long = &H20000000
    Private Const CFM_OFFSET As Long = &H10000000
    Private Const CFM_CHARSET As Long = &H8000000

    ''' <summary>
    ''' CFE_ values go in dwEffects; when a CFM_ bit is set and the matching CFE_ bit is clear, that
    ''' effect is turned off.
    ''' </summary>
    Private Const CFE_BOLD As Long = &H1
    Private Const CFE_ITALIC As Long = &H2
    Private Const CFE_UNDERLINE As Long = &H4
    Private Const CFE_STRIKEOUT As Long = &H8
    Private Const CFE_PROTECTED As Long = &H10
    Private Const CFE_LINK As Long = &H20
    Private Const CFE_AUTOCOLOR As Long = &H40000000

    ''' <summary>
    ''' Set only while InvalidateParent runs, so a nested call made during the parent's invalidation
    ''' returns at once.
    ''' </summary>
    Private InInvalidateParent As Boolean = False
    Private KbdProcess As Boolean = False

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim Params As CreateParams = MyBase.CreateParams
            ' Adds three extended window style bits on top of whatever the base RichTextBox
            ' already requests.
            Params.ExStyle = Params.ExStyle Or &H100
            Params.ExStyle = Params.ExStyle Or &H2
            Params.ExStyle = Params.ExStyle Or &H20
            Return Params
        End Get

    End Property

    Public Sub New()
        MyBase.New()
        ' Double buffering and SupportsTransparentBackColor let BackColor be set to Transparent,
        ' with the parent painted behind the text.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.ScrollBars = RichTextBoxScrollBars.Vertical
    End Sub

#Region "Behavior like a Label"

    ''' <summary>
    ''' Converts rect from this control's client coordinates to the parent's by adding Left and Top,
    ''' then repaints that part of the parent and its children; for example, a control at (10,20)
    ''' with rect (0,5,100,30) invalidates (10,25,100,30) on the parent.
    ''' </summary>
    Private Sub InvalidateParent(ByVal rect As System.Drawing.Rectangle)
        If Parent Is Nothing OrElse InInvalidateParent Then
            Return
        End If
        Try
            InInvalidateParent = True
            ' A zero-sized area has nothing to repaint; the Finally block still clears the guard
            ' flag on this early return.
            If rect.Width = 0 OrElse rect.Height = 0 Then
                Return
            End If
            Dim rc As New Rectangle(Me.Left + rect.Left, _
                                    Me.Top + rect.Top, _
                                    rect.Width, _
                                    rect.Height)

            Parent.Invalidate(rc, True)
        Finally
            InInvalidateParent = False
        End Try
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        ' In the keyboard case only the part from the caret's line down to the bottom is
        ' repainted; with the caret at Y=40 and a client area 200 high at top 0, the rectangle is
        ' (0,40,width,160).
        If KbdProcess Then
            Dim caretPos As Point = Me.GetPositionFromCharIndex(Me.SelectionStart)
            InvalidateParent(New Rectangle(Me.ClientRectangle.Left, _
                                           Me.ClientRectangle.Top + caretPos.Y, _
                                           Me.ClientRectangle.Width, _
                                           Me.ClientRectangle.Height - (Me.ClientRectangle.Top + caretPos.Y)))
        Else
            InvalidateParent(Me.ClientRectangle)
        End If

        MyBase.OnTextChanged(e)
    End Sub

    Protected Overrides Sub OnHScroll(ByVal e As EventArgs)
        InvalidateParent(Me.ClientRectangle)
        MyBase.OnHScroll(e)
    End Sub


    Protected Overrides Sub OnVScroll(ByVal e As EventArgs)
        InvalidateParent(Me.ClientRectangle)
        MyBase.OnVScroll(e)
    End Sub

    Protected Overrides Sub OnSelectionChanged(ByVal e As EventArgs)
        InvalidateParent(Me.ClientRectangle)
        MyBase.OnSelectionChanged(e)
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        MyBase.OnKeyPress(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
    End Sub

#End Region
    ''' <summary>
    ''' Lays out characters charFrom to charTo on the page in e, either only measuring (measureOnly
    ''' True) or also drawing them. Returns the index of the first character that did not fit, so a
    ''' print loop passes it back as the next charFrom until it reaches the end.
    ''' </summary>
    Public Function FormatRange(ByVal measureOnly As Boolean, _
                             ByVal e As PrintPageEventArgs, _
                             ByVal charFrom As Integer, _
                             ByVal charTo As Integer) As Integer
        Try
            Dim cr As STRUCT_CHARRANGE
            Dim fr As STRUCT_FORMATRANGE
            Dim hdc As IntPtr
            Dim rc As STRUCT_RECT
            Dim rcPage As STRUCT_RECT
            Dim wParam As Integer
            Dim wpar As Integer
            Dim lpar As IntPtr

            ' Specify which characters to print
            cr.cpMin = charFrom
            cr.cpMax = charTo


            ' PrintPageEventArgs bounds are in hundredths of an inch, while EM_FORMATRANGE expects
            ' twips.
            rc.top = Me.HundredthInchToTwips(e.MarginBounds.Top)
            rc.bottom = Me.HundredthInchToTwips(e.MarginBounds.Bottom)
            rc.left = Me.HundredthInchToTwips(e.MarginBounds.Left)
            rc.right = Me.HundredthInchToTwips(e.MarginBounds.Right)

            ' Specify the page area
            rcPage.top = Me.HundredthInchToTwips(e.PageBounds.Top)
            rcPage.bottom = Me.HundredthInchToTwips(e.PageBounds.Bottom)
            rcPage.left = Me.HundredthInchToTwips(e.PageBounds.Left)
            rcPage.right = Me.HundredthInchToTwips(e.PageBounds.Right)


            ' The same device context is used for drawing and measuring, so line breaks follow the
            ' printer's metrics.
            hdc = e.Graphics.GetHdc
            fr.chrg = cr
            fr.hdc = hdc
            fr.hdcTarget = hdc
            fr.rc = rc
            fr.rcPage = rcPage

            ' wParam 0 asks the control only to measure; 1 makes it render into hdc.
            If measureOnly Then
                wpar = 0
            Else
                wpar = 1
            End If

            ' SendMessage takes a pointer, so the structure is copied into CoTaskMem and freed
            ' straight after the synchronous call returns.
            lpar = Marshal.AllocCoTaskMem(Marshal.SizeOf(fr))
            Marshal.StructureToPtr(fr, lpar, False)
            wParam = RichTextBoxEx.SendMessage(Me.Handle, RichTextBoxEx.EM_FORMATRANGE, wpar, lpar)

            Marshal.FreeCoTaskMem(lpar)
            ' The HDC must be released before e.Graphics can be used again for drawing.
            e.Graphics.ReleaseHdc(hdc)

            Return wParam
        Catch ex As Exception
            LogError.Write(ex, "FormatRange")
        End Try
    End Function

    ''' <summary>
    ''' There are 1440 twips per inch, so one hundredth of an inch is 14.4 twips; 100 gives 1440 and
    ''' 25 gives 360. The Double product is rounded when it is returned as Integer, so 1 becomes 14.
    ''' </summary>
    Private Function HundredthInchToTwips(ByVal n As Integer) As Integer
        Try
            Return n * 14.4
        Catch ex As Exception
            LogError.Write(ex, "HundredthInchToTwips")
        End Try
    End Function
    Public Sub FormatRangeDone()
        Try
            Dim lpar As IntPtr
            ' A null lParam tells the control to free the formatting data cached by earlier
            ' FormatRange calls.
            lpar = New IntPtr(System.Convert.ToInt32(0))

            RichTextBoxEx.SendMessage(Me.Handle, RichTextBoxEx.EM_FORMATRANGE, 0, lpar)
        Catch ex As Exception
            LogError.Write(ex, "FormatRangeDone")
        End Try

    End Sub
    Public Function SetSelectionFont(ByVal face As String) As Boolean
        Dim retval As Integer
        Try
            Dim cf As STRUCT_CHARFORMAT = New STRUCT_CHARFORMAT
            cf.cbSize = Marshal.SizeOf(cf)
            cf.dwMask = CFM_FACE
            ' The new array is zero-filled, and copying at most 31 characters leaves a terminating
            ' zero inside the fixed 32-character field; longer names are cut short.
            cf.szFaceName = New [Char](32) {}
            face.CopyTo(0, cf.szFaceName, 0, System.Math.Min(31, face.Length))

            Dim wpar As IntPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(cf))
            Marshal.StructureToPtr(cf, wpar, False)
            retval = RichTextBoxEx.SendMessage(Me.Handle, RichTextBoxEx.EM_SETCHARFORMAT, RichTextBoxEx.SCF_SELECTION, wpar)
            Marshal.FreeCoTaskMem(wpar)

            ' EM_SETCHARFORMAT returns nonzero on success.
            If retval <> 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetSelectionFont")
        End Try
    End Function
    Public Function SetSelectionSize(ByVal size As Integer) As Boolean
        Dim retval As Integer
        Try
            Dim cf As STRUCT_CHARFORMAT = New STRUCT_CHARFORMAT
            cf.cbSize = Marshal.SizeOf(cf)
            cf.dwMask = CFM_SIZE
            ' yHeight is in twips, at 20 per point, so size 12 becomes 240.
            cf.yHeight = size * 20

            Dim wpar As IntPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(cf))
            Marshal.StructureToPtr(cf, wpar, False)
            retval = RichTextBoxEx.SendMessage(Me.Handle, RichTextBoxEx.EM_SETCHARFORMAT, RichTextBoxEx.SCF_SELECTION, wpar)
            Marshal.FreeCoTaskMem(wpar)

            If retval <> 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetSelectionSize")
        End Try
    End Function
    Public Function SetSelectionBold(ByVal bold As Boolean) As Boolean
        Try
            If bold Then
                Return Me.SetSelectionStyle(CFM_BOLD, CFE_BOLD)
            Else
                ' Passing the CFM_BOLD mask with an effect of 0 clears bold, as opposed to leaving
                ' it unchanged.
                Return Me.SetSelectionStyle(CFM_BOLD, 0)
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetSelectionBold")
        End Try
    End Function
    Public Function SetSelectionItalic(ByVal italic As Boolean) As Boolean
        Try
            If italic Then
                Return SetSelectionStyle(CFM_ITALIC, CFE_ITALIC)
            Else
                Return SetSelectionStyle(CFM_ITALIC, 0)
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetSelectionItalic")
        End Try
    End Function
    Public Function SetSelectionUnderlined(ByVal underlined As Boolean) As Boolean
        Try
            If underlined Then
                Return SetSelectionStyle(CFM_UNDERLINE, CFE_UNDERLINE)
            Else
                Return SetSelectionStyle(CFM_UNDERLINE, 0)
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetSelectionUnderlined")
        End Try
    End Function

    ''' <summary>
    ''' mask picks which CFE_ bits the control reads, and effect gives their new values, so one call
    ''' can set or clear a single style while keeping the rest. Returns True when the control
    ''' reports success.
    ''' </summary>
    Private Function SetSelectionStyle(ByVal mask As Integer, ByVal effect As Integer) As Boolean
        Try
            Dim retval As Integer
            Dim cf As STRUCT_CHARFORMAT = New STRUCT_CHARFORMAT
            cf.cbSize = Marshal.SizeOf(cf)
            cf.dwMask = mask
            cf.dwEffects = effect
            Dim wpar As IntPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(cf))
            Marshal.StructureToPtr(cf, wpar, False)
            retval = RichTextBoxEx.SendMessage(Me.Handle, RichTextBoxEx.EM_SETCHARFORMAT, RichTextBoxEx.SCF_SELECTION, wpar)
            Marshal.FreeCoTaskMem(wpar)

            If retval <> 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetSelectionStyle")
        End Try
    End Function
End Class
