' Provides a see-through panel that darkens whatever lies beneath it, plus several preset
' PanelGallanex variants. The presets differ only in the border style, colors and header/footer
' visibility their constructors assign; none of them adds its own behavior.
Imports System.ComponentModel

Namespace CustomControls
Public Class PanelTransparentGallanex
   Inherits Panel

   Public Sub New()
      MyBase.New()
      ' Alpha 65 of 255 keeps the default back color mostly see-through.
      Me.BackColor = Color.FromArgb(65, 204, 212, 230)
      BorderStyle = Windows.Forms.BorderStyle.None

   End Sub

   Protected Overrides ReadOnly Property CreateParams() As CreateParams
      Get
         Dim cparams As CreateParams = MyBase.CreateParams
         ' &H20 is the Win32 WS_EX_TRANSPARENT extended style, so sibling windows underneath paint
         ' first and show through this panel.
         cparams.ExStyle = cparams.ExStyle Or &H20
         Return cparams
      End Get
   End Property

   Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
      ' The background is skipped only when BackColor is exactly Color.Transparent; with the
      ' constructor's alpha-65 color the base background still paints.
      If Not Me.BackColor = Color.Transparent Then MyBase.OnPaintBackground(e)
   End Sub

   Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

      ' A half-opaque black fill (alpha 128) covers the whole client area on every paint. Because
      ' MyBase.OnPaint is not called, handlers attached to the Paint event do not run.
      Using tintBrush As New SolidBrush(Color.FromArgb(128, 0, 0, 0))
         e.Graphics.FillRectangle(tintBrush, Me.ClientRectangle)
      End Using

      ' Overrides the Panel.OnPaint()
   End Sub

   Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)

      ' Overrides the Panel.OnSizeChanged()
      MyBase.OnSizeChanged(e)
   End Sub


End Class

Public Class LineGallanex
   Inherits PanelGallanex

   Public Sub New()
      ' A 2-pixel height with matching background and border colors makes this panel render as a
      ' 400-pixel horizontal rule.
      Me.Size = New Size(400, 2)
      BorderStyle = Windows.Forms.BorderStyle.None
      BackGroundColor = Color.DarkGray
      BorderColor = Color.DarkGray
      HeaderVisible = False
      FooterVisible = False
   End Sub
End Class
Public Class PanelClassicGallanex
   Inherits PanelGallanex

   Public Sub New()

      'Set panel properties
      BorderStyle = Windows.Forms.BorderStyle.None
      BackGroundColor = Color.LightBlue
      BorderColor = Color.Orange
      HeaderVisible = False
      FooterVisible = False
   End Sub



End Class
Public Class PanelRoundedGallanex
   Inherits PanelGallanex

   Public Sub New()

      'Set panel properties
      ImpactBorderStyle = ImpactBorderStyle.Rounded
      BackGroundColor = Color.LightBlue
      BorderColor = Color.Orange
      HeaderVisible = True
      FooterVisible = True
   End Sub
End Class
Public Class PanelColorfulGallanex
   Inherits PanelGallanex

   Public Sub New()

      'Set panel properties
      ImpactBorderStyle = ImpactBorderStyle.Colorfull
      BackGroundColor = Color.LightBlue
      BorderColor = Color.Orange
      HeaderVisible = True
      FooterVisible = False
   End Sub
End Class
Public Class PanelTotalsGallanex
   Inherits PanelGallanex

   Public Sub New()

      'Set panel properties
      ImpactBorderStyle = ImpactBorderStyle.Colorfull
      BackGroundColor = Color.LightBlue
      BorderColor = Color.Orange
      ' This differs from the Colorful preset only by showing the footer instead of the header.
      HeaderVisible = False
      FooterVisible = True
   End Sub
End Class
Public Class PanelUnderlineGallanex
   Inherits PanelGallanex

   Public Sub New()

      'Set panel properties
      ImpactBorderStyle = ImpactBorderStyle.Underline
      BackGroundColor = Color.WhiteSmoke
      BorderColor = Color.Black
      HeaderVisible = False
      FooterVisible = False
   End Sub

End Class
End Namespace
