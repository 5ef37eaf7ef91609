' Handles the data side of the product-line edit form, working on the OpportunityProduct that
' EntityBindingSource.Current points at. It classifies fields against the entity's math-function
' formulas. Numeric textboxes push their value into that product in cControl_Validated, which then
' writes all six pricing values back to the form controls. SaveChanges allows a save only when
' there is an attached record and the form validates, and OpenDesigner calls it before opening the
' layout designer and reloading the layout. The nav bar is found among the form's direct child
' controls and kept in usrPanelNavBar, where UpdateNavBar adjusts it.
#Region " Imports "

Imports System.Web.UI.WebControls
Imports System.Diagnostics
Imports Act.Framework
Imports Act.Framework.Base
Imports Act.Framework.Contacts
Imports Act.Framework.Communications
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Support
Imports Act.Framework.CustomEntities

Imports Act.Shared.Collections
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports Act.Framework.NumberSequences
Imports Gallanex.CustomControls.Controls.CalcFieldOperations
Imports Janus.Windows.UI.Dock
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.UI.Designer

#End Region
Partial Public Class frmEditProducts
    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex

#Region " Declarations "

#End Region

    ''' <summary>
    ''' Classifies sFieldName against this entity's math-function rows by plain substring search in
    ''' the upper-cased Formula and ResultField text. 1 means an active formula reads the field and
    ''' 0 means an active formula writes it. -9 and -8 mean the same for an inactive row found
    ''' before any other match, and -1 means no match or an error. bResult is not reset per row, so
    ''' an active row that matches nothing keeps the earlier result, and a later matching active row
    ''' overwrites it.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer

        Dim bResult As Integer

        Try
            ' Reloads the form-level dataset on every call, so the result follows the currently
            ' stored formulas.
            oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)

            Dim oRow As DataRow
            bResult = -1
            For Each oRow In oDSMathFunctions.Tables(0).Rows
                ' A DBNull Active value counts as inactive and falls to the Else branch.
                If oRow.Item("Active") IsNot DBNull.Value AndAlso oRow.Item("Active") = True Then

                    ' If neither the display name nor the alias finds a descriptor, only the
                    ' checks by field name apply.
                    Dim oEntityFieldDescriptor As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(sFieldName, EntityManagerOpportunityProduct)
                    If oEntityFieldDescriptor Is Nothing Then oEntityFieldDescriptor = Products.GetFieldDescriptorByAlias(sFieldName, EntityManagerOpportunityProduct)

                    ' Example: for sFieldName "Price" and Formula "[Item].Price * 2", the text
                    ' ".PRICE" is found and the result becomes 1. Because this is a substring
                    ' search, ".PRICELIST" would also match.
                    If oRow.Item("Formula").ToUpper.indexof("." & sFieldName.ToUpper.Trim) <> -1 Then
                        bResult = 1
                    ElseIf oRow.Item("Formula").ToUpper.indexof("[" & sFieldName.ToUpper.Trim & "]") <> -1 Then
                        bResult = 1
                    ElseIf oEntityFieldDescriptor IsNot Nothing AndAlso oRow.Item("Formula").ToUpper.indexof("." & CType(oEntityFieldDescriptor, MutableEntityFieldDescriptor).Alias.ToUpper.Trim) <> -1 Then
                        bResult = 1
                    ElseIf oRow.Item("Formula").ToUpper.indexof(".PRODUCT " & sFieldName.ToUpper.Trim) <> -1 Then
                        bResult = 1
                    ElseIf oEntityFieldDescriptor IsNot Nothing AndAlso (CType(oEntityFieldDescriptor, MutableEntityFieldDescriptor).Alias = "ITEM_CODE" Or sFieldName = "UNIT_PRICE" Or CType(oEntityFieldDescriptor, MutableEntityFieldDescriptor).Alias = "UNIT_COST") Then
                        If oRow.Item("Formula").ToUpper.indexof("." & CType(oEntityFieldDescriptor, MutableEntityFieldDescriptor).DisplayName.ToUpper.Trim) <> -1 Then
                            bResult = 1
                        End If
                    End If
                    ' ResultField checks run after the Formula checks, so a row that both reads
                    ' and writes the field yields 0. Only bracketed names count here, e.g.
                    ' "[PRICE]".
                    If oRow.Item("resultfield").toupper.indexof("[" & sFieldName.ToUpper.Trim & "]") <> -1 Then
                        bResult = 0
                    ElseIf oEntityFieldDescriptor IsNot Nothing AndAlso oRow.Item("resultfield").toupper.indexof("[" & CType(oEntityFieldDescriptor, MutableEntityFieldDescriptor).DisplayName.ToUpper.Trim & "]") <> -1 Then
                        bResult = 0
                    ElseIf oEntityFieldDescriptor IsNot Nothing AndAlso oRow.Item("resultfield").toupper.indexof("[" & CType(oEntityFieldDescriptor, MutableEntityFieldDescriptor).Alias.ToUpper.Trim & "]") <> -1 Then
                        bResult = 0
                    End If
                Else
                    ' Inactive rows set a value only while nothing has matched yet. Once -9 or -8
                    ' is set, later inactive rows are ignored, but later active rows can still
                    ' overwrite it.
                    If bResult = -1 Then
                        If oRow.Item("Formula").ToUpper.indexof("." & sFieldName.ToUpper.Trim) <> -1 Then
                            bResult = -9
                        End If
                        ' Unlike the active branch, this search is unbracketed. Because it is
                        ' checked second, it turns -9 into -8 when the same row both reads and
                        ' writes the field.
                        If oRow.Item("ResultField").ToUpper.indexof(sFieldName.ToUpper.Trim) <> -1 Then
                            bResult = -8
                        End If
                    End If
                End If
            Next
            Return bResult
        Catch ex As Exception
            LogError.Write(ex, "FieldCalculationType")
        End Try

        ' Reached only after a logged exception.
        Return -1

    End Function

#Region " Calculation Function "

    ''' <summary>
    ''' Validated handler for currency and decimal textboxes: copies the edited value into the
    ''' matching OpportunityProduct property, then refreshes the pricing controls from the product.
    ''' Any other sender leaves the field name empty and the value 0.
    ''' </summary>
    Public Sub cControl_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Dim sAcTField As String = ""
            Dim dValue As Decimal = 0

            If TypeOf sender Is TextBoxCurrencyGallanex Then
                sAcTField = CType(sender, TextBoxCurrencyGallanex).ACTField
                dValue = CType(sender, TextBoxCurrencyGallanex).Value
            ElseIf TypeOf sender Is TextBoxDecimalGallanex Then
                sAcTField = CType(sender, TextBoxDecimalGallanex).ACTField
                dValue = CType(sender, TextBoxDecimalGallanex).Value
            End If
            ' Upper-casing first lets the "PRODUCT " prefix be stripped and the name be compared
            ' with upper-cased constants; e.g. "Product Price" becomes "PRICE".
            sAcTField = sAcTField.ToUpper
            If sAcTField.StartsWith("PRODUCT ") Then
                sAcTField = sAcTField.Replace("PRODUCT ", "")
            End If

            ' *********************** UPDATE VALUES FROM CONTROL VALIDATE CONTROL TO ARRAY UPDATE DATASOURCE ***********************
            If sAcTField = "Quantity".ToUpper Or CType(EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.QUANTITY", True), MutableEntityFieldDescriptor).DisplayName.ToUpper = sAcTField.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).Quantity = dValue
            End If
            If sAcTField = "Price".ToUpper Or sAcTField = "UNIT_PRICE".ToUpper Or CType(EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITPRICE", True), MutableEntityFieldDescriptor).DisplayName.ToUpper = sAcTField.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).Price = dValue
            End If
            If sAcTField = "Cost".ToUpper Or sAcTField = "UNIT_COST".ToUpper Or CType(EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITCOST", True), MutableEntityFieldDescriptor).DisplayName.ToUpper = sAcTField.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).Cost = dValue
            End If
            If sAcTField = "Adjusted Price".ToUpper Or sAcTField = "Discount Price".ToUpper Or sAcTField = "DISCOUNT_PRICE".ToUpper Or CType(EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.DISCOUNTPRICE", True), MutableEntityFieldDescriptor).DisplayName.ToUpper = sAcTField.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).DiscountPrice = dValue
            End If
            If sAcTField = "Discount".ToUpper Or sAcTField = "UNIT_DISCOUNT".ToUpper Or CType(EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITDISCOUNT", True), MutableEntityFieldDescriptor).DisplayName.ToUpper = sAcTField.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).Discount = dValue
            End If
            ' Total is never written from a control; it is only read back from the product below.
            If sAcTField = "Total".ToUpper Or sAcTField = "Subtotal".ToUpper Or sAcTField = "EXTENDED_AMT".ToUpper Or CType(EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.EXTENDEDAMT", True), MutableEntityFieldDescriptor).DisplayName.ToUpper = sAcTField.ToUpper Then
                'Nothing 
            End If

            ' The product has already been updated at this point. A missing control only skips the
            ' refresh, and only the first missing one in this order is reported.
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
                ' Values are assigned through late binding on .value, so each control must expose
                ' that property at run time.
                CType(ctrQuantity, Object).value = CType(EntityBindingSource.Current, OpportunityProduct).Quantity
                CType(ctrPrice, Object).value = CType(EntityBindingSource.Current, OpportunityProduct).Price
                CType(ctrCost, Object).value = CType(EntityBindingSource.Current, OpportunityProduct).Cost
                CType(ctrAdjusted_Price, Object).value = CType(EntityBindingSource.Current, OpportunityProduct).DiscountPrice
                CType(ctrDiscount, Object).value = CType(EntityBindingSource.Current, OpportunityProduct).Discount
                CType(ctrTotal, Object).value = CType(EntityBindingSource.Current, OpportunityProduct).Total
            End If

        Catch ex As Exception
            LogError.Write(ex, "cControl_Validated")
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Public entry that forwards to the parameterless overload. If that call throws, the exception
    ''' is logged and the function returns its default value, False.
    ''' </summary>
    Public Function SaveChanges(ByVal Save As Boolean) As Boolean
        Try
            SaveChanges = SaveChanges()
        Catch ex As Exception
            LogError.Write(ex, "SaveChanges:Boolean")
        End Try

    End Function

    ''' <summary>
    ''' Saves the current item only when one exists, it is linked to at least one contact, company,
    ''' group or opportunity, and the form validates. Returns True after the item goes through
    ''' AddOrUpdateItem, and False on every other path, including after an exception.
    ''' </summary>
    Private Function SaveChanges() As Boolean

        Try
            If EntityBindingSource.Current Is Nothing Then
                Return False
            ElseIf EntityBindingSource.Current.GetContacts() Is Nothing And EntityBindingSource.Current.GetCompanies() Is Nothing And EntityBindingSource.Current.GetGroups() Is Nothing And EntityBindingSource.Current.GetOpportunities() Is Nothing Then
                System.Windows.Forms.MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Return False
            Else
                If Me.Validate Then

                    ' Only the form's direct child controls are passed to SaveValues.
                    For Each cControl As Control In Me.Controls
                        Me.SaveValues(cControl)
                    Next

                    If Preferences_Entity IsNot Nothing Then
                        ' The entity is written only when preferences are loaded and the dialog
                        ' was not cancelled. AddOrUpdateItem and the True result follow either
                        ' way.
                        If Me.DialogResult <> Windows.Forms.DialogResult.Cancel Then EntityBindingSource.Current.Update()
                    End If
                    Me.AddOrUpdateItem(EntityBindingSource.Current, False)
                    Return True
                Else
                    System.Windows.Forms.MessageBox.Show("Could not save changes at this time.", "Impact Suite", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    Return False
                End If

            End If


        Catch outOfMemoryEx As OutOfMemoryException
            ' Out-of-memory errors get a hint about large notes or memo content and are not
            ' logged.
            System.Windows.Forms.MessageBox.Show(outOfMemoryEx.Message & vbNewLine & vbNewLine & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        Catch ex As Exception
            Dim exMessage As String = ex.Message
            ' Only one level of inner exception is added to the shown message.
            If Not (ex.InnerException Is Nothing) Then
                exMessage &= vbNewLine & vbNewLine & "INNER: " & ex.InnerException.Message
            End If
            MessageBox.Show(exMessage, "Error Saving record", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            LogError.Write(ex, "SaveChanges")
        End Try

        Return False
    End Function

#Region " Errors Bind "
    ''' <summary>
    ''' Sets pstrErrorMessage on every control whose binding member equals
    ''' pstrDataSourcePropertyName exactly, e.g. all controls bound to "Price"; a control bound to a
    ''' path such as "Item.Price" is not matched. An empty message clears the error icon, as
    ''' ErrorProvider.SetError does.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, ByVal pErrorProvider As ErrorProvider, ByVal pstrDataSourcePropertyName As String, ByVal pstrErrorMessage As String)
        ' This sub will help us automate the process of assigning errors to controls.
        Dim oBinding As System.Windows.Forms.Binding

        Try

            For Each oBinding In pBindingBase.Bindings
                ' Is that property we're binding to the one we're looking for?
                If oBinding.BindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(oBinding.Control, pstrErrorMessage)
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try

    End Sub

    Public Sub RefreshUI()

        ' Makes the binding source raise a reset for the current item, so bound controls re-read
        ' values that were set on the entity outside the bindings.
        Me.EntityBindingSource.ResetCurrentItem()

    End Sub

#End Region

#Region " Add NavBar to Form "

    Public Sub NavBarAdd()
        Try
            ' CType to usrPanelNavBarV2 throws if FindNavBar returned the older usrPanelNavBar
            ' type. The catch logs that, and the field keeps its earlier value.
            usrPanelNavBar = CType(FindNavBar(), usrPanelNavBarV2)
            If usrPanelNavBar IsNot Nothing Then
                CType(usrPanelNavBar, usrPanelNavBarV2).Dock = DockStyle.[Top]
                CType(usrPanelNavBar, usrPanelNavBarV2).Location = New Point(0, 0)
                CType(usrPanelNavBar, usrPanelNavBarV2).Visible = True
                CType(usrPanelNavBar, usrPanelNavBarV2).Name = "PanelNavBar"
                ' With Dock set to Top the width follows the form, so only the height of 35 pixels
                ' lasts after layout.
                CType(usrPanelNavBar, usrPanelNavBarV2).Size = New System.Drawing.Size(828, 35)
                CType(usrPanelNavBar, usrPanelNavBarV2).TabStop = False
                ' TabStop False keeps it out of keyboard navigation, and the large TabIndex would
                ' place it last if that changed.
                CType(usrPanelNavBar, usrPanelNavBarV2).TabIndex = 99999
                Me.Controls.Add(usrPanelNavBar)
                CType(usrPanelNavBar, usrPanelNavBarV2).Visible = True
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

    Private Function FindNavBar() As Windows.Forms.Control
        Try
            ' Only direct children of the form are searched, and the first control of either nav
            ' bar type is returned.
            For Each oControl As Windows.Forms.Control In Me.Controls
                If TypeOf oControl Is usrPanelNavBarV2 Or TypeOf oControl Is usrPanelNavBar Then
                    Return oControl
                End If
            Next
        Catch ex As Exception
            ' Errors are rethrown wrapped, so callers such as NavBarAdd handle them in their own
            ' catch.
            Throw (New ACTCustomException("FindNavBar: " & ex.Message))
        End Try
        Return Nothing
    End Function

#End Region

#Region " Open Designer from NavBar "

    Private Sub OpenDesigner()
        Try
            ' If the save fails, the designer is not opened.
            If SaveChanges() = False Then Exit Sub

            NavBarRemove()

            ' The designer receives the current layout file, this form and the entity's custom
            ' descriptor. It is shown modally with the host application window as owner.
            Dim fDesigner As New DesignerShell(Me.CurrentLayoutFileName, Me, Me.EntityName, CType(Me.HostApplication, Act.UI.ActApplication), Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Me.EntityName), False, False)
            Try
                fDesigner.ShowDialog(CType(HostApplication, Global.System.Windows.Forms.Form))
            Catch ioFileLoadException As System.IO.FileLoadException
                If ioFileLoadException.Message.StartsWith("Could not load file or assembly") Then
                    ' The framework folder name comes from the runtime version of the assembly
                    ' that defines FileLoadException. The DLL name is the text before the first
                    ' comma of the failed assembly's display name; e.g. "Lib.A, Culture=neutral"
                    ' gives "Lib.A.dll".
                    Dim sMsFWFile As String = "C:\Windows\Microsoft.NET\Framework\" & ioFileLoadException.GetType.Assembly.ImageRuntimeVersion & "\" & ioFileLoadException.FileName.Split(","c)(0).Trim & ".dll"
                    Dim sPluginFile As String = Application.StartupPath & "\Plugins\" & ioFileLoadException.FileName.Split(","c)(0).Trim & ".dll"
                    ' The copy is offered only when the framework file exists and the Plugins
                    ' folder lacks it, and runs only if the user answers Yes. An error from
                    ' File.Copy escapes this Catch and is logged by the outer one.
                    If IO.File.Exists(sMsFWFile) Then
                        If Not IO.File.Exists(sPluginFile) Then
                            If System.Windows.Forms.MessageBox.Show("ERROR: Could not load file or assembly: " & ioFileLoadException.FileName & vbCr & "Microsoft framework files access was denied." & vbCr & vbCr & "Do you want to correct this other plug-ins behavior?", "Impact Suite", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                IO.File.Copy(sMsFWFile, sPluginFile)
                                If IO.File.Exists(sPluginFile) Then
                                    System.Windows.Forms.MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & "Please restart ACT!.", "Impact Suite", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk)
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Other load failures are only logged, and execution continues to the reload
                    ' below.
                    LogError.Write(ioFileLoadException, ioFileLoadException.Message)
                End If
            Catch ex As Exception
                LogError.Write(ex, "OpenDesigner")
                ' For any other exception the method returns without reloading, and the Finally
                ' still disposes the designer.
                Exit Sub
            Finally
                fDesigner.Dispose()
            End Try

            ' After the designer closes, refreshes the form-level math functions dataset and
            ' reapplies the current layout file.
            Me.oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)

            LayoutChanged(Me.CurrentLayoutFileName)

        Catch ex As Exception
            LogError.Write(ex, "OpenDesigner")
        End Try

    End Sub
#End Region

#Region " Update NavBar from Form Commands "

    ''' <summary>
    ''' Refreshes the nav bar from the binding source and the shared preference folder. The designer
    ''' menu is shown and enabled only for users allowed to modify the database.
    ''' </summary>
    Private Sub UpdateNavBar()
        Try
            If usrPanelNavBar Is Nothing Then Exit Sub
            If Preferences_Entity IsNot Nothing Then usrPanelNavBar.UpdateNavBar(EntityBindingSource, Preferences_Entity.PreferenceFolderShared, Me.CurrentLayoutFileName)

            Dim sMainCompany As String = String.Empty
            Dim sSubConstact As String = String.Empty

            If sMainCompany = String.Empty Or sSubConstact = String.Empty Then
                usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If

            If ACTData.CanUserModifyDatabase(HostFramework) Then
                usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If
        Catch ex As Exception
            LogError.Write(ex, "UpdateNavBar")
        End Try

    End Sub

#End Region

End Class
