' Handles the navigation bar actions of a form that edits opportunity products: saving, moving
' between records, deleting, printing, switching layouts and running math formulas. Most actions
' call SaveChanges first and go on only when it returns True, then move EntityBindingSource and
' call UpdateNavBar so the menus match the new record. A layout switch saves, disposes every
' control and rebuilds the form through PopulateControls and NavBarAdd. Formula runs use a
' per-entity dataset cached in oDSMathFunctions and pass the current product and its first
' opportunity to the Math helpers. Handlers log exceptions through LogError and do not rethrow
' them.
Imports System.Collections.Generic
Imports System.Linq


Imports Act.UI
Imports System.Windows.Forms.Form
Imports Act.Framework
Imports Act.Framework.ActFramework
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Gallanex.Common.UI
Imports Act.Framework.CustomEntities
Imports Act.Framework.Histories
Imports Gallanex.Common.Utilities
Imports Act.Framework.Events
Imports Act.Framework.Files

Imports Gallanex.Common.Views
Imports Gallanex.Common.DocEngine
Imports Act.Utilities.Data


Imports DevExpress.XtraEditors

Imports Janus.Windows.GridEX

Imports VBA = Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports Microsoft.VisualBasic.PowerPacks

Partial Public Class frmEditProducts
    Inherits CustomControls.FormDataEntryGallanex


    ' These members repeat those of frmEditProducts.2.vb (which holds them with their backing fields); left out:
    'Public Property HostApplication As Object
    'Public Property HostFramework As Act.Framework.ActFramework
    'Private Property NeedToRefreshList As Boolean ' Just something to indicate that we need to refresh the parent list.

    'Public Property EntityName As String
    'Friend Property EntityManagerOpportunityProduct As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct)
    'Private WithEvents EntityBindingSource As BindingSource

    Private Sub UpdateNavBar()
        Try
            ' The nav bar may not exist yet, for example before NavBarAdd has run after a layout
            ' rebuild, so the refresh is skipped.
            If usrPanelNavBar Is Nothing Then Exit Sub
            usrPanelNavBar.UpdateNavBar(EntityBindingSource, Preferences_Entity.PreferenceFolderShared, CurrentLayoutFileName)

            ' Layouts are listed from the workgroup folder Toolkit\<EntityName> under Gallanex.
            ' For example, EntityName "Products" lists the files in
            ' ...\Gallanex\Toolkit\Products.
            usrLayoutDropdown.UpdateLayoutsDropDown(EntityBindingSource, HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName, CurrentLayoutFileName)

            ' Both values stay empty here, so the check below takes its first branch and the
            ' open-parent menu items end up disabled.
            Dim CompanyNo As String = String.Empty
            Dim ParentID As String = String.Empty

            If CompanyNo = String.Empty Or ParentID = String.Empty Then
                usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If

            ' The layout designer menu is shown and enabled only for users who may modify the
            ' database; other users neither see it nor can use it.
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False

            End If

        Catch ex As Exception
            ' Errors are logged and not rethrown, so a failed refresh leaves the form open with
            ' the menus in whatever state they had reached.
            LogError.Write(ex, "UpdateNavBar")
        End Try
    End Sub

#Region "Navbar actions"

    Private Sub uiBtnSaveClose_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            ' The form closes with DialogResult.OK only when the save succeeds; on a failed save
            ' it stays open with the edits in place.
            If SaveChanges() Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If SaveChanges() Then
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub
    ''' <summary>
    ''' First, Next and Last save before moving, and a failed save keeps the binding source on the
    ''' same record, so edits are never dropped by navigation.
    ''' </summary>
    Private Sub btnFirst_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try
            If SaveChanges() Then

                EntityBindingSource.MoveFirst()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnFirst_Click")
        End Try
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.btnBackClick
        Try
            ' Unlike the other move buttons, this one passes True to SaveChanges before stepping
            ' back.
            If SaveChanges(True) Then
                EntityBindingSource.MovePrevious()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.btnNextClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveNext()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNext_Click")
        End Try
    End Sub

    Private Sub btnLast_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.btnLastClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveLast()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnLast_Click")
        End Try
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            ' Button2 makes No the default, so pressing Enter does not delete.
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                EntityBindingSource.Remove(EntityBindingSource.Current)

                ' After Remove the binding source selects a neighbouring record if there is one.
                ' That record is updated and the nav bar refreshed. When the list is empty the
                ' form closes. Either way NeedToRefreshList is set so the parent list reloads.
                If EntityBindingSource.Current IsNot Nothing Then
                    EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    NeedToRefreshList = True
                Else
                    NeedToRefreshList = True
                    Me.Close()
                End If
            End If
        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub
    Private Sub btnNew_Click(sender As Object, ea As EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            ' The pending edits are saved first. No new record is created here; the user only sees
            ' a notice, and only when the save succeeded.
            If SaveChanges() Then
                MessageBox.Show("Not supported at this time. Please use the 'New' icon on the toolbar.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub

    Private Sub btnMath_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            ' Validate pushes the focused control's value into the binding before saving, so the
            ' formulas see the latest input. If validation fails, nothing is saved or
            ' recalculated.
            If Me.Validate = False Then Exit Sub
            If SaveChanges() Then
                CalculateMathFunctions(MathMode.All)
                ' Re-running the current-changed handler reloads the controls, so values changed
                ' by the formulas appear on screen.
                EntityBinding_CurrentChanged()
                UpdateNavBar()
                MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub

    Private Sub uiBtnCancel_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            ' Answering Yes closes with DialogResult.Cancel without calling SaveChanges. No is the
            ' default button.
            If MessageBox.Show("Are you sure you want to cancel all changes?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub

#Region "Form Printing Quick and Data"
    Private Sub BtnQuickPrintClick_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Try
            Dim Landscape As Boolean = False

            Try
                ' On first use the preference is empty, so it is written as "TRUE" and quick
                ' prints default to landscape. Any value other than "TRUE" gives portrait.
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then
                    PreferencesNetwork.SetValue("QuickPrintLandscape", "TRUE")
                End If

                ' IIf returns Object and converts to Boolean here. If reading or writing the
                ' preference throws, the empty Catch leaves Landscape as False.
                Landscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)

            Catch

            End Try

            ' System.Drawing.Printing.Margins are in hundredths of an inch, so each edge gets
            ' about 0.3 inch.
            Dim TempMargins As New System.Drawing.Printing.Margins(30, 30, 30, 30)
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins = TempMargins
            ' PrintToPreview shows a preview window instead of sending the page straight to the
            ' printer.
            PrintForm1.PrintAction = Drawing.Printing.PrintAction.PrintToPreview
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = Landscape

            ' The nav bar and designer toolbar are hidden so they do not appear in the
            ' printout. Both are shown again after printing, also when printing fails.
            Dim PreviousBackColor As Color = Me.BackColor
            Try
                usrPanelNavBar.Visible = False

                usrPanelNavBar.Visible = False
                ' The designer toolbar exists only in some layouts, so it is searched for by name
                ' and hidden only when found.
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                    ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
                End If

                Me.BackColor = Color.White
                ' DoEvents lets the form repaint with the controls hidden and the white background
                ' before the client area is captured; without it the old pixels could be printed.
                Application.DoEvents()
                PrintForm1.Print(Me, PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
            Finally
                ' The Finally block restores the toolbar, nav bar and original back colour even
                ' when printing throws.
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                    ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                End If

                usrPanelNavBar.Visible = True

                Me.BackColor = PreviousBackColor
            End Try

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    Private Sub usrBtnPrint_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try
            ' The host's current opportunity is saved and the view refreshed before the document
            ' is built, so the printout uses stored values. It prints that opportunity, not the
            ' product shown in this form.
            HostApplication.ApplicationState.CurrentOpportunity.Update()
            HostApplication.RefreshView(HostApplication.CurrentViewName)

            ' Create a PreferencesDataset object
            Dim pPreferencesDataSet As Object = New PreferencesDataSet(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "\Gallanex.Common.DocEngine\")

            ' The preferences dataset is read from the DocEngine folder under the Gallanex support
            ' folder in the preference path.
            Gallanex.Common.DocEngine.Document.OpportunityPrint(HostApplication, HostFramework, HostApplication.ApplicationState.CurrentOpportunity,
                                HostApplication.ApplicationState.CurrentOpportunity.Name,
                                Preferences_Entity, pPreferencesDataSet
                                )
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

#End Region

    Private Sub usrBtnOpenParent_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnOpenParentClick

    End Sub
    Private Sub usrBtnDesigner_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        OpenDesigner()
    End Sub

    Private Sub usrBtnActivity_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnActivityClick
        Try
            ' The new activity is of the "Call" type and is linked to the contacts of the current
            ' record.
            Dim pActivityType As Act.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityType("Call")
            Activities.CreateActivity(HostApplication, HostFramework, pActivityType, EntityBindingSource.Current.GetContacts(Nothing))
        Catch ex As Exception
            LogError.Write(ex, "usrBtnActivity_Click")
        End Try
    End Sub
    Private Sub usrBtnNote_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnNoteClick
        Try
            ' Contacts are attached to the note only when the binding source holds a
            ' CustomEntityList(Of CustomSubEntityGallanex). In every other case, including no
            ' binding source, a note without contacts is inserted.
            If EntityBindingSource Is Nothing Then
                HostApplication.UINoteManager.InsertNote()
            Else
                If TypeOf EntityBindingSource.DataSource Is CustomEntityList(Of CustomSubEntityGallanex) Then
                    HostApplication.UINoteManager.InsertNote(EntityBindingSource.Current.GetContacts(Nothing))
                Else
                    HostApplication.UINoteManager.InsertNote()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrBtnNote_Click")
        End Try
    End Sub
    Private Sub usrBtnHistory_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnHistoryClick
        Try
            ' The history dialog is modal, opens with an Unknown history type and is handed the
            ' contacts and opportunities of the current record. Using disposes it when it closes.
            Dim HistoryType = New HistoryType(SystemHistoryType.Unknown)
            Dim History As History
            Using pFrmRecordHistory As Gallanex.Common.Views.frmRecordHistoryExtended = New Gallanex.Common.Views.frmRecordHistoryExtended(HostApplication, HostFramework, PreferencesNetwork, HistoryType, EntityBindingSource.Current.GetContacts, EntityBindingSource.Current.GetOpportunities, History, "")
                pFrmRecordHistory.ShowDialog(Me)
            End Using
        Catch ex As Exception
            LogError.Write(ex, "usrBtnHistory_Click")
        End Try
    End Sub


#End Region

    Private Sub usrPanelNavBar_LayoutDropDownChanged(LayoutFileName As String) Handles usrPanelNavBar.LayoutDropDownChanged
        ' Layout file names from the nav bar are appended straight to the shared preference
        ' folder, with no separator added here.
        LayoutChanged(Preferences_Entity.PreferenceFolderShared & LayoutFileName)
    End Sub

    Private Sub usrLayoutDropdown_LayoutDropDownChanged(LayoutFileName As String) Handles usrLayoutDropdown.LayoutDropDownChanged
        ' The path matches the Toolkit\<EntityName> folder that UpdateNavBar lists in the layout
        ' dropdown, with the chosen file name added.
        LayoutChanged(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName & "\" & LayoutFileName)
    End Sub

    Private Sub LayoutChanged(LayoutFileNameAndPath As String)
        Try

            ' A path to a missing file changes nothing except the call to ResetLocation below.
            If CurrentLayoutFileExists(LayoutFileNameAndPath) Then
                ' The current record is saved before the controls are torn down. A failed save
                ' keeps the current layout and the unsaved edits.
                If Not SaveChanges() Then Exit Sub
                ' Only the bare file name is stored in the preference; the full path is kept in
                ' CurrentLayoutFileName for this session.
                Preferences_Entity.SetValue("Current.Product.LayoutFile", Gallanex.Common.Utilities.Computer.JustFileName(LayoutFileNameAndPath))
                Cursor.Current = Cursors.WaitCursor
                CurrentLayoutFileName = LayoutFileNameAndPath
                UnBindControls()
                ' Disposing a control removes it from Controls, so the loop runs from the end.
                ' With three controls it disposes indexes 2, 1 and 0, and no index shifts under
                ' it.
                For i As Integer = Me.Controls.Count - 1 To 0 Step -1
                    Me.Controls(i).Dispose()
                Next
                Me.Controls.Clear()

                ' A white panel docked to fill covers the form while the controls are rebuilt, and
                ' it is removed and disposed once the nav bar is back.
                Dim newpanel As New Panel()
                newpanel.BackColor = Color.White
                Me.Controls.Add(newpanel)
                newpanel.Dock = DockStyle.Fill
                newpanel.Visible = True
                newpanel.BringToFront()
                ' The flag is cleared before PopulateControls so binding setup runs again for the
                ' new controls.
                BindingsControlsCompleted = False

                PopulateControls()

                NavBarAdd()

                UpdateNavBar()

                Me.Controls.Remove(newpanel)
                newpanel.Dispose()

                Cursor.Current = Cursors.Default

            End If

            ' ResetLocation runs whether or not the layout was switched.
            ResetLocation()

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_LayoutDropDownChanged")
        End Try
    End Sub


    Public Sub CalculateMathFunctions(Mode As MathMode)
        Try
            ' The formula dataset for this entity is loaded on first use and then reused from
            ' oDSMathFunctions for later calls.
            If oDSMathFunctions Is Nothing Then oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)

            Dim currentOpStepProduct As OpportunityProduct = Me.EntityBindingSource.Current
            Dim currentOpprotunity As Opportunity = Nothing
            ' A product can belong to several opportunities; only the first returned one is passed
            ' on, and Nothing is passed when none are returned.
            If currentOpStepProduct.GetOpportunities(Nothing) IsNot Nothing Then currentOpprotunity = currentOpStepProduct.GetOpportunities(Nothing)(0)
            Select Case Mode
                Case MathMode.FieldChanged
                    Math.CalculateValueChanged(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Me.EntityBindingSource.Current, Nothing, Me.EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, currentOpprotunity, currentOpStepProduct, ACTData.ACTTableName.TBL_PRODUCTS, Me)
                Case MathMode.FormClose
                    Math.CalcuateOnFormClose(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Me.EntityBindingSource.Current, Nothing, Me.EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, currentOpprotunity, currentOpStepProduct, ACTData.ACTTableName.TBL_PRODUCTS, Me)
                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Me.EntityBindingSource.Current, Nothing, Me.EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, currentOpprotunity, currentOpStepProduct, ACTData.ACTTableName.TBL_PRODUCTS, Me)
                Case MathMode.All
                    ' All runs every formula row in the first table of the dataset in row order,
                    ' whatever trigger each row is set for.
                    For Each pDataRow As DataRow In Me.oDSMathFunctions.Tables(0).Rows
                        Math.CalculateMathRow(Me.HostApplication, Me.HostFramework, pDataRow, Me.EntityBindingSource.Current, Nothing, Me.EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, currentOpprotunity, currentOpStepProduct, ACTData.ACTTableName.TBL_PRODUCTS, Me)
                    Next
            End Select
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            ' Failures to load an assembly or find a file show an error dialog. Confirming it with
            ' OK switches the entity's formula language preference to "C#".
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim pForm As New frmErrorVB(ex, "CalculateMathFunctions")
                If pForm.ShowDialog(HostApplication) = System.Windows.Forms.DialogResult.OK Then
                    Me.Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If
            End If
        End Try
    End Sub

    ''' <summary>This sub will be called when a text box is validated and it will calculate math formula that should be executed when a field is changed.
    ''' It will also save changes to the sender control.</summary>
    ''' <param name="sender">Text box calling this sub.</param>
    ''' <param name="e"> </param>
    ''' <remarks></remarks>
    Public Sub CalculateMathFunctions(sender As Object, e As EventArgs)
        Try
            ' Validate commits pending bound edits, and SaveValues stores the sender's value
            ' before the formulas read the record.
            Me.Validate()
            SaveValues(sender)

            Dim currentOpStepProduct As OpportunityProduct = Me.EntityBindingSource.Current
            Dim currentOpprotunity As Opportunity = Nothing
            If currentOpStepProduct.GetOpportunities(Nothing) IsNot Nothing Then currentOpprotunity = currentOpStepProduct.GetOpportunities(Nothing)(0)
            ' The sender is late bound and must expose ACTField. The field is looked up by alias
            ' first and by display name when the alias gives no match.
            Dim pFieldDescriptor = Gallanex.Common.Classes.Products.GetFieldDescriptorByAlias(sender.ACTField, Me.HostFramework.Products.OpportunityProductManager)
            If pFieldDescriptor Is Nothing Then pFieldDescriptor = Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName(sender.ACTField, Me.HostFramework.Products.OpportunityProductManager)


            ' Only the formulas tied to the changed field's descriptor run here, and the results
            ' are not saved to the database at this step.
            CalculateProductMathFunctions(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Nothing, Nothing, Me.EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, currentOpprotunity, currentOpStepProduct, pFieldDescriptor, ACTData.ACTTableName.TBL_PRODUCTS, False)

            ' The control's normal validated handling runs after the formulas, so it sees the
            ' values they produced.
            cControl_Validated(sender, e)

        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions")
        End Try
    End Sub

End Class
