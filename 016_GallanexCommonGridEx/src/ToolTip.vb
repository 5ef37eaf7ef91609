' Attaches a Janus super tip to the given component, with fixed header, body and footer text and
' the same embedded bitmap for all three images, shown in the .NET tooltip style. A new
' JanusSuperTip is created on each call.
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.GridEX
Imports System.ComponentModel
Imports System.Drawing
Imports Janus.Windows.Common
Imports Gallanex.Common.Utilities

Public Class [ToolTip]
    
    Public Sub AddToolip(ByVal cComponent As Component)
        Dim settings As SuperTipSettings = New SuperTipSettings()
        settings.Text = "Tooltip"
        settings.FooterImage = Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp")
        settings.FooterText = "Footer text"
        settings.HeaderImage = Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp")
        settings.Image = Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp")
        settings.ToolTipStyle = Janus.Windows.Common.ToolTipStyle.DotNet

        ' The JanusSuperTip instance is local to this method, and nothing in this class keeps a
        ' reference to it after the call.
        Dim superTip As Janus.Windows.Common.JanusSuperTip = New Janus.Windows.Common.JanusSuperTip()
        superTip.SetSuperTip(cComponent, settings)
    End Sub

End Class
