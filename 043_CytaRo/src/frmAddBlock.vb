''' <summary>
''' A dialog for composing a merge block: a text body with field placeholders in it, optionally
''' guarded by a condition that a chosen field equals a typed value. Choosing an entity reloads
''' listBoxFields from MergeFields.GetMergeFields. Adding a field by button or double-click passes
''' through addFieldToBlock, which inserts a display tag at the caret of RichTextBoxBlock.
''' Confirming builds RealName and DisplayName, sets DialogResult to OK and closes, so a caller
''' reads those two properties once the dialog returns OK. Condition fields come from the collection
''' given to the constructor.
''' </summary>
Public Class frmAddBlock

    Private _RealName As String = String.Empty
    Private _DisplayName As String = String.Empty
    Private objCollection As ListBox.ObjectCollection
    Private ConnectString As String
    ''' <summary>
    ''' Stays empty until btnAddBlock_Click sets it to the braced, escaped block text with any
    ''' condition appended.
    ''' </summary>
    Property RealName() As String
        Get
            Return _RealName
        End Get
        Set(ByVal Value As String)
            _RealName = Value
        End Set
    End Property
    Property DisplayName() As String
        Get
            Return _DisplayName
        End Get
        Set(ByVal Value As String)
            _DisplayName = Value
        End Set
    End Property
    Private _EntityName As String
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property
    Public Sub New(ByVal objCollection As ListBox.ObjectCollection, ByVal Entityname As String, ByVal ConnectString As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.objCollection = objCollection
        Me.EntityName = Entityname
        Me.ConnectString = ConnectString
        Me.cboEntity.Enabled = True
        Me.cboEntity.Sorted = False
        ' The passed entity name becomes item 0 ahead of the four fixed names, even if it repeats
        ' one of them; cboEntity_SelectedIndexChanged depends on this order by index.
        Me.cboEntity.Items.Add(Entityname)
        Me.cboEntity.Items.Add("Contact")
        Me.cboEntity.Items.Add("Company")
        Me.cboEntity.Items.Add("Group")
        Me.cboEntity.Items.Add("Opportunity")
        ' Setting SelectedIndex raises SelectedIndexChanged, which fills listBoxFields for the
        ' first time.
        Me.cboEntity.SelectedIndex = 0
        Me.cboFields.DisplayMember = "Name"
        Me.cboFields.ValueMember = "Value"
        ' Each item must be an ObjectMergeField or the cast throws, and an empty collection makes
        ' the SelectedIndex of 0 below throw.
        For Each item As Objects.ObjectMergeField In objCollection
            Me.cboFields.Items.Add(item)
        Next
        Me.cboFields.SelectedIndex = 0

    End Sub
    Private Sub btnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddField.Click
        If Me.listBoxFields.SelectedItem Is Nothing Then Exit Sub
        ' The column name serves as both the real and the display name, and the field is never
        ' treated as a MY record.
        addFieldToBlock(False, CType(Me.listBoxFields.SelectedItem, Objects.ObjectMergeField).ColumnName, CType(Me.listBoxFields.SelectedItem, Objects.ObjectMergeField).ColumnName, CType(Me.listBoxFields.SelectedItem, Objects.ObjectMergeField).TableName)
    End Sub

    Public Sub addFieldToBlock(ByVal lMyRecord As Boolean, ByVal RealName As String, ByVal DisplayName As String, ByVal TableName As String)
        Try
            Dim objRealname, objDisplayName As Object
            objRealname = Nothing
            objDisplayName = Nothing

            ' Examples: a MY record with display "Email" gives "<MY:Email>"; table "TBL_CONTACT"
            ' with "Email" gives "<<TBL_CONTACT.Email>>", keeping the full prefix.
            If lMyRecord Then
                objRealname = "[ACTFIELD]MY:" & TableName.ToUpper & "." & RealName.ToUpper
                objDisplayName = "<MY:" & DisplayName & ">"
            ElseIf TableName.ToUpper.StartsWith("TBL_CONTACT") Or TableName.ToUpper.StartsWith("TBL_COMPANY") Or TableName.ToUpper.StartsWith("TBL_GROUP") Or TableName.ToUpper.StartsWith("TBL_OPPORTUNITY") Then
                objDisplayName = "<<" & TableName.ToUpper & "." & DisplayName & ">>"
                objRealname = "[ACTFIELD]" & TableName.ToUpper & "." & RealName.ToUpper
            Else
                ' Replace is case-sensitive and runs before ToUpper, so "TBL_ORDERS" with "Total"
                ' gives "<<ORDERS.Total>>" while "tbl_orders" keeps its prefix as
                ' "<<TBL_ORDERS.Total>>".
                objDisplayName = "<<" & TableName.Replace("TBL_", "").ToUpper & "." & DisplayName & ">>"
                objRealname = "[ACTFIELD]" & TableName.Replace("TBL_", "").ToUpper & "." & RealName.ToUpper
            End If

            ' Overwrites any selected text, or inserts at the caret; only the display tag enters
            ' the block text.
            Me.RichTextBoxBlock.SelectedText = objDisplayName.ToString

            Me.RichTextBoxBlock.Focus()
            ' Add Block becomes usable once at least one field has been inserted.
            btnAddBlock.Enabled = True

        Catch ex As Exception
            LogError.Write(ex, "addFieldToBlock")
        End Try
    End Sub

    Private Sub listBoxFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listBoxFields.DoubleClick
        If Me.listBoxFields.SelectedItem Is Nothing Then Exit Sub
        addFieldToBlock(False, CType(Me.listBoxFields.SelectedItem, Objects.ObjectMergeField).ColumnName, CType(Me.listBoxFields.SelectedItem, Objects.ObjectMergeField).ColumnName, CType(Me.listBoxFields.SelectedItem, Objects.ObjectMergeField).TableName)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub chkMegerCondition_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMegerCondition.CheckedChanged
        ' Condition controls are usable only while the checkbox is ticked, matching the check in
        ' btnAddBlock_Click.
        Me.cboFields.Enabled = Me.chkMegerCondition.Checked
        Me.lblEquals.Enabled = Me.chkMegerCondition.Checked
        Me.txtMergeCondition.Enabled = Me.chkMegerCondition.Checked
    End Sub

    Private Sub btnAddBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddBlock.Click
        Try
            Me.RealName = "{" & Me.RichTextBoxBlock.Text & "}"
            If Me.chkMegerCondition.Checked Then
                ' With no condition field selected, CType yields Nothing and ColumnName throws;
                ' the error is logged and the dialog stays open without a result.
                Me.RealName = Me.RealName & "(" & CType(Me.cboFields.SelectedItem, Objects.ObjectMergeField).ColumnName & "=" & Me.txtMergeCondition.Text & ")"
            End If
            ' Line feeds and spaces become character references, for example "{A B" & vbLf & "}"
            ' becomes "{A&#32;B&#010;}". A condition value like "Buyer" appears as
            ' "(Category=Buyer)" before this step.
            Me.RealName = Me.RealName.Replace(ChrW(10), "&#010;").Replace(ChrW(32), "&#32;")
            ' With TextBox1 "Buyers" and condition "Buyer" this gives "<<Buyers (Buyer) >>", or
            ' "<<Buyers>>" when unticked; unlike RealName it is not escaped.
            Me.DisplayName = "<<" & Me.TextBox1.Text & IIf(chkMegerCondition.Checked, " (" & Me.txtMergeCondition.Text & ") ", "") & ">>"
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "btnAddBlock_Click")
        End Try
    End Sub

    Private Sub cboEntity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEntity.SelectedIndexChanged
        ' Unbinding first clears the old list before the new source is assigned.
        Me.listBoxFields.DataSource = Nothing
        Select Case Me.cboEntity.SelectedIndex
            ' Index 0 loads fields for the entity name given to the constructor, read back from
            ' the item text.
            Case 0
                Me.listBoxFields.DataSource = MergeFields.GetMergeFields(Me.cboEntity.SelectedItem.ToString, False, False, ConnectString)
            Case 1
                Me.listBoxFields.DataSource = MergeFields.GetMergeFields("Contact", False, False, ConnectString)
            Case 2
                Me.listBoxFields.DataSource = MergeFields.GetMergeFields("Company", False, False, ConnectString)
            Case 3
                Me.listBoxFields.DataSource = MergeFields.GetMergeFields("Group", False, False, ConnectString)
            Case 4
                Me.listBoxFields.DataSource = MergeFields.GetMergeFields("Opportunity", False, False, ConnectString)
        End Select

        ' Name and Value of each bound field drive what the list shows and returns.
        Me.listBoxFields.DisplayMember = "Name"
        Me.listBoxFields.ValueMember = "Value"
    End Sub


End Class
