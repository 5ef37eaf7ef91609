' Evaluates the configured math formulas for the current sub-entity record on the Smart Notes edit
' form and writes their results back. For this entity, PreferencesNetwork supplies a table of
' formula rows, which are worked in OrderID order. Each active row whose override field is not set
' has its bracketed [TABLE.FIELD] tokens replaced by values from the single attached contact, the
' current record or the parent item, then goes through GetMathResults and UpdateMathFieldResults.
' The event overload reworks only formulas that mention the changed field, using the control's
' live value, then calls the parameterless overload to recompute all of them. A reported change
' resets the bound item once so the controls refresh.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports Act.Platform.Base
Imports System.Windows.Forms
Imports Act.Framework

Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraSpellChecker

Partial Public Class frmSubEntityItemEditSmartNotes
    Inherits System.Windows.Forms.Form

#Region "Math Functions"

    ''' <summary>
    ''' Recomputes every active, unlocked formula from the values stored on the current record, with
    ''' no live control value. The event overload calls it after its own pass.
    ''' </summary>
    Public Sub CalculateMathFunctions()

        Try

            ' The formula rows are keyed by EntityName. A data set with no tables means no
            ' formulas are configured, so nothing runs and nothing is reset.
            Dim dsMathFunctionss As DataSet = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)
            If dsMathFunctionss.Tables.Count = 0 Then Exit Sub

            Dim ValueChanged As Boolean = False

            Dim dsUpdates As Object = New DataSet
            dsUpdates.Tables.Add(dsMathFunctionss.Tables(0).Clone)

            ' An empty filter keeps every row, and the sort string orders them by ascending
            ' OrderID, so formulas are worked and written in that order.
            Dim drs() As DataRow = dsMathFunctionss.Tables(0).Select("", "OrderID")
            For i As Integer = 0 To drs.Length - 1

                Dim dr As DataRow = drs(i)

                ' The row is compared late-bound, so inactive rows are skipped entirely, with no
                ' result write and no effect on ValueChanged.
                If dr("Active") = True Then

                    Dim IsLocked As Boolean = False
                    Dim OverRideFieldName As String = dr("OverRideField").ToString()
                    Dim OverRideALIASName As String = String.Empty
                    If OverRideFieldName IsNot Nothing Then
                        Try
                            ' Takes the text between the first "[" and the first "]". For
                            ' "[LOCKED]" this gives "LOCKED". When there is no bracket, both
                            ' indexes are -1, so the length is -1-(-1)-1 = -1 and Substring
                            ' throws. The empty catch then leaves the alias empty.
                            OverRideALIASName = OverRideFieldName.Substring(OverRideFieldName.IndexOf("[") + 1, OverRideFieldName.IndexOf("]") - OverRideFieldName.IndexOf("[") - 1)
                        Catch ex As Exception
                        End Try
                    End If

                    ' When the override alias names a field of this entity, its value on the
                    ' current record is read as a Boolean. True locks the formula, so it is not
                    ' recalculated for this record.
                    Dim fdOverride As MutableEntities.MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(OverRideALIASName, Me.EntityManager)
                    If fdOverride IsNot Nothing Then
                        IsLocked = CBool(fdOverride.GetValue(Me.EntityBindingSource.Current))
                    End If

                    If IsLocked = False Then

                        ' The formula is upper-cased once. The table-name test and every later
                        ' Replace therefore work on the upper-case text of each token.
                        Dim ResultFieldName As String = dr("Formula").ToUpper

                        ' Starts true and is cleared whenever a token cannot supply a real value.
                        ' The flag is passed to UpdateMathFieldResults with the result.
                        Dim IsValue_OK As Boolean = True

                        Dim i2 As Integer = 0
                        ' The loop ends when a pass removes the first bracketed token from the
                        ' expression, or when that token cannot be cut out of it. Replace swaps
                        ' every copy of that token, so a field used
                        ' twice is filled in once. Any branch that leaves the token in place
                        ' repeats forever.
                        While ResultFieldName.IndexOf("[") <> -1
                            ' The text that replaces the current token. If no branch fills it, the
                            ' token is simply deleted from the expression.
                            Dim FieldName As String = String.Empty
                            Dim fieldAlias As Object = Nothing

                            Dim FormulFieldName As String = String.Empty
                            Try
                                ' For a token "[TABLE.FIELD]", this gives "FIELD", the text after
                                ' the first dot. Parse errors are shown to the user. When the token
                                ' cannot be cut out, the loop ends.
                                FormulFieldName = ResultFieldName.Substring(ResultFieldName.IndexOf("[") + 1, ResultFieldName.IndexOf("]") - ResultFieldName.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_001: " & ex.Message & vbCr & vbCr & ResultFieldName, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit While
                            End Try

                            Try
                                ' A token with no dot keeps its whole text, because IndexOf
                                ' returns -1 and Substring(0) returns everything. With two dots,
                                ' "A.B.C" gives the field "B.C".
                                FormulFieldName = FormulFieldName.Substring(FormulFieldName.IndexOf(".") + 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_002: " & ex.Message & vbCr & vbCr & FormulFieldName, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim TableName As String = String.Empty
                            Try
                                ' First takes the whole token, then cuts it back to the text
                                ' before the last dot, so "A.B.C" gives the table "A.B". Without a
                                ' dot, Substring(0, -1) throws, message _004 is shown and
                                ' TableName keeps the whole token.
                                TableName = ResultFieldName.Substring(ResultFieldName.IndexOf("[") + 1, ResultFieldName.IndexOf("]") - ResultFieldName.IndexOf("[") - 1)
                                Try
                                    TableName = TableName.Substring(0, TableName.LastIndexOf("."))
                                Catch ex As Exception
                                    MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & vbCr & vbCr & TableName, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_003: " & ex.Message & vbCr & vbCr & TableName, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim FullFieldName As String = String.Empty
                            Try
                                ' The unsplit token text, used to rebuild "[token]" so that
                                ' Replace matches exactly what is in the expression.
                                FullFieldName = ResultFieldName.Substring(ResultFieldName.IndexOf("[") + 1, ResultFieldName.IndexOf("]") - ResultFieldName.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & vbCr & vbCr & FullFieldName, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            ' Contact, company and group tokens have their own branches. Any other
                            ' table name is treated as a custom entity: this record's entity or
                            ' its parent.
                            Select Case TableName.ToUpper
                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)

                                    ' The contact field is looked up through the host framework,
                                    ' not through this form's entity manager.
                                    Dim fdCON As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(FormulFieldName, Me.HostFramework)

                                    If fdCON IsNot Nothing Then
                                        ' The current record is late-bound. Only exactly one
                                        ' attached contact yields a value, which goes through
                                        ' Strings.StripNonNumeric before it enters the expression.
                                        ' A contact field holding null becomes "0".
                                        Dim fecl As Act.Framework.Contacts.ContactList = Me.EntityBindingSource.Current.getcontacts(Nothing)
                                        Dim fe As Act.Framework.Contacts.Contact = Nothing
                                        Select Case fecl.Count
                                            Case 0
                                                ' No Action
                                            Case 1
                                                If fdCON.GetValue(fecl(0)) IsNot Nothing Then
                                                    FieldName = Strings.StripNonNumeric(CStr(fdCON.GetValue(fecl(0))))
                                                Else
                                                    FieldName = "0"
                                                End If

                                            Case Else
                                                ' With two or more contacts the message is shown
                                                ' once per token, and FieldName stays empty, so the
                                                ' check below turns it into "0".
                                                MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        End Select

                                        ' In VB, a string compared with Nothing is treated as
                                        ' empty, so both tests catch the empty string. With no
                                        ' contact, "[TBL.AGE]*2" becomes "0*2" and the result is
                                        ' flagged as not OK.
                                        If FieldName = Nothing Or FieldName = String.Empty Then
                                            FieldName = "0"
                                            IsValue_OK = False
                                        End If

                                    Else
                                        ' If the contact field is unknown, FieldName stays empty,
                                        ' so the Replace below deletes the token. For example,
                                        ' "[X.Y]+5" becomes "+5".
                                        IsValue_OK = False
                                    End If

                                    ResultFieldName = ResultFieldName.Replace("[" & FullFieldName & "]", FieldName)


                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY)

                                    ' Company tokens are never resolved here. The token is deleted
                                    ' from the expression and the result is flagged.
                                    IsValue_OK = False
                                    ResultFieldName = ResultFieldName.Replace("[" & FullFieldName & "]", FieldName)

                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)

                                    ' Group tokens are handled the same way as company tokens:
                                    ' deleted and flagged.
                                    IsValue_OK = False
                                    ResultFieldName = ResultFieldName.Replace("[" & FullFieldName & "]", FieldName)

                                Case Else

                                    Dim IsParent As Boolean = False

                                    ' First looks up the alias in this form's entity. Failing
                                    ' that, it drops the first five characters of the table name
                                    ' and looks up the rest as an entity in the host framework. A
                                    ' hit there means the value comes from the parent item.
                                    Dim fd2 As MutableEntities.MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(FormulFieldName, Me.EntityManager)
                                    If fd2 Is Nothing Then
                                        If TableName.Length >= 5 Then
                                            fd2 = CustomSubEntity.GetFieldDescriptorByAlias(Me.HostFramework, FormulFieldName, TableName.Substring(5))
                                            If fd2 IsNot Nothing Then
                                                IsParent = True
                                            End If
                                        End If
                                    End If

                                    If fd2 IsNot Nothing Then
                                        If IsParent = True Then
                                            ' A parent-field value is converted with CType to
                                            ' String as it stands. StripNonNumeric is not applied
                                            ' in this overload.
                                            If fd2.GetValue(Me.ParentEntityItem) IsNot Nothing Then
                                                FieldName = CType(fd2.GetValue(Me.ParentEntityItem), String)
                                            Else
                                                FieldName = "0"
                                            End If
                                        Else
                                            If fd2.GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then
                                                FieldName = CType(fd2.GetValue(Me.EntityBindingSource.Current), String)
                                            Else
                                                FieldName = "0"
                                            End If
                                        End If
                                        ' A found field whose value converts to empty text becomes
                                        ' "0" and clears IsValue_OK, the same as the contact
                                        ' branch.
                                        If FieldName = Nothing Or FieldName = String.Empty Then
                                            FieldName = "0"
                                            IsValue_OK = False
                                        End If
                                    Else
                                        ' This is the third lookup. If the table name, minus its
                                        ' first five characters, equals the parent manager's
                                        ' entity display name in any letter case, the alias is
                                        ' tried on the parent entity manager.
                                        If Me.ParentEntityManager IsNot Nothing Then
                                            If TableName.Length >= 5 AndAlso TableName.Substring(5).ToUpper = Me.ParentEntityManager.ManagedEntity.DisplayName.ToUpper Then
                                                fd2 = CustomSubEntity.GetFieldDescriptorByAlias(FormulFieldName, Me.ParentEntityManager)
                                                If fd2 IsNot Nothing AndAlso fd2.GetValue(Me.ParentEntityItem) IsNot Nothing Then
                                                    FieldName = CType(fd2.GetValue(Me.ParentEntityItem), String)
                                                End If
                                            End If
                                        End If
                                        ' Unless a parent value was found, FieldName is still empty here, so the
                                        ' token is removed from the expression rather than replaced by a number.
                                        If FieldName = Nothing Or FieldName = String.Empty Then
                                            IsValue_OK = False
                                        End If
                                    End If

                                    ' Every copy of the token is replaced at once. This also
                                    ' removes the token at the head of the string, so the While
                                    ' test moves on to the next token.
                                    ResultFieldName = ResultFieldName.Replace("[" & FullFieldName & "]", FieldName)

                            End Select

                        End While

                        Try
                            Dim result As Object = Nothing
                            ' GetMathResults evaluates the fully substituted expression for this
                            ' row. UpdateMathFieldResults then stores the result and returns
                            ' whether the stored value changed.
                            result = GetMathResults(dr, ResultFieldName)
                            ' The call comes first and VB's Or does not short-circuit, so every
                            ' row is written. Once any row reports a change, ValueChanged stays
                            ' True.
                            ValueChanged = UpdateMathFieldResults(dr, result, IsValue_OK) Or ValueChanged
                        Catch ex As Exception
                            ' Shows both the stored formula and the substituted expression, then
                            ' moves on to the next row. A failing formula does not stop the rest.
                            MessageBox.Show("Error in formula." & vbCr & vbCr & "Formula   :    " & dr("Formula").ToString & vbCr & vbCr & "Expression:    " & ResultFieldName, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try

                    End If
                End If
            Next i

            If ValueChanged = True Then
                ' Resetting the current item raises a list-changed notification, so bound controls
                ' reread the new results. This happens once after all rows, not once per formula.
                EntityBindingSource.ResetItem(EntityBindingSource.Position)
                ValueChanged = False
            End If

        Catch ex As Exception

            ' Failures outside the per-token and per-row handlers end the whole pass. They are
            ' written to the log with no message to the user.
            Utilities.LogError.Write(ex, "CalculateMathFunctions")

        End Try

    End Sub

    ''' <summary>
    ''' Fits the EventHandler signature, so it can be wired to a control's change event. The sender
    ''' must expose an ACTField property holding a field alias and a late-bound value property.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As EventArgs)
        'Upon initial loading of the page, this code gets called too many times, so we need to check if the form
        'has it's datasource filled with records before we go ahead and calc the math functions
        If DialogResult = Windows.Forms.DialogResult.Abort Then Exit Sub

        ' Do not run the math calculation if there are no records in entityBindingSource
        If EntityBindingSource.Current Is Nothing Then Exit Sub

        Try

            Dim FieldAlias As String = String.Empty

            ' PropertyDescriptorCollection's name indexer returns Nothing when the sender has no
            ' ACTField property. Such a control ends the handler here, and the full recalculation
            ' at the end is skipped too.
            If TypeDescriptor.GetProperties(sender)!ACTField Is Nothing Then Exit Sub

            FieldAlias = CStr(TypeDescriptor.GetProperties(sender)!ACTField.GetValue(sender))
            ' A sender whose ACTField value is null also exits before any recalculation.
            If FieldAlias Is Nothing Then Exit Sub

            ' Only a field of this form's entity counts. For an alias outside it, the targeted
            ' pass is skipped, but the full recalculation below still runs.
            Dim FDMM As MutableEntities.MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(FieldAlias, Me.EntityManager)
            If FDMM IsNot Nothing Then

                Dim Alias2 As String = String.Empty

                ' Alias2 is the upper-cased alias, or the field's Name unchanged when the alias is
                ' empty. It is later searched for after a dot in each formula.
                If FDMM.Alias <> Nothing Then
                    Alias2 = FDMM.Alias.ToUpper
                Else
                    Alias2 = FDMM.Name
                End If

                Dim dsMathFunctionss As DataSet = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)
                ' Here Exit Sub leaves the handler without reaching the full recalculation at the
                ' end.
                If dsMathFunctionss.Tables.Count = 0 Then Exit Sub

                Dim ValueChanged As Boolean = False

                Dim dsUpdates As Object = New DataSet
                dsUpdates.Tables.Add(dsMathFunctionss.Tables(0).Clone)

                Dim drs() As DataRow = dsMathFunctionss.Tables(0).Select("", "OrderID")
                For i As Integer = 0 To drs.Length - 1

                    Dim dr As DataRow = drs(i)

                    If dr("Active") = True Then

                        Dim IsLocked As Boolean = False
                        Dim OverRideFieldName As String = dr("OverRideField").ToString()
                        Dim OverRideALIASName As String = String.Empty
                        If OverRideFieldName IsNot Nothing Then
                            ' This overload has no local Try. An OverRideField with no bracket
                            ' pair, including an empty one, throws to the outer handler, which
                            ' logs it and ends this loop. The full recalculation below still runs.
                            OverRideALIASName = OverRideFieldName.Substring(OverRideFieldName.IndexOf("[") + 1, OverRideFieldName.IndexOf("]") - OverRideFieldName.IndexOf("[") - 1)
                        End If

                        Dim fd As MutableEntities.MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(OverRideALIASName, Me.EntityManager)
                        If fd IsNot Nothing Then
                            IsLocked = CBool(fd.GetValue(Me.EntityBindingSource.Current))
                        End If

                        If IsLocked = False Then

                            Dim ResultFieldName As String = dr("Formula").ToUpper

                            ' A plain substring test decides which formulas the edit touches. For
                            ' example, Alias2 "QTY" matches "[ORDERS.QTY]" and also
                            ' "[ORDERS.QTYMAX]".
                            If ResultFieldName.IndexOf("." & Alias2) <> -1 Then


                                Dim IsValue_OK As Boolean = True

                                Dim i2 As Integer = 0
                                While ResultFieldName.IndexOf("[") <> -1
                                    Dim FieldName As String = String.Empty

                                    ' The field part is the text after the first dot. As in the
                                    ' other overload, "A.B.C" gives "B.C".
                                    Dim FullFieldName As String = ResultFieldName.Substring(ResultFieldName.IndexOf("[") + 1, ResultFieldName.IndexOf("]") - ResultFieldName.IndexOf("[") - 1)
                                    FullFieldName = FullFieldName.Substring(FullFieldName.IndexOf(".") + 1)

                                    Dim TableName As String = ResultFieldName.Substring(ResultFieldName.IndexOf("[") + 1, ResultFieldName.IndexOf("]") - ResultFieldName.IndexOf("[") - 1)
                                    ' The table here is the text before the first dot, so "A.B.C"
                                    ' gives "A", where the other overload gives "A.B". A token
                                    ' with no dot throws, and the exception reaches the outer
                                    ' handler.
                                    TableName = TableName.Substring(0, TableName.IndexOf("."))

                                    ' The whole token, kept so that Replace can rebuild "[token]"
                                    ' exactly.
                                    Dim DotFullFieldName As String = ResultFieldName.Substring(ResultFieldName.IndexOf("[") + 1, ResultFieldName.IndexOf("]") - ResultFieldName.IndexOf("[") - 1)

                                    Select Case TableName.ToUpper
                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)

                                            Dim fdCON As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(FullFieldName, Me.HostFramework)

                                            If fdCON IsNot Nothing Then
                                                Dim fecl As Act.Framework.Contacts.ContactList = Me.EntityBindingSource.Current.getcontacts(Nothing)
                                                Dim fe As Act.Framework.Contacts.Contact = Nothing
                                                Select Case fecl.Count
                                                    Case 0
                                                        ' No Action
                                                    Case 1
                                                        If fdCON.GetValue(fecl(0)) IsNot Nothing Then
                                                            FieldName = Strings.StripNonNumeric(CStr(fdCON.GetValue(fecl(0))))
                                                        Else
                                                            FieldName = "0"
                                                        End If

                                                    Case Else
                                                        MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                                End Select

                                                If FieldName = Nothing Or FieldName = String.Empty Then
                                                    FieldName = "0"
                                                    IsValue_OK = False
                                                End If

                                            Else
                                                IsValue_OK = False
                                            End If

                                            ' The contact branch matches the parameterless
                                            ' overload: one contact gives a value, otherwise "0"
                                            ' with the result flagged.
                                            ResultFieldName = ResultFieldName.Replace("[" & DotFullFieldName & "]", FieldName)


                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY)

                                            IsValue_OK = False
                                            ResultFieldName = ResultFieldName.Replace("[" & DotFullFieldName & "]", FieldName)

                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)

                                            IsValue_OK = False
                                            ResultFieldName = ResultFieldName.Replace("[" & DotFullFieldName & "]", FieldName)

                                        Case Else

                                            Dim IsParent As Boolean = False

                                            Dim fd2 As MutableEntities.MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(FullFieldName, Me.EntityManager)
                                            ' IsParent is set whenever the host-framework lookup
                                            ' is tried. If that lookup also fails, fd2 stays
                                            ' Nothing and the parent branch is never reached.
                                            If fd2 Is Nothing AndAlso TableName.Length >= 5 Then
                                                fd2 = CustomSubEntity.GetFieldDescriptorByAlias(Me.HostFramework, FullFieldName, TableName.Substring(5))
                                                IsParent = True
                                            End If

                                            If fd2 IsNot Nothing Then
                                                ' For the field that was just edited, the value
                                                ' comes from the sending control instead of the
                                                ' record. An empty text or a null value becomes "0".
                                                If FieldAlias.ToUpper = fd2.Alias.ToUpper Then
                                                    If sender.value IsNot Nothing Then
                                                        FieldName = sender.value.ToString
                                                        If FieldName = String.Empty Then FieldName = "0"
                                                    Else
                                                        FieldName = "0"
                                                    End If
                                                Else
                                                    If IsParent = True Then
                                                        ' The parent is reached through this record's
                                                        ' "ParentEntityID" field value, not through
                                                        ' ParentEntityItem alone.
                                                        Dim fdParentRef As MutableEntities.MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager)
                                                        If fdParentRef.GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then
                                                            Dim tempRichTextBox = New System.Windows.Forms.RichTextBox
                                                            ' GetValueFromParent receives a new RichTextBox
                                                            ' along with the parent reference. Its text result
                                                            ' is then passed through StripNonNumeric.
                                                            FieldName = Strings.StripNonNumeric(CustomSubEntity.GetValueFromParent(Me.HostFramework, FullFieldName, TableName.Substring(5), fdParentRef.GetValue(Me.EntityBindingSource.Current).ToString, Me.ParentEntityItem, tempRichTextBox))
                                                        Else
                                                            FieldName = "0"
                                                        End If
                                                    Else
                                                        If fd2.GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then
                                                            ' A DateTime value is converted to text unchanged.
                                                            ' Any other type goes through StripNonNumeric first.
                                                            If fd2.GetValue(Me.EntityBindingSource.Current).GetType.FullName = "System.DateTime" Then
                                                                FieldName = fd2.GetValue(Me.EntityBindingSource.Current)
                                                            Else
                                                                FieldName = Strings.StripNonNumeric(fd2.GetValue(Me.EntityBindingSource.Current))
                                                            End If
                                                        Else
                                                            FieldName = "0"

                                                        End If
                                                    End If

                                                    ' In this overload a found field with empty text
                                                    ' becomes "0" but does not clear IsValue_OK. The
                                                    ' parameterless overload does clear it in that case.
                                                    If FieldName = Nothing Or FieldName = String.Empty Then
                                                        FieldName = "0"
                                                    End If
                                                End If
                                            Else
                                                ' An unknown field leaves FieldName empty, so the
                                                ' token is deleted from the expression and the
                                                ' result is flagged.
                                                IsValue_OK = False
                                            End If

                                            ' Replacing every copy of the token also advances the
                                            ' While loop to the next bracketed token.
                                            ResultFieldName = ResultFieldName.Replace("[" & DotFullFieldName & "]", FieldName)

                                    End Select
                                End While

                                Try
                                    Dim result As Object = Nothing
                                    result = GetMathResults(dr, ResultFieldName)
                                    ValueChanged = UpdateMathFieldResults(dr, result, IsValue_OK) Or ValueChanged
                                Catch ex As Exception
                                    MessageBox.Show("Error in formula." & vbCr & vbCr & "Formula   :    " & dr("Formula").ToString & vbCr & vbCr & "Expression:    " & ResultFieldName, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try

                            End If
                        End If
                    End If
                Next i

                If ValueChanged = True Then
                    ' The bound item is refreshed once if any targeted formula reported a change.
                    EntityBindingSource.ResetItem(EntityBindingSource.Position)
                    ValueChanged = False
                End If

            End If

        Catch ex As Exception

            Utilities.LogError.Write(ex, "CalculateMathFunctions")

        End Try

        ' After the targeted pass, every active, unlocked formula is recomputed from the stored
        ' record values. This still runs after an error logged in the Try above, but not after any
        ' of the earlier exits.
        CalculateMathFunctions()

    End Sub

#End Region
End Class
