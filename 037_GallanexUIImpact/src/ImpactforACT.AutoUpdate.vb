' Evaluates a formula and writes its result into the current contact in the host application.
' Math_GetResults checks the row's Dynamic column and chooses a path. When the flag is true, the
' expression runs through CompilerDynamicVB. Otherwise it runs through the Bestcode MathParser,
' and the result comes back as text. Math_UpdateContact takes a result of any type. It converts
' the result to the target field's type, writes it only when it differs from the stored value, and
' then calls Update on the contact. Both methods act on
' HostApplication.ApplicationState.CurrentContact. If the parser fails and the user agrees, the
' Dynamic flag is switched on in the oDSMathFunctions data and saved.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework
Imports Act.Framework.Database
Imports Bestcode.MathParser

#End Region

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin


    ''' <summary>
    ''' Writes one formula result into the current contact, converted to the field's type. It
    ''' returns False for a missing descriptor, a Calculated or Link field, or a failed
    ''' conversion. Errors thrown outside the per-type blocks are logged, and the method
    ''' returns False.
    ''' </summary>
    Private Function Math_UpdateContact(ByVal ResultsFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor, ByVal cRow As DataRow, ByVal objResults As Object, ByVal isTxtExpressionGood As Boolean) As Boolean

        ' The outer Try covers the bad-number checks, the Calculated message and the final Update.
        ' Failures inside the per-type blocks are handled by their own Catch, which shows a
        ' message instead of logging.
        Try
            If ResultsFieldDescriptor Is Nothing Then
                Return False
            End If

            'Check for Bad Numbers
            If (objResults Is Nothing) = False Then
                ' Only the exact text "Infinity", in any letter case, is replaced with "0".
                ' "-Infinity" does not match and goes on to the conversions below.
                If objResults.ToString().ToUpper = "Infinity".ToUpper Then
                    objResults = "0"
                End If

                ' A NaN result is also stored as "0" rather than passed to a numeric conversion.
                If objResults.ToString().ToUpper = "NaN".ToUpper Then
                    objResults = "0"
                End If
            End If

            'Update based on Field Type
            Select Case ResultsFieldDescriptor.ACTFieldType
                    ' String, Memo, Html, Text
                Case FieldDataType.Html,
                FieldDataType.Memo,
                FieldDataType.String,
                FieldDataType.Text,
                FieldDataType.Dictionary,
                FieldDataType.MultiDictionary,
                FieldDataType.Hyperlink
                    ' In each field-type block, a failed conversion or SetValue shows a message
                    ' box and returns False before Update is reached, so nothing is saved for that
                    ' contact.
                    Try
                        ' A result flagged as bad, or a result of Nothing, clears the field. VB
                        ' compares a String result with Nothing as an empty string, so "" also
                        ' takes the Else path here.
                        If isTxtExpressionGood And (objResults <> Nothing) Then

                            Dim objnewValue As String = Nothing

                            ' The type is checked by its full name. A String is kept as is, and
                            ' any other type goes through Convert.ToString.
                            If objResults.GetType.ToString = "System.String" Then
                                objnewValue = CType(objResults.ToString(), String)
                            Else
                                objnewValue = Convert.ToString(objResults)
                            End If

                            ' The stored value is compared first, so SetValue runs only when the
                            ' new text differs.
                            If ResultsFieldDescriptor.GetValue(Me.HostApplication.ApplicationState.CurrentContact) <> objnewValue Then
                                ResultsFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentContact, objnewValue)
                            End If
                        Else
                            ResultsFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentContact, Nothing)
                        End If

                    Catch ex As Exception
                        ' The message names the field by its alias, or by its column name when the
                        ' alias is empty. It adds the field type, the SQL name and the runtime
                        ' type of the result, which helps trace which mapping failed.
                        MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + "ACT Field Alias:     " + IIf(ResultsFieldDescriptor.Alias <> Nothing, ResultsFieldDescriptor.Alias, ResultsFieldDescriptor.ColumnName) + vbCr + "ACT Field Type:      " + ResultsFieldDescriptor.ACTFieldType.ToString + vbCr + "SQL Field Name:      " + ResultsFieldDescriptor.Name + vbCr + vbCr + "SetValue Type :      Value.ToString = " + If(objResults Is Nothing, "Nothing", objResults.GetType.ToString), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                    ' Date / Time
                Case FieldDataType.Date,
                FieldDataType.DateOnly,
                FieldDataType.Time,
                FieldDataType.TimeOnly
                    Try
                        If isTxtExpressionGood And (objResults <> Nothing) Then

                            ' Assigning Nothing to a Date gives DateTime.MinValue, but each branch
                            ' below overwrites it.
                            Dim objnewValue As Date = Nothing

                            If objResults.GetType.ToString = "System.String" Then
                                ' Text is parsed with the current culture. Text that isn't a date
                                ' throws FormatException, which the Catch below reports.
                                objnewValue = CType(Convert.ToDateTime(objResults.ToString()), Date)
                            ElseIf objResults.GetType.ToString = "System.DateTime" Then
                                objnewValue = CType(objResults, Date)
                            Else
                                objnewValue = CType(Convert.ToDateTime(objResults.ToString()), Date)
                            End If

                            If ResultsFieldDescriptor.GetValue(Me.HostApplication.ApplicationState.CurrentContact) <> objnewValue Then
                                ResultsFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentContact, objnewValue)
                            End If
                        Else
                            ResultsFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentContact, Nothing)
                        End If

                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + "ACT Field Alias:     " + IIf(ResultsFieldDescriptor.Alias <> Nothing, ResultsFieldDescriptor.Alias, ResultsFieldDescriptor.ColumnName) + vbCr + "ACT Field Type:      " + ResultsFieldDescriptor.ACTFieldType.ToString + vbCr + "SQL Field Name:      " + ResultsFieldDescriptor.Name + vbCr + vbCr + "SetValue Type :      Value.ToString = " + If(objResults Is Nothing, "Nothing", objResults.GetType.ToString), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Currency accepts a String, a Decimal or a Double directly, and any other type
                ' through its text. A Double outside the Decimal range throws OverflowException
                ' and is reported below.
                Case FieldDataType.Currency
                    Try
                        If isTxtExpressionGood And (objResults <> Nothing) Then

                            Dim objnewValue As Decimal

                            If objResults.GetType.ToString = "System.String" Then
                                objnewValue = CType(Convert.ToDecimal(objResults.ToString()), Decimal)
                            ElseIf objResults.GetType.ToString = "System.Decimal" Then
                                objnewValue = CType(objResults, Decimal)
                            ElseIf objResults.GetType.ToString = "System.Double" Then
                                objnewValue = CType(objResults, Decimal)
                            Else
                                objnewValue = Convert.ToDecimal(objResults.ToString())
                            End If

                            If ResultsFieldDescriptor.GetValue(Me.HostApplication.ApplicationState.CurrentContact) <> objnewValue Then
                                ResultsFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentContact, objnewValue)
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentContact, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + "ACT Field Alias:     " + IIf(ResultsFieldDescriptor.Alias <> Nothing, ResultsFieldDescriptor.Alias, ResultsFieldDescriptor.ColumnName) + vbCr + "ACT Field Type:      " + ResultsFieldDescriptor.ACTFieldType.ToString + vbCr + "SQL Field Name:      " + ResultsFieldDescriptor.Name + vbCr + vbCr + "SetValue Type :      Value.ToDecimal = " + If(objResults Is Nothing, "Nothing", objResults.GetType.ToString), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case FieldDataType.Number
                    Try
                        ' This test, and the Integer and Boolean tests after it, also treats an
                        ' empty string as a missing result and clears the field.
                        If isTxtExpressionGood And Not (objResults Is Nothing OrElse objResults.ToString() = "") Then

                            Dim objnewValue As Decimal

                            If objResults.GetType.ToString = "System.String" Then
                                objnewValue = CType(Convert.ToDecimal(objResults.ToString()), Decimal)
                            ElseIf objResults.GetType.ToString = "System.Decimal" Then
                                objnewValue = CType(objResults, Decimal)
                            Else

                                ' Other types are converted through their text. For example, a
                                ' Double of 2.5 becomes "2.5" and then 2.5D, read with the current
                                ' culture.
                                objnewValue = Convert.ToDecimal(objResults.ToString())
                            End If

                            If ResultsFieldDescriptor.GetValue(Me.HostApplication.ApplicationState.CurrentContact) <> objnewValue Then
                                ResultsFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentContact, objnewValue)
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentContact, Nothing)
                        End If

                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + "ACT Field Alias:     " + IIf(ResultsFieldDescriptor.Alias <> Nothing, ResultsFieldDescriptor.Alias, ResultsFieldDescriptor.ColumnName) + vbCr + "ACT Field Type:      " + ResultsFieldDescriptor.ACTFieldType.ToString + vbCr + "SQL Field Name:      " + ResultsFieldDescriptor.Name + vbCr + vbCr + "SetValue Type :      objResults.ToDecimal = " + If(objResults Is Nothing, "Nothing", objResults.GetType.ToString), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case FieldDataType.Integer
                    Try
                        If isTxtExpressionGood And Not (objResults Is Nothing OrElse objResults.ToString() = "") Then

                            Dim objnewValue As Integer = 0

                            If objResults.GetType.ToString = "System.String" Then
                                ' A string result is rounded with Math.Round(Decimal), which
                                ' rounds halves to even. So "2.5" gives 2, "3.5" gives 4 and "2.7"
                                ' gives 3. A value outside the Int32 range makes Convert.ToInt32
                                ' throw.
                                Dim d As Decimal = System.Math.Round(Convert.ToDecimal(objResults.ToString()))
                                objnewValue = Convert.ToInt32(d.ToString())
                            ElseIf objResults.GetType.ToString = "System.Integer" Then
                                objnewValue = Convert.ToInt32(objResults)
                            Else
                                ' A non-string result goes through its text, so a fractional value
                                ' such as 2.5 becomes "2.5". Convert.ToInt32 throws
                                ' FormatException on that, and the Catch reports it.
                                objnewValue = Convert.ToInt32(objResults.ToString())
                            End If

                            If ResultsFieldDescriptor.GetValue(Me.HostApplication.ApplicationState.CurrentContact) <> objnewValue Then
                                ResultsFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentContact, objnewValue)
                            End If
                        Else
                            ResultsFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentContact, Nothing)
                        End If

                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + "ACT Field Alias:     " + IIf(ResultsFieldDescriptor.Alias <> Nothing, ResultsFieldDescriptor.Alias, ResultsFieldDescriptor.ColumnName) + vbCr + "ACT Field Type:       " + ResultsFieldDescriptor.ACTFieldType.ToString + vbCr + "SQL Field Name:      " + ResultsFieldDescriptor.Name + vbCr + vbCr + "SetValue Type :      Value.ToInt32 = " + If(objResults Is Nothing, "Nothing", objResults.GetType.ToString), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case FieldDataType.Boolean
                    Try
                        If isTxtExpressionGood And Not (objResults Is Nothing OrElse objResults.ToString() = "") Then
                            Dim objnewValue As Boolean = False
                            If objResults.GetType.ToString = "System.String" Then
                                ' Text is matched without regard to case: YES, TRUE and 1 become
                                ' True, and NO, FALSE and 0 become False. Anything else goes to
                                ' Convert.ToBoolean, which throws on text it cannot read.
                                Select Case objResults.ToString.ToUpper
                                    Case "YES", "TRUE", "1"
                                        objnewValue = True
                                    Case "NO", "FALSE", "0"
                                        objnewValue = False
                                    Case Else
                                        objnewValue = Convert.ToBoolean(objResults.ToString())
                                End Select
                            ElseIf objResults.GetType.ToString = "System.Boolean" Then
                                objnewValue = Convert.ToBoolean(objResults)
                            Else
                                objnewValue = Convert.ToBoolean(objResults.ToString())
                            End If

                            If ResultsFieldDescriptor.GetValue(Me.HostApplication.ApplicationState.CurrentContact) <> objnewValue Then
                                ResultsFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentContact, objnewValue)
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentContact, Nothing)
                        End If

                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + "ACT Field Alias:     " + IIf(ResultsFieldDescriptor.Alias <> Nothing, ResultsFieldDescriptor.Alias, ResultsFieldDescriptor.ColumnName) + vbCr + "ACT Field Type:       " + ResultsFieldDescriptor.ACTFieldType.ToString + vbCr + "SQL Field Name:      " + ResultsFieldDescriptor.Name + vbCr + vbCr + "SetValue Type :      Value.ToBoolean = " + If(objResults Is Nothing, "Nothing", objResults.GetType.ToString), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Calculated fields are refused with a message, and the contact is neither changed
                ' nor updated.
                Case FieldDataType.Calculated
                    MessageBox.Show("Error in formula." + vbCr + vbCr + "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False

                ' Link fields are skipped without a message and report False.
                Case FieldDataType.Link
                    ' Do Nothing
                    Return False

            End Select

            ' This line is reached after any branch that did not return, including ones that only
            ' cleared the field. A field type not listed in the Select also reaches it with the
            ' contact unchanged.
            Me.HostApplication.ApplicationState.CurrentContact.Update()

        Catch ex As Exception
            ' Unexpected errors are logged under this tag instead of being shown, and the caller
            ' gets False.
            LogError.Write(ex, "UpdateMathFieldResultsContact")
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Evaluates txtexpression and returns the result object. The row's Dynamic flag chooses the
    ''' engine, and NewValue is handed to the dynamic compiler. On any failure the method returns
    ''' Nothing, after showing or logging the error.
    ''' </summary>
    Private Function Math_GetResults(ByVal cRow As DataRow, ByVal txtexpression As String, ByVal NewValue As Object) As Object

        Try
            Dim oResults As Object = Nothing
            Dim bDynamic As Boolean = False
            ' A DBNull in Dynamic counts as False, so the parser path is used.
            If cRow("Dynamic") Is DBNull.Value = False Then
                bDynamic = cRow("Dynamic")
            End If

            If bDynamic = True Then
                ' NewValue.ToString is passed to the compiler's constructor. A NewValue of Nothing
                ' therefore throws here, and the Catch below handles it.
                Dim compiler As New Gallanex.Common.Utilities.CompilerDynamicVB(Me.HostApplication, Me.HostFramework, NewValue.ToString)
                ' On this path only an X or x with a space on each side becomes multiplication.
                ' For example, "2 x 3" becomes "2 * 3", while "2x3" and identifiers in the code
                ' stay as written.
                oResults = compiler.Run(txtexpression.Replace(" X ", " * ").Replace(" x ", " * "), True, HostApplication)

            Else
                ' A new parser is created for each call, so no expression or state carries over
                ' between evaluations.
                Dim HostMathParser As New MathParser()
                ' An X or x is replaced unless a letter comes before it, so letters inside
                ' names stay. For example "3 x 4" becomes "3 * 4", and "max(1,2)" is kept.
                txtexpression = Regex.Replace(txtexpression, "(?<![A-Za-z])X", "*")
                ' The lookbehind checks only for letters, so a digit or underscore before the x
                ' still allows the replacement. For example, "3x4" becomes "3*4".
                txtexpression = Regex.Replace(txtexpression, "(?<![A-Za-z])x", "*")

                HostMathParser.Expression = txtexpression
                HostMathParser.OptimizationOn = True
                ' Reading Value evaluates the expression. Its text form is returned, so this path
                ' yields a String, which Math_UpdateContact parses again with the current culture.
                oResults = HostMathParser.Value.ToString

            End If

            Return oResults

        Catch ex As Exception
            ' The inner Try keeps a failure while showing the prompt or saving the dataset from
            ' hiding the original error. That error is still logged after this block.
            Try
                ' If the error has an inner exception, only its message is shown. The offer to
                ' switch to dynamic evaluation appears only for errors without an inner exception.
                If (ex.InnerException Is Nothing) = False Then
                    MessageBox.Show(ex.InnerException.Message, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Dim msg As String = String.Empty
                    msg = "The math Parser could not calculate the expression: " + txtexpression + vbCr + vbCr + "Do you want to try this as a dynamic expression?"

                    If MessageBox.Show(msg, "Math", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ' Answering Yes marks the row as dynamic and commits the change with
                        ' AcceptChanges. The whole dataset is then saved, so the next evaluation
                        ' of this row uses the compiler. This call still returns Nothing.
                        cRow("Dynamic") = True
                        cRow.Table.AcceptChanges()
                        Preferences.SaveMathFunctionsDataSet(oDSMathFunctions)
                    End If
                End If
            Catch exx As Exception
                LogError.Write(exx, "GetMathResults:2")
            End Try
            LogError.Write(ex, "GetMathResults")
            ' If a caller passes this Nothing on to Math_UpdateContact, that method takes its Else
            ' path and clears the result field.
            Return Nothing
        End Try

    End Function

End Class
