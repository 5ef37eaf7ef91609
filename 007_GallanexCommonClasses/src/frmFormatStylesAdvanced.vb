''' <summary>
''' Lets the user edit a Janus GridEX's format styles in a property grid. Assigning Grid stores the
''' grid and puts one of its style objects into each option button's Tag, then checks optRow. Every
''' option's CheckedChanged handler forwards to optRow_CheckedChanged, which shows the checked
''' button's tagged object in propertyGrid1, so property edits act on that object. Grid must be set
''' before the options are used; until then every Tag is Nothing.
''' </summary>
Public Class frmFormatStylesAdvanced

#Region " Members "
    Private m_Grid As Janus.Windows.GridEX.GridEX
#End Region

#Region " Properties "
    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return m_Grid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            m_Grid = Value
            ' Reading must follow the assignment because ReadGridProperties dereferences m_Grid,
            ' so a Nothing value raises a NullReferenceException here.
            ReadGridProperties()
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
        optTotalRowStyle.Tag = m_Grid.TotalRowFormatStyle
        ' Checking optRow raises its CheckedChanged event, which loads the row style into the
        ' property grid straight away.
        Me.optRow.Checked = True
    End Sub
#End Region

#Region " Event Handlers "
    Private Sub optRow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRow.CheckedChanged
        Dim rb As RadioButton = CType(sender, RadioButton)
        ' Within one radio group, switching options raises CheckedChanged on both the old and the
        ' new button. This test ignores the one being cleared, so the property grid ends up
        ' showing the new selection.
        If rb.Checked Then
            Me.propertyGrid1.SelectedObject = rb.Tag
        End If
    End Sub

    ''' <summary>
    ''' Each forwarder passes its own sender along. To add a style, tag one more option in
    ''' ReadGridProperties and add a matching one-line forwarder.
    ''' </summary>
    Private Sub optCardHeader_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCardHeader.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optCardCaption_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCardCaption.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optGroupByBoxInfo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGroupByBoxInfo.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optGroupByBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGroupByBox.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optSelectedRow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSelectedRow.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optAlternatingRow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAlternatingRow.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optHeader_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optHeader.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optGroupRow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGroupRow.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optControlStyle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optControlStyle.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

    Private Sub optTotalRowStyle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTotalRowStyle.CheckedChanged
        optRow_CheckedChanged(sender, e)
    End Sub

#End Region

    ''' <summary>
    ''' Wired to uiBtnOK; it only closes the form and writes nothing back to the grid.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.Close()
    End Sub
End Class
