' Recalculates stored math formulas for the current sub-entity record when an event handler with
' the standard sender and EventArgs signature is raised by a control that carries an ACTField
' property. It loads formula rows from a shared preferences XML file named after the entity and
' works through them in OrderID order. For each active row that is not overridden and that
' references the triggering field, every bracketed TABLE.FIELD token is replaced with a value.
' That value comes from the single attached contact, from the triggering control, from a parent
' entity, or from the current record. The resulting expression goes to GetMathResults, and its
' result goes to UpdateMathFieldResults. Bound controls are refreshed once if any update reports a
' change, and then the parameterless CalculateMathFunctions overload runs.
Imports System.IO.Compression
Imports Microsoft.Office.Interop
Imports System.Reflection
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Views
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.DocEngine
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Events
Imports Act.Framework.OutlookBar
Imports Act.Framework.Security
Imports Act.Framework.CustomEntities
Imports Act.Framework.Forms
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Attachments
Imports Act.Framework.Projects
Imports Act.Framework.Accounts
Imports Act.Framework.MutableEntities.EntityData
Imports Act.Framework.Preferences
Imports Act.Framework.Providers
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports bcParser.NET
Imports Microsoft.Win32
Imports System.Web

Partial Public Class frmSubEntityItemEditSmartNotes
    Inherits System.Windows.Forms.Form

    'here is the member varible to accees preferences

    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An Abort dialog result stops all recalculation; like every early Exit Sub here, it also
        ' skips the parameterless CalculateMathFunctions call at the end.
        If Me.DialogResult = System.Windows.Forms.DialogResult.Abort Then
            Exit Sub
        End If

        ' Every field read and write below goes through EntityBindingSource.Current, so with no
        ' current record there is nothing to calculate.
        If EntityBindingSource.Current Is Nothing Then
            Exit Sub
        End If

        Try

            Dim ACTFieldName As String
            ACTFieldName = String.Empty
            ' The field name is read through TypeDescriptor, so any control type works as long as
            ' it exposes an ACTField property; senders without one are ignored.
            If TypeDescriptor.GetProperties(sender)("ACTField") Is Nothing Then
                Exit Sub
            End If
            ACTFieldName = TypeDescriptor.GetProperties(sender)("ACTField").GetValue(sender)

            If ACTFieldName Is Nothing Then
                Exit Sub
            End If

            Dim customFieldDescriptor As CustomEntityFieldDescriptor
            ' If no descriptor matches the alias, the formula loop is skipped entirely, but the
            ' Try block still falls through to the overload call at the end.
            customFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTFieldName, EntityManager)

            If Not customFieldDescriptor Is Nothing Then
                'we need to get the name of the current box
                Dim currentTextBoxName As String
                currentTextBoxName = String.Empty

                ' The uppercased alias is what gets searched for in the uppercased formula; the
                ' Name fallback is used as is.
                If customFieldDescriptor.Alias <> Nothing Then
                    currentTextBoxName = customFieldDescriptor.Alias.ToUpper
                Else
                    currentTextBoxName = customFieldDescriptor.Name
                End If

                Dim ds As DataSet
                ' The path is the shared preference folder plus EntityName plus
                ' ".MathFunctions.xml"; for an entity named Orders the file would be
                ' Orders.MathFunctions.xml. Only the first table is used.
                ds = PreferencesNetwork.GetMathFunctionsDataSet(PreferencesNetwork.PreferenceFolderShared & EntityName & ".MathFunctions.xml")
                If ds.Tables.Count = 0 Then
                    Exit Sub
                End If
                Dim resultData As Boolean = False
                'get and only process active rows
                Dim dv As Object = New System.Data.DataSet()
                dv.Tables.Add(ds.Tables(0).Clone())
                ' An empty filter with sort "OrderID" returns every row in ascending OrderID
                ' order, so formulas are evaluated in that sequence.
                Dim rows As DataRow() = ds.Tables(0).Select(String.Empty, "OrderID")
                Dim dr As DataRow
                For Each dr In rows
                    'First check to see if the row is active
                    If dr("Active") = True Then

                        'Second check to see if the row has an overriding field and if it does then we need to see if the override is set. if it is set then we do not need to calculate the formula. 
                        'Field override test
                        Dim isOverRideSet As Boolean = False
                        ' A blank OverRideField compares equal to Nothing in VB, so the alias
                        ' stays empty and the override lookup below works on an empty string.
                        Dim overRidingFieldName As String = dr("OverRideField").ToString
                        Dim overRidingAlias As String = String.Empty

                        If overRidingFieldName <> Nothing Then
                            ' Takes the text between the first [ and the first ];
                            ' "[ORDERS.LOCKED]" yields "ORDERS.LOCKED", including the table part.
                            overRidingAlias = overRidingFieldName.Substring(overRidingFieldName.IndexOf("[") + 1, _
                              overRidingFieldName.IndexOf("]") - overRidingFieldName.IndexOf("[") - 1)
                        End If

                        'here we should have the normalized field name
                        Dim overrideCustomFieldDescriptor As CustomEntityFieldDescriptor
                        overrideCustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(overRidingAlias, EntityManager)

                        If Not overrideCustomFieldDescriptor Is Nothing Then

                            Dim overrideFieldRemove As Boolean = False

                            If Not overrideFieldRemove Then
                                ' The override field's value on the current record is converted to
                                ' Boolean; True means the row is left uncalculated.
                                isOverRideSet = CType(overrideCustomFieldDescriptor.GetValue(EntityBindingSource.Current), Boolean)
                            End If


                        End If

                        If Not isOverRideSet Then
                            Dim formula As String = dr("Formula").ToUpper

                            ' Only formulas that mention ".FIELD" for the triggering field are
                            ' evaluated. For example, when QTY changes,
                            ' "[ORDERS.QTY]*[ORDERS.PRICE]" proceeds because it contains ".QTY".
                            If formula.IndexOf("." & currentTextBoxName) = -1 Then
                                Continue For
                            End If

                            Dim doUpdate As Boolean = True
                            Dim loopCounter As Integer = 0

                            ' Each pass handles the first remaining token, and every branch below
                            ' replaces it, which is what lets the loop end. Replace substitutes
                            ' all copies of the same token at once.
                            While formula.IndexOf("[") <> -1
                                'first get everything after the [
                                'then everything before the last .
                                'we should have the FIELDNAME

                                Dim FieldValue As String
                                FieldValue = String.Empty

                                Dim fieldName As String
                                ' For "[ORDERS.QTY]*2", the bracket text is "ORDERS.QTY";
                                ' fieldName becomes "QTY" (after the first dot) and tableName
                                ' becomes "ORDERS" (before it).
                                fieldName = formula.Substring(formula.IndexOf("[") + 1, formula.IndexOf("]") - formula.IndexOf("[") - 1)
                                fieldName = fieldName.Substring(fieldName.IndexOf(".") + 1)

                                Dim tableName As String
                                tableName = formula.Substring(formula.IndexOf("[") + 1, formula.IndexOf("]") - formula.IndexOf("[") - 1)
                                tableName = tableName.Substring(0, tableName.IndexOf("."))

                                Dim orginalFormulaText As String
                                orginalFormulaText = formula.Substring(formula.IndexOf("[") + 1, formula.IndexOf("]") - formula.IndexOf("[") - 1)


                                ' tableName is already uppercase because the formula was
                                ' uppercased, so it is compared directly with the names from
                                ' ACTData.GetTableName.
                                Select Case tableName.ToUpper
                                    Case ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)
                                        Dim contactDescriptor As ContactFieldDescriptor
                                        contactDescriptor = Contacts.GetContactFieldDescriptorByANY(fieldName, HostFramework)

                                        If Not contactDescriptor Is Nothing Then
                                            Dim results As ContactList
                                            results = EntityBindingSource.Current.getcontacts(Nothing)

                                            Dim attachedContact As Contact
                                            attachedContact = Nothing
                                            ' Exactly one attached contact is required. With none,
                                            ' FieldValue stays empty; with several, a warning is
                                            ' shown. Both cases end with "0" and doUpdate False
                                            ' below.
                                            Select Case results.Count
                                                Case 0
                                                Case 1
                                                    If Not contactDescriptor.GetValue(results.Item(0)) Is Nothing Then
                                                        FieldValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(contactDescriptor.GetValue(results.Item(0)))
                                                    Else
                                                        FieldValue = "0"
                                                    End If
                                                Case Else
                                                    MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            End Select
                                            ' In VB, an empty string compares equal to Nothing, so
                                            ' this single test catches both cases. doUpdate
                                            ' becomes False, so the result is computed but passed
                                            ' as not to be written.
                                            If FieldValue = Nothing Or FieldValue = String.Empty Then
                                                FieldValue = "0"
                                                doUpdate = False
                                            End If
                                        Else
                                            doUpdate = False
                                        End If

                                        ' The token is substituted even when doUpdate is False, so
                                        ' the While loop keeps advancing.
                                        formula = formula.Replace("[" & orginalFormulaText & "]", FieldValue)


                                    Case ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY), ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)
                                        ' Company and group tokens are never resolved; they are
                                        ' replaced with an empty FieldValue, and the row's result
                                        ' is passed with doUpdate False.
                                        doUpdate = False
                                        formula = formula.Replace("[" & orginalFormulaText & "]", FieldValue)
                                    Case Else


                                        Dim ENTITY As Boolean = False

                                        Dim customFieldDescriptor2 As CustomEntityFieldDescriptor
                                        customFieldDescriptor2 = CustomSubEntity.GetFieldDescriptorByAlias(fieldName, EntityManager)

                                        ' When the alias is not on this sub-entity, it is looked
                                        ' up on another entity named by tableName without its
                                        ' first five characters. A nine-character table name keeps
                                        ' its last four. ENTITY marks that the value must be read
                                        ' from the parent.
                                        If customFieldDescriptor2 Is Nothing AndAlso tableName.Length >= 5 Then
                                            customFieldDescriptor2 = CustomSubEntity.GetFieldDescriptorByAlias(HostFramework, fieldName, tableName.Substring(5))
                                            ENTITY = True
                                        End If

                                        If Not customFieldDescriptor2 Is Nothing Then
                                            'here we have two cases. one is the medadata fields and the other is a custom field. 
                                            'the metadata field, we will get it from the current control, if press a button then the 
                                            'we will replace the medadata fieldvalue with string.empty(0)

                                            If ACTFieldName.ToUpper = customFieldDescriptor2.Alias.ToUpper Then

                                                ' The triggering field's value is read late-bound
                                                ' from sender.value rather than from the record.
                                                ' Nothing or an empty string becomes "0".
                                                If Not sender.value Is Nothing Then
                                                    FieldValue = sender.value.ToString
                                                    If FieldValue = String.Empty Then
                                                        FieldValue = "0"
                                                    End If
                                                Else
                                                    FieldValue = "0"
                                                End If

                                            Else
                                                If ENTITY Then
                                                    ' The current record's ParentEntityID is the key
                                                    ' passed to GetValueFromParent. Without it, the
                                                    ' parent value is taken as "0".
                                                    Dim parentID As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)

                                                    If Not parentID.GetValue(EntityBindingSource.Current) Is Nothing Then

                                                        Dim rch As New RichTextBox
                                                        FieldValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(CustomSubEntity.GetValueFromParent(HostFramework, fieldName, tableName.Substring(5), parentID.GetValue(EntityBindingSource.Current).ToString, Me.ParentEntityItem, rch))
                                                    Else
                                                        FieldValue = "0"
                                                    End If
                                                Else
                                                    If Not customFieldDescriptor2.GetValue(EntityBindingSource.Current) Is Nothing Then

                                                        ' DateTime values skip StripNonNumeric and are
                                                        ' converted to their string form directly into the
                                                        ' expression.
                                                        If customFieldDescriptor2.GetValue(EntityBindingSource.Current).GetType.FullName = "System.DateTime" Then
                                                            FieldValue = customFieldDescriptor2.GetValue(EntityBindingSource.Current)
                                                        Else
                                                            FieldValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(customFieldDescriptor2.GetValue(EntityBindingSource.Current))
                                                        End If


                                                    Else
                                                        FieldValue = "0"
                                                    End If
                                                End If


                                                ' Unlike the contact branch, an empty value here
                                                ' becomes "0" while doUpdate stays True.
                                                If FieldValue = Nothing Or FieldValue = String.Empty Then
                                                    FieldValue = "0"

                                                End If
                                            End If
                                        Else
                                            ' The alias was found nowhere, so the token is
                                            ' replaced with an empty string and the result is not
                                            ' written.
                                            doUpdate = False
                                        End If

                                        formula = formula.Replace("[" & orginalFormulaText & "]", FieldValue)
                                End Select
                            End While

                            ' Evaluation errors are confined to this row: the raw and the
                            ' substituted formula are shown, resultData is untouched, and the loop
                            ' moves on to the next row.
                            Try

                                Dim objA As Object = Nothing
                                objA = GetMathResults(dr, formula)
                                ' The Or keeps resultData True once any row reports a change. The
                                ' call sits first, so UpdateMathFieldResults always runs for the
                                ' row.
                                resultData = UpdateMathFieldResults(dr, objA, doUpdate) Or resultData
                            Catch ex As Exception

                                MessageBox.Show("Error in formula." & vbCr & vbCr & "Formula   :    " & dr("Formula").ToString & vbCr & vbCr & "Expression:    " & formula, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                            End Try

                        End If
                    End If
                Next

                If resultData Then
                    ' ResetItem is called once, after all rows, so controls bound to the current
                    ' position reread the updated values.
                    EntityBindingSource.ResetItem(EntityBindingSource.Position)
                    resultData = False
                End If
            End If

        Catch ex As Exception
            ' Failures outside formula evaluation are only logged, not shown, and execution
            ' continues to the overload call.
            LogError.Write(ex, "CalculateMathFunctions")
        End Try

        ' Reached after a normal finish or after a logged error, but not after any of the early
        ' Exit Sub returns above.
        CalculateMathFunctions()

    End Sub

End Class
