' Recomputes formula-driven values on a sub-entity edit form when a bound control changes.
' CalculateMathFunctions finds the field that the sending control is bound to and loads the form's
' math function definitions once into oDSMathFunctions. For each active definition, in OrderID
' order, whose formula names that field, it replaces every bracketed [TABLE.FIELD] token with a
' value. The value comes from the linked contact, company or group, the current sub-entity record,
' its parent record, or the sending control itself. The substituted expression goes to
' GetMathResults, UpdateMathFieldResults writes the result, and the binding source item is reset
' if any write returns True. ToFormulaTextLiteral turns non-numeric text into a quoted literal so
' the evaluator reads it as a value rather than as expression code.
Option Explicit On

Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Perspective
Imports Act.Framework.Sorting
Imports Act.Framework.Utility
Imports Act.Framework.PickList
Imports Act.Framework.Core
Imports Act.UI
Imports Act.UI.Utility

Imports Act.Shared
Imports Act.Shared.Enumerations.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities


Imports Gallanex.Common.GridEx.ColumnSet
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

Imports System.ComponentModel
Imports Act.UI.Core
Imports Gallanex.Common.Data
Imports Act.Framework.MutableEntities.Utility
Imports Act.Framework.Activities
Imports Act.UI.Utility.FormUtility
Imports Gallanex.Common.Toolkit

Partial Public Class frmSubEntityItemEditGallanex
    Inherits System.Windows.Forms.Form

#Region "Populate Fields"

#Region "Math Calculation"

    ''' <summary>
    ''' Event handler whose sender is read by late binding. Controls without an ACTField property,
    ''' or with it set to Nothing, are ignored. Any exception not caught per formula is logged and
    ''' ends the whole pass, so formulas already processed keep their results and later ones are not
    ''' run.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Dim _ACTFieldName As String = String.Empty
            ' TypeDescriptor lets any control type that exposes an ACTField property take part,
            ' with no shared interface or base class needed.
            If TypeDescriptor.GetProperties(sender)("ACTField") Is Nothing Then Exit Sub
            _ACTFieldName = TypeDescriptor.GetProperties(sender)("ACTField").GetValue(sender)
            If _ACTFieldName Is Nothing Then Return
            Dim _oField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            ' The bound field must resolve by alias on this sub-entity, otherwise nothing is
            ' recalculated.
            _oField = CustomSubEntity.GetFieldDescriptorByAlias(_ACTFieldName, EntityManager)
            If _oField Is Nothing = False Then
                Dim _FieldName As String = String.Empty
                ' An alias is uppercased to match the uppercased formula below, while the fallback
                ' name is used exactly as stored.
                If _oField.Alias <> Nothing Then
                    _FieldName = _oField.Alias.ToUpper
                Else
                    _FieldName = _oField.Name
                End If
                ' The definitions are read once from the shared preference folder, as EntityName
                ' followed by ".MathFunctions.xml", and then kept in the field, so later calls
                ' reuse the cached rows.
                If oDSMathFunctions Is Nothing Then oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(Me.PreferencesNetwork.PreferenceFolderShared & Me.EntityName & ".MathFunctions.xml")
                ' A definitions file that produced no tables means there is nothing to run.
                If oDSMathFunctions.Tables.Count = 0 Then Return
                Dim FoundMathFunctionActiveOnLoad As Boolean = False
                Dim oDS = New System.Data.DataSet
                oDS.Tables.Add(oDSMathFunctions.Tables(0).Clone)
                ' An empty filter with sort "OrderID" returns every row in ascending OrderID
                ' order, which fixes the order in which formulas are evaluated and written.
                For Each oRow2 As System.Data.DataRow In oDSMathFunctions.Tables(0).Select("", "OrderID")
                    ' Rows not marked Active are skipped entirely.
                    If oRow2("Active") = True Then
                        Dim _ActiveOnLoad As Boolean = False
                        ' Check the active on load property of the field which will excecute the formula
                        Dim _ActiveOnLoadForm As String = oRow2("OverRideField").ToString
                        Dim _ActiveOnLoadFormField As String = String.Empty
                        Dim _oActiveOnLoadField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
                        ' An empty OverRideField leaves _ActiveOnLoad False, so the formula runs.
                        If Not String.IsNullOrEmpty(_ActiveOnLoadForm) Then
                            If _ActiveOnLoadForm <> "[]" Then
                                ' Takes the text between the first brackets. For "[CHK]",
                                ' IndexOf("[") is 0 and IndexOf("]") is 4, so Substring(1, 3)
                                ' gives "CHK".
                                _ActiveOnLoadFormField = _ActiveOnLoadForm.Substring(_ActiveOnLoadForm.IndexOf("[") + 1, _ActiveOnLoadForm.IndexOf("]") - _ActiveOnLoadForm.IndexOf("[") - 1)
                                _oActiveOnLoadField = CustomSubEntity.GetFieldDescriptorByAlias(_ActiveOnLoadFormField, EntityManager)
                                If _oActiveOnLoadField Is Nothing = False Then
                                    Dim _IsBlankMathActiveOnLoadForm As Boolean = False
                                    ' The named field's value on the current record decides the
                                    ' row. True skips this formula in this handler, and Nothing
                                    ' converts to False.
                                    If _IsBlankMathActiveOnLoadForm = False Then _ActiveOnLoad = CType(_oActiveOnLoadField.GetValue(EntityBindingSource.Current), Boolean)
                                End If
                            Else
                                ' "[]" names no field, so the formula runs.
                                _ActiveOnLoad = False
                            End If
                        End If
                        If _ActiveOnLoad = False Then
                            ' Uppercasing makes tokens and the field name compare without regard
                            ' to case.
                            Dim _Formula As String = oRow2("Formula").ToUpper
                            ' Only formulas that mention the changed field are recalculated. The
                            ' match is on a substring, so a field QTY also matches a token ending
                            ' in ".QTYMAX".
                            If _Formula.IndexOf("." & _FieldName) = -1 Then

                            Else
                                ' Passed to UpdateMathFieldResults. It is cleared when a
                                ' referenced field cannot be resolved or a linked record gives no
                                ' value.
                                Dim _RunMathFormula As Boolean = True
                                'Here we want to work out the value of all the other fields that are underneath
                                'these fields which are remainder fields 
                                Dim I As Integer = 0
                                ' Each pass substitutes the first remaining token, and Replace
                                ' removes every copy of it, so the loop ends when no "[" is left.
                                ' A token with no "]" or no "." makes Substring throw, and the
                                ' outer handler logs that and stops the pass.
                                Do While _Formula.IndexOf("[") <> -1
                                    Dim _Value As String = String.Empty
                                    ' For "[TBL_X.QTY]*2", the token text is "TBL_X.QTY", the
                                    ' field part after the first dot is "QTY", the table part is
                                    ' "TBL_X", and a value of 5 turns the formula into "5*2".
                                    Dim _FieldContactCompany As String = _Formula.Substring(_Formula.IndexOf("[") + 1, _Formula.IndexOf("]") - _Formula.IndexOf("[") - 1)
                                    _FieldContactCompany = _FieldContactCompany.Substring(_FieldContactCompany.IndexOf(".") + 1)
                                    Dim _Table As String = _Formula.Substring(_Formula.IndexOf("[") + 1, _Formula.IndexOf("]") - _Formula.IndexOf("[") - 1)
                                    _Table = _Table.Substring(0, _Table.IndexOf("."))
                                    ' The full token text, used to replace the whole bracketed
                                    ' token.
                                    Dim _OverRide As String = _Formula.Substring(_Formula.IndexOf("[") + 1, _Formula.IndexOf("]") - _Formula.IndexOf("[") - 1)
                                    ' The table part is compared with the contact, company and
                                    ' group table names. Any other table is treated as a custom
                                    ' entity.
                                    Select Case _Table.ToUpper
                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)
                                            ' Resolves the contact field by any identifier the
                                            ' helper accepts.
                                            Dim oContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(_FieldContactCompany, Me.HostFramework)
                                            If oContactFieldDescriptor Is Nothing = False Then
                                                ' Contacts linked to the current sub-entity record.
                                                Dim oContactList As Act.Framework.Contacts.ContactList = EntityBindingSource.Current.getcontacts(Nothing)
                                                Dim oContact As Act.Framework.Contacts.Contact = Nothing
                                                ' Exactly one linked contact is needed. Zero
                                                ' contacts leave _Value empty, and more than one
                                                ' shows a warning and also leaves it empty, so
                                                ' either way the token becomes "0" and the result is
                                                ' marked not to run.
                                                Select Case oContactList.Count
                                                    Case Is = 0
                                                    Case Is = 1
                                                        If oContactFieldDescriptor.GetValue(oContactList.Item(0)) Is Nothing = False Then
                                                            ' Only the exact setting "FALSE" keeps the raw
                                                            ' value. Any other setting, including a missing one,
                                                            ' strips non-numeric characters.
                                                            If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                _Value = oContactFieldDescriptor.GetValue(oContactList.Item(0))
                                                            Else
                                                                _Value = Gallanex.Common.Utilities.Strings.StripNonNumeric(oContactFieldDescriptor.GetValue(oContactList.Item(0)))
                                                            End If
                                                        Else
                                                            ' A null field gets a placeholder by type: "12:00:00
                                                            ' PM" for date or time fields, "0" otherwise.
                                                            Select Case oContactFieldDescriptor.ACTFieldType
                                                                Case ActGeneralFieldType.DateMandatory, ActGeneralFieldType.DateOptional, ActGeneralFieldType.TimeMandatory, ActGeneralFieldType.TimeOptional
                                                                    _Value = "12:00:00 PM"
                                                                Case Else
                                                                    _Value = "0"
                                                            End Select
                                                        End If
                                                    Case Else
                                                        MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                                End Select
                                                ' The time placeholder is not empty, so a null date
                                                ' keeps _RunMathFormula as it was. Only an empty
                                                ' value both becomes "0" and clears the flag.
                                                If _Value = Nothing Or _Value = String.Empty Then _Value = "0" : _RunMathFormula = False
                                            Else
                                                ' An unknown contact field leaves _Value empty, so
                                                ' the token is replaced with nothing and the result
                                                ' is marked not to run.
                                                _RunMathFormula = False
                                            End If
                                            ' Every copy of the token is replaced at once, which
                                            ' moves the loop forward.
                                            _Formula = _Formula.Replace("[" & _OverRide & "]", _Value)
                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY)
                                            'this is a company
                                            Dim oFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(_FieldContactCompany, Me.HostFramework)
                                            If oFieldDescriptor Is Nothing = False Then
                                                Dim oCompanyList As Act.Framework.Companies.CompanyList = EntityBindingSource.Current.getCompanies(Nothing)
                                                Dim oCompany As Act.Framework.Companies.Company = Nothing
                                                Select Case oCompanyList.Count
                                                    Case Is = 0
                                                    Case Is = 1
                                                        If oFieldDescriptor.GetValue(oCompanyList.Item(0)) Is Nothing = False Then
                                                            If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                _Value = oFieldDescriptor.GetValue(oCompanyList.Item(0))
                                                            Else
                                                                _Value = Gallanex.Common.Utilities.Strings.StripNonNumeric(oFieldDescriptor.GetValue(oCompanyList.Item(0)))
                                                            End If
                                                        Else
                                                            Select Case oFieldDescriptor.ACTFieldType
                                                                Case ActGeneralFieldType.DateMandatory, ActGeneralFieldType.DateOptional, ActGeneralFieldType.TimeMandatory, ActGeneralFieldType.TimeOptional
                                                                    _Value = "12:00:00 PM"
                                                                Case Else
                                                                    _Value = "0"
                                                            End Select
                                                        End If
                                                    Case Else
                                                        ' This warning appears once for each company token
                                                        ' in each matching formula, so one change can show
                                                        ' several boxes.
                                                        MessageBox.Show("There are multiple companies attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                                End Select
                                                If _Value = Nothing Or _Value = String.Empty Then _Value = "0" : _RunMathFormula = False
                                            Else
                                                _RunMathFormula = False
                                            End If
                                            _Formula = _Formula.Replace("[" & _OverRide & "]", _Value)
                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)
                                            'this is a Groups
                                            Dim oGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(_FieldContactCompany, Me.HostFramework)
                                            If oGroupFieldDescriptor Is Nothing = False Then
                                                Dim oGroupList As Act.Framework.Groups.GroupList = EntityBindingSource.Current.getGroups(Nothing)
                                                Dim oGroup As Act.Framework.Contacts.Contact = Nothing
                                                Select Case oGroupList.Count
                                                    Case Is = 0
                                                    Case Is = 1
                                                        If oGroupFieldDescriptor.GetValue(oGroupList.Item(0)) Is Nothing = False Then
                                                            If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                _Value = oGroupFieldDescriptor.GetValue(oGroupList.Item(0))
                                                            Else
                                                                _Value = Gallanex.Common.Utilities.Strings.StripNonNumeric(oGroupFieldDescriptor.GetValue(oGroupList.Item(0)))
                                                            End If
                                                        Else
                                                            Select Case oGroupFieldDescriptor.ACTFieldType
                                                                Case ActGeneralFieldType.DateMandatory, ActGeneralFieldType.DateOptional, ActGeneralFieldType.TimeMandatory, ActGeneralFieldType.TimeOptional
                                                                    _Value = "12:00:00 PM"
                                                                Case Else
                                                                    _Value = "0"
                                                            End Select
                                                        End If
                                                    Case Else
                                                        MessageBox.Show("There are multiple groups attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                                End Select
                                                If _Value = Nothing Or _Value = String.Empty Then _Value = "0" : _RunMathFormula = False
                                            Else
                                                _RunMathFormula = False
                                            End If
                                            _Formula = _Formula.Replace("[" & _OverRide & "]", _Value)
                                        Case Else
                                            Dim ThisisParent As Boolean = False
                                            ' The field is looked up on this sub-entity first. If
                                            ' that fails, it is looked up on the parent entity
                                            ' named by the table part without its first five
                                            ' characters, and ThisisParent is set.
                                            Dim oFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(_FieldContactCompany, EntityManager)
                                            If oFieldDescriptor Is Nothing Then oFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.HostFramework(), _FieldContactCompany, _Table.Substring(5)) : ThisisParent = True
                                            If oFieldDescriptor Is Nothing Then
                                                ' An unresolved custom field replaces the token with
                                                ' nothing and marks the result not to run.
                                                _RunMathFormula = False
                                            Else
                                                ' When the token names the field being edited, the
                                                ' value is read from the sending control instead of
                                                ' the record, using the property named by
                                                ' ACTPropertyName.
                                                If _ACTFieldName.ToUpper = oFieldDescriptor.Alias.ToUpper Then
                                                    Dim _ACTPropertyName As String = "value"
                                                    ' ACTPropertyName defaults to "value" when the
                                                    ' control does not expose it.
                                                    If TypeDescriptor.GetProperties(sender)("ACTPropertyName") Is Nothing = False Then _ACTPropertyName = TypeDescriptor.GetProperties(sender)("ACTPropertyName").GetValue(sender)
                                                    Select Case _ACTPropertyName.ToUpper
                                                        Case "DATEVALUE"
                                                            _Value = sender.datevalue.ToString()
                                                            ' An empty date gives "##" in place of a value.
                                                            If _Value = String.Empty Then _Value = "##"
                                                        Case "VALUE"
                                                            ' A numeric Value is used as it is. Non-numeric
                                                            ' content is either quoted as a text literal or
                                                            ' stripped to digits, following the same preference.
                                                            If sender.Value IsNot Nothing Then
                                                                If IsNumeric(sender.Value) = True Then
                                                                    _Value = sender.Value
                                                                Else
                                                                    If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                        _Value = ToFormulaTextLiteral(sender.text)
                                                                    Else
                                                                        _Value = Gallanex.Common.Utilities.Strings.StripNonNumeric(sender.text)
                                                                    End If
                                                                End If
                                                            Else
                                                                _Value = "0"
                                                            End If
                                                        ' The Case expression is uppercased at run time, so
                                                        ' it matches "SELECTIONSTART" after the property
                                                        ' name is uppercased.
                                                        Case "SelectionStart".ToUpper
                                                            If sender.SelectionStart Is Nothing = False Then
                                                                _Value = sender.SelectionStart
                                                            Else
                                                                _Value = "##"
                                                            End If
                                                        Case "ValueInteger".ToUpper
                                                            If sender.ValueInteger Is Nothing = False Then
                                                                _Value = sender.ValueInteger
                                                            Else
                                                                _Value = "0"
                                                            End If
                                                        ' Any other property name falls back to the
                                                        ' control's text.
                                                        Case Else
                                                            If sender.text Is Nothing = False Then
                                                                If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                    _Value = ToFormulaTextLiteral(sender.text)
                                                                Else
                                                                    _Value = Gallanex.Common.Utilities.Strings.StripNonNumeric(sender.text)
                                                                End If
                                                            Else
                                                                _Value = ""
                                                            End If
                                                    End Select
                                                Else
                                                    If ThisisParent = True Then
                                                        ' Parent values need this record's ParentEntityID.
                                                        ' When it is null, the token gets the type
                                                        ' placeholder instead.
                                                        Dim PositionID As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                                                        If PositionID.GetValue(EntityBindingSource.Current) Is Nothing = False Then
                                                            ' A scratch RichTextBox is handed to
                                                            ' GetValueFromParent and disposed at End Using.
                                                            Using oRichTextBox As New RichTextBox
                                                            If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                _Value = CustomSubEntity.GetValueFromParent(Me.HostFramework(), _FieldContactCompany, _Table.Substring(5), PositionID.GetValue(EntityBindingSource.Current).ToString(), ParentEntityItem, oRichTextBox)
                                                            Else
                                                                _Value = Gallanex.Common.Utilities.Strings.StripNonNumeric(CustomSubEntity.GetValueFromParent(Me.HostFramework(), _FieldContactCompany, _Table.Substring(5), PositionID.GetValue(EntityBindingSource.Current).ToString(), ParentEntityItem, oRichTextBox))
                                                            End If
                                                            End Using
                                                        Else
                                                            Select Case oFieldDescriptor.ACTFieldType
                                                                Case ActGeneralFieldType.DateMandatory, ActGeneralFieldType.DateOptional, ActGeneralFieldType.TimeMandatory, ActGeneralFieldType.TimeOptional
                                                                    _Value = "12:00:00 PM"
                                                                Case Else
                                                                    _Value = "0"
                                                            End Select
                                                        End If
                                                    Else
                                                        ' A field on this sub-entity, other than the one
                                                        ' being edited, is read from the current bound
                                                        ' record.
                                                        If oFieldDescriptor.GetValue(EntityBindingSource.Current) Is Nothing = False Then
                                                            ' DateTime values are converted to text directly,
                                                            ' with no quoting and no stripping.
                                                            If oFieldDescriptor.GetValue(EntityBindingSource.Current).GetType.FullName = "System.DateTime" Then
                                                                _Value = oFieldDescriptor.GetValue(EntityBindingSource.Current)
                                                                If _Value Is Nothing Then _Value = "12:00:00 PM"
                                                            Else
                                                                If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                    _Value = ToFormulaTextLiteral(oFieldDescriptor.GetValue(EntityBindingSource.Current))
                                                                Else
                                                                    _Value = Gallanex.Common.Utilities.Strings.StripNonNumeric(oFieldDescriptor.GetValue(EntityBindingSource.Current))
                                                                End If
                                                            End If
                                                        Else
                                                            Select Case oFieldDescriptor.ACTFieldType
                                                                Case ActGeneralFieldType.DateMandatory, ActGeneralFieldType.DateOptional, ActGeneralFieldType.TimeMandatory, ActGeneralFieldType.TimeOptional
                                                                    _Value = "12:00:00 PM"
                                                                Case Else
                                                                    _Value = "0"
                                                            End Select
                                                        End If
                                                    End If
                                                    ' Here an empty value becomes "0" without clearing
                                                    ' _RunMathFormula, unlike the contact, company and
                                                    ' group branches.
                                                    If _Value = Nothing Or _Value = String.Empty Then _Value = "0"
                                                End If
                                            End If
                                            _Formula = _Formula.Replace("[" & _OverRide & "]", _Value)
                                    End Select

                                Loop

                                Try
                                    Dim oobj As Object = Nothing
                                    ' Evaluates the fully substituted expression for this
                                    ' definition row.
                                    oobj = GetMathResults(oRow2, _Formula)
                                    If oobj Is Nothing = False Then
                                        ' Or evaluates both sides, so the update always runs. The
                                        ' flag stays True once any row's update has returned True.
                                        FoundMathFunctionActiveOnLoad = UpdateMathFieldResults(oRow2, oobj, _RunMathFormula) Or FoundMathFunctionActiveOnLoad
                                    End If
                                Catch ex As Exception
                                    ' An evaluation or update failure only affects this row. The
                                    ' message shows the stored formula and the substituted
                                    ' expression, and the loop goes on to the next row.
                                    MessageBox.Show("Error in formula." & vbCr & vbCr & "Formula   :    " & oRow2("Formula").ToString & vbCr & vbCr & "Expression:    " & _Formula, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            End If
                        End If
                    End If
                Next
                If FoundMathFunctionActiveOnLoad = True Then
                    ' ResetItem makes controls bound to the current item read their values again,
                    ' so written results appear on the form.
                    EntityBindingSource.ResetItem(EntityBindingSource.Position)
                    FoundMathFunctionActiveOnLoad = False
                End If
            End If
        Catch ex As Exception
            ' Errors here are logged under the method name and not shown to the user.
            LogError.Write(ex, "CalculateMathFunctions")
        End Try

    End Sub

#End Region

#End Region


    ''' <summary>
    ''' Text as a string literal of the formula, which a Dynamic formula compiles and runs, written by
    ''' usrSubEntityItemEditGallanex.FormulaLiteralText so that the text stays a value; in parentheses where
    ''' that text had to change.
    ''' </summary>
    Private Shared Function ToFormulaTextLiteral(ByVal value As Object) As String
        ' The helper's output is compared with the input to choose how to wrap it.
        Dim text As String = usrSubEntityItemEditGallanex.FormulaLiteralText(CStr(value))
        ' Unchanged text is simply quoted, so "5 kg" becomes the literal "5 kg", quotes included.
        If text = CStr(value) Then Return """" & text & """"
        ' Changed text is quoted and also wrapped in parentheses.
        Return "(""" & text & """)"
    End Function

End Class
