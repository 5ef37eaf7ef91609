' Supports a product-line edit form whose numeric fields feed spreadsheet-style math functions.
' FieldCalculationType classifies a field against the entity's math-function rows.
' cControl_Validated writes an edited value into the current OpportunityProduct, then copies all
' six pricing values back into their controls. SaveChanges gates persistence on an attachment
' check and form validation, and OpenDesigner relies on it before opening the layout designer. The
' methods share EntityBindingSource.Current, the cached oDSMathFunctions data set and the
' usrPanelNavBar reference that NavBarAdd sets and UpdateNavBar reads.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports Microsoft.VisualBasic
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Persists
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Shared.Data
Imports Act.Shared
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

Partial Public Class frmSubEntityItemEditGallanexProducts
    Inherits FormDataEntryGallanex

#Region "  Methods  "

    ''' <summary>
    ''' Reloads oDSMathFunctions on every call, overwriting the shared cache, then scans every
    ''' function row. Matching uses IndexOf substrings on upper-cased text, so "." &amp; name also
    ''' hits longer names that start with it. Example: for "Total" with an active row whose
    ''' ResultField is "[TOTAL]", the result is 0 even if that row's Formula also mentions ".TOTAL".
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer

        '*** Determine how the field is used
        'Return -1 if nothing was found. *** should consider this a true is it is being calculated or -8
        'Return 0 if field is being Calculated has a Calculation
        'Return 1 if field is being Calculated - STOP - Special Cases

        ' Now Find the name we are looking for...

        Try

            '*** Get the math functions
            oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)

            Dim oRowFunction As DataRow

            ' The flag is never reset between rows. An active row with no match keeps the earlier
            ' value, so the last matching active row decides.
            Dim iFoundFlag As Integer = -1

            For Each oRowFunction In oDSMathFunctions.Tables(0).Rows

                ' Active rows first test whether the field is an input to the Formula (1), then
                ' test the ResultField, which overrides to 0 within the same row.
                If oRowFunction("Active") = True Then

                    ' Looks the field up by display name first and falls back to its alias. A
                    ' Nothing descriptor just skips the alias and display-name tests.
                    Dim oFieldDesc As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(sFieldName, EntityManagerOpportunityProduct)
                    If oFieldDesc Is Nothing Then
                        oFieldDesc = Products.GetFieldDescriptorByAlias(sFieldName, EntityManagerOpportunityProduct)
                    End If

                    ' ReSharper disable once PossibleNullReferenceException
                    If oRowFunction("Formula").ToUpper.indexof("." & sFieldName.ToUpper.Trim) <> -1 Then
                        iFoundFlag = 1
                    ElseIf oRowFunction("Formula").ToUpper.indexof("[" & sFieldName.ToUpper.Trim & "]") <> -1 Then
                        iFoundFlag = 1
                    ElseIf oFieldDesc IsNot Nothing AndAlso oRowFunction("Formula").ToUpper.indexof("." & oFieldDesc.Alias.ToUpper.Trim) <> -1 Then
                        iFoundFlag = 1
                    ElseIf oRowFunction("Formula").ToUpper.indexof(".PRODUCT " & sFieldName.ToUpper.Trim) <> -1 Then
                        iFoundFlag = 1
                    Else
                        ' For these three fields the formula may reference the descriptor's
                        ' display name instead of the raw field name.
                        If oFieldDesc IsNot Nothing AndAlso (oFieldDesc.Alias = "ITEM_CODE" Or sFieldName = "UNIT_PRICE" Or oFieldDesc.Alias = "UNIT_COST") Then
                            If oRowFunction("Formula").ToUpper.indexof("." & oFieldDesc.DisplayName.ToUpper.Trim) <> -1 Then
                                iFoundFlag = 1
                            End If
                        End If
                    End If

                    ' ResultField matches need square brackets, e.g. "[QUANTITY]", tried against
                    ' the raw name, the display name and the alias.
                    If oRowFunction("resultfield").toupper.indexof("[" & sFieldName.ToUpper.Trim & "]") <> -1 Then
                        iFoundFlag = 0
                    ElseIf oFieldDesc IsNot Nothing AndAlso oRowFunction("resultfield").toupper.indexof("[" & oFieldDesc.DisplayName.ToUpper.Trim & "]") <> -1 Then
                        iFoundFlag = 0
                    ElseIf oFieldDesc IsNot Nothing AndAlso oRowFunction("resultfield").toupper.indexof("[" & oFieldDesc.Alias.ToUpper.Trim & "]") <> -1 Then
                        iFoundFlag = 0
                    End If

                Else

                    ' Inactive rows only count while nothing has been found yet. A formula
                    ' reference gives -9, and a ResultField containing the name (no brackets
                    ' needed) then gives -8.
                    If iFoundFlag = -1 Then

                        ' ReSharper disable once PossibleNullReferenceException
                        If oRowFunction("Formula").ToUpper.indexof("." & sFieldName.ToUpper.Trim) <> -1 Then
                            iFoundFlag = -9
                        End If

                        If oRowFunction("ResultField").ToUpper.indexof(sFieldName.ToUpper.Trim) <> -1 Then
                            iFoundFlag = -8
                        End If

                    End If

                End If

            Next

            Return iFoundFlag

        Catch

            ' Any exception, such as a non-string or DBNull Formula cell, reports "not found".
            Return -1

        End Try

    End Function

    ''' <summary>
    ''' Handler for the numeric text boxes. A sender of another type leaves the value at 0.
    ''' </summary>
    Public Sub cControl_Validated(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Dim sFieldName As String = ""
            Dim dFieldValue As Decimal = 0

            If TypeOf sender Is TextBoxCurrencyGallanex Then
                sFieldName = CType(sender, TextBoxCurrencyGallanex).ACTField
                dFieldValue = CType(sender, TextBoxCurrencyGallanex).Value
            ElseIf TypeOf sender Is TextBoxCurrencyGallanex Then
                sFieldName = CType(sender, TextBoxCurrencyGallanex).ACTField
                dFieldValue = CType(sender, TextBoxCurrencyGallanex).Value
            ElseIf TypeOf sender Is TextBoxDecimalGallanex Then
                sFieldName = CType(sender, TextBoxDecimalGallanex).ACTField
                dFieldValue = CType(sender, TextBoxDecimalGallanex).Value
            End If

            sFieldName = sFieldName.ToUpper

            ' Lets a name such as "PRODUCT PRICE" be compared as "PRICE".
            If sFieldName.StartsWith("PRODUCT ") Then
                sFieldName = sFieldName.Replace("PRODUCT ", "")
            End If

            ' Each block is a separate If and uses non-short-circuit Or, so every descriptor
            ' lookup runs on every call. If any lookup throws, the exception is logged and the
            ' refresh below is skipped.
            If sFieldName = "Quantity".ToUpper Or EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.QUANTITY", True).DisplayName.ToUpper = sFieldName.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).Quantity = dFieldValue
            End If

            If sFieldName = "Price".ToUpper Or sFieldName = "UNIT_PRICE".ToUpper Or EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITPRICE", True).DisplayName.ToUpper = sFieldName.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).Price = dFieldValue
            End If

            If sFieldName = "Cost".ToUpper Or sFieldName = "UNIT_COST".ToUpper Or EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITCOST", True).DisplayName.ToUpper = sFieldName.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).Cost = dFieldValue
            End If

            If sFieldName = "Adjusted Price".ToUpper Or sFieldName = "Discount Price".ToUpper Or sFieldName = "DISCOUNT_PRICE".ToUpper Or EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.DISCOUNTPRICE", True).DisplayName.ToUpper = sFieldName.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).DiscountPrice = dFieldValue
            End If

            If sFieldName = "Discount".ToUpper Or sFieldName = "UNIT_DISCOUNT".ToUpper Or EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.UNITDISCOUNT", True).DisplayName.ToUpper = sFieldName.ToUpper Then
                CType(EntityBindingSource.Current, OpportunityProduct).Discount = dFieldValue
            End If

            If sFieldName = "Total".ToUpper Or sFieldName = "Subtotal".ToUpper Or sFieldName = "EXTENDED_AMT".ToUpper Or EntityManagerOpportunityProduct.GetCustomEntityFieldDescriptor("TBL_PRODUCTSERVICE.EXTENDEDAMT", True).DisplayName.ToUpper = sFieldName.ToUpper Then

            End If

            ' Stops at the first missing pricing control and shows an error; no control is
            ' refreshed in that case.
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
                ' Late-bound writes of the entity's values back to the controls, so derived values
                ' such as Total show the entity's result. Total is read here but never written
                ' from a control.
                CObj(ctrQuantity).value = CType(EntityBindingSource.Current, OpportunityProduct).Quantity
                CObj(ctrPrice).value = CType(EntityBindingSource.Current, OpportunityProduct).Price
                CObj(ctrCost).value = CType(EntityBindingSource.Current, OpportunityProduct).Cost
                CObj(ctrAdjusted_Price).value = CType(EntityBindingSource.Current, OpportunityProduct).DiscountPrice
                CObj(ctrDiscount).value = CType(EntityBindingSource.Current, OpportunityProduct).Discount
                CObj(ctrTotal).value = CType(EntityBindingSource.Current, OpportunityProduct).Total
            End If

        Catch ex As Exception

            ' Errors are logged only; the user sees nothing.
            LogError.Write(ex, "cControl_Validated")

        End Try

    End Sub

    ''' <summary>
    ''' Public entry that delegates to the parameterless overload. If that call throws, the error is
    ''' logged and the function returns the default False.
    ''' </summary>
    Public Function SaveChanges(ByVal Save As Boolean) As Boolean

        Try

            Return SaveChanges()

        Catch ex As Exception

            LogError.Write(ex, "SaveChanges:Boolean")

        End Try

    End Function

    ''' <summary>
    ''' Returns True only after the values are written to the current entity. Callers such as
    ''' OpenDesigner continue only on True.
    ''' </summary>
    Private Function SaveChanges() As Boolean

        Try

            If EntityBindingSource.Current Is Nothing Then Return False

            ' And does not short-circuit, so all four attachment lookups run. The save is refused
            ' only when every one returns Nothing.
            If EntityBindingSource.Current.GetContacts(Nothing) Is Nothing And EntityBindingSource.Current.GetCompanies(Nothing) Is Nothing And
                        EntityBindingSource.Current.GetGroups(Nothing) Is Nothing And EntityBindingSource.Current.GetOpportunities(Nothing) Is Nothing Then

                MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            End If

            ' Form.Validate runs the validation of the active control before any values are
            ' copied.
            If Validate() Then

                ' Only the form's top-level controls are passed to SaveValues.
                For Each oControl As Control In Me.Controls
                    SaveValues(oControl)
                Next

                ' The entity is persisted only when preferences are loaded and the dialog is not
                ' being cancelled. The values have already been copied in either case.
                If Not Preferences_Entity Is Nothing Then
                    If Not Me.DialogResult = DialogResult.Cancel Then EntityBindingSource.Current.Update()
                End If

                ' Sets the form's default indexed property for the saved entity to False.
                Me(EntityBindingSource.Current) = False

                Return True

            Else

                MessageBox.Show("Could not save changes at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            End If

        Catch exOut As OutOfMemoryException

            ' Memory failures get a hint about oversized notes or memo content instead of being
            ' logged.
            MessageBox.Show(exOut.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception

            ' ReSharper disable once LocalVariableHidesMember
            Dim Message As String = ex.Message

            ' Appends the inner exception's message, because wrapped errors often carry the useful
            ' detail there.
            If ex.InnerException IsNot Nothing Then
                Message = Message & vbCr & vbCr & "INNER: " & ex.InnerException.Message
            End If

            MessageBox.Show(Message, "Error Saving record", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            LogError.Write(ex, "SaveChanges")

        End Try

        ' Reached only after either catch, so every failure path returns False.
        Return False

    End Function

    ''' <summary>
    ''' Sets the message on every control bound to the named data member of the given binding
    ''' manager. The name comparison is exact and case-sensitive.
    ''' </summary>
    Public Shared Sub BindErrorToControl(pBindingBase As BindingManagerBase, pErrorProvider As ErrorProvider, pstrDataSourcePropertyName As String, pstrErrorMessage As String)

        Try
            ' We get the enumerator of bindings of the control.
            For Each Binding As Binding In pBindingBase.Bindings

                ' Is this the binding for which we want to set or clear the error?
                If Binding.BindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then

                    pErrorProvider.SetError(Binding.Control, pstrErrorMessage)

                End If

            Next

        Catch ex As Exception

            LogError.Write(ex, "BindErrorToControl")

        End Try

    End Sub

    Public Sub RefreshUI()

        ' Raises an item-changed notification so bound controls re-read the current entity.
        EntityBindingSource.ResetCurrentItem()

    End Sub

    ''' <summary>
    ''' Reuses a nav bar already among the form's controls rather than creating one. It is docked to
    ''' the top at a fixed 828×35.
    ''' </summary>
    Public Sub NavBarAdd()

        Try

            usrPanelNavBar = FindNavBar()

            If usrPanelNavBar IsNot Nothing Then

                usrPanelNavBar.Dock = DockStyle.Top
                usrPanelNavBar.Location = New Point(0, 0)
                usrPanelNavBar.Visible = True
                usrPanelNavBar.Name = "PanelNavBar"
                usrPanelNavBar.Size = New Size(828, 35)
                usrPanelNavBar.TabStop = False
                ' The large tab index places the bar after every other control in tab order.
                usrPanelNavBar.TabIndex = 99999

                Controls.Add(usrPanelNavBar)
                usrPanelNavBar.Visible = True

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
    ''' Returns the first top-level control of either nav bar type, or Nothing. Failures are
    ''' rethrown as ACTCustomException with only the message kept, and NavBarAdd logs them.
    ''' </summary>
    Private Function FindNavBar() As Control

        Try

            For Each oControl As Control In Me.Controls

                If TypeOf oControl Is usrPanelNavBarV2 Or TypeOf oControl Is usrPanelNavBar Then
                    Return oControl
                End If

            Next

        Catch ex As Exception

            Throw New ACTCustomException("FindNavBar: " & ex.Message)

        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' The designer opens only after a successful save, so unsaved edits are not lost when the
    ''' layout reloads.
    ''' </summary>
    Private Sub OpenDesigner()

        Try

            If SaveChanges() Then

                NavBarRemove()

                ' Receives the current layout file, this form, the host objects and the entity
                ' descriptor.
                Dim designer As New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, Me, EntityName, HostApplication, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), False, False)

                Try

                    designer.ShowDialog(CType(HostApplication, Form))

                Catch pError As FileLoadException

                    ' Only "could not load" load failures trigger the repair offer; other
                    ' FileLoadExceptions are just logged.
                    If pError.Message.Substring(0, 31) = "Could not load file or assembly" Then

                        Dim strAssemblyName As String = New AssemblyName(pError.FileName).Name
                        ' The source is the runtime's framework directory, taken from the image
                        ' runtime version of the assembly that defines the exception. The target
                        ' is the Plugins folder under the application's startup path.
                        Dim strOriginalFile As String = "C:\Windows\Microsoft.NET\Framework\" & pError.GetType.Assembly.ImageRuntimeVersion & "\" & strAssemblyName & ".dll"
                        Dim strCopyFile As String = Application.StartupPath & "\Plugins\" & strAssemblyName & ".dll"

                        If File.Exists(strOriginalFile) Then

                            ' Copies only when the source exists, no copy is already present and
                            ' the user answers Yes. The change takes effect after a restart.
                            If Not File.Exists(strCopyFile) Then

                                If MessageBox.Show("ERROR: Could not load file or assembly: " & pError.FileName & vbCr &
                                                   "Microsoft framework files access was denied." & vbCr & vbCr &
                                                   "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                                    File.Copy(strOriginalFile, strCopyFile)

                                    If File.Exists(strCopyFile) Then
                                        MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If

                                End If

                            End If

                        End If

                    Else

                        LogError.Write(pError, pError.Message)

                    End If

                Catch ex As Exception

                    LogError.Write(ex, "OpenDesigner:ShowDialog")

                Finally

                    ' Disposes the designer whether ShowDialog succeeded or failed.
                    designer.Dispose()

                End Try

                '*** Get the math functions
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
                ' Runs after the dialog whatever its outcome. It reloads the cached math functions
                ' and reapplies the layout so designer edits appear on the form.
                LayoutChanged(CurrentLayoutFileName)

            End If


            Return

        Catch ex As Exception

            LogError.Write(ex, "OpenDesigner")

        End Try

    End Sub

    ''' <summary>
    ''' Does nothing until NavBarAdd has found a nav bar.
    ''' </summary>
    Private Sub UpdateNavBar()

        Try

            If usrPanelNavBar Is Nothing Then Exit Sub

            ' Passes the binding source, the shared preference folder and the current layout file
            ' to the nav bar.
            usrPanelNavBar.UpdateNavBar(EntityBindingSource, Preferences_Entity.PreferenceFolderShared, CurrentLayoutFileName)

            Dim CompanyFullName As String = String.Empty
            Dim ContactFullName As String = String.Empty

            ' With both names left at String.Empty, the first branch is taken and both open-parent
            ' items are disabled.
            If CompanyFullName = String.Empty Or ContactFullName = String.Empty Then
                usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If

            ' Shows and enables the designer menu only for users allowed to modify the database.
            ' Otherwise it is hidden and disabled.
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If

            Return
        Catch
            ' Any failure, including a missing Preferences_Entity, is swallowed without logging.
            Return

        End Try

    End Sub

#End Region

End Class
