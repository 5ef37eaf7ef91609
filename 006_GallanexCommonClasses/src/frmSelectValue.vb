' Dialog that asks the user for one value, chosen by the type string passed to the constructor: a
' product name, an opportunity name, an opportunity stage, or a product with quantity, cost,
' price, discount and edit fields. The constructor shows only the controls for that type and fills
' the lists from the host framework. OK sets the dialog result, and the caller then reads the
' answer through the matching getter. For stages, choosing a process refills the stage list.
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Classes.CustomControls
Imports System.ComponentModel

Public Class frmSelectValue
    Private ValueType As String
#Region "Getters"
    Public ReadOnly Property GetOpportunityName() As String
        Get
            Return CStr(Me.TextBox1.Text)
        End Get
    End Property
    Public Function GetOpportunityStage() As String
        Try
            ' Builds "Process:Stage" from the two selected items. If either list has no selection,
            ' reading Name on Nothing throws, and the exception is passed on to the caller.
            Return CStr(CType(Me.cboProcess.SelectedItem, Process).Name & ":" & CType(Me.cboStage.SelectedItem, Stage).Name)
        Catch Ex As Exception
            Throw (Ex)
        End Try
    End Function
    Public ReadOnly Property GetProductName() As String
        Get
            Return CStr(Me.ComboBox1.SelectedItem)
        End Get
    End Property
    Public ReadOnly Property GetProductQuantity() As Decimal
        Get
            Return Me.numQuantity.Value
        End Get
    End Property
    Public ReadOnly Property GetProductCost() As Decimal
        Get
            Return CDec(Me.numCost.Value)
        End Get
    End Property
    Public ReadOnly Property GetProductPrice() As Decimal
        Get
            Return CDec(Me.numPrice.Value)
        End Get
    End Property
    Public ReadOnly Property GetProductDiscount() As Decimal
        Get
            Return CDec(Me.numDiscount.Value)
        End Get
    End Property
    ''' <summary>
    ''' Gives the checkbox state as the text "true" or "false", not as a Boolean.
    ''' </summary>
    Public ReadOnly Property GetProductOpenEdit() As String
        Get
            If chkOpenEdit.Checked Then
                Return "true"
            Else
                Return "false"
            End If
        End Get
    End Property
#End Region
    Public Sub New(ByVal HostFramework As ActFramework, ByVal type As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Text = "Select " & type
        Me.lblText.Text = "Select the " & type
        ' Both the stored type and each Case label are upper-cased, so matching ignores case. For
        ' example, "Opportunity Stage" becomes "OPPORTUNITY STAGE". A type that matches no Case
        ' shows no input control and keeps the 500x200 size.
        Me.ValueType = type.ToUpper
        Me.Size = New Size(500, 200)

        Select Case Me.ValueType
            Case "PRODUCTNAME"
                Me.ComboBox1.Visible = True
                For Each aProduct As Product In CType(HostFramework.Products.GetProducts(Nothing), Act.Shared.Collections.DataList)
                    Me.ComboBox1.Items.Add(aProduct.Name.ToString)
                Next
            Case "Opportunity Name".ToUpper
                Me.TextBox1.Visible = True
            Case "Opportunity Stage".ToUpper
                Me.cboStage.Visible = True
                Me.cboProcess.Visible = True
                Me.cboProcess.Items.Clear()
                Me.cboProcess.Items.AddRange(HostFramework.StageManager.Processes)
                Me.cboProcess.DisplayMember = "Name"
                ' Selecting index 0 raises cboProcess_SelectedIndexChanged, which fills the stage
                ' list. This needs at least one process to exist.
                Me.cboProcess.SelectedIndex = 0
            Case "ProductDescription".ToUpper
                Me.ComboBox1.Visible = True
                For Each aProduct As Product In CType(HostFramework.Products.GetProducts(Nothing), Act.Shared.Collections.DataList)
                    Me.ComboBox1.Items.Add(aProduct.Name.ToString)
                Next
                pnlProductDescription.Visible = True
                Me.Size = New Size(500, 300)
        End Select
        Try
            ' Sorting is turned on after the items are added, so index 0 is the first name in
            ' alphabetical order. This runs for every type, even when ComboBox1 is empty and
            ' hidden.
            Me.ComboBox1.Sorted = True
            If Me.ComboBox1.Items.Count > 0 Then Me.ComboBox1.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' Setting DialogResult lets ShowDialog return OK, which tells the caller the getters hold
        ' a confirmed choice.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cboProcess_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProcess.SelectedIndexChanged
        Try
            ' The list is cleared first so stages from the previously chosen process do not
            ' remain.
            Me.cboStage.Items.Clear()
            ' The selected Process is enumerated as its stages. The first stage, if any, is then
            ' selected.
            For Each aStage As Stage In CType(Me.cboProcess.SelectedItem, IEnumerable)
                Me.cboStage.Items.Add(aStage)
            Next
            If Me.cboStage.SelectedIndex = -1 AndAlso Me.cboStage.Items.Count > 0 Then Me.cboStage.SelectedIndex = 0
        Catch Ex As Exception
            Throw (Ex)
        End Try
    End Sub
End Class
