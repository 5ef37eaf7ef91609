' Edit form logic for one sub-entity record bound through EntityBindingSource. Every navigation
' and close button first runs SaveChanges, which validates, raises the before-save event (handlers
' may cancel), updates the record and raises the save event; the move happens only when it returns
' True. Afterwards UpdateNavBar refreshes the toolbar panel created by NavBarAdd, enabling parent
' links and the designer menu from the current record. FieldCalculationType checks a lazily
' loaded, cached math-function data set to tell whether a field is used by a formula. OpenDesigner
' saves, hides the form, shows the layout designer modally and then closes the form with
' DialogResult Ignore.
Option Explicit On

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Tools
Imports Act.Framework.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.DocEngine
Imports Gallanex.UI.Designer
Imports Janus.Windows.UI


Partial Public Class frmSubEntityItemEditGallanex
    Inherits Form

#Region "Event Members"
#End Region

    ''' <summary>
    ''' Returns 1 when an active formula references the field as ".name", 0 when an active row's
    ''' result field contains the name, -9 or -8 from inactive rows, and -1 when nothing matches or
    ''' any step throws. Matching is a case-insensitive substring test, so a column "AMOUNT" also
    ''' matches "AMOUNTDUE". Each later match overwrites the value, so row order matters. Example: a
    ''' row with formula "X.AMOUNT*2" gives 1, and a later active row with result field "AMOUNT"
    ''' turns it into 0.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer
        ' Function checks against current preference settings for field name

        Try
            ' The data set is loaded only on the first call and then kept in the field for later
            ' calls, so changes to the file after that are not seen.
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(PreferencesNetwork.PreferenceFolderShared & EntityName & ".MathFunctions.xml")
            End If

            ' The descriptor may be found by alias, display name or column name; if none matches
            ' it is Nothing and the method returns -1.
            Dim oFieldCalcType As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, EntityManager)

            If Not oFieldCalcType Is Nothing Then
                Dim nReturnValue As Integer = -1
                For Each oRow As DataRow In oDSMathFunctions.Tables(0).Rows
                    If oRow("Active") = True Then
                        ' A string compared with Nothing in Visual Basic is also equal when it is
                        ' empty, so an empty alias takes this branch and is never matched.
                        If oFieldCalcType.Alias = Nothing Then
                            If oRow("Formula").ToUpper.IndexOf("." & oFieldCalcType.DisplayName.ToUpper.Trim) <> -1 Then nReturnValue = 1
                            If oRow("Formula").ToUpper.IndexOf("." & oFieldCalcType.ColumnName.ToUpper.Trim) <> -1 Then nReturnValue = 1
                            ' Result-field tests come after the formula tests, so a field that is
                            ' both read and written by active rows ends up as 0.
                            If oRow("resultfield").toupper.indexof(oFieldCalcType.DisplayName.ToUpper.Trim) <> -1 Then nReturnValue = 0
                            If oRow("ResultField").ToUpper.IndexOf(oFieldCalcType.ColumnName.ToUpper.Trim) <> -1 Then nReturnValue = 0
                        Else
                            If oRow("Formula").ToUpper.IndexOf("." & oFieldCalcType.Alias.ToUpper.Trim) <> -1 Then nReturnValue = 1
                            If oRow("Formula").ToUpper.IndexOf("." & oFieldCalcType.DisplayName.ToUpper.Trim) <> -1 Then nReturnValue = 1
                            If oRow("Formula").ToUpper.IndexOf("." & oFieldCalcType.ColumnName.ToUpper.Trim) <> -1 Then nReturnValue = 1
                            If oRow("ResultField").ToUpper.IndexOf(oFieldCalcType.Alias.ToUpper.Trim) <> -1 Then nReturnValue = 0
                            If oRow("ResultField").ToUpper.IndexOf(oFieldCalcType.DisplayName.ToUpper.Trim) <> -1 Then nReturnValue = 0
                            If oRow("ResultField").ToUpper.IndexOf(oFieldCalcType.ColumnName.ToUpper.Trim) <> -1 Then nReturnValue = 0
                        End If
                    Else
                        ' Inactive rows are used only while no match has been found yet. An active
                        ' row later in the table can still overwrite -9 or -8.
                        If nReturnValue = -1 Then
                            If oRow("Formula").ToUpper.IndexOf("." & oFieldCalcType.DisplayName.ToUpper.Trim) <> -1 Then nReturnValue = -9
                            If oRow("ResultField").ToUpper.IndexOf(oFieldCalcType.DisplayName.ToUpper.Trim) <> -1 Then nReturnValue = -8
                        End If
                    End If
                Next

                Return nReturnValue
            End If

            Return -1

        Catch ex As Exception
            Return -1
        End Try

    End Function

    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, ByVal e As BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError
    End Sub

    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.DataMemberChanged
    End Sub

    ''' <summary>
    ''' A current item that is not a CustomSubEntityGallanex makes the cast fail, so handlers are
    ''' skipped and the error is only logged.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.CurrentChanged
        Try
            Dim oEventArgs As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName,
            EntityManager, EntityBindingSource, Nothing, Nothing)
            ' The current record itself is passed as sender, not the binding source.
            RaiseEvent CurrentSubItemChanged(EntityBindingSource.Current, oEventArgs)
        Catch ex As Exception
            LogError.Write(ex, "_EntityBindingSource_CurrentItemChanged")
        End Try
    End Sub

    ''' <summary>
    ''' This has no error handling, so an exception from a CurrentFieldValidated handler
    ''' reaches the caller.
    ''' </summary>
    Public Sub cControl_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender passed on is the control that was validated, so handlers can tell which field
        ' changed.
        Dim oEventArgs As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidated(sender, oEventArgs)
    End Sub

    Public Function SaveChanges(ByVal Save As Boolean) As Boolean
        Return SaveChanges()
    End Function

    ''' <summary>
    ''' Returns False when there is no current record, when validation fails, when a before-save
    ''' handler cancels, or when any exception is thrown. Each of these cases except the empty one
    ''' shows a message box.
    ''' </summary>
    Private Function SaveChanges() As Boolean

        Try

            If EntityBindingSource.Current Is Nothing Then
                Return False
            End If

            ' Form.Validate runs validation on the control that is losing focus, so a pending edit
            ' reaches the record before it is saved.
            If Validate() Then
                Dim oEventArgs As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityBeforeSave(EntityBindingSource.Current, oEventArgs)

                ' Handlers of the before-save event can set Cancel to stop the save; the save
                ' event is then not raised.
                If Not oEventArgs.Cancel Then
                    ' The record is written only when Preferences_Entity is set and the form was
                    ' not cancelled. The save event is still raised and True is returned when the
                    ' write is skipped.
                    If Not Preferences_Entity Is Nothing Then
                        If Not Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
                            EntityBindingSource.Current.Update()
                        End If
                    End If
                    RaiseEvent CustomSubEntitySave(EntityBindingSource.Current, oEventArgs)

                    ' The Item entry for the current record is set to False after a save and to
                    ' True after a cancelled one.
                    Me.Item(EntityBindingSource.Current) = False
                    Return True
                Else
                    Me.Item(EntityBindingSource.Current) = True
                    Return False
                End If
            Else
                Windows.Forms.MessageBox.Show("Could not save changes at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        Catch ex As OutOfMemoryException
            Windows.Forms.MessageBox.Show(ex.Message & vbCrLf & vbCrLf & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Dim sTemp As String = ex.Message
            If Not ex.InnerException Is Nothing Then
                sTemp = sTemp & vbCrLf & vbCrLf & "INNER: " & ex.InnerException.Message
            End If

            Windows.Forms.MessageBox.Show(sTemp, "Error Saving record", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            ' Log Error
            LogError.Write(ex, "SaveChanges")
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Puts the message on every control whose binding member exactly matches the given property
    ''' name. The comparison is case-sensitive, and an empty message clears the error icon.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, ByVal pErrorProvider As ErrorProvider, ByVal pstrDataSourcePropertyName As String, ByVal pstrErrorMessage As String)

        Try

            For Each ctlBinding As Binding In pBindingBase.Bindings
                With ctlBinding.BindingMemberInfo
                    If .BindingMember = pstrDataSourcePropertyName Then
                        pErrorProvider.SetError(ctlBinding.Control, pstrErrorMessage)
                    End If
                End With
            Next
        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try

    End Sub

    Public Sub RefreshUI()
        ' Makes the bound controls read the current record's values again.
        EntityBindingSource.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Each call builds a new panel docked at the top and assigns it to the WithEvents field.
    ''' Visual Basic then moves the toolbar Handles subscriptions below to the new instance.
    ''' </summary>
    Public Sub NavBarAdd()
        Try
            usrPanelNavBar = New usrPanelNavBarV2
            usrPanelNavBar.Dock = DockStyle.Top
            usrPanelNavBar.Location = New Point(0, 0)
            usrPanelNavBar.Name = "PanelNavBar"
            usrPanelNavBar.Size = New Size(828, 35)
            usrPanelNavBar.TabStop = False
            usrPanelNavBar.TabIndex = 99999
            Controls.Add(usrPanelNavBar)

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
    Private Sub OpenDesigner()
        ' Open designer
        Try
            ' Pending edits are saved before the designer opens. The result is ignored, so the
            ' designer opens even when the save fails.
            SaveChanges()
            NavBarRemove()

            Dim oDesigner As New DesignerShell(CurrentLayoutFileName, Me, EntityName, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), False, False)
            Me.Hide()

            Try

                ' The designer is modal over the host window while this form stays hidden.
                oDesigner.ShowDialog(HostApplication)

            Catch ex As System.IO.FileLoadException
                ' For an assembly load failure, the same assembly file is looked for in the
                ' runtime folder named by the image runtime version of the assembly that defines
                ' the exception type. It is also looked for in the Plugins folder under the
                ' application start-up path.
                If ex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                    Dim sFilePath As String = "C:\Windows\Microsoft.NET\Framework\" & ex.GetType.Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"
                    Dim sACTPluginFilePath As String = Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"

                    ' A copy is offered only when the runtime file exists and the plugin folder
                    ' has none yet. The user is asked to restart only when the copied file is
                    ' found afterwards.
                    If IO.File.Exists(sFilePath) Then
                        If IO.File.Exists(sACTPluginFilePath) = False Then
                            If MessageBox.Show("ERROR: Could not load file or assembly: " & ex.FileName & vbCr & _
                                               "Microsoft framework files access was denied." & vbCr & vbCr & _
                                               "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                IO.File.Copy(sFilePath, sACTPluginFilePath)
                                If IO.File.Exists(sACTPluginFilePath) Then
                                    MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & _
                                                    "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                End If
                            End If
                        End If
                    End If
                Else
                    LogError.Write(ex, ex.Message)
                End If
            Catch ex As Exception
                LogError.Write(ex, "OpenDesigner")
            End Try
            oDesigner.Dispose()

            ' Any other designer error is logged by the inner catch, and the form still
            ' closes here.
            DialogResult = System.Windows.Forms.DialogResult.Ignore
            Me.Close()

        Catch ex As Exception
            LogError.Write(ex, "OpenDesigner")
        End Try

    End Sub

    Private Sub UpdateNavBar()
        ' Update our panel fields

        Try
            usrPanelNavBar.UpdateNavBar(EntityBindingSource)


            Dim sParentEntityID As String = String.Empty
            Dim sParentEntityName As String = String.Empty
            ' The parent ID and name are read from the fields with the aliases ParentEntityID and
            ' ParentEntityName. A null value leaves the string empty.
            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current) Is Nothing Then sParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current).ToString
            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current) Is Nothing Then sParentEntityName = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current), String)

            ' Both parent menus are enabled only when both the ID and the name are non-empty.
            If sParentEntityID = String.Empty Or sParentEntityName = String.Empty Then
                usrPanelNavBar.mnuOpenParent.Enabled = InheritableBoolean.False
                usrPanelNavBar.mnuOpenParent1.Enabled = InheritableBoolean.False
            Else
                usrPanelNavBar.mnuOpenParent.Enabled = InheritableBoolean.True
                usrPanelNavBar.mnuOpenParent1.Enabled = InheritableBoolean.True
            End If

            ' Only users who may modify the database can use the designer

            If ACTData.CanUserModifyDatabase(HostFramework) Then
                ' A record that has not been saved yet gets no designer menu, even for users who
                ' may modify the database.
                If CBool(EntityBindingSource.Current.isnew) Then
                    usrPanelNavBar.mnuDesigner.Visible = InheritableBoolean.False
                Else
                    usrPanelNavBar.mnuDesigner.Visible = InheritableBoolean.True
                    usrPanelNavBar.mnuDesigner.Enabled = InheritableBoolean.True
                End If
            Else
                usrPanelNavBar.mnuDesigner.Visible = InheritableBoolean.False
                usrPanelNavBar.mnuDesigner.Enabled = InheritableBoolean.False
            End If

        Catch

        End Try

    End Sub

#Region "Toolbar code"
    Private Sub uiBtnSaveClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            ' The form closes with OK only after a successful save. A failed or cancelled save
            ' keeps it open.
            If SaveChanges() Then
                DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            ' The confirmation appears only when SaveChanges returns True. Failures show their own
            ' message inside SaveChanges.
            If SaveChanges() Then MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub

    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try
            ' Each move happens only after the current record saved, so a failed save keeps the
            ' user on the same record. UpdateNavBar then brings the menus in line with the new
            ' record.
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

            ' The overload with an argument calls the same save path as the other buttons.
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
            ' No is the default button, so pressing Enter does not delete.
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The removed record is kept for the delete event. After Remove the binding source
                ' points at the neighbouring record, so the Update below gets that one.
                Dim oDeleted As Object = EntityBindingSource.Current
                EntityBindingSource.Remove(oDeleted)

                Dim oEventArgs As New CustomEntityItemEventArgs(CType(oDeleted, CustomSubEntityGallanex), ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityDelete(oDeleted, oEventArgs)

                ' When the list is empty after the removal, the form closes. Otherwise the
                ' remaining list has to be refreshed later.
                If Not EntityBindingSource.Current Is Nothing Then
                    EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    NeedToRefreshList = True
                Else
                    Me.Close()
                End If
            End If

        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub

#End Region

End Class
