' Edits one opportunity product record in a modal dialog whose controls are bound to a shared
' binding source over the product list. ShowEntityDialog points that binding source at the chosen
' item, raises the open event, runs the form-open calculations and shows the form. The two Closing
' handlers then save, confirm a cancel or keep the form open, and they store the form's position
' and size in entity preferences that ResetLocation reads back on the next Load. Controls take
' part by exposing an ACTField property, which is resolved to a field descriptor by display name
' first and alias second. SetBinding binds the controls once and then pushes the current item's
' values into them, while SetValue and FindControlsByACTDField find a control by field and write a
' given value into it.
Imports Act.Framework.ACTEnumerators
Imports Act.Framework
Imports Act.Framework.Base
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Framework.BaseEntities.CustomEntities
Imports Act.Framework.Global
Imports Act.Framework.People
Imports Act.Framework.Documents

Imports Act.Shared
Imports Act.Shared.Collections

Imports Product = Act.Framework.Contacts.Product
Imports Currency = Act.Framework.Global.Currency

Imports Gallanex.Common.Utilities
Imports System
Imports System.Drawing

Imports SDI = Act.Shared.Drawing.Imaging

Imports System.Linq
Imports Act.Framework.Activities
Imports Act.Framework.Relationships

Imports Gallanex.Products
Imports BDC = Gallanex.Common.Classes.CustomControls.SearchCriteria.BasicSearchGallanex
Imports Gallanex.Common.PicturePanel
Imports Gallanex.Common.Classes.CustomControls
Imports IndexOutOfRangeException = System.IndexOutOfRangeException
Imports InvalidCastException = System.InvalidCastException
Imports Gallanex.sdi
Imports Gallanex.Common.UI
Imports System.Web
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls.PickerCustomEntity

Partial Public Class frmSubEntityItemEditGallanexProducts
    Inherits FormDataEntryGallanex


#Region "Public Properties"

#Region "Preferences_Entity"

#End Region

#End Region

#Region "Public methods"

    ''' <summary>
    ''' Returns the dialog's own result, Abort when an item is given without a list, or Cancel when
    ''' the form could not be shown. When SubEntityItem is Nothing the binding steps are skipped and
    ''' the form opens on whatever item the binding source already holds.
    ''' </summary>
    Public Function ShowEntityDialog(ByVal SubEntityItem As OpportunityProduct, ByVal SubEntityList As CustomEntityList(Of OpportunityProduct)) As DialogResult

        Try

            If Not SubEntityItem Is Nothing Then

                If Not SubEntityList Is Nothing Then
                    ' The list is attached only on the first call and later calls keep the
                    ' existing data source, so the index looked up below must refer to the list
                    ' that is already bound.
                    If EntityBindingSource.DataSource Is Nothing Then EntityBindingSource.DataSource = SubEntityList
                Else
                    LogError.Write(New Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                    Return DialogResult.Abort
                End If

                _isNew = SubEntityItem.IsNew

                ' Stepping through position 0 means that reopening on the same non-zero index
                ' still raises a position change. ResetCurrentItem then refreshes the bound
                ' controls in every case, including index 0.
                EntityBindingSource.Position = 0
                EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)
                EntityBindingSource.ResetCurrentItem()

                UpdateNavBar()

            End If

        Catch ex As Exception
            ' Binding failures are reported but do not stop the dialog, and the form is still
            ' shown below.
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


        Try

            ' The open event and the FormOpen calculations both run before ShowDialog, so anything
            ' they change on the bound item is in place when the form appears.
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)

            CalculateMathFunctions(MathMode.FormOpen)

            ' With a host application the dialog is owned by the host form. ShowDialog blocks
            ' until the Closing handlers let the form close.
            If Not Me.HostApplication Is Nothing Then
                Return Me.ShowDialog(CType(Me.HostApplication, System.Windows.Forms.Form))
            Else
                Return Me.ShowDialog()
            End If

        Catch ex As FormatException
            ' Choosing Yes clears the bindings of all controls and opens the form a second time.
            If (MessageBox.Show(ex.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes) Then

                'Clear all bindings
                For Each item As Control In Me.Controls
                    ' Bindings are removed from the whole control tree so that the second
                    ' ShowDialog opens with empty controls instead of meeting the same format
                    ' failure.
                    ClearDataBindings(item)
                Next

                Try
                    Me.ShowDialog()
                Catch ex2 As Exception
                    LogError.Write(ex2, "ShowEntityDialog:System.FormatException")
                End Try

                ' Whatever happens in the data-free second showing, the caller receives Cancel.
                Return DialogResult.Cancel
            Else
                Return DialogResult.Cancel
            End If

        Catch ex As OutOfMemoryException
            ' A memory failure while showing becomes a message and Cancel rather than propagating
            ' to the caller.
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return DialogResult.Cancel

        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return DialogResult.Cancel

        Catch ex As Exception
            ' Any other failure is only logged: the user sees no message and the caller gets
            ' Cancel.
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel

        End Try

        Return DialogResult.Cancel

    End Function

    ''' <summary>
    ''' Walks the control tree depth first, so bindings on controls nested in panels or tabs are
    ''' removed too, not only those on top-level controls.
    ''' </summary>
    Private Sub ClearDataBindings(ByVal item As Control)
        item.DataBindings.Clear()
        For Each child As Control In item.Controls
            ClearDataBindings(child)
        Next
    End Sub

    ''' <summary>
    ''' Runs on Load. On a mobile computer the form takes the host form's bounds. Otherwise, when
    ''' RememberLastPosition is set, it restores what the Closing handler saved under the key
    ''' Name_EntityName.
    ''' </summary>
    Private Sub ResetLocation()

        ' Any failure, such as a stored value that does not convert to Integer, is swallowed and
        ' the form keeps whatever placement it had at that point.
        Try
            If Computer.isMobile() Then
                Me.DesktopBounds = CType(HostApplication, System.Windows.Forms.Form).DesktopBounds
                Me.Location = CType(HostApplication, System.Windows.Forms.Form).Location

            Else
                If RememberLastPosition Then
                    Dim strFormName As String = Name & "_" & EntityName

                    ' An empty X means nothing has been stored yet, so the designer placement is
                    ' kept. A stored maximized state wins over stored coordinates.
                    If Preferences_Entity.GetValue(strFormName & ".X") <> String.Empty Then
                        If Preferences_Entity.GetValue(strFormName & ".Maximized") = "TRUE" Then
                            Me.WindowState = FormWindowState.Maximized
                        Else
                            ' Bounds are restored only when both X and Y are above zero, so a form
                            ' stored at X=0 or at a negative X opens at its default place.
                            If CType(Preferences_Entity.GetValue(strFormName & ".X"), Integer) > 0 And CType(Preferences_Entity.GetValue(strFormName & ".Y"), Integer) > 0 Then
                                ' The Height read here is the value saved on close, which is 24
                                ' less than the form's height if the designer toolbar was present.
                                Me.DesktopBounds = New Rectangle(CType(Preferences_Entity.GetValue(strFormName & ".X"), Integer), CType(Preferences_Entity.GetValue(strFormName & ".Y"), Integer), CType(Preferences_Entity.GetValue(strFormName & ".Width"), Integer), CType(Preferences_Entity.GetValue(strFormName & ".Height"), Integer))
                                Me.Location = New Point(CType(Preferences_Entity.GetValue(strFormName & ".X"), Integer), CType(Preferences_Entity.GetValue(strFormName & ".Y"), Integer))
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmEntitytItemEditGallanex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResetLocation()
    End Sub

    ''' <summary>
    ''' Both this handler and FormClosing handle Closing, and both write e.Cancel, so whichever
    ''' runs last decides whether the form closes. FormClosing sets DialogResult.Abort for that
    ''' close when the user declines to discard changes.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing

        Try

            ' Abort is the marker FormClosing sets when the user refuses to discard changes. Exit
            ' Sub here also skips the preference writes below, so a refused close stores no
            ' position.
            If Me.DialogResult = DialogResult.Abort Then
                e.Cancel = True
                Exit Sub
            ElseIf Me.DialogResult = DialogResult.Cancel Then
                ' The close event is raised by FormClosing once the cancel is confirmed.
                e.Cancel = False
            Else
                ' For OK or any other result, closing depends on SaveChanges. A failed save keeps
                ' the form open, and the close event and FormClose calculations run only after a
                ' successful save.
                If SaveChanges() Then
                    e.Cancel = False
                    RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
                    CalculateMathFunctions(MathMode.FormClose)
                Else
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            ' A failure inside SaveChanges or the close event is logged and leaves e.Cancel as it
            ' was.
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try

        Try

            ' Position and size are saved on every close attempt that is not aborted, including
            ' one that a failed SaveChanges just cancelled.
            Dim strFormName As String = Name & "_" & EntityName

            Preferences_Entity.SetValue(strFormName & ".X", Me.Location.X)
            Preferences_Entity.SetValue(strFormName & ".Y", Me.Location.Y)

            ' When the designer toolbar is on the form, 24 is taken off the stored height, and
            ' ResetLocation later applies that height unchanged.
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                Preferences_Entity.SetValue(strFormName & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(strFormName & ".Height", Me.Size.Height)
            Else
                Preferences_Entity.SetValue(strFormName & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(strFormName & ".Height", Me.Size.Height - 24)
            End If

            ' Stored as the string TRUE or FALSE, which matches the exact "TRUE" comparison in
            ' ResetLocation.
            Preferences_Entity.SetValue(strFormName & ".Maximized", IIf((Me.WindowState = FormWindowState.Maximized), "TRUE", "FALSE"))

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Acts only on Cancel results. The ConfirmCancel network preference is set to FALSE the first
    ''' time it is read empty, so no question is asked unless it holds exactly TRUE.
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If Me.DialogResult = DialogResult.Cancel Then

            Dim ans As DialogResult = DialogResult.Yes

            If PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            If PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then
                ' No is the default button, so pressing Enter keeps the form open.
                ans = MessageBox.Show("Are you sure you want to cancel changes?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            End If

            If ans = DialogResult.Yes Then
                e.Cancel = False
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
                Me.DialogResult = DialogResult.Cancel
                CalculateMathFunctions(MathMode.FormClose)
            Else
                e.Cancel = True
                ' Refusing marks the result Abort, which the other Closing handler also treats as
                ' a reason to cancel, so the form stays open whichever handler runs last.
                Me.DialogResult = DialogResult.Abort
                ' ResetAbortResult is posted to the message queue, so it runs after this close
                ' attempt has been processed and returns DialogResult to None; the next close is
                ' then not treated as refused. The IsHandleCreated check skips the call when there
                ' is no window handle, where BeginInvoke would throw.
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf ResetAbortResult))
            End If

        End If

    End Sub

    ''' <summary>
    ''' Clears only an Abort result; any other result set before this posted call runs is kept.
    ''' </summary>
    Private Sub ResetAbortResult()
        If DialogResult = DialogResult.Abort Then DialogResult = DialogResult.None
    End Sub

    Public Sub UnBindControls()

        ' The loop sits inside the Try, so the first failure is logged and the remaining controls
        ' are left bound.
        Try
            For Each ctrControl As Control In Me.Controls
                UnBindControl(ctrControl)
            Next
        Catch eX As Exception
            LogError.Write(eX, "UnBindControls")
        End Try

    End Sub

    Public Sub SetBinding()

        Try
            ' The flag is set before any work, so a binding that throws partway is not retried on
            ' a later call while the flag stays set.
            If BindingsControlsCompleted Then Exit Sub
            BindingsControlsCompleted = True

            For Each ctrControl As Control In Me.Controls
                BindControl(ctrControl)
            Next

            ' Values are pushed only after every top-level control has gone through BindControl.
            For Each ctrControl As Control In Me.Controls
                SetValues(ctrControl)
            Next

        Catch eX As Exception
            LogError.Write(eX, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current item's field values into each bound control in the tree. ACTField and
    ''' ACTPropertyName are read through TypeDescriptor and the value is set with late-bound
    ''' CallByName, so any control type that exposes those properties can take part.
    ''' </summary>
    Private Sub SetValues(ByVal cControl As Control)

        Try

#Region " Bindings "

            'Only stuff from the CustomEntity
            If Not TypeDescriptor.GetProperties(cControl).Item("ACTField") Is Nothing Then
                Dim ACTDataMemberField As String = String.Empty
                ACTDataMemberField = CType(TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl), String)

                If ACTDataMemberField <> String.Empty Then

                    Dim FieldDescriptor As CustomEntityFieldDescriptor
                    ' Display name is tried first and alias only as a fallback, so a field whose
                    ' alias equals another field's display name resolves to that other field.
                    FieldDescriptor = Products.GetFieldDescriptorByDisplayName(ACTDataMemberField, EntityManagerOpportunityProduct)
                    If FieldDescriptor Is Nothing Then FieldDescriptor = Products.GetFieldDescriptorByAlias(ACTDataMemberField, EntityManagerOpportunityProduct)

                    If Not FieldDescriptor Is Nothing Then

                        Dim Property_Alias As String = ""
                        ' Without an ACTPropertyName the value goes to the control's value
                        ' property. Matching uses the upper-cased name, so "checked" and "Checked"
                        ' both select the Checked case.
                        Dim Property_BindingPropertyName As String = "value"

                        If Not TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") Is Nothing Then
                            Property_BindingPropertyName = CType(TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl), String)
                        End If

                        Select Case Property_BindingPropertyName.ToUpper
                            Case "DATEVALUE"
                                CallByName(cControl, "DateValue", CallType.Set, FieldDescriptor.GetValue(EntityBindingSource.Current))

                            Case "VALUE"
                                ' Null field values are replaced rather than passed to the setter:
                                ' a ComboBox gets an empty string and every other control gets
                                ' DBNull.
                                If Not FieldDescriptor.GetValue(EntityBindingSource.Current) Is Nothing Then
                                    CallByName(cControl, "value", CallType.Set, FieldDescriptor.GetValue(EntityBindingSource.Current))
                                Else
                                    'Set to empty value
                                    If TypeOf (cControl) Is ComboBox Then
                                        'Combobox returns value as String
                                        CallByName(cControl, "value", CallType.Set, String.Empty)
                                    Else
                                        CallByName(cControl, "value", CallType.Set, DBNull.Value)
                                    End If
                                End If

                            Case "SelectionStart".ToUpper
                                CallByName(cControl, "SelectionStart", CallType.Set, FieldDescriptor.GetValue(EntityBindingSource.Current))

                            Case "ValueInteger".ToUpper
                                CallByName(cControl, "ValueInteger", CallType.Set, FieldDescriptor.GetValue(EntityBindingSource.Current))

                            Case "Checked".ToUpper
                                CallByName(cControl, "Checked", CallType.Set, FieldDescriptor.GetValue(EntityBindingSource.Current))

                            Case "TEXTRTF".ToUpper
                                CallByName(cControl, "TEXTRTF", CallType.Set, FieldDescriptor.GetValue(EntityBindingSource.Current))

                            ' The ACTImage key maps to the control's Image property.
                            Case "ACTImage".ToUpper
                                CallByName(cControl, "Image", CallType.Set, FieldDescriptor.GetValue(EntityBindingSource.Current))

                            Case Else
                                ' Any unrecognised property name falls back to the control's Text,
                                ' converted with CStr.
                                cControl.Text = CStr(FieldDescriptor.GetValue(EntityBindingSource.Current))

                        End Select
                    End If
                End If
            End If

#End Region

            ' Children are visited even when the control itself was bound. Because this recursion
            ' sits inside the same Try, a failure on one control skips its children, while the
            ' caller's loop still handles its siblings.
            If cControl.HasChildren = True Then
                For Each ctrControl As Control In cControl.Controls
                    SetValues(ctrControl)
                Next
            End If

        Catch eX As Exception
            LogError.Write(eX, "LoadValues")
        End Try

    End Sub

    ''' <summary>
    ''' Writes a given value into the first control bound to the named field within ctrContainer and
    ''' returns whether one was found. Each direct child is checked in order, and a child's subtree
    ''' is searched before the next sibling. For example, if a panel without ACTField that holds a
    ''' bound text box comes before a top-level control bound to the same field, the text box gets
    ''' the value and True is returned without touching the later control.
    ''' </summary>
    Friend Function SetValue(ByVal ctrContainer As Control, ByVal ACTDataMemberField As String, ByVal value As Object) As Boolean
        Try
            Dim FieldDescriptor As CustomEntityFieldDescriptor
            FieldDescriptor = Products.GetFieldDescriptorByDisplayName(ACTDataMemberField, EntityManagerOpportunityProduct)
            If FieldDescriptor Is Nothing Then FieldDescriptor = Products.GetFieldDescriptorByAlias(ACTDataMemberField, EntityManagerOpportunityProduct)

            For Each cControl As Control In ctrContainer.Controls
                If Not TypeDescriptor.GetProperties(cControl).Item("ACTField") Is Nothing Then

                    ' A control matches when its ACTField equals either the descriptor's alias or
                    ' its display name.
                    If FieldDescriptor.Alias = TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl) Or
                        FieldDescriptor.DisplayName = TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl) Then

                        Dim Property_Alias As String = ""
                        Dim Property_BindingPropertyName As String = "value"

                        If Not TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") Is Nothing Then
                            Property_BindingPropertyName = CType(TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl), String)
                        End If

                        Select Case Property_BindingPropertyName.ToUpper

                            Case "DATEVALUE"
                                CallByName(cControl, "datevalue", CallType.Set, Convert.ToDateTime(value))

                            Case "VALUE"
                                CallByName(cControl, "value", CallType.Set, Convert.ToDouble(value))

                            Case "SelectionStart".ToUpper
                                CallByName(cControl, "SelectionStart", CallType.Set, value)

                            Case "ValueInteger".ToUpper
                                CallByName(cControl, "ValueInteger", CallType.Set, Convert.ToInt32(value))

                            Case "ACTImage".ToUpper
                                CallByName(cControl, "Image", CallType.Set, value)

                            Case Else
                                cControl.Text = CStr(value)

                        End Select
                        Return True
                    End If
                End If
                If cControl.HasChildren = True Then
                    Dim ctrControlsByACTDatafield As Control = Nothing

                    ' The subtree search applies the same matching rules, and its first hit gets
                    ' the same conversions as a direct match.
                    ctrControlsByACTDatafield = FindControlsByACTDField(cControl, ACTDataMemberField)

                    If Not ctrControlsByACTDatafield Is Nothing Then

                        Dim Property_Alias As String = ""
                        Dim Property_BindingPropertyName As String = "value"

                        If Not TypeDescriptor.GetProperties(ctrControlsByACTDatafield).Item("ACTPropertyName") Is Nothing Then
                            Property_BindingPropertyName = CType(TypeDescriptor.GetProperties(ctrControlsByACTDatafield).Item("ACTPropertyName").GetValue(ctrControlsByACTDatafield), String)
                        End If

                        Select Case Property_BindingPropertyName.ToUpper

                            Case "DATEVALUE"
                                CallByName(ctrControlsByACTDatafield, "datevalue", CallType.Set, Convert.ToDateTime(value))

                            Case "VALUE"
                                CallByName(ctrControlsByACTDatafield, "value", CallType.Set, Convert.ToDouble(value))

                            Case "SelectionStart".ToUpper
                                CallByName(ctrControlsByACTDatafield, "SelectionStart", CallType.Set, value)

                            Case "ValueInteger".ToUpper
                                CallByName(ctrControlsByACTDatafield, "ValueInteger", CallType.Set, Convert.ToInt32(value))

                            Case "ACTImage".ToUpper
                                CallByName(ctrControlsByACTDatafield, "Image", CallType.Set, value)

                            Case Else
                                ctrControlsByACTDatafield.Text = CStr(value)

                        End Select

                        Return True
                    End If
                End If
            Next

            ' False means no control in the tree is bound to the field.
            Return False

        Catch ex As Exception
            LogError.Write(ex, "FindControlsByACTDField")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Depth-first search that returns the first control in ctrContainer's tree whose ACTField
    ''' equals the field's display name or alias, or Nothing. The descriptor is resolved again at
    ''' every level of recursion.
    ''' </summary>
    Private Function FindControlsByACTDField(ByVal ctrContainer As Control, ByVal ACTDataMemberField As String) As Control
        Try

            Dim FieldDescriptor As CustomEntityFieldDescriptor
            FieldDescriptor = Products.GetFieldDescriptorByDisplayName(ACTDataMemberField, EntityManagerOpportunityProduct)
            If FieldDescriptor Is Nothing Then FieldDescriptor = Products.GetFieldDescriptorByAlias(ACTDataMemberField, EntityManagerOpportunityProduct)

            For Each cControl As Control In ctrContainer.Controls
                If Not TypeDescriptor.GetProperties(cControl).Item("ACTField") Is Nothing Then
                    If FieldDescriptor.DisplayName = TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl) Or FieldDescriptor.Alias = TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl) Then
                        Return cControl
                    End If
                End If
                ' A parent is tested before its children, so a bound container wins over bound
                ' controls inside it.
                If cControl.HasChildren = True Then
                    Dim ctrControlByACTDatafield As Control = Nothing

                    ctrControlByACTDatafield = FindControlsByACTDField(cControl, ACTDataMemberField)

                    If Not ctrControlByACTDatafield Is Nothing Then
                        Return ctrControlByACTDatafield
                    End If
                End If
            Next

            Return Nothing

        Catch ex As Exception
            ' Failures are logged and returned as Nothing, the same result as not found.
            LogError.Write(ex, "FindControlsByACTDField")
            Return Nothing
        End Try
    End Function

#End Region

End Class
