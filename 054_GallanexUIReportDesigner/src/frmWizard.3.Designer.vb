Partial Class frmWizard
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents uibtnRemoveGroup_child3 As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnAddSort_child3 As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents uibtnRemoveSort_child3 As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnMoveDown_child3 As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnAdd_child3 As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnMoveUp_child3 As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents uibtnRemove_child3 As Janus.Windows.EditControls.UIButton
    Friend WithEvents wizChild2 As System.Windows.Forms.Panel
    Friend WithEvents uibtnAddGroup_child2 As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents uibtnRemoveGroup_child2 As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnAddSort_child2 As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents uibtnRemoveSort_child2 As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnMoveDown_child2 As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnAdd_child2 As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnMoveUp_child2 As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents uibtnRemove_child2 As Janus.Windows.EditControls.UIButton
    Friend WithEvents wizFinished As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lblReportType As System.Windows.Forms.Label
    Friend WithEvents wizlAttributes As System.Windows.Forms.Panel
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtAuthor As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents txtReportName As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents chkSystemTables As System.Windows.Forms.CheckBox
    Friend WithEvents radOrientationLandscape As System.Windows.Forms.RadioButton
    Friend WithEvents radOrientationPotraint As System.Windows.Forms.RadioButton
    Friend WithEvents cboReportStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents panelOrientation As System.Windows.Forms.Panel
    Friend WithEvents picCheckedFlag As System.Windows.Forms.PictureBox
    Friend WithEvents lbSelectedParentFieldsGrouping As System.Windows.Forms.ListBox
    Friend WithEvents lbAvailParentFieldsGrouping As System.Windows.Forms.ListBox
    Friend WithEvents lbSelectedParentFieldsSorting As System.Windows.Forms.ListBox
    Friend WithEvents lbAvailParentFieldsSorting As System.Windows.Forms.ListBox

End Class
