Partial Class usrNavigationGallanex
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents mnuGrid_Remove As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_RemoveAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents GridEX_Favorites As Janus.Windows.GridEX.GridEX
    Friend WithEvents mnuGrid_CustomizeColumns As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents imgListGrid As System.Windows.Forms.ImageList
    Friend WithEvents ImageListMenu As System.Windows.Forms.ImageList

    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_CustomizeColumns1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents saveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuGrid_ColumnHeaders As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_showHeaders1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiBtnAllContacts As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnLookupSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnLookupEdit As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnLookupCreate As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnLookupRemove As Janus.Windows.EditControls.UIButton
    Friend WithEvents mnuGrid_LookupsRemove As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_LookupsCreate As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_LookupsSave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_LookupsEdit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_LookupsRemoveAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_LookupsCreate1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_LookupsRemove1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_LookupsRemoveAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_LookupsSave1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_LookupsButtons As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGrid_LookupsButtons1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenuLookups As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuTab_Placement As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuTab_Placement_Bottom As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuTab_Placement_Right As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuTab_Placement_Left As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuTab_Placement_Top As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuTab_Placement1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuTab_Placement_Top1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuTab_Placement_Right1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuTab_Placement_Bottom1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuTab_Placement_Left1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuTab_Placement2 As Janus.Windows.UI.CommandBars.UICommand

End Class
