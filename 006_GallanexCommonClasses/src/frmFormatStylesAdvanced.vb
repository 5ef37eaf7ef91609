' Lets the user pick one of a grid's format styles with a radio button and edit it in a property
' grid. Assigning Grid stores the grid and calls ReadGridProperties, which puts one style object
' from the grid into each option button's Tag and then checks the row option. Every option's
' CheckedChanged handler forwards to optRow_CheckedChanged, which loads the checked button's
' tagged object into propertyGrid1. The property grid therefore edits whatever object each Tag
' holds, so the Tags must be filled before any option is checked.
Imports Janus.Windows.GridEX

''' <summary>
''' Lets the user edit the format styles of a grid.
''' </summary>
Partial Public Class frmFormatStylesAdvanced

    Public Sub New()
        '
        ' The Me.InitializeComponent call is required for Windows Forms designer support.
        '
        Me.InitializeComponent()
    End Sub

#Region " Private variables or Constants "
    ''' <summary>
    ''' Only the Grid setter assigns this field, and ReadGridProperties reads from it.
    ''' </summary>
    Private m_Grid As Janus.Windows.GridEX.GridEX
#End Region

#Region " Public Properties "

    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return m_Grid
        End Get

        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            m_Grid = Value
            ' Style tags are refreshed on every assignment, so the assigned value must not be
            ' Nothing, because ReadGridProperties reads members of it straight away.
            Me.ReadGridProperties()
        End Set
    End Property

#End Region

#Region " Private Methods "

    Private Sub ReadGridProperties()
        Me.optAlternatingRow.Tag = m_Grid.AlternatingRowFormatStyle
        Me.optCardCaption.Tag = m_Grid.CardCaptionFormatStyle
        Me.optCardHeader.Tag = m_Grid.CardColumnHeaderFormatStyle
        Me.optGroupByBox.Tag = m_Grid.GroupByBoxFormatStyle
        Me.optGroupByBoxInfo.Tag = m_Grid.GroupByBoxInfoFormatStyle
        Me.optGroupRow.Tag = m_Grid.GroupRowFormatStyle
        Me.optHeader.Tag = m_Grid.HeaderFormatStyle
        Me.optRow.Tag = m_Grid.RowFormatStyle
        Me.optSelectedRow.Tag = m_Grid.SelectedFormatStyle
        Me.optControlStyle.Tag = m_Grid.ControlStyle
        Me.optTotalRowStyle.Tag = m_Grid.TotalRowFormatStyle
        ' Checking optRow raises its CheckedChanged, which shows the row style first. If optRow is
        ' already checked, no event is raised and the property grid keeps the object it already
        ' shows.
        Me.optRow.Checked = True
    End Sub

#End Region

    Private Sub optRow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRow.CheckedChanged
        Dim CurrentRadio As RadioButton = CType(sender, RadioButton)
        ' A change of option raises CheckedChanged twice, once for the button being cleared and
        ' once for the one being checked. This test lets only the checked button set
        ' SelectedObject.
        If CurrentRadio.Checked = True Then
            Me.propertyGrid1.SelectedObject = CurrentRadio.Tag
        End If
    End Sub

    ''' <summary>
    ''' Each option handler below passes its own sender on, so the shared handler reads the Tag of
    ''' the button that changed.
    ''' </summary>
    Private Sub optCardHeader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCardHeader.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optCardCaption_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCardCaption.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optGroupByBoxInfo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optGroupByBoxInfo.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optGroupByBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optGroupByBox.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optSelectedRow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSelectedRow.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optAlternatingRow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAlternatingRow.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optHeader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHeader.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optGroupRow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optGroupRow.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optControlStyle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optControlStyle.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optTotalRowStyle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTotalRowStyle.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Only closes the form. Nothing is applied or reverted here, because the property grid has
    ''' already edited the tagged objects directly.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.Close()
    End Sub

End Class
