' Lets the user edit six format strings and the product sort field held in a shared preferences
' dataset. The constructor copies the stored values into the controls and fills the sort list with
' opportunity product field names. The OK handler writes each control back under the same key and
' closes, so closing any other way leaves the preferences unchanged.
Imports Act.UI

Public Class frmDialogPrintv12Options

    Private Preferences As PreferencesDataSet
    Private HostFramework As Act.Framework.ActFramework

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByRef Preferences As PreferencesDataSet)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        Me.txtAdjPrice.Text = Preferences.GetValue("AdjPrice.FormatString")
        Me.txtTotal.Text = Preferences.GetValue("Total.FormatString")
        Me.txtPrice.Text = Preferences.GetValue("Price.FormatString")
        Me.txtDiscount.Text = Preferences.GetValue("Discount.FormatString")
        Me.txtCost.Text = Preferences.GetValue("Cost.FormatString")
        Me.txtQuantity.Text = Preferences.GetValue("Quantity.FormatString")

        Dim mtfds() As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Me.HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors

        ' Descriptors without a display name are left out, so only named fields can be chosen for
        ' sorting.
        For Each sfd As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In mtfds
            If sfd.DisplayName IsNot Nothing Then
                Me.cboFieldList.Items.Add(sfd.DisplayName)
            End If
        Next

        ' Sorting is switched on after the items are added, so the list is alphabetical before the
        ' saved field is selected.
        Me.cboFieldList.Sorted = True

        If Preferences.GetValue("Product.SortOrderField") <> String.Empty Then
            Me.cboFieldList.SelectedItem = Preferences.GetValue("Product.SortOrderField")
        Else
            ' When no sort field is saved, "Item Number" is preselected.
            Me.cboFieldList.SelectedItem = "Item Number"
        End If



    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Preferences.SetValue("AdjPrice.FormatString", Me.txtAdjPrice.Text)
        Preferences.SetValue("Total.FormatString", Me.txtTotal.Text)
        Preferences.SetValue("Price.FormatString", Me.txtPrice.Text)
        Preferences.SetValue("Discount.FormatString", Me.txtDiscount.Text)
        Preferences.SetValue("Cost.FormatString", Me.txtCost.Text)
        Preferences.SetValue("Quantity.FormatString", Me.txtQuantity.Text)
        ' This key is read back by the constructor to preselect the list.
        Preferences.SetValue("Product.SortOrderField", CStr(Me.cboFieldList.SelectedItem))

        Me.Close()

    End Sub

End Class
