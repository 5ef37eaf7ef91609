Partial Public Class frmWizard
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbSelectedParentFields As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbAvailParentFields As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbSelectedChild1FieldsGrouping As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbAvailChild1FieldsGrouping As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbSelectedChild1FieldsSorting As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbAvailChild1FieldsSorting As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbSelectedChild1Fields As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbAvailChild1Fields As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbSelectedChild3FieldsGrouping As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbAvailChild3FieldsGrouping As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbSelectedChild3FieldsSorting As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbAvailChild3FieldsSorting As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbSelectedChild3Fields As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbAvailChild3Fields As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbSelectedChild2FieldsGrouping As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbAvailChild2FieldsGrouping As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbSelectedChild2FieldsSorting As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbAvailChild2FieldsSorting As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbSelectedChild2Fields As Global.System.Windows.Forms.ListBox

    Friend WithEvents lbAvailChild2Fields As Global.System.Windows.Forms.ListBox

    Friend WithEvents cboScriptlanguage As Global.System.Windows.Forms.ComboBox

    Friend WithEvents Label38 As Global.System.Windows.Forms.Label

    Friend WithEvents Label39 As Global.System.Windows.Forms.Label

    Friend WithEvents Label40 As Global.System.Windows.Forms.Label

    Friend WithEvents Label41 As Global.System.Windows.Forms.Label

    Friend WithEvents lstChildrenSelected As Global.System.Windows.Forms.TreeView

    Friend WithEvents lstChildrenAvailable As Global.System.Windows.Forms.TreeView

    Friend WithEvents uibtnNewGroup As Global.Janus.Windows.EditControls.UIButton

    Friend WithEvents cboParentFilter1 As Global.System.Windows.Forms.ComboBox
End Class
