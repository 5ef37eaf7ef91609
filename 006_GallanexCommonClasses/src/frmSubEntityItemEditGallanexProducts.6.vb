' Recalculates formula-driven fields on an opportunity-product edit form.
' CalculateProductMathFunctions takes rows from the first table of a formula DataSet in OrderID
' order: all of them, or only those whose Formula text mentions the field that changed. For each
' flagged row it gets a result from Math.CalculateMathRow. UpdateMathFieldResults then reads the
' row's bracketed ResultField name, finds that field's descriptor and form control, converts the
' result to the field's data type and writes it with SetValue. When a write returns a descriptor,
' one further pass runs the formulas that read that result field, and that pass does not cascade
' again.
Imports System.Runtime.InteropServices
Imports Gallanex.Common.Views

Imports System.Data.OleDb

Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities

Partial Public Class frmSubEntityItemEditGallanexProducts
    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex

#Region "Form - Custom Declarations"

#Region "Events"
    ''' <summary>
    ''' Handler signatures for sub-entity events: one carries a CustomEntityItemEventArgs, the other
    ''' a plain EventArgs.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As Gallanex.Common.Classes.CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region "Math - Item Tag Object"
    Public Enum MathMode
        FieldChanged
        FormOpen
        FormClose
        All
    End Enum
#End Region

#End Region

#Region "Form - Custom Variables"

#End Region

    ''' <summary>
    ''' Runs the formulas affected by one field, or every formula when fieldDescriptor is Nothing,
    ''' and writes each result to its target field. fieldDescriptor is read late-bound for Alias and
    ''' DisplayName, so any object exposing those members works. blnResultField marks a nested call
    ''' made for a result field and blocks any further recursion. The return value is always
    ''' Nothing. Results reach the form only through UpdateMathFieldResults, and exceptions are
    ''' rethrown to the caller.
    ''' </summary>
    Public Function CalculateProductMathFunctions( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As Act.Framework.ActFramework, _
    ByVal oDSMathFunctions As DataSet, _
    ByVal EntityRecord As Act.Framework.CustomEntities.CustomEntity, _
    ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
    ByVal ProductManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct), _
    ByVal CurrentContact As Act.Framework.Contacts.Contact, _
    ByVal CurrentCompany As Act.Framework.Companies.Company, _
    ByVal CurrentGroup As Act.Framework.Groups.Group, _
    ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, _
    ByVal CurrentOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct, _
    ByVal fieldDescriptor As Object, ByVal HostTableName As ACTData.ACTTableName, ByVal blnResultField As Boolean) As Object
        Try
            'Declare variables
            Dim strFieldAlias As String = Nothing
            Dim strFieldDisplayName As String = Nothing

            'Copy the table so we can fiddle with it without danging the reference to the original table
            Dim dsMathTemp As Object
            dsMathTemp = New DataSet
            dsMathTemp.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            Dim drMathRows() As System.Data.DataRow = Nothing

            'If there is no cell change then update all math forumas else update only those the user has attached to the executing field
            If fieldDescriptor Is Nothing Then

                ' An empty filter selects every row, and the sort string makes the loop below
                ' process them in ascending OrderID.
                drMathRows = oDSMathFunctions.Tables(0).Select("", "OrderID")

            Else

                'Get the alias for the executing field
                Try
                    strFieldAlias = fieldDescriptor.Alias
                Catch ex As Exception
                    'possible for the result field type to not have an alias
                End Try

                'Get the English display name for the executing field
                Try
                    strFieldDisplayName = fieldDescriptor.DisplayName
                Catch ex As Exception
                    'possibly null
                End Try

                ' The match is a plain substring test, so an alias Price also selects a formula
                ' that mentions UnitPrice. Single quotes are doubled so a name such as Rep's Cost
                ' stays inside the DataTable string literal. When both names are known, a formula
                ' matching either one is picked.
                If (strFieldDisplayName IsNot Nothing) And (strFieldAlias IsNot Nothing) Then
                    drMathRows = oDSMathFunctions.Tables(0).Select("(Formula LIKE '%" + strFieldAlias.Replace("'", "''") + "%') " & _
                                                                   " OR (Formula LIKE '%" + strFieldDisplayName.Replace("'", "''") + "%')", "OrderID")
                ElseIf strFieldAlias IsNot Nothing Then
                    drMathRows = oDSMathFunctions.Tables(0).Select("Formula LIKE '%" + strFieldAlias.Replace("'", "''") + "%'", "OrderID")
                ElseIf strFieldDisplayName IsNot Nothing Then
                    drMathRows = oDSMathFunctions.Tables(0).Select("Formula LIKE '%" + strFieldDisplayName.Replace("'", "''") + "%'", "OrderID")
                Else
                    'Something's wrong
                    drMathRows = oDSMathFunctions.Tables(0).Select("", "OrderID")
                End If

            End If

            Dim strTxtExpression As String = String.Empty
            Dim strAliasesFieldsChecked As String = String.Empty
            Dim strDisplayNameFieldsChecked As String = String.Empty
            'Run through the matches
            For mathRowCount As Integer = 0 To drMathRows.Length - 1

                ' Rows selected by the filter are evaluated only when their ActiveFieldChanged
                ' column is True; the rest are skipped.
                If drMathRows(mathRowCount).Item("ActiveFieldChanged") = True Then

                    ' Computes this row's value from the current records, passing the form itself
                    ' as the last argument.
                    Dim strResult = Math.CalculateMathRow(HostApplication, HostFramework, drMathRows(mathRowCount), EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, Me)


                    'Place the results into the result field
                    Dim fdResults As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = UpdateMathFieldResults(drMathRows(mathRowCount), strResult, True)


                    ' fdResults is Nothing when the result field or its control was not found,
                    ' when the field type is Calculated, or when a conversion failed, and in those
                    ' cases no cascade follows. Otherwise the nested call selects the formulas
                    ' that mention the result field. It uses the form's own HostApplication,
                    ' HostFramework and oDSMathFunctions members rather than this call's
                    ' arguments, and passes True so it cannot recurse again. A chain therefore
                    ' goes at most one level deep.
                    If Not (fdResults Is Nothing) And Not blnResultField Then
                        'Infinite loop trap:  Make sure that you do not call your self if this is a result field
                        CalculateProductMathFunctions(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Nothing, Nothing, ProductManager, Nothing, Nothing, Nothing, CurrentOpportunity, CurrentOpportunityProduct, fdResults, HostTableName, True)
                    End If

                End If

            Next mathRowCount

        Catch ex As Exception
            ' Any exception, including one from the nested pass, reaches the caller, and the loop
            ' stops at the failing row.
            Throw ex

        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Writes one formula result into its target field and returns that field's descriptor. It
    ''' returns Nothing when the field or its control is missing, when the type is Calculated, or
    ''' when the write failed. With isTxtExpressionGood False, each typed branch writes its empty,
    ''' zero or False default instead of the result.
    ''' </summary>
    Private Function UpdateMathFieldResults(ByVal cRow As DataRow, ByVal objResults As Object, ByVal isTxtExpressionGood As Boolean) As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

        Dim objResultField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing

        Try
            'Get the field name
            Dim strResultFieldName As String = cRow.Item("ResultField")
            ' Takes the text between the first "[" and the first "]". For "[Total]", IndexOf gives
            ' 0 and 6, so Substring(1, 5) yields "Total". Text without brackets gives a negative
            ' length, which throws and ends in the outer Catch.
            strResultFieldName = strResultFieldName.Substring(strResultFieldName.IndexOf("[") + 1, strResultFieldName.IndexOf("]") - strResultFieldName.IndexOf("[") - 1)

            'Get the field descriptor with the alias
            objResultField = Products.GetFieldDescriptorByDisplayName(strResultFieldName, Me.EntityManagerOpportunityProduct)

            'See if a displayname was not found then try finding it with the alias
            If objResultField Is Nothing Then
                ' The display name is tried first, so a name that is both one field's display name
                ' and another field's alias resolves to the display-name field.
                objResultField = Products.GetFieldDescriptorByAlias(strResultFieldName, Me.EntityManagerOpportunityProduct)
            End If

            'If we can't find usable field descriptor then...
            If objResultField Is Nothing Then
                Return Nothing
            End If

            'Before we put our results look for the UI control
            Dim objControl As Control = FindControlsByACTDField(Me, strResultFieldName)

            ' With no matching control on the form, nothing is written. Returning Nothing also
            ' stops the caller from cascading on this field.
            If objControl Is Nothing Then
                Return Nothing
            End If

            'Make sure the returned value (if there is one) is not alphanumeric text 
            If Not (objResults Is Nothing) Then
                ' The test is textual and matches only these three spellings, in any letter case. A
                ' division by zero in a Double formula yields "Infinity" and is written as 0.
                If (objResults.ToString.ToUpper = "NaN".ToUpper) Or (objResults.ToString.ToUpper = "Infinity".ToUpper) Or (objResults.ToString.ToUpper = "-Infinity".ToUpper) Then
                    objResults = "0"
                End If
            End If

            'Format the returned value given the text expression and the
            'result field datatype
            Select Case objResultField.ACTFieldType

                ' These types are all written as text. A non-string result is turned into a String
                ' with CType. A Nothing result, or a False isTxtExpressionGood, writes Nothing
                ' through SetValue. Only this branch tests for Nothing with IsNot; the others use
                ' <> Nothing.
                Case Act.Framework.Database.FieldDataType.Alphanumeric, Act.Framework.Database.FieldDataType.Boolean, Act.Framework.Database.FieldDataType.Button, Act.Framework.Database.FieldDataType.EntityId, Act.Framework.Database.FieldDataType.EntityType, Act.Framework.Database.FieldDataType.ObjectType, Act.Framework.Database.FieldDataType.ReferenceId, Act.Framework.Database.FieldDataType.URLLink

                    Try

                        'Format as string
                        If isTxtExpressionGood And (objResults IsNot Nothing) Then
                            Dim objValue As String = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                objValue = objResults.ToString
                            Else
                                objValue = CType(objResults, String)
                            End If

                            SetValue(Me, strResultFieldName, CType(objValue, Object))


                        Else
                            SetValue(Me, strResultFieldName, CType(Nothing, Object))
                        End If

                    Catch ex As Exception
                        'Write error
                        MessageBox.Show("Error SetValue: Could not update the results field." + _
                        ControlChars.CrLf + ControlChars.CrLf + _
                        "ACT Field Alias:     " + IIf(objResultField.Alias <> Nothing, objResultField.Alias, objResultField.ColumnName) + ControlChars.CrLf + _
                        "ACT Field Type:      " + objResultField.ACTFieldType.ToString + ControlChars.CrLf + _
                        "SQL Field Name:      " + objResultField.Name + ControlChars.CrLf + _
                        ControlChars.CrLf + _
                        "SetValue Type :      Value.ToString = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing
                    End Try


                ' Text and other non-DateTime results are parsed by Convert.ToDateTime under the
                ' current culture, so the same text can give different values under different
                ' regional settings. Text that cannot be parsed throws, and the Catch shows the
                ' message and returns Nothing, so no cascade follows.
                Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateTime, Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.Timer

                    Try

                        'Format as date
                        If isTxtExpressionGood And (objResults <> Nothing) Then

                            Dim dtValue As DateTime = Nothing
                            ' The type checks compare full type names, so only an exact
                            ' System.String or System.DateTime takes those branches. A DateTime is
                            ' unboxed as is, without parsing.
                            If objResults.GetType.ToString = "System.String" Then
                                dtValue = Convert.ToDateTime(objResults.ToString)
                            ElseIf objResults.GetType.ToString = "System.DateTime" Then
                                dtValue = CType(objResults, DateTime)
                            Else
                                dtValue = Convert.ToDateTime(objResults.ToString)
                            End If

                            SetValue(Me, strResultFieldName, CType(dtValue, Object))

                        Else
                            ' This branch clears the control's text directly instead of going
                            ' through SetValue.
                            objControl.Text = ""
                        End If

                    Catch ex As Exception

                        'Write error
                        MessageBox.Show("Error SetValue: Could not update the results field." + _
                        ControlChars.CrLf + ControlChars.CrLf + _
                        "ACT Field Alias:     " + IIf(objResultField.Alias <> Nothing, objResultField.Alias, objResultField.ColumnName) + ControlChars.CrLf + _
                        "ACT Field Type:      " + objResultField.ACTFieldType.ToString + ControlChars.CrLf + _
                        "SQL Field Name:      " + objResultField.Name + ControlChars.CrLf + _
                        ControlChars.CrLf + _
                        "SetValue Type :      Value.ToString = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Return Nothing

                    End Try

                ' A result of 0 fails the <> Nothing test and goes to the Else branch, which
                ' writes 0 anyway, so the stored value is the same. Text such as "1,234.50" is
                ' parsed with the current culture's separators.
                Case Act.Framework.Database.FieldDataType.CalculatedDecimal

                    Try

                        'Format as decimal
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim objValue As New Decimal
                            If objResults.GetType.ToString = "System.String" Then
                                objValue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType.ToString = "System.Decimal" Then
                                objValue = CType(objResults, Decimal)
                            Else
                                objValue = Convert.ToDecimal(objResults.ToString)

                            End If

                            SetValue(Me, strResultFieldName, CType(objValue, Object))
                        Else
                            SetValue(Me, strResultFieldName, CType(0, Object))
                        End If

                    Catch ex As Exception

                        'Write error
                        MessageBox.Show("Error SetValue: Could not update the results field." + _
                        ControlChars.CrLf + ControlChars.CrLf + _
                        "ACT Field Alias:     " + IIf(objResultField.Alias <> Nothing, objResultField.Alias, objResultField.ColumnName) + ControlChars.CrLf + _
                        "ACT Field Type:      " + objResultField.ACTFieldType.ToString + ControlChars.CrLf + _
                        "SQL Field Name:      " + objResultField.Name + ControlChars.CrLf + _
                        ControlChars.CrLf + _
                        "SetValue Type :      Value.ToDecimal = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Return Nothing

                    End Try


                ' Converts the same way as CalculatedDecimal. Non-numeric text such as "abc"
                ' throws in Convert.ToDecimal and ends in the message box with Nothing returned,
                ' so no cascade follows.
                Case Act.Framework.Database.FieldDataType.Decimal

                    Try

                        'Format as decimal
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim objValue As New Decimal
                            If objResults.GetType.ToString = "System.String" Then
                                objValue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType.ToString = "System.Decimal" Then
                                objValue = CType(objResults, Decimal)
                            Else
                                objValue = Convert.ToDecimal(objResults.ToString)
                            End If

                            SetValue(Me, strResultFieldName, CType(objValue, Object))
                        Else
                            SetValue(Me, strResultFieldName, CType(0, Object))
                        End If

                    Catch ex As Exception

                        'Write error
                        MessageBox.Show("Error SetValue: Could not update the results field." + _
                        ControlChars.CrLf + ControlChars.CrLf + _
                        "ACT Field Alias:     " + IIf(objResultField.Alias <> Nothing, objResultField.Alias, objResultField.ColumnName) + ControlChars.CrLf + _
                        "ACT Field Type:      " + objResultField.ACTFieldType.ToString + ControlChars.CrLf + _
                        "SQL Field Name:      " + objResultField.Name + ControlChars.CrLf + _
                        ControlChars.CrLf + _
                        "SetValue Type :      objResults.ToDecimal = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Return Nothing

                    End Try

                Case Act.Framework.Database.FieldDataType.Integer

                    Try

                        'Format as integer
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim objValue As New Int32
                            If objResults.GetType.ToString = "System.String" Then
                                ' A string result is rounded, and Math.Round rounds halves to even
                                ' ("2.5" gives 2, "3.5" gives 4). A Double, Single or Decimal
                                ' result is rounded the same way.
                                objValue = Convert.ToInt32(System.Math.Round(Convert.ToDecimal(objResults.ToString)).ToString)
                            ElseIf objResults.GetType.ToString = "System.Int32" Then
                                objValue = CType(objResults, Int32)
                            ElseIf TypeOf objResults Is Double OrElse TypeOf objResults Is Single OrElse TypeOf objResults Is Decimal Then
                                objValue = Convert.ToInt32(System.Math.Round(Convert.ToDecimal(objResults)))
                            Else
                                ' Other types, such as Int64 or Int16, go through their text.
                                ' Anything before a "." is kept, so text "7.9" would give 7 rather
                                ' than the rounding used above. A value outside the Int32 range,
                                ' such as an Int64 of 3000000000, throws and reaches the Catch.
                                If objResults.ToString.IndexOf("."c) <> -1 Then
                                    objValue = CType(objResults.ToString.Substring(0, objResults.ToString.IndexOf("."c)), Int32)
                                Else
                                    objValue = Convert.ToInt32(objResults.ToString)
                                End If
                            End If

                            SetValue(Me, strResultFieldName, CType(objValue, Object))
                        Else
                            SetValue(Me, strResultFieldName, CType(0, Object))
                        End If

                    Catch ex As Exception
                        'Write error
                        MessageBox.Show("Error SetValue: Could not update the results field." + _
                        ControlChars.CrLf + ControlChars.CrLf + _
                        "ACT Field Alias:     " + IIf(objResultField.Alias <> Nothing, objResultField.Alias, objResultField.ColumnName) + ControlChars.CrLf + _
                        "ACT Field Type:       " + objResultField.ACTFieldType.ToString + ControlChars.CrLf + _
                        "SQL Field Name:      " + objResultField.Name + ControlChars.CrLf + _
                        ControlChars.CrLf + _
                        "SetValue Type :      Value.ToInt32 = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Return Nothing

                    End Try

                ' This type is written as a Boolean. Convert.ToBoolean accepts only "True" or
                ' "False" text, in any letter case and with surrounding spaces allowed. "1" or
                ' "Yes" throws and shows the error message. A result that is neither a String nor
                ' a Boolean goes through its text, so an Int32 of 1 becomes "1" and also throws.
                Case Act.Framework.Database.FieldDataType.NoDataType

                    Try

                        'Format as a boolean
                        If isTxtExpressionGood And (objResults <> Nothing) Then
                            Dim objValue As New Boolean
                            If objResults.GetType.ToString = "System.String" Then
                                objValue = Convert.ToBoolean(objResults.ToString)
                            ElseIf objResults.GetType.ToString = "System.Boolean" Then
                                objValue = CType(objResults, Boolean)
                            Else
                                objValue = Convert.ToBoolean(objResults.ToString)
                            End If

                            SetValue(Me, strResultFieldName, CType(objValue, Object))
                        Else
                            ' False is written for a bad expression flag, a Nothing or empty
                            ' result, and a False result, since False fails the <> Nothing test.
                            SetValue(Me, strResultFieldName, CType(False, Object))
                        End If

                    Catch ex As Exception

                        'Write error
                        MessageBox.Show("Error SetValue: Could not update the results field." + _
                        ControlChars.CrLf + ControlChars.CrLf + _
                        "ACT Field Alias:     " + IIf(objResultField.Alias <> Nothing, objResultField.Alias, objResultField.ColumnName) + ControlChars.CrLf + _
                        "ACT Field Type:       " + objResultField.ACTFieldType.ToString + ControlChars.CrLf + _
                        "SQL Field Name:      " + objResultField.Name + ControlChars.CrLf + _
                        ControlChars.CrLf + _
                        "SetValue Type :      Value.ToBoolean = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Return Nothing

                    End Try

                ' Shows an error for every result aimed at a Calculated field and returns Nothing,
                ' so no cascade follows.
                Case Act.Framework.Database.FieldDataType.Calculated
                    'Calculated Fields are not currently supported
                    MessageBox.Show("Error in formula." + ControlChars.CrLf + ControlChars.CrLf + "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return Nothing

                ' Memo results are not written, yet the descriptor is still returned, as it is for
                ' any type not listed. The caller therefore still runs the formulas that mention
                ' this field.
                Case Act.Framework.Database.FieldDataType.Memo
                    'nothings supported yet

            End Select

        Catch ex As Exception

            ' Errors outside the per-type Try blocks, such as a ResultField without brackets, are
            ' logged here rather than shown. objResultField keeps whatever it already held, so a
            ' failure after the lookup still returns a descriptor and lets the caller cascade.
            LogError.Write(ex, "UpdateMathFieldResults")

        End Try

        Return objResultField

    End Function

End Class
