' Evaluates a math formula row and writes the result into one field of the sub-entity record that
' EntityBindingSource.Current points to. GetMathResults turns the expression text into a value. If
' the row's Dynamic column is true, it runs the text as code through Compiler.CompileAndRunCode.
' Otherwise it hands the text to a Bestcode math parser. UpdateMathFieldResults takes such a
' result, finds the field named in the row's ResultField, and converts the value to that field's
' ACT type before setting it. Both methods log exceptions instead of raising them, so callers only
' ever see a value, Nothing, or a Boolean.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.Reflection
Imports Act.Framework.MutableEntities
Imports Act.Framework.MutableEntityViews
Imports Act.UI
Imports Act.UI.Core
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI
Imports Janus.Windows.UI.Dock
Imports DevComponents.DotNetBar.Controls
Imports System.Data
Imports Janus.Windows.CalendarCombo
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms

#End Region

Partial Public Class frmSubEntityItemEditGallanex
    Inherits Form

    'Public Declarations

    'Private Declarations


#Region " Methods (2) "

#Region "   Private Methods (2)"

    ''' <summary>
    ''' Returns False when the alias matches no field, when the field is CALC or FILE, or when
    ''' converting or setting fails inside a type branch. It returns True otherwise, including for
    ''' field types not listed in the Select and after an outer exception has been logged. When
    ''' isTxtExpressionGood is False or the result equals Nothing, it writes a type default: Nothing
    ''' for text and date fields, Decimal.Zero, 0 or False for the others.
    ''' </summary>
    Private Function UpdateMathFieldResults(ByVal cRow As DataRow, ByVal objResults As Object, ByVal isTxtExpressionGood As Boolean) As Boolean
        Try
            Dim sqlField As String
            sqlField = CStr(cRow("ResultField"))
            ' Keeps the text between the first "[" and the first "]", so "Table.[Total Cost]"
            ' yields "Total Cost". With no brackets both IndexOf calls give -1, so the length is
            ' -1 - (-1) - 1 = -1. Substring then throws, the outer Catch logs it, and the method
            ' returns True without touching any field.
            sqlField = sqlField.Substring(sqlField.IndexOf("[") + 1, sqlField.IndexOf("]") - sqlField.IndexOf("[") - 1)

            Dim cField As CustomEntityFieldDescriptor
            cField = CustomSubEntity.GetFieldDescriptorByAlias(sqlField, EntityManager)
            If cField Is Nothing Then Return False
            ' The text "Infinity" or "NaN", compared case-insensitively, is replaced by "0", so
            ' the numeric branches below convert a zero instead of failing on that text.
            If objResults.ToString.ToUpper = "Infinity".ToUpper Then objResults = "0"
            If objResults.ToString.ToUpper = "NaN".ToUpper Then objResults = "0"

            Select Case cField.ACTFieldType
                Case DataDictionaryFieldType.VARCHAR, DataDictionaryFieldType.FORMULA, DataDictionaryFieldType.DROPDOWN, DataDictionaryFieldType.COMBO, DataDictionaryFieldType.PICTURE, DataDictionaryFieldType.MEMO, DataDictionaryFieldType.EMAIL, DataDictionaryFieldType.URL
                    Try
                        ' And does not short-circuit, so the result is compared with Nothing even
                        ' when the expression flag is False; either condition failing clears the
                        ' field instead.
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim val As String = Nothing
                            If objResults.GetType().ToString = "System.String" Then
                                val = CStr(objResults.ToString)
                            Else
                                val = objResults.ToString
                            End If

                            ' SetValue is called only when the stored value differs, so a
                            ' recalculation that yields the same text leaves the record untouched.
                            If cField.GetValue(EntityBindingSource.Current) <> val Then
                                cField.SetValue(EntityBindingSource.Current, val)
                            End If
                        Else
                            cField.SetValue(EntityBindingSource.Current, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & ControlChars.Cr & ControlChars.Cr & "ACT Field Alias:     " & IIf(cField.Alias <> Nothing, cField.Alias, cField.ColumnName) & ControlChars.Cr & "ACT Field Type:      " & cField.ACTFieldType.ToString & ControlChars.Cr & "SQL Field Name:      " & cField.Name & ControlChars.Cr & ControlChars.Cr & "SetValue Type :      Value.ToString = " & objResults.GetType().ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case DataDictionaryFieldType.DATE1, DataDictionaryFieldType.DATETIME, DataDictionaryFieldType.TIME, DataDictionaryFieldType.LOOKUP
                    Try
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim dt As DateTime = Nothing
                            If objResults.GetType().ToString = "System.String" Then
                                ' Convert.ToDateTime parses with the current culture. Text it
                                ' cannot read throws a FormatException, which the Catch below
                                ' reports before returning False.
                                dt = Convert.ToDateTime(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.DateTime" Then
                                dt = CDate(objResults)
                            Else
                                dt = Convert.ToDateTime(objResults.ToString)
                            End If

                            ' The new date is compared with the stored value first, so an
                            ' unchanged date does not trigger SetValue.
                            If cField.GetValue(EntityBindingSource.Current) <> dt Then
                                cField.SetValue(EntityBindingSource.Current, dt)
                            End If
                        Else
                            cField.SetValue(EntityBindingSource.Current, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & ControlChars.Cr & ControlChars.Cr & "ACT Field Alias:     " & IIf(cField.Alias <> Nothing, cField.Alias, cField.ColumnName) & ControlChars.Cr & "ACT Field Type:      " & cField.ACTFieldType.ToString & ControlChars.Cr & "SQL Field Name:      " & cField.Name & ControlChars.Cr & ControlChars.Cr & "SetValue Type :      Value.ToString = " & objResults.GetType().ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case DataDictionaryFieldType.CURRENCY
                    Try
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim dec As Decimal = Nothing
                            If objResults.GetType().ToString = "System.String" Then
                                dec = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.Decimal" Then
                                dec = CDec(objResults)
                            Else
                                dec = Convert.ToDecimal(objResults.ToString)
                            End If

                            ' The value is read back after SetValue. A stored value that still
                            ' differs only raises a message box; the method still goes on to
                            ' return True.
                            If cField.GetValue(EntityBindingSource.Current) <> dec Then
                                cField.SetValue(EntityBindingSource.Current, dec)
                                If cField.GetValue(EntityBindingSource.Current) <> dec Then MessageBox.Show("Value was not updated in field: " & cField.DisplayName, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        Else
                            ' Unlike text and date fields, a bad expression or empty result sets a
                            ' currency field to zero rather than Nothing.
                            cField.SetValue(EntityBindingSource.Current, Decimal.Zero)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & ControlChars.Cr & ControlChars.Cr & "ACT Field Alias:     " & IIf(cField.Alias <> Nothing, cField.Alias, cField.ColumnName) & ControlChars.Cr & "ACT Field Type:      " & cField.ACTFieldType.ToString & ControlChars.Cr & "SQL Field Name:      " & cField.Name & ControlChars.Cr & ControlChars.Cr & "SetValue Type :      Value.ToDecimal = " & objResults.GetType().ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case DataDictionaryFieldType.NUMERIC
                    Try
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim dec As Decimal = Nothing
                            If objResults.GetType().ToString = "System.String" Then
                                dec = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.Decimal" Then
                                dec = CDec(objResults)
                            Else
                                dec = Convert.ToDecimal(objResults.ToString)
                            End If

                            ' Numeric fields follow the currency conversion rules but skip the
                            ' read-back check after setting.
                            If cField.GetValue(EntityBindingSource.Current) <> dec Then cField.SetValue(EntityBindingSource.Current, dec)
                        Else
                            cField.SetValue(EntityBindingSource.Current, Decimal.Zero)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & ControlChars.Cr & ControlChars.Cr & "ACT Field Alias:     " & IIf(cField.Alias <> Nothing, cField.Alias, cField.ColumnName) & ControlChars.Cr & "ACT Field Type:      " & cField.ACTFieldType.ToString & ControlChars.Cr & "SQL Field Name:      " & cField.Name & ControlChars.Cr & ControlChars.Cr & "SetValue Type :      objResults.ToDecimal = " & objResults.GetType().ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case DataDictionaryFieldType.INTEGER
                    Try
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim entityInt As Int32 = 0

                            If objResults.GetType().ToString = "System.String" Then
                                ' Text is parsed as a decimal and rounded with Math.Round, whose
                                ' default rounds halves to the even neighbour. "2.5" becomes 2,
                                ' "3.5" becomes 4, and "7.6" becomes 8. A value outside the Int32
                                ' range throws OverflowException, which is reported below.
                                Dim dec As Decimal = Math.Round(Convert.ToDecimal(objResults.ToString))
                                entityInt = Convert.ToInt32(dec.ToString)
                            ElseIf objResults.GetType().ToString = "System.Int32" Then
                                entityInt = CInt(objResults)
                            ElseIf objResults.ToString.IndexOf(".") <> -1 Then
                                entityInt = Convert.ToInt32(System.Math.Round(Convert.ToDecimal(objResults)))
                            Else
                                entityInt = Convert.ToInt32(objResults.ToString)
                            End If

                            If cField.GetValue(EntityBindingSource.Current) <> entityInt Then cField.SetValue(EntityBindingSource.Current, entityInt)

                        Else
                            ' A bad expression or empty result stores 0 in an integer field.
                            cField.SetValue(EntityBindingSource.Current, 0)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & ControlChars.Cr & ControlChars.Cr & "ACT Field Alias:     " & IIf(cField.Alias <> Nothing, cField.Alias, cField.ColumnName) & ControlChars.Cr & "ACT Field Type:       " & cField.ACTFieldType.ToString & ControlChars.Cr & "SQL Field Name:      " & cField.Name & ControlChars.Cr & ControlChars.Cr & "SetValue Type :      Value.ToInt32 = " & objResults.GetType().ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case DataDictionaryFieldType.BOOLEAN
                    Try
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim bBool As Boolean = False

                            If objResults.GetType().ToString = "System.String" Then
                                ' Convert.ToBoolean on text accepts only "True" or "False",
                                ' ignoring case and surrounding spaces. Text such as "1" or "yes"
                                ' throws and is reported, so the method returns False.
                                bBool = Convert.ToBoolean(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.Boolean" Then
                                bBool = CBool(objResults)
                            Else
                                bBool = Convert.ToBoolean(objResults.ToString)
                            End If

                            If cField.GetValue(EntityBindingSource.Current) <> bBool Then cField.SetValue(EntityBindingSource.Current, bBool)

                        Else
                            ' A bad expression or empty result stores False in a boolean field.
                            cField.SetValue(EntityBindingSource.Current, False)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & ControlChars.Cr & ControlChars.Cr & "ACT Field Alias:     " & IIf(cField.Alias <> Nothing, cField.Alias, cField.ColumnName) & ControlChars.Cr & "ACT Field Type:       " & cField.ACTFieldType.ToString & ControlChars.Cr & "SQL Field Name:      " & cField.Name & ControlChars.Cr & ControlChars.Cr & "SetValue Type :      Value.ToBoolean = " & objResults.GetType().ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Calculated fields are refused with a message, and the method returns False
                ' without writing anything.
                Case DataDictionaryFieldType.CALC
                    MessageBox.Show("Error in formula." & ControlChars.Cr & ControlChars.Cr & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False

                ' File fields are refused silently; nothing is written and no message is shown.
                Case DataDictionaryFieldType.FILE
                    Return False

            End Select

        Catch ex As Exception
            ' Errors outside the per-type Try blocks, such as a malformed ResultField or a failed
            ' descriptor lookup, are only logged. Control then falls through to Return True.
            LogError.Write(ex, "UpdateMathFieldResults")
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns the parser's result as a string for static rows, whatever CompileAndRunCode returns
    ''' for dynamic rows, and Nothing after any logged exception.
    ''' </summary>
    Private Function GetMathResults(ByVal cRow As DataRow, ByVal txtexpression As String) As Object
        Try
            Dim strResults As Object = Nothing
            Dim bDynamic As Boolean = False

            ' A DBNull in the Dynamic column is treated as False, so the row goes to the math
            ' parser.
            If Not cRow("Dynamic") Is DBNull.Value Then
                bDynamic = CBool(cRow("Dynamic"))
            End If

            If bDynamic Then
                ' The dynamic code receives the form found by FindForm, which for a Form is the
                ' form itself.
                strResults = Compiler.CompileAndRunCode(txtexpression, Me.FindForm)

            Else
                ' Only the exact preference text "FALSE" wraps the expression in double quotes;
                ' any other value leaves it as written.
                If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                    'Literal return will allow entity expression to be used to manipulate string fields.
                    txtexpression = """" & txtexpression & """"
                End If

                'Math Parser module
                Dim mathParser As Bestcode.MathParser.MathParser
                ' A new parser is created on every call, so no expression or state carries over
                ' between rows.
                mathParser = New Bestcode.MathParser.MathParser

                ' Replace X for * multiplacation
                txtexpression = txtexpression.Replace(" X ", " * ")

                ' The earlier Replace turns " X " into " * " only when spaces surround the X, so
                ' "2 X 3" becomes "2 * 3" while "2X3" is passed on unchanged.
                mathParser.Expression = txtexpression
                mathParser.OptimizationOn = True
                ' A Nothing format provider makes the result text follow current-culture
                ' formatting. The Convert calls in UpdateMathFieldResults parse with the same
                ' culture.
                strResults = mathParser.Value.ToString(CType(Nothing, IFormatProvider))
            End If

            Return strResults

        Catch ex As Exception
            LogError.Write(ex, "GetMathResults")
        End Try

        ' This line is reached only when the Catch above has logged an exception.
        Return Nothing
    End Function

#End Region

#End Region

    ''' <summary>
    ''' Handler signature for sub-entity item events, carrying the item details in
    ''' CustomEntityItemEventArgs.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    ''' <summary>
    ''' Handler signature for sub-entity UI events, which carry only plain EventArgs.
    ''' </summary>
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As EventArgs)

End Class
