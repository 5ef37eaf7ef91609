' Provides three recursive passes over the product edit form's control tree: binding controls,
' saving their values, and unbinding them. Each control is inspected through TypeDescriptor for
' properties such as ACTField, HostFramework and ACTBindable. An ACTField name is resolved to a
' CustomEntityFieldDescriptor from EntityManagerOpportunityProduct by display name or by alias.
' BindControl injects host references, attaches Validated handlers, sets the enabled state and
' stores the quantity, price, cost, adjusted price, discount and total controls in the form's ctr
' fields. SaveValues writes each control's value into EntityBindingSource.Current, converted by
' field type. UnBindControl removes the same handlers BindControl adds, clears references and data
' bindings, and hides descriptor-backed controls.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Framework.Products
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports Gallanex.UI.Designer
Imports System.Reflection

Partial Public Class frmEditProducts
    Inherits FormDataEntryGallanex

#Region " Variables "


#End Region

#Region "Custom Controls Code"

#Region "Methods"
    ''' <summary>
    ''' Walks the control and its descendants depth-first, writing each field control's value into
    ''' EntityBindingSource.Current. The descriptor is looked up by display name first, then by
    ''' alias. Each recursive call has its own Try, so a failure shows a message and skips only that
    ''' control's subtree. The parent's loop then carries on with the remaining siblings.
    ''' </summary>
    Private Sub SaveValues(ByVal cControl As Control)

        Try

            ' A control without an ACTField property, or with an empty one, stores nothing itself.
            ' Its children are still visited by the loop at the end.
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then

                Dim cResult As String = String.Empty
                cResult = CStr(TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl))
                If cResult <> String.Empty Then
                    Dim cEfDx As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(cResult, EntityManagerOpportunityProduct)
                    If cEfDx Is Nothing Then cEfDx = Products.GetFieldDescriptorByAlias(cResult, EntityManagerOpportunityProduct)

                    If cEfDx IsNot Nothing Then
                        ' Discount is matched by field name before the type switch. Its text is
                        ' stripped to digits and converted; if nothing remains, zero is stored.
                        If cResult.ToUpper = "DISCOUNT" Then
                            Dim sDiscount As String = Strings.StripNonNumeric(cControl.Text)
                            ' The "DISCOUNT" test is case-insensitive and uses the ACTField text,
                            ' not the descriptor's type. A control bound to any field named
                            ' discount is therefore always stored as a Decimal.
                            cEfDx.SetValue(EntityBindingSource.Current, If(sDiscount = String.Empty, Decimal.Zero, Convert.ToDecimal(sDiscount)))
                        Else
                            Select Case cEfDx.ACTFieldType
                                Case FieldDataType.CalendarField, FieldDataType.DateField, FieldDataType.DateTimeField
                                    ' The literal made only of separators and spaces is treated as
                                    ' no date. So is any text IsDate rejects, and both clear the
                                    ' field. Otherwise Convert.ToDateTime parses the text with the
                                    ' current culture.
                                    If cControl.Text = "  /  / " Then
                                        cEfDx.SetValue(EntityBindingSource.Current, Nothing)
                                    ElseIf Not IsDate(cControl.Text) Then
                                        cEfDx.SetValue(EntityBindingSource.Current, Nothing)
                                    Else
                                        cEfDx.SetValue(EntityBindingSource.Current, Convert.ToDateTime(cControl.Text))
                                    End If
                                Case FieldDataType.CalendarFieldResult
                                    ' The cast fails unless the control is a CalendarComboGallanex.
                                    ' The catch then shows the error and this control's children
                                    ' are not saved.
                                    cEfDx.SetValue(EntityBindingSource.Current, DirectCast(cControl, CalendarComboGallanex).DateValue)
                                Case FieldDataType.ImageField, FieldDataType.ImageLibraryField
                                    ' Under Option Strict Off, assigning a Control to a Gallanex
                                    ' type is an implicit cast. It throws InvalidCastException for
                                    ' any other control type, which the Catch turns into a message
                                    ' box. The same holds for the check box and memo cases below.
                                    Dim ctImage As PictureBoxGallanex = cControl
                                    cEfDx.SetValue(EntityBindingSource.Current, ctImage.Image)
                                Case FieldDataType.CheckBoxField
                                    Dim cbCheck As CheckBoxGallanex = cControl
                                    cEfDx.SetValue(EntityBindingSource.Current, cbCheck.Checked)
                                Case FieldDataType.MemoField
                                    Dim rChecked As RichTextBoxGallanex = cControl
                                    cEfDx.SetValue(EntityBindingSource.Current, rChecked.TextRTF)
                                Case FieldDataType.CurrencyField, FieldDataType.NumericField
                                    ' The Value member is called late-bound through CObj, so any
                                    ' control type exposing Value works here. A control without it
                                    ' raises MissingMemberException. A DBNull value is stored as
                                    ' 0, so an empty numeric or currency box saves 0D rather than
                                    ' nothing.
                                    If CObj(cControl).Value Is DBNull.Value Then
                                        cEfDx.SetValue(EntityBindingSource.Current, Convert.ToDecimal(0))
                                    Else
                                        cEfDx.SetValue(EntityBindingSource.Current, Convert.ToDecimal(CObj(cControl).Value))
                                    End If
                                Case FieldDataType.IntegerField
                                    ' Same pattern as the decimal case, but Convert.ToInt32 rounds
                                    ' a fractional value to the nearest even integer, so 2.5 is
                                    ' stored as 2.
                                    If CObj(cControl).Value Is DBNull.Value Then
                                        cEfDx.SetValue(EntityBindingSource.Current, Convert.ToInt32(0))
                                    Else
                                        cEfDx.SetValue(EntityBindingSource.Current, Convert.ToInt32(CObj(cControl).Value))
                                    End If
                                Case Else
                                    ' Field types not listed above are stored as the control's
                                    ' Text.
                                    cEfDx.SetValue(EntityBindingSource.Current, Convert.ToString(cControl.Text))
                            End Select
                        End If
                    End If
                End If
            End If
            If cControl.HasChildren Then
                For Each cx As Control In cControl.Controls
                    SaveValues(cx)
                Next
            End If
        Catch ex As Exception
            ' The table name is removed from the exception text before display. Exit Sub then
            ' skips the child loop for this control only.
            MessageBox.Show(ex.Message.Replace("TBL_PRODUCTSERVICE", ""), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Prepares one control and, recursively, its children. It pushes HostFramework,
    ''' HostApplication and EntityName into any control exposing those properties. For field
    ''' controls it attaches Validated handlers, sets the background and enabled state, and records
    ''' the pricing controls in the ctr fields. AddHandler does not check for existing handlers, so
    ''' calling this twice on the same tree attaches duplicates. UnBindControl removes one copy per
    ''' call.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)

        Try

            If TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, HostFramework)
            End If

            If TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, HostApplication)
            End If

            If TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, EntityName)
            End If

            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then

                Dim cResult As String = String.Empty
                cResult = CStr(TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl))
                If cResult <> String.Empty Then

                    ' Every control with a non-empty ACTField gets cControl_Validated, whatever
                    ' its calculation type.
                    AddHandler cControl.Validated, AddressOf cControl_Validated

                    ' FieldCalculationType returns 1, 0 or -1. Both 1 and 0 attach
                    ' CalculateMathFunctions and differ only in the background preference used.
                    ' For -1 only cControl_Validated remains.
                    Select Case FieldCalculationType(cResult)

                        Case 1
                            AddHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            ' Colours are compared by ARGB because Color equality also compares
                            ' names, so a white built from ARGB would not equal Color.White. Only
                            ' white backgrounds are replaced, so designer-set colours are kept.
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                        Case 0
                            AddHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                        Case -1

                    End Select

                    ' The flag is kept as the string "False" or the property's text, and parsed
                    ' later with CBool.
                    Dim cIsBindable As String = CStr(False)
                    If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then cIsBindable = CStr(TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl))

                    Dim cPropertyName As String = "Text"
                    If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then cPropertyName = CStr(TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl))

                    ' The three user-name fields are forced to non-bindable, so the fallback
                    ' branch further down never disables them.
                    If cResult.ToUpper = "CREATEUSERNAME" Or cResult.ToUpper = "EDITUSERNAME" Or _
                          cResult.ToUpper = "MANAGERUSERNAME" Then
                        cIsBindable = CStr(False)
                    End If

                    Dim cReadOnly As Boolean = False
                    Dim cIsList As Boolean = False

                    ' HostTableName selects where the field is looked up. TBL_CUSTOM tries display
                    ' name then alias, TBL_PRODUCTS tries alias then display name, and TBL_CONTACT
                    ' uses the contact alias. Any descriptor found sets cIsList and copies its
                    ' IsReadOnly flag.
                    Select Case Me.HostTableName

                        Case ACTData.ACTTableName.TBL_CUSTOM
                            Dim cAttr As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(cResult, EntityManagerOpportunityProduct)
                            If cAttr Is Nothing Then cAttr = Products.GetFieldDescriptorByAlias(cResult, EntityManagerOpportunityProduct)

                            If cAttr IsNot Nothing Then
                                cReadOnly = cAttr.IsReadOnly
                                cIsList = True
                            End If
                        Case ACTData.ACTTableName.TBL_CONTACT
                            Dim cAttr As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByAlias(Me.HostFramework, cResult)
                            If cAttr IsNot Nothing Then
                                cReadOnly = cAttr.IsReadOnly
                                cIsList = True
                            End If
                        Case ACTData.ACTTableName.TBL_PRODUCTS
                            Dim cAttr As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByAlias(cResult, EntityManagerOpportunityProduct)
                            If cAttr Is Nothing Then cAttr = Products.GetFieldDescriptorByDisplayName(cResult, EntityManagerOpportunityProduct)
                            If cAttr IsNot Nothing Then
                                cReadOnly = cAttr.IsReadOnly
                                cIsList = True
                            End If

                            ' Combo boxes and date pickers on the products table are passed to
                            ' SetAttributes.ei along with the descriptor. The descriptor is still
                            ' Nothing if neither lookup matched.
                            If TypeOf cControl Is ComboBoxGallanex Then
                                SetAttributes.ei(HostFramework, cControl, cAttr, Nothing, Nothing)
                            End If

                            If TypeOf cControl Is DateTimePickerGallanex Then
                                SetAttributes.ei(HostFramework, cControl, cAttr, Nothing, Nothing)
                            End If


                    End Select

                    ' With a descriptor, the control is disabled only when the field is read-only.
                    ' Without one, it is disabled when ACTBindable is true. For example, an
                    ' unknown field with ACTBindable "True" ends up disabled.
                    If cIsList Then
                        If cReadOnly Then
                            CObj(cControl).Enabled = False
                        End If
                    Else
                        If CBool(cIsBindable) Then
                            CObj(cControl).Enabled = False
                        End If
                    End If

                    ' This test is case-sensitive. The upper-cased total test further down
                    ' disables the same controls regardless of case.
                    If cResult = "Total" Or cResult = "Subtotal" Or cResult = "EXTENDED_AMT" Then
                        cControl.Enabled = False
                    End If

                    cResult = cResult.ToUpper
                    ' Replace removes every occurrence, not just the prefix. For example, "Product
                    ' Price" becomes "PRICE" and is matched as the price control.
                    If cResult.StartsWith("PRODUCT ") Then cResult = cResult.Replace("PRODUCT ", "")
                    ' Each test also compares against the display name of a TBL_PRODUCTSERVICE
                    ' field. Or (not OrElse) evaluates every operand, so the descriptor lookup
                    ' runs even when a literal already matched. If a lookup returns Nothing,
                    ' reading DisplayName throws. The general Catch then logs the error and this
                    ' control's children are not bound.
                    If cResult = "Quantity".ToUpper Or _
                    EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.QUANTITY", True).DisplayName.ToUpper = cResult.ToUpper Then
                        ctrQuantity = cControl
                    End If
                    If cResult = "Price".ToUpper Or _
                    cResult = "UNIT_PRICE".ToUpper Or _
                    EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITPRICE", True).DisplayName.ToUpper = cResult.ToUpper Then
                        ctrPrice = cControl
                    End If
                    If cResult = "Cost".ToUpper Or _
                    cResult = "UNIT_COST".ToUpper Or _
                    EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITCOST", True).DisplayName.ToUpper = cResult.ToUpper Then
                        ctrCost = cControl
                    End If
                    If cResult = "Adjusted Price".ToUpper Or _
                    cResult = "Discount Price".ToUpper Or _
                    cResult = "DISCOUNT_PRICE".ToUpper Or _
                    EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.DISCOUNTPRICE", True).DisplayName.ToUpper = cResult.ToUpper Then
                        ctrAdjusted_Price = cControl
                    End If
                    If cResult = "Discount".ToUpper Or _
                    cResult = "UNIT_DISCOUNT".ToUpper Or _
                    EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITDISCOUNT", True).DisplayName.ToUpper = cResult.ToUpper Then
                        ctrDiscount = cControl
                    End If
                    If cResult = "Total".ToUpper Or _
                      cResult = "Subtotal".ToUpper Or _
                      cResult = "EXTENDED_AMT".ToUpper Or _
                      EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.EXTENDEDAMT", True).DisplayName.ToUpper = cResult.ToUpper Then
                        ctrTotal = cControl
                        ' The total control is always disabled once recognised, whatever the
                        ' descriptor's read-only flag says.
                        cControl.Enabled = False
                    End If
                End If
            End If
            If cControl.HasChildren Then
                For Each cx As Control In cControl.Controls
                    BindControl(cx)
                Next
            End If
        Catch exReadOnly As MutableEntityMetaDataArgumentException
            If TypeDescriptor.GetProperties(cControl)("ReadOnly") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ReadOnly").SetValue(cControl, False)
            End If
            For Each cx As Control In cControl.Controls
                BindControl(cx)
            Next
            Exit Sub
        Catch ex As Exception
            ' Other failures are logged under "SetBinding". Children of the failing control are
            ' not visited.
            LogError.Write(ex, "SetBinding")
        End Try

    End Sub
    ''' <summary>
    ''' Reverses BindControl for the control and its descendants. It clears injected host and entity
    ''' references, removes one copy of each Validated handler and clears data bindings. Controls
    ''' whose field resolves to a descriptor are hidden.
    ''' </summary>
    Private Sub UnBindControl(ByVal cControl As Control)

        Try


            If TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, Nothing)
            End If

            If TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, Nothing)
            End If

            If TypeDescriptor.GetProperties(cControl)("ParentEntityManager") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, Nothing)
            End If

            If TypeDescriptor.GetProperties(cControl)("ParentEntityItem") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, Nothing)
            End If

            If TypeDescriptor.GetProperties(cControl)("EntityBindingSource") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, Nothing)
            End If

            If TypeDescriptor.GetProperties(cControl)("EntityDescriptor") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, Nothing)
            End If

            If TypeDescriptor.GetProperties(cControl)("EntityManager") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, Nothing)
            End If

            If TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, Nothing)
            End If

            ' cResult starts as an empty string, not Nothing, so the blocks below run for every
            ' control. For a control without ACTField, the lookups use an empty name.
            Dim cResult As String = String.Empty

            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then

                cResult = CStr(TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl))
                If cResult <> String.Empty Then
                    Dim cFormulaTotal As Boolean = False
                    RemoveHandler cControl.Validated, AddressOf cControl_Validated
                    ' The same FieldCalculationType value as in BindControl decides which handler
                    ' is removed. The background is still reset the same way if it is white.
                    Select Case FieldCalculationType(cResult)

                        Case 1
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                        Case 0
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                        Case -1

                    End Select
                End If

            End If

            Dim cIsBindable As String = CStr(False)
            If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then cIsBindable = CStr(TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl))

            Dim cPropertyName As String = "Text"
            If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then cPropertyName = CStr(TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl))

            If Not cResult Is Nothing Then
                If cResult.ToString.ToUpper = "CREATEUSERNAME" Or cResult.ToString.ToUpper = "EDITUSERNAME" Or _
                       cResult.ToString.ToUpper = "MANAGERUSERNAME" Then
                    cIsBindable = CStr(False)
                End If
            End If

            If Not cResult Is Nothing Then

                Dim cAttr As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(cResult, EntityManagerOpportunityProduct)
                If cAttr Is Nothing Then cAttr = Products.GetFieldDescriptorByAlias(cResult, EntityManagerOpportunityProduct)
                If cAttr IsNot Nothing Then
                    ' A control backed by a descriptor is hidden, and also disabled when the field
                    ' is read-only. Without a descriptor, a named field control is disabled only
                    ' when ACTBindable is true.
                    cControl.Visible = False
                    If cAttr.IsReadOnly Then
                        CObj(cControl).Enabled = False
                    End If
                Else
                    If cResult <> String.Empty Then
                        If CBool(cIsBindable) Then
                            CObj(cControl).Enabled = False
                        End If
                    End If
                End If

                ' Every control that reaches this point loses all its data bindings.
                If cControl.DataBindings.Count > 0 Then
                    cControl.DataBindings.Clear()
                End If
            End If

            If cControl.HasChildren Then
                For Each cx As Control In cControl.Controls
                    UnBindControl(cx)
                Next
            End If
        Catch exReadOnly As MutableEntityMetaDataArgumentException
            ' ReadOnly is set late-bound, so a control without that member raises
            ' MissingMemberException. That exception escapes this Try, because a Catch block's own
            ' exception is not handled by its sibling Catch. In either case the children are not
            ' unbound.
            CObj(cControl).ReadOnly = False
            Exit Sub
        Catch ex As Exception
            ' Other failures are logged under "UnBindControl", and the failing control's children
            ' are skipped.
            LogError.Write(ex, "UnBindControl")
        End Try

    End Sub

#End Region

#End Region

#Region " ACT Properties "

#End Region


End Class
