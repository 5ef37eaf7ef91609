' The designer half of frmGridExDesigner (016), which no folder holds: the controls its code uses,
' created, named and laid out plainly. Columns page: the record selectors, the available and
' visible column lists with their buttons; Grid page: the grid's options; Save and Cancel below.
Partial Public Class frmGridExDesigner

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.UiTab1 = New Janus.Windows.UI.Tab.UITab()
        Me.TabListView = New Janus.Windows.UI.Tab.UITabPage()
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage()
        Me.pnlSelectors = New System.Windows.Forms.Panel()
        Me.pnlLists = New System.Windows.Forms.Panel()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.chkShowContact = New System.Windows.Forms.CheckBox()
        Me.chkShowCompany = New System.Windows.Forms.CheckBox()
        Me.chkShowGroup = New System.Windows.Forms.CheckBox()
        Me.chkShowOpportunity = New System.Windows.Forms.CheckBox()
        Me.chkShowParent = New System.Windows.Forms.CheckBox()
        Me.chkShowChild = New System.Windows.Forms.CheckBox()
        Me.UiCboDisplayParent = New Janus.Windows.EditControls.UIComboBox()
        Me.UiCboDisplayChildren = New Janus.Windows.EditControls.UIComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbAvail = New Gallanex.Common.Classes.CustomControls.ListBoxGallanex()
        Me.lbVisible = New Gallanex.Common.Classes.CustomControls.ListBoxGallanex()
        Me.uiBtnAdd = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnRemove = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnMoveUp = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnMoveDown = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnEdit = New Janus.Windows.EditControls.UIButton()
        Me.UiBtnColumnNew = New Janus.Windows.EditControls.UIButton()
        Me.chkShowSystemFields = New System.Windows.Forms.CheckBox()
        Me.chkShowTableNames = New System.Windows.Forms.CheckBox()
        Me.lblSpeedWarning = New System.Windows.Forms.Label()
        Me.chkRowHeaders = New System.Windows.Forms.CheckBox()
        Me.chkAlternatingRows = New System.Windows.Forms.CheckBox()
        Me.chkRecordNavigator = New System.Windows.Forms.CheckBox()
        Me.UiChkShowParentHeaders = New System.Windows.Forms.CheckBox()
        Me.UiChkShowChildHeaders = New System.Windows.Forms.CheckBox()
        Me.UiChkRepeatParentHeaders = New System.Windows.Forms.CheckBox()
        Me.chkAllowRemoveColumns = New System.Windows.Forms.CheckBox()
        Me.chkHyperLinkEditMode = New System.Windows.Forms.CheckBox()
        Me.chkTotalRow = New System.Windows.Forms.CheckBox()
        Me.chkShowHeader = New System.Windows.Forms.CheckBox()
        Me.chkShowGridEx = New System.Windows.Forms.CheckBox()
        Me.chkShowChart = New System.Windows.Forms.CheckBox()
        Me.chkShowPivot = New System.Windows.Forms.CheckBox()
        Me.chkClearRefresh = New System.Windows.Forms.CheckBox()
        Me.chkAutoRefresh = New System.Windows.Forms.CheckBox()
        Me.IntAutoRefreshMinutes = New Janus.Windows.GridEX.EditControls.IntegerUpDown()
        Me.Gridlines = New System.Windows.Forms.Label()
        Me.cboGridlines = New System.Windows.Forms.ComboBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.cboGridlineStyle = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboEnterKey = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboTotalRowPosition = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboGroupTotals = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboAutoSize = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboScrollBars = New System.Windows.Forms.ComboBox()
        Me.UiColorButton1 = New Janus.Windows.EditControls.UIColorButton()
        Me.btnGridBaseFont = New System.Windows.Forms.Button()
        Me.uiBtnAdvanced = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.UiBtnColumnSets = New Janus.Windows.EditControls.UIButton()
        Me.UiTab1.SuspendLayout()
        Me.SuspendLayout()

        ' Columns page: selectors on top, the two lists below
        Place(Me.pnlSelectors, Me.chkShowContact, "chkShowContact", "Contact", 8, 4, 100)
        Place(Me.pnlSelectors, Me.chkShowCompany, "chkShowCompany", "Company", 112, 4, 100)
        Place(Me.pnlSelectors, Me.chkShowGroup, "chkShowGroup", "Group", 216, 4, 100)
        Place(Me.pnlSelectors, Me.chkShowOpportunity, "chkShowOpportunity", "Opportunity", 320, 4, 110)
        Place(Me.pnlSelectors, Me.chkShowParent, "chkShowParent", "Parent", 8, 30, 100)
        Place(Me.pnlSelectors, Me.UiCboDisplayParent, "UiCboDisplayParent", "", 112, 28, 220)
        Place(Me.pnlSelectors, Me.chkShowChild, "chkShowChild", "Child", 8, 56, 100)
        Place(Me.pnlSelectors, Me.UiCboDisplayChildren, "UiCboDisplayChildren", "", 112, 54, 220)
        Me.pnlSelectors.Name = "pnlSelectors"
        Me.pnlSelectors.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSelectors.Height = 82

        Place(Me.pnlLists, Me.Label1, "Label1", "Available columns", 8, 4, 240)
        Place(Me.pnlLists, Me.lbAvail, "lbAvail", "", 8, 24, 240)
        Me.lbAvail.Height = 280
        Place(Me.pnlLists, Me.uiBtnAdd, "uiBtnAdd", ">", 256, 60, 60)
        Place(Me.pnlLists, Me.uiBtnRemove, "uiBtnRemove", "<", 256, 92, 60)
        Place(Me.pnlLists, Me.uiBtnMoveUp, "uiBtnMoveUp", "Up", 256, 140, 60)
        Place(Me.pnlLists, Me.uiBtnMoveDown, "uiBtnMoveDown", "Down", 256, 172, 60)
        Place(Me.pnlLists, Me.Label2, "Label2", "Visible columns", 324, 4, 240)
        Place(Me.pnlLists, Me.lbVisible, "lbVisible", "", 324, 24, 240)
        Me.lbVisible.Height = 280
        Place(Me.pnlLists, Me.chkShowSystemFields, "chkShowSystemFields", "Show system fields", 8, 312, 150)
        Place(Me.pnlLists, Me.chkShowTableNames, "chkShowTableNames", "Show table names", 8, 336, 150)
        Place(Me.pnlLists, Me.uiBtnEdit, "uiBtnEdit", "Edit column : ", 324, 310, 240)
        Place(Me.pnlLists, Me.UiBtnColumnNew, "UiBtnColumnNew", "New column", 324, 340, 240)
        Place(Me.pnlLists, Me.lblSpeedWarning, "lblSpeedWarning", "Columns of more than two tables are shown: the list may load slowly.", 8, 370, 556)
        Me.pnlLists.Name = "pnlLists"
        Me.pnlLists.Dock = System.Windows.Forms.DockStyle.Fill

        Me.TabListView.Name = "TabListView"
        Me.TabListView.Text = "Columns"
        Me.TabListView.Controls.Add(Me.pnlLists)
        Me.TabListView.Controls.Add(Me.pnlSelectors)

        ' Grid page: the grid's options
        Place(Me.UiTabPage1, Me.chkRowHeaders, "chkRowHeaders", "Row headers", 8, 8, 200)
        Place(Me.UiTabPage1, Me.chkAlternatingRows, "chkAlternatingRows", "Alternating row colors", 8, 32, 200)
        Place(Me.UiTabPage1, Me.chkRecordNavigator, "chkRecordNavigator", "Record navigator", 8, 56, 200)
        Place(Me.UiTabPage1, Me.UiChkShowParentHeaders, "UiChkShowParentHeaders", "Column headers", 8, 80, 200)
        Place(Me.UiTabPage1, Me.UiChkShowChildHeaders, "UiChkShowChildHeaders", "Child table headers", 8, 104, 200)
        Place(Me.UiTabPage1, Me.UiChkRepeatParentHeaders, "UiChkRepeatParentHeaders", "Repeat headers", 8, 128, 200)
        Place(Me.UiTabPage1, Me.chkAllowRemoveColumns, "chkAllowRemoveColumns", "Allow removing columns", 8, 152, 200)
        Place(Me.UiTabPage1, Me.chkHyperLinkEditMode, "chkHyperLinkEditMode", "Edit hyperlinks", 8, 176, 200)
        Place(Me.UiTabPage1, Me.chkTotalRow, "chkTotalRow", "Total row", 8, 200, 200)
        Place(Me.UiTabPage1, Me.chkShowHeader, "chkShowHeader", "Group-by header", 8, 224, 200)
        Place(Me.UiTabPage1, Me.chkShowGridEx, "chkShowGridEx", "Show list", 8, 248, 200)
        Place(Me.UiTabPage1, Me.chkShowChart, "chkShowChart", "Show chart", 8, 272, 200)
        Place(Me.UiTabPage1, Me.chkShowPivot, "chkShowPivot", "Show pivot", 8, 296, 200)
        Place(Me.UiTabPage1, Me.chkClearRefresh, "chkClearRefresh", "Clear the list before refresh", 8, 320, 200)
        Place(Me.UiTabPage1, Me.chkAutoRefresh, "chkAutoRefresh", "Auto refresh (minutes)", 8, 344, 160)
        Place(Me.UiTabPage1, Me.IntAutoRefreshMinutes, "IntAutoRefreshMinutes", "", 172, 344, 60)

        Place(Me.UiTabPage1, Me.Gridlines, "Gridlines", "Grid lines", 260, 10, 110)
        Place(Me.UiTabPage1, Me.cboGridlines, "cboGridlines", "", 376, 8, 180)
        Place(Me.UiTabPage1, Me.label5, "label5", "Grid line style", 260, 38, 110)
        Place(Me.UiTabPage1, Me.cboGridlineStyle, "cboGridlineStyle", "", 376, 36, 180)
        Place(Me.UiTabPage1, Me.Label4, "Label4", "Enter key", 260, 66, 110)
        Place(Me.UiTabPage1, Me.cboEnterKey, "cboEnterKey", "", 376, 64, 180)
        Place(Me.UiTabPage1, Me.Label6, "Label6", "Total row position", 260, 94, 110)
        Place(Me.UiTabPage1, Me.cboTotalRowPosition, "cboTotalRowPosition", "", 376, 92, 180)
        Place(Me.UiTabPage1, Me.Label7, "Label7", "Group totals", 260, 122, 110)
        Place(Me.UiTabPage1, Me.cboGroupTotals, "cboGroupTotals", "", 376, 120, 180)
        Me.cboGroupTotals.Items.AddRange(New Object() {"Yes", "No", "Only expanded"})
        Place(Me.UiTabPage1, Me.Label9, "Label9", "Fit columns", 260, 150, 110)
        Place(Me.UiTabPage1, Me.cboAutoSize, "cboAutoSize", "", 376, 148, 180)
        Me.cboAutoSize.Items.AddRange(New Object() {"Yes - horizontal scroll OFF", "No - horizontal scroll ON"})
        Place(Me.UiTabPage1, Me.Label10, "Label10", "Scroll bars", 260, 178, 110)
        Place(Me.UiTabPage1, Me.cboScrollBars, "cboScrollBars", "", 376, 176, 180)
        For Each combo As System.Windows.Forms.ComboBox In New System.Windows.Forms.ComboBox() {Me.cboGridlines, Me.cboGridlineStyle, Me.cboEnterKey, Me.cboTotalRowPosition, Me.cboGroupTotals, Me.cboAutoSize, Me.cboScrollBars}
            combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Next
        Place(Me.UiTabPage1, Me.UiColorButton1, "UiColorButton1", "Row color", 260, 212, 140)
        Place(Me.UiTabPage1, Me.btnGridBaseFont, "btnGridBaseFont", "Font...", 260, 244, 140)
        Place(Me.UiTabPage1, Me.uiBtnAdvanced, "uiBtnAdvanced", "Advanced styles...", 260, 276, 140)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Text = "Grid"

        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.TabListView, Me.UiTabPage1})

        ' Save, Cancel and Close below the pages
        Place(Me.pnlButtons, Me.uiBtnSave, "uiBtnSave", "Save", 8, 8, 90)
        Place(Me.pnlButtons, Me.uiBtnCancel, "uiBtnCancel", "Cancel", 104, 8, 90)
        Place(Me.pnlButtons, Me.UiBtnColumnSets, "UiBtnColumnSets", "Close", 200, 8, 90)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Height = 40

        Me.ClientSize = New System.Drawing.Size(600, 480)
        Me.Controls.Add(Me.UiTab1)
        Me.Controls.Add(Me.pnlButtons)
        Me.Name = "frmGridExDesigner"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.UiTab1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Private Shared Sub Place(ByVal parent As System.Windows.Forms.Control, ByVal control As System.Windows.Forms.Control, ByVal name As String, ByVal text As String, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer)
        control.Name = name
        control.Text = text
        control.Location = New System.Drawing.Point(x, y)
        control.Width = width
        parent.Controls.Add(control)
    End Sub

End Class
