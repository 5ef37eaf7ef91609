''' <summary>
''' Written from its caller (frmActEntityEditGallanex hides the bar's layout drop-down): the bar's other
''' ACTShow* switches are in usrPanelNavBarV2.vb; no folder holds this one.
''' </summary>
Partial Public Class usrPanelNavBarV2

    Private _ACTShowLayoutDropDown As Boolean = True

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Show/Hide the [Layout] drop-down")> _
    Public Property ACTShowLayoutDropDown() As Boolean
        Get
            Return Me._ACTShowLayoutDropDown
        End Get
        Set(ByVal value As Boolean)
            Me._ACTShowLayoutDropDown = value
            If value = True Then
                Me.mnuLayoutDropDown.Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.mnuLayoutDropDown.Visible = Janus.Windows.UI.InheritableBoolean.[False]
            End If
        End Set
    End Property

End Class
