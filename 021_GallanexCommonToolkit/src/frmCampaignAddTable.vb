''' <summary>
''' A dialog whose two buttons close it and report the choice as DialogResult Yes (add table) or No
''' (cancel).
''' </summary>
Public Class frmCampaignAddTable

    Private Sub btnAddTable_Click(sender As System.Object, e As System.EventArgs) Handles btnAddTable.Click
        ' Setting DialogResult before closing lets a ShowDialog caller read the choice.
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

End Class
