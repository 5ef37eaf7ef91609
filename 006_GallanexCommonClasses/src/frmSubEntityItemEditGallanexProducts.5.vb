' Handles the toolbar, navigation and layout events of an edit form for opportunity product
' records held in EntityBindingSource. The Save, Save and Close, navigation, New and Math commands
' first call SaveChanges and go on only when it returns True. After a move, UpdateNavBar runs so
' the layout dropdown and menus match the new current record. LayoutChanged rebuilds the whole
' form: it saves, disposes the controls, covers the form with a white panel, repopulates and
' rebinds, adds the nav bar back and refreshes it. CalculateMathFunctions applies the entity's
' math formula data set to the current product and its first opportunity, either for a whole mode
' or after one field is edited.
Imports Act.Framework
Imports Act.UI
Imports ACTData
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Framework.FieldDescriptors
Imports Act.Framework.Activities
Imports Act.Framework.Histories
Imports ACTAPPFunctions
Imports Janus.Windows.UI

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.UI
Imports Gallanex.Common.Classes.Products.Opportunities
Imports Gallanex.Common.Views

Partial Public Class frmSubEntityItemEditGallanexProducts
    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex

#Region "Declarations"

    ' Layout members.

#End Region

#Region "Form Functions"

    ''' <summary>
    ''' Updates the navigation bar to enable and disable the possible choices.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateNavBar()
        ' Any exception here is caught and discarded without logging, so a failure leaves the
        ' dropdown and menus as they were.
        Try
            ' Get all layout files for this entity.
            If usrLayoutDropdown IsNot Nothing Then
                ' Layout files are looked up under Gallanex\Toolkit\ followed by EntityName in the
                ' workgroup supplemental file folder.
                usrLayoutDropdown.UpdateLayoutsDropDown(EntityBindingSource, HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName, CurrentLayoutFileName)
            End If

            ' Assign ActiveIssue record back to nav bar.
            If usrPanelNavBar IsNot Nothing Then
                ' The shared preference folder and CurrentLayoutFileName let the nav bar show the
                ' layout that LayoutChanged last applied.
                usrPanelNavBar.UpdateNavBar(EntityBindingSource, _
                                            Preferences_Entity.PreferenceFolderShared, _
                                            CurrentLayoutFileName)

                ' Determine if this form is opened by an opportunity or a company.
                Dim companyAssociation As String = String.Empty
                Dim opportunityAssociation As String = String.Empty

                ' Determine if we can enable the open parent functionality. 
                ' All issues derive from a company or opportunity.
                If companyAssociation = String.Empty Or opportunityAssociation = String.Empty Then
                    usrPanelNavBar.mnuOpenParent.Enabled = InheritableBoolean.False
                    usrPanelNavBar.mnuOpenParent1.Enabled = InheritableBoolean.False
                Else
                    usrPanelNavBar.mnuOpenParent.Enabled = InheritableBoolean.True
                    usrPanelNavBar.mnuOpenParent1.Enabled = InheritableBoolean.True
                End If


                ' Hide or show the designer.
                ' Pull this from the database instead of the registry.
                If ACTData.CanUserModifyDatabase(HostFramework) Then
                    ' Visible and Enabled are set together in both branches, so the designer entry
                    ' is either fully available or fully absent, depending only on
                    ' CanUserModifyDatabase for the host framework.
                    usrPanelNavBar.mnuDesigner.Visible = InheritableBoolean.True
                    usrPanelNavBar.mnuDesigner.Enabled = InheritableBoolean.True
                Else
                    usrPanelNavBar.mnuDesigner.Visible = InheritableBoolean.False
                    usrPanelNavBar.mnuDesigner.Enabled = InheritableBoolean.False
                End If

            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Toolbar Functions"

    ''' <summary>
    ''' The form closes with DialogResult.OK only when SaveChanges returns True; a failed save keeps
    ''' the form open so the user can correct the record.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        ' Save changes.
        Try
            If SaveChanges() Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Saves without closing; the confirmation box appears only after a successful save.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If SaveChanges() Then
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub

    ''' <summary>
    ''' All four navigation handlers follow one pattern: save the current record, move only if the
    ''' save succeeded, then call UpdateNavBar so the dropdown and menus follow the new current
    ''' record.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveFirst()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnFirst_Click")
        End Try
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnBackClick
        Try
            ' Only the Back button passes True to SaveChanges; First, Next and Last use the
            ' parameterless overload.
            If SaveChanges(True) Then
                EntityBindingSource.MovePrevious()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try

    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNextClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveNext()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNext_Click")
        End Try

    End Sub

    Private Sub btnLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnLastClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveLast()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnLast_Click")
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            ' Button2 makes No the default answer, so pressing Enter does not delete the record.
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' After Remove the binding source moves to a neighbouring record. If none is left,
                ' Current is Nothing and the form closes, because there is nothing left to edit.
                EntityBindingSource.Remove(EntityBindingSource.Current)
                If Not EntityBindingSource.Current Is Nothing Then
                    ' Update is called on the record that is now current, and NeedToRefreshList is
                    ' set so the caller reloads its list after the deletion.
                    EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    Me.NeedToRefreshList = True
                Else
                    Me.Close()
                End If
            End If
        Catch pde As PermissionDeniedException
            ' Permission failures are shown to the user in a message box instead of being written
            ' to the error log.
            MessageBox.Show(pde.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal ea As System.EventArgs) Handles usrPanelNavBar.btnNewClick

        Try
            ' Pending edits are still saved before the user is told to use the toolbar. No record
            ' is created here, whether or not the save succeeds.
            If SaveChanges() Then
                MessageBox.Show("Not supported at this time. Please use the 'New' icon on the toolbar.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try

    End Sub


    ''' <summary>
    ''' Recalculate math formula for active record and update the UI.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnMath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnMathClick

        Try

            ' Validate runs control validation first, so bound values are current before
            ' SaveChanges writes them. A failed validation skips the save and the recalculation.
            If Me.Validate Then
                If SaveChanges() Then

                    ' MathMode.All runs every formula row against the saved record.
                    ' EntityBinding_CurrentChanged is then called as if the current record had
                    ' changed, before the nav bar is refreshed.
                    CalculateMathFunctions(MathMode.All)
                    EntityBinding_CurrentChanged()
                    UpdateNavBar()

                    MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try

    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            ' Cancel closes without calling SaveChanges, so unsaved edits are dropped. No is the
            ' default answer.
            If MessageBox.Show("Are you sure you want to cancel all changes?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub

    Private Sub BtnQuickPrintClick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Try
            Dim lPortrait As Boolean = False

            Try
                ' The QuickPrintLandscape network preference is set to TRUE the first time it is
                ' empty, so quick print defaults to landscape. Any other stored value gives
                ' portrait, and a preference error leaves the initial False, which also gives
                ' portrait.
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then
                    PreferencesNetwork.SetValue("QuickPrintLandscape", "TRUE")
                End If
                lPortrait = CType(IIf((PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE"), True, False), Boolean)
            Catch
            End Try

            ' Set print options.
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins = New Drawing.Printing.Margins(30, 30, 30, 30)
            ' Output goes to a print preview window, not straight to the printer, with
            ' 30-hundredths-of-an-inch margins and the orientation read above.
            PrintForm1.PrintAction = Drawing.Printing.PrintAction.PrintToPreview
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = lPortrait
            ' The nav bar and any designer toolbar are hidden and the back colour set to white, so
            ' the captured client area shows only the record's fields.
            usrPanelNavBar.Visible = False
            usrPanelNavBar.Visible = False

            If (FindControlByName("usrDesignerToolbar", Me) IsNot Nothing) Then
                FindControlByName("usrDesignerToolbar", Me).Visible = False
            End If

            ' Get current Backcolor.
            Dim CurrentBkColor As System.Drawing.Color = Me.BackColor

            ' Set to White.
            Me.BackColor = Drawing.Color.White

            Try
                ' DoEvents lets the form repaint with the toolbars hidden and the white background
                ' before PrintForm captures the client area.
                Application.DoEvents()

                PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
            Finally
                ' The Finally block restores the toolbars and the original back colour even when
                ' printing throws, so the form is never left in its print state.
                If (FindControlByName("usrDesignerToolbar", Me) IsNot Nothing) Then
                    FindControlByName("usrDesignerToolbar", Me).Visible = True
                End If

                usrPanelNavBar.Visible = True

                ' Reset the Backcolor.
                Me.BackColor = CurrentBkColor
            End Try

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try

    End Sub

    Private Sub usrBtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try

            ' This prints for the application's current opportunity, not the product in
            ' EntityBindingSource. That opportunity is saved and the host view refreshed first, so
            ' the document is built from stored values.
            HostApplication.ApplicationState.CurrentOpportunity.Update()
            HostApplication.RefreshView(HostApplication.CurrentViewName)

            ' Document settings are read from the Gallanex.Common.DocEngine folder under the
            ' support folder of the preference path.
            Dim UserDefinedDataSet As New PreferencesDataSet(Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath & "\" & Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder & "\Gallanex.Common.DocEngine\")
            Document.OpportunityPrint(HostApplication, HostFramework, HostApplication.ApplicationState.CurrentOpportunity, HostApplication.ApplicationState.CurrentOpportunity.Name, Preferences_Entity, UserDefinedDataSet)

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    Private Sub usrBtnOpenParent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnOpenParentClick

    End Sub

    Private Sub usrBtnDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        OpenDesigner()
    End Sub


    Private Sub usrBtnActivity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnActivityClick
        Try
            ' Creates a Call activity type and opens activity creation with the contacts linked to
            ' the current record.
            Dim F As ActivityType = HostFramework.Activities.GetActivityType("Call")
            Activities.CreateActivity(HostApplication, HostFramework, F, EntityBindingSource.Current.GetContacts(Nothing))
        Catch ex As Exception
            LogError.Write(ex, "usrBtnActivity_Click")
        End Try
    End Sub

    Private Sub usrBtnNote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnNoteClick
        Try

            ' With no binding source, the note is also inserted without contacts.
            If EntityBindingSource Is Nothing Then
                HostApplication.UINoteManager.InsertNote()
            Else
                ' Contacts are attached to the note only when the source is a CustomEntityList of
                ' CustomSubEntityGallanex. Otherwise the note is inserted with no contacts.
                If TypeOf EntityBindingSource.DataSource Is Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) Then
                    HostApplication.UINoteManager.InsertNote(EntityBindingSource.Current.GetContacts(Nothing))
                Else
                    HostApplication.UINoteManager.InsertNote()
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrBtnNote_Click")
        End Try
    End Sub

    Private Sub usrBtnHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnHistoryClick

        Dim sht As HistoryType
        Dim h As History

        Try
            ' History opens only when the current record is a CustomSubEntity; for other record
            ' types the button does nothing. The dialog gets all system history types plus the
            ' record's contacts and opportunities.
            If TypeOf (EntityBindingSource.Current) Is CustomSubEntity Then
                sht = New HistoryType(SystemHistoryType.All)

                Dim f As New frmRecordHistoryExtended(HostApplication, HostFramework, PreferencesNetwork, sht, EntityBindingSource.Current.GetContacts(), EntityBindingSource.Current.GetOpportunities(), h)
                f.ShowDialog(Me)

            End If

        Catch ex As Exception
            LogError.Write(ex, "usrBtnHistory_Click")
        End Try

    End Sub

#End Region

#Region "Layout Functions"

    ''' <summary>
    ''' Both layout dropdowns pass only a file name. Each handler adds the shared preference folder
    ''' in front, so LayoutChanged always receives a full path.
    ''' </summary>
    Private Sub usrPanelNavBar_LayoutDropDownChanged(ByVal LayoutFileName As String) Handles usrPanelNavBar.LayoutDropDownChanged
        LayoutChanged(Preferences_Entity.PreferenceFolderShared & LayoutFileName)
    End Sub

    Private Sub usrLayoutDropdown_LayoutDropDownChanged(ByVal LayoutFileName As String) Handles usrLayoutDropdown.LayoutDropDownChanged
        LayoutChanged(Preferences_Entity.PreferenceFolderShared & LayoutFileName)
    End Sub

    Private Sub LayoutChanged(ByVal LayoutFileNameAndPath As String)

        Try
            ' An unknown layout path skips the whole rebuild, but ResetLocation below still runs.
            ' A known path is stored by file name only under Current.Product.LayoutFile.
            If CurrentLayoutFileExists(LayoutFileNameAndPath) Then
                ' Save all values in controls.
                SaveChanges()

                ' Save layout filename.
                Preferences_Entity.SetValue("Current.Product.LayoutFile", Gallanex.Common.Utilities.Computer.JustFileName(LayoutFileNameAndPath))

                ' Make wait cursor to hide the intermediate steps.
                Cursor.Current = Cursors.WaitCursor

                ' Save current layout filename for use by UpdateNavBar.
                CurrentLayoutFileName = LayoutFileNameAndPath


                ' Unbind all controls on form to EntityBindingSource.
                UnBindControls()

                ' Hide and remove all controls from form.
                For i As Integer = Me.Controls.Count - 1 To 0 Step -1
                    ' Controls are disposed from the last index down, because disposing a control
                    ' removes it from Controls and would shift the remaining indexes in a forward
                    ' loop.
                    Me.Controls(i).Dispose()
                Next
                Me.Controls.Clear()

                ' Create panel thwt covers the entire form.
                Dim newPanel As New Panel

                ' Set background to white to force redraw (much faster).
                newPanel.BackColor = Color.White

                ' Add panel to form.
                Me.Controls.Add(newPanel)

                ' Docking to Fill after the add lets the white panel cover the whole client area
                ' while the controls are rebuilt beneath it.
                newPanel.Dock = DockStyle.Fill

                ' Make visible so that it hides all other controls.
                newPanel.Visible = True

                ' Bring to front (should not be needed, but is).
                newPanel.BringToFront()

                ' Reset completed binding flag to be able to bind again.
                Me.BindingsControlsCompleted = False

                ' Populate all controls.
                PopulateControls()


                ' Add in the nav bar (since we have removed it above).
                NavBarAdd()

                ' Update some properties on the nav bar and tabs.
                UpdateNavBar()

                ' The covering panel is removed and disposed only after PopulateControls,
                ' NavBarAdd and UpdateNavBar have run. NavBarAdd must come before UpdateNavBar
                ' because the old nav bar was disposed with the other controls.
                Me.Controls.Remove(newPanel)

                newPanel.Dispose()

                ' Set cursor back to normal.
                Cursor.Current = Cursors.Default
            End If

            ' Put back to normal size if needed.
            ResetLocation()

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_LayoutDropDownChanged")
        End Try

    End Sub

#End Region

#Region "Tab Functions"

    ''' <summary>
    ''' Dispatches on Mode. FieldChanged, FormClose and FormOpen each pass the whole formula data
    ''' set to one Math routine. All loops over every row of the data set's first table and
    ''' evaluates the rows one at a time, in table order. Any other mode does nothing.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal Mode As MathMode)
        Try

            ' The formula data set for EntityName is fetched from network preferences once and
            ' kept in oDSMathFunctions for later calls.
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
            End If

            ' The current item is used as an OpportunityProduct. A record of another type raises
            ' an exception that the Catch block logs.
            Dim prodCurrent As OpportunityProduct = EntityBindingSource.Current
            Dim opp As Opportunity = Nothing

            If Not prodCurrent.GetOpportunities() Is Nothing Then
                ' Only the first linked opportunity takes part in the formulas. It stays Nothing
                ' when GetOpportunities returns Nothing.
                opp = prodCurrent.GetOpportunities()(0)
            End If

            Select Case Mode
                Case MathMode.FieldChanged
                    Math.CalculateValueChanged(HostApplication, _
                                            HostFramework, _
                                            oDSMathFunctions, _
                                            EntityBindingSource.Current, _
                                            Nothing, _
                                            EntityManagerOpportunityProduct, _
                                            Nothing, _
                                            Nothing, _
                                            Nothing, _
                                            opp, _
                                            prodCurrent, _
                                            ACTTableName.TBL_PRODUCTS, _
                                            Me)

                Case MathMode.FormClose
                    Math.CalcuateOnFormClose(HostApplication, _
                                        HostFramework, _
                                        oDSMathFunctions, _
                                        EntityBindingSource.Current, _
                                        Nothing, _
                                        EntityManagerOpportunityProduct, _
                                        Nothing, _
                                        Nothing, _
                                        Nothing, _
                                        opp, _
                                        prodCurrent, _
                                        ACTTableName.TBL_PRODUCTS, _
                                        Me)

                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(HostApplication, _
                                       HostFramework, _
                                       oDSMathFunctions, _
                                       EntityBindingSource.Current, _
                                       Nothing, _
                                       EntityManagerOpportunityProduct, _
                                       Nothing, _
                                       Nothing, _
                                       Nothing, _
                                       opp, _
                                       prodCurrent, _
                                       ACTTableName.TBL_PRODUCTS, _
                                       Me)

                Case MathMode.All
                    For Each dataRowMath As DataRow In oDSMathFunctions.Tables(0).Rows
                        Math.CalculateMathRow(HostApplication, _
                                            HostFramework, _
                                            dataRowMath, _
                                            EntityBindingSource.Current, _
                                            Nothing, _
                                            EntityManagerOpportunityProduct, _
                                            Nothing, _
                                            Nothing, _
                                            Nothing, _
                                            opp, _
                                            prodCurrent, _
                                            ACTTableName.TBL_PRODUCTS, _
                                            Me)
                    Next
            End Select

        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            ' A missing assembly or file during formula evaluation opens an error dialog.
            ' Confirming with OK switches this entity's MathFormula.Language preference to C#.
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim frmError As New Gallanex.Common.Utilities.frmErrorVB(ex, "CalculateMathFunctions")
                If frmError.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                    Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Event-handler overload for one edited control. It commits that control's value, finds the
    ''' product field descriptor bound to it, passes the descriptor to CalculateProductMathFunctions
    ''' and writes the result back through cControl_Validated.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Validate and SaveValues run first so the bound record holds the typed value before
            ' the formulas read it.
            Me.Validate()

            ' Save active control's value to bound object.
            SaveValues(sender)

            Dim prodCurrent As OpportunityProduct = EntityBindingSource.Current
            Dim opp As Opportunity = Nothing

            If Not prodCurrent.GetOpportunities() Is Nothing Then
                opp = prodCurrent.GetOpportunities()(0)
            End If

            ' The control's ACTField is first matched as a field alias and then as a display name,
            ' so either naming scheme finds the descriptor.
            Dim FieldIsEncompassFNI3 As CustomEntityFieldDescriptor = Gallanex.Common.Classes.Products.GetFieldDescriptorByAlias(sender.ACTField, HostFramework.Products.OpportunityProductManager)

            If FieldIsEncompassFNI3 Is Nothing Then
                'Look for the field name; not the alias name; may be an old database
                FieldIsEncompassFNI3 = Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName(sender.ACTField, HostFramework.Products.OpportunityProductManager)
            End If

            ' If neither lookup matched, the descriptor is still Nothing here and is passed on as
            ' it is, together with the current product and its first opportunity.
            CalculateProductMathFunctions(HostApplication, _
                                    HostFramework, _
                                    oDSMathFunctions, _
                                    Nothing, _
                                    Nothing, _
                                    EntityManagerOpportunityProduct, _
                                    Nothing, _
                                    Nothing, _
                                    Nothing, _
                                    opp, _
                                    prodCurrent, _
                                    FieldIsEncompassFNI3, _
                                    ACTTableName.TBL_PRODUCTS, _
                                    False)

            ' Assign back to control.
            cControl_Validated(sender, e)

        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions")
        End Try
    End Sub

#End Region

End Class
