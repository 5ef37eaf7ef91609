' A dialog for print options: the constructor shows stored format strings, the product sort field
' and the contact choice for documents, and OK writes them back to the shared preferences object
' under the same keys. Before it selects the stored sort field, the constructor fills the field
' list from the host framework's opportunity product field descriptors, so that the stored name
' can match an entry. Preferences change only in the OK handler.
Imports Gallanex.Common.Classes
Public Class frmDialogPrintv12Options

    Private Preferences As PreferencesDataSet
    Private HostFramework As Act.Framework.ActFramework

    Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByRef Preferences As PreferencesDataSet)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' store host framework for later.
        Me.HostFramework = HostFramework

        ' store preferences for later.
        Me.Preferences = Preferences

        ' display current preferences.
        Me.txtAdjPrice.Text = Preferences.GetValue("AdjPrice.FormatString")
        Me.txtTotal.Text = Preferences.GetValue("Total.FormatString")
        Me.txtPrice.Text = Preferences.GetValue("Price.FormatString")
        Me.txtDiscount.Text = Preferences.GetValue("Discount.FormatString")
        Me.txtCost.Text = Preferences.GetValue("Cost.FormatString")
        Me.txtQuantity.Text = Preferences.GetValue("Quantity.FormatString")

        ' Only descriptors that have a display name are listed, and these names become the choices
        ' for the product sort field.
        For Each FieldDescriptor In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors
            If Not FieldDescriptor.DisplayName Is Nothing Then
                Me.cboFieldList.Items.Add(FieldDescriptor.DisplayName)
            End If
        Next
        ' Setting Sorted after the loop puts the names already added into alphabetical order.
        Me.cboFieldList.Sorted = True

        ' An empty stored value means no sort field has been saved, so "Item Number" is chosen if
        ' the host has that field, and "Item #" otherwise.
        If Not Preferences.GetValue("Product.SortOrderField") = String.Empty Then
            ' select from preferences.
            Me.cboFieldList.SelectedItem = Preferences.GetValue("Product.SortOrderField")
        Else
            If Me.cboFieldList.Items.Contains("Item Number") Then
                Me.cboFieldList.SelectedItem = "Item Number"
            Else
                Me.cboFieldList.SelectedItem = "Item #"
            End If
        End If

        If Not Preferences.GetValue("Document.ContactGeneration") = String.Empty Then
            ' select from preferences.
            Me.cboDocumentOrderList.SelectedItem = Preferences.GetValue("Document.ContactGeneration")
        Else
            Me.cboDocumentOrderList.SelectedItem = "Use first contact in list"
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' store new preferences
        Preferences.SetValue("AdjPrice.FormatString", Me.txtAdjPrice.Text)
        Preferences.SetValue("Total.FormatString", Me.txtTotal.Text)
        Preferences.SetValue("Price.FormatString", Me.txtPrice.Text)
        Preferences.SetValue("Discount.FormatString", Me.txtDiscount.Text)
        Preferences.SetValue("Cost.FormatString", Me.txtCost.Text)
        Preferences.SetValue("Quantity.FormatString", Me.txtQuantity.Text)
        ' SelectedItem may be Nothing when nothing is selected, and it is passed on as it is.
        Preferences.SetValue("Product.SortOrderField", Me.cboFieldList.SelectedItem)
        Preferences.SetValue("Document.ContactGeneration", Me.cboDocumentOrderList.SelectedItem)

        ' close form.
        Close()

    End Sub

End Class
