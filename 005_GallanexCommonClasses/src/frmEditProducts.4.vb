' Connects a product-editing form's controls to opportunity-product fields by walking the control
' tree recursively and reading each control's ACTField property through TypeDescriptor, so any
' control type that exposes that property takes part. BindControl gives each control the form's
' framework, application and entity name, wires its Validated handlers and enables or disables it
' from field metadata. It also records the quantity, price, cost, adjusted-price, discount and
' total controls in the form's ctr fields. SaveValues later copies each bound control's value into
' EntityBindingSource.Current, converting by field type. UnBindControl mirrors BindControl: it
' clears the injected properties, removes the same handlers and drops data bindings.
Imports Act.Framework
Imports ACTData
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Framework.UI.Presentation
Imports Act.Framework.UI.Support
Imports Act.Framework.Opportunities
Imports Act.Framework.Data
Imports Act.Framework.Contacts
Imports System.Drawing
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports bcParser
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports System.Web


Partial Public Class frmEditProducts
    Inherits FormDataEntryGallanex
#Region " Data Members "

#End Region

#Region " Supporting Routines "

    ''' <summary>
    ''' Works depth-first, saving this control before its children. Each recursive call has its own
    ''' Try, so a failure on one control shows one message box and skips only that control's
    ''' children, while its siblings are still saved. A control whose ACTField matches no field by
    ''' display name or alias is skipped without error, but its children are still visited.
    ''' </summary>
    Private Sub SaveValues(ByVal cControl As Control)
        Try
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                Dim strField As String = String.Empty
                strField = CStr(TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl))
                If Not strField = String.Empty Then
                    Dim ceFieldDescriptor As CustomEntityFieldDescriptor =
                            GetFieldDescriptorByDisplayName(strField, Me.EntityManagerOpportunityProduct)
                    ' Display name is tried before alias here, the reverse of the TBL_PRODUCTS
                    ' branch of BindControl, so a name that is the display name of one field and
                    ' the alias of another is saved to the first.
                    If ceFieldDescriptor Is Nothing Then
                        ceFieldDescriptor = GetFieldDescriptorByAlias(strField,
                                                                      Me.EntityManagerOpportunityProduct)
                    End If
                    If ceFieldDescriptor IsNot Nothing Then
                        ' Discount is written from cleaned text before the type switch. If nothing
                        ' remains, zero is stored. If what remains is not a number,
                        ' Convert.ToDecimal throws and the message is shown by the handler below.
                        If strField.ToUpper = "DISCOUNT" Then
                            Dim strDiscount As String = Strings.StripNonNumeric(cControl.Text)
                            If String.IsNullOrEmpty(strDiscount) Then
                                ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, Decimal.Zero)
                            Else
                                ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, Convert.ToDecimal(strDiscount))
                            End If
                        Else
                            Select Case ceFieldDescriptor.ACTFieldType
                                Case FieldDataType.DATE_FLD, FieldDataType.DATETIME_FLD, FieldDataType.TIME_FLD
                                    ' The blank mask text and any text IsDate rejects both store
                                    ' Nothing, so an incomplete date clears the field rather than
                                    ' being reported.
                                    If cControl.Text = "  /  / " Then
                                        ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, Nothing)
                                    Else
                                        If Not IsDate(cControl.Text) Then
                                            ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, Nothing)
                                        Else
                                            ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, Convert.ToDateTime(cControl.Text))
                                        End If
                                    End If
                                Case FieldDataType.GUID_FLD
                                    If String.IsNullOrEmpty(cControl.Text) Then
                                        ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, Nothing)
                                    Else
                                        ' Non-empty text that is not a GUID makes the constructor
                                        ' throw; the handler below shows the message and this
                                        ' control's children are not saved.
                                        ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, New Guid(cControl.Text))
                                    End If
                                ' The image, boolean and rich-text cases use direct casts, so a
                                ' field of that type on a control that is not the matching
                                ' Gallanex control raises InvalidCastException, which goes to the
                                ' handler below.
                                Case FieldDataType.IMAGE_FLD, FieldDataType.LG_IMAGE_FLD
                                    ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, CType(cControl, PictureBoxGallanex).Image)
                                Case FieldDataType.BOOLEAN_FLD
                                    ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, CType(cControl, CheckBoxGallanex).Checked)
                                Case FieldDataType.RICH_TEXT
                                    ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, CType(cControl, RichTextBoxGallanex).TextRTF)
                                ' Value is read late-bound through CObj, so the control must
                                ' expose a Value property. DBNull stores zero rather than clearing
                                ' the field, and Double fields are also written as Decimal.
                                Case FieldDataType.DECIMAL_FLD, FieldDataType.DOUBLE_FLD
                                    If CObj(cControl).Value Is System.DBNull.Value Then
                                        ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, Decimal.Zero)
                                    Else
                                        ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, Convert.ToDecimal(CObj(cControl).Value))
                                    End If
                                Case FieldDataType.INTEGER_FLD
                                    ' Same late-bound read; when Value is a number,
                                    ' Convert.ToInt32 rounds to the nearest even integer, e.g. 2.5
                                    ' becomes 2 and 3.5 becomes 4.
                                    If CObj(cControl).Value Is System.DBNull.Value Then
                                        ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, 0)
                                    Else
                                        ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, Convert.ToInt32(CObj(cControl).Value))
                                    End If
                                Case Else
                                    ' Every remaining type, text fields included, stores the
                                    ' control's text unchanged.
                                    ceFieldDescriptor.SetValue(Me.EntityBindingSource.Current, Convert.ToString(cControl.Text))
                            End Select
                        End If

                    End If
                End If
            End If

            If cControl.HasChildren Then
                For Each ctrlChild As Control In cControl.Controls
                    SaveValues(ctrlChild)
                Next
            End If
        Catch ex As System.Exception
            ' Only the table-name text is removed from the message before it is shown. The
            ' exception is not rethrown, so SaveValues returns normally to its caller after a
            ' failure.
            MessageBox.Show(ex.Message.Replace("TBL_PRODUCTSERVICE", ""), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Properties are injected by name through TypeDescriptor, so only controls that declare them
    ''' receive them, and the form's HostFramework, HostApplication and EntityName are copied as
    ''' they are at call time. Children are bound after their parent.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)
        Try
            If TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, Me.HostFramework)
            End If
            If TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, Me.HostApplication)
            End If
            If TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, Me.EntityName)
            End If
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                Dim strField As String = String.Empty
                strField = CStr(TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl))
                If Not strField = String.Empty Then
                    ' Every control with a field name gets cControl_Validated. Formula fields and
                    ' formula results also get CalculateMathFunctions, which is added later and so
                    ' runs after it on each Validated event.
                    AddHandler cControl.Validated, AddressOf cControl_Validated

                    Select Case Me.FieldCalculationType(strField)
                        Case CalculateFormula.FormulaField
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            ' Only a control still at plain white is recolored, so a background
                            ' set at design time is kept.
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                        Case CalculateFormula.FormulaResult
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                        Case CalculateFormula.NotFormula
                    End Select

                    ' ACTBindable defaults to the string "False" and is parsed with CBool below,
                    ' so a value that is not a Boolean string throws; the error is logged and this
                    ' control's children are skipped. The three user-name fields are forced to
                    ' "False", so this flag never disables them.
                    Dim strbindable As String = CStr(False)
                    If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then strbindable = CStr(TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl))

                    Dim strPropName As String = "Text"
                    If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then strPropName = CStr(TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl))

                    If strField.ToUpper = "CREATEUSERNAME" Or strField.ToUpper = "EDITUSERNAME" Or strField.ToUpper = "MANAGERUSERNAME" Then
                        strbindable = CStr(False)
                    End If

                    Dim ceReadOnly As Boolean = False
                    Dim ceBindable As Boolean = False
                    ' The lookup depends on the host table: custom entities try display name then
                    ' alias, contacts use the contact alias lookup, and products try alias first.
                    ' For any other table ceBindable stays False, so only ACTBindable decides.
                    Select Case HostTableName
                        Case ACTTableName.TBL_CUSTOM
                            Dim ceFieldDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByDisplayName(strField, Me.EntityManagerOpportunityProduct)
                            If ceFieldDescriptor Is Nothing Then
                                ceFieldDescriptor = GetFieldDescriptorByAlias(strField, Me.EntityManagerOpportunityProduct)
                            End If
                            If ceFieldDescriptor IsNot Nothing Then
                                ceBindable = True
                                ceReadOnly = ceFieldDescriptor.IsReadOnly
                            End If
                        Case ACTTableName.TBL_CONTACT
                            Dim ceFieldDescriptor As ContactFieldDescriptor = GetContactFieldDescriptorByAlias(Me.HostFramework, strField)
                            If ceFieldDescriptor IsNot Nothing Then
                                ceBindable = True
                                ceReadOnly = ceFieldDescriptor.IsReadOnly
                            End If
                        Case ACTTableName.TBL_PRODUCTS
                            Dim ceFieldDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strField, Me.EntityManagerOpportunityProduct)
                            If ceFieldDescriptor Is Nothing Then
                                ceFieldDescriptor = GetFieldDescriptorByDisplayName(strField, Me.EntityManagerOpportunityProduct)
                            End If
                            If ceFieldDescriptor IsNot Nothing Then
                                ceBindable = True
                                ceReadOnly = ceFieldDescriptor.IsReadOnly
                            End If
                            ' Combo boxes and date pickers get their attributes even when no
                            ' descriptor was found, in which case Nothing is passed.
                            If TypeOf cControl Is ComboBoxGallanex Then
                                SetAttributes.SetControlAttributes(HostFramework, cControl, ceFieldDescriptor, Nothing, Nothing)
                            End If
                            If TypeOf cControl Is DateTimePickerGallanex Then
                                SetAttributes.SetControlAttributes(HostFramework, cControl, ceFieldDescriptor, Nothing, Nothing)
                            End If

                    End Select

                    ' A control with a matching descriptor is disabled only when the field is
                    ' read-only. Without a descriptor, ACTBindable set to True disables it, so a
                    ' control whose field was not found stays visible but greyed out.
                    If ceBindable Then
                        If ceReadOnly Then CObj(cControl).Enabled = False
                    Else
                        If CBool(strbindable) = True Then
                            CObj(cControl).Enabled = False
                        End If
                    End If

                    ' This match is case-sensitive, unlike the upper-cased matches below. "TOTAL"
                    ' is disabled below, where it fills ctrTotal.
                    If strField = "Total" Or strField = "Subtotal" Or strField = "EXTENDED_AMT" Then
                        cControl.Enabled = False
                    End If

                    ' Upper-casing and removing "PRODUCT " lets a field such as "Product Quantity"
                    ' match "QUANTITY" below. Replace removes the text wherever it occurs, not
                    ' only at the start, e.g. "PRODUCT OLD PRODUCT PRICE" becomes "OLD PRICE".
                    strField = strField.ToUpper
                    If strField.StartsWith("PRODUCT ") Then
                        strField = strField.Replace("PRODUCT ", "")
                    End If

                    ' Each check below also compares with the current display name of the standard
                    ' product-service field, so a field whose display name differs from the
                    ' literals is still found. VB's Or evaluates every operand, so the descriptor
                    ' lookup runs even when a literal already matched; if that lookup returns
                    ' Nothing, reading DisplayName throws, the error is logged and this control's
                    ' children are not bound.
                    If strField = "Quantity".ToUpper Or CType(Me.EntityManagerOpportunityProduct, CustomEntityManager(Of OpportunityProduct)).GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.QUANTITY", True).DisplayName.ToUpper = strField.ToUpper Then
                        ' A later control matching the same name replaces an earlier one, so with
                        ' duplicates the last control visited depth-first is kept.
                        ctrQuantity = cControl
                    End If

                    If strField = "Price".ToUpper Or strField = "UNIT_PRICE".ToUpper Or CType(Me.EntityManagerOpportunityProduct, CustomEntityManager(Of OpportunityProduct)).GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITPRICE", True).DisplayName.ToUpper = strField.ToUpper Then
                        ctrPrice = cControl
                    End If

                    If strField = "Cost".ToUpper Or strField = "UNIT_COST".ToUpper Or CType(Me.EntityManagerOpportunityProduct, CustomEntityManager(Of OpportunityProduct)).GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITCOST", True).DisplayName.ToUpper = strField.ToUpper Then
                        ctrCost = cControl
                    End If

                    If strField = "Adjusted Price".ToUpper Or strField = "Discount Price".ToUpper Or strField = "DISCOUNT_PRICE".ToUpper Or CType(Me.EntityManagerOpportunityProduct, CustomEntityManager(Of OpportunityProduct)).GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.DISCOUNTPRICE", True).DisplayName.ToUpper = strField.ToUpper Then
                        ctrAdjusted_Price = cControl
                    End If

                    ' Only an ACTField of exactly "Discount", in any case, takes the text-cleaning
                    ' path in SaveValues. A control matched here through "UNIT_DISCOUNT", a
                    ' "PRODUCT " prefix or the display name is saved by its field type instead.
                    If strField = "Discount".ToUpper Or strField = "UNIT_DISCOUNT".ToUpper Or CType(Me.EntityManagerOpportunityProduct, CustomEntityManager(Of OpportunityProduct)).GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITDISCOUNT", True).DisplayName.ToUpper = strField.ToUpper Then
                        ctrDiscount = cControl
                    End If

                    If strField = "Total".ToUpper Or strField = "Subtotal".ToUpper Or strField = "EXTENDED_AMT".ToUpper Or CType(Me.EntityManagerOpportunityProduct, CustomEntityManager(Of OpportunityProduct)).GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.EXTENDEDAMT", True).DisplayName.ToUpper = strField.ToUpper Then
                        ctrTotal = cControl
                        ' The total control is disabled whatever the metadata checks above
                        ' decided.
                        cControl.Enabled = False
                    End If

                End If
            End If
            If cControl.HasChildren Then
                For Each ctrlChild As Control In cControl.Controls
                    BindControl(ctrlChild)
                Next
            End If
        Catch ex As MutableEntityMetaDataArgumentException
            ' On a metadata argument error the control is made editable through a late-bound
            ' ReadOnly set; as with the general handler, its children are not visited.
            CObj(cControl).ReadOnly = False
        Catch ex As System.Exception
            ' Other errors are only logged, under the tag "SetBinding", so binding continues with
            ' the next sibling.
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Clears more injected properties than BindControl sets, removes the handlers it added and
    ''' drops data bindings. The field lookup here always tries display name then alias, whatever
    ''' HostTableName is, so for contacts and products it can find a different field than
    ''' BindControl did.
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
            Dim ceFieldName As String = String.Empty
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                ceFieldName = CStr(TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl))
                If ceFieldName <> String.Empty Then
                    Dim blnValueBound As Boolean = False
                    ' RemoveHandler with AddressOf removes one matching subscription and does
                    ' nothing when none exists. Unbinding twice is therefore harmless, but binding
                    ' twice and then unbinding once leaves one handler attached.
                    RemoveHandler cControl.Validated, AddressOf cControl_Validated

                    Select Case Me.FieldCalculationType(ceFieldName)
                        Case CalculateFormula.FormulaField
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            ' The white-to-formula recoloring repeats BindControl's. A control
                            ' already recolored is no longer white and is left unchanged.
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                        Case CalculateFormula.FormulaResult
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                        Case CalculateFormula.NotFormula
                    End Select

                End If
            End If

            Dim strbindable As String = CStr(False)
            If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then strbindable = CStr(TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl))
            Dim strPropName As String = "Text"
            If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then strPropName = CStr(TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl))
            ' ceFieldName starts as an empty string and is Nothing only when ACTField holds
            ' Nothing. Controls without ACTField therefore still reach the lookup and the
            ' DataBindings clear below, with an empty name.
            If ceFieldName IsNot Nothing Then
                If ceFieldName.ToString.ToUpper = "CREATEUSERNAME" Or ceFieldName.ToString.ToUpper = "EDITUSERNAME" Or ceFieldName.ToString.ToUpper = "MANAGERUSERNAME" Then
                    strbindable = CStr(False)
                End If
            End If
            If ceFieldName IsNot Nothing Then
                Dim ceFieldDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByDisplayName(ceFieldName, Me.EntityManagerOpportunityProduct)
                If ceFieldDescriptor Is Nothing Then
                    ceFieldDescriptor = GetFieldDescriptorByAlias(ceFieldName, Me.EntityManagerOpportunityProduct)
                End If
                ' A found field hides the control and also disables it when the field is
                ' read-only.
                If ceFieldDescriptor IsNot Nothing Then
                    cControl.Visible = False
                    If ceFieldDescriptor.IsReadOnly Then CObj(cControl).Enabled = False
                Else
                    ' Without a descriptor, the same ACTBindable rule as in BindControl disables
                    ' the control, but only when the field name is non-empty.
                    If Not ceFieldName = String.Empty Then
                        If CBool(strbindable) = True Then
                            CObj(cControl).Enabled = False
                        End If
                    End If
                End If
                ' Runs for every control whose field name is not Nothing, whether or not a
                ' descriptor matched.
                If cControl.DataBindings.Count > 0 Then cControl.DataBindings.Clear()
            End If

            If cControl.HasChildren Then
                For Each ctrlChild As Control In cControl.Controls
                    UnBindControl(ctrlChild)
                Next
            End If

        Catch ex As MutableEntityMetaDataArgumentException
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            ' Logged under "UnBindControl"; siblings continue, but this control's children are
            ' skipped.
            LogError.Write(ex, "UnBindControl")
        End Try
    End Sub

#End Region

End Class
