' Captures screen, window and control images through Win32 GDI calls. It also loads cursors,
' bitmaps and icons embedded in this assembly or stored under the application's Plugins folder,
' and converts between icons, bitmaps and byte arrays. CaptureControl, CaptureDesktop and
' CaptureDesktopWA all end in Window, which copies a rectangle from a window's device context into
' a memory bitmap with BitBlt and wraps it in a managed Bitmap; CaptureWindow repeats the same
' steps. Embedded resources are looked up by prefixing the given name with
' "Gallanex.Common.Utilities.". Every member is Shared and keeps no state between calls.
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Class Images

#Region ".Net Gemoetry"
   <System.Runtime.InteropServices.DllImportAttribute("gdi32", EntryPoint:="BitBlt", ExactSpelling:=True, _
       CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
   Private Shared Function BitBlt(ByVal hDestDC As Int32, ByVal x As Int32, ByVal y As Int32, ByVal nWidth As Int32, ByVal nHeight As Int32, ByVal hSrcDC As Int32, ByVal xSrc As Int32, ByVal ySrc As Int32, ByVal dwRop As Int32) As Int32
   End Function

   <System.Runtime.InteropServices.DllImportAttribute("user32", EntryPoint:="GetDC", ExactSpelling:=True, _
       CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
   Private Shared Function GetDC(ByVal hwnd As Int32) As Int32
   End Function

   <System.Runtime.InteropServices.DllImportAttribute("user32", EntryPoint:="ReleaseDC", ExactSpelling:=True, _
       CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
   Private Shared Function ReleaseDC(ByVal hwnd As Int32, ByVal hdc As Int32) As Int32
   End Function

   Public Const SRCCOPY As Integer = &HCC0020 ' оператор растрового копировани
   Public Const SM_CXSCREEN As Integer = 0 ' оператор получения размера ширины экрана
   Public Const SM_CYSCREEN As Integer = 1 ' оператор получения размера трины экрана
#End Region

#Region "2006 .Net GDI"
   <System.Runtime.InteropServices.DllImport("gdi32.dll")> _
   Public Shared Function DeleteDC(ByVal hDc As IntPtr) As IntPtr
   End Function

   <System.Runtime.InteropServices.DllImport("gdi32.dll")> _
   Public Shared Function DeleteObject(ByVal hDc As IntPtr) As IntPtr
   End Function

   <System.Runtime.InteropServices.DllImport("gdi32.dll")> _
   Public Shared Function BitBlt(ByVal hdcDest As IntPtr, ByVal xDest As Integer, ByVal yDest As Integer, ByVal wDest As Integer, ByVal hDest As Integer, ByVal hdcSource As IntPtr, _
       ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal RasterOp As Integer) As Boolean
   End Function

   <System.Runtime.InteropServices.DllImport("gdi32.dll")> _
   Public Shared Function CreateCompatibleBitmap(ByVal hdc As IntPtr, ByVal nWidth As Integer, ByVal nHeight As Integer) As IntPtr
   End Function

   <System.Runtime.InteropServices.DllImport("gdi32.dll")> _
   Public Shared Function CreateCompatibleDC(ByVal hdc As IntPtr) As IntPtr
   End Function

   <System.Runtime.InteropServices.DllImport("gdi32.dll")> _
   Public Shared Function SelectObject(ByVal hdc As IntPtr, ByVal bmp As IntPtr) As IntPtr
   End Function

   <System.Runtime.InteropServices.DllImport("user32.dll")> _
   Public Shared Function GetDesktopWindow() As IntPtr
   End Function

   <System.Runtime.InteropServices.DllImport("user32.dll")> _
   Public Shared Function GetDC(ByVal ptr As IntPtr) As IntPtr
   End Function

   <System.Runtime.InteropServices.DllImport("user32.dll")> _
   Public Shared Function GetSystemMetrics(ByVal abc As Integer) As Integer
   End Function

   <System.Runtime.InteropServices.DllImport("user32.dll")> _
   Public Shared Function GetWindowDC(ByVal ptr As Integer) As IntPtr
   End Function

   <System.Runtime.InteropServices.DllImport("user32.dll")> _
   Public Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDc As IntPtr) As IntPtr
   End Function

   <System.Runtime.InteropServices.DllImport("user32.dll")> _
   Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
   End Function
#End Region

#Region "Do It Yourself"
   ''' <summary>
   ''' Each member name becomes part of a manifest resource name in GetEmbeddedCursor, so renaming a
   ''' member changes which .cur resource is loaded.
   ''' </summary>
   Public Enum CursorNames
      WaitPlus = 1
      ZoomIn = 2
      ZoomOut = 3
   End Enum

   ''' <summary>
   ''' Follows the same steps as Window: copies a width×height area starting at (x, y) of the
   ''' window's device context into a new Bitmap, and returns Nothing if the compatible bitmap can't
   ''' be created.
   ''' </summary>
   Public Shared Function CaptureWindow(ByVal wndHWND As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) As Bitmap
      Try
         Dim hdcSrc As IntPtr = GetDC(wndHWND)
         Dim hdcBitmap As IntPtr = CreateCompatibleDC(hdcSrc)
         Dim hBitmap As IntPtr = CreateCompatibleBitmap(hdcSrc, width, height)
         ' At this point only the window DC and the memory DC exist, so just those two are
         ' released before returning.
         If hBitmap = IntPtr.Zero Then
            ReleaseDC(wndHWND, hdcSrc)
            DeleteDC(hdcBitmap)
            Return Nothing
         End If
         ' The bitmap must be selected into the memory DC for BitBlt to draw into it; the
         ' previously selected object is kept so it can be put back.
         Dim hOld As IntPtr = SelectObject(hdcBitmap, hBitmap)
         BitBlt(hdcBitmap, 0, 0, width, height, hdcSrc, x, y, SRCCOPY)
         ' Selecting the original object back frees hBitmap from the DC, which GDI requires before
         ' DeleteObject can delete it.
         SelectObject(hdcBitmap, hOld)
         ' FromHbitmap copies the pixels into a managed bitmap, so all the GDI handles can be
         ' freed right after.
         Dim bitmap As Bitmap = System.Drawing.Image.FromHbitmap(hBitmap)
         ReleaseDC(wndHWND, hdcSrc)
         DeleteDC(hdcBitmap)
         DeleteObject(hBitmap)
         Return bitmap
      Catch ex As Exception
         Throw ex
      End Try
   End Function

   Public Shared Function CaptureControl(ByVal ctl As Control) As Bitmap
      Return CaptureControl(ctl, False, False)
   End Function

   ''' <summary>
   ''' With client True only the client area is captured; otherwise the whole Bounds, including the
   ''' border, is captured. With under True the control is hidden and whatever lies beneath it on
   ''' screen is read from the desktop using the screen rectangle. Otherwise the control's own
   ''' window is read using the client-relative rectangle.
   ''' </summary>
   Public Shared Function CaptureControl(ByVal ctl As Control, ByVal client As Boolean, ByVal under As Boolean) As Bitmap
      Try
         Dim rectangle As Rectangle
         Dim rectangle2 As Rectangle
         If client Then
            rectangle2 = ctl.ClientRectangle
            rectangle = ctl.RectangleToScreen(rectangle2)
         Else
            rectangle = ctl.Bounds
            ' With no parent, the bounds are already in screen coordinates.
            If ctl.Parent IsNot Nothing Then
               rectangle = ctl.Parent.RectangleToScreen(rectangle)
            End If
            ' Converting the screen bounds back gives the outer rectangle relative to the client
            ' area. With a border it has a negative origin, e.g. (-2, -2) for a 2-pixel border.
            rectangle2 = ctl.RectangleToClient(rectangle)
         End If
         Dim bitmap As Bitmap
         If under Then
            Dim visible As Boolean = ctl.Visible
            If visible Then
               ctl.Visible = False
               If ctl.Parent IsNot Nothing Then ctl.Parent.Update()
               ' The parent is repainted and the thread pauses one second so the region under the
               ' hidden control shows the parent's content before the desktop is read.
               System.Threading.Thread.Sleep(1000)
            End If
            Dim hDesktop As IntPtr = GetDesktopWindow()
            bitmap = Images.Window(hDesktop, rectangle)
            ' Visibility is restored only if it was changed above, so a control that started
            ' hidden stays hidden.
            If ctl.Visible <> visible Then
               ctl.Visible = visible
            End If
         Else
            ' GetDC on a window handle returns its client-area DC, which is why the
            ' client-relative rectangle2 is used as the source offset here.
            bitmap = Images.Window(ctl.Handle, rectangle2)
         End If
         Return bitmap
      Catch ex As Exception
         Throw ex
      End Try
   End Function

   ''' <summary>
   ''' Captures the primary screen starting at the origin, with its size taken from
   ''' GetSystemMetrics; e.g. a 1920×1080 primary display yields a 1920×1080 bitmap.
   ''' </summary>
   Public Shared Function CaptureDesktop() As Bitmap
      Try
         Dim rX As Integer = GetSystemMetrics(SM_CXSCREEN) ' Расчет полной ширины экрана
         Dim rY As Integer = GetSystemMetrics(SM_CYSCREEN) ' Расчет полной высоты экрана
         Dim hDesktop As IntPtr = GetDesktopWindow
         Return Window(hDesktop, 0, 0, rX, rY)
      Catch ex As Exception
         Throw ex
      End Try
   End Function

   ''' <summary>
   ''' Captures the working area of the screen showing ctl, which leaves out areas such as the
   ''' taskbar. The area's X and Y serve as the source offset into the desktop DC.
   ''' </summary>
   Public Shared Function CaptureDesktopWA(ByVal ctl As Control) As Bitmap
      Try
         Dim rectangle As Rectangle = Screen.GetWorkingArea(ctl)
         Dim hDesktop As IntPtr = GetDesktopWindow
         Return Window(hDesktop, rectangle.X, rectangle.Y, rectangle.Width, rectangle.Height)
      Catch ex As Exception
         Throw ex
      End Try
   End Function

   ''' <summary>
   ''' Passes the rectangle's position and size on to the main Window overload.
   ''' </summary>
   Public Shared Function Window(ByVal handle As IntPtr, ByVal r As Rectangle) As Bitmap
      Return Gallanex.Common.Utilities.Images.Window(handle, r.X, r.Y, r.Width, r.Height)
   End Function

   ''' <summary>
   ''' Core capture: takes the window's DC, creates a memory DC and a compatible bitmap of
   ''' width×height, and BitBlts the area starting at (x, y) into it. The GDI bitmap is then turned
   ''' into a managed Bitmap. For example, x=10, y=20, width=100, height=50 copies source columns 10
   ''' to 109 and rows 20 to 69. Returns Nothing if the compatible bitmap can't be created.
   ''' </summary>
   Public Shared Function Window(ByVal wndHWND As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) As Bitmap
      Try
         Dim hdcSrc As IntPtr = GetDC(wndHWND)
         Dim hdcBitmap As IntPtr = CreateCompatibleDC(hdcSrc)
         Dim hBitmap As IntPtr = CreateCompatibleBitmap(hdcSrc, width, height)
         If hBitmap = IntPtr.Zero Then
            ReleaseDC(wndHWND, hdcSrc)
            DeleteDC(hdcBitmap)
            Return Nothing
         End If
         Dim hOld As IntPtr = SelectObject(hdcBitmap, hBitmap)
         BitBlt(hdcBitmap, 0, 0, width, height, hdcSrc, x, y, SRCCOPY)
         SelectObject(hdcBitmap, hOld)
         Dim bitmap As Bitmap = System.Drawing.Image.FromHbitmap(hBitmap)
         ReleaseDC(wndHWND, hdcSrc)
         DeleteDC(hdcBitmap)
         DeleteObject(hBitmap)
         Return bitmap
      Catch ex As Exception
         Throw ex
      End Try
   End Function
#End Region

#Region "GetEmbeddedCursor"
   Public Shared Function GetEmbeddedCursor(ByVal cCursorName As CursorNames) As Cursor
      Try
         Dim strName As String = String.Empty
         ' The resource name comes from the enum member name. For example, ZoomIn gives
         ' "Gallanex.Common.Utilities.ZoomIn.cur". Manifest names are case-sensitive.
         strName = "Gallanex.Common.Utilities." & cCursorName.ToString & ".cur"
         ' The first GetManifestResourceStream call only checks that the resource exists, and a
         ' second stream is opened for the Cursor. A missing name therefore gives Nothing rather
         ' than an exception.
         If System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strName) IsNot Nothing Then
            Return New Cursor(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strName))
         Else
            Return Nothing
         End If
      Catch ex As Exception
         Throw ex
      End Try
   End Function
#End Region

#Region "GetEmbeddedBitmap"
   Public Shared Function GetEmbeddedBitmap(ByVal strName As String) As Bitmap
      Try
         Dim ImgName As String = String.Empty
         ' For example, "Open.bmp" is looked up as "Gallanex.Common.Utilities.Open.bmp"; a missing
         ' resource returns Nothing.
         ImgName = "Gallanex.Common.Utilities." & strName
         If System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(ImgName) IsNot Nothing Then
            Return New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(ImgName))
         Else
            Return Nothing
         End If
      Catch ex As Exception
         Throw ex
      End Try
   End Function

   Public Shared Function GetEmbeddedBitmapTransparent(ByVal strName As String) As Bitmap
      Try
         Dim ImgName As String = String.Empty
         ImgName = "Gallanex.Common.Utilities." & strName
         If System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(ImgName) IsNot Nothing Then
            Dim bmp As New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(ImgName))
            ' Pure magenta (255, 0, 255) pixels become fully transparent; all other colours keep
            ' their values.
            bmp.MakeTransparent(Color.FromArgb(255, 255, 0, 255))
            Return bmp
         Else
            Return Nothing
         End If
      Catch ex As Exception
         Throw ex
      End Try
   End Function

   Public Shared Function GetEmbeddedIcon(ByVal strName As String) As Icon
      Try
         Dim ImgName As String = String.Empty
         ImgName = "Gallanex.Common.Utilities." & strName
         If System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(ImgName) IsNot Nothing Then
            Return (New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(ImgName)))
         Else
            Return Nothing
         End If
      Catch ex As Exception
         Throw ex
      End Try
   End Function
#End Region

#Region "GetIconFromFile"
   Public Shared Function GetIconFromFile(ByVal strName As String) As Icon
      Try
         ' Looks in the Plugins\Gallanex folder under the application's startup path. If the
         ' exact name isn't found, ".bmp" is appended: "Save" becomes "Save.bmp".
         Dim ImgName As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex\" & strName
         If Not File.Exists(ImgName) Then
            ImgName &= ".bmp"
         End If
         ' When no file exists under either name, or the name fails both extension tests, no
         ' Return runs and the function yields Nothing.
         If File.Exists(ImgName) Then
            ' The extension test is case-sensitive, so a name ending in ".BMP" or ".ICO" matches
            ' neither branch.
            If ImgName.IndexOf(".bmp") <> -1 Then
               ' Disposing the loaded bitmap at the end of the Using block is fine, because
               ' IconFromBitmap returns an icon with its own handle.
               Using newIcon As Bitmap = CType(System.Drawing.Image.FromFile(ImgName), Bitmap)
                  Return IconFromBitmap(newIcon)
               End Using
            ElseIf ImgName.IndexOf(".ico") <> -1 Then
               Dim newIcon As New Icon(ImgName)
               Return newIcon
            Else

            End If
         Else

         End If
      Catch ex As Exception
         Throw ex
      End Try
   End Function
#End Region

#Region "Add the Gallanex Logo and return Bitmap"
   ''' <summary>
   ''' Draws the 13×13 top-left corner of the embedded plus-sign bitmap onto cBitmap at x 19, y 0.
   ''' For a 32-pixel-wide image this lands flush with the right edge (19 + 13 = 32). The bitmap is
   ''' changed in place, and Nothing is ignored.
   ''' </summary>
   Public Shared Sub ApplyGallanexPlusSign(ByRef cBitmap As Bitmap)
      Try
         If cBitmap Is Nothing Then Exit Sub
         Dim cGraphics As Graphics = Graphics.FromImage(cBitmap)
         Try
            cGraphics.SmoothingMode = SmoothingMode.None

            ' The embedded resource must exist: GetEmbeddedBitmap returns Nothing otherwise, and
            ' DrawImage throws on a null image.
            Using PlusSign As Bitmap = GetEmbeddedBitmap("GALLANEXPlusSign32.bmp")
               Using attributes As New ImageAttributes
                  ' Fuchsia pixels of the sign are keyed out, so only its shape is drawn over the
                  ' existing image.
                  attributes.SetColorKey(Color.Fuchsia, Color.Fuchsia, ColorAdjustType.Bitmap)
                  cGraphics.DrawImage(PlusSign, New Rectangle(19, 0, 13, 13), 0, 0, 13, 13, GraphicsUnit.Pixel, attributes)
               End Using
            End Using
         Finally
            cGraphics.Dispose()
         End Try
      Catch ex As Exception
         Throw ex
      End Try
   End Sub


   ''' <summary>
   ''' Works like ApplyGallanexPlusSign but draws the whole sign at full size in the bottom-right
   ''' corner, and returns the same bitmap instance it was given.
   ''' </summary>
   Public Shared Function PaintGallanexPlusSign(ByRef cBitmap As Bitmap) As Bitmap
      Try
         If cBitmap Is Nothing Then Return Nothing
         Dim cGraphics As Graphics = Graphics.FromImage(cBitmap)
         Try
            cGraphics.SmoothingMode = SmoothingMode.None

            Using PlusSign As Bitmap = GetEmbeddedBitmap("GALLANEXPlusSign32.bmp")
               Using attributes As New ImageAttributes
                  attributes.SetColorKey(Color.Fuchsia, Color.Fuchsia, ColorAdjustType.Bitmap)
                  ' The target origin is the bitmap size minus the sign size; e.g. a 48×48 bitmap
                  ' with a 13×13 sign gives (35, 35). A bitmap smaller than the sign gives a
                  ' negative origin, and the sign is clipped.
                  cGraphics.DrawImage(PlusSign, New Rectangle(cBitmap.Width - PlusSign.Width, cBitmap.Height - PlusSign.Height, PlusSign.Width, PlusSign.Height), 0, 0, PlusSign.Width, PlusSign.Height, GraphicsUnit.Pixel, attributes)
               End Using
            End Using
         Finally
            cGraphics.Dispose()
         End Try
         Return cBitmap
      Catch ex As Exception
         Throw ex
      End Try
   End Function

#End Region

#Region "Convert Icon to Bitmap while keeping the Transparency"
   Public Shared Function ConvertIcontoBitmap32(ByRef cIcon As Icon) As Bitmap
      Try
         If cIcon Is Nothing Then Return Nothing
         Return cIcon.ToBitmap
      Catch ex As Exception
         Throw ex
      End Try
   End Function

   ''' <summary>
   ''' Returns Nothing for Nothing; otherwise IconFromBitmap builds an icon whose handle does not
   ''' depend on the bitmap.
   ''' </summary>
   Public Shared Function ConvertBitmaptoIcon(ByRef bitmap As Bitmap) As Icon
      Try
         If bitmap Is Nothing Then Return Nothing
         Return IconFromBitmap(bitmap)
      Catch ex As Exception
         Throw ex
      End Try
   End Function

   ''' <summary>
   ''' Returns an Icon that owns its own copy of the bitmap's HICON, then destroys that HICON.
   ''' </summary>
   Private Shared Function IconFromBitmap(ByVal bmp As Bitmap) As Icon
      Dim hIcon As IntPtr = bmp.GetHicon
      Try
         ' FromHandle alone would wrap hIcon without owning it, and the Finally block destroys
         ' hIcon, so only the clone stays valid after return.
         Return CType(Icon.FromHandle(hIcon).Clone, Icon)
      Finally
         DestroyIcon(hIcon)
      End Try
   End Function

   ''' <summary>
   ''' Scales origImage to thumbWidth pixels wide, keeping the aspect ratio. An image that wouldn't
   ''' shrink is copied at its original size instead of being enlarged.
   ''' </summary>
   Public Shared Function CreateThumbNail(ByVal origImage As Image, ByVal thumbWidth As Integer) As Image
      Try
         If origImage Is Nothing Then Return Nothing
         ' Single division keeps the fraction: 800×600 gives 0.75, so thumbWidth 200 gives thumbHt
         ' 150.
         Dim ratio As Single = CSng(origImage.Height) / origImage.Width
         Dim thumbHt As Integer = CInt(thumbWidth * ratio)
         Dim thumbImage As Bitmap
         Dim thumbFormat As Imaging.PixelFormat = origImage.PixelFormat
         ' PixelFormat.Indexed is a flag bit, so the And test catches every indexed format, such
         ' as 8bpp indexed.
         If (thumbFormat And Imaging.PixelFormat.Indexed) = Imaging.PixelFormat.Indexed Then
            thumbFormat = Imaging.PixelFormat.Format32bppArgb
         End If
         ' Example: a 100×50 source with thumbWidth 300 gives thumbHt 150, which is not below 50,
         ' so the copy stays 100×50.
         If thumbHt >= origImage.Height Then
            ' The thumbnail takes the source pixel format. Graphics.FromImage rejects indexed
            ' formats, so indexed sources are drawn into 32bpp ARGB instead.
            thumbImage = New Bitmap(origImage.Width, origImage.Height, thumbFormat)
         Else
            thumbImage = New Bitmap(thumbWidth, thumbHt, thumbFormat)
         End If

         Dim g As Graphics = Graphics.FromImage(thumbImage)
         g.SmoothingMode = SmoothingMode.HighQuality
         g.CompositingQuality = CompositingQuality.HighQuality
         g.InterpolationMode = InterpolationMode.High

         If thumbHt >= origImage.Height Then
            Dim rect As New Rectangle(0, 0, origImage.Width, origImage.Height)
            g.DrawImage(origImage, rect, 0, 0, origImage.Width, origImage.Height, GraphicsUnit.Pixel)
         Else
            Dim rect As New Rectangle(0, 0, thumbWidth, thumbHt)
            g.DrawImage(origImage, rect, 0, 0, origImage.Width, origImage.Height, GraphicsUnit.Pixel)
         End If
         g.Dispose()
         Return thumbImage
      Catch ex As Exception
         Throw ex
      End Try
   End Function

   ''' <summary>
   ''' Draws the icon's bitmap scaled into 16×16 with bicubic interpolation. The default Bitmap
   ''' format is 32bpp ARGB, so transparent areas stay transparent. Non-square icons are stretched:
   ''' a 32×16 icon fills the whole 16×16.
   ''' </summary>
   Public Shared Function ConvertIcontoBitmap16(ByRef cIcon As Icon) As Bitmap
      Try
         If cIcon Is Nothing Then
            Return Nothing
         End If

         Dim cBitmap As Bitmap = cIcon.ToBitmap
         Dim cNewBitmap As New Bitmap(16, 16)
         Dim g As Graphics = Graphics.FromImage(cNewBitmap)
         g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
         g.DrawImage(cBitmap, New Rectangle(0, 0, 16, 16), New Rectangle(0, 0, cBitmap.Width, cBitmap.Height), GraphicsUnit.Pixel)
         g.Dispose()
         ' The intermediate bitmap from ToBitmap is needed only for drawing and is disposed before
         ' returning.
         cBitmap.Dispose()
         Return cNewBitmap
      Catch ex As Exception
         Throw ex
      End Try
   End Function

   ''' <summary>
   ''' Scales cBitmap to 16×16 over a white background, so transparent pixels come out white. Unlike
   ''' ConvertIcontoBitmap16, no interpolation mode is set, so the Graphics default applies.
   ''' </summary>
   Public Shared Function ConvertBitmap32toBitmap16(ByRef cBitmap As Bitmap) As Bitmap
      Try
         If cBitmap Is Nothing Then Return Nothing

         Dim cNewBitmap As New Bitmap(16, 16)
         Dim cGraphics As Graphics = Graphics.FromImage(cNewBitmap)
         cGraphics.SmoothingMode = SmoothingMode.None

         ' Add White background
         Dim cWhite As Object = New SolidBrush(Color.White)
         ' Filling first is what flattens transparency: wherever a source pixel has alpha 0, the
         ' white shows through.
         cGraphics.FillRectangle(cWhite, 0, 0, cNewBitmap.Width, cNewBitmap.Height)

         cGraphics.DrawImage(cBitmap, 0, 0, cNewBitmap.Width, cNewBitmap.Height)

         cGraphics.Dispose()
         DirectCast(cWhite, SolidBrush).Dispose()
         Return cNewBitmap
      Catch ex As Exception
         Throw ex
      End Try
   End Function
#End Region

#Region "Conversions between Image, Bitmap, Icon from Bytes Arrays"

   ''' <summary>
   ''' Icon.Save writes the icon in .ico file format, which ConvertBytesToIcon can read back.
   ''' </summary>
   Public Shared Function ConvertIconToBytes(ByVal icon As Icon) As Byte()
      If icon Is Nothing Then
         Return Nothing
      Else
         Dim ms As New MemoryStream
         icon.Save(ms)
         Return ms.ToArray()
      End If
   End Function

   ''' <summary>
   ''' bytearray must hold .ico data; Nothing makes the MemoryStream constructor throw
   ''' ArgumentNullException.
   ''' </summary>
   Public Shared Function ConvertBytesToIcon(ByVal bytearray As Byte()) As Icon
      Dim tStream As New System.IO.MemoryStream(bytearray)
      Dim retIC As Icon = New Icon(tStream)
      tStream.Close()
      Return retIC
   End Function

   ''' <summary>
   ''' IFormat chooses the encoder, e.g. ImageFormat.Png gives PNG bytes; a Nothing image gives
   ''' Nothing.
   ''' </summary>
   Public Shared Function ConvertImageToBytes(ByVal img As Image, ByVal IFormat As System.Drawing.Imaging.ImageFormat) As Byte()
      If img Is Nothing Then
         Return Nothing
      Else
         Dim ms As New MemoryStream
         img.Save(ms, IFormat)
         Return ms.ToArray()
      End If
   End Function

   Public Shared Function ConvertBytesToImage(ByVal bytearray As Byte()) As Image
      Dim tStream As New System.IO.MemoryStream(bytearray)
      ' The stream is not closed here: an Image created by FromStream needs its stream to stay
      ' open for the image's lifetime.
      Return Image.FromStream(tStream)
   End Function
#End Region

#Region "Converting Image"
   ''' <summary>
   ''' Adds brightnessvalue to each RGB channel and clamps the result to 0–255. The pixels are
   ''' written back into b itself, so the returned bitmap is the same object.
   ''' </summary>
   Public Shared Function brightness(ByVal b As Bitmap, ByVal brightnessvalue As Integer) As Bitmap
      Dim bm As Bitmap = b
      'Loop through the images pixels to reset color.
      Dim xx, yy As Integer
      For xx = 0 To bm.Width - 1
         For yy = 0 To bm.Height - 1
            ' Pixels are read and written one at a time. SetPixel throws for indexed pixel
            ' formats, so b must use a non-indexed format.
            Dim pixelColor As Color = bm.GetPixel(xx, yy)
            Dim newRed As Integer = pixelColor.R + brightnessvalue
            Dim newGreen As Integer = pixelColor.G + brightnessvalue
            Dim newBlue As Integer = pixelColor.B + brightnessvalue
            ' Example: R 250 with value 20 gives 270, which is clamped to 255; G 10 with value -30
            ' gives -20, which is clamped to 0.
            If newRed < 0 Then
               newRed = 0
            End If
            If newRed > 255 Then
               newRed = 255
            End If
            If newGreen < 0 Then
               newGreen = 0
            End If
            If newGreen > 255 Then
               newGreen = 255
            End If
            If newBlue < 0 Then
               newBlue = 0
            End If
            If newBlue > 255 Then
               newBlue = 255
            End If
            ' Three-argument FromArgb sets alpha to 255, so any transparency in the source pixel
            ' is lost.
            bm.SetPixel(xx, yy, Color.FromArgb(newRed, newGreen, newBlue))
         Next
      Next

      Return bm
   End Function
#End Region

End Class
