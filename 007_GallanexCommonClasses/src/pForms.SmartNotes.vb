' Evaluates a row's formula, stores the result in a field of the current sub-entity record, and
' dispatches the note window's menu commands. GetMathResults computes a value either by compiling
' the expression as VB code or by passing it to MathParser. UpdateMathFieldResults then finds the
' target field named in brackets in the row's ResultField, converts the value to that field's ACT
' type and writes it to EntityBindingSource.Current. The command handlers close the context menu
' and clear the dragging flag, then either repaint the note colour or raise the matching public
' event before closing, deleting, saving or docking.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports Bestcode.MathParser
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Toolkit

Partial Public Class frmSubEntityItemEditSmartNotes
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns False when the target field cannot be found, is Calculated or Entity, or a
    ''' conversion or write fails. It returns True otherwise, including when an exception escapes
    ''' the per-type handlers, because the outer Catch only logs and falls through to the final
    ''' Return True. A field type matched by none of the cases is left unwritten and still yields
    ''' True.
    ''' </summary>
    Private Function UpdateMathFieldResults(ByVal cRow As DataRow, _
                                        ByVal objResults As Object, _
                                        ByVal isTxtExpressionGood As Boolean) As Boolean

        Try
            Dim entity As String = cRow("ResultField")
            ' The alias is the text between the first "[" and the first "]", so "[Total Cost]"
            ' gives "Total Cost". A value without both brackets in that order makes Substring
            ' throw, and the outer Catch only logs it.
            entity = entity.Substring(entity.IndexOf("[") + 1, entity.IndexOf("]") - entity.IndexOf("[") - 1)
            Dim bsfi As CustomEntityFieldDescriptor
            ' The lookup is by alias through the entity manager; Nothing means no field on this
            ' custom sub-entity carries that alias.
            bsfi = Me.CustomSubEntity.GetFieldDescriptorByAlias(entity, EntityManager)
            If bsfi Is Nothing Then
                Return False
            End If

            Select Case bsfi.ACTFieldType
                Case Act.Framework.MutableEntities.MutableEntityFieldType.Boolean, _
                Act.Framework.MutableEntities.MutableEntityFieldType.Char, _
                Act.Framework.MutableEntities.MutableEntityFieldType.Enumerated, _
                Act.Framework.MutableEntities.MutableEntityFieldType.SmallInt, _
                Act.Framework.MutableEntities.MutableEntityFieldType.String, _
                Act.Framework.MutableEntities.MutableEntityFieldType.TinyInt, _
                Act.Framework.MutableEntities.MutableEntityFieldType.URL, _
                Act.Framework.MutableEntities.MutableEntityFieldType.Password

                    ' String-like types take the value as text; a String result is stored as-is. A
                    ' bad expression, or a result that is Nothing or empty, clears the field
                    ' instead.
                    Try
                        If isTxtExpressionGood And objResults IsNot Nothing AndAlso objResults.ToString <> "" Then
                            Dim str As String = Nothing
                            If objResults.GetType().ToString = "System.String" Then
                                str = objResults.ToString
                            Else
                                str = Convert.ToString(objResults)
                            End If

                            ' The field is written only when the stored value differs, so
                            ' re-running a formula with the same result leaves the record
                            ' unchanged.
                            If bsfi.GetValue(EntityBindingSource.Current) <> str Then
                                bsfi.SetValue(EntityBindingSource.Current, str)
                            End If
                        Else
                            bsfi.SetValue(EntityBindingSource.Current, Nothing)
                        End If
                    Catch ex As Exception

                        ' The message names the field by Alias, falling back to ColumnName when
                        ' the alias is empty, and reports the runtime type of the value that
                        ' failed. Returning False tells the caller the result was not stored.
                        MessageBox.Show("Error SetValue: Could not update the results field." _
                                                          & vbCr & vbCr & "ACT Field Alias:     " & IIf(bsfi.Alias <> Nothing, bsfi.Alias, bsfi.ColumnName) & vbCr _
                                                          & "ACT Field Type:      " & bsfi.ACTFieldType.ToString & vbCr _
                                                          & "SQL Field Name:      " & bsfi.Name & vbCr & vbCr _
                                                          & "SetValue Type :      Value.ToString = " & objResults.GetType().ToString(), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case Act.Framework.MutableEntities.MutableEntityFieldType.Date, _
                Act.Framework.MutableEntities.MutableEntityFieldType.DateTime, _
                Act.Framework.MutableEntities.MutableEntityFieldType.Time, _
                Act.Framework.MutableEntities.MutableEntityFieldType.Timestamp
                    ' For date-like fields, a String is parsed with Convert.ToDateTime, a DateTime
                    ' is unboxed directly, and anything else is parsed from its text form. Parse
                    ' failures land in the Catch below.
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim str As DateTime = Nothing
                            If objResults.GetType().ToString = "System.String" Then
                                str = Convert.ToDateTime(objResults.ToString)
                            Else
                                If objResults.GetType().ToString = "System.DateTime" Then
                                    str = DirectCast(objResults, DateTime)
                                Else
                                    str = Convert.ToDateTime(objResults.ToString)
                                End If
                            End If

                            If bsfi.GetValue(EntityBindingSource.Current) <> str Then
                                bsfi.SetValue(EntityBindingSource.Current, str)
                            End If
                        Else
                            bsfi.SetValue(EntityBindingSource.Current, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." _
                                               & vbCr & vbCr & "ACT Field Alias:     " & IIf(bsfi.Alias <> Nothing, bsfi.Alias, bsfi.ColumnName) & vbCr _
                                               & "ACT Field Type:      " & bsfi.ACTFieldType.ToString & vbCr _
                                               & "SQL Field Name:      " & bsfi.Name & vbCr & vbCr _
                                               & "SetValue Type :      Value.ToString = " & objResults.GetType().ToString(), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Number fields hold a Decimal. Text such as "12.5" is parsed with
                ' Convert.ToDecimal under the current culture, and non-numeric text raises a
                ' FormatException that is reported below.
                Case Act.Framework.MutableEntities.MutableEntityFieldType.Number
                    Try
                        If isTxtExpressionGood And objResults IsNot Nothing AndAlso objResults.ToString <> "" Then
                            Dim str As Decimal = Nothing
                            If objResults.GetType().ToString = "System.String" Then
                                str = Convert.ToDecimal(objResults.ToString)
                            Else
                                If objResults.GetType().ToString = "System.Decimal" Then
                                    str = DirectCast(objResults, Decimal)
                                Else
                                    str = Convert.ToDecimal(objResults.ToString)
                                End If
                            End If
                            If bsfi.GetValue(EntityBindingSource.Current) <> str Then
                                bsfi.SetValue(EntityBindingSource.Current, str)
                            End If
                        Else
                            bsfi.SetValue(EntityBindingSource.Current, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." _
                                               & vbCr & vbCr & "ACT Field Alias:     " & IIf(bsfi.Alias <> Nothing, bsfi.Alias, bsfi.ColumnName) & vbCr _
                                               & "ACT Field Type:      " & bsfi.ACTFieldType.ToString & vbCr _
                                               & "SQL Field Name:      " & bsfi.Name & vbCr & vbCr _
                                               & "SetValue Type :      Value.ToDecimal = " & objResults.GetType().ToString(), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Money fields use the same Decimal conversion as Number; only the wording of the
                ' error message differs.
                Case Act.Framework.MutableEntities.MutableEntityFieldType.Money
                    Try
                        If isTxtExpressionGood And objResults IsNot Nothing AndAlso objResults.ToString <> "" Then
                            Dim str As Decimal = Nothing
                            If objResults.GetType().ToString() = "System.String" Then
                                str = Convert.ToDecimal(objResults.ToString)
                            Else
                                If objResults.GetType().ToString = "System.Decimal" Then
                                    str = DirectCast(objResults, Decimal)
                                Else
                                    str = Convert.ToDecimal(objResults.ToString)
                                End If
                            End If

                            If bsfi.GetValue(EntityBindingSource.Current) <> str Then
                                bsfi.SetValue(EntityBindingSource.Current, str)
                            End If
                        Else
                            bsfi.SetValue(EntityBindingSource.Current, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." _
                                                & vbCr & vbCr & "ACT Field Alias:     " & IIf(bsfi.Alias <> Nothing, bsfi.Alias, bsfi.ColumnName) & vbCr _
                                                & "ACT Field Type:      " & bsfi.ACTFieldType.ToString & vbCr _
                                                & "SQL Field Name:      " & bsfi.Name & vbCr & vbCr _
                                                & "SetValue Type :      objResults.ToDecimal = " & objResults.GetType().ToString(), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' A String result goes through Convert.ToInt32, which rejects fractional text such
                ' as "12.5" with a FormatException. The user therefore sees the error below rather
                ' than a rounded value.
                Case Act.Framework.MutableEntities.MutableEntityFieldType.Int
                    Try
                        If isTxtExpressionGood And objResults IsNot Nothing AndAlso objResults.ToString <> "" Then
                            Dim str As Integer = Nothing
                            If objResults.GetType().ToString = "System.String" Then
                                str = Convert.ToInt32(objResults.ToString)
                            Else
                                If objResults.GetType().ToString = "System.Integer" Then
                                    str = DirectCast(objResults, Integer)
                                Else
                                    str = Convert.ToInt32(objResults.ToString)
                                End If
                            End If
                            If bsfi.GetValue(EntityBindingSource.Current) <> str Then
                                bsfi.SetValue(EntityBindingSource.Current, str)
                            End If
                        Else
                            bsfi.SetValue(EntityBindingSource.Current, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." _
                                                & vbCr & vbCr & "ACT Field Alias:     " & IIf(bsfi.Alias <> Nothing, bsfi.Alias, bsfi.ColumnName) & vbCr _
                                                & "ACT Field Type:       " & bsfi.ACTFieldType.ToString & vbCr _
                                                & "SQL Field Name:      " & bsfi.Name & vbCr & vbCr _
                                                & "SetValue Type :      Value.ToInt32 = " & objResults.GetType().ToString(), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Convert.ToBoolean accepts "True" or "False" in any case but rejects numeric
                ' text. A parser result such as "1" therefore ends in the error message rather
                ' than setting the field.
                Case Act.Framework.MutableEntities.MutableEntityFieldType.Bool
                    Try
                        If isTxtExpressionGood And objResults IsNot Nothing AndAlso objResults.ToString <> "" Then
                            Dim str As Boolean = Nothing
                            If objResults.GetType().ToString = "System.String" Then
                                str = Convert.ToBoolean(objResults.ToString)
                            Else
                                If objResults.GetType().ToString = "System.Boolean" Then
                                    str = DirectCast(objResults, Boolean)
                                Else
                                    str = Convert.ToBoolean(objResults.ToString)
                                End If
                            End If
                            If bsfi.GetValue(EntityBindingSource.Current) <> str Then
                                bsfi.SetValue(EntityBindingSource.Current, str)
                            End If
                        Else
                            bsfi.SetValue(EntityBindingSource.Current, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." _
                                                & vbCr & vbCr & "ACT Field Alias:     " & IIf(bsfi.Alias <> Nothing, bsfi.Alias, bsfi.ColumnName) & vbCr _
                                                & "ACT Field Type:       " & bsfi.ACTFieldType.ToString & vbCr _
                                                & "SQL Field Name:      " & bsfi.Name & vbCr & vbCr _
                                                & "SetValue Type :      Value.ToBoolean = " & objResults.GetType().ToString(), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Calculated fields cannot receive a result, so the user is told and False is
                ' returned.
                Case Act.Framework.MutableEntities.MutableEntityFieldType.Calculated
                    MessageBox.Show("Error in formula." & vbCr & vbCr & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False

                ' Entity fields are rejected without any message.
                Case Act.Framework.MutableEntities.MutableEntityFieldType.Entity
                    Return False
            End Select
        Catch ex As Exception
            ' Exceptions outside the per-type handlers, such as a malformed ResultField, are
            ' logged here, and the method still returns True.
            LogError.Write(ex, "UpdateMathFieldResults")
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns the formula's value, or Nothing if evaluation throws. UpdateMathFieldResults clears
    ''' the target field when it is given Nothing.
    ''' </summary>
    Private Function GetMathResults(ByVal cRow As DataRow, _
                                        ByVal txtexpression As String) As Object
        Try
            Dim objResult As Object = Nothing
            Dim bDynamic As Boolean = False
            ' A DBNull in the Dynamic column counts as False, so rows without the flag use
            ' MathParser.
            If cRow("Dynamic") IsNot DBNull.Value Then
                bDynamic = cRow("Dynamic")
            End If

            If bDynamic Then
                ' Dynamic expressions are handed to CompilerDynamicVB together with the containing
                ' form, and the object it returns is passed on unchanged.
                Dim cDcompier As New CompilerDynamicVB
                objResult = cDcompier.CompileAndRunCode(txtexpression, FindForm())
            Else
                Dim ebs As New Bestcode.MathParser.MathParser
                ' An uppercase X is accepted as multiplication, so "3X4" becomes "3*4" and
                ' evaluates to 12. Lowercase x is left alone, but every uppercase X in the text is
                ' replaced, including one inside a name.
                txtexpression = txtexpression.Replace("X", "*")
                ebs.Expression = txtexpression
                ebs.OptimizationOn = True
                ' The parser's value is returned as a String, so UpdateMathFieldResults takes its
                ' String branch for each field type and parses the text from there.
                objResult = ebs.Value.ToString
            End If

            Return objResult
        Catch ex As Exception
            ' After logging, control falls to the Return Nothing below, so callers receive Nothing
            ' rather than an exception.
            LogError.Write(ex, "GetMathResults")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Only the colour command is handled here. Its key is compared without regard to case, because
    ''' both sides are upper-cased.
    ''' </summary>
    Private Sub uiCommandManager1_CommandControlValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandControlValueChanged
        UiContextMenu1.Close()
        Dim strCommand As String = e.Command.Key.ToUpper
        If strCommand = mnuNote_Color.Key.ToString.ToUpper Then
            Dim clrNote As Color = e.Command.ControlValue
            ' The note background is repainted as a gradient between a copy of the chosen colour
            ' lightened by 0.15 and the chosen colour itself.
            Dim clrNoteLt As Color = Colors.Lighten(clrNote, 0.15)
            BackColorGradient(clrNoteLt, clrNote)
            ' The dragging flag is cleared after a colour pick, just as the click handler below
            ' clears it for every command.
            dragging = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike the colour handler, keys are compared here with case taken into account. Each branch
    ''' raises its public event first, so subscribers react before the form acts or closes.
    ''' </summary>
    Private Sub UiCommandBar1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        ' The drag state and the context menu are reset before dispatch, whichever command was
        ' clicked.
        dragging = False
        UiContextMenu1.Close()
        Dim strCommand As String = e.Command.Key.ToString
        If strCommand = mnuNote_Cancel.Key.ToString Then
            RaiseEvent btnCancelClick(sender, e)
            ' Cancel and Close differ only in the event raised and in the DialogResult (Cancel or
            ' OK) left for the code that showed the form.
            DialogResult = Windows.Forms.DialogResult.Cancel
            Close()

        ElseIf strCommand = mnuNote_Close.Key.ToString Then
            RaiseEvent btnCloseClick(sender, e)
            DialogResult = Windows.Forms.DialogResult.OK
            Close()

        ElseIf strCommand = mnuNote_Delete.Key.ToString Then
            RaiseEvent btnDeleteClick(sender, e)
            ' Delete sets DialogResult to Ignore and runs btnDelete_Click, but does not call Close
            ' here.
            DialogResult = Windows.Forms.DialogResult.Ignore
            btnDelete_Click(sender, e)

        ElseIf strCommand = mnuNote_DockAll.Key.ToString Then
            ' Pending edits are saved before docking changes, and isDocked decides whether the
            ' toggle raises the undock or the dock event.
            SaveChanges()
            If isDocked Then
                RaiseEvent btnUnDockAllClick(sender, e)
            Else
                RaiseEvent btnDockAllClick(sender, e)
            End If

        ElseIf strCommand = mnuNote_Save.Key.ToString Then
            RaiseEvent btnSaveClick(sender, e)
            ' Save raises its event and then runs the local save handler; Exit Sub ends the
            ' handler there.
            btnSave_Click(sender, e)
            Exit Sub


        ElseIf strCommand = mnuNote_New.Key.ToString Then
            ' New, HideAll and ShowAll only raise their events; the form itself does nothing
            ' further for them.
            RaiseEvent BtnNewClick(sender, e)

        ElseIf strCommand = mnuNote_HideAll.Key.ToString Then
            RaiseEvent btnHideAllClick(sender, e)

        ElseIf strCommand = mnuNote_ShowAll.Key.ToString Then

            RaiseEvent btnShowAllClick(sender, e)

        End If

    End Sub

    ''' <summary>
    ''' A plain read/write wrapper over _Tempheight that applies no validation or range check.
    ''' </summary>
    Public Property Tempheight() As Integer
        Get
            Return _Tempheight
        End Get
        Set(ByVal value As Integer)
            _Tempheight = value
        End Set
    End Property

End Class
