<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntityDefine
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PanelGallanex4 As System.Windows.Forms.Panel
    Friend WithEvents PanelGallanex1 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnClose As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pnl1FieldName As System.Windows.Forms.Panel
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents uicboCustomTables As System.Windows.Forms.ComboBox
    Friend WithEvents lblTopDescription As System.Windows.Forms.Label
    Friend WithEvents lblEntityDropDown As System.Windows.Forms.Label
    Friend WithEvents PanelGallanex3 As System.Windows.Forms.Panel
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents llCreateNewField As System.Windows.Forms.LinkLabel
    Friend WithEvents llFieldSecurity As System.Windows.Forms.LinkLabel
    Friend WithEvents llDeleteField As System.Windows.Forms.LinkLabel
    Friend WithEvents llEditField As System.Windows.Forms.LinkLabel
    Friend WithEvents uibtnSave As System.Windows.Forms.Button
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuCustomizeColumns As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuCustomizeColumns1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents txtDisplayName As System.Windows.Forms.TextBox
    Friend WithEvents lblAttachedto As System.Windows.Forms.Label
    Friend WithEvents lblSave As System.Windows.Forms.Label
    Friend WithEvents mnuFieldNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFieldEdit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDeleteField As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFieldSecurity As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFieldNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFieldEdit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFieldDelete1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFieldSecurity1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents chklstParentEntity As System.Windows.Forms.CheckedListBox
    Friend WithEvents pnlCustomTable As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents llDeleteTable As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents llTemplateWizard As System.Windows.Forms.LinkLabel
    Friend WithEvents llTableWizard As System.Windows.Forms.LinkLabel
    Friend WithEvents llCreateNewTable As System.Windows.Forms.LinkLabel
    Friend WithEvents llInterfaceOptions As System.Windows.Forms.LinkLabel
    Friend WithEvents llTableExport As System.Windows.Forms.LinkLabel
    Friend WithEvents llTableImport As System.Windows.Forms.LinkLabel
    Friend WithEvents chklstDisplayIn As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblDisplayIn As System.Windows.Forms.Label
    Friend WithEvents llImportLayout As System.Windows.Forms.LinkLabel
    Friend WithEvents llExportLayout As System.Windows.Forms.LinkLabel
    Friend WithEvents pnl2Welcome As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents uiBtnFirstTemplate As System.Windows.Forms.Button
    Friend WithEvents uiBtnFirstTable As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents llWhatIs As System.Windows.Forms.LinkLabel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents uiBtnFirstBlank As System.Windows.Forms.Button
    Friend WithEvents llWhatIsCustomView As System.Windows.Forms.LinkLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents uiBtnFirstImport As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PanelGallanex2 As System.Windows.Forms.Panel
    Friend WithEvents pnl3NoAccess As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblReason As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlTableWizards As usrPanelUrlGallanex
    Friend WithEvents pnlFieldOption As usrPanelUrlGallanex
    Friend WithEvents panelMathFormulas As usrPanelUrlGallanex
    Friend WithEvents pnlTableOption As usrPanelUrlGallanex
    Friend WithEvents panelLayouts As usrPanelUrlGallanex
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents UiContextMenu2 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuFieldNew2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFieldEdit2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFieldDelete2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFieldSecurity2 As Janus.Windows.UI.CommandBars.UICommand
End Class
