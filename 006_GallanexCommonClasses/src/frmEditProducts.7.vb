' Recalculates formula-driven result fields on the product edit form.
' CalculateProductMathFunctions picks formula rows from the math-functions DataSet, either all of
' them or only those whose Formula text mentions a given field, and processes them in OrderID
' order. Each row flagged ActiveFieldChanged is evaluated by Math.CalculateMathRow.
' UpdateMathFieldResults then converts the result to the result field's type and writes it into
' the matching form control. When a result field is written, CalculateProductMathFunctions calls
' itself once with that field as the changed field, so formulas that read it are recomputed too.
Imports Act.Shared.Extensions
Imports ActApp = Act.Framework.ActFramework
Imports DevExpress.Utils.Layout
Imports DevExpress.XtraBars.Docking2010.Views
Imports DevExpress.XtraDialogs
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Math
Imports System.Linq
Imports DevExpress.LookAndFeel
Imports DevExpress.Office.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Framework.Stage
Imports Act.Framework.Actions
Imports DevExpress.Pdf.Native
Imports DevExpress.XtraBars.ViewInfo
Imports Gallanex.Common.Classes.DataAccess
Imports Act.Shared.Collections
Imports System.ComponentModel
Imports System.Drawing
Imports DevExpress.Export
Imports DevExpress.XtraSpellChecker
Imports DevExpress.Utils
Imports Gallanex.Common.Actions

Partial Public Class frmEditProducts
    Inherits FormDataEntryGallanex
#Region "   Other Variabes"
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "   Enums"
    Enum MathMode
        FieldChanged = 0
        FormOpen = 1
        FormClose = 2
        All = 3
    End Enum
#End Region

#Region "   Structures"
#End Region

#Region "   Form Variables - Public"
#End Region

#Region "   Form Variables - Private"

#End Region

#Region "   Form Variables - Properties"


#End Region

#Region "   Form Variables - Friend Properties"
#End Region

#Region "   Form Methods - Private"

#End Region

#Region "   Code to Add Later  - private"


#End Region

#Region "   Code to Add Later  - public"

#End Region

#Region " Math Functions"
    ''' <summary>
    ''' Always returns Nothing; its work is done by writing results into the form's controls. With
    ''' fieldDescriptor Nothing it recalculates every active formula, otherwise only formulas
    ''' mentioning that field. Any exception is rethrown to the caller. blnResultField marks a call
    ''' made for a freshly written result field and stops the cascade after one level.
    ''' </summary>
    Public Function CalculateProductMathFunctions(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal oDSMathFunctions As DataSet, ByVal EntityRecord As CustomEntity, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ProductManager As CustomSubEntityManager(Of OpportunityProduct), ByVal CurrentContact As Contact, ByVal CurrentCompany As Company, ByVal CurrentGroup As Group, ByVal CurrentOpportunity As Opportunity, ByVal CurrentOpportunityProduct As OpportunityProduct, ByVal fieldDescriptor As Object, ByVal HostTableName As ACTData.ACTTableName, ByVal blnResultField As Boolean) As Object
        Try
            Dim strAlias As String = Nothing
            Dim strDisplayName As String = Nothing
            Dim oDS As Object = New DataSet()
            oDS.Tables.Add(oDSMathFunctions.Tables(0).Clone())
            Dim oRows As DataRow() = Nothing
            Dim strFormula, strResult, strField As String

            ' No changed field given, so every formula row is taken. Select with an empty filter
            ' and "OrderID" as sort returns all rows ascending by OrderID.
            If fieldDescriptor Is Nothing Then
                oRows = oDSMathFunctions.Tables(0).Select("", "OrderID")
            Else
                ' fieldDescriptor is typed Object, so Alias and DisplayName are read late-bound.
                ' Each read sits in its own Try, so an object lacking one member still supplies
                ' the other; a failed read leaves that name Nothing.
                Try
                    strAlias = CStr(fieldDescriptor.Alias)
                Catch ex As Exception
                End Try
                Try
                    strDisplayName = CStr(fieldDescriptor.DisplayName)
                Catch ex As Exception
                End Try

                ' The match is a plain substring test on the formula text, applied to whichever
                ' names were readable. For example, alias "Qty" selects both "[Qty]*[Price]" and
                ' "[QtyMax]-1", so a formula can be recalculated when a field with a longer name
                ' containing "Qty" changed. Both names are passed through Math.EscapeLikeValue
                ' before being placed in the filter.
                If strDisplayName IsNot Nothing And strAlias IsNot Nothing Then
                    oRows = oDSMathFunctions.Tables(0).Select(CStr("(Formula LIKE '%" + Math.EscapeLikeValue(strAlias) + "%')  OR (Formula LIKE '%" + Math.EscapeLikeValue(strDisplayName) + "%')"), "OrderID")
                ElseIf strAlias IsNot Nothing Then
                    oRows = oDSMathFunctions.Tables(0).Select("Formula LIKE '%" + Math.EscapeLikeValue(strAlias) + "%'", "OrderID")
                ElseIf strDisplayName IsNot Nothing Then
                    oRows = oDSMathFunctions.Tables(0).Select("Formula LIKE '%" + Math.EscapeLikeValue(strDisplayName) + "%'", "OrderID")
                Else
                    ' Neither name could be read, so this falls back to the same all-rows
                    ' selection as a call without a descriptor.
                    oRows = oDSMathFunctions.Tables(0).Select("", "OrderID")
                End If
            End If

            strFormula = String.Empty
            strResult = String.Empty
            strField = String.Empty

            ' Rows run in OrderID order, and the recursive call for a row finishes before the next
            ' row is evaluated.
            For i As Integer = 0 To oRows.Length - 1
                ' Rows not flagged ActiveFieldChanged are skipped entirely and their result fields
                ' are left untouched.
                If oRows(i)("ActiveFieldChanged") = True Then
                    Dim objResult As Object = Nothing
                    ' Me is passed as the last argument along with the current Act records and
                    ' managers for this row's evaluation.
                    objResult = Math.CalculateMathRow(HostApplication, HostFramework, oRows(i), EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, Me)
                    ' isTxtExpressionGood is always True from here, so in UpdateMathFieldResults
                    ' only the value of objResult decides whether a branch writes a converted
                    ' value or a default.
                    Dim oResultField As CustomEntityFieldDescriptor = UpdateMathFieldResults(oRows(i), objResult, True)
                    ' A non-Nothing descriptor means the result field was found on the form and
                    ' written without error. Only a top-level call (blnResultField False)
                    ' cascades, because the nested call passes True.
                    If oResultField IsNot Nothing And Not blnResultField Then
                        ' The nested call reads HostApplication, HostFramework and
                        ' oDSMathFunctions from the form itself rather than from this call's
                        ' parameters. It passes Nothing for the entity record, entity manager,
                        ' contact, company and group, and only the product manager, opportunity
                        ' and opportunity product are forwarded.
                        CalculateProductMathFunctions(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Nothing, Nothing, ProductManager, Nothing, Nothing, Nothing, CurrentOpportunity, CurrentOpportunityProduct, oResultField, HostTableName, True)
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
        ' Reached after every selected row has been handled.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the result field's descriptor when a value (or default) was written, and Nothing
    ''' when the field or its control is not found, the type is 14 or 15, or a conversion fails. A
    ''' field type not listed in the Select writes nothing but still returns the descriptor.
    ''' </summary>
    Private Function UpdateMathFieldResults(ByVal cRow As DataRow, ByVal objResults As Object, ByVal isTxtExpressionGood As Boolean) As CustomEntityFieldDescriptor
        Dim oField As CustomEntityFieldDescriptor = Nothing
        Try
            Dim strField As String = CStr(cRow("ResultField"))
            ' Takes the text between the first "[" and the first "]", so "[Unit Price]" gives
            ' "Unit Price". Without brackets both IndexOf calls return -1, the length works out to
            ' -1, and Substring throws; the outer handler then logs it and returns Nothing.
            strField = strField.Substring(strField.IndexOf("[") + 1, strField.IndexOf("]") - strField.IndexOf("[") - 1)

            ' The name is looked up first as a display name and then as an alias among the
            ' opportunity-product fields.
            oField = Products.GetFieldDescriptorByDisplayName(strField, EntityManagerOpportunityProduct)
            If oField Is Nothing Then oField = Products.GetFieldDescriptorByAlias(strField, EntityManagerOpportunityProduct)
            If oField Is Nothing Then
                Return Nothing
            End If

            ' The field must also have a control on this form; a field that exists in Act but is
            ' not shown here is not updated.
            Dim oControl As Control = FindControlsByACTDField(Me, strField)
            If oControl Is Nothing Then
                Return Nothing
            End If

            If objResults IsNot Nothing Then
                ' NaN, Infinity and -Infinity results are replaced by the string "0" before
                ' conversion, matching case-insensitively.
                If objResults.ToString.ToUpper = "NaN".ToUpper Or objResults.ToString.ToUpper = "Infinity".ToUpper Or objResults.ToString.ToUpper = "-Infinity".ToUpper Then objResults = "0"
            End If

            Select Case oField.ACTFieldType
                ' These type codes are written as text. A result of Nothing clears the field.
                Case CType(1, Act.Framework.Database.FieldDataType), CType(2, Act.Framework.Database.FieldDataType), CType(3, Act.Framework.Database.FieldDataType), CType(4, Act.Framework.Database.FieldDataType), CType(5, Act.Framework.Database.FieldDataType), CType(6, Act.Framework.Database.FieldDataType), CType(16, Act.Framework.Database.FieldDataType), CType(17, Act.Framework.Database.FieldDataType)
                    Try
                        ' Only a result of Nothing counts as no result here, so a zero is
                        ' written as "0". Both sides of And are always evaluated.
                        If isTxtExpressionGood And objResults IsNot Nothing Then
                            Dim strValue As String = Nothing
                            ' Strings are used as they are. Other types go through CStr, which
                            ' formats with the current culture, so 1.5 may become "1,5" under a
                            ' comma-decimal culture.
                            If objResults.GetType.ToString = "System.String" Then
                                strValue = objResults.ToString
                            Else
                                strValue = CStr(objResults)
                            End If
                            SetValue(Me, strField, strValue)
                        Else
                            SetValue(Me, strField, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + "ACT Field Alias:     " + IIf(oField.Alias <> Nothing, oField.Alias, oField.ColumnName) + vbCr + "ACT Field Type:      " + oField.ACTFieldType.ToString + vbCr + "SQL Field Name:      " + oField.Name + vbCr + vbCr + "SetValue Type :      Value.ToString = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Return Nothing
                    End Try

                ' These type codes take a date. Strings and other non-Date values are parsed by
                ' Convert.ToDateTime with the current culture's date format.
                Case CType(10, Act.Framework.Database.FieldDataType), CType(11, Act.Framework.Database.FieldDataType), CType(12, Act.Framework.Database.FieldDataType), CType(13, Act.Framework.Database.FieldDataType)
                    Try
                        ' Through late binding, Nothing on the right is compared as the default of
                        ' objResults' type. A value equal to that default (zero, False, an empty
                        ' string) therefore also takes the Else branch.
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim dtValue As Date = Date.MinValue
                            If objResults.GetType.ToString = "System.String" Then
                                dtValue = Convert.ToDateTime(objResults.ToString)
                            ElseIf objResults.GetType.ToString = "System.DateTime" Then
                                dtValue = DirectCast(objResults, Date)
                            Else
                                dtValue = Convert.ToDateTime(objResults.ToString)
                            End If
                            SetValue(Me, strField, dtValue)
                        Else
                            ' With no result, the control's text is cleared directly instead of
                            ' going through SetValue.
                            oControl.Text = ""
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + "ACT Field Alias:     " + IIf(oField.Alias <> Nothing, oField.Alias, oField.ColumnName) + vbCr + "ACT Field Type:      " + oField.ACTFieldType.ToString + vbCr + "SQL Field Name:      " + oField.Name + vbCr + vbCr + "SetValue Type :      Value.ToString = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Return Nothing
                    End Try

                ' Codes 8 and 9 below are converted the same way, to Decimal. A string is parsed
                ' with the current culture, so "1,234.5" gives 1234.5 under a period-decimal
                ' culture.
                Case CType(8, Act.Framework.Database.FieldDataType)
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim decValue As Decimal
                            decValue = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                decValue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType.ToString = "System.Decimal" Then
                                decValue = DirectCast(objResults, Decimal)
                            Else
                                decValue = Convert.ToDecimal(objResults.ToString)
                            End If
                            SetValue(Me, strField, decValue)
                        Else
                            ' A missing result writes zero rather than clearing the field.
                            SetValue(Me, strField, 0D)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + "ACT Field Alias:     " + IIf(oField.Alias <> Nothing, oField.Alias, oField.ColumnName) + vbCr + "ACT Field Type:      " + oField.ACTFieldType.ToString + vbCr + "SQL Field Name:      " + oField.Name + vbCr + vbCr + "SetValue Type :      Value.ToDecimal = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Return Nothing
                    End Try

                Case CType(9, Act.Framework.Database.FieldDataType)
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim decValue As Decimal
                            decValue = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                decValue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType.ToString = "System.Decimal" Then
                                decValue = DirectCast(objResults, Decimal)
                            Else
                                decValue = Convert.ToDecimal(objResults.ToString)
                            End If
                            SetValue(Me, strField, decValue)
                        Else
                            SetValue(Me, strField, 0D)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + "ACT Field Alias:     " + IIf(oField.Alias <> Nothing, oField.Alias, oField.ColumnName) + vbCr + "ACT Field Type:      " + oField.ACTFieldType.ToString + vbCr + "SQL Field Name:      " + oField.Name + vbCr + vbCr + "SetValue Type :      objResults.ToDecimal = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Return Nothing
                    End Try

                ' Code 7 takes an Integer. A missing result writes 0.
                Case CType(7, Act.Framework.Database.FieldDataType)
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim intValue As Integer = 0
                            If objResults.GetType.ToString = "System.String" Then
                                ' A string is parsed as Decimal and rounded with Math.Round's
                                ' default to-even rule before conversion, so "2.5" gives 2 and
                                ' "3.5" gives 4.
                                intValue = Convert.ToInt32(System.Math.Round(Convert.ToDecimal(objResults.ToString)).ToString)
                            ElseIf objResults.GetType.ToString = "System.Integer" Then
                                intValue = DirectCast(objResults, Integer)
                            Else
                                ' Other types are cut at the first decimal separator instead of
                                ' rounded, so 7.9 gives 7 and -7.9 gives -7.
                                Dim strSep As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                                If Not objResults.ToString.IndexOf(strSep) = -1 Then
                                    intValue = CInt(objResults.ToString.Substring(0, objResults.ToString.IndexOf(strSep)))
                                Else
                                    ' With no decimal separator in the text, the whole string is
                                    ' converted, so a Decimal 42 gives 42.
                                    intValue = Convert.ToInt32(objResults.ToString)
                                End If
                            End If
                            SetValue(Me, strField, intValue)
                        Else
                            SetValue(Me, strField, 0)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + "ACT Field Alias:     " + IIf(oField.Alias <> Nothing, oField.Alias, oField.ColumnName) + vbCr + "ACT Field Type:       " + oField.ACTFieldType.ToString + vbCr + "SQL Field Name:      " + oField.Name + vbCr + vbCr + "SetValue Type :      Value.ToInt32 = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Return Nothing
                    End Try

                ' Code 0 takes a Boolean. A missing result writes False.
                Case CType(0, Act.Framework.Database.FieldDataType)
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim blnValue As Boolean = False
                            If objResults.GetType.ToString = "System.String" Then
                                ' Convert.ToBoolean on a string accepts only "True" or "False",
                                ' ignoring case and surrounding spaces. Text such as "1" throws
                                ' and lands in the message box below.
                                blnValue = Convert.ToBoolean(objResults.ToString)
                            ElseIf objResults.GetType.ToString = "System.Boolean" Then
                                blnValue = DirectCast(objResults, Boolean)
                            Else
                                blnValue = Convert.ToBoolean(objResults.ToString)
                            End If
                            SetValue(Me, strField, blnValue)
                        Else
                            SetValue(Me, strField, False)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + "ACT Field Alias:     " + IIf(oField.Alias <> Nothing, oField.Alias, oField.ColumnName) + vbCr + "ACT Field Type:       " + oField.ACTFieldType.ToString + vbCr + "SQL Field Name:      " + oField.Name + vbCr + vbCr + "SetValue Type :      Value.ToBoolean = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Return Nothing
                    End Try

                Case CType(15, Act.Framework.Database.FieldDataType)
                    ' Code 15 is rejected with a message on every recalculation that reaches it.
                    ' Returning Nothing also stops the cascade from this field.
                    MessageBox.Show("Error in formula." & vbCr & vbCr & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Return Nothing

                Case CType(14, Act.Framework.Database.FieldDataType)
                    ' Code 14 is ignored silently: nothing is written and nothing cascades.
                    Return Nothing
            End Select
        Catch ex As Exception
            ' Errors outside the per-type handlers are only logged, never shown to the user.
            ' Nothing tells the caller that the field was not updated.
            Gallanex.Common.Utilities.LogError.Write(ex, "UpdateMathFieldResults")
            Return Nothing
        End Try
        ' A returned descriptor tells CalculateProductMathFunctions that this field changed, so
        ' formulas referring to it are recalculated next.
        Return oField
    End Function

#End Region

#Region "   Form Methods - Public"
#End Region

#Region "   Form Events - Private"

#End Region

#Region "   Form Events - Public"
#End Region

#Region "   Code to Add Later  - Events"
#End Region
End Class
