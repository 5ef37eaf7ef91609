' A dialog form that collects an opportunity button's settings: a name, a process and stage, and
' an optional product with quantity, cost, price and discount. The constructor stores the target
' button and the framework, then fills the product and process lists from the framework. Choosing
' a process refills the stage list. Clicking OK writes the chosen text and image onto the button.
' Callers read the other choices through the read-only properties.
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls

Public Class wzdOpportunityButtons

#Region "Properties"
    Private EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Public IsCanceled As Boolean = False
    Private OppButton As ButtonOpportunityGallanex = Nothing
    Friend HostApplication As ActApplication
    Friend HostFramework As ActFramework
    Private Preferences As Preferences_Impact
    Public ReadOnly Property GetOpportunityName As String
        Get
            Return txtName.Text
        End Get
    End Property
    ''' <summary>
    ''' Joins the selected process and stage names with a colon, so process "Sales" and stage
    ''' "Closing" give "Sales:Closing". It throws if either list has no selection.
    ''' </summary>
    Public Function GetOpportunityStage() As String
        Try
            Return CType(Me.cboProcess.SelectedItem.Value, Process).Name & ":" & CType(Me.cboStage.SelectedItem.Value, Stage).Name
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public ReadOnly Property GetProductName As String
        Get
            ' Returns the name string, because PopulateDropDowns adds products to this list by
            ' name rather than as Product objects.
            Return Me.cboProducts.SelectedItem.Value
        End Get
    End Property
    Public ReadOnly Property GetProductQuantity As Decimal
        Get
            Return Me.numQuantity.Value
        End Get
    End Property


#Region "ProductProperties"
    Public ReadOnly Property GetProductCost As Decimal
        Get
            Return Me.numCost.Value
        End Get
    End Property
    Public ReadOnly Property GetProductPrice As Decimal
        Get
            Return Me.numPrice.Value
        End Get
    End Property
    Public ReadOnly Property GetProductDiscount As Decimal
        Get
            Return Me.numDiscount.Value
        End Get
    End Property
    ''' <summary>
    ''' Reports the checkbox as the lowercase text "true" or "false" rather than as a Boolean.
    ''' </summary>
    Public ReadOnly Property GetProductOpenEdit As String
        Get
            If chkOpenEdit.Checked = True Then
                Return "true"
            End If
            Return "false"
        End Get
    End Property
#End Region
#End Region

#Region "Constructor"
    Public Sub New(ByVal opportunitybutton As ButtonOpportunityGallanex, ByVal HostFramework As ActFramework)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The button is kept so ButtonOK_Click can write the chosen text and image onto it.
        Me.OppButton = opportunitybutton
        Me.HostFramework = HostFramework
        ' Add any initialization after the InitializeComponent() call.
        PopulateDropDowns()
    End Sub
#End Region

#Region "Methods"
    Private Sub PopulateDropDowns()
        Try
            For Each item As Product In Me.HostFramework.Products.GetProducts(Nothing)
                Me.cboProducts.Items.Add(item.Name.ToString)
            Next

            Me.cboProcess.Items.Clear()
            For Each Prc As Process In HostFramework.StageManager.Processes
                Me.cboProcess.Items.Add(Prc)
            Next
            cboProcess.DisplayMember = "Name"
            ' Selecting the first process raises cboProcess_SelectedIndexChanged, which fills the
            ' stage list.
            cboProcess.SelectedIndex = 0
        Catch ex As Exception
            LogError.Write(ex, "PopulateDropDowns")
        End Try
    End Sub
    Private Sub cboProcess_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProcess.SelectedIndexChanged
        Try
            ' Clearing first means switching process never mixes stages from two processes.
            Me.cboStage.Items.Clear()
            For Each ct As Act.Framework.Opportunities.Stage In Me.cboProcess.SelectedItem.Value
                Me.cboStage.Items.Add(ct)
            Next
            ' This defaults to the first stage, so GetOpportunityStage has a stage to read.
            If cboStage.SelectedIndex = -1 Then cboStage.SelectedIndex = 0
        Catch ex As Exception
            LogError.Write(ex, "cboProcess_SelectedIndexChanged")
        End Try
    End Sub
    Private Sub chkAddProduct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddProduct.CheckedChanged
        ' The product details and the product picker can be used only while Add Product is ticked.
        Me.pnlProductDescription.Enabled = Me.chkAddProduct.Checked
        Me.cboProducts.Enabled = Me.chkAddProduct.Checked

    End Sub
    Private Sub ButtonOK_Click(sender As System.Object, e As System.EventArgs) Handles ButtonOK.Click

        Try
            ' Empty button text is stored as "_blank" rather than as an empty string.
            OppButton.ButtonText = IIf(txtButtonText.Text = "", "_blank", txtButtonText.Text)
            OppButton.Image = uiBtnDesign.ImageOptions.Image
        Catch ex As Exception
            LogError.Write(ex, "ButtonOK_Click")
        End Try
    End Sub
    Private Sub ButtonOK_Click_1()

    End Sub
#End Region
End Class
