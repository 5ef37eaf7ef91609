' Edits one custom sub-entity record. The navigation panel's events save the current record and
' move through EntityBindingSource, delete the record, print it, open its parent or launch the
' layout designer. Save & Close, the four move buttons and the math button all call SaveChanges
' first and act only when it returns True, so a failed save leaves the position and the form as
' they were. UpdateNavBar runs after each successful move or recalculation to refresh the panel
' and the open-parent menu items. The form closes with OK after Save & Close, Ignore after a
' delete and Cancel after cancel or the designer, so the caller can tell the outcomes apart.
Imports System.Collections.Generic
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports System.ComponentModel
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Shared.Design
Imports Act.UI
Imports Act.UI.Utilities
Imports Act.Framework.CoreEntities.Visualization
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports DevExpress.RichEdit.Export
Imports DevExpress.XtraRichEdit

Partial Public Class frmSubEntityItemEditSmartNotes
    Inherits System.Windows.Forms.Form

    #Region "Properties"

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' Hides this form and shows the designer shell modally for this entity's layout file and
    ''' custom entity descriptor. The form then closes with Cancel whether the designer returned
    ''' normally or failed, so the edit form is not shown again after designing.
    ''' </summary>
    Private Sub OpenDesigner()

        Try
            Dim EntityName As String = Nothing

            NavBarRemove()

            EntityName = Me.GetEntityName

            Dim frmEdit = New Gallanex.UI.Designer.DesignerShell(Me.DLYLayoutFileName, Me, EntityName, HostApplication, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), False, False)

            Me.Hide()

            Try

                frmEdit.ShowDialog()

            Catch exp As System.IO.FileLoadException

                ' When an assembly cannot be loaded, the handler looks for a DLL of the same name
                ' in the .NET Framework folder for the runtime version and offers to copy it into
                ' the Plugins folder under the startup path. The message tells the user a restart
                ' is needed for the copy to be picked up. Any other FileLoadException is only
                ' logged.
                If exp.Message.Substring(0, 31) = "Could not load file or assembly" Then

                    Dim AssemblyFileName As String = New System.Reflection.AssemblyName(exp.FileName).Name
                    ' The assembly name is parsed from the exception's full display name, so
                    ' version and culture are dropped. For example, with runtime version
                    ' v4.0.30319 and assembly X, the source is
                    ' C:\Windows\Microsoft.NET\Framework\v4.0.30319\X.dll and the target is
                    ' <startup path>\Plugins\X.dll.
                    Dim FilePath As String = "C:\Windows\Microsoft.NET\Framework\" & exp.GetType.Assembly.ImageRuntimeVersion & "\" & AssemblyFileName & ".dll"
                    Dim FilePathNew As String = System.Windows.Forms.Application.StartupPath & "\Plugins\" & AssemblyFileName & ".dll"

                    If System.IO.File.Exists(FilePath) Then
                        ' Nothing is offered when the file already exists in Plugins. File.Copy
                        ' without the overwrite flag would throw in that case.
                        If Not System.IO.File.Exists(FilePathNew) Then
                            If MessageBox.Show("ERROR: Could not load file or assembly: " & exp.FileName & ControlChars.Cr & "Microsoft framework files access was denied." & ControlChars.Cr & ControlChars.Cr & "Do you want to correct this other plug-ins behavior?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                                System.IO.File.Copy(FilePath, FilePathNew)
                                If System.IO.File.Exists(FilePathNew) Then
                                    MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & ControlChars.Cr & ControlChars.Cr & "Please restart ACT!.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                    End If

                Else

                    LogError.Write(exp, exp.Message)

                End If

            Catch ex As Exception
                LogError.Write(ex, "ToolKitDesigner")
            End Try

            ' Reached after the designer closes or after its exception has been handled above.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()

        Catch ex As Exception
            LogError.Write(ex, "ToolKitDesigner")
        End Try

    End Sub

    ''' <summary>
    ''' Refreshes the navigation panel from the binding source using the shared preference folder.
    ''' It enables both open-parent menu items only when the current record has both a parent ID and
    ''' a parent entity name. Any exception is discarded, so a navigation handler still completes
    ''' after its move.
    ''' </summary>
    Private Sub UpdateNavBar()

        Try

            If ACTAPPFunctions.FindControlByName("BackgroundGradient", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("BackgroundGradient", Me).Text = String.Empty

            If usrPanelNavBar IsNot Nothing Then

                usrPanelNavBar.UpdateNavBar(EntityBindingSource, Preferences_Entity.PreferenceFolderShared, String.Empty)

                Dim pID As String = String.Empty
                Dim pName As String = String.Empty

                ' Each field descriptor is looked up by alias on every access. A null value leaves
                ' the string empty; for example, a record with an ID but no name still disables
                ' both menu items.
                If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                    pID = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current).ToString
                End If

                If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                    pName = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current)
                End If

                If pID = String.Empty Or pName = String.Empty Then
                    usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Else
                    usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region 'Methods

#Region "WinForms"

    ''' <summary>
    ''' After a successful save, bindings are cleared only on the form's direct child controls;
    ''' nested controls keep theirs. The form then closes with OK. If the save fails, the form stays
    ''' open.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(sender As Object, e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick

        Try

            If SaveChanges() Then

                For Each c As Control In Me.Controls
                    c.DataBindings.Clear()
                Next

                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()

            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try

    End Sub

    ''' <summary>
    ''' A failed save is turned into an exception so that it is logged under this handler's name.
    ''' The form stays open in either case.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.btnSaveClick

        Try

            If SaveChanges() Then
            Else
                Throw New Exception("Error: Could not save at this time.")
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Each move button saves the current record first. When SaveChanges returns False, both the
    ''' move and the nav bar refresh are skipped.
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

            If SaveChanges() Then

                ' BindingSource.MovePrevious on the first record leaves the position unchanged,
                ' but the record has still been saved and the nav bar is refreshed.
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

                ' MoveNext on the last record likewise leaves the position unchanged after the
                ' save.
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

    ''' <summary>
    ''' This handler is also wired to lblClose.Click, so clicking that label runs the same
    ''' confirm-and-delete path. No is the default button, so pressing Enter keeps the record.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles lblClose.Click, usrPanelNavBar.btnDeleteClick

        Try

            If MessageBox.Show("Are you sure you want to delete?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                ' Current is captured before Remove, so the event and its args carry
                ' the record that was deleted.
                Dim deletedItem As Object = EntityBindingSource.Current
                EntityBindingSource.Remove(deletedItem)

                ' The event arguments carry the removed item, the parent item, the entity name,
                ' the manager and the binding source; the last two arguments are Nothing.
                Dim item As New CustomEntityItemEventArgs(deletedItem, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityDelete(deletedItem, item)

                ' Ignore tells the caller that the record was deleted, which differs from the OK
                ' of a save or the Cancel of a cancel.
                Me.DialogResult = System.Windows.Forms.DialogResult.Ignore
                Me.Close()

            End If

        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try

    End Sub

    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.btnNewClick

        Try

            MessageBox.Show("Not implemented at this time. Please right-click on the list and select 'New' from the pop-up menu.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try

    End Sub

    Private Sub btnMath_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.btnMathClick

        Try

            ' Formulas are recalculated before the save, so the computed values are written with
            ' the record. The confirmation appears only when the save succeeds.
            CalculateMathFunctions()
            If SaveChanges() Then
                UpdateNavBar()
                MessageBox.Show("Math formulas were recalculated and applied to this record.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Closes without calling SaveChanges, so edits not yet saved are not written by this handler.
    ''' </summary>
    Private Sub uiBtnCancel_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnCancelClick

        Try

            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try

    End Sub

    Private Sub usrBtnPrint_Click(sender As Object, e As System.EventArgs) Handles usrPanelNavBar.BtnPrintClick

        Try

            Dim UseQuickPrint As Boolean = False
            Dim UseQuickPrintLandscape As Boolean = False

            Try

                ' Missing preferences are first written back as "FALSE", so both network keys
                ' exist after the first print. If reading or writing fails, both flags stay False
                ' and the full print dialog is used.
                If PreferencesNetwork.GetValue("QuickPrintButton") = String.Empty Then
                    PreferencesNetwork.SetValue("QuickPrintButton", "FALSE")
                End If
                UseQuickPrint = IIf(PreferencesNetwork.GetValue("QuickPrintButton") = "TRUE", True, False)

                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then
                    PreferencesNetwork.SetValue("QuickPrintLandscape", "FALSE")
                End If
                UseQuickPrintLandscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)

            Catch ex As Exception

            End Try

            If Not UseQuickPrint Then

                Dim ActivitiesList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                ' This local shadows the form's EntityManager member inside this block.
                ' Me.EntityManager is passed explicitly below, while this local and ActivitiesList
                ' are passed as Nothing.
                Dim EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                Dim contact As Contact = Nothing
                Dim company As Company = Nothing
                Dim group As Group = Nothing

                ' Only the first linked contact, company and group are passed to the print dialog.
                ' A null or empty list leaves the matching argument as Nothing.
                Dim contacts As ContactList = Me.EntityBindingSource.Current.GetContacts(Nothing)
                Dim companies As CompanyList = Me.EntityBindingSource.Current.GetCompanies(Nothing)
                Dim groups As GroupList = Me.EntityBindingSource.Current.GetGroups(Nothing)

                If contacts IsNot Nothing Then
                    If contacts.Count > 0 Then contact = contacts(0)
                End If
                If companies IsNot Nothing Then
                    If companies.Count > 0 Then company = companies(0)
                End If
                If groups IsNot Nothing Then
                    If groups.Count > 0 Then group = groups(0)
                End If

                Dim idataGrid As DataRow = Nothing

                If Me.EntityGridEx IsNot Nothing Then
                    ' If the grid's current row cannot be read, the error is ignored and the
                    ' dialog receives a null row.
                    Try
                        idataGrid = Me.EntityGridEx.GetRow().DataRow.Row
                    Catch ex As Exception
                    End Try
                End If

                Dim framework As New frmDialogPrintEntity(
                        Me.HostApplication,
                        Me.HostFramework,
                        Me.EntityViewMode,
                        Me.EntityTabMode,
                        ACTData.ACTTableName.TBL_CUSTOM,
                        String.Empty,
                        idataGrid,
                        Me.EntityBindingSource.Current,
                        Me.EntityManager,
                        Me.ParentEntityItem,
                        Me.ParentEntityManager,
                        ActivitiesList,
                        EntityManager,
                        Nothing,
                        Nothing,
                        contact,
                        company,
                        group,
                        Me.PreferencesNetwork,
                        Me.Preferences_Entity, 0, 0, 0)

                framework.ShowDialog()


            Else

                ' Margins are measured in hundredths of an inch, so 30 on each side gives 0.3
                ' inch.
                Dim eMargin As New System.Drawing.Printing.Margins(30, 30, 30, 30)

                PrintForm1.PrinterSettings.DefaultPageSettings.Margins = eMargin
                PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview

                ' The landscape preference read above applies only to quick print. The full dialog
                ' path never uses it.
                PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = UseQuickPrintLandscape

                ' The navigation panel and the designer toolbar are hidden so they do not appear
                ' in the captured client area.
                Me.usrPanelNavBar.Visible = False

                usrPanelNavBar.Visible = False
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False

                Dim oldBackground As System.Drawing.Color = Me.BackColor
                Me.BackColor = Color.White
                ' DoEvents lets the form repaint without those panels and with the white
                ' background before PrintForm captures it.
                Application.DoEvents()

                Try
                    PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
                Finally
                    ' Hidden controls and the background colour are restored after printing, also
                    ' when it fails.
                    If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True

                    usrPanelNavBar.Visible = True

                    Me.BackColor = oldBackground
                End Try

            End If

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the parent ID and name the same way UpdateNavBar does. The ID must parse as a GUID;
    ''' otherwise New Guid throws and the error is logged. The parent's manager is looked up by the
    ''' stored entity name, and the parent opens in its own edit form with this form's view and tab
    ''' modes. If no record matches the GUID, nothing opens.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnOpenParentClick

        Try
            Dim pID As String = String.Empty
            Dim pName As String = String.Empty

            If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                pID = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current).ToString
            End If

            If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                pName = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current)
            End If

            If pID = String.Empty Or pName = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                Dim pEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, pName)
                Dim pEntityItem As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(pID), pEntityManager)

                If pEntityItem IsNot Nothing Then
                    CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, Me.EntityViewMode, Me.EntityTabMode, pEntityItem, Nothing, pEntityManager)
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try

    End Sub

    ''' <summary>
    ''' The designer closes this form when it returns, so any edits not yet saved are not written
    ''' here.
    ''' </summary>
    Private Sub usrBtnDesigner_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnDesignerClick

        OpenDesigner()

    End Sub

#End Region 'WinForms

End Class
