' Shared helpers for screen capture, loading embedded resources, converting between icons and
' bitmaps, making thumbnails and serialising images, with no state besides constants.
' CaptureControl and the two desktop captures only work out a window handle and a rectangle, then
' pass them to Window, which copies pixels through a memory DC with BitBlt and turns the result
' into a managed Bitmap. The resource loaders put "Gallanex.Common.Utilities." in front of a name
' and return Nothing when no manifest resource matches; the plus-sign painters get their badge
' through GetEmbeddedBitmap. Bitmap-to-icon paths go through IconFromBitmap, which frees the
' native icon handle it creates, and the byte and Base64 converters form matching round trips.
#Region "Imports"

Imports System.IO
Imports System.Security.Cryptography
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Gallanex.Common
Imports System.Management
Imports System.Threading
Imports System.Resources
Imports System.Reflection
Imports System.Security

#End Region

Public Class Images
    Private Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As Int32, ByVal x As Int32, ByVal y As Int32, ByVal nWidth As Int32, ByVal nHeight As Int32, ByVal hSrcDC As Int32, ByVal xSrc As Int32, ByVal ySrc As Int32, ByVal dwRop As Int32) As Int32

    Private Declare Function GetDC Lib "user32" (ByVal hwnd As Int32) As Int32

    Private Declare Function ReleaseDC Lib "user32" (ByVal hwnd As Int32, ByVal hdc As Int32) As Int32

#Region "Dll Clean Image Stuff"
    <DllImport("gdi32.dll")> Public Shared Function DeleteDC(ByVal hDc As IntPtr) As IntPtr
    End Function

    <DllImport("gdi32.dll")> Public Shared Function DeleteObject(ByVal hDc As IntPtr) As IntPtr
    End Function

    <DllImport("gdi32.dll")> Public Shared Function BitBlt(ByVal hdcDest As IntPtr, ByVal xDest As Integer, ByVal yDest As Integer, ByVal wDest As Integer, ByVal hDest As Integer, ByVal hdcSource As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal RasterOp As Integer) As Boolean
    End Function

    <DllImport("gdi32.dll")> Public Shared Function CreateCompatibleBitmap(ByVal hdc As IntPtr, ByVal nWidth As Integer, ByVal nHeight As Integer) As IntPtr
    End Function

    <DllImport("gdi32.dll")> Public Shared Function CreateCompatibleDC(ByVal hdc As IntPtr) As IntPtr
    End Function

    <DllImport("gdi32.dll")> Public Shared Function SelectObject(ByVal hdc As IntPtr, ByVal bmp As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll")> Public Shared Function GetDesktopWindow() As IntPtr
    End Function

    <DllImport("user32.dll")> Public Shared Function GetDC(ByVal ptr As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll")> Public Shared Function GetSystemMetrics(ByVal abc As Integer) As Integer
    End Function

    <DllImport("user32.dll")> Public Shared Function GetWindowDC(ByVal ptr As Int32) As IntPtr
    End Function

    <DllImport("user32.dll")> Public Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDc As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Frees an HICON made by Bitmap.GetHicon; IconFromBitmap calls it after cloning, because
    ''' Icon.FromHandle does not take ownership of the handle.
    ''' </summary>
    <DllImport("user32.dll")> Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Follows the same DC, memory bitmap and BitBlt sequence as the five-argument Window below,
    ''' returning Nothing when the bitmap cannot be created; e.g. x=10, y=20, width=100, height=50
    ''' copies source pixels 10..109 by 20..69 into a 100x50 bitmap.
    ''' </summary>
    Public Shared Function CaptureWindow(ByVal wndHWND As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) As Bitmap
        Try
            Dim destDC As IntPtr
            Dim srcDC As IntPtr
            Dim bmp As IntPtr
            Dim bmpSelected As IntPtr
            destDC = Images.GetDC(wndHWND)
            srcDC = Images.CreateCompatibleDC(destDC)
            bmp = Images.CreateCompatibleBitmap(destDC, width, height)

            If bmp = IntPtr.Zero Then
                Images.ReleaseDC(wndHWND, destDC)
                Images.DeleteDC(srcDC)
                Return Nothing
            End If
            bmpSelected = Images.SelectObject(srcDC, bmp)
            Images.BitBlt(srcDC, 0, 0, width, height, destDC, x, y, SRCCOPY)
            Images.SelectObject(srcDC, bmpSelected)
            Dim oBitmap As Bitmap
            oBitmap = Image.FromHbitmap(bmp)
            Images.ReleaseDC(wndHWND, destDC)
            Images.DeleteDC(srcDC)
            Images.DeleteObject(bmp)
            Return oBitmap
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    Public Shared Function CaptureControl(ByVal ctl As Control) As Bitmap
        Return CaptureControl(ctl, False, False)
    End Function

    ''' <summary>
    ''' client limits the capture to the client area; under hides the control and reads what lies
    ''' beneath it from the desktop. Two rectangles are kept: windowRect in screen coordinates for
    ''' the desktop DC, and clientRect relative to the control's own client origin for the DC of its
    ''' handle.
    ''' </summary>
    Public Shared Function CaptureControl(ByVal ctl As Control, ByVal client As Boolean, ByVal under As Boolean) As Bitmap
        Dim clientRect As Rectangle
        Try
            Dim windowRect As Rectangle
            If client Then
                ' ClientRectangle always starts at (0, 0), so clientRect already suits the
                ' control's own DC; e.g. a 200x100 client area at screen (300, 400) gives
                ' windowRect (300, 400, 200, 100).
                clientRect = ctl.ClientRectangle
                windowRect = ctl.RectangleToScreen(clientRect)
            Else
                ' Bounds is relative to the parent's client area, hence the mapping through the
                ' parent below.
                windowRect = ctl.Bounds

                If Not (ctl.Parent Is Nothing) Then
                    windowRect = ctl.Parent.RectangleToScreen(windowRect)
                End If
                ' The control's screen rectangle is mapped back into its own client
                ' coordinates. This gives the offset that the client-area DC needs to cover
                ' the whole control. Without a parent, Bounds is already in screen coordinates.
                clientRect = ctl.RectangleToClient(windowRect)
            End If

            If under Then
                Dim wasVisible As Boolean
                wasVisible = ctl.Visible
                ' Hiding the control, updating the parent and waiting a full second let the
                ' windows underneath repaint before the screen is read; a control that is already
                ' hidden is captured without the delay.
                If wasVisible Then
                    ctl.Visible = False
                    If ctl.Parent IsNot Nothing Then ctl.Parent.Update()
                    Thread.Sleep(1000)
                End If
                Dim bmp As Bitmap
                Dim hWnd As IntPtr
                hWnd = Images.GetDesktopWindow
                bmp = Images.Window(hWnd, windowRect)

                ' Visibility is only written back when this method changed it, so a control that
                ' started hidden is left as it was.
                If ctl.Visible <> wasVisible Then
                    ctl.Visible = wasVisible
                End If
                Return bmp
            Else
                ' GetDC on the control's handle yields its client-area DC, so clientRect is an
                ' offset from the client origin; in the non-client case its X and Y can be
                ' negative, reaching out over the border.
                Return Images.Window(ctl.Handle, clientRect)
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Reads the primary display's width and height from GetSystemMetrics and copies that area from
    ''' the desktop window's DC, starting at (0, 0).
    ''' </summary>
    Public Shared Function CaptureDesktop() As Bitmap
        Try
            Dim width As Integer
            Dim height As Integer
            width = Images.GetSystemMetrics(SM_CXSCREEN)
            height = Images.GetSystemMetrics(SM_CYSCREEN)

            Dim hWnd As IntPtr
            hWnd = Images.GetDesktopWindow

            Return Images.Window(hWnd, 0, 0, width, height)
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Screen.GetWorkingArea gives the working area of the display holding the largest part of ctl,
    ''' which leaves out taskbars and docked bars, in the same screen coordinates the desktop DC
    ''' uses.
    ''' </summary>
    Public Shared Function CaptureDesktopWA(ByVal ctl As Control) As Bitmap
        Try
            Dim scrBounds As Rectangle
            scrBounds = Screen.GetWorkingArea(ctl)

            Dim hWnd As IntPtr
            hWnd = Images.GetDesktopWindow

            Return Images.Window(hWnd, scrBounds.X, scrBounds.Y, scrBounds.Width, scrBounds.Height)
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Raster operation that copies source pixels straight to the destination.
    ''' </summary>
    Public Const SRCCOPY As Integer = &HCC0020
    ''' <summary>
    ''' GetSystemMetrics indexes for the primary display's width and height in pixels.
    ''' </summary>
    Public Const SM_CXSCREEN As Integer = &H0
    Public Const SM_CYSCREEN As Integer = &H1

    ''' <summary>
    ''' Unpacks r so the callers above can pass a Rectangle.
    ''' </summary>
    Public Shared Function Window(ByVal handle As IntPtr, ByVal r As Rectangle) As Bitmap
        Return Images.Window(handle, r.X, r.Y, r.Width, r.Height)
    End Function

    ''' <summary>
    ''' The window's DC is the source, a memory DC holding a compatible width-by-height bitmap is
    ''' the target, and the area at (x, y) in the source lands at (0, 0) in the target. Every native
    ''' handle obtained here is released on both the success path and the Nothing path.
    ''' </summary>
    Public Shared Function Window(ByVal wndHWND As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) As Bitmap
        Try
            Dim destDC As IntPtr
            Dim srcDC As IntPtr
            Dim bmp As IntPtr
            Dim bmpSelected As IntPtr
            destDC = Images.GetDC(wndHWND)
            srcDC = Images.CreateCompatibleDC(destDC)
            bmp = Images.CreateCompatibleBitmap(destDC, width, height)

            ' CreateCompatibleBitmap returns zero when GDI cannot create the bitmap; both DCs are
            ' still released before Nothing is returned.
            If bmp = IntPtr.Zero Then
                Images.ReleaseDC(wndHWND, destDC)
                Images.DeleteDC(srcDC)
                Return Nothing
            End If
            bmpSelected = Images.SelectObject(srcDC, bmp)
            Images.BitBlt(srcDC, 0, 0, width, height, destDC, x, y, SRCCOPY)
            ' Selecting the previous object back detaches bmp from the memory DC, since
            ' DeleteObject cannot free a bitmap that is still selected into a DC.
            Images.SelectObject(srcDC, bmpSelected)
            Dim oBitmap As Bitmap
            ' FromHbitmap copies the pixels into a managed Bitmap, which is why bmp can be deleted
            ' right after.
            oBitmap = Image.FromHbitmap(bmp)
            Images.ReleaseDC(wndHWND, destDC)
            Images.DeleteDC(srcDC)
            Images.DeleteObject(bmp)
            Return oBitmap
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function
#End Region

#Region "GetEmbeddedResources"
    ''' <summary>
    ''' Get cursor from Gallanex.Common.Utilities Resource
    ''' </summary>
    ''' <param name="cCursorName"></param>
    ''' <returns>cursor object</returns>
    ''' <remarks></remarks>
    Enum CursorNames
        ''' <summary>
        ''' Members start at 1, but the name from ToString selects the resource, not the number;
        ''' e.g. ZoomIn reads "Gallanex.Common.Utilities.ZoomIn.cur".
        ''' </summary>
        WaitPlus = 1
        ZoomIn
        ZoomOut
    End Enum

    ''' <summary>
    ''' Returns Nothing when no manifest resource has the built name. The first stream only tests
    ''' whether the resource exists, and a second stream is opened for the Cursor. A value with no
    ''' member name turns into its number, giving a name such as "Gallanex.Common.Utilities.7.cur".
    ''' </summary>
    Public Shared Function GetEmbeddedCursor(ByVal cCursorName As CursorNames) As Cursor
        Try
            Dim strResourceName As String = String.Empty
            strResourceName = "Gallanex.Common.Utilities." & cCursorName.ToString & ".cur"
            If Assembly.GetExecutingAssembly.GetManifestResourceStream(strResourceName) IsNot Nothing Then
                Return New Cursor(Assembly.GetExecutingAssembly.GetManifestResourceStream(strResourceName))
            Else
                Return Nothing
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function
    ''' <summary>
    ''' Get bitmap from Gallanex.Common.Utilities Resource
    ''' </summary>
    ''' <param name="strName"></param>
    ''' <returns>bitmap object</returns>
    ''' <remarks></remarks>
    Public Shared Function GetEmbeddedBitmap(ByVal strName As String) As Bitmap
        Try
            Dim strResourceName As String = String.Empty
            ' strName must include the extension, e.g. "GALLANEXPlusSign32.bmp" as used by the
            ' plus-sign painters; Nothing comes back when no such resource exists.
            strResourceName = "Gallanex.Common.Utilities." & strName
            If Assembly.GetExecutingAssembly.GetManifestResourceStream(strResourceName) IsNot Nothing Then
                Return New Bitmap(Assembly.GetExecutingAssembly.GetManifestResourceStream(strResourceName))
            Else
                Return Nothing
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function
    ''' <summary>
    ''' Get Transparent bitmap from Gallanex.Common.Utilities Resource
    ''' </summary>
    ''' <param name="strName"></param>
    ''' <returns>bitmap object</returns>
    ''' <remarks></remarks>
    Public Shared Function GetEmbeddedBitmapTransparent(ByVal strName As String) As Bitmap
        Try
            Dim strResourceName As String = String.Empty
            strResourceName = "Gallanex.Common.Utilities." & strName

            If Assembly.GetExecutingAssembly.GetManifestResourceStream(strResourceName) IsNot Nothing Then
                Dim bmp As New Bitmap(Assembly.GetExecutingAssembly.GetManifestResourceStream(strResourceName))
                ' Only pixels exactly equal to opaque magenta (the same colour as Color.Fuchsia)
                ' become transparent; near-magenta pixels are kept.
                bmp.MakeTransparent(Color.FromArgb(255, 255, 0, 255))
                Return bmp
            Else
                Return Nothing
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function
    ''' <summary>
    ''' Get ICON from Gallanex.Common.Utilities Resource
    ''' </summary>
    ''' <param name="strName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEmbeddedIcon(ByVal strName As String) As Icon
        Try
            Dim strResourceName As String = String.Empty
            ' As with the bitmap loaders, strName carries the extension, and a missing resource
            ' gives Nothing.
            strResourceName = "Gallanex.Common.Utilities." & strName
            If Assembly.GetExecutingAssembly.GetManifestResourceStream(strResourceName) IsNot Nothing Then
                Return New Icon(Assembly.GetExecutingAssembly.GetManifestResourceStream(strResourceName))
            Else
                Return Nothing
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Which route is taken depends on the path text: ".bmp" anywhere in it selects the bitmap
    ''' route, otherwise ".ico" selects the icon route. A path containing neither, or a file that is
    ''' not found, returns Nothing.
    ''' </summary>
    Public Shared Function GetIconFromFile(ByVal strName As String) As Icon
        Try
            ' Looks only under the Plugins\Gallanex folder beside the executable. When the exact
            ' name is missing, the same name with ".bmp" appended is tried.
            Dim strIconPath As String = Application.StartupPath & "\Plugins\Gallanex\" & strName
            If Not File.Exists(strIconPath) Then
                strIconPath += ".bmp"
            End If
            If File.Exists(strIconPath) Then
                If strIconPath.IndexOf(".bmp") <> -1 Then
                    ' Using disposes the loaded bitmap, which also releases the lock that
                    ' Image.FromFile holds on the file; IconFromBitmap returns a clone, so the
                    ' icon outlives the bitmap.
                    Using bmp As Bitmap = DirectCast(Image.FromFile(strIconPath), Bitmap)
                        Return IconFromBitmap(bmp)
                    End Using
                ElseIf strIconPath.IndexOf(".ico") <> -1 Then
                    Dim icon As New Icon(strIconPath)
                    Return icon
                End If
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Draws on cBitmap in place; ByRef never replaces the caller's reference. A Nothing bitmap is
    ''' ignored.
    ''' </summary>
    Public Shared Sub ApplyGallanexPlusSign(ByRef cBitmap As Bitmap)
        Try
            If cBitmap Is Nothing Then
                Exit Sub
            End If
            Dim cGDI As Graphics = Graphics.FromImage(cBitmap)
            Try
                cGDI.SmoothingMode = Drawing2D.SmoothingMode.None
                ' A missing resource leaves imageToDraw as Nothing, which DrawImage rejects with
                ' an exception that the outer Catch rethrows.
                Using imageToDraw As Bitmap = GetEmbeddedBitmap("GALLANEXPlusSign32.bmp")
                    Using imageAttributes As New ImageAttributes()
                        ' Fuchsia pixels of the badge are keyed out, so only its shape is drawn.
                        imageAttributes.SetColorKey(Color.Fuchsia, Color.Fuchsia, ColorAdjustType.Bitmap)
                        ' Only the badge's top-left 13x13 pixels are copied, without scaling, to x
                        ' 19..31 and y 0..12, which is the top-right corner of a 32-pixel-wide
                        ' image; targets of other widths still receive the badge at x 19.
                        cGDI.DrawImage(imageToDraw, New Rectangle(19, 0, 13, 13), 0, 0, 13, 13, GraphicsUnit.Pixel, imageAttributes)
                    End Using
                End Using
            Finally
                ' Finally disposes the Graphics even when loading or drawing throws.
                cGDI.Dispose()
            End Try
        Catch Ex As Exception
            Throw Ex
        End Try

    End Sub


    ''' <summary>
    ''' Unlike ApplyGallanexPlusSign, the whole badge is drawn at its own size, and the same bitmap
    ''' instance is returned.
    ''' </summary>
    Public Shared Function PaintGallanexPlusSign(ByRef cBitmap As Bitmap) As Bitmap
        Try
            If cBitmap Is Nothing Then
                Return Nothing
            End If
            Dim cGDI As Graphics = Graphics.FromImage(cBitmap)
            Try
                cGDI.SmoothingMode = Drawing2D.SmoothingMode.None
                ' Worked example: a 48x48 target with a 13x13 badge places the badge at (35, 35);
                ' a target smaller than the badge gives negative coordinates, and the part that
                ' falls off the image is clipped.
                Using imageToDraw As Bitmap = GetEmbeddedBitmap("GALLANEXPlusSign32.bmp")
                    Using imageAttributes As New ImageAttributes()
                        imageAttributes.SetColorKey(Color.Fuchsia, Color.Fuchsia, ColorAdjustType.Bitmap)
                        ' The badge sits in the bottom-right corner.
                        cGDI.DrawImage(imageToDraw, New Rectangle(cBitmap.Width - imageToDraw.Width, cBitmap.Height - imageToDraw.Height, imageToDraw.Width, imageToDraw.Height), 0, 0, imageToDraw.Width, imageToDraw.Height, GraphicsUnit.Pixel, imageAttributes)
                    End Using
                End Using
            Finally
                cGDI.Dispose()
            End Try
            Return cBitmap
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function
#End Region

#Region "Images"
    ''' <summary>
    ''' Convert a 32x32 Icon to a 32x32 Bitmap(32bpp)
    ''' </summary>
    ''' <param name="cIcon"></param>
    ''' <returns>32x32 32bpp bitmap object</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertIcontoBitmap32(ByRef cIcon As Icon) As Bitmap
        Try
            If cIcon Is Nothing Then
                Return Nothing
            End If
            ' ToBitmap keeps the icon's own size; nothing here forces 32x32.
            Return cIcon.ToBitmap
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function
    ''' <summary>
    ''' Convert a Bitmap to a Icon 32x32
    ''' </summary>
    ''' <param name="bitmap"></param>
    ''' <returns>returns 32x32 icon object</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertBitmaptoIcon(ByRef bitmap As Bitmap) As Icon
        Try
            If bitmap Is Nothing = True Then
                Return Nothing
            Else
                ' IconFromBitmap makes an icon the size of the bitmap; the bitmap passed in is not
                ' disposed.
                Return IconFromBitmap(bitmap)
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Returns an Icon that owns its own copy of the bitmap's HICON, then destroys that HICON.
    ''' </summary>
    Private Shared Function IconFromBitmap(ByVal bmp As Bitmap) As Icon
        ' GetHicon creates a new icon handle on every call; Finally destroys it even when cloning
        ' throws, while the clone keeps its own copy.
        Dim hIcon As IntPtr = bmp.GetHicon()
        Try
            Return CType(Icon.FromHandle(hIcon).Clone(), Icon)
        Finally
            DestroyIcon(hIcon)
        End Try
    End Function

    Public Shared Function CreateThumbNail(ByVal origImage As Image, ByVal thumbWidth As Integer) As Image
        Try
            'Return if origImage is Nothing
            If origImage Is Nothing Then
                Return Nothing
            End If
            'Return origImage if thumbWidth equals zero
            If thumbWidth = 0 Then
                ' The same instance is returned, not a copy, so disposing the result also disposes
                ' the caller's image.
                Return origImage
            End If

            ' Worked example: a 400x300 image with thumbWidth 100 gives Ratio 0.75 and thumbHeight
            ' 75.
            Dim Ratio As Single = CType(origImage.Height, Single) / CType(origImage.Width, Single)
            Dim thumbHeight As Integer = CInt(thumbWidth * Ratio)

            Dim thumb As Image
            ' Graphics.FromImage rejects indexed pixel formats, so a palette-based source is
            ' drawn into 32bpp ARGB instead.
            Dim thumbFormat As PixelFormat = origImage.PixelFormat
            ' Indexed is a flag bit set in every palette-based format, so one mask test covers the
            ' 1, 4 and 8 bpp formats.
            If (thumbFormat And PixelFormat.Indexed) = PixelFormat.Indexed Then
                thumbFormat = PixelFormat.Format32bppArgb
            End If

            ' Only the height decides whether to shrink. When thumbHeight reaches the original
            ' height, the original size is kept; e.g. 100x50 with thumbWidth 300 gives thumbHeight
            ' 150, so a 100x50 copy is made. A negative thumbWidth gives a negative height, which
            ' the Bitmap constructor rejects.
            If thumbHeight >= origImage.Height Then
                thumb = New Bitmap(origImage.Width, origImage.Height, thumbFormat)
            Else
                thumb = New Bitmap(thumbWidth, thumbHeight, thumbFormat)
            End If

            Dim g As Graphics = Graphics.FromImage(thumb)

            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
            g.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
            g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.High

            Dim rect As Rectangle

            If thumbHeight >= origImage.Height Then
                rect = New Rectangle(0, 0, origImage.Width, origImage.Height)
            Else
                rect = New Rectangle(0, 0, thumbWidth, thumbHeight)
            End If

            ' The full source area is scaled into rect; g is disposed here, while thumb belongs to
            ' the caller.
            g.DrawImage(origImage, rect, 0, 0, origImage.Width, origImage.Height, GraphicsUnit.Pixel)
            g.Dispose()

            Return thumb
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function
    ''' <summary>
    ''' Convert a 32x32 Icon to a 16x16 Bitmap(32bpp)
    ''' </summary>
    ''' <param name="cIcon"></param>
    ''' <returns>16x16 bitmap object</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertIcontoBitmap16(ByRef cIcon As Icon) As Bitmap
        Try
            If cIcon Is Nothing Then
                Return Nothing
            End If
            ' ToBitmap returns a new bitmap at the icon's size, which is scaled with bicubic
            ' interpolation into a transparent 16x16 ARGB bitmap and then disposed.
            Dim iBit As Bitmap = cIcon.ToBitmap
            Dim iBit16 As New Bitmap(16, 16)
            Dim iGDI As Graphics = Graphics.FromImage(iBit16)
            iGDI.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            iGDI.DrawImage(iBit, New Rectangle(0, 0, 16, 16), New Rectangle(0, 0, iBit.Width, iBit.Height), GraphicsUnit.Pixel)
            iGDI.Dispose()
            iBit.Dispose()
            Return iBit16
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function
    ''' <summary>
    ''' Convert a 16x16 Icon to a 16x16 Bitmap(32bpp)
    ''' </summary>
    ''' <param name="cBitmap"></param>
    ''' <returns>Converted 16x16 bitmap object</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertBitmap32toBitmap16(ByRef cBitmap As Bitmap) As Bitmap
        Try
            If cBitmap Is Nothing Then
                Return Nothing
            End If
            ' Unlike ConvertIcontoBitmap16, the 16x16 target is filled white first, so transparent
            ' parts of cBitmap come out white; SmoothingMode affects only the fill, not how the
            ' image is scaled.
            Dim iBit As Bitmap = New Bitmap(16, 16)
            Dim iGDI As Graphics = Graphics.FromImage(iBit)
            iGDI.SmoothingMode = Drawing2D.SmoothingMode.None
            Dim iBrush = New SolidBrush(Color.White)
            iGDI.FillRectangle(iBrush, 0, 0, iBit.Width, iBit.Height)
            iGDI.DrawImage(cBitmap, 0, 0, iBit.Width, iBit.Height)
            iGDI.Dispose()
            iBrush.Dispose()
            Return iBit
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    Public Shared Function ConvertIconToBytes(ByVal icon As Icon) As Byte()
        If icon Is Nothing Then
            Return Nothing
        Else
            Dim stream As MemoryStream = New MemoryStream()
            ' Icon.Save writes ICO file data, and the stream's whole content becomes the returned
            ' array.
            icon.Save(stream)
            Return stream.ToArray()
        End If
    End Function

    Public Shared Function ConvertBytesToIcon(ByVal bytearray As Byte()) As Icon
        ' bytearray must hold ICO data; a Nothing array makes the MemoryStream constructor throw,
        ' whereas ConvertIconToBytes maps Nothing to Nothing.
        Dim stream As MemoryStream = New MemoryStream(bytearray)
        Dim icon As Icon = New Icon(stream)
        stream.Close()
        Return icon
    End Function

    Public Shared Function ConvertImageToBytes(ByVal img As Image, ByVal IFormat As System.Drawing.Imaging.ImageFormat) As Byte()
        If img Is Nothing Then
            Return Nothing
        Else
            Dim stream As MemoryStream = New MemoryStream()
            ' IFormat decides the encoding, e.g. ImageFormat.Png keeps transparency and exact
            ' pixels.
            img.Save(stream, IFormat)
            Return stream.ToArray()
        End If
    End Function

    Public Shared Function ConvertBytesToImage(ByVal bytearray As Byte()) As Image
        ' The stream is not closed, because GDI+ may read from it for as long as the returned
        ' Image lives.
        Dim stream As MemoryStream = New MemoryStream(bytearray)
        Return Image.FromStream(stream)
    End Function

    ''' <summary>
    ''' Works on b itself, not on a copy. Each pixel's R, G and B get brightnessvalue added and are
    ''' clamped to 0..255; e.g. (250, 10, 128) with 20 gives (255, 30, 148), and with -20 gives
    ''' (230, 0, 108). The written pixels are opaque, since FromArgb with three values sets alpha to
    ''' 255.
    ''' </summary>
    Public Shared Function brightness(ByVal b As Bitmap, ByVal brightnessvalue As Integer) As Bitmap
        Dim r As Integer = 0
        Dim g As Integer = 0
        Dim c As Integer = 0
        Dim bmp As Bitmap = b
        For x As Integer = 0 To bmp.Width - 1
            For y As Integer = 0 To bmp.Height - 1
                Dim p As Color = bmp.GetPixel(x, y)
                r = p.R + brightnessvalue
                g = p.G + brightnessvalue
                c = p.B + brightnessvalue
                If r < 0 Then
                    r = 0
                End If
                If r > 255 Then
                    r = 255
                End If
                If g < 0 Then
                    g = 0
                End If
                If g > 255 Then
                    g = 255
                End If
                If c < 0 Then
                    c = 0
                End If
                If c > 255 Then
                    c = 255
                End If
                bmp.SetPixel(x, y, Color.FromArgb(r, g, c))
            Next
        Next
        Return bmp
    End Function

    ''' <summary>
    ''' Convert Image to String
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertImageToString(ByVal value As Image) As String

        Try
            If value Is Nothing Then
                ' Nothing maps to an empty string, which ConvertStringToImage maps back to
                ' Nothing.
                Return ""
            End If

            Dim strtoreturn As String = ""
            Using memoryStream As New System.IO.MemoryStream()
                ' JPEG is always used, so transparency and exact pixel values do not survive a
                ' trip through ConvertStringToImage.
                value.Save(memoryStream, System.Drawing.Imaging.ImageFormat.Jpeg)
                memoryStream.Flush()
                memoryStream.Position = 0
                Dim imageAsByteArray = memoryStream.ToArray()
                strtoreturn = Convert.ToBase64String(imageAsByteArray)
            End Using
            Return strtoreturn

        Catch ex As Exception
            ' After logging, the function ends without a Return, so the caller receives Nothing.
            LogError.Write(ex, "ConvertImageToString")
        End Try

    End Function

    ''' <summary>
    ''' Convert String to Image
    ''' </summary>
    ''' <param name="imageEncodedString"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertStringToImage(ByVal imageEncodedString As String) As Image
        Try
            If String.IsNullOrEmpty(imageEncodedString) Then
                Return Nothing
            End If
            Dim imageAsBytes As Byte()
            Dim returnImage As Image = Nothing
            Dim ms As New System.IO.MemoryStream()
            ' FromBase64String throws on text that is not valid Base64; the Catch below logs the
            ' exception and Nothing is returned.
            imageAsBytes = Convert.FromBase64String(imageEncodedString)
            ' The stream is left open, as the image needs it for its whole lifetime.
            ms.Write(imageAsBytes, 0, imageAsBytes.Length)
            ' Set to position 0.
            ms.Position = 0
            ' Get Image.
            returnImage = Image.FromStream(ms)

            Return returnImage

        Catch ex As Exception
            LogError.Write(ex, "ConvertStringToImage")
        End Try
    End Function
#End Region

End Class
