' Walks a form's control tree recursively, driven by each control's optional "ACTField" property,
' which is read through TypeDescriptor. SaveValues converts each control's content to the type of
' the matching opportunity-product field and writes it into EntityBindingSource.Current.
' BindControl gives each control the host objects and entity name and attaches Validated handlers
' for formula fields. It also sets enablement from field metadata and stores the quantity, price,
' cost, adjusted price, discount and total controls in ctrQuantity through ctrTotal. UnBindControl
' removes those handlers, clears the host references and clears data bindings. Each routine
' catches its own exceptions, so a failure stops only that control's subtree.
#Region " Imports "

Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Utility
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Framework
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities.Strings

#End Region

Partial Public Class frmSubEntityItemEditGallanexProducts
    Inherits FormDataEntryGallanex

#Region " Class Members "


#End Region

#Region " Overrides "

#Region " Custom Saving Routine"

    ''' <summary>
    ''' The field is looked up in EntityManagerOpportunityProduct, first by display name and then by
    ''' alias; a control matching neither writes nothing. Every write targets
    ''' EntityBindingSource.Current, so the binding source must already be on the item being edited.
    ''' </summary>
    Private Sub SaveValues(cControl As Control)
        Dim strControlACTField As String

        Try
            Select Case True
                ' This empty Case lets a control without an ACTField property skip the write and
                ' still reach the child recursion below.
                Case TypeDescriptor.GetProperties(cControl)("ACTField") Is Nothing
                Case Else
                    strControlACTField = String.Empty
                    ' GetValue returns Object and is assigned to a String through implicit
                    ' conversion. A Nothing result compares equal to String.Empty in VB, so it is
                    ' skipped like an empty name.
                    strControlACTField = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
                    If strControlACTField = String.Empty Then
                        ' skip
                    Else
                        Dim strProductField = GetFieldDescriptorByDisplayName(strControlACTField, Me.EntityManagerOpportunityProduct)
                        If strProductField Is Nothing Then
                            strProductField = GetFieldDescriptorByAlias(strControlACTField, Me.EntityManagerOpportunityProduct)
                        End If
                        If Not strProductField Is Nothing Then
                            ' The discount field is matched by name, case-insensitively, before
                            ' the type switch. Its text therefore goes through StripNonNumeric,
                            ' and text that strips to empty saves 0D instead of making
                            ' Convert.ToDecimal throw.
                            If strControlACTField.ToUpper = "DISCOUNT" Then
                                Dim strDiscountText As String = StripNonNumeric(cControl.Text)
                                strProductField.SetValue(EntityBindingSource.Current, If(strDiscountText = String.Empty, 0D, Convert.ToDecimal(strDiscountText)))
                            Else

                                Select Case strProductField.ACTFieldType
                                    Case Act.Framework.Database.FieldDataType.DateDataType, _
                                        Act.Framework.Database.FieldDataType.DateTimeDataType, _
                                        Act.Framework.Database.FieldDataType.TimeDataType
                                        ' The literal text "  /  / " and any text that IsDate
                                        ' rejects both store Nothing, so an unparseable date
                                        ' clears the field rather than raising an error.
                                        If cControl.Text = "  /  / " Then
                                            strProductField.SetValue(EntityBindingSource.Current, DirectCast(Nothing, Object))
                                        Else
                                            If Not IsDate(cControl.Text) Then
                                                strProductField.SetValue(EntityBindingSource.Current, DirectCast(Nothing, Object))
                                            Else
                                                ' IsDate has already accepted the text, so this
                                                ' conversion is reached only for text that parses as
                                                ' a date.
                                                strProductField.SetValue(EntityBindingSource.Current, Convert.ToDateTime(cControl.Text))
                                            End If
                                        End If
                                    Case Act.Framework.Database.FieldDataType.DocumentDataType
                                        ' A Document field must be shown by a
                                        ' CalendarComboGallanex. Any other control type throws
                                        ' an InvalidCastException, which reaches the Catch.
                                        strProductField.SetValue(EntityBindingSource.Current, DirectCast(cControl, Gallanex.Common.Classes.CustomControls.CalendarComboGallanex).DateValue)
                                    ' Picture and Image fields need a PictureBoxGallanex, Logic
                                    ' fields a CheckBoxGallanex and Blob fields a
                                    ' RichTextBoxGallanex; the cast decides which property is
                                    ' saved.
                                    Case Act.Framework.Database.FieldDataType.ImageDataType, _
                                         Act.Framework.Database.FieldDataType.PictureDataType
                                        strProductField.SetValue(EntityBindingSource.Current, DirectCast(cControl, Gallanex.Common.Classes.CustomControls.PictureBoxGallanex).Image)
                                    Case Act.Framework.Database.FieldDataType.LogicDataType
                                        strProductField.SetValue(EntityBindingSource.Current, DirectCast(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked)
                                    Case Act.Framework.Database.FieldDataType.BlobDataType
                                        strProductField.SetValue(EntityBindingSource.Current, DirectCast(cControl, Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex).TextRTF)
                                    Case Act.Framework.Database.FieldDataType.UnitsDataType, Act.Framework.Database.FieldDataType.DecimalDataType
                                        ' Value is read late-bound, so the control must expose a
                                        ' Value property at run time or the call fails into the
                                        ' Catch. DBNull saves 0D, so a blank numeric box stores
                                        ' zero rather than null; a Value of 12.5 stores 12.5D.
                                        If CObj(cControl).Value Is DBNull.Value Then
                                            strProductField.SetValue(EntityBindingSource.Current, 0D)
                                        Else
                                            strProductField.SetValue(EntityBindingSource.Current, Convert.ToDecimal(CObj(cControl).Value))
                                        End If
                                    Case Act.Framework.Database.FieldDataType.IntegerDataType
                                        ' Integer fields follow the same DBNull rule.
                                        ' Convert.ToInt32 rounds fractions to even, so 2.5 saves 2
                                        ' and 3.5 saves 4.
                                        If CObj(cControl).Value Is DBNull.Value Then
                                            strProductField.SetValue(EntityBindingSource.Current, 0)
                                        Else
                                            strProductField.SetValue(EntityBindingSource.Current, Convert.ToInt32(CObj(cControl).Value))
                                        End If
                                    ' Text fields and any type not listed above store the
                                    ' control's Text unchanged.
                                    Case Else
                                        strProductField.SetValue(EntityBindingSource.Current, Convert.ToString(cControl.Text))
                                End Select

                            End If

                        End If
                    End If
            End Select

            ' Children are saved after the control itself. A failing child is caught inside its
            ' own call, so its siblings still save, but an exception on this control skips all its
            ' children.
            If cControl.HasChildren Then
                For Each ctlChildren As Control In cControl.Controls
                    SaveValues(ctlChildren)
                Next
            End If
        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so the caller carries on, and one
            ' dialog can appear per failing control. The text "TBL_PRODUCTSERVICE" is removed from
            ' the message before it is shown.
            MessageBox.Show(ex.Message.Replace("TBL_PRODUCTSERVICE", ""), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#End Region

#Region " Custom Motherload Binding Routines "

    ''' <summary>
    ''' Attaches the Validated handlers, sets enablement and colours, and fills ctrQuantity,
    ''' ctrPrice, ctrCost, ctrAdjusted_Price, ctrDiscount and ctrTotal as the tree is walked.
    ''' Calculation code that reads those fields depends on this walk having run.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)
        Try

            'Optional
            If Not TypeDescriptor.GetProperties(cControl)("HostFramework") Is Nothing Then TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, HostFramework)
            If Not TypeDescriptor.GetProperties(cControl)("HostApplication") Is Nothing Then TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, Me.HostApplication)

            'Mandatory
            If Not TypeDescriptor.GetProperties(cControl)("EntityName") Is Nothing Then TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, EntityName)

            ' Controls without a nonempty ACTField get only the host and entity-name properties
            ' set above, and are then recursed into.
            If Not TypeDescriptor.GetProperties(cControl)("ACTField") Is Nothing Then
                Dim strControlACTField As String = String.Empty
                strControlACTField = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)

                If strControlACTField <> String.Empty Then

                    'Add CalcMath & CalculateFunctions Event Handler:
                    AddHandler cControl.Validated, AddressOf cControl_Validated
                    Select Case FieldCalculationType(strControlACTField)
                        Case 1
                            ' field used in a formula
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            ' The formula colour replaces the back colour only when it is exactly
                            ' white by ARGB value, so a colour set in the designer is kept.
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                        Case 0
                            ' other field used in a formula
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                        Case -1
                            ' other field not used in a formula
                    End Select

                    'Determin if needs to be disabled:
                    Dim strControlACTBindable As String = False
                    If Not TypeDescriptor.GetProperties(cControl)("ACTBindable") Is Nothing Then strControlACTBindable = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)

                    'bind to the right property of the control
                    Dim strControlACTPropertyName As String = "Text"
                    If Not TypeDescriptor.GetProperties(cControl)("ACTPropertyName") Is Nothing Then strControlACTPropertyName = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)

                    ' bind the control
                    If strControlACTField.ToUpper = "CREATEUSERNAME" _
                            Or strControlACTField.ToUpper = "EDITUSERNAME" _
                            Or strControlACTField.ToUpper = "MANAGERUSERNAME" Then
                        strControlACTBindable = False
                    End If
                    Dim flgFieldFound As Boolean = False
                    Dim flgFieldReadOnly As Boolean = False
                    ' HostTableName chooses the lookup: custom tables try display name then alias,
                    ' products try alias then display name, and contacts use the contact alias
                    ' lookup. Any other table leaves flgFieldFound False, so the ACTBindable rule
                    ' decides.
                    Select Case HostTableName
                        Case ACTData.ACTTableName.TBL_CUSTOM
                            Dim objFieldDescriptor As CustomEntityFieldDescriptor
                            objFieldDescriptor = GetFieldDescriptorByDisplayName(strControlACTField, Me.EntityManagerOpportunityProduct)
                            If objFieldDescriptor Is Nothing Then
                                objFieldDescriptor = GetFieldDescriptorByAlias(strControlACTField, Me.EntityManagerOpportunityProduct)
                            End If
                            If Not objFieldDescriptor Is Nothing Then
                                flgFieldFound = True
                                flgFieldReadOnly = objFieldDescriptor.IsReadOnly
                            End If

                        Case ACTData.ACTTableName.TBL_CONTACT
                            Dim objFieldDescriptor As ContactFieldDescriptor
                            objFieldDescriptor = GetContactFieldDescriptorByAlias(Me.HostFramework, strControlACTField)
                            If Not objFieldDescriptor Is Nothing Then
                                flgFieldFound = True
                                flgFieldReadOnly = objFieldDescriptor.IsReadOnly
                            End If

                        Case ACTData.ACTTableName.TBL_PRODUCTS
                            Dim objFieldDescriptor As CustomEntityFieldDescriptor
                            objFieldDescriptor = GetFieldDescriptorByAlias(strControlACTField, Me.EntityManagerOpportunityProduct)
                            If objFieldDescriptor Is Nothing Then
                                objFieldDescriptor = GetFieldDescriptorByDisplayName(strControlACTField, Me.EntityManagerOpportunityProduct)
                            End If
                            If Not objFieldDescriptor Is Nothing Then
                                flgFieldFound = True
                                flgFieldReadOnly = objFieldDescriptor.IsReadOnly
                            End If

                            ' Combo boxes and date pickers on the products table are passed to
                            ' SetAttributes.ck with the descriptor. That descriptor is Nothing
                            ' when neither lookup matched.
                            If TypeOf cControl Is ComboBoxGallanex Then
                                Gallanex.Common.Classes.CustomControls.SetAttributes.ck(Me.HostFramework,
                                                                                      cControl,
                                                                                      objFieldDescriptor,
                                                                                      Nothing,
                                                                                      Nothing)
                            End If
                            If TypeOf cControl Is DateTimePickerGallanex Then
                                Gallanex.Common.Classes.CustomControls.SetAttributes.ck(Me.HostFramework,
                                                                                      cControl,
                                                                                      objFieldDescriptor,
                                                                                      Nothing,
                                                                                      Nothing)
                            End If
                    End Select
                    ' A found field disables the control only if it is read-only; an unfound field
                    ' disables it only if ACTBindable is true. Nothing here re-enables a control
                    ' that is already disabled.
                    If flgFieldFound Then
                        If flgFieldReadOnly Then
                            CObj(cControl).Enabled = False
                        End If

                    Else
                        If strControlACTBindable Then
                            CObj(cControl).Enabled = False
                        End If
                    End If

                    ' check if known issue fields:
                    If strControlACTField = "Total" Or strControlACTField = "Subtotal" Or strControlACTField = "EXTENDED_AMT" Then
                        cControl.Enabled = False
                    End If

                    'For Calculated Fields:
                    strControlACTField = strControlACTField.ToUpper
                    If strControlACTField.StartsWith("PRODUCT ") Then
                        strControlACTField = strControlACTField.Replace("PRODUCT ", "")
                    End If
                    ' Or does not short-circuit, so every line calls
                    ' GetCustomEntityFieldDescriptor even when a fixed name already matched. If
                    ' several controls match the same role, the last one visited in tree order is
                    ' kept.
                    If strControlACTField = "Quantity".ToUpper Or Me.EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.QUANTITY", True).DisplayName.ToUpper = strControlACTField.ToUpper Then ctrQuantity = cControl
                    If strControlACTField = "Price".ToUpper Or strControlACTField = "UNIT_PRICE".ToUpper Or Me.EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITPRICE", True).DisplayName.ToUpper = strControlACTField.ToUpper Then ctrPrice = cControl
                    If strControlACTField = "Cost".ToUpper Or strControlACTField = "UNIT_COST".ToUpper Or Me.EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITCOST", True).DisplayName.ToUpper = strControlACTField.ToUpper Then ctrCost = cControl
                    If strControlACTField = "Adjusted Price".ToUpper Or strControlACTField = "Discount Price".ToUpper Or strControlACTField = "DISCOUNT_PRICE".ToUpper Or Me.EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.DISCOUNTPRICE", True).DisplayName.ToUpper = strControlACTField.ToUpper Then ctrAdjusted_Price = cControl
                    If strControlACTField = "Discount".ToUpper Or strControlACTField = "UNIT_DISCOUNT".ToUpper Or Me.EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITDISCOUNT", True).DisplayName.ToUpper = strControlACTField.ToUpper Then ctrDiscount = cControl
                    If strControlACTField = "Total".ToUpper Or strControlACTField = "Subtotal".ToUpper Or strControlACTField = "EXTENDED_AMT".ToUpper Or Me.EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.EXTENDEDAMT", True).DisplayName.ToUpper = strControlACTField.ToUpper Then ctrTotal = cControl

                End If
            End If

            'Check kids:
            If cControl.HasChildren Then
                For Each ctlChildren As Control In cControl.Controls
                    BindControl(ctlChildren)
                Next
            End If
        Catch miex As MutableEntityMetaDataArgumentException
            ' there was a problem grabbing metadata for this control's ctrACTField field;
            ' force read/write in such a case
            CObj(cControl).[ReadOnly] = False

        Catch ex As Exception
            ' Other failures are only logged under the tag "SetBinding"; the user sees nothing and
            ' binding continues with the sibling controls.
            LogError.Write(ex, "SetBinding")

        End Try
    End Sub

    ''' <summary>
    ''' Reverses BindControl: it sets the host and entity reference properties to Nothing on any
    ''' control that exposes them, removes the Validated handlers and clears DataBindings, recursing
    ''' through children the same way.
    ''' </summary>
    Private Sub UnBindControl(ByVal cControl As Control)
        Try

            'Remove Optional Instance Variables:
            If Not TypeDescriptor.GetProperties(cControl)("HostFramework") Is Nothing Then TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, Nothing)
            If Not TypeDescriptor.GetProperties(cControl)("HostApplication") Is Nothing Then TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, Nothing)
            If Not TypeDescriptor.GetProperties(cControl)("ParentEntityManager") Is Nothing Then TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, Nothing)
            If Not TypeDescriptor.GetProperties(cControl)("ParentEntityItem") Is Nothing Then TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, Nothing)
            If Not TypeDescriptor.GetProperties(cControl)("EntityBindingSource") Is Nothing Then TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, Nothing)
            If Not TypeDescriptor.GetProperties(cControl)("EntityDescriptor") Is Nothing Then TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, Nothing)
            If Not TypeDescriptor.GetProperties(cControl)("EntityManager") Is Nothing Then TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, Nothing)
            If Not TypeDescriptor.GetProperties(cControl)("EntityName") Is Nothing Then TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, Nothing)

            'Mandatory Instance Variables:
            Dim strControlACTField As String = String.Empty
            If Not TypeDescriptor.GetProperties(cControl)("ACTField") Is Nothing Then
                strControlACTField = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)

                If strControlACTField <> String.Empty Then

                    'Remove CalcMath & CalculateFunctions Event Handler:
                    Dim flgDisabled As Boolean = False
                    ' RemoveHandler has no effect when the handler was never added, so unbinding a
                    ' control that was never bound does not throw here.
                    RemoveHandler cControl.Validated, AddressOf cControl_Validated
                    Select Case FieldCalculationType(strControlACTField)
                        Case 1
                            ' field used in a formula
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            ' The colour rule is the same as in BindControl, so a control that is
                            ' still white is given the formula colour during unbinding too.
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                        Case 0
                            ' other field used in a formula
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                        Case -1
                            ' other field not used in a formula
                    End Select

                End If
            End If

            'Relative ACT Properties name to value of "Text":
            Dim strControlACTBindable As String = False
            If Not TypeDescriptor.GetProperties(cControl)("ACTBindable") Is Nothing Then strControlACTBindable = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)
            Dim strControlACTPropertyName As String = "Text"
            If Not TypeDescriptor.GetProperties(cControl)("ACTPropertyName") Is Nothing Then strControlACTPropertyName = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)

            ' Unbind the control
            If Not strControlACTField Is Nothing Then
                If strControlACTField.ToString.ToUpper = "CREATEUSERNAME" _
                            Or strControlACTField.ToString.ToUpper = "EDITUSERNAME" _
                            Or strControlACTField.ToString.ToUpper = "MANAGERUSERNAME" Then
                    strControlACTBindable = False
                End If
            End If
            If Not strControlACTField Is Nothing Then
                Dim objFieldDescriptor As CustomEntityFieldDescriptor
                objFieldDescriptor = GetFieldDescriptorByDisplayName(strControlACTField, Me.EntityManagerOpportunityProduct)
                If objFieldDescriptor Is Nothing Then
                    objFieldDescriptor = GetFieldDescriptorByAlias(strControlACTField, Me.EntityManagerOpportunityProduct)
                End If
                ' A control whose field is found in the product metadata is hidden, and also
                ' disabled if the field is read-only. An unfound nonempty field is disabled when
                ' ACTBindable is true.
                If Not objFieldDescriptor Is Nothing Then
                    cControl.Visible = False
                    If objFieldDescriptor.IsReadOnly Then
                        CObj(cControl).Enabled = False
                    End If
                Else
                    If strControlACTField <> String.Empty Then
                        If strControlACTBindable Then CObj(cControl).Enabled = False
                    End If
                End If
                ' Bindings are cleared for any control whose name is not Nothing, whether or not
                ' its field was found.
                If cControl.DataBindings.Count > 0 Then
                    cControl.DataBindings.Clear()
                End If
            End If

            'Check kids:
            If cControl.HasChildren Then
                For Each ctlChildren As Control In cControl.Controls
                    UnBindControl(ctlChildren)
                Next
            End If
        Catch miex As MutableEntityMetaDataArgumentException
            ' there was a problem grabbing metadata for this control's ctrACTField field;
            ' force read/write in such a case
            CObj(cControl).[ReadOnly] = False

        Catch ex As Exception
            ' Other failures are only logged under "UnBindControl", and the recursion continues
            ' with the sibling controls.
            LogError.Write(ex, "UnBindControl")

        End Try
    End Sub

#End Region
#End Region

End Class
