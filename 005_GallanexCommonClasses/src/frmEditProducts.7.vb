' Writes the outcome of a math expression back into a field on this product editing form. The
' caller passes three things: a data row whose ResultField text names the target field in square
' brackets, the computed value, and a flag saying whether the expression evaluated cleanly.
' UpdateMathFieldResults resolves that name to a field descriptor through Products and
' EntityManagerOpportunityProduct, and checks that a matching control exists on the form. It then
' converts the value to the type the field stores and hands it to SetValue. It returns the
' descriptor when the path completes, and Nothing whenever the field cannot be resolved, is
' refused or the write fails.
Imports Act.Framework.Utils
Imports System.Runtime.InteropServices
Imports System.Math
Imports Act.Framework.Database
Imports Act.Framework
Imports Act.Framework.Authentication
Imports Act.Framework.Entities
Imports Act.Framework.Opportunities
Imports Act.Framework.Documents
Imports Act.Framework.CustomEntities
Imports Act.UI.Core
Imports System.Data.SqlClient
Imports Act.Framework.Utils.Licensing
Imports DevExpress.XtraRichEdit
Imports System.Data.OleDb
Imports DevExpress.XtraRichEdit.API
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit.Export
Imports Act.Framework.Biz
Imports Gallanex.Common.Utilities

Partial Public Class frmEditProducts
    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex

    ''' <summary>
    ''' Handler signature for events that carry a CustomEntityItemEventArgs; the delegate below has
    ''' the same shape but takes plain EventArgs, for events that need no item data.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Each mode has an explicit integer value from 0 to 3, so the number behind a mode does not
    ''' depend on the order the members are declared in.
    ''' </summary>
    Public Enum MathMode As Integer
        FieldChanged = 0
        FormOpen = 1
        FormClose = 2
        All = 3
    End Enum

#Region " UDF Update code "

    ''' <summary>
    ''' Every skip or failure returns Nothing, so a caller can test the result to learn whether the
    ''' field was handled. A False isTxtExpressionGood does not skip the field. Each branch still
    ''' writes its empty or zero default, such as Nothing for text, 0 for Number and False for
    ''' YesNo.
    ''' </summary>
    Private Function UpdateMathFieldResults(ByVal cRow As DataRow, ByVal objResults As Object, ByVal isTxtExpressionGood As Boolean) As CustomEntityFieldDescriptor

        ' Stays Nothing until a descriptor is found, and is the value returned on success.
        Dim cfd As CustomEntityFieldDescriptor = Nothing
        Try


            ' ResultField holds the target name inside square brackets, as in "[Extended Price]".
            Dim sField As String = CType(cRow("ResultField"), String)
            ' Takes the text between the first "[" and the first "]". For "[Extended Price]" the
            ' positions are 0 and 15, so Substring(1, 14) gives "Extended Price". Without a "]"
            ' the computed length is negative, Substring throws, and the outer handler logs it and
            ' returns Nothing.
            sField = sField.Substring(sField.IndexOf("[") + 1, sField.IndexOf("]") - sField.IndexOf("[") - 1)
            ' The display name is tried first and the alias second, so a display-name match always
            ' wins over an alias match on another field.
            cfd = Products.GetFieldDescriptorByDisplayName(sField, EntityManagerOpportunityProduct)
            If cfd Is Nothing Then cfd = Products.GetFieldDescriptorByAlias(sField, EntityManagerOpportunityProduct)
            If cfd Is Nothing Then Return Nothing

            ' A field with no control on this form is skipped. Later the control itself is used
            ' only to clear a date field.
            Dim ctlResult As Control = FindControlsByACTDField(Me, sField)

            If ctlResult Is Nothing Then Return Nothing

            If Not objResults Is Nothing Then
                ' Floating-point results such as a division by zero can be NaN or Infinity. Their
                ' text is matched case-insensitively and replaced with "0", so the typed
                ' conversions below receive parseable text instead of failing.
                If objResults.ToString.ToUpper = "NaN".ToUpper Or objResults.ToString.ToUpper = "Infinity".ToUpper Or objResults.ToString.ToUpper = "-Infinity".ToUpper Then
                    objResults = "0"
                End If
            End If

            Select Case cfd.ACTFieldType
                ' All these types receive the result as a string. A decimal field of one of these
                ' kinds is therefore written with the text form of the number, not a Decimal.
                Case FieldDataType.DecimalFloat, FieldDataType.DecimalFixed, FieldDataType.DecimalLong, FieldDataType.DecimalCurrency, _
                      FieldDataType.DecimalCurrencyHigh, FieldDataType.DecimalRate, FieldDataType.Text, FieldDataType.RTF

                    Try
                        ' Only a result of Nothing takes the Else branch and clears the field.
                        ' For these text and decimal types, a zero result is written as "0".
                        If isTxtExpressionGood And objResults IsNot Nothing Then
                            Dim sTempResult As String = Nothing
                            ' Strings pass through unchanged, and any other type is turned into
                            ' text with CStr.
                            If objResults.GetType.ToString = "System.String" Then
                                sTempResult = objResults.ToString
                            Else
                                sTempResult = CStr(objResults)

                            End If
                            SetValue(Me, sField, sTempResult)
                        Else
                            SetValue(Me, sField, Nothing)
                        End If
                    Catch ex4 As Exception
                        ' Each branch reports a failed write to the user with the field's alias
                        ' (or column name), type and SQL name, then returns Nothing so the caller
                        ' treats the field as not updated.
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr _
                                        & "ACT Field Alias:     " & IIf(cfd.Alias <> Nothing, cfd.Alias, cfd.ColumnName) & vbCr _
                                        & "ACT Field Type:      " & cfd.ACTFieldType.ToString & vbCr _
                                        & "SQL Field Name:      " & cfd.Name & vbCr & vbCr _
                                        & "SetValue Type :      Value.ToString = " & objResults.GetType.ToString _
                          , "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing

                    End Try

                Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.DateTimeHour, FieldDataType.DateTimeMinute

                    Try
                        ' Unlike the branch above, this test uses the late-bound <> operator,
                        ' which compares Nothing as the default value of the other operand's type.
                        ' A Nothing result, an empty string and a default Date all take the Else
                        ' branch.
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim dtTempDate As Date = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                ' Text is parsed with Convert.ToDateTime under the current
                                ' culture. Values that are neither text nor Date are formatted
                                ' with ToString and parsed the same way. Text that is not a valid
                                ' date ends in the catch below.
                                dtTempDate = Convert.ToDateTime(objResults.ToString)
                            ElseIf objResults.GetType.ToString = "System.DateTime" Then
                                dtTempDate = DirectCast(objResults, Date)
                            Else
                                dtTempDate = Convert.ToDateTime(objResults.ToString)
                            End If

                            SetValue(Me, sField, dtTempDate)
                        Else

                            ' The date is cleared through the control's Text rather than through
                            ' SetValue, the only branch that writes to the control directly.
                            ctlResult.Text = ""
                        End If
                    Catch ex5 As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr _
                                        & "ACT Field Alias:     " & IIf(cfd.Alias <> Nothing, cfd.Alias, cfd.ColumnName) & vbCr _
                                        & "ACT Field Type:      " & cfd.ACTFieldType.ToString & vbCr _
                                        & "SQL Field Name:      " & cfd.Name & vbCr & vbCr _
                                        & "SetValue Type :      Value.ToString = " & objResults.GetType.ToString _
                          , "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing
                    End Try

                Case FieldDataType.DecimalPercent

                    Try
                        ' A zero result compares equal to Nothing here and reaches the Else
                        ' branch, which writes 0D as well, so the stored value is the same either
                        ' way.
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim decTempPercent As Decimal
                            decTempPercent = Nothing

                            ' Decimals are unboxed directly. Strings and other types go through
                            ' Convert.ToDecimal of their text; a Double 0.15 becomes "0.15" and
                            ' then 0.15D in a culture that uses "." as separator.
                            If objResults.GetType.ToString = "System.String" Then
                                decTempPercent = Convert.ToDecimal(objResults.ToString)
                            Else
                                If objResults.GetType.ToString = "System.Decimal" Then
                                    decTempPercent = DirectCast(objResults, Decimal)
                                Else
                                    decTempPercent = Convert.ToDecimal(objResults.ToString)
                                End If

                            End If
                            SetValue(Me, sField, decTempPercent)
                        Else
                            SetValue(Me, sField, 0D)
                        End If

                    Catch ex6 As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr _
                                        & "ACT Field Alias:     " & IIf(cfd.Alias <> Nothing, cfd.Alias, cfd.ColumnName) & vbCr _
                                        & "ACT Field Type:      " & cfd.ACTFieldType.ToString & vbCr _
                                        & "SQL Field Name:      " & cfd.Name & vbCr & vbCr _
                                        & "SetValue Type :      Value.ToDecimal = " & objResults.GetType.ToString _
                          , "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing

                    End Try


                Case FieldDataType.Currency

                    Try
                        ' Same conversion as the percent branch. No rounding to currency precision
                        ' happens here, so the decimal is stored as converted.
                        If isTxtExpressionGood And objResults <> Nothing Then

                            Dim decTempResult As Decimal
                            decTempResult = 0D
                            If objResults.GetType.ToString = "System.String" Then
                                decTempResult = Convert.ToDecimal(objResults.ToString)
                            Else
                                If objResults.GetType.ToString = "System.Decimal" Then
                                    decTempResult = DirectCast(objResults, Decimal)
                                Else
                                    decTempResult = Convert.ToDecimal(objResults.ToString)
                                End If

                            End If
                            SetValue(Me, sField, decTempResult)
                        Else
                            SetValue(Me, sField, 0D)
                        End If

                    Catch ex7 As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr _
                                        & "ACT Field Alias:     " & IIf(cfd.Alias <> Nothing, cfd.Alias, cfd.ColumnName) & vbCr _
                                        & "ACT Field Type:      " & cfd.ACTFieldType.ToString & vbCr _
                                        & "SQL Field Name:      " & cfd.Name & vbCr & vbCr _
                                        & "SetValue Type :      objResults.ToDecimal = " & objResults.GetType.ToString _
                          , "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing

                    End Try
                Case FieldDataType.Number

                    Try

                        ' The Else branch writes 0, so a zero result and a missing one leave the
                        ' field at the same value.
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim intTempResult As Integer = 0
                            If objResults.GetType.ToString = "System.String" Then

                                ' Text goes through Decimal, then Math.Round with its default
                                ' round-half-to-even rule, then back to text for Convert.ToInt32.
                                ' So "12.7" gives 13, "2.5" gives 2 and "3.5" gives 4. Values
                                ' beyond the Int32 range throw OverflowException and end in the
                                ' catch.
                                intTempResult = Convert.ToInt32(Math.Round(Convert.ToDecimal(objResults.ToString)).ToString)
                            Else
                                If objResults.GetType.ToString = "System.Integer" Then
                                    intTempResult = DirectCast(objResults, Integer)
                                Else
                                    ' When the text contains the culture's decimal separator,
                                    ' everything from it on is dropped. This truncates toward zero,
                                    ' e.g. 12.7 gives 12 and -3.9 gives -3, unlike the rounding used
                                    ' for strings.
                                    Dim strSep As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                                    If Not objResults.ToString.IndexOf(strSep) = -1 Then
                                        intTempResult = objResults.ToString.Substring(0, objResults.ToString.IndexOf(strSep))
                                    Else
                                        intTempResult = Convert.ToInt32(objResults.ToString)
                                    End If

                                End If

                            End If

                            SetValue(Me, sField, intTempResult)
                        Else

                            SetValue(Me, sField, 0)
                        End If
                    Catch ex8 As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr _
                                        & "ACT Field Alias:     " & IIf(cfd.Alias <> Nothing, cfd.Alias, cfd.ColumnName) & vbCr _
                                        & "ACT Field Type:       " & cfd.ACTFieldType.ToString & vbCr _
                                        & "SQL Field Name:      " & cfd.Name & vbCr & vbCr _
                                        & "SetValue Type :      Value.ToInt32 = " & objResults.GetType.ToString _
                          , "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing
                    End Try

                Case FieldDataType.YesNo

                    Try
                        ' The late-bound test treats False as equal to Nothing, so a False result
                        ' takes the Else branch, which also writes False.
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim isTempResult As Boolean = False
                            If objResults.GetType.ToString = "System.String" Then
                                ' Convert.ToBoolean accepts only "True" or "False" text, ignoring
                                ' case and surrounding spaces. A non-Boolean value is formatted
                                ' and parsed the same way, so a number such as 1 becomes "1" and
                                ' ends in the catch.
                                isTempResult = Convert.ToBoolean(objResults.ToString)
                            Else
                                If objResults.GetType.ToString = "System.Boolean" Then
                                    isTempResult = DirectCast(objResults, Boolean)
                                Else
                                    isTempResult = Convert.ToBoolean(objResults.ToString)
                                End If
                            End If

                            SetValue(Me, sField, isTempResult)
                        Else
                            SetValue(Me, sField, False)
                        End If
                    Catch ex9 As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr _
                                        & "ACT Field Alias:     " & IIf(cfd.Alias <> Nothing, cfd.Alias, cfd.ColumnName) & vbCr _
                                        & "ACT Field Type:       " & cfd.ACTFieldType.ToString & vbCr _
                                        & "SQL Field Name:      " & cfd.Name & vbCr & vbCr _
                                        & "SetValue Type :      Value.ToBoolean = " & objResults.GetType.ToString _
                          , "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing
                    End Try

                ' Calculated fields are refused with a message, while PickList fields are skipped
                ' with no message. Both return Nothing, and neither writes anything.
                Case FieldDataType.Calculated
                    MessageBox.Show("Error in formula." & vbCr & vbCr _
                                    & "Field Types: 'Calculated' are not supported" _
                                   , "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return Nothing
                Case FieldDataType.PickList
                    Return Nothing

            End Select
        Catch ex10 As Exception
            ' The error is only logged, with no message to the user. The function returns
            ' Nothing so the caller knows the field was not updated.
            LogError.Write(ex10, "UpdateMathFieldResults")
            Return Nothing

        End Try
        ' Reached after a branch writes without error, and also for any field type not listed in
        ' the Select. Such a type gets no value written but still returns its descriptor.
        Return cfd
    End Function

#End Region

End Class
