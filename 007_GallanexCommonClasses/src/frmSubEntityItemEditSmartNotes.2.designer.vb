Partial Class frmSubEntityItemEditSmartNotes
    Inherits System.Windows.Forms.Form

    Private WithEvents toolTip1 As System.Windows.Forms.ToolTip

    Private WithEvents tmrStarter As System.Windows.Forms.Timer
    Private WithEvents tmrHide As System.Windows.Forms.Timer
    Private WithEvents tmrShow As System.Windows.Forms.Timer
    Private Shared nShowTime As Integer = 50
    Private Shared nHideTime As Integer = 0
    Private WithEvents ResizeMeButton As System.Windows.Forms.Label
    Private WithEvents ResizeMeButton_Bottom As Gallanex.Common.Classes.CustomControls.PanelGallanex
    Private WithEvents ResizeMeButton_Top As Gallanex.Common.Classes.CustomControls.PanelGallanex
    Private WithEvents ResizeMeButton_Left As Gallanex.Common.Classes.CustomControls.PanelGallanex
    Private WithEvents ResizeMeButton_Right As Gallanex.Common.Classes.CustomControls.PanelGallanex
    Private WithEvents pnlMenuBarCenter As Gallanex.Common.Classes.CustomControls.PanelGallanex
    Private WithEvents pnlMenuBarLeft As Gallanex.Common.Classes.CustomControls.PanelGallanex

End Class
