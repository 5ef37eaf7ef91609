Partial Public Class frmGridExDesigner
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents cboGridlineStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Gridlines As System.Windows.Forms.Label
    Friend WithEvents UsrPanelUrlGallanex4 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboEnterKey As System.Windows.Forms.ComboBox
    Friend WithEvents UsrPanelUrlGallanex3 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents btnGridBaseFont As System.Windows.Forms.Button
    Friend WithEvents UiColorButton1 As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents UsrPanelUrlGallanex6 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents chkAllowRemoveColumns As System.Windows.Forms.CheckBox
    Friend WithEvents UiChkRepeatParentHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents UiChkShowChildHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents UiChkShowParentHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents UsrPanelUrlGallanex5 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboTotalRowPosition As System.Windows.Forms.ComboBox
    Friend WithEvents cboGroupTotals As System.Windows.Forms.ComboBox
    Friend WithEvents chkTotalRow As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlConditionRuleName As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents cboAutoSize As System.Windows.Forms.ComboBox
    Friend WithEvents cboScrollBars As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents chkAutoRefresh As System.Windows.Forms.CheckBox
    Friend WithEvents chkClearRefresh As System.Windows.Forms.CheckBox
    Friend WithEvents IntAutoRefreshMinutes As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents UsrPanelUrlGallanex12 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents chkAlternatingRows As System.Windows.Forms.CheckBox
    Friend WithEvents chkHyperLinkEditMode As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecordNavigator As System.Windows.Forms.CheckBox
    Friend WithEvents chkRowHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents uiBtnAdvanced As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiButton1 As Janus.Windows.EditControls.UIButton

    Private Property Preferences() As Classes.Preferences_Impact

    Private Property oDSSubItems() As DataSet
    Private Property oDSEntities() As DataSet

    Private Property IncludeCustomFields() As Boolean
    Private Property IncludeWebServices() As Boolean

    Friend ReadOnly Property EntityDisplayName() As String
        Get
            If Not EntityManager Is Nothing Then
                Return EntityManager.ManagedEntity.DisplayName
            Else
                Return _EntityName
            End If
        End Get
    End Property
    Public Property EntityName() As String
        Get
            If Not EntityManager Is Nothing Then
                Return EntityManager.ManagedEntity.Name
            Else
                Return _EntityName
            End If
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbAvail As Classes.CustomControls.ListBoxGallanex
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbVisible As Classes.CustomControls.ListBoxGallanex
    Friend WithEvents uiBtnAdd As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnRemove As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoveUp As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoveDown As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnEdit As Janus.Windows.EditControls.UIButton

End Class
