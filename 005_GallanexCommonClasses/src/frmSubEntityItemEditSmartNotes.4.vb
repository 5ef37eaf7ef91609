' Displays and edits one sub-entity item, a smart note, bound through EntityBindingSource, and
' tells the host what happens through events. AddSkin finds the menu-bar and resize panels by name
' and attaches their mouse handlers. ShowEntity or ShowEntityDialog then displays the form; if
' showing throws FormatException, they offer to clear the data bindings and show it again.
' SetBinding walks the control tree once, giving each control the form's context and binding its
' ACTField. On close, two Closing handlers read DialogResult to decide between discarding, keeping
' the form open, or calling SaveChanges, which raises before-save and save events that can veto
' the save.
Imports Act.Shared.Collections
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework
Imports Act.UI
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities

Imports DevComponents.DotNetBar.SuperGrid

Partial Public Class frmSubEntityItemEditSmartNotes
    Inherits System.Windows.Forms.Form


#Region "Configure SkinEngine"


    ''' <summary>
    ''' Each panel is optional: FindControlByName returns Nothing when the name is absent, and that
    ''' panel is skipped. The left panel's click goes to the slide handler and the right panel's
    ''' click closes the form. Each panel gets two MouseHover handlers, the shared highlight and a
    ''' per-panel tooltip. Any failure is logged, and the handlers attached before it stay in place.
    ''' </summary>
    Private Sub AddSkin()

        Try
            pnlMenuBarLeft = ACTAPPFunctions.FindControlByName("pnlMenuBarLeft", Me)
            If Not pnlMenuBarLeft Is Nothing Then
                AddHandler pnlMenuBarLeft.MouseHover, AddressOf pnlMenuBar_MouseHover
                AddHandler pnlMenuBarLeft.MouseLeave, AddressOf pnlMenuBar_MouseLeave
                AddHandler pnlMenuBarLeft.Click, AddressOf lblSlideButton_Click
                AddHandler pnlMenuBarLeft.MouseHover, Sub() pnlMenuBarLeft_Tooltip_MouseHover()

            End If
            pnlMenuBarCenter = ACTAPPFunctions.FindControlByName("pnlMenuBarFill", Me)
            If Not pnlMenuBarCenter Is Nothing Then

                AddHandler pnlMenuBarCenter.MouseHover, AddressOf pnlMenuBar_MouseHover
                AddHandler pnlMenuBarCenter.MouseLeave, AddressOf pnlMenuBar_MouseLeave
                AddHandler pnlMenuBarCenter.MouseHover, Sub() pnlMenuBarCenter_Tooltip_MouseHover()
            End If

            pnlMenuBarRight = ACTAPPFunctions.FindControlByName("pnlMenuBarRight", Me)
            If Not pnlMenuBarRight Is Nothing Then
                AddHandler pnlMenuBarRight.MouseHover, AddressOf pnlMenuBar_MouseHover
                AddHandler pnlMenuBarRight.MouseLeave, AddressOf pnlMenuBar_MouseLeave
                AddHandler pnlMenuBarRight.Click, AddressOf lblClose_Click
                AddHandler pnlMenuBarRight.MouseHover, Sub() pnlMenuBarRight_Tooltip_MouseHover()
            End If

            ResizeMeButton = ACTAPPFunctions.FindControlByName("ResizeMeButton", Me)
            If Not ResizeMeButton Is Nothing Then
                ' The designer image is removed so that the image taken from smallImageList by key
                ' is what is shown. BringToFront keeps the grip above the other controls so that
                ' it receives the drag events.
                ResizeMeButton.Image = Nothing
                ResizeMeButton.ImageList = smallImageList
                ResizeMeButton.ImageKey = "SmartNote_Resize7.bmp"
                ResizeMeButton.BringToFront()
                AddHandler ResizeMeButton.MouseDown, AddressOf lblResizer_MouseDown
                AddHandler ResizeMeButton.MouseUp, AddressOf lblResizer_MouseUp
                AddHandler ResizeMeButton.MouseMove, AddressOf lblResizer_MouseMove
            End If

            ResizeMeButton_Top = ACTAPPFunctions.FindControlByName("pnlresize_Top", Me)
            If Not ResizeMeButton_Top Is Nothing Then
                AddHandler ResizeMeButton_Top.MouseDown, AddressOf ResizeMeButton_Top_MouseDown
                AddHandler ResizeMeButton_Top.MouseUp, AddressOf ResizeMeButton_Top_MouseUp
                AddHandler ResizeMeButton_Top.MouseMove, AddressOf ResizeMeButton_Top_MouseMove
            End If

            ResizeMeButton_Bottom = ACTAPPFunctions.FindControlByName("pnlresize_Bottom", Me)
            If Not ResizeMeButton_Bottom Is Nothing Then
                AddHandler ResizeMeButton_Bottom.MouseDown, AddressOf ResizeMeButton_Bottom_MouseDown
                AddHandler ResizeMeButton_Bottom.MouseUp, AddressOf ResizeMeButton_Bottom_MouseUp
                AddHandler ResizeMeButton_Bottom.MouseMove, AddressOf ResizeMeButton_Bottom_MouseMove
            End If

            ResizeMeButton_Left = ACTAPPFunctions.FindControlByName("pnlresize_Left", Me)
            If Not ResizeMeButton_Left Is Nothing Then
                AddHandler ResizeMeButton_Left.MouseDown, AddressOf ResizeMeButton_Left_MouseDown
                AddHandler ResizeMeButton_Left.MouseUp, AddressOf ResizeMeButton_Left_MouseUp
                AddHandler ResizeMeButton_Left.MouseMove, AddressOf ResizeMeButton_Left_MouseMove
            End If

            ResizeMeButton_Right = ACTAPPFunctions.FindControlByName("pnlresize_Right", Me)
            If Not ResizeMeButton_Right Is Nothing Then
                AddHandler ResizeMeButton_Right.MouseDown, AddressOf ResizeMeButton_Right_MouseDown
                AddHandler ResizeMeButton_Right.MouseUp, AddressOf ResizeMeButton_Right_MouseUp
                AddHandler ResizeMeButton_Right.MouseMove, AddressOf ResizeMeButton_Right_MouseMove
            End If

            ' Attaching the skin always leaves the form undocked.
            isDocked = False

        Catch ex As Exception
            LogError.Write(ex, "AddSkin")
        End Try

    End Sub

    ''' <summary>
    ''' Uses the non-modal Show, so control returns at once, and every path ends by returning
    ''' Cancel. Callers therefore learn the outcome only from the events, not from the return value.
    ''' An error inside AddSkin is ignored and the form is still shown. A HostApplication that is
    ''' not a Form fails the cast and ends in the general catch.
    ''' </summary>
    Public Function ShowEntity() As DialogResult
        Try
            AddSkin()
        Catch ex As Exception

        End Try
        Try
            If Not HostApplication Is Nothing Then
                Show(CType(HostApplication, Form))
            Else
                Show()
            End If
        Catch ex As System.FormatException

            ' FormatException here comes from displaying the data. Answering Yes clears only the
            ' bindings of the form's direct child controls, so bindings on controls nested inside
            ' containers remain. The form is then shown again.
            If MessageBox.Show(ex.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                '            User has selected to remove all bindings so we can open the form in the designer without a crash.
                For Each ctrl As Control In Me.Controls
                    ctrl.DataBindings.Clear()
                Next
                Try
                    Show()
                Catch ex2 As Exception
                    LogError.Write(ex2, "ShowEntity:System.FormatException")
                End Try
                Return DialogResult.Cancel

            End If
        Catch ex As System.OutOfMemoryException
            ' After an out-of-memory error the user is only told about it; the method then falls
            ' through and returns Cancel.
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As System.Exception
            LogError.Write(ex, "ShowEntity:System.Exception")
            Return DialogResult.Cancel

        End Try
        Return DialogResult.Cancel
    End Function
    ''' <summary>
    ''' Same recovery logic as ShowEntity, but modal, and on success the real dialog result is
    ''' returned. Unlike ShowEntity, AddSkin is not called here. In the FormatException fallback,
    ''' the result of the second ShowDialog is discarded and Cancel is returned.
    ''' </summary>
    Public Function ShowEntityDialog() As DialogResult
        Try


            If Not HostApplication Is Nothing Then
                Return ShowDialog(CType(HostApplication, Form))
            Else
                Return ShowDialog()
            End If
        Catch ex As System.FormatException

            If MessageBox.Show(ex.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                '            User has selected to remove all bindings so we can open the form in the designer without a crash.
                For Each ctrl As Control In Me.Controls
                    ctrl.DataBindings.Clear()
                Next
                Try
                    ShowDialog()
                Catch ex2 As Exception
                    LogError.Write(ex2, "ShowEntityDialog:System.FormatException")
                End Try
                Return DialogResult.Cancel

            End If
        Catch ex As System.OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Catch ex As System.Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel
        End Try
        Return DialogResult.Cancel
    End Function
    ''' <summary>
    ''' Acts on the DialogResult that is current when the form closes. Abort keeps the form open,
    ''' Cancel lets it close without saving, and Ignore closes while still raising FormClose. Any
    ''' other value, such as OK or None, goes through SaveChanges, and a failed save keeps the form
    ''' open.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try

            If DialogResult = DialogResult.Abort Then
                e.Cancel = True
            ElseIf DialogResult = DialogResult.Cancel Then
                e.Cancel = False
            ElseIf DialogResult = DialogResult.Ignore Then
                RaiseEvent FormClose(Me, New System.EventArgs)

            Else

                If SaveChanges() Then
                    e.Cancel = False
                    RaiseEvent FormClose(Me, New System.EventArgs)
                Else
                    e.Cancel = True
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try

    End Sub

    ''' <summary>
    ''' Second handler on the same Closing event, and it acts only on Cancel. If the user declines
    ''' the prompt, e.Cancel is set and DialogResult becomes Abort; the other handler also cancels
    ''' the close on Abort. The outcome is therefore the same whichever handler runs first.
    ''' </summary>
    Private Sub FormClosing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If DialogResult = DialogResult.Cancel Then
            If MessageBox.Show("Are you sure you want to cancel changes?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                e.Cancel = False
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                ' The cancel event receives the item that is current when the user confirms, so
                ' listeners can roll back or discard it.
                Dim cEventArgs As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource)
                RaiseEvent CustomSubEntityCancel(EntityBindingSource.Current, cEventArgs)
                RaiseEvent FormClose(Me, New System.EventArgs)

            Else
                e.Cancel = True
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If


        End If

    End Sub
#End Region
    ''' <summary>
    ''' The flag is set before any control is bound. A failure partway through therefore leaves the
    ''' flag set, and later calls do nothing. Running it only once also stops the Validated handlers
    ''' from being attached twice.
    ''' </summary>
    Public Sub SetBinding()

        Try
            If BindingsControlsCompleted Then Exit Sub
            BindingsControlsCompleted = True

            For Each ctrl As Control In Me.Controls
                BindControl(ctrl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try

    End Sub
    ''' <summary>
    ''' Works through TypeDescriptor, so any control type that exposes a property with one of these
    ''' names receives the form's value. No common base type or interface is needed.
    ''' </summary>
    Private Sub BindControl(cControl As Control)
        Try

            ' Handlers run in the order they are added, so CalculateMathFunctions runs before
            ' CurrentFieldValidating is raised for the same control.
            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
            AddHandler cControl.Validated, AddressOf cControl_Validated

            Dim strACTField As String = String.Empty

            If TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, HostFramework)

            End If
            If TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, HostApplication)

            End If
            If TypeDescriptor.GetProperties(cControl)("ParentEntityManager") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, ParentEntityManager)

            End If
            If TypeDescriptor.GetProperties(cControl)("ParentEntityItem") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, ParentEntityItem)

            End If

            If TypeDescriptor.GetProperties(cControl)("EntityBindingSource") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, EntityBindingSource)

            End If
            If TypeDescriptor.GetProperties(cControl)("EntityDescriptor") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, EntityDescriptor)

            End If
            If TypeDescriptor.GetProperties(cControl)("EntityManager") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, EntityManager)

            End If
            If TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, EntityName)

            End If

            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                strACTField = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)

            End If

            ' The default is the string "False", so a control without ACTBindable is never bound.
            ' A value that CBool cannot parse, for example "yes", throws later. That error is
            ' logged, and the control's children are then skipped.
            Dim strACTBindable = CStr(False)
            If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then
                strACTBindable = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)

            End If

            ' Controls without ACTPropertyName bind their Text property.
            Dim strACTPropertyName = "Text"
            If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then
                strACTPropertyName = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)

            End If

            If strACTField IsNot Nothing Then
                ' These user-name fields are never bound, whatever ACTBindable says. The
                ' comparison ignores case, so "EditUserName" matches.
                If strACTField.ToString.ToUpper = "CREATEUSERNAME" _
                    Or strACTField.ToString.ToUpper = "EDITUSERNAME" _
                Or strACTField.ToString.ToUpper = "MANAGERUSERNAME" Then

                    strACTBindable = CStr(False)
                End If
            End If

            If strACTField IsNot Nothing Then

                Dim fdx As CustomEntityFieldDescriptor

                ' The field is looked up by alias in the entity's metadata. Nothing means the
                ' entity has no field with that alias.
                fdx = CustomSubEntity.GetFieldDescriptorByAlias(strACTField, EntityManager)
                If fdx IsNot Nothing Then

                    ' A read-only field disables its control. LabelDataGallanex is left enabled,
                    ' presumably because it only displays the value.
                    If fdx.IsReadOnly Then
                        If TypeOf (cControl) IsNot Gallanex.Common.Classes.CustomControls.LabelDataGallanex Then
                            CObj(cControl).Enabled = False

                        End If
                    End If
                Else
                    ' The entity has no matching field, but the control asks to be bound, so it is
                    ' disabled instead. No binding is added, because fdx is Nothing.
                    If Not strACTField = String.Empty Then
                        If CBool(strACTBindable) Then
                            If TypeOf (cControl) IsNot Gallanex.Common.Classes.CustomControls.LabelDataGallanex Then
                                CObj(cControl).Enabled = False

                            End If
                        End If
                    End If
                End If

                ' A binding needs all three: bindable, a property name, and a descriptor. Controls
                ' that already have bindings keep them. Example: ACTField "Subject" with
                ' ACTBindable "True" and the default property gives Binding("Text",
                ' EntityBindingSource, "Subject").
                If CBool(strACTBindable) And Not strACTPropertyName = String.Empty And Not (fdx Is Nothing) Then
                    If cControl.DataBindings.Count = 0 Then
                        cControl.DataBindings.Add(New Binding(strACTPropertyName, EntityBindingSource, strACTField))

                    End If

                Else

                End If
            End If

            ' Recursion happens after the control's own setup, so every descendant gets the same
            ' context and binding rules. An exception on a parent means its children are never
            ' visited.
            If cControl.HasChildren Then
                For Each ctrl As Control In cControl.Controls
                    BindControl(ctrl)
                Next
            End If


        Catch ex As MutableEntityMetaDataArgumentException
            ' Controls without a ReadOnly property are left as they are.
            If TypeDescriptor.GetProperties(cControl)("ReadOnly") IsNot Nothing Then
                ' If the metadata lookup rejects the field, a ReadOnly property on the control is
                ' set to False. Controls without a ReadOnly property are left as they are.
                TypeDescriptor.GetProperties(cControl)("ReadOnly").SetValue(cControl, False)
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub



    ''' <summary>
    ''' Raised after a bound control has validated, carrying the current item, so listeners can
    ''' check the new field value or react to it.
    ''' </summary>
    Public Sub cControl_Validated(sender As Object, e As System.EventArgs)
        Dim cEventArgs As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource)
        RaiseEvent CurrentFieldValidating(sender, cEventArgs)
    End Sub


#Region "DataSetChanged"
    Private Sub _EntityBindingSource_DataError(sender As Object, e As BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError
        Dim StrX As String = "D"
    End Sub
    Private Sub _EntityBindingSource_DataMemberChanged(sender As Object, e As EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim StrX As String = "D"
    End Sub
    ''' <summary>
    ''' CurrentItemChanged fires both when the position moves and when a property of the current
    ''' item changes. Listeners therefore hear about every edit as well as navigation.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(sender As Object, e As EventArgs) Handles _EntityBindingSource.CurrentItemChanged
        Dim cEventArgs As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource)
        RaiseEvent CurrentSubItemChanged(EntityBindingSource.Current, cEventArgs)
    End Sub


#End Region

#Region "Record Level Save Events"
    ''' <summary>
    ''' Public entry point for the host. The result, prompts and events are exactly those of the
    ''' private overload.
    ''' </summary>
    Public Function SaveChanges(ByVal lUpdate As Boolean) As Boolean

        'Prompt to save the changes
        Return SaveChanges()

    End Function

    ''' <summary>
    ''' Returns True only after the before-save event passes. In that case CustomSubEntitySave has
    ''' been raised and the item has been marked clean.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Try
            If _EntityBindingSource.Current Is Nothing Then Return False

            ' The item must be linked to at least one contact, company, group or opportunity. All
            ' four getters are called because And does not short-circuit.
            If _EntityBindingSource.Current.GetContacts Is Nothing And _EntityBindingSource.Current.GetCompanies Is Nothing And _EntityBindingSource.Current.GetGroups Is Nothing And _EntityBindingSource.Current.GetOpportunities Is Nothing Then
                MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Validate runs validation on the focused control. If that fails, nothing is saved and
            ' the form stays open when called from Closing.
            If Me.Validate Then

                Dim cEventArgs As New CustomEntityItemEventArgs(_EntityBindingSource.Current, _ParentEntityItem, _EntityName, _EntityManager, _EntityBindingSource)
                RaiseEvent CustomSubEntityBeforeSave(_EntityBindingSource.Current, cEventArgs)
                ' A listener that sets Cancel vetoes the save, and the item stays marked dirty so
                ' that the changes are not lost.
                If cEventArgs.Cancel Then
                    IsDirty(_EntityBindingSource.Current) = True
                    Return False
                Else
                    ' Update is skipped when DialogResult is Cancel, yet the save event still
                    ' fires and the dirty flag is still cleared. The Closing path never reaches
                    ' here with Cancel, so only a public SaveChanges call can hit this case.
                    If Not DialogResult = DialogResult.Cancel Then _EntityBindingSource.Current.Update()
                    RaiseEvent CustomSubEntitySave(_EntityBindingSource.Current, cEventArgs)
                    IsDirty(_EntityBindingSource.Current) = False
                    Return True
                End If


            Else
                Return False
            End If
        Catch ex As System.OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        Catch ex As System.Exception
            LogError.Write(ex, "SaveChanges")
            Return False
        End Try
    End Function


#End Region


#Region "Error Handling"

    ''' <summary>
    ''' Shared helper that attaches pstrErrorMessage to every control whose binding member equals
    ''' the given name exactly. An empty message clears the error icon. Names that match no binding
    ''' change nothing.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, ByVal pErrorProvider As ErrorProvider, ByVal pstrDataSourcePropertyName As String, ByVal pstrErrorMessage As String)
        Dim oldBinding As Binding
        Try
            For Each oldBinding In pBindingBase.Bindings
                If oldBinding.BindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(oldBinding.Control, pstrErrorMessage)
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try

    End Sub

#End Region
    ''' <summary>
    ''' ResetCurrentItem makes every bound control reread the current item, for example after code
    ''' changed it outside the bindings. Errors go to the caller rather than being logged.
    ''' </summary>
    Public Sub RefreshUI()
        Try

            EntityBindingSource.ResetCurrentItem()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub NavBarAdd()
        Try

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


End Class
