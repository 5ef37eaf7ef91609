' A dialog that loads the price, cost, discount, quantity and total format strings, the product
' sort field and the contact-generation choice from a preferences dataset into its controls. It
' writes all eight values back to that same dataset when OK is clicked. The constructor does the
' loading, and btnOK_Click saves and closes.
Imports Act.Framework.CustomEntities
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Public Class frmDialogPrintv12Options
    Private Preferences As PreferencesDataSet
    Private HostFramework As Act.Framework.ActFramework
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByRef Preferences As PreferencesDataSet)
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.txtAdjPrice.Text = Preferences.GetValue("AdjPrice.FormatString")
        Me.txtTotal.Text = Preferences.GetValue("Total.FormatString")
        Me.txtPrice.Text = Preferences.GetValue("Price.FormatString")
        Me.txtDiscount.Text = Preferences.GetValue("Discount.FormatString")
        Me.txtCost.Text = Preferences.GetValue("Cost.FormatString")
        Me.txtQuantity.Text = Preferences.GetValue("Quantity.FormatString")

        ''Add the list of eligible columns, in alphabetical order.
        For Each FieldToAdd As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors
            ' Descriptors without a display name are skipped, because the list and the saved
            ' preference both identify fields only by display name.
            If FieldToAdd.DisplayName IsNot Nothing Then Me.cboFieldList.Items.Add(FieldToAdd.DisplayName)
        Next
        ' Setting Sorted after the items are added still sorts the items already in the list.
        cboFieldList.Sorted = True
        ' An empty preference means none was saved, so a default field is chosen. A saved name
        ' that is no longer in the list does not become the selection.
        If Preferences.GetValue("Product.SortOrderField") <> String.Empty Then
            Me.cboFieldList.SelectedItem = Preferences.GetValue("Product.SortOrderField")
        Else
            If Me.cboFieldList.Items.Contains("Item Number") Then
                Me.cboFieldList.SelectedItem = "Item Number"
            Else
                ' "Item #" is picked without checking the list. If it is absent too, no field is
                ' selected.
                Me.cboFieldList.SelectedItem = "Item #"
            End If
        End If


        If (Preferences.GetValue("Document.ContactGeneration") <> String.Empty) Then
            Me.cboDocumentOrderList.SelectedItem = Preferences.GetValue("Document.ContactGeneration")
        Else
            Me.cboDocumentOrderList.SelectedItem = "Use first contact in list"
        End If
    End Sub


    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Preferences.SetValue("AdjPrice.FormatString", Me.txtAdjPrice.Text)
        Preferences.SetValue("Total.FormatString", Me.txtTotal.Text)
        Preferences.SetValue("Price.FormatString", Me.txtPrice.Text)
        Preferences.SetValue("Discount.FormatString", Me.txtDiscount.Text)
        Preferences.SetValue("Cost.FormatString", Me.txtCost.Text)
        Preferences.SetValue("Quantity.FormatString", Me.txtQuantity.Text)
        ' The field is stored by display name, the same key the constructor uses to restore the
        ' selection.
        Preferences.SetValue("Product.SortOrderField", CStr(Me.cboFieldList.SelectedItem))
        Preferences.SetValue("Document.ContactGeneration", CStr(Me.cboDocumentOrderList.SelectedItem))
        Me.Close()

    End Sub


End Class
