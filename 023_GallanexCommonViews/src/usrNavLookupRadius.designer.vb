Partial Class usrNavLookupRadius
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuGrid_Add As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_Remove As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_RemoveAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents GridEX_Favorites As Janus.Windows.GridEX.GridEX
    Friend WithEvents mnuGrid_CustomizeColumns As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents imgListGrid_v16 As System.Windows.Forms.ImageList
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents saveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuGrid_ColumnHeaders As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_showHeaders1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand

End Class
