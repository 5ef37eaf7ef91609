' Handles the product edit form's math-field logic, saving and toolbar. It works out how the
' math-function formulas use a given field, copies edited numbers from currency and decimal
' controls into the current OpportunityProduct, and writes the product's values back into six
' fixed controls. It saves the bound record, docks an existing navigation bar at the top, and
' opens the layout designer. The designer opens only after a successful save; afterwards the
' math-function data set and the layout are reloaded. Every method works on
' EntityBindingSource.Current, and oDSMathFunctions is shared state reloaded both here and after
' the designer closes.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Opportunities
Imports ActUtl
Imports System.Windows.Forms
Imports ACTCustomControls = Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.Utilities
Imports System.ComponentModel

Partial Public Class frmEditProducts
    Inherits CustomControls.FormDataEntryGallanex

#Region " Properties "

    ''' <summary>
    ''' Returns a code for how the math functions use sFieldName: 1 when an active formula reads it,
    ''' 0 when an active row writes it, -9 or -8 for inactive rows, and -1 otherwise. Rows are
    ''' scanned in order, so a later match can overwrite an earlier code.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer

        ' -9 = .PRODUCT Field  only is a dependent on this field - need .PRODUCT to save and recalc
        ' -8 = Field only is a dependent on this field - all ok
        ' -1 = is not a dependent on this field  
        '  0 = only dependent on this field.  Dont mess with ctr.
        '  1 = This new field should be made read only.

        Try


            ' Reloads the shared data set on every call, so formulas changed elsewhere are seen
            ' without reopening the form.
            oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)

            ' Stays -1 when the table has no rows or no row mentions the field.
            Dim iCalcType As Integer = -1

            For Each dr As DataRow In oDSMathFunctions.Tables(0).Rows

                ' A DBNull Active value is treated like an inactive row and falls through to the
                ' Else branch.
                If dr("Active") IsNot DBNull.Value AndAlso dr("Active") = True Then

                    '============
                    ' Check if this is the result of an Equation or Math Filter
                    ' in such case we will always read only field
                    '============

                    Dim oFieldDescriptor As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(sFieldName, Me.EntityManagerOpportunityProduct)

                    ' If neither the display name nor the alias finds a descriptor, only the
                    ' checks by field name below apply.
                    If oFieldDescriptor Is Nothing Then
                        oFieldDescriptor = Products.GetFieldDescriptorByAlias(sFieldName, Me.EntityManagerOpportunityProduct)
                    End If

                    ' These are plain substring tests on upper-cased text. For example, field
                    ' "Price" matches a formula containing ".PRICE", and it also matches
                    ' ".PRICELIST".
                    If dr("Formula").ToUpper.indexof("." & sFieldName.ToUpper.Trim) <> -1 Then

                        '============
                        ' Check if this particular field is part of the formula
                        '============

                        iCalcType = 1

                    ElseIf dr("Formula").ToUpper.indexof("[" & (sFieldName.ToUpper.Trim) & "]") <> -1 Then

                        iCalcType = 1

                    ElseIf oFieldDescriptor IsNot Nothing AndAlso dr("Formula").ToUpper.indexof("." & (oFieldDescriptor.Alias.ToUpper.Trim)) <> -1 Then

                        iCalcType = 1

                    ElseIf dr("Formula").ToUpper.indexof(".PRODUCT " & (sFieldName.ToUpper.Trim)) <> -1 Then

                        iCalcType = 1

                    ElseIf oFieldDescriptor IsNot Nothing AndAlso (oFieldDescriptor.Alias = "ITEM_CODE" Or sFieldName = "UNIT_PRICE" Or oFieldDescriptor.Alias = "UNIT_COST") Then

                        ' The display-name test is done only for the ITEM_CODE and UNIT_COST
                        ' aliases or the UNIT_PRICE field name. Other fields are matched by name
                        ' or alias only.
                        If dr("Formula").ToUpper.indexof("." & oFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then

                            iCalcType = 1

                        End If

                    End If

                    ' Checked after the formula tests of the same row. A field that is both read
                    ' and written by one active row therefore ends that row at 0, not 1.
                    If dr("resultfield").toupper.indexof("[" & (sFieldName.ToUpper.Trim) & "]") <> -1 Then

                        iCalcType = 0

                    ElseIf oFieldDescriptor IsNot Nothing AndAlso dr("resultfield").toupper.indexof("[" & (oFieldDescriptor.DisplayName.ToUpper.Trim) & "]") <> -1 Then

                        iCalcType = 0

                    ElseIf oFieldDescriptor IsNot Nothing AndAlso dr("resultfield").toupper.indexof("[" & (oFieldDescriptor.Alias.ToUpper.Trim) & "]") <> -1 Then

                        iCalcType = 0

                    End If

                Else

                    ' Inactive rows count only while no earlier row has matched. A later active
                    ' row can still replace -9 or -8.
                    If iCalcType = -1 Then

                        If dr("Formula").ToUpper.indexof("." & sFieldName.ToUpper.Trim) <> -1 Then

                            '============
                            ' Check if this particular field is part of the formula
                            '============

                            iCalcType = -9

                        End If

                        ' Unlike the active checks, this has no brackets, so any substring of
                        ' ResultField matches. It runs after the -9 test and overrides it for the
                        ' same row.
                        If dr("ResultField").ToUpper.indexof(sFieldName.ToUpper.Trim) <> -1 Then
                            iCalcType = -8
                        End If

                    End If

                End If

            Next

            ' The code from the last row that matched is returned.
            Return iCalcType


        Catch oError As Exception
            LogError.Write(oError, "FieldCalculationType")
        End Try

        ' Reached only after an exception has been logged, so failures read as "not a dependent".
        Return -1

    End Function

    ''' <summary>
    ''' Shared Validated handler for the numeric controls. It writes the edited value into the
    ''' matching OpportunityProduct property, then refreshes all six calculation controls from the
    ''' entity.
    ''' </summary>
    Public Sub cControl_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            Dim sField As String = ""
            Dim iValue As Decimal = 0

            ' Any other sender type leaves sField and iValue at their defaults.
            If TypeOf (sender) Is CustomControls.TextBoxCurrencyGallanex Then
                sField = CType(sender, CustomControls.TextBoxCurrencyGallanex).ACTField
                iValue = CType(sender, CustomControls.TextBoxCurrencyGallanex).Value
            ElseIf TypeOf (sender) Is ACTCustomControls.TextBoxCurrencyGallanex Then
                sField = CType(sender, ACTCustomControls.TextBoxCurrencyGallanex).ACTField
                iValue = CType(sender, ACTCustomControls.TextBoxCurrencyGallanex).Value
            ElseIf TypeOf (sender) Is CustomControls.TextBoxDecimalGallanex Then
                sField = CType(sender, CustomControls.TextBoxDecimalGallanex).ACTField
                iValue = CType(sender, CustomControls.TextBoxDecimalGallanex).Value
            End If

            sField = sField.ToUpper

            If sField.StartsWith("PRODUCT ") Then
                ' Replace removes every occurrence, not just the prefix. For example, "Product
                ' Price" becomes "PRODUCT PRICE" and then "PRICE", which sets Price below.
                sField = sField.Replace("PRODUCT ", "")
            End If

            ' VB's Or evaluates both sides, so each descriptor lookup runs for every field. If any
            ' lookup throws, the handler goes to the Catch and no control is refreshed.
            If sField = "Quantity".ToUpper Or Me.EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.QUANTITY", True).DisplayName.ToUpper = sField.ToUpper Then
                CType(Me.EntityBindingSource.Current, OpportunityProduct).Quantity = CType(iValue, Decimal)
            End If

            If sField = "Price".ToUpper Or sField = "UNIT_PRICE".ToUpper Or Me.EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITPRICE", True).DisplayName.ToUpper = sField.ToUpper Then
                CType(Me.EntityBindingSource.Current, OpportunityProduct).Price = CType(iValue, Decimal)
            End If

            If sField = "Cost".ToUpper Or sField = "UNIT_COST".ToUpper Or Me.EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITCOST", True).DisplayName.ToUpper = sField.ToUpper Then
                CType(Me.EntityBindingSource.Current, OpportunityProduct).Cost = CType(iValue, Decimal)
            End If

            If sField = "Adjusted Price".ToUpper Or sField = "Discount Price".ToUpper Or sField = "DISCOUNT_PRICE".ToUpper Or Me.EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.DISCOUNTPRICE", True).DisplayName.ToUpper = sField.ToUpper Then
                CType(Me.EntityBindingSource.Current, OpportunityProduct).DiscountPrice = CType(iValue, Decimal)
            End If

            If sField = "Discount".ToUpper Or sField = "UNIT_DISCOUNT".ToUpper Or Me.EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITDISCOUNT", True).DisplayName.ToUpper = sField.ToUpper Then
                CType(Me.EntityBindingSource.Current, OpportunityProduct).Discount = CType(iValue, Decimal)
            End If

            ' No property is assigned here; the Total control is refilled from the entity's Total
            ' further down.
            If sField = "Total".ToUpper Or sField = "Subtotal".ToUpper Or sField = "EXTENDED_AMT".ToUpper Or Me.EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.EXTENDEDAMT", True).DisplayName.ToUpper = sField.ToUpper Then

            End If

            ' Only the first missing control is reported, and then no control is updated.
            If ctrQuantity Is Nothing Then

                MessageBox.Show("Impact did not find the control for 'Quantity' on the form." & vbCr & vbCr & "Impact could NOT update the calculations at this time.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ElseIf ctrPrice Is Nothing Then

                MessageBox.Show("Impact did not find the control for 'Price' on the form." & vbCr & vbCr & "Impact could NOT update the calculations at this time.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ElseIf ctrCost Is Nothing Then

                MessageBox.Show("Impact did not find the control for 'Cost' on the form." & vbCr & vbCr & "Impact could NOT update the calculations at this time.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ElseIf ctrAdjusted_Price Is Nothing Then

                MessageBox.Show("Impact did not find the control for 'Adjusted Price' on the form." & vbCr & vbCr & "Impact could NOT update the calculations at this time.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ElseIf ctrDiscount Is Nothing Then

                MessageBox.Show("Impact did not find the control for 'Discount %' on the form." & vbCr & vbCr & "Impact could NOT update the calculations at this time.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ElseIf ctrTotal Is Nothing Then

                MessageBox.Show("Impact did not find the control for 'Total' on the form." & vbCr & vbCr & "Impact could NOT update the calculations at this time.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Else

                ' Values are set late-bound through "value", and all six are rewritten, including
                ' the control that was just validated.
                CObj(ctrQuantity).value = CType(Me.EntityBindingSource.Current, OpportunityProduct).Quantity
                CObj(ctrPrice).value = CType(Me.EntityBindingSource.Current, OpportunityProduct).Price
                CObj(ctrCost).value = CType(Me.EntityBindingSource.Current, OpportunityProduct).Cost
                CObj(ctrAdjusted_Price).value = CType(Me.EntityBindingSource.Current, OpportunityProduct).DiscountPrice
                CObj(ctrDiscount).value = CType(Me.EntityBindingSource.Current, OpportunityProduct).Discount
                CObj(ctrTotal).value = CType(Me.EntityBindingSource.Current, OpportunityProduct).Total

            End If

        Catch ex As Exception
            LogError.Write(ex, "cControl_Validated")
        End Try

    End Sub

    ''' <summary>
    ''' The Save argument is not used. If the delegate call throws, the function falls off its end
    ''' and returns the default, False.
    ''' </summary>
    Public Overloads Function SaveChanges(ByVal Save As Boolean) As Boolean

        Try

            Return SaveChanges()

        Catch ex As Exception
            LogError.Write(ex, "SaveChanges:Boolean")

        End Try

    End Function

    Private Overloads Function SaveChanges() As Boolean

        Try
            ' With no current record there is nothing to save.
            If Me.EntityBindingSource.Current Is Nothing Then
                Return False
            End If

            ' VB's And evaluates all four calls. The save is refused only when every association
            ' getter returns Nothing.
            If Me.EntityBindingSource.Current.GetContacts(Nothing) Is Nothing And Me.EntityBindingSource.Current.GetCompanies(Nothing) Is Nothing And Me.EntityBindingSource.Current.GetGroups(Nothing) Is Nothing And Me.EntityBindingSource.Current.GetOpportunities(Nothing) Is Nothing Then
                MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If Me.Validate() Then
                ' Only the form's direct child controls are passed to SaveValues.
                For Each ctr As Control In Me.Controls
                    SaveValues(ctr)
                Next

                If Not Me.Preferences_Entity Is Nothing Then
                    ' The record is written only when entity preferences are loaded and the dialog
                    ' was not cancelled. The dirty flag is still cleared either way.
                    If DialogResult <> System.Windows.Forms.DialogResult.Cancel Then
                        Me.EntityBindingSource.Current.Update()
                    End If
                End If

                Me.isDirty(Me.EntityBindingSource.Current) = False

                Return True
            Else

                MessageBox.Show("Could not save changes at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            End If

        Catch ex As OutOfMemoryException

            ' Out-of-memory failures get a hint about large notes or memo fields instead of being
            ' logged.
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception

            Dim sMessage As String = ex.Message

            ' The inner message is appended because wrapped framework errors often carry the real
            ' cause there.
            If Not ex.InnerException Is Nothing Then
                sMessage = sMessage & vbCr & vbCr & "INNER: " & ex.InnerException.Message
            End If

            MessageBox.Show(sMessage, "Error Saving record", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            LogError.Write(ex, "SaveChanges")

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Bind Form Controls to ErrorProvider.
    ''' </summary>
    Public Shared Sub BindErrorToControl(pBindingBase As BindingManagerBase, pErrorProvider As ErrorProvider, pstrDataSourcePropertyName As String, pstrErrorMessage As String)

        Try

            ' Every binding whose member matches gets the message. Passing an empty message clears
            ' the error on those controls, as ErrorProvider does.
            For Each oBinding As System.Windows.Forms.Binding In pBindingBase.Bindings

                If oBinding.BindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(oBinding.Control, pstrErrorMessage)
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try
    End Sub

    Public Sub RefreshUI()

        ' Makes the bound controls re-read every property of the current item.
        Me.EntityBindingSource.ResetCurrentItem()

    End Sub

#End Region

#Region " Navigation Bar"

#Region "       Methods"

    Public Sub NavBarAdd()

        Try

            ' Both bars are looked up among the form's existing children; nothing new is created
            ' here.
            Me.usrLayoutDropdown = CType(Me.FindusrLayoutDropdown, usrLayoutDropdownImpact)

            Me.usrPanelNavBar = CType(Me.FindNavBar, usrPanelNavBarV2)

            ' When no navigation bar is found, the form is left unchanged.
            If Not Me.usrPanelNavBar Is Nothing Then

                Me.usrPanelNavBar.Dock = DockStyle.Top
                Me.usrPanelNavBar.Location = New System.Drawing.Point(0, 0)
                Me.usrPanelNavBar.Visible = True
                Me.usrPanelNavBar.Name = "PanelNavBar"
                Me.usrPanelNavBar.Size = New System.Drawing.Size(828, 35)
                Me.usrPanelNavBar.TabStop = False
                ' TabStop is off, and the high TabIndex keeps the bar last in tab order.
                Me.usrPanelNavBar.TabIndex = 99999

                Me.Controls.Add(Me.usrPanelNavBar)

                Me.usrPanelNavBar.Visible = True

            End If

        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarAdd")
        End Try

    End Sub

    Public Sub NavBarRemove()

        Try

        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarRemove")
        End Try

    End Sub

    ''' <summary>
    ''' Only direct children are searched, and the first control of either navigation bar type wins.
    ''' </summary>
    Private Function FindNavBar() As Control
        Try

            For Each ctr As Control In Me.Controls
                If TypeOf (ctr) Is usrPanelNavBarV2 Or TypeOf (ctr) Is usrPanelNavBar Then
                    Return ctr
                End If
            Next
            Return Nothing

        Catch ex As Exception
            ' The original exception is wrapped with the method name; NavBarAdd catches and logs
            ' it.
            Throw New ExceptionCustom.ACTCustomException("FindNavBar: " & ex.Message)
        End Try

    End Function

    Private Function FindusrLayoutDropdown() As Control
        Try

            For Each ctr As Control In Me.Controls
                If TypeOf (ctr) Is usrLayoutDropdownImpact Then
                    Return ctr
                End If
            Next
            Return Nothing

        Catch ex As Exception
            Throw New ExceptionCustom.ACTCustomException("FindusrLayoutDropdown: " & ex.Message)
        End Try

    End Function

    Private Sub OpenDesigner()

        Try

            ' The designer opens only if the record saved, so unsaved edits are not lost when the
            ' layout reloads.
            If SaveChanges() Then

                Me.NavBarRemove()

                ' The designer receives the current layout file, this form, the host table and
                ' entity names, the host application and framework, and the entity descriptor.
                Dim odesigner As New Gallanex.UI.Designer.DesignerShell(Me.CurrentLayoutFileName, _
                                                            Me, _
                                                            Me.HostTableName, _
                                                            Me.EntityName, _
                                                            CType(Me.HostApplication, Act.UI.ActApplication), _
                                                            Me.HostFramework, _
                                                            CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName), _
                                                            False, _
                                                            False)
                Try
                    ' Shown modally and owned by the host application's window.
                    odesigner.ShowDialog(CType(Me.HostApplication, System.Windows.Forms.Form))
                Catch asmLoad As System.IO.FileLoadException

                    If asmLoad.Message.StartsWith("Could not load file or assembly") Then

                        'You may need to copy system.drawing.dll into Windows\Microsoft.NET\Framework\<version #>\ in order for the designer to run.
                        Dim sMicrosoftPath As String = "C:\Windows\Microsoft.NET\Framework\" & asmLoad.GetType.Assembly.ImageRuntimeVersion & "\" & asmLoad.FileName.Split(","c)(0).Trim & ".dll"
                        ' The simple assembly name is the text before the first comma of FileName.
                        ' For example, "System.Drawing, Version=..." gives "System.Drawing.dll" in
                        ' the Plugins folder.
                        Dim sPlugInPath As String = Application.StartupPath & "\Plugins\" & asmLoad.FileName.Split(","c)(0).Trim & ".dll"

                        ' The copy is offered only when the file exists in the framework folder
                        ' and is not yet in Plugins, so an existing plug-in copy is never
                        ' overwritten.
                        If System.IO.File.Exists(sMicrosoftPath) Then
                            If Not System.IO.File.Exists(sPlugInPath) Then
                                If MessageBox.Show("ERROR: Could not load file or assembly: " & asmLoad.FileName &
                                                    vbCr & "Microsoft framework files access was denied." & vbCr & vbCr &
                                                    "Do you want to correct this other plug-ins behavior?",
                                                    "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error,
                                                    MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then

                                    ' Copy throws if access is denied. The outer Catch then logs
                                    ' it, and the math-function and layout refresh is skipped.
                                    System.IO.File.Copy(sMicrosoftPath, sPlugInPath)

                                    If System.IO.File.Exists(sPlugInPath) Then
                                        MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & "Please restart ACT!.", _
                                                        "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                End If
                            End If
                        End If

                    Else
                        LogError.Write(asmLoad, asmLoad.Message)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "OpenDesigner")
                    ' Any other designer failure ends the method without reloading math functions
                    ' or the layout; the Finally still disposes the designer.
                    Exit Sub
                Finally
                    odesigner.Dispose()
                End Try

                'Refresh math functions after the designer closes
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)

                ' Runs after a normal close and also after a handled FileLoadException, applying
                ' the layout the designer may have changed.
                Me.LayoutChanged(Me.CurrentLayoutFileName)
            End If

        Catch ex As Exception
            LogError.Write(ex, "OpenDesigner")
        End Try

    End Sub

#End Region

#End Region

End Class
