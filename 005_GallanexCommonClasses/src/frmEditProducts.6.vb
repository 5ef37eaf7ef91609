' Handles the navigation-bar buttons of the product edit form and runs the math formulas tied to
' opportunity products. Nearly every save, move, math and layout action first calls SaveChanges
' and goes on only when it returns True, so a failed save keeps the user on the current record
' with its edits. The binding source's current item is the shared state: navigation moves it,
' delete removes it, and the math routines cast it to an OpportunityProduct and look up its first
' opportunity. Field-level recalculation picks the math rows whose formulas mention the changed
' field and recurses one level into fields whose results changed. Most handlers log exceptions
' instead of letting them reach the user.
Imports System.Windows.Forms
Imports System.Drawing
Imports ACTMathEngine
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Computer
Imports Gallanex.Common.UI

Imports Act.UI

Partial Public Class frmEditProducts

    Inherits CustomControls.FormDataEntryGallanex

#Region "Variable Declaration"

#End Region

#Region "Layout Functions"

    ''' <summary>
    ''' Closes with an OK result only after a successful save; a failed save leaves the form open
    ''' with its edits.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            If SaveChanges() Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If SaveChanges() Then
                ' The confirmation appears only when SaveChanges reports success; the form stays
                ' on the same record.
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub

    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try
            ' The move happens only after pending edits are saved, then UpdateNavBar refreshes the
            ' bar for the new position.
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
            ' Unlike the other move buttons, this one passes True to SaveChanges.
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
            ' Button2 makes No the default, so pressing Enter does not delete.
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                EntityBindingSource.Remove(EntityBindingSource.Current)
                ' After Remove the binding source points at a remaining record if any is left;
                ' that record is updated and shown. When nothing is left the form closes. Either
                ' way NeedToRefreshList is set so the list can be refreshed.
                If EntityBindingSource.Current IsNot Nothing Then
                    EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    NeedToRefreshList = True
                Else
                    NeedToRefreshList = True
                    Close()
                End If
            End If
        Catch ex As Act.Framework.PermissionDeniedException
            ' Permission failures are shown to the user rather than only logged.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal ea As EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            ' Pending edits are still saved before the message explaining that new records are not
            ' created from this button.
            If SaveChanges() Then
                MessageBox.Show("Not supported at this time. Please use the 'New' icon on the toolbar.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub

    Private Sub btnMath_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            ' Validate runs control validation so the last edited value reaches its binding; when
            ' validation fails, nothing is saved or recalculated.
            If Me.Validate = False Then Exit Sub
            If SaveChanges() Then
                CalculateMathFunctions(MathMode.All)
                ' After every math row has run, EntityBinding_CurrentChanged is called again so
                ' the form shows the recalculated values.
                Me.EntityBinding_CurrentChanged()
                UpdateNavBar()
                MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            ' No is the default button; only Yes closes with a Cancel result, and SaveChanges is
            ' not called.
            If MessageBox.Show("Are you sure you want to cancel all changes?", "Impact",
                          MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub

    Private Sub BtnQuickPrintClick_Click(
        ByVal sender As Object,
        ByVal e As EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Try
            Dim _Landscape As Boolean = False
            Try
                ' The landscape preference is stored as text; an empty value is first set to TRUE,
                ' so quick print defaults to landscape. Any other text, or any error reading the
                ' preference, leaves portrait.
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintLandscape", "TRUE")
                _Landscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch ex As Exception
            End Try

            ' Margins are in hundredths of an inch, so 30 gives 0.3 inch on each side.
            Dim Margins As New Printing.Margins(30, 30, 30, 30)
            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Margins = Margins
            Me.PrintForm1.PrintAction = Printing.PrintAction.PrintToPreview
            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = _Landscape

            ' The background is captured so the finally block can put it back.
            Dim BackColor As Color = Me.BackColor
            Try
                Me.usrPanelNavBar.Visible = False
                Me.usrPanelNavBar.Visible = False

                ' The designer toolbar is looked up by name and hidden only when it is found on
                ' this form.
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                    ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
                End If
                Me.BackColor = Color.White
                ' DoEvents lets the form repaint with the bars hidden and the white background
                ' before PrintForm captures it.
                Application.DoEvents()
                Me.PrintForm1.Print(Me)
            Finally
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                    ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                End If

                ' The bars and the original background are restored after printing, also when
                ' printing fails.
                Me.usrPanelNavBar.Visible = True
                Me.BackColor = BackColor
            End Try
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    Private Sub usrBtnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try
            ' The current opportunity is updated and the host view refreshed before printing, so
            ' the document is built from the latest values.
            HostApplication.ApplicationState.CurrentOpportunity.Update()
            HostApplication.RefreshView(HostApplication.CurrentViewName)
            ' Print preferences are read from a folder under the user's Documents folder.
            Dim DocControlPreferencesDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\\Gallanex.Common.DocEngine\"

            Dim Preferences_View As New DocEngine.PreferencesDataSet(DocControlPreferencesDataPath)
            DocEngine.Document.OpportunityPrint(HostApplication, HostFramework, HostApplication.ApplicationState.CurrentOpportunity, HostApplication.ApplicationState.CurrentOpportunity.Name, Preferences_Entity, Preferences_View)

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

#End Region

#Region "Open Parent Functions"

    Private Sub usrBtnOpenParent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
    End Sub

#End Region

#Region "Designer Functions"

    Private Sub usrBtnDesigner_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        OpenDesigner()
    End Sub

#End Region

#Region "Layout Dropdown Changed"

    ''' <summary>
    ''' The drop-down supplies only a file name; it is joined to the shared preference folder to
    ''' form the full path.
    ''' </summary>
    Private Sub usrPanelNavBar_LayoutDropDownChanged(ByVal LayoutFileName As String) Handles usrPanelNavBar.LayoutDropDownChanged
        Me.LayoutChanged(Preferences_Entity.PreferenceFolderShared & LayoutFileName)
    End Sub

    Private Sub LayoutChanged(ByVal LayoutFileNameAndPath As String)
        Try
            ' Nothing happens when the layout file is missing, and the switch is abandoned if the
            ' current record cannot be saved.
            If Me.CurrentLayoutFileExists(LayoutFileNameAndPath) Then
                If Not Me.SaveChanges() Then Exit Sub
                Me.Preferences_Entity.SetValue("Current.Product.LayoutFile", JustFileName(LayoutFileNameAndPath))

                Cursor.Current = Cursors.WaitCursor
                Me.CurrentLayoutFileName = LayoutFileNameAndPath

                ' Bindings are removed before the controls are disposed, so no binding is left
                ' pointing at a disposed control.
                Me.UnBindControls()

                ' Disposing a control removes it from Controls, so the loop runs from the last
                ' index down to keep the remaining indexes valid.
                For i As Integer = Controls.Count - 1 To 0 Step -1
                    Controls(i).Dispose()
                Next
                Controls.Clear()

                ' A white panel fills the form and is brought to front while the new layout is
                ' built, covering the half-built controls; it is removed and disposed once the nav
                ' bar is back.
                Dim oPnl As New Panel
                oPnl.BackColor = Color.White
                Me.Controls.Add(oPnl)
                oPnl.Dock = DockStyle.Fill
                oPnl.Visible = True
                oPnl.BringToFront()

                ' The flag is cleared before PopulateControls rebuilds the form from the new
                ' layout file.
                Me.BindingsControlsCompleted = False

                PopulateControls()

                NavBarAdd()
                UpdateNavBar()

                Controls.Remove(oPnl)
                oPnl.Dispose()
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_LayoutDropDownChanged")
        End Try
    End Sub

#End Region

#Region "Calculation Functions"

    Public Sub CalculateMathFunctions(ByVal Mode As MathMode)
        Try
            ' The math definitions are loaded on first use for this entity name and then reused by
            ' later calls on this form.
            If oDSMathFunctions Is Nothing Then oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)

            ' The current item is cast to OpportunityProduct; when GetOpportunities returns a
            ' list, its first opportunity is passed to the math engine as context.
            Dim CurrentOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct = DirectCast(Me.EntityBindingSource.Current, Act.Framework.Opportunities.OpportunityProduct)
            Dim CurrentOpportunity As Act.Framework.Opportunities.Opportunity = Nothing
            If CurrentOpportunityProduct.GetOpportunities(Nothing) IsNot Nothing Then CurrentOpportunity = CurrentOpportunityProduct.GetOpportunities(Nothing)(0)


            ' FieldChanged, FormClose and FormOpen hand the whole dataset to the engine; All walks
            ' every row of the first table in stored order and calculates each row directly.
            Select Case Mode
                Case MathMode.FieldChanged
                    Math.CalculateValueChanged(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Me.EntityBindingSource.Current, Nothing, Me.EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, CurrentOpportunity, CurrentOpportunityProduct, ACTData.ACTTableName.TBL_PRODUCTS, Me, PreferencesNetwork)
                Case MathMode.FormClose
                    Math.CalcuateOnFormClose(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, DirectCast(Me.EntityBindingSource.Current, Act.Framework.CustomEntities.CustomEntity), Nothing, Me.EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, CurrentOpportunity, CurrentOpportunityProduct, ACTData.ACTTableName.TBL_PRODUCTS, Me, PreferencesNetwork)
                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Me.EntityBindingSource.Current, Nothing, Me.EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, CurrentOpportunity, CurrentOpportunityProduct, ACTData.ACTTableName.TBL_PRODUCTS, Me, PreferencesNetwork)

                Case MathMode.All
                    For Each oDR As System.Data.DataRow In Me.oDSMathFunctions.Tables(0).Rows
                        Math.CalculateMathRow(Me.HostApplication, Me.HostFramework, oDR, DirectCast(Me.EntityBindingSource.Current, Act.Framework.CustomEntities.CustomEntity), Nothing, Me.EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, CurrentOpportunity, CurrentOpportunityProduct, ACTData.ACTTableName.TBL_PRODUCTS, Me, PreferencesNetwork)
                    Next
            End Select

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            ' Errors about a missing assembly or file get a dialog; confirming it with OK switches
            ' the MathFormula.Language preference to C#.
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim errdiag As New Gallanex.Common.Utilities.frmErrorVB(ex, "CalculateMathFunctions")
                If errdiag.ShowDialog(Me.HostApplication) = DialogResult.OK Then _
                     Me.Preferences_Entity.SetValue("MathFormula.Language", "C#")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Event-handler form of the recalculation, run for one edited control. The control's value is
    ''' saved first, its ACTField is matched to a product field by alias with display name as
    ''' fallback, and only formulas mentioning that field are recalculated. cControl_Validated then
    ''' runs with the same arguments.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.Validate()
            'Save current control values
            Me.SaveValues(sender)
            Dim CurrentOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct = DirectCast(Me.EntityBindingSource.Current, Act.Framework.Opportunities.OpportunityProduct)
            Dim CurrentOpportunity As Act.Framework.Opportunities.Opportunity = Nothing
            If CurrentOpportunityProduct.GetOpportunities(Nothing) IsNot Nothing Then CurrentOpportunity = CurrentOpportunityProduct.GetOpportunities(Nothing)(0)
            ' sender is late bound here, so it must expose an ACTField member at run time.
            Dim oFld As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Products.GetFieldDescriptorByAlias(sender.ACTField, HostFramework.Products.OpportunityProductManager)
            If oFld Is Nothing Then oFld = Products.GetFieldDescriptorByDisplayName(sender.ACTField, HostFramework.Products.OpportunityProductManager)
            CalculateProductMathFunctions(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Nothing, Nothing, Me.EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, CurrentOpportunity, CurrentOpportunityProduct, oFld, ACTData.ACTTableName.TBL_PRODUCTS, False)
            Me.cControl_Validated(sender, e)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CalculateMathFunctions")
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates the math rows affected by one field, or every row when no field is given. The
    ''' result is always Nothing, and exceptions go back to the caller.
    ''' </summary>
    Public Function CalculateProductMathFunctions(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework,
        ByVal oDSMathFunctions As DataSet,
        ByVal EntityRecord As Act.Framework.CustomEntities.CustomEntity,
        ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
        ByVal ProductManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct),
        ByVal CurrentContact As Act.Framework.Contacts.Contact,
        ByVal CurrentCompany As Act.Framework.Companies.Company,
        ByVal CurrentGroup As Act.Framework.Groups.Group,
        ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity,
        ByVal CurrentOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct,
        ByVal fieldDescriptor As Object, ByVal HostTableName As ACTData.ACTTableName, ByVal blnResultField As Boolean)
        Try
            Dim strFieldAlias As String = Nothing
            Dim strFieldDisplayName As String = Nothing

            Dim oDSMathFunctionsFiltered As Object = New DataSet
            oDSMathFunctionsFiltered.Tables.Add(oDSMathFunctions.Tables(0).Clone)
            'Get only those math rows that are affected
            Dim oDRMath() As DataRow = Nothing
            ' Without a field, every row is taken, sorted by OrderID.
            If fieldDescriptor Is Nothing Then
                oDRMath = oDSMathFunctions.Tables(0).Select("", "OrderID")
            Else
                ' Alias and DisplayName are read late bound, each in its own Try, so a descriptor
                ' lacking either property leaves that name as Nothing.
                Try
                    strFieldAlias = fieldDescriptor.Alias
                Catch exA As Exception

                End Try
                Try
                    strFieldDisplayName = fieldDescriptor.DisplayName
                Catch exD As Exception

                End Try
                If strFieldDisplayName IsNot Nothing And strFieldAlias IsNot Nothing Then
                    ' A row is chosen when its Formula text contains the alias or the display name
                    ' anywhere, sorted by OrderID. Single quotes are doubled for the filter
                    ' expression, so an alias Qty's becomes Qty''s. If neither name can be read,
                    ' all rows are used.
                    oDRMath = oDSMathFunctions.Tables(0).Select("(Formula LIKE '%" & fieldDescriptor.alias.Replace("'", "''") & "%')  OR (Formula LIKE '%" & fieldDescriptor.DisplayName.Replace("'", "''") & "%')", "OrderID")
                ElseIf strFieldAlias IsNot Nothing Then
                    oDRMath = oDSMathFunctions.Tables(0).Select("Formula LIKE '%" & strFieldAlias.Replace("'", "''") & "%'", "OrderID")
                ElseIf strFieldDisplayName IsNot Nothing Then
                    oDRMath = oDSMathFunctions.Tables(0).Select("Formula LIKE '%" & strFieldDisplayName.Replace("'", "''") & "%'", "OrderID")
                Else
                    oDRMath = oDSMathFunctions.Tables(0).Select("", "OrderID")
                End If
            End If
            Dim PrevActualCCYValue As String = String.Empty
            Dim PrevTargetCCYValue As String = String.Empty
            Dim PrevTargetORGCCYValue As String = String.Empty
            For i = 0 To oDRMath.Length - 1
                ' Only rows flagged ActiveFieldChanged are calculated; the others are skipped even
                ' when their formula matched.
                If oDRMath(i).Item("ActiveFieldChanged") = True Then
                    Dim resultValue As Object = Nothing

                    resultValue = Math.CalculateMathRow(HostApplication, HostFramework, oDRMath(i), EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, Me, PreferencesNetwork)

                    ' UpdateMathFieldResults writes the result and returns the descriptor of the
                    ' field it changed, or Nothing when there is none.
                    Dim nFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = UpdateMathFieldResults(oDRMath(i), resultValue, True)
                    ' A changed result field starts one more pass with that field, so formulas
                    ' that use it are recalculated too. The nested call passes True, which stops
                    ' any deeper recursion: editing field A recalculates B, the nested pass
                    ' recalculates formulas using B, but fields depending on those are not
                    ' revisited.
                    If nFieldDescriptor IsNot Nothing And (Not blnResultField) Then
                        'Use recursion to get the fields calculated
                        CalculateProductMathFunctions(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Nothing, Nothing, ProductManager, Nothing, Nothing, Nothing, CurrentOpportunity, CurrentOpportunityProduct, nFieldDescriptor, HostTableName, True)
                    End If
                End If
            Next
        Catch oEx As System.Exception
            Throw oEx
        End Try
        Return Nothing
    End Function


#End Region


End Class
