' Writes the result of a math expression into a result field on the product entry form.
' UpdateMathFieldResults reads the target field name from a formula row and finds the field's
' descriptor and its bound control. It converts the computed value to the field's data type and
' stores it through SetValue. A conversion failure is reported in a "Math" message box. Any other
' exception is logged through LogError.Write.
Option Explicit On
Imports Act.Framework
Imports System.Drawing
Imports Act.Framework.Reporting.Core
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.ReportEngines
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Gallanex.ImportEngine.Logical
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Framework.Common
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.PluginInterface
Imports Gallanex.Common.Utilities

Partial Public Class frmSubEntityItemEditGallanexProducts
    Inherits FormDataEntryGallanex

#Region " Propertیes "

    ''' <summary>
    ''' The explicit values 0 to 3 keep each mode's integer form fixed, so a stored or passed
    ''' Integer maps to the same member.
    ''' </summary>
    Public Enum MathMode As Integer
        FieldChanged = 0
        FormOpen = 1
        FormClose = 2
        All = 3
    End Enum

    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region " Functions "

    ''' <summary>
    ''' Returns the result field's descriptor once the value is written or cleared. Returns Nothing
    ''' if the field or its control cannot be found, if a conversion fails, or if the field type is
    ''' Calculated or ExpandableList. When isTxtExpressionGood is False, each type branch writes its
    ''' empty or zero value instead of objResults.
    ''' </summary>
    Private Function UpdateMathFieldResults(ByVal cRow As DataRow, ByVal objResults As Object, ByVal isTxtExpressionGood As Boolean) As CustomEntityFieldDescriptor

        Dim dtResultsFieldDescriptor As CustomEntityFieldDescriptor = Nothing

        Try

            ' The field name is the text between the first "[" and the first "]": "[Unit Cost]"
            ' gives start 1 and length 10 - 0 - 1 = 9, so "Unit Cost". With no brackets the length
            ' is -1 and Substring throws. A DBNull cell fails the String cast. Either way the
            ' outer Catch logs it and Nothing is returned.
            Dim ResultFieldName As String = CType(cRow("ResultField"), String)
            ResultFieldName = ResultFieldName.Substring(ResultFieldName.IndexOf("[") + 1, ResultFieldName.IndexOf("]") - ResultFieldName.IndexOf("[") - 1)

            ' The display name is tried first and the alias only as a fallback, so a display name
            ' that matches wins over an alias with the same text.
            dtResultsFieldDescriptor = Products.GetFieldDescriptorByDisplayName(ResultFieldName, EntityManagerOpportunityProduct)
            If dtResultsFieldDescriptor Is Nothing Then dtResultsFieldDescriptor = Products.GetFieldDescriptorByAlias(ResultFieldName, EntityManagerOpportunityProduct)
            If dtResultsFieldDescriptor Is Nothing Then
                Return Nothing
            End If

            ' A field with no control on this form gets no update, even though its descriptor was
            ' found.
            Dim CFResults As Control = FindControlsByACTDField(Me, ResultFieldName)
            If CFResults Is Nothing Then
                Return Nothing
            End If

            If objResults IsNot Nothing Then
                ' NaN, Infinity and -Infinity text, compared without regard to case, becomes "0",
                ' so numeric fields receive zero instead of failing conversion.
                If objResults.ToString.ToUpper = "NaN".ToUpper Or objResults.ToString.ToUpper = "Infinity".ToUpper Or objResults.ToString.ToUpper = "-Infinity".ToUpper Then objResults = "0"
            End If


            ' Field types without a Case here write nothing but still fall through to return the
            ' descriptor.
            Select Case dtResultsFieldDescriptor.ACTFieldType
                Case FieldDataType.ShortString,
                     FieldDataType.String,
                     FieldDataType.PhoneNumber,
                     FieldDataType.State,
                     FieldDataType.ZipCode,
                     FieldDataType.Email,
                     FieldDataType.LongString,
                     FieldDataType.Internet
                    Try
                        ' Only a missing result takes the Else branch, the same as a bad
                        ' expression; a result of 0 is written as "0". And does not
                        ' short-circuit, so both sides are always evaluated.
                        If isTxtExpressionGood And (objResults IsNot Nothing) Then
                            Dim objData As String = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                objData = objResults.ToString

                            Else
                                objData = objResults.ToString
                            End If
                            SetValue(Me, ResultFieldName, objData)
                        Else
                            SetValue(Me, ResultFieldName, Nothing)
                        End If
                    Catch ex As Exception
                        ' IIf evaluates both arguments. Because an empty string equals Nothing in
                        ' a Visual Basic string comparison, a blank alias also shows the column
                        ' name.
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & _
                                        "ACT Field Alias:     " & IIf(dtResultsFieldDescriptor.Alias <> Nothing, dtResultsFieldDescriptor.Alias, dtResultsFieldDescriptor.ColumnName) & vbCr & _
                                        "ACT Field Type:      " & dtResultsFieldDescriptor.ACTFieldType.ToString & vbCr & _
                                        "SQL Field Name:      " & dtResultsFieldDescriptor.Name & vbCr & vbCr & _
                                        "SetValue Type :      Value.ToString = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing
                    End Try


                ' A string result is parsed by Convert.ToDateTime with the current culture. A
                ' DateTime is used as it is. Any other type is turned into text first and then
                ' parsed the same way.
                Case FieldDataType.Date, FieldDataType.DateEn_GB, FieldDataType.DateGeneral, FieldDataType.DateUs_En
                    Try
                        ' Unlike the string branch, this is a late-bound value comparison with
                        ' Nothing. Nothing, or a value equal to its type's default such as 0 or an
                        ' empty string, takes the Else branch.
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim dtData As Date = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                dtData = Convert.ToDateTime(CType(objResults.ToString, String))
                            ElseIf objResults.GetType.ToString = "System.DateTime" Then
                                dtData = DirectCast(objResults, Date)
                            Else
                                dtData = Convert.ToDateTime(CType(objResults.ToString, String))
                            End If

                            SetValue(Me, ResultFieldName, dtData)
                        Else
                            ' The empty case clears the control's text directly rather than
                            ' calling SetValue, so no date value is written for it.
                            CFResults.Text = ""
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & _
                                        "ACT Field Alias:     " & IIf(dtResultsFieldDescriptor.Alias <> Nothing, dtResultsFieldDescriptor.Alias, dtResultsFieldDescriptor.ColumnName) & vbCr & _
                                        "ACT Field Type:      " & dtResultsFieldDescriptor.ACTFieldType.ToString & vbCr & _
                                        "SQL Field Name:      " & dtResultsFieldDescriptor.Name & vbCr & vbCr & _
                                        "SetValue Type :      Value.ToString = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing
                    End Try

                ' A Decimal is used as it is. A string or any other type goes through its text: a
                ' Double 12.5 becomes "12.5" and then 12.5D. Text that does not parse in the
                ' current culture throws and shows the message box.
                Case FieldDataType.Money
                    Try
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim decData As Decimal = 0
                            If objResults.GetType.ToString = "System.String" Then
                                decData = Convert.ToDecimal(CType(objResults.ToString, String))
                            ElseIf objResults.GetType.ToString = "System.Decimal" Then
                                decData = DirectCast(objResults, Decimal)
                            Else
                                decData = Convert.ToDecimal(CType(objResults.ToString, String))
                            End If

                            SetValue(Me, ResultFieldName, decData)
                        Else
                            ' An empty or bad expression stores 0 rather than leaving the previous
                            ' amount in place.
                            SetValue(Me, ResultFieldName, CType(0, Decimal))
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & _
                                        "ACT Field Alias:     " & IIf(dtResultsFieldDescriptor.Alias <> Nothing, dtResultsFieldDescriptor.Alias, dtResultsFieldDescriptor.ColumnName) & vbCr & _
                                        "ACT Field Type:      " & dtResultsFieldDescriptor.ACTFieldType.ToString & vbCr & _
                                        "SQL Field Name:      " & dtResultsFieldDescriptor.Name & vbCr & vbCr & _
                                        "SetValue Type :      Value.ToDecimal = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing
                    End Try


                ' Handled exactly like Money: the same conversions, and 0 for an empty or bad
                ' expression.
                Case FieldDataType.Decimal
                    Try
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim decData As Decimal = 0
                            If objResults.GetType.ToString = "System.String" Then
                                decData = Convert.ToDecimal(CType(objResults.ToString, String))
                            ElseIf objResults.GetType.ToString = "System.Decimal" Then
                                decData = DirectCast(objResults, Decimal)
                            Else
                                decData = Convert.ToDecimal(CType(objResults.ToString, String))
                            End If

                            SetValue(Me, ResultFieldName, decData)
                        Else
                            SetValue(Me, ResultFieldName, CType(0, Decimal))
                        End If

                        'validate and insert into result
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & _
                                         "ACT Field Alias:     " & IIf(dtResultsFieldDescriptor.Alias <> Nothing, dtResultsFieldDescriptor.Alias, dtResultsFieldDescriptor.ColumnName) & vbCr & _
                                         "ACT Field Type:      " & dtResultsFieldDescriptor.ACTFieldType.ToString & vbCr & _
                                         "SQL Field Name:      " & dtResultsFieldDescriptor.Name & vbCr & vbCr & _
                                         "SetValue Type :      objResults.ToDecimal = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing
                    End Try


                ' Every path ends in an Int32. A value outside the Int32 range throws an
                ' OverflowException, which is reported in the message box below.
                Case FieldDataType.Integer
                    Try
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim dtResults As Int32 = 0

                            If objResults.GetType.ToString = "System.String" Then
                                ' Math.Round on a Decimal rounds halves to the even neighbour, so
                                ' "2.5" becomes 2 and "3.5" becomes 4; the rounded value is then
                                ' turned to text and parsed.
                                dtResults = Convert.ToInt32(Math.Round(Convert.ToDecimal(CType(objResults.ToString, String))).ToString)
                            ElseIf objResults.GetType.ToString = "System.Int32" Then
                                dtResults = DirectCast(objResults, Int32)
                            ElseIf TypeOf objResults Is Double OrElse TypeOf objResults Is Single OrElse TypeOf objResults Is Decimal Then
                                ' Rounded the same way as a string result.
                                dtResults = Convert.ToInt32(System.Math.Round(Convert.ToDecimal(objResults)))
                            Else
                                ' Other values that are not strings are cut at the first ".".
                                If objResults.ToString.IndexOf(".") <> -1 Then
                                    ' This truncates instead of rounding: text "7.9" from a type
                                    ' not listed above keeps "7". A Long 42 has no "." and goes
                                    ' through Convert.ToInt32 as 42.
                                    dtResults = CType(objResults.ToString.Substring(0, objResults.ToString.IndexOf(".")), Int32)
                                Else
                                    dtResults = Convert.ToInt32(CType(objResults.ToString, String))
                                End If
                            End If
                            SetValue(Me, ResultFieldName, dtResults)
                        Else
                            SetValue(Me, ResultFieldName, CType(0, Int32))
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & _
                                        "ACT Field Alias:     " & IIf(dtResultsFieldDescriptor.Alias <> Nothing, dtResultsFieldDescriptor.Alias, dtResultsFieldDescriptor.ColumnName) & vbCr & _
                                         "ACT Field Type:       " & dtResultsFieldDescriptor.ACTFieldType.ToString & vbCr & _
                                         "SQL Field Name:      " & dtResultsFieldDescriptor.Name & vbCr & vbCr & _
                                         "SetValue Type :      Value.ToInt32 = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing
                    End Try

                ' A string, or the text of any other type, must read "True" or "False", in any
                ' case, to convert. A result of Integer 1 becomes "1", which throws and shows the
                ' message box.
                Case FieldDataType.Boolean
                    Try
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim dtResults As Boolean = False

                            If objResults.GetType.ToString = "System.String" Then
                                dtResults = Convert.ToBoolean(CType(objResults.ToString, String))
                            ElseIf objResults.GetType.ToString = "System.Boolean" Then
                                dtResults = DirectCast(objResults, Boolean)
                            Else
                                dtResults = Convert.ToBoolean(CType(objResults.ToString, String))
                            End If

                            SetValue(Me, ResultFieldName, dtResults)
                        Else
                            ' An empty or bad expression stores False, so the field is never left
                            ' holding its old value.
                            SetValue(Me, ResultFieldName, False)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & _
                                        "ACT Field Alias:     " & IIf(dtResultsFieldDescriptor.Alias <> Nothing, dtResultsFieldDescriptor.Alias, dtResultsFieldDescriptor.ColumnName) & vbCr & _
                                         "ACT Field Type:       " & dtResultsFieldDescriptor.ACTFieldType.ToString & vbCr & _
                                         "SQL Field Name:      " & dtResultsFieldDescriptor.Name & vbCr & vbCr & _
                                         "SetValue Type :      Value.ToBoolean = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing
                    End Try

                ' Calculated fields cannot be written, so the user is told and Nothing signals
                ' that no update took place.
                Case FieldDataType.Calculated
                    MessageBox.Show("Error in formula." & vbCr & vbCr & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return Nothing

                ' Expandable lists are skipped without a message, unlike Calculated fields.
                Case FieldDataType.ExpandableList
                    Return Nothing
            End Select


        Catch ex As Exception
            ' Only exceptions outside the per-type Try blocks reach here, such as the bracket
            ' parsing or the descriptor lookups. The descriptor keeps whatever value it had when
            ' the error occurred.
            LogError.Write(ex, "UpdateMathFieldResults")
        End Try

        ' Reached after a successful write, after a clear, after a type with no Case, or after a
        ' logged outer exception.
        Return dtResultsFieldDescriptor

    End Function

#End Region

End Class
