' Takes the text of a math expression, evaluates it, and writes the result into one field of the
' record that EntityBindingSource currently shows. GetMathResults evaluates the expression and
' returns the value as text. UpdateMathFieldResults reads the target field's alias from the row's
' ResultField column and looks up that field's descriptor through CustomSubEntity and
' EntityManager. It then converts the value to the field's ACT type and sets it on
' EntityBindingSource.Current, or clears the field when the expression is flagged bad or there is
' no value. A command handler also recolours the form's gradient background from a colour picked
' in the command bar.
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports DevExpress.Office.Layout
Imports DevExpress.Skins
Imports DevExpress.XtraBars.Helpers
Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Janus.Windows.UI.CommandBars
Imports System.Drawing.Printing

Partial Public Class frmSubEntityItemEditSmartNotes
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns False when the field cannot be found, a conversion or SetValue fails, or the field
    ''' is Calculated or View. Returns True when the field was written, left unchanged or cleared,
    ''' and also for any field type that no Case lists. isTxtExpressionGood lets the caller force
    ''' the clearing branch without looking at objResults.
    ''' </summary>
    Private Function UpdateMathFieldResults(cRow As DataRow, ByVal objResults As Object, ByVal isTxtExpressionGood As Boolean) As Boolean
        Try
            Dim _AliasName As String = cRow.Item("ResultField")
            ' Keeps the text between the first "[" and the first "]", so "[Total]" gives start 1
            ' and length 6 - 0 - 1 = 5, which is "Total". If "]" is missing or comes before "[",
            ' the length is negative, Substring throws, and the outer Catch logs the error and
            ' returns False.
            _AliasName = _AliasName.Substring(_AliasName.IndexOf("[") + 1, _AliasName.IndexOf("]") - _AliasName.IndexOf("[") - 1)
            Dim fd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(_AliasName, EntityManager)
            ' Exit Function returns the Boolean default, False, so an unknown alias counts as a
            ' failure and nothing is written.
            If fd Is Nothing Then Exit Function
            ' A field type that matches no Case below skips every branch and reaches Return True
            ' with the record untouched.
            Select Case fd.ACTFieldType
                ' UtcDateTime fields are handled by the date case below.
                Case Database.FieldDataType.AnsiString, Database.FieldDataType.Lookup, Database.FieldDataType.List,
                      Database.FieldDataType.String, Database.FieldDataType.Structure, Database.FieldDataType.Metadata, Database.FieldDataType.MultiList
                    'String & Lookup Type
                    Try
                        'update the result value;
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim _NewValue As String = Nothing
                            ' The type test compares full type names as text, so only an actual
                            ' System.String takes this branch.
                            If objResults.GetType.ToString = "System.String" Then
                                _NewValue = objResults.ToString
                            Else
                                ' Any non-string value is turned into text with VB's CType
                                ' conversion rules before it is stored.
                                _NewValue = CType(objResults, String)
                            End If

                            'Only Update result if it has changed.
                            If fd.GetValue(EntityBindingSource.Current) <> _NewValue Then
                                fd.SetValue(EntityBindingSource.Current, _NewValue)
                            End If
                        Else
                            ' Clearing branch: runs when the expression was flagged bad or the
                            ' late-bound comparison finds no value. It writes Nothing so the field
                            ' does not keep a stale result.
                            fd.SetValue(EntityBindingSource.Current, Nothing)
                        End If

                    Catch ex As Exception
                        ' The dialog shows the field's Alias, or ColumnName when the alias is
                        ' empty, to help find the field. Returning False tells the caller the
                        ' write did not happen.
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr &
                                        vbCr &
                                        "ACT Field Alias:     " & IIf(fd.Alias <> Nothing, fd.Alias, fd.ColumnName) & vbCr &
                                        "ACT Field Type:      " & fd.ACTFieldType.ToString & vbCr &
                                        "SQL Field Name:      " & fd.Name & vbCr &
                                        vbCr &
                                        "SetValue Type :      Value.ToString = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' All four date-like types go through the same DateTime conversion and are written
                ' as a DateTime.
                Case Database.FieldDataType.Date, Database.FieldDataType.UtcDateTime, Database.FieldDataType.DateAudit, Database.FieldDataType.TimeOfDay
                    'Date
                    Try
                        'update the result value;
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim _NewValue As DateTime = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                ' Convert.ToDateTime parses the text with the current culture, so
                                ' the same text can give different dates, or fail, on machines
                                ' with different regional settings.
                                _NewValue = Convert.ToDateTime(objResults.ToString)
                            ElseIf objResults.GetType.ToString = "System.DateTime" Then
                                _NewValue = CType(objResults, DateTime)
                            Else
                                ' A value that is neither text nor DateTime goes through its own
                                ' ToString, which must parse as a date. Otherwise the Catch shows
                                ' the error dialog.
                                _NewValue = Convert.ToDateTime(objResults.ToString)
                            End If

                            'Only Update result if it has changed.
                            If fd.GetValue(EntityBindingSource.Current) <> _NewValue Then
                                fd.SetValue(EntityBindingSource.Current, _NewValue)
                            End If
                        Else
                            fd.SetValue(EntityBindingSource.Current, Nothing)
                        End If

                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr &
                                        vbCr &
                                        "ACT Field Alias:     " & IIf(fd.Alias <> Nothing, fd.Alias, fd.ColumnName) & vbCr &
                                        "ACT Field Type:      " & fd.ACTFieldType.ToString & vbCr &
                                        "SQL Field Name:      " & fd.Name & vbCr &
                                        vbCr &
                                        "SetValue Type :      Value.ToString = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Currency results are stored as Decimal. For example, the text "12.50" becomes
                ' 12.5D through Convert.ToDecimal.
                Case Database.FieldDataType.Currency
                    Try
                        'update the result value;
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim _NewValue As Decimal = 0.0D
                            If objResults.GetType.ToString = "System.String" Then
                                ' Parsing follows the current culture's decimal separator, so text
                                ' that does not fit that separator throws and lands in the Catch.
                                _NewValue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType.ToString = "System.Decimal" Then
                                _NewValue = CType(objResults, Decimal)
                            Else
                                _NewValue = Convert.ToDecimal(objResults.ToString)
                            End If

                            'Only Update result if it has changed.
                            If fd.GetValue(EntityBindingSource.Current) <> _NewValue Then
                                fd.SetValue(EntityBindingSource.Current, _NewValue)
                            End If
                        Else
                            fd.SetValue(EntityBindingSource.Current, Nothing)
                        End If

                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr &
                                        vbCr &
                                        "ACT Field Alias:     " & IIf(fd.Alias <> Nothing, fd.Alias, fd.ColumnName) & vbCr &
                                        "ACT Field Type:      " & fd.ACTFieldType.ToString & vbCr &
                                        "SQL Field Name:      " & fd.Name & vbCr &
                                        vbCr &
                                        "SetValue Type :      Value.ToDecimal = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' CheckBox fields use the same Decimal conversion as Currency, so the text "1" is
                ' written as 1D and "0" as 0D.
                Case Database.FieldDataType.CheckBox
                    Try
                        'update the result value;
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim _NewValue As Decimal = 0.0D
                            If objResults.GetType.ToString = "System.String" Then
                                _NewValue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType.ToString = "System.Decimal" Then
                                _NewValue = CType(objResults, Decimal)
                            Else
                                _NewValue = Convert.ToDecimal(objResults.ToString)
                            End If

                            'Only Update result if it has changed.
                            If fd.GetValue(EntityBindingSource.Current) <> _NewValue Then
                                fd.SetValue(EntityBindingSource.Current, _NewValue)
                            End If
                        Else
                            fd.SetValue(EntityBindingSource.Current, Nothing)
                        End If

                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr &
                                        vbCr &
                                        "ACT Field Alias:     " & IIf(fd.Alias <> Nothing, fd.Alias, fd.ColumnName) & vbCr &
                                        "ACT Field Type:      " & fd.ACTFieldType.ToString & vbCr &
                                        "SQL Field Name:      " & fd.Name & vbCr &
                                        vbCr &
                                        "SetValue Type :      objResults.ToDecimal = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Integer fields need text that Convert.ToInt32 accepts. "14" becomes 14, but a
                ' fractional result such as "3.5" throws FormatException, which shows the dialog
                ' and returns False.
                Case Database.FieldDataType.Integer
                    Try
                        'update the result value;
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim _NewValue As Int32 = 0
                            If objResults.GetType.ToString = "System.String" Then
                                ' Text that is a whole number but lies outside the Int32 range
                                ' throws OverflowException and is handled by the same Catch.
                                _NewValue = Convert.ToInt32(objResults.ToString)
                            ElseIf objResults.GetType.ToString = "System.Integer" Then
                                _NewValue = CType(objResults, Int32)
                            Else
                                _NewValue = Convert.ToInt32(objResults.ToString)
                            End If

                            'Only Update result if it has changed.
                            If fd.GetValue(EntityBindingSource.Current) <> _NewValue Then
                                fd.SetValue(EntityBindingSource.Current, _NewValue)
                            End If
                        Else
                            fd.SetValue(EntityBindingSource.Current, Nothing)
                        End If

                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr &
                                        vbCr &
                                        "ACT Field Alias:     " & IIf(fd.Alias <> Nothing, fd.Alias, fd.ColumnName) & vbCr &
                                        "ACT Field Type:       " & fd.ACTFieldType.ToString & vbCr &
                                        "SQL Field Name:      " & fd.Name & vbCr &
                                        vbCr &
                                        "SetValue Type :      Value.ToInt32 = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Boolean results accept either boolean words or numbers. For example, "2" has no
                ' boolean spelling, so it is read as 2D and gives True.
                Case Database.FieldDataType.Boolean
                    Try
                        'update the result value;
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim _NewValue As Boolean = False
                            If objResults.GetType.ToString = "System.String" Then
                                ' "True" or "False" text is parsed directly; numeric text such
                                ' as "1" or "0" is read as a number, where non-zero is True.
                                _NewValue = If(Boolean.TryParse(objResults.ToString, _NewValue), _NewValue, Convert.ToBoolean(Convert.ToDecimal(objResults.ToString)))
                            ElseIf objResults.GetType.ToString = "System.Boolean" Then
                                _NewValue = CType(objResults, Boolean)
                            Else
                                ' Any other type is converted through its text, which must read
                                ' True or False. A numeric 1 becomes "1" here and throws, so it
                                ' ends in the Catch.
                                _NewValue = Convert.ToBoolean(objResults.ToString)
                            End If

                            'Only Update result if it has changed.
                            If fd.GetValue(EntityBindingSource.Current) <> _NewValue Then
                                fd.SetValue(EntityBindingSource.Current, _NewValue)
                            End If
                        Else
                            fd.SetValue(EntityBindingSource.Current, Nothing)
                        End If

                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr &
                                        vbCr &
                                        "ACT Field Alias:     " & IIf(fd.Alias <> Nothing, fd.Alias, fd.ColumnName) & vbCr &
                                        "ACT Field Type:       " & fd.ACTFieldType.ToString & vbCr &
                                        "SQL Field Name:      " & fd.Name & vbCr &
                                        vbCr &
                                        "SetValue Type :      Value.ToBoolean = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Calculated fields are rejected with a dialog before any write is tried, and the
                ' method returns False.
                Case Database.FieldDataType.Calculated
                    'SetValue is not supported for CALCULATED fields.
                    MessageBox.Show("Error in formula." & vbCr &
                      vbCr &
                      "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False

                ' View fields are rejected quietly: no dialog, no write, and False is returned.
                Case Database.FieldDataType.View
                    Return False

            End Select

        Catch ex As Exception
            ' This Catch covers the steps outside the typed cases, namely alias extraction, the
            ' descriptor lookup and the Select itself. It logs the error instead of showing it.
            LogError.Write(ex, "UpdateMathFieldResults")
            Return False
        End Try

        ' Reached after a successful write, an unchanged value, a cleared field, or an unlisted
        ' field type.
        Return True
    End Function

    ''' <summary>
    ''' Evaluates the expression and returns the value as a String, or Nothing when evaluation
    ''' throws. When that Nothing is passed to UpdateMathFieldResults, each typed case takes its
    ''' clearing branch.
    ''' </summary>
    Private Function GetMathResults(cRow As DataRow, ByVal txtexpression As String) As Object
        Try
            Dim objResults As Object = Nothing

            Dim UseDynamicCompiler As Boolean = False
            If UseDynamicCompiler = True Then
                Dim preferences_Impact As Preferences_Impact
                preferences_Impact = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\\Gallanex Impact V11\Gallanex.UI.Toolkit" & "\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

                If preferences_Impact.GetValue("MathFormula.Language") = "C#" Then
                    Dim CD As New CompilerDynamicCSharp(HostApplication, HostFramework, Me.FindForm)
                    CD.CompileAndRunCode("C#", txtexpression.ToString(), Me.FindForm, EntityBindingSource.Current, Nothing)
                Else
                    Dim CD As New CompilerDynamicVB(HostApplication, HostFramework, Me.FindForm)
                    CD.CompileAndRunCode("VB", txtexpression.ToString(), Me.FindForm, EntityBindingSource.Current)
                End If

            Else
                ' A new parser is built for every call, so no expression or result carries over
                ' between evaluations.
                Dim mParse As New Bestcode.MathParser.MathParser()
                ' Lets an uppercase X be typed as the multiplication sign. For example, "2X(3+4)"
                ' becomes "2*(3+4)", which should evaluate to 14. Every uppercase X in the text is
                ' replaced, not only the ones used as operators.
                txtexpression = txtexpression.Replace("X", "*")
                mParse.Expression = txtexpression.ToString()
                mParse.OptimizationOn = True
                ' The value is returned as text, so UpdateMathFieldResults takes the
                ' "System.String" branch for each field type and parses the text there. For
                ' example, 14 arrives as "14" and fits an Integer field.
                objResults = mParse.Value.ToString()
            End If

            Return objResults

        Catch ex As Exception
            ' The error is only logged. Control then falls through to Return Nothing, so the
            ' caller gets Nothing instead of an exception.
            LogError.Write(ex, "GetMathResults")
        End Try

        Return Nothing

    End Function


    ''' <summary>
    ''' Runs whenever a command-bar control changes its value. Only the note-colour command is acted
    ''' on, and every other key falls through the Select unchanged.
    ''' </summary>
    Private Sub uiCommandManager1_CommandControlValueChanged(sender As Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandControlValueChanged
        ' The context menu is closed first, so it is no longer open while the background is
        ' repainted.
        UiContextMenu1.Close()

        ' Both this key and each Case key are upper-cased, so the match ignores letter case.
        Dim lCmd As String = e.Command.Key.ToUpper

        Select Case lCmd
            Case mnuNote_Color.Key.ToString.ToUpper()
                ' ControlValue is cast straight to Color. A value of any other type would throw
                ' here, and this handler has no Catch around it.
                Dim SelectedColor As Color = CType(e.Command.ControlValue, Color)
                ' Colors.Lighten derives a second colour from the picked one using the factor
                ' 0.15. BackColorGradient receives that derived colour first and the picked colour
                ' second.
                Dim dControl As Color = Colors.Lighten(SelectedColor, 0.15)
                BackColorGradient(dControl, SelectedColor)
                dragging = False


        End Select

    End Sub

End Class
