' Evaluates a math expression that a user wrote and writes the result into a field of the ACT
' contact currently shown, for the plugin class's Math tab. Math_GetResults reads a settings row
' to decide between compiling the expression as dynamic VB and handing it to the Bestcode math
' parser. It returns the result, or Nothing on failure. Math_UpdateContact takes a result object
' and converts it to the target field's data type. It writes the value only when it differs from
' the stored one, then calls Update on the current contact. Both methods work on HostApplication's
' current contact and report failures through message boxes and LogError instead of throwing.
Imports Gallanex.Common.Classes

Imports Act.Framework.MutableEntities
Imports System.Data.SqlClient
Imports System.Environment

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Views

Imports Janus.Windows.GridEX
Imports Infragistics.Win.UltraWinExplorerBar

Partial Public Class ImpactforACT
    ' Implements the IPlugin interface. As a rule, this interface should be
    ' used for all ACT 3.x or 4.x plug-ins.

    Implements Act.UI.IPlugin

#Region "Math Tab"
    ''' <summary>
    ''' Returns False when the descriptor is missing, the field type is Formula or Unknown, a
    ''' conversion or SetValue fails, or Update throws, and True otherwise. The cRow argument is
    ''' never read here. When isTxtExpressionGood is False or the result is empty, the field is
    ''' cleared with Nothing instead of being converted.
    ''' </summary>
    Private Function Math_UpdateContact(ByVal ResultsFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor, _
    ByVal cRow As DataRow, ByVal objResults As Object, ByVal isTxtExpressionGood As Boolean) As Boolean

        Try

            ' Without a descriptor there is no field to write, so the contact is neither changed
            ' nor synced.
            If ResultsFieldDescriptor Is Nothing Then Return False

            '--- First check for "Infinity" or "NaN"
            If Not objResults Is Nothing Then
                ' Only an exact text match, in any letter case, becomes "0", so a result whose
                ' text is "-Infinity" is left as it is. The replacement is a String, so a numeric
                ' field then takes its string-conversion path and receives zero.
                If objResults.ToString.ToUpper = "Infinity".ToUpper Then objResults = "0"
                If objResults.ToString.ToUpper = "NaN".ToUpper Then objResults = "0"
            End If

            ' Each branch converts objResults to the field's kind of value. A field type that
            ' matches no Case writes nothing but still reaches the Update below.
            Select Case ResultsFieldDescriptor.ACTFieldType

                '--- String
                Case Act.Framework.Database.FieldDataType.AnsiString, _
                      Act.Framework.Database.FieldDataType.Hyperlink, _
                      Act.Framework.Database.FieldDataType.MultilineAnsiString, _
                      Act.Framework.Database.FieldDataType.MultilineUnicodeString, _
                      Act.Framework.Database.FieldDataType.PhoneNumber, _
                      Act.Framework.Database.FieldDataType.SocialSecurityNumber, _
                      Act.Framework.Database.FieldDataType.UnicodeString, _
                      Act.Framework.Database.FieldDataType.ZipCode
                    Try

                        ' And evaluates both operands, which does no harm here because comparing
                        ' Nothing with Nothing does not throw. In VB an empty String equals
                        ' Nothing, so an empty result takes the Else branch and clears the field.
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim value As String = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                value = objResults.ToString()
                            Else
                                ' Any non-string result is turned into a String here by VB's
                                ' late-bound conversion.
                                value = objResults
                            End If

                            ' When the stored value already equals the new one, Exit Try skips
                            ' SetValue and continues after End Try, so the Update below still
                            ' runs.
                            If Not ResultsFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact) <> value Then Exit Try

                            ResultsFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, value)
                        Else
                            ' Setting Nothing covers both a failed expression and an empty result,
                            ' so an earlier result does not stay in the field.
                            ResultsFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Nothing)
                        End If

                    Catch ex As Exception
                        ' The dialog names the field by Alias, or by ColumnName when no alias is
                        ' set, and shows the runtime type of the result so the failing conversion
                        ' can be traced.
                        MessageBox.Show("Error SetValue: Could not update the results field." + _
                                                                                    vbCr + vbCr + "ACT Field Alias:     " & _
                                                                                    IIf(ResultsFieldDescriptor.Alias <> Nothing, ResultsFieldDescriptor.Alias, ResultsFieldDescriptor.ColumnName) & vbCr & _
                                                                                    "ACT Field Type:      " & ResultsFieldDescriptor.ACTFieldType.ToString & vbCr & _
                                                                                    "SQL Field Name:      " & ResultsFieldDescriptor.Name & vbCr & vbCr & _
                                                                                    "SetValue Type :      Value.ToString = " & If(objResults Is Nothing, "Nothing", objResults.GetType.ToString), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Returning here skips Update, so the contact is not synced after a failed
                        ' write.
                        Return False
                    End Try

                    '--- DateTime
                Case Act.Framework.Database.FieldDataType.Date, _
                     Act.Framework.Database.FieldDataType.DateAndTimeInMinutes, _
                     Act.Framework.Database.FieldDataType.DateInDays, _
                     Act.Framework.Database.FieldDataType.Time
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim value As DateTime = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                ' Convert.ToDateTime parses with the current culture, so the same
                                ' text can give different dates under different regional settings.
                                ' Text that cannot be parsed throws and is reported by the catch
                                ' below.
                                value = Convert.ToDateTime(objResults.ToString())
                            ElseIf objResults.GetType.ToString = "System.DateTime" Then
                                value = objResults
                            Else
                                ' Other types are converted through their text, so any object
                                ' whose ToString gives a parsable date is accepted.
                                value = Convert.ToDateTime(objResults.ToString())
                            End If

                            ' The skip-if-unchanged rule is the same as in the string branch, and
                            ' Update still runs afterwards.
                            If Not ResultsFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact) <> value Then Exit Try

                            ResultsFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, value)
                        Else
                            ResultsFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + _
                                                                                    vbCr + vbCr + "ACT Field Alias:     " & _
                                                                                    IIf(ResultsFieldDescriptor.Alias <> Nothing, ResultsFieldDescriptor.Alias, ResultsFieldDescriptor.ColumnName) & vbCr & _
                                                                                    "ACT Field Type:      " & ResultsFieldDescriptor.ACTFieldType.ToString & vbCr & _
                                                                                    "SQL Field Name:      " & ResultsFieldDescriptor.Name & vbCr & vbCr & _
                                                                                    "SetValue Type :      Value.ToString = " & If(objResults Is Nothing, "Nothing", objResults.GetType.ToString), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                    '--- Currency
                Case Act.Framework.Database.FieldDataType.Currency
                    Try
                        ' As in the string branch, an empty text result compares equal to Nothing
                        ' and clears the field.
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim value As Decimal = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                value = Convert.ToDecimal(objResults.ToString())
                            ElseIf objResults.GetType.ToString = "System.Decimal" Then
                                value = objResults
                            ElseIf objResults.GetType.ToString = "System.Double" Then
                                ' A Double is converted to Decimal directly, not through its text.
                                ' A Double outside the Decimal range throws OverflowException,
                                ' which the catch below reports.
                                value = New Decimal(CDbl(objResults))
                            Else
                                value = Convert.ToDecimal(objResults.ToString())
                            End If

                            If Not ResultsFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact) <> value Then Exit Try

                            ResultsFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, value)
                        Else
                            ResultsFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + _
                                                                                    vbCr + vbCr + "ACT Field Alias:     " & _
                                                                                    IIf(ResultsFieldDescriptor.Alias <> Nothing, ResultsFieldDescriptor.Alias, ResultsFieldDescriptor.ColumnName) & vbCr & _
                                                                                    "ACT Field Type:      " & ResultsFieldDescriptor.ACTFieldType.ToString & vbCr & _
                                                                                    "SQL Field Name:      " & ResultsFieldDescriptor.Name & vbCr & vbCr & _
                                                                                    "SetValue Type :      Value.ToDecimal = " & If(objResults Is Nothing, "Nothing", objResults.GetType.ToString), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                    '--- Decimal
                Case Act.Framework.Database.FieldDataType.Decimal
                    Try
                        ' This test uses AndAlso, unlike the string, date and currency branches,
                        ' so ToString is called only on a non-null result. Nothing or empty text
                        ' clears the field.
                        If isTxtExpressionGood And objResults IsNot Nothing AndAlso objResults.ToString <> String.Empty Then
                            Dim value As Decimal = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                value = Convert.ToDecimal(objResults.ToString())
                            ElseIf objResults.GetType.ToString = "System.Decimal" Then
                                value = objResults
                            Else
                                value = Convert.ToDecimal(objResults.ToString())
                            End If

                            If Not ResultsFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact) <> value Then Exit Try

                            ResultsFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, value)
                        Else
                            ResultsFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + _
                                                                                    vbCr + vbCr + "ACT Field Alias:     " & _
                                                                                    IIf(ResultsFieldDescriptor.Alias <> Nothing, ResultsFieldDescriptor.Alias, ResultsFieldDescriptor.ColumnName) & vbCr & _
                                                                                    "ACT Field Type:      " & ResultsFieldDescriptor.ACTFieldType.ToString & vbCr & _
                                                                                    "SQL Field Name:      " & ResultsFieldDescriptor.Name & vbCr & vbCr & _
                                                                                    "SetValue Type :      objResults.ToDecimal = " & If(objResults Is Nothing, "Nothing", objResults.GetType.ToString), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                    '--- Integer
                Case Act.Framework.Database.FieldDataType.Integer
                    Try
                        If isTxtExpressionGood And objResults IsNot Nothing AndAlso objResults.ToString <> String.Empty Then
                            Dim value As Integer = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                ' Text is parsed as Decimal and rounded before conversion.
                                ' Math.Round on a Decimal rounds halves to even, so "2.5" gives 2,
                                ' "3.5" gives 4 and "7.6" gives 8.
                                value = Convert.ToInt32(Math.Round(Convert.ToDecimal(objResults.ToString())).ToString())
                            ElseIf objResults.GetType.ToString = "System.Integer" Then
                                value = objResults
                            Else
                                ' Non-string results go through their text without rounding. A
                                ' Double 2.5 becomes "2.5", which Convert.ToInt32 rejects with a
                                ' FormatException that the catch reports.
                                value = Convert.ToInt32(objResults.ToString())
                            End If

                            If Not ResultsFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact) <> value Then Exit Try

                            ResultsFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, value)
                        Else
                            ResultsFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + _
                                                                                    vbCr + vbCr + "ACT Field Alias:     " & _
                                                                                    IIf(ResultsFieldDescriptor.Alias <> Nothing, ResultsFieldDescriptor.Alias, ResultsFieldDescriptor.ColumnName) & vbCr & _
                                                                                    "ACT Field Type:       " & ResultsFieldDescriptor.ACTFieldType.ToString & vbCr & _
                                                                                    "SQL Field Name:      " & ResultsFieldDescriptor.Name & vbCr & vbCr & _
                                                                                    "SetValue Type :      Value.ToInt32 = " & If(objResults Is Nothing, "Nothing", objResults.GetType.ToString), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                    '--- Boolean
                Case Act.Framework.Database.FieldDataType.Boolean
                    Try
                        If isTxtExpressionGood And objResults IsNot Nothing AndAlso objResults.ToString <> String.Empty Then
                            Dim value As Boolean = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                ' Text is compared in upper case, so "yes", "Yes" and "YES" all
                                ' give True, and the digits "1" and "0" are accepted alongside the
                                ' words.
                                Select Case objResults.ToString.ToUpper
                                    Case "YES", "TRUE", "1"
                                        value = True
                                    Case "NO", "FALSE", "0"
                                        value = False
                                    Case Else
                                        ' Any other text goes to Convert.ToBoolean, which rejects
                                        ' text such as "Y" with a FormatException handled by the
                                        ' catch below.
                                        value = Convert.ToBoolean(objResults.ToString())
                                End Select

                            ElseIf objResults.GetType.ToString = "System.Boolean" Then
                                value = objResults
                            Else
                                ' Values that are neither String nor Boolean go through their
                                ' text, so an Integer 1 becomes "1", which Convert.ToBoolean
                                ' rejects.
                                value = Convert.ToBoolean(objResults.ToString())
                            End If


                            If Not ResultsFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact) <> value Then Exit Try

                            ResultsFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, value)
                        Else
                            ResultsFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + _
                                                                                    vbCr + vbCr + "ACT Field Alias:     " & _
                                                                                    IIf(ResultsFieldDescriptor.Alias <> Nothing, ResultsFieldDescriptor.Alias, ResultsFieldDescriptor.ColumnName) & vbCr & _
                                                                                    "ACT Field Type:       " & ResultsFieldDescriptor.ACTFieldType.ToString & vbCr & _
                                                                                    "SQL Field Name:      " & ResultsFieldDescriptor.Name & vbCr & vbCr & _
                                                                                    "SetValue Type :      Value.ToBoolean = " & If(objResults Is Nothing, "Nothing", objResults.GetType.ToString), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                    '--- Calculated
                Case Act.Framework.Database.FieldDataType.Formula
                    ' Formula fields are refused. The user is told, and the method returns False
                    ' before Update.
                    MessageBox.Show("Error in formula." & vbCr & vbCr & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False

                    '--- Unknown
                Case Act.Framework.Database.FieldDataType.Unknown
                    ' Unknown field types are refused silently, with no message and no Update.
                    Return False
            End Select

            ' --- Sync Database
            Dim thisContact As Act.Framework.Contacts.Contact = HostApplication.ApplicationState.CurrentContact
            ' Update runs after every branch that did not return, including the case where
            ' SetValue was skipped because the value had not changed.
            thisContact.Update() 'Syncs the record to the database...

        Catch ex As Exception
            ' Failures here, including a failed Update, are logged, and the function returns
            ' False.
            LogError.Write(ex, "UpdateMathFieldResultsContact")
            ' A False from here can follow a SetValue that already changed the contact object when
            ' the sync itself failed.
            Return False
        End Try

        ' True means a branch finished and Update succeeded, even when no value changed.
        Return True

    End Function

    ''' <summary>
    ''' Returns a String on the parser path, whatever CompilerDynamicVB.Run returns on the dynamic
    ''' path, or Nothing after any failure. cRow must have a "Dynamic" column, which the catch may
    ''' change and save. NewValue is read only on the dynamic path, where its ToString is called, so
    ''' Nothing there ends in the catch.
    ''' </summary>
    Private Function Math_GetResults(ByVal cRow As DataRow, ByVal txtexpression As String, ByVal NewValue As Object) As Object
        '-----------------------------------------------------------------------------------------------------------------
        ' Purpose:  Returns the results of the expression
        ' input: Expression field
        ' Output: None
        ' Returns: Object
        ' Assumptions: necessary MathParse library exists
        ' Effects: None
        ' Constraints: None
        ' Exceptions: None thrown
        '-----------------------------------------------------------------------------------------------------------------


        'Assumptions: That the MathParser exists
        Try
            Dim oResults As Object = Nothing

            '--- First Check to see if it should be calculated dynamically
            Dim isDynamic As Boolean = False
            ' A DBNull flag counts as not dynamic, so such rows are evaluated by the math parser.
            If cRow.Item("Dynamic") IsNot DBNull.Value Then isDynamic = CBool(cRow.Item("Dynamic"))

            If isDynamic Then
                Dim oCompilerVB As New CompilerDynamicVB(HostApplication, HostFramework, NewValue.ToString)
                ' On this path only an X or x with a space on each side becomes *, so "2 X 3"
                ' becomes "2 * 3" while "2X3" is passed unchanged.
                oResults = oCompilerVB.Run(txtexpression.Replace(" X ", " * ").Replace(" x ", " * "), True, HostApplication)
            Else
                '--- The MathParse does not like 'X' for '*', but it has no problem with 'x'
                '---   So just to make sure that we are clear, we'll replace the 'X' with '*'
                '---   because people create the Math expressions
                Dim oParser As New Bestcode.MathParser.MathParser
                ' An X or x becomes * unless a letter comes before it, so letters inside names
                ' stay: "2 x 3" becomes "2 * 3", and "max(2,3)" reaches the parser as it is.
                txtexpression = System.Text.RegularExpressions.Regex.Replace(txtexpression, "(?<![A-Za-z])X", "*")
                txtexpression = System.Text.RegularExpressions.Regex.Replace(txtexpression, "(?<![A-Za-z])x", "*")
                oParser.Expression = txtexpression
                oParser.OptimizationOn = True
                ' The parser's value is returned as its text, not as a number.
                oResults = oParser.Value.ToString(Nothing)
            End If

            Return oResults

        Catch excep As Exception
            Try
                ' When the exception wraps another, only the inner message is shown, and Exit Try
                ' skips the offer to switch to dynamic evaluation.
                If excep.InnerException IsNot Nothing Then
                    MessageBox.Show(excep.InnerException.Message, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Try
                End If

                Dim strNewValue As String = String.Empty
                ' If the parser path reached the replacement, txtexpression has already had X and
                ' x replaced, so "2 X 3" appears here as "2 * 3".
                strNewValue = "The math Parser could not calculate the expression: " & txtexpression & _
                              vbCr & vbCr & "Do you want to try this as a dynamic expression?"
                ' The offer is made whichever path failed, including when the row was already
                ' dynamic.
                If MessageBox.Show(strNewValue, "Math", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    cRow.Item("Dynamic") = True
                    ' AcceptChanges commits every pending change in the row's table, not only this
                    ' flag, before the functions data set is saved.
                    cRow.Table.AcceptChanges()
                    ' The new flag affects only later calls, and this call still returns Nothing.
                    Preferences.SaveMathFunctionsDataSet(oDSMathFunctions)
                End If

            Catch ex As Exception
                ' A failure while prompting or saving is logged under its own tag, separate from
                ' the original error logged next.
                LogError.Write(ex, "GetMathResults:2")
            End Try

            ' The original exception is logged in every failure case, after any message or prompt.
            LogError.Write(excep, "GetMathResults")
        End Try

        ' Reached only through the catch. Passed to Math_UpdateContact, a Nothing result makes it
        ' clear the target field.
        Return Nothing

    End Function

#End Region

End Class
