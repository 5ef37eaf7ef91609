' Attaches a Janus super tooltip with fixed text and one embedded bitmap for the footer, header
' and body images to the given component.
Imports Gallanex.Common.Utilities

Public Class ToolTip


    Public Sub AddToolip(ByVal cComponent As System.ComponentModel.Component)

        Dim oSettings As New Janus.Windows.Common.SuperTipSettings
        oSettings.Text = "Tooltip"
        oSettings.FooterImage = Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp")
        oSettings.FooterText = "Footer text"
        oSettings.HeaderImage = Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp")
        oSettings.Image = Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp")
        oSettings.ToolTipStyle = Janus.Windows.Common.ToolTipStyle.Standard

        ' A new JanusSuperTip is created on every call.
        Dim oSuperTip As New Janus.Windows.Common.JanusSuperTip
        oSuperTip.SetSuperTip(cComponent, oSettings)

    End Sub


End Class
