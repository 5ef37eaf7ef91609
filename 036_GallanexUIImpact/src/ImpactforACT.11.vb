' Recomputes formula fields on the current ACT contact when one of its fields changes, and tints
' field editors on the contact detail view by their role in formulas. Math_FieldChanged reads the
' changed value and hands it to Math_Calculate. Math_Calculate lets subscribers cancel the change,
' then walks the active formula rows in OrderID order. For each formula that mentions the field,
' it substitutes contact values, evaluates the expression through Math_GetResults and stores the
' result through Math_UpdateContact. Math_Colorize walks the contact detail control through
' Math_AddBackgroundColor, and only contact detail views get either behaviour.
#Region "   I M P O R T S"

Imports System.Drawing
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Microsoft.Win32

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinExplorerBar

Imports Janus.Windows.GridEX

Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities

Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Hook
Imports Gallanex.Common.Views

Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Enums
Imports Act.Framework.Collections
Imports Act.Framework.UserFields
Imports Act.Framework.Database
Imports Act.Framework.Reflection
Imports Act.Framework.MutableEntities
Imports Act.UI
Imports Act.UI.Core

#End Region

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

#Region "Properties"

    '################################################################################

    '################################################################################

#End Region

#Region "Math"

    ''' <summary>
    ''' Formula table read from Tables(0), with the columns Active, OverRideField, Formula,
    ''' ResultField and OrderID. It must be filled before Math_Calculate runs; if it is Nothing, the
    ''' exception is caught and logged by the outer handler and no formula runs.
    ''' </summary>
    Private WithEvents oDSMathFunctions As DataSet

    ''' <summary>
    ''' Entry point for a changed field. fieldName must be usable as a field alias, because the
    ''' value is read from the current contact by FieldNameType.Alias.
    ''' </summary>
    Private Sub Math_FieldChanged(ByVal fieldName As String)

        Try

            Select Case HostApplication.CurrentViewName

                Case "Act.UI.IContactDetailView"

                    ' Only contact detail views trigger calculation. The company, group and
                    ' opportunity cases below match their view names but do nothing.
                    Math_Calculate(fieldName, CType(HostApplication.ApplicationState.CurrentContact, MutableEntity).Fields.Item(fieldName, FieldNameType.Alias))

                Case "Act.UI.ICompanyDetailView"

                Case "Act.UI.IGroupDetailView"

                Case "Act.UI.IOpportunityDetailView"

            End Select

        Catch ex As Exception

            LogError.Write(ex, "MATH:Math_FieldChanged")

        End Try

    End Sub

    ''' <summary>
    ''' NewValue is the triggering field's new value. It is turned into a literal alongside the
    ''' formula and handed to Math_GetResults.
    ''' </summary>
    Private Sub Math_Calculate(ByVal FieldName As String, ByVal NewValue As Object)

        Dim oEventArgs As New CustomFieldChangedEventArgs( _
            HostApplication.CurrentViewName, _
            FieldName, _
            NewValue)

        ' The event handlers' answer decides whether the change proceeds. A True return stops all
        ' formula processing for this change.
        oEventArgs.Cancel = Gallanex.Common.Toolkit.Views.RaiseEventFieldChanged(oEventArgs)

        If oEventArgs.Cancel Then

            Exit Sub

        End If

        Try

            ' The column name, alias and display name of the changed field are captured in upper
            ' case here. They are what a formula is searched for, which leaves the FieldName
            ' parameter free to be reused inside the loop below.
            Dim ConFieldDescriptor As ContactFieldDescriptor = _
                Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)

            If Not ConFieldDescriptor Is Nothing Then

                Dim ConFieldColumnName As String = _
                    CType(ConFieldDescriptor, MutableEntityFieldDescriptor).ColumnName.ToUpper

                Dim ConFieldColumnAliasName As String = String.Empty

                Dim ConFieldDisplayName As String = _
                    CType(ConFieldDescriptor, MutableEntityFieldDescriptor).DisplayName.ToUpper

                If Not ConFieldDescriptor Is Nothing Then

                    ' A field without an alias falls back to its column name, so the ".ALIAS]"
                    ' test below still has a value to look for.
                    If Not CType(ConFieldDescriptor, MutableEntityFieldDescriptor).Alias Is Nothing Then

                        ConFieldColumnAliasName = CType(ConFieldDescriptor, MutableEntityFieldDescriptor).Alias.ToUpper

                    Else

                        ConFieldColumnAliasName = CType(ConFieldDescriptor, MutableEntityFieldDescriptor).ColumnName.ToUpper

                    End If

                End If

                Dim varMathDSHasRows As DataRow()

                Dim oMathDS As New DataSet
                oMathDS.Tables.Add(oDSMathFunctions.Tables(0).Clone)

                Dim MathDR As DataRow
                ' An empty filter returns every row, sorted by OrderID, so formulas run in that
                ' order. An earlier result written by Math_UpdateContact can therefore be read by
                ' a later formula.
                varMathDSHasRows = oDSMathFunctions.Tables(0).Select("", "OrderID")
                Dim I As Integer
                Dim OriginalNewValue As Object = NewValue

                For I = 0 To varMathDSHasRows.Length - 1

                    MathDR = varMathDSHasRows(I)

                    ' Inactive rows are skipped entirely.
                    If MathDR("Active") = True Then

                        Dim bMathOverRideFieldValue As Boolean = False

                        Dim varOverRideField As String = MathDR("OverRideField").ToString

                        Dim OverRideField As String = String.Empty

                        ' OverRideField holds a bracketed reference, such as [CONTACT.Flag]. The
                        ' lookup below gets the text between the first "[" and the first "]".
                        If Not String.IsNullOrEmpty(varOverRideField) Then

                            OverRideField = _
                                varOverRideField.Substring(varOverRideField.IndexOf("[") + 1, _
                                varOverRideField.IndexOf("]") - varOverRideField.IndexOf("[") - 1)

                        End If


                        Dim oMath_ContactFieldDescriptor As ContactFieldDescriptor
                        oMath_ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(OverRideField, HostFramework)

                        If Not oMath_ContactFieldDescriptor Is Nothing Then

                            Dim bMathOverRideFieldSilent As Boolean = False

                            If bMathOverRideFieldSilent = False Then

                                ' The override field's value on the current contact is converted
                                ' to Boolean. When it is True, the formula is skipped for this
                                ' contact.
                                bMathOverRideFieldValue = CType(oMath_ContactFieldDescriptor, MutableEntityFieldDescriptor).GetValue(HostApplication.ApplicationState.CurrentContact)

                            End If

                        End If

                        If Not bMathOverRideFieldValue Then

                            ' A formula applies if it contains the column name anywhere, or
                            ' contains ".ALIAS]" or ".DISPLAYNAME]". With a changed field aliased
                            ' PRICE, "[CONTACT.Price] * 2" matches on ".PRICE]".
                            If MathDR("Formula").ToUpper.IndexOf(ConFieldColumnName) <> -1 Or _
                            MathDR("Formula").ToUpper.IndexOf("." + ConFieldColumnAliasName + "]") <> -1 Or _
                            MathDR("Formula").ToUpper.IndexOf("." + ConFieldDisplayName + "]") <> -1 Then

                                Dim FinalExpression As String = MathDR("Formula")
                                Dim SaveResults As Boolean = True
                                ' Each formula starts again from the original changed value,
                                ' because the substitution below rewrites NewValue in place.
                                NewValue = OriginalNewValue
                                Dim oMathSavedResultField_ContactFieldDescriptor As ContactFieldDescriptor = Nothing
                                Dim SavedResultField As String = MathDR("ResultField")
                                ' The result field is taken from between the brackets of
                                ' ResultField. Its type, not the source field's type, decides how
                                ' values are quoted below.
                                SavedResultField = SavedResultField.Substring(SavedResultField.IndexOf("[") + 1, SavedResultField.IndexOf("]") - SavedResultField.IndexOf("[") - 1)
                                oMathSavedResultField_ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(SavedResultField, HostFramework)

                                Dim bV As Integer = 0
                                ' Each pass takes the first bracketed token and replaces every
                                ' occurrence of it, so the loop ends once no "[" remains. A "["
                                ' with no later "]" makes Substring throw, and the outer handler
                                ' then stops all remaining rows.
                                While FinalExpression.IndexOf("[") <> -1

                                    Dim ReplaceWhat As String = String.Empty

                                    ' For a token such as "CONTACT.Salary", FieldName becomes
                                    ' "Salary", MathCheckTableName becomes "CONTACT", and
                                    ' MathFieldDisplayName keeps the whole "CONTACT.Salary" for
                                    ' the replace.
                                    FieldName = FinalExpression.Substring(FinalExpression.IndexOf("[") + 1, FinalExpression.IndexOf("]") - FinalExpression.IndexOf("[") - 1)

                                    FieldName = FieldName.Substring(FieldName.IndexOf(".") + 1)

                                    Dim MathCheckTableName As String = FinalExpression.Substring(FinalExpression.IndexOf("[") + 1, FinalExpression.IndexOf("]") - FinalExpression.IndexOf("[") - 1)

                                    If MathCheckTableName.IndexOf(".") <> -1 Then

                                        MathCheckTableName = MathCheckTableName.Substring(0, MathCheckTableName.IndexOf("."))

                                    End If

                                    Dim MathFieldDisplayName As String = FinalExpression.Substring(FinalExpression.IndexOf("[") + 1, FinalExpression.IndexOf("]") - FinalExpression.IndexOf("[") - 1)

                                    ' Only contact-table references are resolved to values.
                                    ' References to companies or any other table blank out the
                                    ' token and turn off saving.
                                    If MathCheckTableName.ToUpper = GetTableName(ACTTableName.Contacts) Or MathCheckTableName.ToString.ToUpper.StartsWith("CUST_CONTACTTABLE") Then

                                        Dim FieldNameValue As ContactFieldDescriptor
                                        FieldNameValue = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)

                                        If Not FieldNameValue Is Nothing Then

                                            NewValue = OriginalNewValue

                                            If CType(FieldNameValue, MutableEntityFieldDescriptor).GetValue(HostApplication.ApplicationState.CurrentContact) IsNot Nothing Then

                                                ' For a numeric, integer or money result, both
                                                ' values pass through Strings.StripNonNumeric. If
                                                ' they strip to 12 and 3, "[CONTACT.Price] *
                                                ' [CONTACT.Qty]" becomes "12 * 3", and an empty
                                                ' NewValue becomes "0" first.
                                                If oMathSavedResultField_ContactFieldDescriptor IsNot Nothing AndAlso _
                                                    (oMathSavedResultField_ContactFieldDescriptor.ACTFieldType = FieldDataType.Numeric Or _
                                                    oMathSavedResultField_ContactFieldDescriptor.ACTFieldType = FieldDataType.Integer Or _
                                                    oMathSavedResultField_ContactFieldDescriptor.ACTFieldType = FieldDataType.Money) Then
                                                    ReplaceWhat = Strings.StripNonNumeric(CStr(CType(FieldNameValue, MutableEntityFieldDescriptor).GetValue(HostApplication.ApplicationState.CurrentContact)))
                                                    If NewValue = String.Empty Then NewValue = "0"
                                                    NewValue = Strings.StripNonNumeric(NewValue.ToString)
                                                ElseIf oMathSavedResultField_ContactFieldDescriptor IsNot Nothing AndAlso _
                                                    (oMathSavedResultField_ContactFieldDescriptor.ACTFieldType = FieldDataType.SmallDateTime Or _
                                                     oMathSavedResultField_ContactFieldDescriptor.ACTFieldType = FieldDataType.Timeless Or _
                                                    oMathSavedResultField_ContactFieldDescriptor.ACTFieldType = FieldDataType.Time Or _
                                                     oMathSavedResultField_ContactFieldDescriptor.ACTFieldType = FieldDataType.DateTime) Then
                                                    ' For date and time results, values are wrapped in
                                                    ' "#", the date literal form of VB expressions. A
                                                    ' text result instead wraps values in double quotes.
                                                    ReplaceWhat = "#" + CType(FieldNameValue, MutableEntityFieldDescriptor).GetValue(HostApplication.ApplicationState.CurrentContact) + "#"
                                                    If NewValue = String.Empty Then NewValue = "#12:00:00 PM#"
                                                    NewValue = "#" + NewValue.ToString + "#"
                                                Else
                                                    ReplaceWhat = """" + CType(FieldNameValue, MutableEntityFieldDescriptor).GetValue(HostApplication.ApplicationState.CurrentContact) + """"
                                                    NewValue = """" + NewValue.ToString + """"
                                                End If
                                            Else

                                                ' When the contact has no value for the field, the
                                                ' source field's own type picks the placeholder. A
                                                ' date gets noon, and any other non-numeric type
                                                ' gets "0". A numeric type leaves ReplaceWhat empty,
                                                ' and the check below turns it into "0".
                                                Select Case CType(FieldNameValue, MutableEntityFieldDescriptor).ACTFieldType

                                                    Case FieldDataType.SmallDateTime, FieldDataType.Timeless, _
                                                            FieldDataType.Time, FieldDataType.DateTime

                                                        ReplaceWhat = "#12:00:00 PM#"

                                                    Case FieldDataType.Integer, FieldDataType.Money, _
                                                        FieldDataType.Numeric

                                                        If NewValue = String.Empty Then NewValue = "0"
                                                        NewValue = Strings.StripNonNumeric(NewValue.ToString)
                                                    Case Else

                                                        ReplaceWhat = "0"

                                                        NewValue = NewValue.ToString

                                                End Select

                                            End If

                                            ' Neither side may be left blank in the expression, so
                                            ' an empty value always becomes "0".
                                            If ReplaceWhat = Nothing Or ReplaceWhat = String.Empty Then

                                                ReplaceWhat = "0"

                                            End If

                                            If NewValue = Nothing Or NewValue = String.Empty Then

                                                NewValue = "0"

                                            End If

                                        Else

                                            ' A reference the framework cannot resolve still gets
                                            ' replaced, so the loop moves on, but the result is
                                            ' not written back.
                                            SaveResults = False

                                        End If

                                        FinalExpression = FinalExpression.Replace("[" & MathFieldDisplayName & "]", ReplaceWhat)

                                    ElseIf MathCheckTableName.ToUpper = GetTableName(ACTTableName.Companies) Or MathCheckTableName.ToString.StartsWith("CUST_COMPANYTABLE") Then

                                        SaveResults = False

                                        FinalExpression = FinalExpression.Replace("[" & MathFieldDisplayName & "]", ReplaceWhat)

                                    Else

                                        SaveResults = False

                                        FinalExpression = FinalExpression.Replace("[" & MathFieldDisplayName & "]", ReplaceWhat)

                                    End If

                                End While

                                Try

                                    Dim varMathResults As Object = Nothing

                                    ' Collapses doubled markers, for example an empty date
                                    ' NewValue first set to "#12:00:00 PM#" and then wrapped again
                                    ' into "##12:00:00 PM##".
                                    FinalExpression = FinalExpression.Replace("##", "#")

                                    NewValue = NewValue.replace("##", "#")

                                    ' The expression is evaluated even when SaveResults is False,
                                    ' but only a formula whose every reference resolved to a
                                    ' contact field is stored.
                                    varMathResults = Math_GetResults(MathDR, FinalExpression, NewValue)

                                    If SaveResults Then

                                        Math_UpdateContact(oMathSavedResultField_ContactFieldDescriptor, MathDR, varMathResults, SaveResults)

                                    End If

                                Catch myError As Exception

                                    ' A failing formula is shown to the user with both the stored
                                    ' formula and the substituted expression. The loop then
                                    ' continues with the next row.
                                    MessageBox.Show("Error in formula." & vbCr & vbCr & "Formula   :    " & MathDR("Formula").ToString & vbCr & vbCr & "Expression:    " & FinalExpression, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                End Try

                            End If

                        End If

                    End If

                Next I

            End If

        Catch ex As Exception

            LogError.Write(ex, "CalculateMathFunctions")

        End Try

    End Sub

    ' MATH

    Private Sub Math_Colorize()

        ' Only the contact detail view is tinted. The other view names are matched and left
        ' unchanged.
        Try

            Select Case HostApplication.CurrentViewName

                Case "Act.UI.IContactDetailView"

                    Dim MainView_ContactDetailView As Control = ACTAPPFunctions.FindControl("ContactDetailView", HostApplication)

                    If Not MainView_ContactDetailView Is Nothing Then

                        ' Each direct child of the detail view is passed in as a container.
                        ' Math_AddBackgroundColor colours that child's children, not the child
                        ' itself.
                        For Each oControl As Control In MainView_ContactDetailView.Controls

                            Math_AddBackgroundColor(oControl, String.Empty)

                        Next

                    End If

                Case "Act.UI.ICompanyDetailView"

                Case "Act.UI.IGroupDetailView"

                Case "Act.UI.IOpportunityDetailView"

            End Select

        Catch ex As Exception

            LogError.Write(ex, "MATH:Math_Colorize")

        End Try

    End Sub

    Private Function Math_AddBackgroundColor(ByVal uiControl As Control, ByVal ccccDisplayname As String)

        Try

            For Each o As Control In uiControl.Controls

                Dim CanHaveValidationError As Boolean = False

                Dim CustomFieldDescriptorHeading As String = String.Empty

                Try

                    ' A control counts as a field editor if TypeDescriptor shows a
                    ' MutableEntityFieldDescriptor or FieldDescriptor property that is set. The
                    ' values are read late-bound, and if both are present, FieldDescriptor's
                    ' display name wins because it is checked second.
                    If TypeDescriptor.GetProperties(o)("MutableEntityFieldDescriptor") IsNot Nothing AndAlso _
                            CObj(o).MutableEntityFieldDescriptor IsNot Nothing Then

                        CanHaveValidationError = True

                        CustomFieldDescriptorHeading = CObj(o).MutableEntityFieldDescriptor.DisplayName

                    End If

                    If TypeDescriptor.GetProperties(o)("FieldDescriptor") IsNot Nothing AndAlso _
                            CObj(o).FieldDescriptor IsNot Nothing Then

                        CanHaveValidationError = True

                        CustomFieldDescriptorHeading = CObj(o).FieldDescriptor.DisplayName

                    End If

                Catch ex As Exception

                    Dim CustomFieldDescriptor As String = ""

                End Try

                If CanHaveValidationError Then

                    ' The field's display name picks the colour. 0 marks a formula result field, 1
                    ' marks a field used in a formula, and -1 or any other value leaves the
                    ' background as it is.
                    Dim CalculationType As Integer = Math_GetFieldCalculationType(CustomFieldDescriptorHeading)

                    Select Case CalculationType

                        Case 0

                            o.BackColor = Preferences.FormulaResultsActiveBackground

                        Case 1

                            o.BackColor = Preferences.FormulaFieldActiveBackground

                        Case -1

                        Case Else

                    End Select

                    For Each j As Control In o.Controls

                        If o.HasChildren Then

                            Math_AddBackgroundColor(o, CustomFieldDescriptorHeading)

                        End If

                    Next

                End If

                ' Every container is recursed into, whether or not it is a field editor, so
                ' editors nested at any depth are reached.
                If o.HasChildren Then

                    Math_AddBackgroundColor(o, String.Empty)

                End If

            Next

        Catch ex As Exception

            LogError.Write(ex, "MATH:Math_AddBackgroundColor")

        End Try

    End Function

    '################################################################################

#End Region

End Class
