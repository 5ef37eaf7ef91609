' Backs a product line-item edit form. It classifies a field against the entity's math-function
' formulas, copies edited numeric control values into the current opportunity product and then
' back into six calculation controls, and saves the bound entity after checking attachments and
' validation. It also places the navigation bar and runs the layout designer. Shared state is the
' bound current item, the ctr* calculation controls and oDSMathFunctions. That dataset is reloaded
' on every FieldCalculationType call and after the designer closes, so formula edits made in the
' designer take effect without reopening the form.
Imports System.IO
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Shared
Imports Act.UI
Imports Act.UI.Core.WinForms.WernerDesign
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.UI.Designer
Imports Gallanex.UI.Forms
Imports System.ComponentModel
Imports Gallanex.Common.Views
Imports System.Data
Imports Janus.Windows.GridEX
Imports Act.Framework.Webclient
Imports Gallanex.Common.Classes.CustomControls
Imports System.Web.UI.WebControls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils.Menu

''' <summary>
''' For Maintainability purposes; I am trying to make maintaining Impact across versions easier.
''' This form is partial and is spread over multiple files; usually seperated by similiar functionality
''' </summary>
Partial Public Class frmSubEntityItemEditGallanexProducts

    Inherits CustomControls.FormDataEntryGallanex

#Region "Math Functions"

    ''' <summary>
    ''' Returns 1 when the field is an input to an active formula, 0 when it is an active formula's
    ''' result, -9 or -8 when only inactive rows mention it, and -1 when nothing matches or any
    ''' exception occurs. Rows are read in order and iReturn is never reset, so a later active row
    ''' overrides earlier findings. An active row that does not match leaves the earlier value in
    ''' place.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer

        Try
            ' Reloaded on each call, so every classification reflects the stored formulas at that
            ' moment rather than a cached copy.
            oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)

            Dim iReturn As Integer = -1
            Dim oRow As DataRow

            For Each oRow In oDSMathFunctions.Tables(0).Rows

                If oRow.Item("Active") = True Then
                    ' Looks up by display name first and falls back to alias, so a caller may pass
                    ' either form of the name.
                    Dim oFieldDescriptor As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(sFieldName, EntityManagerOpportunityProduct)

                    If oFieldDescriptor Is Nothing Then oFieldDescriptor = Products.GetFieldDescriptorByAlias(sFieldName, EntityManagerOpportunityProduct)

                    'determine if this is used in the formula; then it should be 1 
                    If oRow.Item("Formula").ToUpper.indexof("." & sFieldName.ToUpper.Trim) <> -1 Then
                        iReturn = 1
                    ElseIf oRow.Item("Formula").ToUpper.indexof("[" & sFieldName.ToUpper.Trim & "]") <> -1 Then
                        iReturn = 1
                    ElseIf oFieldDescriptor IsNot Nothing AndAlso oRow.Item("Formula").ToUpper.indexof("." & oFieldDescriptor.Alias.ToUpper.Trim) <> -1 Then
                        iReturn = 1
                    ElseIf oRow.Item("Formula").ToUpper.indexof(".PRODUCT " & sFieldName.ToUpper.Trim) <> -1 Then
                        iReturn = 1
                    Else
                        ' Only for these three fields are formulas also searched for
                        ' ".DisplayName". The UNIT_PRICE test compares the raw argument, while the
                        ' other two compare the descriptor alias.
                        If oFieldDescriptor IsNot Nothing AndAlso (oFieldDescriptor.Alias = "ITEM_CODE" Or sFieldName = "UNIT_PRICE" Or oFieldDescriptor.Alias = "UNIT_COST") Then
                            If oRow.Item("Formula").ToUpper.indexof("." & oFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                iReturn = 1
                            End If
                        End If
                    End If

                    'determine if its a result field or not
                    If oRow.Item("resultfield").toupper.indexof("[" & sFieldName.ToUpper.Trim & "]") <> -1 Then
                        iReturn = 0
                    ElseIf oFieldDescriptor IsNot Nothing AndAlso oRow.Item("resultfield").toupper.indexof("[" & oFieldDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then
                        iReturn = 0
                    ElseIf oFieldDescriptor IsNot Nothing AndAlso oRow.Item("resultfield").toupper.indexof("[" & oFieldDescriptor.Alias.ToUpper.Trim & "]") <> -1 Then
                        iReturn = 0
                    End If
                Else
                    ' Inactive rows only count while nothing has matched yet. Once -9 or -8 is
                    ' set, later inactive rows cannot change it, but later active rows still can.
                    If iReturn = -1 Then
                        'if it was used as an input or output then it should recalc
                        If oRow.Item("Formula").ToUpper.indexof("." & sFieldName.ToUpper.Trim) <> -1 Then
                            iReturn = -9
                        End If

                        ' Unlike the active-row test, this matches the bare name without brackets,
                        ' and it runs after the formula check, so -8 wins over -9 on the same row.
                        If oRow.Item("ResultField").ToUpper.indexof(sFieldName.ToUpper.Trim) <> -1 Then
                            iReturn = -8
                        End If
                    End If
                End If

            Next

            Return iReturn
        Catch
            Return -1
        End Try

    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Pushes the value of the validated control into the matching property of the current
    ''' OpportunityProduct. It then writes all six calculation properties back to their controls, so
    ''' any value the entity derives from the edit is shown.
    ''' </summary>
    Public Sub cControl_Validated(sender As Object, e As EventArgs)
        Try
            Dim sACTField As String = ""
            ' Nothing for a Decimal is 0, so a sender of another type yields an empty field name
            ' and a value of 0.
            Dim dValue As Decimal = Nothing

            If TypeOf sender Is CustomControls.TextBoxCurrencyGallanex Then
                sACTField = DirectCast(sender, CustomControls.TextBoxCurrencyGallanex).ACTField
                dValue = DirectCast(sender, CustomControls.TextBoxCurrencyGallanex).Value
            ElseIf TypeOf sender Is CustomControls.TextBoxCurrencyGallanex Then
                sACTField = DirectCast(sender, CustomControls.TextBoxCurrencyGallanex).ACTField
                dValue = DirectCast(sender, CustomControls.TextBoxCurrencyGallanex).Value
            ElseIf TypeOf sender Is CustomControls.TextBoxDecimalGallanex Then
                sACTField = DirectCast(sender, CustomControls.TextBoxDecimalGallanex).ACTField
                dValue = DirectCast(sender, CustomControls.TextBoxDecimalGallanex).Value
            End If

            sACTField = sACTField.ToUpper
            ' Field names may carry a "PRODUCT " prefix. For example, "Product Quantity" becomes
            ' "QUANTITY" before the comparisons.
            If sACTField.StartsWith("PRODUCT ") = True Then
                sACTField = sACTField.Replace("PRODUCT ", "")
            End If

            ' Each property test is a separate If, so a name matching several tests sets several
            ' properties. Because Or does not short-circuit, every descriptor lookup runs even
            ' when a literal matches. A lookup returning Nothing throws, and the catch below logs
            ' it without refreshing any control.
            If sACTField = "Quantity".ToUpper Or EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.QUANTITY", True).DisplayName.ToUpper = sACTField.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).Quantity = dValue
            End If

            If sACTField = "Price".ToUpper Or sACTField = "UNIT_PRICE".ToUpper Or EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITPRICE", True).DisplayName.ToUpper = sACTField.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).Price = dValue
            End If

            If sACTField = "Cost".ToUpper Or sACTField = "UNIT_COST".ToUpper Or EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITCOST", True).DisplayName.ToUpper = sACTField.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).Cost = dValue
            End If

            If sACTField = "Adjusted Price".ToUpper Or sACTField = "Discount Price".ToUpper Or sACTField = "DISCOUNT_PRICE".ToUpper _
                Or EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.DISCOUNTPRICE", True).DisplayName.ToUpper = sACTField.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).DiscountPrice = dValue
            End If

            If sACTField = "Discount".ToUpper Or sACTField = "UNIT_DISCOUNT".ToUpper Or EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITDISCOUNT", True).DisplayName.ToUpper = sACTField.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).Discount = dValue
            End If

            If sACTField = "Total".ToUpper Or sACTField = "Subtotal".ToUpper Or sACTField = "EXTENDED_AMT".ToUpper _
                Or EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.EXTENDEDAMT", True).DisplayName.ToUpper = sACTField.ToUpper Then

            End If

            ' The first missing control, checked in this order, stops the refresh with a message.
            ' No control is updated unless all six exist.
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
                'ctrQuantity; ctrPrice; ctrCost; ctrAdjusted_Price; ctrDiscount; ctrTotal
                'OpportunityProduct
                CObj(ctrQuantity).value = CType(EntityBindingSource.Current, OpportunityProduct).Quantity
                ' The values are assigned late-bound through CObj, so each control only needs a
                ' settable value member at run time.
                CObj(ctrPrice).value = CType(EntityBindingSource.Current, OpportunityProduct).Price
                CObj(ctrCost).value = CType(EntityBindingSource.Current, OpportunityProduct).Cost
                CObj(ctrAdjusted_Price).value = CType(EntityBindingSource.Current, OpportunityProduct).DiscountPrice
                CObj(ctrDiscount).value = CType(EntityBindingSource.Current, OpportunityProduct).Discount
                CObj(ctrTotal).value = CType(EntityBindingSource.Current, OpportunityProduct).Total

            End If

        Catch Ex As Exception
            ' Errors are logged only. The user sees nothing, and the property assignments already
            ' made stay on the entity.
            Gallanex.Common.Utilities.LogError.Write(Ex, "cControl_Validated")
        End Try

    End Sub

    ''' <summary>
    ''' Saves the form
    ''' </summary>
    Public Overloads Function SaveChanges(Save As Boolean) As Boolean

        Try
            ' Delegates to the private overload. If an exception escapes, the function ends
            ' without Return and yields False, the Boolean default.
            Return SaveChanges()

        Catch Ex As Exception
            Gallanex.Common.Utilities.LogError.Write(Ex, "SaveChanges:Boolean")
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when a current item exists, has at least one attachment, and the form
    ''' validates. Every failure path shows a message and returns False.
    ''' </summary>
    Private Overloads Function SaveChanges() As Boolean
        Try

            ' Ensure we got data to save
            If EntityBindingSource.Current Is Nothing Then
                Return False
            End If

            'Assign all properties to CustomEntity
            If Not EntityBindingSource.Current.GetContacts Is Nothing Then
            ElseIf Not EntityBindingSource.Current.GetCompanies Is Nothing Then
            ElseIf Not EntityBindingSource.Current.GetGroups Is Nothing Then
            ElseIf Not EntityBindingSource.Current.GetOpportunities Is Nothing Then
            Else
                MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Ensure no errors
            If Me.Validate Then
                Dim Ctrl As Control
                ' Walks only the form's direct children. Any nested controls are reached only if
                ' SaveValues descends into them itself.
                For Each Ctrl In Me.Controls
                    SaveValues(Ctrl)
                Next

                'added for saving custom entities when inserted thru maintain entities
                If Not Preferences_Entity Is Nothing Then
                    ' The entity is written only for forms with Preferences_Entity set, and not
                    ' when the dialog is being cancelled. Otherwise the values stay on the bound
                    ' item for the caller to persist.
                    If Me.DialogResult <> DialogResult.Cancel Then
                        EntityBindingSource.Current.Update()
                    End If

                End If

                Me(EntityBindingSource.Current) = False

                Return True
            Else
                MessageBox.Show("Could not save changes at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch Oex As OutOfMemoryException
            ' Out-of-memory failures get a hint about oversized notes or memo content and are not
            ' logged, unlike other errors.
            MessageBox.Show(Oex.Message & vbCrLf & vbCrLf & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch Ex As Exception
            Dim sMsg As String = Ex.Message
            If Ex.InnerException IsNot Nothing Then
                ' Appends the inner exception text, since the outer message from the data layer
                ' may not say which value failed.
                sMsg &= vbCrLf & vbCrLf & "INNER: " & Ex.InnerException.Message
            End If

            MessageBox.Show(sMsg, "Error Saving record", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Gallanex.Common.Utilities.LogError.Write(Ex, "SaveChanges")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Sets the message on every control whose binding member equals the property name, so several
    ''' controls can show the same error. If nothing matches, nothing happens.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, _
                                 ByVal pErrorProvider As System.Windows.Forms.ErrorProvider, _
                                 ByVal pstrDataSourcePropertyName As String, _
                                 ByVal pstrErrorMessage As String)
        Try
            Dim cntBinding As Binding
            For Each cntBinding In pBindingBase.Bindings
                If cntBinding.BindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(cntBinding.Control, pstrErrorMessage)
                End If
            Next 'each binding
        Catch Ex As Exception
            Gallanex.Common.Utilities.LogError.Write(Ex, "BindErrorToControl")
        End Try
    End Sub

    Public Sub RefreshUI()
        ' Re-raises the change notification for the current item, so bound controls re-read values
        ' changed in code, such as those set by cControl_Validated.
        EntityBindingSource.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Nav Bar Functions
    ''' </summary>
    Public Sub NavBarAdd()

        Try
            ' Both panels must already be direct children of the form. When none is found these
            ' fields become Nothing and no panel is shown.
            Me.usrLayoutDropdown = FindusrLayoutDropdown()
            Me.usrPanelNavBar = FindNavBar()

            If usrPanelNavBar Is Nothing Then
            Else
                usrPanelNavBar.Dock = System.Windows.Forms.DockStyle.Top
                usrPanelNavBar.Location = New System.Drawing.Point(0, 0)
                usrPanelNavBar.Visible = True
                usrPanelNavBar.Name = "PanelNavBar"
                ' Docking to the top stretches the width, so only the 35-pixel height matters
                ' here.
                usrPanelNavBar.Size = New System.Drawing.Size(828, 35)
                usrPanelNavBar.TabStop = False
                ' A tab index past any realistic count keeps the panel last in tab order, and
                ' TabStop False keeps focus off it.
                usrPanelNavBar.TabIndex = 99999
                Me.Controls.Add(Me.usrPanelNavBar)
                Me.usrPanelNavBar.Visible = True

            End If

        Catch Ex As Exception
            Gallanex.Common.Utilities.LogError.Write(Ex, "frmSubEntityItemEditGallanex:NavBarAdd")
        End Try

    End Sub

    Public Sub NavBarRemove()

        Try

        Catch Ex As Exception
            Gallanex.Common.Utilities.LogError.Write(Ex, "frmSubEntityItemEditGallanex:NavBarRemove")
        End Try

    End Sub

    Private Function FindNavBar() As Control

        Try
            Dim Ctrl As Control

            ' Returns the first direct child of either nav bar type, or Nothing. Any exception is
            ' rethrown as ACTCustomException carrying only the message text.
            For Each Ctrl In Controls
                If TypeOf Ctrl Is usrPanelNavBarV2 Or TypeOf Ctrl Is usrPanelNavBar Then
                    Return Ctrl
                End If
            Next

        Catch Ex As Exception
            Throw New ACTCustomException("FindNavBar: " & Ex.Message)
        End Try

        Return Nothing
    End Function

    Private Function FindusrLayoutDropdown() As Control

        Try
            Dim Ctrl As Control

            ' Searches only direct children. A dropdown nested in a container is not found, and
            ' the function returns Nothing.
            For Each Ctrl In Controls
                If TypeOf Ctrl Is usrLayoutDropdownImpact Then
                    Return Ctrl
                End If
            Next

        Catch Ex As Exception
            Throw New ACTCustomException("FindusrLayoutDropdown: " & Ex.Message)
        End Try

        Return Nothing
    End Function

    Private Sub OpenDesigner()
        Try
            ' The designer opens only after a successful save, so unsaved edits cannot be lost
            ' when the layout reloads.
            If SaveChanges() Then

                NavBarRemove()

                Dim frmDesigner As New DesignerShell(CurrentLayoutFileName, Me, HostTableName, EntityName, _
                    HostApplication, Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), False, False)

                Try
                    frmDesigner.ShowDialog(HostApplication)

                Catch Fex As IO.FileLoadException
                    ' The 31 characters are the length of the compared phrase. A shorter message
                    ' makes Substring throw inside this Catch; Finally still disposes the
                    ' designer, but the outer handler logs the error and skips the reload below.
                    If Fex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                        ' Builds the path of the framework copy of the failing assembly from the
                        ' runtime version string and the assembly's simple name. The copy target
                        ' is the Plugins folder under the startup path.
                        Dim sOriginalFile As String = "C:\Windows\Microsoft.NET\Framework\" & Fex.GetType.Assembly.ImageRuntimeVersion & "\" & _
                            New System.Reflection.AssemblyName(Fex.FileName).Name & ".dll"
                        Dim sCopyTarget As String = Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(Fex.FileName).Name & ".dll"
                        ' The copy is offered only when the framework file exists and the Plugins
                        ' copy does not, so repeated failures do not overwrite an earlier copy.
                        If IO.File.Exists(sOriginalFile) Then
                            If Not IO.File.Exists(sCopyTarget) Then
                                If MessageBox.Show("ERROR: Could not load file or assembly: " & Fex.FileName & vbCrLf & _
                                    "Microsoft framework files access was denied." & vbCrLf & vbCrLf & _
                                    "Do you want to correct this other plug-ins behavior?", _
                                    "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                    IO.File.Copy(sOriginalFile, sCopyTarget)
                                    If IO.File.Exists(sCopyTarget) Then
                                        MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCrLf & vbCrLf & _
                                            "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                End If
                            End If
                        End If
                    Else
                        LogError.Write(Fex, Fex.Message)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "OpenDesigner:ShowDialog")
                Finally
                    ' Finally disposes the designer whether it closed normally or failed.
                    frmDesigner.Dispose()
                End Try


                ' Reloads formulas and the layout even if the designer failed, since the designer
                ' may have saved changes to either before the error.
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)

                LayoutChanged(CurrentLayoutFileName)

            End If

        Catch Ex As Exception
            Gallanex.Common.Utilities.LogError.Write(Ex, "OpenDesigner")
        End Try

    End Sub

#End Region

End Class
