' Windows Forms code for the product item edit form that walks the form's control tree recursively
' to connect each field-mapped control to the opportunity product entity, and later to disconnect
' it. Controls are matched to entity fields through a string "ACTField" property, which is read by
' name through TypeDescriptor, so any control type that exposes it takes part. BindControl passes
' host objects to each control, attaches validation and formula handlers, sets enabled state and
' records the quantity, price, cost, adjusted price, discount and total controls in form fields.
' SaveValues copies control values into EntityBindingSource.Current, and UnBindControl detaches
' handlers and clears references and data bindings.
Imports Act.Framework

Imports Act.Shared.ComponentModel
Imports Act.Framework.CustomEntities
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Partial Public Class frmSubEntityItemEditGallanexProducts
    Inherits FormDataEntryGallanex

#Region " Private Variables "

#End Region

#Region " Protected Property "


#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Copies the value of cControl, and then of every descendant control, into the matching field
    ''' of the entity that EntityBindingSource currently points at. A control takes part only when
    ''' it exposes a non-empty ACTField property, and that value must resolve to a field descriptor
    ''' of EntityManagerOpportunityProduct.
    ''' </summary>
    Private Sub SaveValues(ByVal cControl As System.Windows.Forms.Control)

        Try
            ' Properties are looked up by name through TypeDescriptor, so the code never casts to
            ' a particular control class. Controls that have no ACTField property are skipped, but
            ' their children are still visited by the recursion below.
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                Dim ACTField As String = String.Empty
                ACTField = CStr(TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl))
                If ACTField <> String.Empty Then
                    Dim FieldDescriptor As CustomEntities.CustomEntityFieldDescriptor
                    ' The ACTField value is looked up first as a display name and then as an
                    ' alias. If a display name and an alias of different fields share the same
                    ' text, the field matched by display name wins.
                    FieldDescriptor = Products.GetFieldDescriptorByDisplayName(ACTField, EntityManagerOpportunityProduct)
                    If FieldDescriptor Is Nothing Then
                        FieldDescriptor = Products.GetFieldDescriptorByAlias(ACTField, EntityManagerOpportunityProduct)
                    End If
                    If FieldDescriptor IsNot Nothing Then
                        ' Discount is matched case-insensitively and handled before the type
                        ' switch. Its text is stripped of non-numeric characters and converted to
                        ' Decimal; an empty text is saved as 0.
                        If ACTField.ToUpper = "DISCOUNT" Then
                            Dim strDiscount As String = Gallanex.Common.Utilities.Strings.StripNonNumeric(cControl.Text)
                            FieldDescriptor.SetValue(EntityBindingSource.Current, If(strDiscount = String.Empty, 0D, System.Convert.ToDecimal(strDiscount)))
                        Else
                            Select Case FieldDescriptor.ACTFieldType
                                Case Database.FieldDataType.DateTime, Database.FieldDataType.Date, Database.FieldDataType.Time
                                    ' The text "  /  / " is what an empty date mask shows, so it
                                    ' is saved as no value. Text that IsDate rejects is also saved
                                    ' as no value rather than raising an error. Any other text is
                                    ' converted with the current culture's date rules.
                                    If cControl.Text = "  /  / " Then
                                        FieldDescriptor.SetValue(EntityBindingSource.Current, Nothing)
                                    ElseIf Not IsDate(cControl.Text) Then
                                        FieldDescriptor.SetValue(EntityBindingSource.Current, Nothing)
                                    Else
                                        FieldDescriptor.SetValue(EntityBindingSource.Current, System.Convert.ToDateTime(cControl.Text))
                                    End If

                                Case Database.FieldDataType.UserCode
                                    ' Each of these cases casts the control to a specific Gallanex
                                    ' control type. If a field of that type is bound to a
                                    ' different kind of control, the cast throws and the error
                                    ' goes to the Catch below.
                                    FieldDescriptor.SetValue(EntityBindingSource.Current, CType(cControl, CalendarComboGallanex).DateValue)
                                Case Database.FieldDataType.Blob, Database.FieldDataType.Picture
                                    FieldDescriptor.SetValue(EntityBindingSource.Current, CType(cControl, PictureBoxGallanex).Image)
                                Case Database.FieldDataType.Bit
                                    FieldDescriptor.SetValue(EntityBindingSource.Current, CType(cControl, CheckBoxGallanex).Checked)
                                Case Database.FieldDataType.Memo
                                    FieldDescriptor.SetValue(EntityBindingSource.Current, CType(cControl, RichTextBoxGallanex).TextRTF)
                                Case Database.FieldDataType.Double, Database.FieldDataType.Percentage

                                    ' Value is read through late binding on the control object. A
                                    ' DBNull value is stored as 0D, so an empty numeric box saves
                                    ' zero instead of clearing the field. For example, a blank
                                    ' quantity box is saved as 0 by the Int branch below.
                                    If CObj(cControl).Value Is System.DBNull.Value Then
                                        FieldDescriptor.SetValue(EntityBindingSource.Current, 0D)
                                    Else
                                        FieldDescriptor.SetValue(EntityBindingSource.Current, System.Convert.ToDecimal(CObj(cControl).Value))
                                    End If

                                Case Database.FieldDataType.Int
                                    If CObj(cControl).Value Is System.DBNull.Value Then
                                        FieldDescriptor.SetValue(EntityBindingSource.Current, 0)
                                    Else
                                        FieldDescriptor.SetValue(EntityBindingSource.Current, System.Convert.ToInt32(CObj(cControl).Value))
                                    End If
                                Case Else
                                    FieldDescriptor.SetValue(EntityBindingSource.Current, System.Convert.ToString(cControl.Text))
                            End Select
                        End If

                    End If
                End If
            End If

            ' Recursion sits inside the same Try as the field write. If writing this control's
            ' value fails, its children are not visited. An error in a child is caught in the
            ' child's own call, so that child's siblings are still saved.
            If cControl.HasChildren = True Then
                For Each con As Control In cControl.Controls
                    SaveValues(con)
                Next
            End If
        Catch m As Exception
            ' Each failing control shows its own message box, with the table prefix removed from
            ' the text. As a result, one save can show several dialogs.
            MessageBox.Show(m.Message.Replace("TBL_PRODUCTSERVICE", ""), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Prepares cControl and all its descendants for editing. It pushes host references into the
    ''' control, hooks validation and formula recalculation to the Validated event, and works out
    ''' whether the control should be enabled. It also records the controls that hold quantity,
    ''' price, cost, adjusted price, discount and total, for use elsewhere in the form.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As System.Windows.Forms.Control)
        Try
            ' Each of these assignments runs only when the control exposes a property with that
            ' exact name, so plain WinForms controls pass through unchanged.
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
                Dim ACTField As String = String.Empty
                Dim blnIsThereAlreadyAFieldDescriptor As Boolean
                Dim blnIsFieldDescriptorReadOnly As Boolean
                ACTField = CStr(TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl))
                If ACTField <> String.Empty Then
                    ' UnBindControl removes these handlers, and it picks which ones to remove by
                    ' calling FieldCalculationType in the same way. The classification must
                    ' therefore be the same at unbind time for every handler to be removed.
                    AddHandler cControl.Validated, AddressOf cControl_Validated
                    ' A return of 1 marks a formula input field and 0 marks a formula results
                    ' field. Both kinds recalculate on Validated. A return of -1 adds nothing.
                    Select Case FieldCalculationType(ACTField)
                        Case 1
                            'is a formula field
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            ' The formula colour is applied only when the control still has a
                            ' plain white background, so a colour chosen in the designer is kept.
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case 0
                            'is a formula results field
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                        Case -1
                            'not a formula field
                            'do nothing
                    End Select

                    ' The value is held as a string and read later with CBool. It starts as
                    ' "False", so a control with no ACTBindable property is never disabled by this
                    ' flag.
                    Dim blnControlIsReadOnly As String = CStr(False)
                    If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then
                        blnControlIsReadOnly = CStr(TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl))
                    End If
                    Dim ControlPropertyName As String = "Text"
                    If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then
                        ControlPropertyName = CStr(TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl))
                    End If

                    ' The create, edit and manager user name fields always clear the control's own
                    ' read-only flag. Their enabled state then depends only on the field
                    ' descriptor, or stays enabled when no descriptor is found.
                    If ACTField.ToUpper = "CREATEUSERNAME" Or ACTField.ToUpper = "EDITUSERNAME" Or ACTField.ToUpper = "MANAGERUSERNAME" Then
                        blnControlIsReadOnly = CStr(False)
                    End If
                    blnIsThereAlreadyAFieldDescriptor = False
                    blnIsFieldDescriptorReadOnly = False
                    ' How descriptors are looked up depends on the host table. For custom tables
                    ' the display name is tried first, for contact fields only the alias is used,
                    ' and for product tables the alias is tried before the display name. Any other
                    ' table finds no descriptor here.
                    Select Case HostTableName
                        Case ACTData.ACTTableName.TBL_CUSTOM
                            Dim FieldDescriptor As CustomEntities.CustomEntityFieldDescriptor
                            FieldDescriptor = Products.GetFieldDescriptorByDisplayName(ACTField, EntityManagerOpportunityProduct)
                            If FieldDescriptor Is Nothing Then
                                FieldDescriptor = Products.GetFieldDescriptorByAlias(ACTField, EntityManagerOpportunityProduct)
                            End If
                            If FieldDescriptor IsNot Nothing Then
                                blnIsThereAlreadyAFieldDescriptor = True
                                blnIsFieldDescriptorReadOnly = FieldDescriptor.IsReadOnly
                            End If
                        Case ACTData.ACTTableName.TBL_CONTACT

                            Dim FieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
                            FieldDescriptor = Contacts.GetContactFieldDescriptorByAlias(HostFramework, ACTField)
                            If FieldDescriptor IsNot Nothing Then
                                blnIsThereAlreadyAFieldDescriptor = True
                                blnIsFieldDescriptorReadOnly = FieldDescriptor.IsReadOnly
                            End If
                        Case ACTData.ACTTableName.TBL_PRODUCTS
                            Dim FieldDescriptor As CustomEntities.CustomEntityFieldDescriptor
                            FieldDescriptor = Products.GetFieldDescriptorByAlias(ACTField, EntityManagerOpportunityProduct)
                            If FieldDescriptor Is Nothing Then
                                FieldDescriptor = Products.GetFieldDescriptorByDisplayName(ACTField, EntityManagerOpportunityProduct)
                            End If
                            If FieldDescriptor IsNot Nothing Then
                                blnIsThereAlreadyAFieldDescriptor = True
                                blnIsFieldDescriptorReadOnly = FieldDescriptor.IsReadOnly
                            End If

                            ' Combo boxes and date pickers on product tables get their enabled and
                            ' lookup behaviour from SetAttributes. The descriptor passed may be
                            ' Nothing when neither lookup matched.
                            If TypeOf cControl Is ComboBoxGallanex Then
                                SetAttributes.EnabledIsForeignLookup(HostFramework, cControl, FieldDescriptor, Nothing, Nothing)
                            End If
                            If TypeOf cControl Is DateTimePickerGallanex Then
                                SetAttributes.EnabledIsForeignLookup(HostFramework, cControl, FieldDescriptor, Nothing, Nothing)
                            End If
                    End Select

                    ' A found descriptor takes precedence: its read-only state decides, and the
                    ' control's ACTBindable flag is ignored. Only controls without a descriptor
                    ' fall back to the ACTBindable flag. This code never re-enables a control, so
                    ' a control disabled in the designer stays disabled.
                    If blnIsThereAlreadyAFieldDescriptor Then
                        If blnIsFieldDescriptorReadOnly Then
                            CObj(cControl).Enabled = False
                        End If
                    Else
                        If CBool(blnControlIsReadOnly) Then
                            CObj(cControl).Enabled = False
                        End If
                    End If

                    ' This comparison is case-sensitive and runs before ACTField is upper-cased
                    ' below. "Total" is disabled here, but "TOTAL" is not, even though it later
                    ' becomes ctrTotal.
                    If ACTField = "Total" Or ACTField = "Subtotal" Or ACTField = "EXTENDED_AMT" Then
                        cControl.Enabled = False
                    End If

                    ' After this step the ACTField value is upper-case and has "PRODUCT " removed.
                    ' Replace removes every occurrence of that text, not only a leading one. For
                    ' example, "Product Quantity" becomes "QUANTITY" and matches the quantity
                    ' check below.
                    ACTField = ACTField.ToUpper
                    If ACTField.StartsWith("PRODUCT ") = True Then
                        ACTField = ACTField.Replace("PRODUCT ", "")
                    End If


                    ' Each check compares against fixed names and against the current display name
                    ' of the framework field. Because Or does not short-circuit, the field
                    ' descriptor lookup runs even when a fixed name already matched. When several
                    ' controls map to the same role, the last one visited in depth-first order is
                    ' the one kept.
                    If ACTField = "Quantity".ToUpper Or _
                        EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.QUANTITY", True).DisplayName.ToUpper = ACTField.ToUpper Then
                        ctrQuantity = cControl
                    End If
                    If ACTField = "Price".ToUpper Or _
                        ACTField = "UNIT_PRICE".ToUpper Or _
                    EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITPRICE", True).DisplayName.ToUpper = ACTField.ToUpper Then
                        ctrPrice = cControl
                    End If
                    If ACTField = "Cost".ToUpper Or _
                        ACTField = "UNIT_COST".ToUpper Or _
                        EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITCOST", True).DisplayName.ToUpper = ACTField.ToUpper Then
                        ctrCost = cControl
                    End If
                    If ACTField = "Adjusted Price".ToUpper Or _
                        ACTField = "Discount Price".ToUpper Or _
                        ACTField = "DISCOUNT_PRICE".ToUpper Or _
                        EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.DISCOUNTPRICE", True).DisplayName.ToUpper = ACTField.ToUpper Then
                        ctrAdjusted_Price = cControl
                    End If
                    If ACTField = "Discount".ToUpper Or _
                        ACTField = "UNIT_DISCOUNT".ToUpper Or _
                        EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITDISCOUNT", True).DisplayName.ToUpper = ACTField.ToUpper Then
                        ctrDiscount = cControl
                    End If
                    If ACTField = "Total".ToUpper Or _
                         ACTField = "Subtotal".ToUpper Or _
                         ACTField = "EXTENDED_AMT".ToUpper Or _
                        EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.EXTENDEDAMT", True).DisplayName.ToUpper = ACTField.ToUpper Then
                        ctrTotal = cControl
                    End If
                End If
            End If

            If cControl.HasChildren = True Then
                For Each con As Control In cControl.Controls
                    BindControl(con)
                Next
            End If
        Catch er As MutableEntities.MutableEntityMetaDataArgumentException
            ' A metadata argument error from the framework makes the control writable through late
            ' binding instead of failing. Any children not yet visited in this call are skipped.
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            ' Other errors are logged rather than shown. The rest of this control's subtree is
            ' left unbound, while its siblings are still processed by their own calls.
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub
    ''' <summary>
    ''' Reverses BindControl for cControl and its descendants. It clears host and entity references,
    ''' removes the Validated handlers, hides controls whose field resolves to a descriptor, and
    ''' clears any data bindings.
    ''' </summary>
    Private Sub UnBindControl(ByVal cControl As System.Windows.Forms.Control)
        Try
            ' This clears more properties than BindControl sets, including the parent entity,
            ' binding source, descriptor and manager. Those properties may have been set
            ' elsewhere, and each one is cleared only when the control exposes it.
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

            Dim ACTField As String = String.Empty
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                ACTField = CStr(TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl))
                If ACTField <> String.Empty Then
                    Dim blnIsFormulaField As Boolean = False
                    ' In .NET, removing a handler that was never attached does nothing, so calling
                    ' this on a control that was never bound does no harm.
                    RemoveHandler cControl.Validated, AddressOf cControl_Validated
                    Select Case FieldCalculationType(ACTField)
                        Case 1
                            'is a formula field
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case 0
                            'is a formula results field
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                        Case -1
                            'not a formula field
                            'do nothing
                    End Select

                End If
            End If

            ' These flags are worked out again here because unbinding uses the same enabled rules
            ' as binding. The difference is that a control is disabled only when the descriptor
            ' lookup fails and ACTField is not empty.
            Dim blnControlIsReadOnly As String = CStr(False)
            If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then
                blnControlIsReadOnly = CStr(TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl))
            End If
            Dim ControlPropertyName As String = "Text"
            If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then
                ControlPropertyName = CStr(TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl))
            End If

            If ACTField IsNot Nothing Then

                If ACTField.ToString.ToUpper = "CREATEUSERNAME" Or ACTField.ToString.ToUpper = "EDITUSERNAME" Or ACTField.ToString.ToUpper = "MANAGERUSERNAME" Then
                    blnControlIsReadOnly = CStr(False)
                End If

            End If
            If ACTField IsNot Nothing Then

                Dim FieldDescriptor As CustomEntities.CustomEntityFieldDescriptor
                ' Unlike BindControl, this step ignores the host table and always tries display
                ' name first, then alias, against EntityManagerOpportunityProduct. A control whose
                ' field resolves is made invisible.
                FieldDescriptor = Products.GetFieldDescriptorByDisplayName(ACTField, EntityManagerOpportunityProduct)
                If FieldDescriptor Is Nothing Then
                    FieldDescriptor = Products.GetFieldDescriptorByAlias(ACTField, EntityManagerOpportunityProduct)
                End If
                If FieldDescriptor IsNot Nothing Then
                    cControl.Visible = False
                    If FieldDescriptor.IsReadOnly Then
                        CObj(cControl).Enabled = False
                    End If
                Else
                    If ACTField <> String.Empty Then
                        If CBool(blnControlIsReadOnly) Then
                            CObj(cControl).Enabled = False
                        End If
                    End If

                End If

                ' Clearing the bindings detaches the control from its data source, so the control
                ' no longer reads from or writes to the bound entity.
                If cControl.DataBindings.Count > 0 Then
                    cControl.DataBindings.Clear()
                End If
            End If

            ' Children are unbound after their parent, in the same depth-first order that
            ' BindControl uses.
            If cControl.HasChildren = True Then
                For Each con As Control In cControl.Controls
                    UnBindControl(con)
                Next
            End If

        Catch er As MutableEntities.MutableEntityMetaDataArgumentException
            ' This mirrors BindControl: a metadata argument error makes the control writable
            ' instead of stopping the whole walk. Other errors are logged under their own label.
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            LogError.Write(ex, "UnBindControl")
        End Try
    End Sub
#End Region

End Class
