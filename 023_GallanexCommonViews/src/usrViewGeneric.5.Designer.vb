Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenuGeneric As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenuACTContacts As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenuACTGroups As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenuACTActivity As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenuACTOpportunities As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenuColumns As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenuPanelUsersTeams As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenuPanelCustom1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenuPanelCustom2 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenuACTCompanies As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenuPanelGeneric As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenuPicklist As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenuCutPaste As DevExpress.XtraBars.PopupMenu
    Friend WithEvents uiBtnFontSmaller As System.Windows.Forms.Button
    Friend WithEvents uiBtnFont As System.Windows.Forms.Button
    Friend WithEvents uiBtnFontTaller As System.Windows.Forms.Button
    Friend WithEvents uiBtnFontShorter As System.Windows.Forms.Button
End Class
