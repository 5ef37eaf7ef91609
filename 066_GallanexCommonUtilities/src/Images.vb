Option Explicit On
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Text
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

''' <summary>
''' Class: Images
''' Purpose: imaging methods
''' </summary>
''' <remarks></remarks>
Public Class Images

    'DLL imports for screen captures and other stuff.

#Region "PInvokes"

    ''' <summary>
    ''' These Integer-handle overloads coexist with the IntPtr declarations below. The calls in
    ''' this class pass IntPtr, so they bind to the IntPtr versions.
    ''' </summary>
    <DllImport("gdi32", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Private Shared Function BitBlt(ByVal hDestDC As Integer, ByVal x As Integer, _
        ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, _
        ByVal hSrcDC As Integer, ByVal xSrc As Integer, _
        ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer
    End Function

    <DllImport("user32", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Private Shared Function GetDC(ByVal hwnd As Integer) As Integer
    End Function

    <DllImport("user32", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Private Shared Function ReleaseDC(ByVal hwnd As Integer, ByVal hdc As Integer) As Integer
    End Function

    ''' <summary>
    ''' Frees a memory DC from CreateCompatibleDC; DCs from GetDC are released with ReleaseDC
    ''' instead.
    ''' </summary>
    <DllImport("gdi32.dll")> _
    Public Shared Function DeleteDC(ByVal hDc As IntPtr) As IntPtr
    End Function

    <DllImport("gdi32.dll")> _
        Public Shared Function DeleteObject(ByVal hDc As IntPtr) As IntPtr
    End Function

    <DllImport("gdi32.dll")> _
        Public Shared Function BitBlt(ByVal hdcDest As IntPtr, ByVal xDest As Integer, ByVal yDest As Integer, ByVal wDest As Integer, ByVal hDest As Integer, ByVal hdcSource As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal RasterOp As Integer) As Boolean
    End Function

    <DllImport("gdi32.dll")> _
      Public Shared Function CreateCompatibleBitmap(ByVal hdc As IntPtr, ByVal nWidth As Integer, ByVal nHeight As Integer) As IntPtr
    End Function

    <DllImport("gdi32.dll")> _
        Public Shared Function CreateCompatibleDC(ByVal hdc As IntPtr) As IntPtr
    End Function

    <DllImport("gdi32.dll")> _
        Public Shared Function SelectObject(ByVal hdc As IntPtr, ByVal bmp As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll")> _
    Public Shared Function GetDesktopWindow() As IntPtr
    End Function

    <DllImport("user32.dll")> _
    Public Shared Function GetDC(ByVal ptr As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll")> _
    Public Shared Function GetSystemMetrics(ByVal abc As Integer) As Integer
    End Function

    <DllImport("user32.dll")> _
    Public Shared Function GetWindowDC(ByVal ptr As Integer) As IntPtr
    End Function

    <DllImport("user32.dll")> _
    Public Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDc As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll")> _
    Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function

    ' constants used in Win32 API calls
    Public Const SRCCOPY As Integer = &HCC0020
    Public Const SM_CXSCREEN As Integer = 0
    Public Const SM_CYSCREEN As Integer = 1

#End Region

    ''' <summary>
    ''' CursorNames - Enumeration used to retrieve an embedded cursor. To use this enumeration, add the .cur file to the Resources within
    ''' the project. Set the custom tool information to "ResXFileCodeGenerator". Set the the specific resource for the cursor to Cursor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum CursorNames
        WaitPlus = 1
        ZoomIn = 2
        ZoomOut = 3
    End Enum

    ''' <summary>
    ''' capture a form
    ''' </summary>
    ''' <param name="wndHWND">the window handle</param>
    ''' <param name="x">x coordinate</param>
    ''' <param name="y">y coordinate</param>
    ''' <param name="width">width</param>
    ''' <param name="height">height</param>
    ''' <returns>bitmap</returns>
    Public Shared Function CaptureWindow(ByVal wndHWND As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) As System.Drawing.Bitmap
#Region "Code"
        Try
            Dim DestHDC As IntPtr
            Dim SrcHDC As IntPtr
            Dim hBitmap As IntPtr
            Dim hBitmap2 As IntPtr

            ' Same steps as Window(handle, x, y, width, height): x and y are relative to the
            ' client area of wndHWND.
            DestHDC = Images.GetDC(wndHWND)
            SrcHDC = Images.CreateCompatibleDC(DestHDC)
            ' The bitmap must be compatible with the window DC, not the memory DC: a new
            ' memory DC holds a 1x1 monochrome bitmap, so a bitmap made from it would be
            ' monochrome.
            hBitmap = Images.CreateCompatibleBitmap(DestHDC, width, height)

            If hBitmap = IntPtr.Zero Then
                Images.ReleaseDC(wndHWND, DestHDC)
                Images.DeleteDC(SrcHDC)
                Return Nothing
            End If
            ' Keep the bitmap the memory DC held before, so it can be selected back before the
            ' DC is deleted.
            hBitmap2 = Images.SelectObject(SrcHDC, hBitmap)
            Images.BitBlt(SrcHDC, 0, 0, width, height, DestHDC, x, y, Images.SRCCOPY)
            ' Restore the original bitmap before reading and deleting hBitmap.
            Images.SelectObject(SrcHDC, hBitmap2)
            CaptureWindow = System.Drawing.Image.FromHbitmap(hBitmap)

            Images.ReleaseDC(wndHWND, DestHDC)
            Images.DeleteDC(SrcHDC)
            Images.DeleteObject(hBitmap)

        Catch ex As System.Exception
            Throw ex
        End Try
#End Region
    End Function

    ''' <summary>
    ''' capture a control
    ''' </summary>
    ''' <param name="ctl">the control</param>
    ''' <returns>bitmap</returns>
    Public Shared Function CaptureControl(ByVal ctl As Control) As Bitmap
#Region "Code"
        Return Images.CaptureControl(ctl, False, False)
#End Region
    End Function

    ''' <summary>
    ''' capture a control
    ''' </summary>
    ''' <param name="ctl">the control</param>
    ''' <param name="client">client flag</param>
    ''' <param name="under">under flag</param>
    ''' <returns>bitmap</returns>
    Public Shared Function CaptureControl(ByVal ctl As Control, ByVal client As Boolean, ByVal under As Boolean) As Bitmap
#Region "Code"
        Try
            Dim Relative As Rectangle
            Dim Absolute As Rectangle

            If (client) Then
                ' With client set, capture the client area. Relative then starts at 0,0 and
                ' Absolute is the same area in screen coordinates.
                Relative = ctl.ClientRectangle
                Absolute = ctl.RectangleToScreen(Relative)
            Else
                ' Bounds is in parent client coordinates; it is mapped to the screen and then
                ' back into this control's client coordinates. A control with a 2 pixel border
                ' gets Relative.X = -2, so its frame is captured too.
                Absolute = ctl.Bounds
                ' Without a parent, Bounds is already in screen coordinates.
                If (Not (ctl.Parent Is Nothing)) Then
                    Absolute = ctl.Parent.RectangleToScreen(Absolute)
                End If
                Relative = ctl.RectangleToClient(Absolute)
            End If

            ' With under set, the control is hidden and the desktop is copied at its screen
            ' rectangle, which captures what lies behind the control.
            If (under) Then
                Dim PreviousVisibleState As Boolean = ctl.Visible
                If (PreviousVisibleState) Then
                    'From the .NET help: 'This property will not become False until all parent controls are also set to False'
                    ctl.Visible = False
                    If ctl.Parent IsNot Nothing Then ctl.Parent.Update()
                    ' Pause so the uncovered area can be redrawn before the copy. Each such
                    ' call blocks the calling thread for one second.
                    System.Threading.Thread.Sleep(1000)
                End If
                CaptureControl = Images.Window(Images.GetDesktopWindow, Absolute)
                ' Visible can still read False if a parent is hidden, so the old state is
                ' written back only when it differs.
                If (ctl.Visible <> PreviousVisibleState) Then
                    ctl.Visible = PreviousVisibleState
                End If
            Else
                'Just capture the target control
                CaptureControl = Images.Window(ctl.Handle, Relative)
            End If

        Catch ex As System.Exception
            Throw ex
        End Try
#End Region
    End Function

    ''' <summary>
    ''' capture the desktop
    ''' </summary>
    ''' <returns>bitmap</returns>
    Public Shared Function CaptureDesktop() As Bitmap
#Region "Code"
        Try
            Dim width As Integer
            Dim height As Integer

            ' These metrics give the primary screen size only. With origin 0,0, other monitors
            ' are not captured.
            width = Images.GetSystemMetrics(Images.SM_CXSCREEN)
            height = Images.GetSystemMetrics(Images.SM_CYSCREEN)
            Return Images.Window(Images.GetDesktopWindow, 0, 0, width, height)

        Catch ex As System.Exception
            Throw ex
        End Try
#End Region
    End Function

    Public Shared Function CaptureDesktopWA(ByVal ctl As Control) As Bitmap
#Region "Code"
        Try
            Dim rc As System.Drawing.Rectangle

            ' This is the working area of the screen that holds the control, excluding
            ' taskbars. It is in screen coordinates, which match the desktop DC.
            rc = System.Windows.Forms.Screen.GetWorkingArea(ctl)

            Return Images.Window(Images.GetDesktopWindow, rc.X, rc.Y, rc.Width, rc.Height)

        Catch ex As System.Exception
            Throw ex
        End Try
#End Region
    End Function


    ''' <summary>
    ''' Window - capture a window
    ''' </summary>
    ''' <param name="handle">window handle</param>
    ''' <param name="r">rectangle to capture</param>
    ''' <returns>bitmap</returns>
    Public Shared Function Window(ByVal handle As IntPtr, ByVal r As Rectangle) As Bitmap
#Region "Code"
        Return Images.Window(handle, r.X, r.Y, r.Width, r.Height)
#End Region
    End Function

    ''' <summary>
    ''' Window - capture a window
    ''' </summary>
    ''' <param name="wndHWND">window handle</param>
    ''' <param name="x">x coordinate</param>
    ''' <param name="y">y coordinate</param>
    ''' <param name="width">the width</param>
    ''' <param name="height">the height</param>
    ''' <returns>bitmap</returns>
    Public Shared Function Window(ByVal wndHWND As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) As System.Drawing.Bitmap
#Region "Code"
        Try
            Dim DestHDC As IntPtr
            Dim SrcHDC As IntPtr
            Dim hBitmap As IntPtr
            Dim hBitmap2 As IntPtr

            ' GetDC returns a client-area DC, so x and y are relative to the client origin.
            ' For the desktop window they are screen coordinates.
            DestHDC = Images.GetDC(wndHWND)
            ' The bitmap must be compatible with the window DC, not the memory DC: a new
            ' memory DC holds a 1x1 monochrome bitmap, so a bitmap made from it would be
            ' monochrome.
            SrcHDC = Images.CreateCompatibleDC(DestHDC)
            hBitmap = Images.CreateCompatibleBitmap(DestHDC, width, height)

            ' A zero width or height, or a failed allocation, gives a zero handle. The DCs are
            ' freed and Nothing is returned, so callers must allow for Nothing.
            If hBitmap = IntPtr.Zero Then
                Images.ReleaseDC(wndHWND, DestHDC)
                Images.DeleteDC(SrcHDC)
                Return Nothing
            End If
            ' Keep the bitmap the memory DC held before, so it can be selected back before the
            ' DC is deleted.
            hBitmap2 = Images.SelectObject(SrcHDC, hBitmap)
            Images.BitBlt(SrcHDC, 0, 0, width, height, DestHDC, x, y, Images.SRCCOPY)
            ' Restore the original bitmap first; hBitmap is then no longer selected into any
            ' DC and can be read and deleted.
            Images.SelectObject(SrcHDC, hBitmap2)
            Window = System.Drawing.Image.FromHbitmap(hBitmap)

            ' A DC from GetDC is released with ReleaseDC, while the DC from CreateCompatibleDC
            ' is deleted with DeleteDC. The returned Bitmap does not own hBitmap, so the
            ' handle is deleted here.
            Images.ReleaseDC(wndHWND, DestHDC)
            Images.DeleteDC(SrcHDC)
            Images.DeleteObject(hBitmap)

        Catch ex As System.Exception
            Throw ex
        End Try
#End Region
    End Function

    ''' <summary>
    ''' GetEmbeddedCursor - Retrieves and embedded cursor from the assembly. The names of the cursors must match those in the enumeration
    ''' CursorNames.
    ''' </summary>
    ''' <param name="cCursorName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEmbeddedCursor(ByVal cCursorName As CursorNames) As Cursor
#Region "Code"
        Try

            Dim strName As String = String.Empty

            ' The enum name selects the resource. For example, ZoomIn looks up
            ' "Gallanex.Common.Utilities.ZoomIn.cur", so the embedded file name must match the
            ' enum member.
            strName = "Gallanex.Common.Utilities." + cCursorName.ToString + ".cur"

            ' The first stream is fetched only to test that the resource exists. A missing
            ' name returns Nothing rather than throwing.
            If System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strName) IsNot Nothing Then
                Return (New Cursor(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strName)))
            Else
                Return (Nothing)
            End If

        Catch ex As Exception
            Throw ex
        End Try
#End Region
    End Function

    ''' <summary>
    ''' GetEmbeddedBitmap - Accepts string name of a bitmap embedded in the resources of an assembly to
    ''' retrieve from that assembly.
    ''' </summary>
    ''' <param name="strName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEmbeddedBitmap(ByVal strName As String) As Bitmap
#Region "Code"
        Try

            Dim strCompleteName As String = String.Empty

            strCompleteName = "Gallanex.Common.Utilities." + strName


            If System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strCompleteName) IsNot Nothing Then
                Return (New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strCompleteName)))
            Else
                Return (Nothing)
            End If

        Catch ex As Exception
            Throw ex
        End Try
#End Region
    End Function

    ''' <summary>
    ''' Retreives a bitmap from an embedded resource in a DLL and applies transparency to the bitmap based upon the fuchsia
    ''' color.
    ''' </summary>
    ''' <param name="strName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEmbeddedBitmapTransparent(ByVal strName As String) As Bitmap
#Region "Code"
        Try

            Dim strCompleteName As String = String.Empty

            strCompleteName = "Gallanex.Common.Utilities." + strName

            If System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strCompleteName) IsNot Nothing Then
                Dim bmp As New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strCompleteName))
                ' Only pixels of exactly 255,0,255 become transparent; near-fuchsia pixels
                ' stay opaque.
                bmp.MakeTransparent(Color.FromArgb(255, 255, 0, 255))
                Return (bmp)
            Else
                Return (Nothing)
            End If

        Catch ex As Exception
            Throw ex
        End Try
#End Region
    End Function

    ''' <summary>
    ''' GetEmbeddedIcon - Accepts a string name of an icon embedded in an assembly to retrieve from that assembly.
    ''' The icon MUST have the same path name as in this code. "Gallanex.Common.Utilities" + icon name.
    ''' </summary>
    ''' <param name="strName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEmbeddedIcon(ByVal strName As String) As Icon
#Region "Code"
        Try

            Dim strCompleteName As String = String.Empty

            strCompleteName = "Gallanex.Common.Utilities." + strName


            If System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strCompleteName) IsNot Nothing Then
                Return (New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strCompleteName)))
            Else
                Return (Nothing)
            End If

        Catch ex As Exception
            Throw ex
        End Try
#End Region
    End Function

    ''' <summary>
    ''' GetIconFromFile
    ''' </summary>
    ''' <param name="strName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetIconFromFile(ByVal strName As String) As Icon
#Region "Code"
        Try
            Dim bmp As Bitmap
            ' For a name "Open", the path is "<startup>\Plugins\Gallanex\Open" and, if that is
            ' missing, "<startup>\Plugins\Gallanex\Open.bmp". Icons must therefore be given
            ' with their ".ico" extension.
            Dim strFile As String = System.Windows.Forms.Application.StartupPath + "\Plugins\Gallanex\" + strName

            If System.IO.File.Exists(strFile) = False Then
                strFile = strFile + ".bmp"
            End If

            If (System.IO.File.Exists(strFile) = True) Then

                ' IndexOf matches anywhere in the path, and ".bmp" is tested first. A missing
                ' file or any other extension falls through and the function returns Nothing.
                If strFile.IndexOf(".bmp") <> -1 Then
                    bmp = CType(Image.FromFile(strFile), Bitmap)
                    Using bmp
                        GetIconFromFile = IconFromBitmap(bmp)
                    End Using
                    Return GetIconFromFile
                Else
                    If strFile.IndexOf(".ico") <> -1 Then
                        GetIconFromFile = New Icon(strFile)
                        Return GetIconFromFile
                    Else
                        'not a supported file.
                    End If
                End If
            Else
                'file is not found
            End If

        Catch ex As Exception
            Throw ex
        End Try
#End Region
    End Function

    ''' <summary>
    ''' Tint
    ''' </summary>
    ''' <param name="bmpSource"></param>
    ''' <param name="clrScaleColor"></param>
    ''' <param name="sngScaleDepth"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Tint(ByVal bmpSource As Bitmap, ByVal clrScaleColor As _
Color, ByVal sngScaleDepth As Single) As Bitmap
#Region "Code"

        ' The source is not changed; the tinted copy has the source size and the default 32bpp
        ' ARGB format, so alpha survives.
        Dim bmpTinted As New Bitmap(bmpSource.Width, bmpSource.Height)
        Dim iaAttributes As New ImageAttributes()

        ' Identity matrix plus a translation row: the last row adds a constant to R, G and B
        ' in the 0 to 1 range, and alpha is unchanged. For example, a red tint at depth 0.5
        ' adds 0.5 to red, so a red value of 100 becomes about 228, and results clip at 255.
        Dim cmMatrix As New ColorMatrix(New Single()() _
                { _
                    New Single() {1, 0, 0, 0, 0}, _
                    New Single() {0, 1, 0, 0, 0}, _
                    New Single() {0, 0, 1, 0, 0}, _
                    New Single() {0, 0, 0, 1, 0}, _
                    New Single() {clrScaleColor.R / 255 * sngScaleDepth, _
                                  clrScaleColor.G / 255 * sngScaleDepth, _
                                  clrScaleColor.B / 255 * sngScaleDepth, _
                                  0, 1} _
                })

        iaAttributes.SetColorMatrix(cmMatrix)

        Dim grTinted As Graphics = Graphics.FromImage(bmpTinted)
        ' Source rectangle and pixel unit are given explicitly so the image is drawn 1:1
        ' whatever its resolution.
        grTinted.DrawImage(bmpSource, New Rectangle(0, 0, bmpSource.Width, _
            bmpSource.Height), 0, 0, bmpSource.Width, bmpSource.Height, GraphicsUnit.Pixel, iaAttributes _
        )
        grTinted.Dispose()
        iaAttributes.Dispose()

        Tint = bmpTinted

#End Region
    End Function

    ''' <summary>
    ''' Defunct wrong place
    ''' </summary>
    ''' <param name="cBitmap"></param>
    ''' <remarks></remarks>
    Public Shared Sub ApplyGallanexPlusSign(ByRef cBitmap As Bitmap)
#Region "Code"
        Try
            Dim cGraphics As Graphics
            Dim cBitmapPlusSign As Bitmap
            Dim cImageAttributes As ImageAttributes

            If cBitmap Is Nothing Then
                Exit Sub
            End If

            cGraphics = Graphics.FromImage(cBitmap)
            Try
                cGraphics.SmoothingMode = SmoothingMode.None
                cBitmapPlusSign = GetEmbeddedBitmap("GALLANEXPlusSign32.bmp")

                cImageAttributes = New ImageAttributes()
                Using cBitmapPlusSign
                    Using cImageAttributes
                        cImageAttributes.SetColorKey(Color.Fuchsia, Color.Fuchsia, ColorAdjustType.Bitmap)
                        ' Draws the top-left 13x13 of the plus-sign bitmap at x 19 to 31, y 0 to 12: the
                        ' top-right corner of a 32 pixel image, with fuchsia keyed out. If the resource is
                        ' missing, cBitmapPlusSign is Nothing and DrawImage throws.
                        cGraphics.DrawImage(cBitmapPlusSign, New Rectangle(19, 0, 13, 13), 0, 0, 13, 13, GraphicsUnit.Pixel, cImageAttributes)
                    End Using
                End Using
            Finally
                cGraphics.Dispose()
            End Try
        Catch ex As Exception
            Throw ex
        End Try
#End Region
    End Sub

    ''' <summary>
    ''' ConvertIcontoBitmap32 - when passing and icon if size 32, use this to convert to bitmap 32
    ''' </summary>
    ''' <param name="cIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertIcontoBitmap32(ByRef cIcon As Icon) As Bitmap
#Region "Code"
        Try

            If cIcon Is Nothing Then
                Return (Nothing)
            End If

            Return (cIcon.ToBitmap)

        Catch ex As Exception
            Throw ex
        End Try
#End Region
    End Function

    ''' <summary>
    ''' (sizeable image) convert Bitmap to Icon
    ''' </summary>
    ''' <param name="bitmap"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertBitmaptoIcon(ByVal bitmap As Bitmap) As Icon
#Region "Code"
        Try
            If bitmap Is Nothing Then
                Return Nothing
            End If
            Return IconFromBitmap(bitmap)
        Catch ex As Exception
            Throw ex
        End Try
#End Region
    End Function

    ''' <summary>
    ''' Returns an Icon that owns its own copy of the bitmap's HICON, then destroys that HICON.
    ''' </summary>
    Private Shared Function IconFromBitmap(ByVal bmp As Bitmap) As Icon
        Dim hIcon As IntPtr = bmp.GetHicon()
        Try
            Return CType(Icon.FromHandle(hIcon).Clone(), Icon)
        Finally
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
        End Try
    End Function

    ''' <summary>
    ''' CreateThumbNail - Creates a thumbnail depending upon the thumbnail width passed to 
    ''' the function. This function will maintain the aspect ratio.
    ''' </summary>
    ''' <param name="origImage"></param>
    ''' <param name="thumbWidth"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CreateThumbNail(ByVal origImage As System.Drawing.Image, ByVal thumbWidth As Integer) As System.Drawing.Image
#Region "Code"
        Try
            Dim origWidth As Single
            Dim origHeight As Single
            Dim thumbHeight As Integer
            Dim thumb As Image
            Dim graphic As Graphics

            If origImage Is Nothing Then
                Return Nothing
            End If

            ' A width of 0 returns the same instance, not a copy, so disposing one disposes
            ' both.
            If thumbWidth = 0 Then
                Return origImage
            End If

            'Calculate aspect ratio
            origWidth = origImage.Width
            origHeight = origImage.Height

            ' For example, 800x600 with thumbWidth 200 gives a ratio of 0.75 and a height of
            ' 150.
            Dim sglRatio As Single = CSng(origHeight / origWidth)
            thumbHeight = CInt(thumbWidth * sglRatio)

            ' The thumbnail is never enlarged: if the computed height reaches the original
            ' height, an original-size copy is made. For example, 400x300 with thumbWidth 500
            ' gives 375, which yields a 400x300 copy.
            Dim thumbFormat As PixelFormat = origImage.PixelFormat
            If (thumbFormat And PixelFormat.Indexed) = PixelFormat.Indexed Then
                thumbFormat = PixelFormat.Format32bppArgb
            End If
            If thumbHeight >= origImage.Height Then
                ' The source pixel format is reused. Graphics.FromImage fails on indexed
                ' formats, so such sources are drawn into 32bpp ARGB instead.
                thumb = New Bitmap(origImage.Width, origImage.Height, thumbFormat)
            Else
                'Create a new blank image
                thumb = New Bitmap(thumbWidth, thumbHeight, thumbFormat)
            End If


            'Instantiate a graphics object
            graphic = Graphics.FromImage(thumb)
            graphic.SmoothingMode = SmoothingMode.HighQuality
            graphic.CompositingQuality = CompositingQuality.HighQuality
            graphic.InterpolationMode = InterpolationMode.High
            'Draw the new image into the graphic object
            Dim rc As Rectangle

            If thumbHeight >= origImage.Height Then
                rc = New Rectangle(0, 0, origImage.Width, origImage.Height)
            Else
                rc = New Rectangle(0, 0, thumbWidth, thumbHeight)
            End If
            graphic.DrawImage(origImage, rc, 0, 0, origImage.Width, origImage.Height, GraphicsUnit.Pixel)
            graphic.Dispose()

            'Return the new image
            Return thumb

        Catch ex As Exception
            Throw ex
        End Try
#End Region
    End Function

    ''' <summary>
    ''' convert an icon of 32 to 16
    ''' </summary>
    ''' <param name="cIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertIcontoBitmap16(ByRef cIcon As Icon) As Bitmap
#Region "Code"
        Try

            Dim cBitmap As Bitmap
            Dim cBitmap16 As Bitmap
            Dim cGraphics As Graphics

            If cIcon Is Nothing Then
                Return (Nothing)
            End If

            cBitmap = cIcon.ToBitmap


            ' The whole icon is squeezed into 16x16 with no aspect-ratio handling.
            cBitmap16 = New Bitmap(16, 16)

            cGraphics = Graphics.FromImage(cBitmap16)

            cGraphics.InterpolationMode = InterpolationMode.HighQualityBicubic
            cGraphics.DrawImage(cBitmap, New Rectangle(0, 0, 16, 16), New Rectangle(0, 0, cBitmap.Width, cBitmap.Height), GraphicsUnit.Pixel)
            cGraphics.Dispose()
            cBitmap.Dispose()

            ConvertIcontoBitmap16 = cBitmap16

        Catch ex As Exception
            Throw ex
        End Try
#End Region
    End Function

    ''' <summary>
    ''' convert a 32 bmp to a 16 bmp
    ''' </summary>
    ''' <param name="cBitmap"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertBitmap32toBitmap16(ByRef cBitmap As Bitmap) As Bitmap
#Region "Code"
        Try

            Dim cBitmap16 As Bitmap
            Dim cGraphics As Graphics

            If cBitmap Is Nothing Then
                Return (Nothing)
            End If

            cBitmap16 = New Bitmap(16, 16)

            cGraphics = Graphics.FromImage(cBitmap16)

            cGraphics.SmoothingMode = SmoothingMode.None
            Dim cBrush As Object = New SolidBrush(Color.White)
            ' A white fill first, so transparent parts of the source come out white rather
            ' than transparent.
            cGraphics.FillRectangle(cBrush, 0, 0, cBitmap16.Width, cBitmap16.Height)
            cGraphics.DrawImage(cBitmap, 0, 0, cBitmap16.Width, cBitmap16.Height)

            cGraphics.Dispose()
            DirectCast(cBrush, SolidBrush).Dispose()
            ConvertBitmap32toBitmap16 = cBitmap16

        Catch ex As Exception
            Throw ex
        End Try
#End Region
    End Function

    ''' <summary>
    ''' ConvertIconToBytes
    ''' </summary>
    ''' <param name="icon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertIconToBytes(ByVal icon As System.Drawing.Icon) As Byte()
#Region "Code"
        If icon Is Nothing Then
            Return Nothing
        End If
        Dim ms As MemoryStream = New MemoryStream()
        ' Written in icon file format. A Nothing icon gives Nothing, not an empty array.
        icon.Save(ms)
        Return ms.ToArray()
#End Region
    End Function

    ''' <summary>
    ''' ConvertBytesToIcon
    ''' </summary>
    ''' <param name="bytearray"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertBytesToIcon(ByVal bytearray As Byte()) As System.Drawing.Icon
#Region "Code"
        ' A Nothing array makes the MemoryStream constructor throw; there is no guard here.
        Dim ms As MemoryStream = New MemoryStream(bytearray)
        Dim cicon As System.Drawing.Icon = New System.Drawing.Icon(ms)
        ms.Close()
        Return cicon
#End Region
    End Function

    ''' <summary>
    ''' ConvertImageToBytes
    ''' </summary>
    ''' <param name="img"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertImageToBytes(ByVal img As Image, ByVal IFormat As Imaging.ImageFormat) As Byte()
#Region "Code"
        If img Is Nothing Then
            Return Nothing
        End If
        Dim ms As MemoryStream = New MemoryStream()
        'gotta save it to an image form first
        img.Save(ms, IFormat)
        Return ms.ToArray()
#End Region
    End Function

    ''' <summary>
    ''' ConvertBytesToImage
    ''' </summary>
    ''' <param name="bytearray"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertBytesToImage(ByVal bytearray As Byte()) As Image
#Region "Code"
        ' The stream is left open because an image from Image.FromStream needs its stream for
        ' its whole lifetime.
        Dim ms As MemoryStream = New MemoryStream(bytearray)
        Dim img As Image = Image.FromStream(ms)
        Return img
#End Region
    End Function

    ''' <summary>
    ''' brightness
    ''' </summary>
    ''' <param name="b"></param>
    ''' <param name="brightnessvalue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function brightness(ByVal b As Bitmap, ByVal brightnessvalue As Integer) As Bitmap
#Region "Code"
        ' The input bitmap is changed in place and the same instance is returned, not a copy.
        Dim bm As Bitmap = b
        Dim bmc As Color
        Dim r As Integer, g As Integer, bl As Integer
        Dim r1 As Integer, g1 As Integer, b1 As Integer
        For i As Integer = 0 To bm.Width - 1
            For j As Integer = 0 To bm.Height - 1
                bmc = bm.GetPixel(i, j)
                r = bmc.R
                g = bmc.G
                bl = bmc.B
                r1 = r + brightnessvalue
                If r1 < 0 Then r1 = 0
                ' Values above 255 are clamped; for example, 250 + 20 gives 255.
                If r1 > 255 Then r1 = 255
                g1 = g + brightnessvalue
                If g1 < 0 Then g1 = 0
                If g1 > 255 Then g1 = 255
                b1 = bl + brightnessvalue
                If b1 < 0 Then b1 = 0
                If b1 > 255 Then b1 = 255
                ' Color.FromArgb(r, g, b) sets alpha to 255, so transparent pixels become
                ' opaque. SetPixel throws on indexed pixel formats.
                bm.SetPixel(i, j, Color.FromArgb(r1, g1, b1))
            Next j
        Next i
        Return bm
#End Region
    End Function

    ''' <summary>
    ''' ConvertImageToIcon
    ''' </summary>
    ''' <param name="image"></param>
    ''' <param name="size"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertImageToIcon(ByVal image As Image, ByVal size As Integer, ByRef hIcon As IntPtr) As Icon
#Region "Code"
        Dim bitmap As Bitmap = New Bitmap(image, New Size(size, size))
        ' Icon.FromHandle does not own the HICON, so it is passed out through hIcon for the
        ' caller to destroy when the icon is no longer used.
        hIcon = bitmap.GetHicon
        Return Icon.FromHandle(hIcon)
#End Region
    End Function

    ''' <summary>
    ''' Convert the image to a string using base64 encoding.
    ''' </summary>
    ''' <param name="value">The image to be encoded.</param>
    ''' <returns>A string containing the base64 encoded representation of the image.</returns>
    ''' <remarks>The image object is saved to a memory stream using the <see cref="ImageFormat.Jpeg"/> format then 
    ''' converted to a byte array and subsequently to a base64 encoded string.</remarks>
    Public Shared Function ConvertImageToString(value As Image) As String

        Try
            ' Nothing gives an empty string, while an encoding failure gives Nothing, so
            ' callers can see either.
            If value Is Nothing Then Return ""

            Dim result As String = ""

            Using memstream As New MemoryStream()
                ' JPEG is lossy and has no alpha, so a round trip through ConvertStringToImage
                ' loses transparency and exact pixels.
                value.Save(memstream, ImageFormat.Jpeg)
                memstream.Flush()
                memstream.Position = 0

                Dim bytes As Byte() = memstream.ToArray()

                result = Convert.ToBase64String(bytes)
            End Using

            Return result
        Catch ex As Exception
            ' After logging, the function ends without a Return, so it yields Nothing.
            LogError.Write(ex, "ConvertImageToString")
        End Try

    End Function

    ''' <summary>
    ''' Convert a string in bas64 encoded format to an image.
    ''' </summary>
    ''' <param name="imageEncodedString">The base64 encoded image.</param>
    ''' <returns>An Image object representing the base64 encoded image.</returns>
    ''' <remarks>The input string that contains the base64 encoded image is converted to a byte array 
    ''' that is then read into the memory stream.  The image can then be instantiated by created a new Image from 
    ''' the memory stream.  The memory stream is left open, as the image needs it for its whole lifetime.</remarks>
    Public Shared Function ConvertStringToImage(imageEncodedString As String) As Image
        Try
            ' Null or empty input gives Nothing. Invalid base64 throws FormatException, which
            ' is logged below, and Nothing is returned.
            If String.IsNullOrEmpty(imageEncodedString) Then Return Nothing

            Dim value As Image = Nothing

            Dim memstream As New System.IO.MemoryStream()
            Dim bytes As Byte() = Convert.FromBase64String(imageEncodedString)

            memstream.Write(bytes, 0, bytes.Length)
            memstream.Position = 0
            value = System.Drawing.Image.FromStream(memstream)

            Return value
        Catch ex As Exception
            ' After logging, the function ends without a Return, so it yields Nothing.
            LogError.Write(ex, "ConvertStringToImage")
        End Try
    End Function

    ''' <summary>
    ''' Resize the given image to the given size.
    ''' </summary>
    ''' <param name="image">The original image to be resized.</param>
    ''' <param name="size">The size to resize the image to.</param>
    ''' <param name="preserveAspectRatio">True if the image should preserve the aspect ratio.</param>
    ''' <returns>An image of the given size.</returns>
    ''' <remarks>This function will resize a given image and maintain the aspect ratio if required.  If aspect ratio
    ''' isn't preserved then the given size is used as the dimentions of the new image.  If the given size doesn't 
    ''' have a width or a height then the new image will have the dimensions of the original image.
    ''' taken from : http://support.microsoft.com/kb/324443 </remarks>
    Public Shared Function ResizeImage(image As Image, size As Size, Optional preserveAspectRatio As Boolean = True) As Image
        Dim newWidth As Integer
        Dim newHeight As Integer
        If preserveAspectRatio Then
            Dim originalWidth As Integer = image.Width
            Dim originalHeight As Integer = image.Height
            ' The smaller scale factor is used so the result fits inside size. For example,
            ' 800x600 into 200x200 gives 0.25 and 0.333, so 0.25 and 200x150.
            Dim percentWidth As Single = CType(size.Width, Single) / CType(originalWidth, Single)
            Dim percentHeight As Single = CType(size.Height, Single) / CType(originalHeight, Single)
            Dim percent As Single = If(percentHeight < percentWidth, percentHeight, percentWidth)
            ' The conversion from Single to Integer rounds to the nearest value rather than
            ' truncating.
            newWidth = CType((originalWidth * percent), Integer)
            newHeight = CType((originalHeight * percent), Integer)
        Else
            newWidth = size.Width
            newHeight = size.Height
        End If
        ' The new bitmap defaults to 32bpp ARGB, so transparency in the source is kept.
        Dim newImage As Image = New Bitmap(newWidth, newHeight)
        Using graphicsHandle As Graphics = Graphics.FromImage(newImage)
            graphicsHandle.InterpolationMode = InterpolationMode.Bicubic
            ' The image fills the whole new canvas, so the result is exactly newWidth by
            ' newHeight with no padding.
            graphicsHandle.DrawImage(image, 0, 0, newWidth, newHeight)
        End Using
        Return newImage
    End Function

End Class
