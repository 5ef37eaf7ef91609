' Runs configurable math formulas against the current opportunity product and handles the
' record-navigation, save, delete, print and layout buttons of the product edit form. Formula rows
' come from a data set loaded once by the mode-based CalculateMathFunctions and cached in
' oDSMathFunctions. The event-handler overload and CalculateProductMathFunctions read that cache
' without loading it, so the mode-based overload must run first. Every navigation button calls
' SaveChanges first and only moves the binding source when the save succeeds, then refreshes the
' nav bar so its state matches the new current record.
Imports System.Windows.Forms
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraEditors
Imports System.IO

Partial Public Class frmSubEntityItemEditGallanexProducts
    Inherits FormDataEntryGallanex

#Region "Declarations"
#End Region

#Region "Public Host Properties"
    ''' <summary>
    ''' Dispatches formula evaluation by when it is triggered: field change, form close, form open,
    ''' or All, which runs every row of the first table in its stored order rather than sorted by
    ''' OrderID. The opportunity passed on is the first one returned for the current product, or
    ''' Nothing when the product returns none.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal Mode As MathMode)
        Try
            ' Loads the formula definitions only on the first call. Later calls, including those
            ' from the event-handler overload, reuse the cached set.
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)
            End If
            Dim oCurrentProduct As OpportunityProduct = EntityBindingSource.Current
            Dim oCurrentOpportunity As Opportunity = Nothing
            If oCurrentProduct.GetOpportunities(Nothing) IsNot Nothing Then oCurrentOpportunity = oCurrentProduct.GetOpportunities(Nothing)(0)
            Select Case Mode
                Case MathMode.FieldChanged
                    Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, Nothing, EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, oCurrentOpportunity, oCurrentProduct, ACTData.ACTTableName.TBL_PRODUCTS, Me, PreferencesNetwork)
                Case MathMode.FormClose
                    Math.CalcuateOnFormClose(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, Nothing, EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, oCurrentOpportunity, oCurrentProduct, ACTData.ACTTableName.TBL_PRODUCTS, Me, PreferencesNetwork)
                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, Nothing, EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, oCurrentOpportunity, oCurrentProduct, ACTData.ACTTableName.TBL_PRODUCTS, Me, PreferencesNetwork)
                Case MathMode.All
                    For Each oRow As DataRow In oDSMathFunctions.Tables(0).Rows
                        Math.CalculateMathRow(HostApplication, HostFramework, oRow, EntityBindingSource.Current, Nothing, EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, oCurrentOpportunity, oCurrentProduct, ACTData.ACTTableName.TBL_PRODUCTS, Me, PreferencesNetwork)
                    Next
            End Select
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            ' Only missing-assembly or missing-file messages open the error dialog; other failures
            ' are just logged. Confirming the dialog switches the entity's formula language
            ' preference to C#, which affects later evaluations.
            If ex.Message.StartsWith("Could not load file or assembly") = True Or ex.Message.StartsWith("Could not find file") = True Then
                Dim frmError As New frmErrorVB(ex, "CalculateMathFunctions")
                If frmError.ShowDialog(HostApplication) = DialogResult.OK Then
                    Me.Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Event-handler form of the recalculation, fired by an edited control. It commits pending
    ''' edits with Validate and SaveValues before evaluating, so formulas see the new value, and
    ''' runs cControl_Validated afterwards. Any failure, including an unloaded formula cache, is
    ''' logged here rather than thrown.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.Validate()
            SaveValues(sender)
            Dim oCurrentProduct As OpportunityProduct = EntityBindingSource.Current
            Dim oCurrentOpportunity As Opportunity = Nothing
            If oCurrentProduct.GetOpportunities(Nothing) IsNot Nothing Then oCurrentOpportunity = oCurrentProduct.GetOpportunities(Nothing)(0)
            ' sender is late-bound and must expose ACTField. The field is looked up by alias first
            ' and by display name only if no alias matches. If neither matches, Nothing is passed
            ' on, and every formula is evaluated.
            Dim CustomEntityFieldDescriptorField As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByAlias(sender.ACTField, HostFramework.Products.OpportunityProductManager)
            If CustomEntityFieldDescriptorField Is Nothing Then CustomEntityFieldDescriptorField = Products.GetFieldDescriptorByDisplayName(sender.ACTField, HostFramework.Products.OpportunityProductManager)
            CalculateProductMathFunctions(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, oCurrentOpportunity, oCurrentProduct, CustomEntityFieldDescriptorField, ACTData.ACTTableName.TBL_PRODUCTS, False)
            Me.cControl_Validated(sender, e)
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions")
        End Try
    End Sub
    ''' <summary>
    ''' Evaluates the formulas that mention a given field, in OrderID order, and writes each result
    ''' back through UpdateMathFieldResults. A result that lands in another field triggers one
    ''' further pass for that field. Always returns Nothing; the results reach the record only
    ''' through the field updates.
    ''' </summary>
    Function CalculateProductMathFunctions(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal EntityRecord As CustomEntity, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ProductManager As CustomSubEntityManager(Of OpportunityProduct), ByVal CurrentContact As Act.Framework.Contacts.Contact, ByVal CurrentCompany As Act.Framework.Companies.Company, ByVal CurrentGroup As Act.Framework.Groups.Group, ByVal CurrentOpportunity As Opportunity, ByVal CurrentOpportunityProduct As OpportunityProduct, ByVal fieldDescriptor As Object, ByVal HostTableName As ACTData.ACTTableName, ByVal blnResultField As Boolean)
        Try
            Dim oRows() As DataRow
            Dim strName As String = Nothing
            Dim strDisplayName As String = Nothing
            Dim oDataSet As New DataSet
            oDataSet.Tables.Add(oDSMathFunctions.Tables(0).Clone())
            ' With no field descriptor, every formula row is selected.
            If fieldDescriptor Is Nothing Then
                'get all formulas
                oRows = oDSMathFunctions.Tables(0).Select("", "OrderID")
            Else
                ' Alias and DisplayName are read late-bound, each in its own Try, so a descriptor
                ' lacking one property still supplies the other.
                Try
                    strName = fieldDescriptor.Alias
                Catch ex As Exception

                End Try
                Try
                    strDisplayName = fieldDescriptor.DisplayName
                Catch ex As Exception

                End Try
                If strDisplayName IsNot Nothing And strName IsNot Nothing Then
                    ' Matching is a substring test on the formula text, so alias "Price" also
                    ' selects a formula that only uses "UnitPrice". Single quotes are doubled to
                    ' keep the filter expression valid: an alias O'Brien becomes the pattern
                    ' '%O''Brien%'.
                    oRows = oDSMathFunctions.Tables(0).Select("(Formula LIKE '%" & strName.Replace("'", "''") & "%')  OR (Formula LIKE '%" & strDisplayName.Replace("'", "''") & "%')", "OrderID")
                ElseIf strName IsNot Nothing Then
                    oRows = oDSMathFunctions.Tables(0).Select("Formula LIKE '%" & strName.Replace("'", "''") & "%'", "OrderID")
                ElseIf strDisplayName IsNot Nothing Then
                    oRows = oDSMathFunctions.Tables(0).Select("Formula LIKE '%" & strDisplayName.Replace("'", "''") & "%'", "OrderID")
                Else
                    oRows = oDSMathFunctions.Tables(0).Select("", "OrderID")
                End If
            End If
            Dim value As String = String.Empty
            Dim valueOnError As String = String.Empty
            Dim ResultFieldAlias As String = String.Empty

            Dim indexRow = 0
            While indexRow <= oRows.Length - 1
                ' Only rows flagged ActiveFieldChanged are evaluated; other matching rows are
                ' skipped.
                If oRows(indexRow).Item("ActiveFieldChanged") = True Then
                    Dim oCalcValue As Object = Nothing
                    oCalcValue = Math.CalculateMathRow(HostApplication, HostFramework, oRows(indexRow), EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, Me, PreferencesNetwork)
                    Dim ResultFieldDescriptor As CustomEntityFieldDescriptor = UpdateMathFieldResults(oRows(indexRow), oCalcValue, True)
                    ' Recursion depth is bounded to one level: the nested call passes True for
                    ' blnResultField, so it never recurses again. If formula A writes field X and
                    ' formula B reads X, B is recalculated. A formula C that reads B's result is
                    ' not triggered by that chain.
                    If Not ResultFieldDescriptor Is Nothing And Not blnResultField Then
                        'Recursive call to enable recalculations from a field which results are the recipient of a Math Formula
                        CalculateProductMathFunctions(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Nothing, Nothing, ProductManager, Nothing, Nothing, Nothing, CurrentOpportunity, CurrentOpportunityProduct, ResultFieldDescriptor, HostTableName, True)
                    End If
                End If
                indexRow = indexRow + 1
            End While
        Catch ex As Exception
            ' Rethrows so the caller's handler decides whether to log the failure.
            Throw ex
        End Try
        Return Nothing
    End Function
#End Region

#Region "Form - Menu Bar"

    Private Sub uiBtnSaveClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            ' The OK result is set before closing so the caller can tell a saved close from a
            ' cancel.
            If SaveChanges() Then
                DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If SaveChanges() Then
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveFirst()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnFirst_Click")
        End Try
    End Sub
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnBackClick
        Try
            ' Unlike the other navigation buttons, this one calls the SaveChanges overload with
            ' True before moving back.
            If SaveChanges(True) Then
                EntityBindingSource.MovePrevious()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try
    End Sub
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnNextClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveNext()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNext_Click")
        End Try
    End Sub
    Private Sub btnLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnLastClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveLast()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnLast_Click")
        End Try
    End Sub
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' After removal the binding source moves to a neighbouring record, if one remains.
                EntityBindingSource.Remove(EntityBindingSource.Current)
                If EntityBindingSource.Current IsNot Nothing Then
                    ' The new current record is updated and the list flagged for refresh. When no
                    ' record is left, the form closes instead, since there is nothing to edit.
                    EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    NeedToRefreshList = True
                Else
                    Me.Close()
                End If
            End If
        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub
    Private Sub btnNew_Click(ByVal sender As Object, ByVal ea As EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            If SaveChanges() Then
                ' Pending changes are still saved before the user is told that new items must be
                ' created from the toolbar.
                MessageBox.Show("Not supported at this time. Please use the 'New' icon on the toolbar.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
                Dim CustomSubEntity As CustomSubEntityGallanex
                Dim intRecordID As Integer
                Dim intEntityRecordID As Integer
                Dim blnCustomEntityCreated As Boolean
                Dim gidNewEntityRecord As Guid
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub
    Private Sub btnMath_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            ' Validate must pass before saving, and saving must succeed before all formulas run.
            ' EntityBinding_CurrentChanged then reloads the controls so they show the recalculated
            ' values.
            If Me.Validate Then
                If SaveChanges() Then
                    CalculateMathFunctions(frmSubEntityItemEditGallanexProducts.MathMode.All)
                    EntityBinding_CurrentChanged()
                    UpdateNavBar()
                    MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub
    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            If MessageBox.Show("Are you sure you want to cancel all changes?", "Impact", MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' The Cancel result lets the caller distinguish an abandoned edit from a saved
                ' one.
                DialogResult = DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub
    Private Sub BtnQuickPrintClick_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Try
            Dim blnLandscape As Boolean = False
            Try
                ' An empty preference is initialised to TRUE, so the first quick print is
                ' landscape. Any failure reading it leaves blnLandscape False, which gives
                ' portrait.
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintLandscape", "TRUE")
                blnLandscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch ex As Exception

            End Try

            ' Margins are in hundredths of an inch, so this gives 0.3 inch on each side.
            Dim oMargin As New System.Drawing.Printing.Margins(30, 30, 30, 30)
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins = oMargin
            PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = blnLandscape
            ' The nav bar, the designer toolbar and the form colour are changed so toolbars and
            ' tinted background do not appear in the captured image.
            usrPanelNavBar.Visible = False
            usrPanelNavBar.Visible = False
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
            Dim oColor As Color = Me.BackColor
            Me.BackColor = Color.White
            Try
                ' Lets the hidden controls and the white background repaint before the client area
                ' is captured.
                Application.DoEvents()
                PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
            Finally
                ' Runs even if printing throws, so the form is never left with its toolbars hidden
                ' or its background white.
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                usrPanelNavBar.Visible = True
                Me.BackColor = oColor
            End Try
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub
    Private Sub usrBtnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try
            ' Saves the current opportunity and refreshes the host view first, so the generated
            ' document reflects the stored data.
            HostApplication.ApplicationState.CurrentOpportunity.Update()
            HostApplication.RefreshView(HostApplication.CurrentViewName)
            ' The document engine's preferences are read from a folder under the user's Documents
            ' directory.
            Dim preferencesDataSet As New DocEngine.PreferencesDataSet(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\\Gallanex.Common.DocEngine\")
            DocEngine.Document.OpportunityPrint(HostApplication, HostFramework, HostApplication.ApplicationState.CurrentOpportunity, HostApplication.ApplicationState.CurrentOpportunity.Name, Preferences_Entity, preferencesDataSet)
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub
    Private Sub usrBtnOpenParent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
    End Sub
    Private Sub usrBtnDesigner_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        OpenDesigner()
    End Sub
    Private Sub usrPanelNavBar_LayoutDropDownChanged(ByVal LayoutFileName As String) Handles usrPanelNavBar.LayoutDropDownChanged
        ' The path is joined by plain concatenation, so PreferenceFolderShared must already end
        ' with a path separator.
        LayoutChanged(Preferences_Entity.PreferenceFolderShared & LayoutFileName)
    End Sub
    ''' <summary>
    ''' Rebuilds the whole form from another layout file. Nothing happens if the file does not
    ''' exist.
    ''' </summary>
    Private Sub LayoutChanged(ByVal LayoutFileNameAndPath As String)
        Try
            If CurrentLayoutFileExists(LayoutFileNameAndPath) Then
                ' Current edits are saved before the controls holding them are destroyed.
                SaveChanges()
                ' Only the file name is stored as the remembered layout, not the full path.
                Preferences_Entity.SetValue("Current.Product.LayoutFile", Common.Utilities.Computer.JustFileName(LayoutFileNameAndPath))
                Cursor.Current = Cursors.WaitCursor
                CurrentLayoutFileName = LayoutFileNameAndPath

                ' Bindings are removed before disposal so no control still writes to the record
                ' while it is being torn down.
                UnBindControls()
                ' Copies the controls into an array first, because disposing a child control
                ' removes it from Controls, which would disturb a loop over the live collection.
                Dim oControls(Controls.Count - 1) As Control
                Controls.CopyTo(oControls, 0)
                For Each oControl As Control In oControls
                    oControl.Dispose()
                Next
                Controls.Clear()
                ' A white panel docked to fill the form covers it while the new layout is built,
                ' then is removed once controls and the nav bar exist.
                Dim pControl As New Panel()
                pControl.BackColor = Color.White
                Me.Controls.Add(pControl)

                pControl.Dock = DockStyle.Fill
                pControl.Visible = True
                pControl.BringToFront()

                ' Reset before PopulateControls so the binding setup runs again for the new
                ' controls.
                BindingsControlsCompleted = False
                PopulateControls()
                NavBarAdd()
                UpdateNavBar()

                Me.Controls.Remove(pControl)
                pControl.Dispose()
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_LayoutDropDownChanged")
        End Try
    End Sub
#End Region

End Class
