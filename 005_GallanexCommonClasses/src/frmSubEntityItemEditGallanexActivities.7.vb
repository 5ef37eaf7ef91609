' Handles the navigation-panel buttons of a form that edits one custom sub-entity record at a
' time, always the record at EntityBindingSource.Current. Navigation, save and math buttons call
' SaveChanges first and act only when it returns True; they then call UpdateNavBar so the menu
' state matches the record now shown. Printing either opens a print-entity dialog or captures the
' form's client area into a preview, based on shared network preferences. Formula recalculation
' reads a math-function data set that the MathMode overload loads once into oDSMathFunctions; the
' event-handler overload reuses that field without loading it.
Imports System.ComponentModel
Imports Gallanex.Common.Activities
Imports Gallanex.Common.Contacts
Imports Gallanex.Common.Opportunities
Imports Gallanex.Common.UI
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities

Imports DevComponents.DotNetBar
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

Partial Public Class frmSubEntityItemEditGallanexActivities
    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex

    ''' <summary>
    ''' Signatures for the sub-entity events this form raises; the delete handler below passes the
    ''' removed record as sender together with a CustomEntityItemEventArgs.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(sender As Object, e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Refreshes the navigation panel for the current record. Any exception is swallowed, so a
    ''' failed refresh never interrupts the save or move that called it.
    ''' </summary>
    Private Sub UpdateNavBar()
        Try
            usrPanelNavBar.UpdateNavBar(EntityBindingSource, Preferences_Entity.PreferenceFolderShared, String.Empty)
            Dim sParentEntityID As String = String.Empty
            Dim sParentEntityName As String = String.Empty
            ' A parent value that is Nothing leaves the string empty; a non-null value is read a
            ' second time to convert it.
            If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current) IsNot Nothing Then sParentEntityID = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current).ToString
            If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current) IsNot Nothing Then sParentEntityName = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current)

            ' Both parent values must be non-empty to enable Open Parent. For example, an ID of a
            ' GUID with an empty name still disables both parent menus.
            If sParentEntityID = String.Empty Or sParentEntityName = String.Empty Then
                usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If

            'designer
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                ' The designer menu is shown and enabled only for users who may modify the
                ' database; for everyone else it is hidden.
                usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If

            'layout
            usrPanelNavBar.mnuLayoutDropDown.Visible = Janus.Windows.UI.InheritableBoolean.False

        Catch ex As Exception
            'no errors to report
        End Try
    End Sub

    ''' <summary>
    ''' Sets DialogResult to OK before Close, so a caller that used ShowDialog can tell Save &amp;
    ''' Close from Cancel.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(sender As System.Object, e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub

    ''' <summary>
    ''' SaveChanges returning False skips both the refresh and the confirmation message.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If SaveChanges() Then
                UpdateNavBar()
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Each move button saves first; if the save fails, the position does not change.
    ''' </summary>
    Private Sub btnFirst_Click(sender As System.Object, e As System.EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveFirst()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnFirst_Click")
        End Try
    End Sub

    ''' <summary>
    ''' At the first record MovePrevious leaves the position at zero, because BindingSource keeps
    ''' Position within the list's range.
    ''' </summary>
    Private Sub btnBack_Click(sender As System.Object, e As System.EventArgs) Handles usrPanelNavBar.btnBackClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MovePrevious()
                UpdateNavBar()
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try
    End Sub

    Private Sub btnNext_Click(sender As System.Object, e As System.EventArgs) Handles usrPanelNavBar.btnNextClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveNext()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNext_Click")
        End Try
    End Sub

    Private Sub btnLast_Click(sender As System.Object, e As System.EventArgs) Handles usrPanelNavBar.btnLastClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveLast()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnLast_Click")
        End Try
    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            ' MessageBoxDefaultButton.Button2 makes No the default, so pressing Enter does not
            ' delete.
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The deleted record is kept before Remove, so CustomSubEntityDelete receives it as
                ' sender and in its event args. After Remove, Current is whichever record the
                ' binding source now points to.
                Dim oDeleted As Object = EntityBindingSource.Current
                EntityBindingSource.Remove(EntityBindingSource.Current)
                Dim oEventArgs As New CustomEntityItemEventArgs(oDeleted, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityDelete(oDeleted, oEventArgs)
                ' When the removed record was the last one, Current becomes Nothing and the form
                ' closes. Otherwise the record now current gets a late-bound Update, the panel is
                ' refreshed and NeedToRefreshList is set.
                If EntityBindingSource.Current IsNot Nothing Then
                    EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    NeedToRefreshList = True
                Else
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Creating a record from this form is not implemented; the message points the user to the
    ''' list's pop-up menu.
    ''' </summary>
    Private Sub btnNew_Click(sender As System.Object, e As System.EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            MessageBox.Show("Not supported at this time. Please right-click on the list and select 'New' from the pop-up menu.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Formulas are recalculated before the save, so the saved record holds the computed values.
    ''' </summary>
    Private Sub btnMath_Click(sender As System.Object, e As System.EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            CalculateMathFunctions(MathMode.All)

            If SaveChanges() Then
                UpdateNavBar()
                MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Sets DialogResult to Cancel before closing, so the caller can tell this from Save &amp;
    ''' Close.
    ''' </summary>
    Private Sub uiBtnCancel_Click(sender As System.Object, e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Prints an image of the form's client area straight to a print preview. Unlike
    ''' usrBtnPrint_Click, it does not save the record first.
    ''' </summary>
    Private Sub BtnQuickPrintClick_Click(sender As System.Object, e As System.EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Try
            Dim bPrintLandscape As Boolean = False

            Try
                'landscape
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintLandscape", "FALSE")
                ' The first print handler to run stores the default for this shared preference,
                ' FALSE here as in usrBtnPrint_Click. If reading the preference fails, the page
                ' stays portrait.
                bPrintLandscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch ex As Exception
                'there was an error. do nothing.
            End Try

            ' Margins are in hundredths of an inch, so 30 gives 0.3 inch on every side.
            Dim oMargins As New System.Drawing.Printing.Margins(30, 30, 30, 30)
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins = oMargins
            PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = bPrintLandscape

            ' The navigation panel and designer toolbar are hidden and the background is set to
            ' white, so the printed image shows only the record's fields.
            usrPanelNavBar.Visible = False
            usrPanelNavBar.Visible = False

            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
            Dim cBack As System.Drawing.Color = BackColor
            BackColor = Color.White

            Try
                ' DoEvents lets the form repaint with the hidden panels and white background
                ' before Print captures it.
                Application.DoEvents()
                PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
            Finally
                ' These restore steps run whether or not Print throws.
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                usrPanelNavBar.Visible = True
                BackColor = cBack
            End Try
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the record, then prints it in one of two ways. The save result is not checked, so
    ''' printing goes ahead even if the save failed.
    ''' </summary>
    Private Sub usrBtnPrint_Click(sender As System.Object, e As System.EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try
            SaveChanges()

            Dim bShowDialog As Boolean = False
            Dim bPrintLandscape As Boolean = False

            Try
                'show dialog
                If PreferencesNetwork.GetValue("QuickPrintButton") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintButton", "FALSE")
                ' When QuickPrintButton is exactly TRUE, the form-image branch below runs. An
                ' empty value is first stored as FALSE, which selects the print-entity dialog.
                bShowDialog = IIf(PreferencesNetwork.GetValue("QuickPrintButton") = "TRUE", True, False)

                'landscape
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintLandscape", "FALSE")
                bPrintLandscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch ex As Exception
                'there was an error. do nothing.
            End Try

            If bShowDialog = False Then
                Dim CustomEntities As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                Dim CustomEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                Dim Contact As Contact = Nothing
                Dim Company As Company = Nothing
                Dim Group As Group = Nothing

                ' These lists are late-bound calls on the current record. The first contact,
                ' company and group, if any, are passed to the dialog; a list that is Nothing or
                ' empty leaves its entity as Nothing.
                Dim ContactList As ContactList = EntityBindingSource.Current.GetContacts(Nothing)
                Dim CompanyList As CompanyList = EntityBindingSource.Current.GetCompanies(Nothing)
                Dim GroupList As GroupList = EntityBindingSource.Current.GetGroups(Nothing)

                If ContactList IsNot Nothing Then If ContactList.Count > 0 Then Contact = ContactList(0)
                If CompanyList IsNot Nothing Then If CompanyList.Count > 0 Then Company = CompanyList(0)
                If GroupList IsNot Nothing Then If GroupList.Count > 0 Then Group = GroupList(0)

                Dim dRow As DataRow = Nothing

                ' Tries to build a data row for the dialog from the grid's current row, filled
                ' with this activity's values. If reading the row fails, dRow stays Nothing; if
                ' filling it fails, the unfilled row is kept. Neither error is reported.
                If EntityGridEx IsNot Nothing Then
                    Try
                        dRow = EntityGridEx.GetRow.DataRow.Row
                        Activities.PopulateActivityRowGridEx(HostApplication, HostFramework, dRow, Activity, False, EntityGridEx, String.Empty, True, ParentEntityItem, ParentEntityManager, EntityBindingSource.Current, EntityManager, Nothing, 0, False, False)
                    Catch
                    End Try
                End If

                ' The dialog opens on the Details tab for the activity table. The custom entity
                ' list and its manager are passed as Nothing.
                Dim oDialog As New Common.DocEngine.frmDialogPrintEntity(HostApplication, HostFramework, Utilities.GallanexEnumorators.EntityViewMode.Open, Utilities.GallanexEnumorators.EntityTabMode.Details, ACTData.ACTTableName.TBL_ACTIVITY, String.Empty, dRow, EntityBindingSource.Current, EntityManager, ParentEntityItem, ParentEntityManager, CustomEntities, CustomEntityManager, Activity, Nothing, Contact, Company, Group, PreferencesNetwork, Preferences_Entity, 0, 0, 0)
                oDialog.ShowDialog()
                ' The dialog is disposed once ShowDialog returns, because a form shown modally is
                ' not disposed when it closes.
                oDialog.Dispose()
            Else
                ' Same capture as BtnQuickPrintClick_Click: 0.3 inch margins, print preview, and
                ' orientation from the landscape preference.
                Dim oMargins As New System.Drawing.Printing.Margins(30, 30, 30, 30)
                PrintForm1.PrinterSettings.DefaultPageSettings.Margins = oMargins
                PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
                PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = bPrintLandscape

                usrPanelNavBar.Visible = False
                usrPanelNavBar.Visible = False

                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
                Dim cBack As System.Drawing.Color = BackColor
                BackColor = Color.White

                Try
                    Application.DoEvents()
                    PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
                Finally
                    ' The Finally block puts back the toolbar, the panel and the background even
                    ' if Print throws.
                    If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                    usrPanelNavBar.Visible = True
                    BackColor = cBack
                End Try
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the parent record of the current sub-entity on its Settings tab. It reads the same two
    ''' fields UpdateNavBar uses to enable this menu.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(sender As System.Object, e As System.EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
        Try
            Dim sParentEntityID As String = String.Empty
            Dim sParentEntityName As String = String.Empty
            If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current) IsNot Nothing Then sParentEntityID = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current).ToString
            If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current) IsNot Nothing Then sParentEntityName = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current)

            If sParentEntityID = String.Empty Or sParentEntityName = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The parent name selects which sub-entity manager is used to find the parent. New
                ' Guid throws for text that is not a GUID; the outer Catch logs that error.
                Dim triggeringEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, sParentEntityName)
                Dim triggeringItem As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(sParentEntityID), triggeringEntityManager)
                ' If no record matches the GUID, nothing opens and no message is shown.
                If triggeringItem IsNot Nothing Then CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.Open, Utilities.GallanexEnumorators.EntityTabMode.Settings, triggeringItem, Nothing, triggeringEntityManager)
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Not wrapped in Try, so any exception from OpenDesigner goes to the caller.
    ''' </summary>
    Private Sub usrBtnDesigner_Click(sender As System.Object, e As System.EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        OpenDesigner()
    End Sub

    ''' <summary>
    ''' Chooses which formula pass runs: on a field change, on form open, on form close, or every
    ''' formula.
    ''' </summary>
    Public Enum MathMode
        FieldChanged
        FormOpen
        FormClose
        All
    End Enum

    ''' <summary>
    ''' First writes each direct child control's contents through SaveActivityFields. It then runs
    ''' the formula pass chosen by Mode. The two steps use separate Try blocks, so a failure while
    ''' writing fields still lets the calculation run.
    ''' </summary>
    Public Sub CalculateMathFunctions(Mode As MathMode)
        Try
            Dim oWindowObject As Control

            'save text to html fields
            For Each oWindowObject In Me.Controls
                SaveActivityFields(oWindowObject)
            Next
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions:SaveActivityFields")
        End Try

        Try
            ' The math-function data set for EntityName is loaded on the first call and kept in
            ' oDSMathFunctions for later calls on this form.
            If oDSMathFunctions Is Nothing Then oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)

            Select Case Mode
                Case MathMode.FieldChanged
                    Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.FormClose
                    Math.CalcuateOnFormClose(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.All
                    ' All evaluates every row of the data set's first table, one formula per row,
                    ' against the current record.
                    For Each oRow As DataRow In oDSMathFunctions.Tables(0).Rows
                        Math.CalculateMathRow(HostApplication, HostFramework, oRow, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                    Next
            End Select

        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions")
        End Try
    End Sub

    ''' <summary>
    ''' Event-handler form for a single edited control. Unlike the MathMode overload, it does not
    ''' load oDSMathFunctions, so the formulas used are whatever an earlier call loaded.
    ''' </summary>
    Public Sub CalculateMathFunctions(sender As Object, e As System.EventArgs)
        Try
            Dim oWindowObject As Control

            'save text to html fields
            For Each oWindowObject In Me.Controls
                SaveActivityFields(oWindowObject)
            Next
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions:SaveActivityFields")
        End Try

        Try
            Dim ACTField As String = String.Empty

            ' Only controls that expose an ACTField property take part. A sender without that
            ' property, or with a Nothing value, ends the method quietly; Exit Sub inside Try is
            ' allowed.
            If TypeDescriptor.GetProperties(sender)("ACTField") Is Nothing Then Exit Sub
            ACTField = TypeDescriptor.GetProperties(sender)("ACTField").GetValue(sender)
            If ACTField Is Nothing Then Exit Sub

            ' The field alias names the changed field, so CalculateValueChanged can receive that
            ' field's descriptor along with the current record.
            Dim oCustomFieldItem As Object = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

            Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, oCustomFieldItem, ACTData.ACTTableName.TBL_CUSTOM, Me)

        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions:2")
        End Try
    End Sub
End Class
