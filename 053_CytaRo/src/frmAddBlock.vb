''' <summary>
''' A dialog for building a block of merge fields: the constructor loads the caller's merge-field
''' objects into both the list box and the condition combo box. Double-clicking a field or pressing
''' the add-field button inserts a placeholder for it at the caret in the rich text box and enables
''' the add-block button. The add-block button packs the typed block, and an optional column=value
''' condition, into RealName, builds DisplayName from the text box, and takes TableName from the
''' list box selection. It then closes with OK, so the caller reads the three properties after the
''' dialog returns.
''' </summary>
Public Class frmAddBlock
    Public Property RealName As String = String.Empty
    Public Property DisplayName As String = String.Empty
    Public Property TableName As String = String.Empty

    Public Sub New(objCollection As ListBox.ObjectCollection)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        listBoxFields.DisplayMember = "Name"
        listBoxFields.ValueMember = "Value"
        listBoxFields.Items.AddRange(objCollection)

        cboFields.DisplayMember = "Name"
        cboFields.ValueMember = "Value"

        ' Each item is cast to ObjectMergeField, so a collection holding any other type throws
        ' here.
        For Each item As Objects.ObjectMergeField In objCollection
            cboFields.Items.Add(item)
        Next

    End Sub

    Private Sub btnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddField.Click
        If listBoxFields.SelectedItem IsNot Nothing Then
            addFieldToBlock(False, _
                   CType(listBoxFields.SelectedItem, Objects.ObjectMergeField).ColumnName _
                 , CType(listBoxFields.SelectedItem, Objects.ObjectMergeField).ColumnName _
                 , CType(listBoxFields.SelectedItem, Objects.ObjectMergeField).TableName)
        End If
    End Sub
    Public Sub addFieldToBlock(lMyRecord As Boolean, RealName As String, DisplayName As String, TableName As String)
        Try
            ' A missing or empty table name becomes an empty string, and a "dbo." prefix is
            ' dropped in any case, e.g. "dbo.Orders" becomes "Orders".
            If TableName Is Nothing Or TableName = String.Empty Then
                TableName = String.Empty
            Else
                If TableName.ToUpper.StartsWith("DBO.") Then
                    TableName = TableName.Substring(4)
                End If
            End If

            Dim FieldCode As Object = Nothing
            Dim FieldName As Object = Nothing


            If lMyRecord Then
                FieldCode = "[ACTFIELD]MY:" & TableName.ToUpper & "." & RealName.ToUpper
                FieldName = "<MY:" & DisplayName & ">"
            Else
                Dim lCustTable As Boolean = False

                ' The length test guarantees at least 12 characters before Substring, so
                ' "CUST_CONTACT_EXT" is treated as a contact table while "CUST" is skipped safely.
                If TableName.ToUpper.Length > 11 Then
                    If TableName.ToUpper.Substring(0, 12) = "CUST_CONTACT" Then
                        lCustTable = True
                    End If
                End If

                ' Contact tables and the opportunity line item get a bare placeholder, while any
                ' other table is qualified, e.g. table "orders" with field "Total" gives
                ' "<<ORDERS.Total>>".
                If TableName.ToUpper = "TBL_CONTACT" Or lCustTable = True Then
                    FieldName = "<<" & DisplayName & ">>"
                ElseIf TableName.ToUpper = "OBJ:OpportunityLineItem".ToUpper Then
                    FieldName = "<<" & DisplayName & ">>"
                Else
                    FieldName = "<<" & TableName.ToUpper & "." & DisplayName & ">>"
                End If

                FieldCode = "[ACTFIELD]" & TableName.ToUpper & "." & RealName.ToUpper
            End If


            ' The placeholder replaces any selected text at the caret, and the add-block button is
            ' enabled once at least one field has been inserted.
            Me.RichTextBoxBlock.SelectedText = FieldName.ToString
            Me.RichTextBoxBlock.Focus()
            Me.btnAddBlock.Enabled = True
        Catch ex As Exception
            ' Exceptions are logged and not rethrown, so the block is left unchanged.
            LogError.Write(ex, "addFieldToBlock")
        End Try

    End Sub

    Private Sub listBoxFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listBoxFields.DoubleClick
        If listBoxFields.SelectedItem IsNot Nothing Then
            addFieldToBlock(False, _
                   CType(listBoxFields.SelectedItem, Objects.ObjectMergeField).ColumnName _
                 , CType(listBoxFields.SelectedItem, Objects.ObjectMergeField).ColumnName _
                 , CType(listBoxFields.SelectedItem, Objects.ObjectMergeField).TableName)
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub chkMegerCondition_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMegerCondition.CheckedChanged
        Me.cboFields.Enabled = chkMegerCondition.Checked
        Me.lblEquals.Enabled = chkMegerCondition.Checked
        Me.txtMergeCondition.Enabled = chkMegerCondition.Checked
    End Sub

    Private Sub btnAddBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddBlock.Click
        Try
            ' The table is read from whatever the list box holds selected at this click; with
            ' nothing selected the cast yields Nothing, and the resulting exception is logged
            ' while the dialog stays open.
            TableName = CType(Me.listBoxFields.SelectedItem, Objects.ObjectMergeField).TableName
            RealName = "{" & Me.RichTextBoxBlock.Text & "}"
            If chkMegerCondition.Checked Then
                ' With column "State" and condition "NY", "{<<City>>}" becomes
                ' "{<<City>>}(State=NY)"; the condition's spaces are also encoded by the
                ' replacement below.
                RealName = RealName & _
                "(" & CType(Me.cboFields.SelectedItem, Objects.ObjectMergeField).ColumnName & "=" & Me.txtMergeCondition.Text & ")"
            End If

            ' Line feeds and spaces become character references so the code holds neither, e.g.
            ' "{<<City>> <<Zip>>}" gives "{<<City>>&#32;<<Zip>>}".
            RealName = RealName.Replace(vbLf, "&#010;").Replace(" ", "&#32;")
            ' With the condition checked, text "Address" and condition "NY" give "<<Address (NY)
            ' >>".
            DisplayName = "<<" + Me.TextBox1.Text + IIf(Me.chkMegerCondition.Checked, " (" & txtMergeCondition.Text & ") ", "") + ">>"
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "btnAddBlock_Click")
        End Try
    End Sub
End Class
