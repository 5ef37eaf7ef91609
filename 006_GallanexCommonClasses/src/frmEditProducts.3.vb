' Runs the modal edit dialog for one opportunity product record: ShowEntityDialog binds the
' product list to EntityBindingSource, moves to the chosen item and shows the form, falling back
' to an unbound form or to Cancel when showing fails. Two Closing handlers decide whether a close
' cancels, saves through SaveChanges or stays open, and the closing code stores the window
' placement in entity preferences keyed by form and entity name, which ResetLocation reads back on
' Load. SetBinding binds every control and then fills each one that carries an ACTField property,
' while SetValue and FindControlsByACTDField find such controls in the nested control tree by
' field display name or alias.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.PowerPacks


Imports System.Reflection
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.ComponentModel
Imports Act.Shared.Collections
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Act.Framework.Common
Imports Act.Framework.Contacts
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.FieldBubbleControls
Imports Gallanex.Common.Classes.FieldBubbleControls.usrFieldBubbleControl
Partial Public Class frmEditProducts
    Inherits FormDataEntryGallanex

#Region "Declarations"

#End Region


    ''' <summary>
    ''' Returns Abort only when an item is given without a list. Otherwise binding errors are logged
    ''' and shown, yet the dialog still opens. When SubEntityItem is Nothing the binding step is
    ''' skipped, so the form opens on whatever the binding source already holds. The result is the
    ''' dialog's own result on success and Cancel for every caught failure.
    ''' </summary>
    Public Function ShowEntityDialog(ByVal SubEntityItem As OpportunityProduct, ByVal SubEntityList As Act.Framework.CustomEntities.CustomEntityList(Of Act.Framework.Opportunities.OpportunityProduct)) As System.Windows.Forms.DialogResult

        Try
            If SubEntityItem IsNot Nothing Then
                If SubEntityList IsNot Nothing Then
                    ' A data source that is already attached is kept, so repeated calls reuse the
                    ' first list attached.
                    If EntityBindingSource.DataSource Is Nothing Then
                        EntityBindingSource.DataSource = SubEntityList
                    End If
                Else
                    LogError.Write(New Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                    Return System.Windows.Forms.DialogResult.Abort
                End If
                _isNew = SubEntityItem.IsNew
                EntityBindingSource.Position = 0
                ' The record is located by its ID through IndexOfKey, so the position follows the
                ' key rather than the object reference passed in.
                EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)

                ' ResetCurrentItem makes bound controls reread the record after the move, before
                ' UpdateNavBar refreshes the navigation state.
                EntityBindingSource.ResetCurrentItem()

                UpdateNavBar()
            End If
        Catch exception As Exception
            LogError.Write(exception, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & exception.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The open event and the FormOpen calculations run before the window appears. A handler or
        ' calculation that throws lands in the catches below, and the dialog then returns Cancel
        ' without showing.
        Try
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
            CalculateMathFunctions(MathMode.FormOpen)

            ' A host application set on the form becomes the owner of the modal dialog. DirectCast
            ' throws if it is not a Form, and the general catch turns that into Cancel.
            If HostApplication IsNot Nothing Then Return ShowDialog(DirectCast(HostApplication, Form))

            Return ShowDialog()
        Catch fe As System.FormatException
            'Incorrect input type on a datacontrol e.g. Inputting currency into a text control.
            'Look for the data control and change the input DataFormat to text.
            If MessageBox.Show(fe.Message & vbCr + vbCr + "You can make changes in the designer to correct this issue." + vbCr + vbCr + "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' Only the form's direct controls lose their bindings, so nested controls keep
                ' theirs. The retried ShowDialog's own result is discarded and Cancel is returned
                ' either way, so nothing counts as saved.
                For Each ctrControl As Control In Controls
                    ctrControl.DataBindings.Clear()
                Next
                Try
                    ShowDialog()
                Catch ex As Exception
                    LogError.Write(ex, "ShowEntityDialog:System.FormatException")
                End Try
                Return Windows.Forms.DialogResult.Cancel
            Else
                Return Windows.Forms.DialogResult.Cancel
            End If
        Catch memex As System.OutOfMemoryException
            MessageBox.Show(memex.Message & vbCr + vbCr + "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Windows.Forms.DialogResult.Cancel
        Catch pdex As PermissionDeniedException
            MessageBox.Show(pdex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            'a parent may have closed but we will say cancel anyway
            Return Windows.Forms.DialogResult.Cancel
        End Try
    End Function
    ''' <summary>
    ''' Restores window placement. On a mobile computer the form takes the host form's bounds.
    ''' Otherwise, when RememberLastPosition is on, it reads back the values the Closing handler
    ''' saved under Name_EntityName. A missing host, an unparsable number or any other exception is
    ''' swallowed and leaves the default placement.
    ''' </summary>
    Private Sub ResetLocation()
        Try
            If Computer.isMobile Then
                Me.DesktopBounds = CType(HostApplication, System.Windows.Forms.Form).DesktopBounds
                Me.Location = CType(HostApplication, System.Windows.Forms.Form).Location

            Else
                If RememberLastPosition Then
                    'Due to media center in Win7 or messages from other applications MyBase value can cause positioning
                    'Issues with this application when opening
                    Dim pref As String = Me.Name & "_" & Me.EntityName

                    ' An empty X means nothing was ever saved for this form and entity, so the
                    ' default placement stays.
                    If Preferences_Entity.GetValue(pref & ".X") <> String.Empty Then

                        If Preferences_Entity.GetValue(pref & ".Maximized") = "TRUE" Then
                            Me.WindowState = FormWindowState.Maximized
                        Else
                            ' Saved bounds are applied only when both X and Y are above zero, so a
                            ' window last left at 0 or at a negative coordinate opens at its
                            ' default place. For example, X=120, Y=80, Width=640 and Height=480
                            ' give a 640 by 480 window with its corner at 120,80. And evaluates
                            ' both conversions, so a non-numeric Y throws even when X already
                            ' fails the test.
                            If CType(Preferences_Entity.GetValue(pref & ".X"), Integer) > 0 And CType(Preferences_Entity.GetValue(pref & ".Y"), Integer) > 0 Then
                                Me.DesktopBounds = New Rectangle(CType(Preferences_Entity.GetValue(pref & ".X"), Integer), CType(Preferences_Entity.GetValue(pref & ".Y"), Integer), CType(Preferences_Entity.GetValue(pref & ".Width"), Integer), CType(Preferences_Entity.GetValue(pref & ".Height"), Integer))
                                Me.Location = New Point(CType(Preferences_Entity.GetValue(pref & ".X"), Integer), CType(Preferences_Entity.GetValue(pref & ".Y"), Integer))
                            End If
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            'dont worry about it...
        End Try
    End Sub
    ''' <summary>
    ''' Placement is restored on Load, before the form is first shown.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResetLocation()
    End Sub
    ''' <summary>
    ''' Decides the close outcome from DialogResult. Cancel closes without saving. Any other result
    ''' closes only when SaveChanges succeeds, and then the close event and the FormClose
    ''' calculations run. The Abort exit also skips the placement save below. An exception from
    ''' SaveChanges is logged and leaves e.Cancel as it was.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Try
            ' Abort keeps the form open if a caller sets it. A declined cancel leaves None, so a
            ' later close saves first.
            If DialogResult = System.Windows.Forms.DialogResult.Abort Then
                e.Cancel = True
                Exit Sub 'In dialog this was set to cancel to stop the dialog closure but not suppress focus away from bindings
            ElseIf DialogResult = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = False
            ElseIf SaveChanges() Then
                e.Cancel = False
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                CalculateMathFunctions(MathMode.FormClose)
            Else
                e.Cancel = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try

        ' Placement is written even when the close was refused above (Abort aside), so the values
        ' ResetLocation reads come from the last close attempt.
        Try
            Dim pref As String = Me.Name & "_" & Me.EntityName
            Call Preferences_Entity.SetValue(pref & ".X", Me.Location.X)
            Call Preferences_Entity.SetValue(pref & ".Y", Me.Location.Y)
            ' When the designer toolbar control is found on the form, 24 is taken off the stored
            ' height, so a 500 pixel tall form is saved as 476.
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                Call Preferences_Entity.SetValue(pref & ".Width", Me.Size.Width)
                Call Preferences_Entity.SetValue(pref & ".Height", Me.Size.Height)
            Else
                Call Preferences_Entity.SetValue(pref & ".Width", Me.Size.Width)
                Call Preferences_Entity.SetValue(pref & ".Height", Me.Size.Height - 24)
            End If
            ' Maximized is stored as the text TRUE or FALSE, matching the comparison in
            ' ResetLocation. X, Y, Width and Height are stored even while maximized.
            Call Preferences_Entity.SetValue(pref & ".Maximized", IIf(Me.WindowState = FormWindowState.Maximized, "TRUE", "FALSE"))
        Catch ex As Exception
            'Do nothing
        End Try

    End Sub
    ''' <summary>
    ''' Handles the cancel path. When ConfirmCancel has never been set, the network preference is
    ''' created as FALSE, so by default a cancel closes without asking. With TRUE the user is asked,
    ''' with No as the default button.
    ''' </summary>
    Private Sub FormClosing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If DialogResult = Windows.Forms.DialogResult.Cancel Then
            Dim Msg As New System.Windows.Forms.DialogResult
            Msg = System.Windows.Forms.DialogResult.Yes
            If PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then
                PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            End If
            If PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then
                Msg = MessageBox.Show("Are you sure you want to cancel changes?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            End If

            ' A confirmed cancel raises the close event and the FormClose calculations here,
            ' because the other handler raises them only after a successful save.
            If Msg = System.Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
                DialogResult = Windows.Forms.DialogResult.Cancel
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                CalculateMathFunctions(MathMode.FormClose)
            Else
                e.Cancel = True
                DialogResult = Windows.Forms.DialogResult.None
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the form's direct controls are passed to UnBindControl. The Try wraps the whole loop,
    ''' so one failure is logged and the remaining controls are not visited.
    ''' </summary>
    Public Sub UnBindControls()
        'we are removing all the data bindings from the controls so we can reset them (this is necessary to preserve the data
        'items recorded in the cache but not being saved back.)

        Try
            For Each cControl As Control In Controls
                UnBindControl(cControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "UnBindControls")
        End Try
    End Sub
    Public Sub SetBinding()
        Try
            ' The flag is set before binding starts, so SetBinding runs once. A failure partway
            ' through still marks it done, and later calls return without retrying.
            If BindingsControlsCompleted Then Return
            BindingsControlsCompleted = True

            'set all the bindings so that formatting can update too
            For Each cControl As Control In Controls
                BindControl(cControl)
            Next

            ' Values are pushed in a second pass, after every control has been bound.
            For Each cControl As Control In Controls
                SetValues(cControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub
    ''' <summary>
    ''' Recursively copies fields of the current record into each control with a non-empty ACTField,
    ''' matching the field by display name first and then by alias. ACTPropertyName picks the target
    ''' property, with value as the default. The assignment is late bound through CObj, so the
    ''' control only needs a property of that name. Each call has its own Try, so a failure on one
    ''' control is logged and skips that control's children while its siblings are still filled.
    ''' </summary>
    Private Sub SetValues(ByVal cControl As Control)
        Try
            'loop through all the controls on every tab.  otherwise we will miss controls
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                Dim ACTFieldName As String = String.Empty
                ACTFieldName = CType(TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl), String)
                If ACTFieldName <> String.Empty Then
                    Dim msField As CustomEntityFieldDescriptor
                    msField = Products.GetFieldDescriptorByDisplayName(ACTFieldName, EntityManagerOpportunityProduct)
                    If msField Is Nothing Then msField = Products.GetFieldDescriptorByAlias(ACTFieldName, EntityManagerOpportunityProduct)

                    If Not msField Is Nothing Then
                        Dim ctrlMethod As String = ""
                        Dim ctrlProperty As String = "value"
                        If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then ctrlProperty = CType(TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl), String)

                        ' Matching is on the upper-cased name, so ACTPropertyName is case
                        ' insensitive: datevalue and DateValue both reach the first case.
                        Select Case ctrlProperty.ToUpper
                            Case "DATEVALUE"
                                CObj(cControl).DateValue = msField.GetValue(EntityBindingSource.Current)
                            Case "VALUE"
                                ' An empty field clears a ComboBox with an empty string and any
                                ' other control with DBNull.
                                If msField.GetValue(EntityBindingSource.Current) IsNot Nothing Then
                                    CObj(cControl).value = msField.GetValue(EntityBindingSource.Current)
                                Else
                                    If (TypeOf cControl Is ComboBox) Then
                                        CObj(cControl).value = String.Empty
                                    Else
                                        CObj(cControl).value = DBNull.Value
                                    End If
                                End If
                            Case "SelectionStart".ToUpper
                                CObj(cControl).SelectionStart = msField.GetValue(EntityBindingSource.Current)
                            Case "ValueInteger".ToUpper
                                CObj(cControl).ValueInteger = msField.GetValue(EntityBindingSource.Current)
                            Case "Checked".ToUpper
                                CObj(cControl).Checked = msField.GetValue(EntityBindingSource.Current)
                            Case "TEXTRTF".ToUpper
                                CObj(cControl).TEXTRTF = msField.GetValue(EntityBindingSource.Current)
                            Case "ACTImage".ToUpper
                                CObj(cControl).Image = msField.GetValue(EntityBindingSource.Current)
                            ' Any unrecognised property name falls back to Text, with the field
                            ' value converted to String.
                            Case Else
                                cControl.Text = CType(msField.GetValue(EntityBindingSource.Current), String)
                        End Select
                    End If
                End If
            End If

            If cControl.HasChildren Then
                For Each ctrControl As Control In cControl.Controls
                    SetValues(ctrControl)
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadValues")
        End Try
    End Sub
    Friend Function SetValue(ByVal ctrContainer As Control, ByVal ACTDataMemberField As String, ByVal value As Object) As Boolean
        Try
            'this process avoids using reflection to locate the field.
            Dim fdMyField As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(ACTDataMemberField, EntityManagerOpportunityProduct)
            If fdMyField Is Nothing Then fdMyField = Products.GetFieldDescriptorByAlias(ACTDataMemberField, EntityManagerOpportunityProduct)
            ' Each direct child is tested first, and its subtree is searched only when it does not
            ' match, so an earlier sibling's subtree wins over a later sibling.
            For Each cControl As Control In ctrContainer.Controls
                If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                    If fdMyField.Alias = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl) Or fdMyField.DisplayName = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl) Then
                        Dim ctrlMethod As String = ""
                        Dim ctrlProperty As String = "value"
                        If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then _
                            ctrlProperty = CType(TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl), String)

                        Select Case ctrlProperty.ToUpper
                            Case "DATEVALUE" : CObj(cControl).datevalue = Convert.ToDateTime(value)
                            Case "VALUE" : CObj(cControl).value = Convert.ToDouble(value)
                            Case "SelectionStart".ToUpper : CObj(cControl).SelectionStart = value
                            Case "ValueInteger".ToUpper : CObj(cControl).ValueInteger = Convert.ToInt32(value)
                            Case "ACTImage".ToUpper : CObj(cControl).Image = value
                            Case Else : cControl.TEXT = value
                        End Select
                        Return True
                    End If
                End If
                If cControl.HasChildren Then
                    Dim foundControl As Control = Nothing
                    ' The deep search resolves the field again and returns the first matching
                    ' descendant in the same depth-first order.
                    foundControl = FindControlsByACTDField(cControl, ACTDataMemberField)

                    If Not foundControl Is Nothing Then
                        Dim ctrlMethod As String = ""
                        Dim ctrlProperty As String = "value"
                        If TypeDescriptor.GetProperties(foundControl)("ACTPropertyName") IsNot Nothing Then ctrlProperty = CType(TypeDescriptor.GetProperties(foundControl)("ACTPropertyName").GetValue(foundControl), String)

                        Select Case ctrlProperty.ToUpper
                            Case "DATEVALUE" : CObj(foundControl).datevalue = Convert.ToDateTime(value)
                            Case "VALUE" : CObj(foundControl).value = Convert.ToDouble(value)
                            Case "SelectionStart".ToUpper : CObj(foundControl).SelectionStart = value
                            Case "ValueInteger".ToUpper : CObj(foundControl).ValueInteger = Convert.ToInt32(value)
                            Case "ACTImage".ToUpper : CObj(foundControl).Image = value
                            Case Else : foundControl.TEXT = value
                        End Select
                        Return True
                    End If
                End If
            Next

            Return False
        Catch ex As Exception
            LogError.Write(ex, "FindControlsByACTDField")
        End Try

    End Function
    ''' <summary>
    ''' A pre-order, depth-first search that returns the first control whose ACTField equals the
    ''' field's display name or alias. It returns Nothing when nothing matches or when an error is
    ''' logged.
    ''' </summary>
    Private Function FindControlsByACTDField(ByVal ctrContainer As Control, ByVal ACTDataMemberField As String) As Control
        Try

            Dim fdMyField As CustomEntityFieldDescriptor
            fdMyField = Products.GetFieldDescriptorByDisplayName(ACTDataMemberField, EntityManagerOpportunityProduct)

            If fdMyField Is Nothing Then fdMyField = Products.GetFieldDescriptorByAlias(ACTDataMemberField, EntityManagerOpportunityProduct)


            For Each cControl As Control In ctrContainer.Controls
                If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                    If fdMyField.DisplayName = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl) Or fdMyField.Alias = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl) Then
                        Return cControl
                    End If
                End If
                If cControl.HasChildren Then
                    Dim foundControl As Control = Nothing
                    foundControl = FindControlsByACTDField(cControl, ACTDataMemberField)

                    If Not foundControl Is Nothing Then Return foundControl
                End If
            Next
        Catch ex As Exception

            LogError.Write(ex, "FindControlsByACTDField")
        End Try
        ' Reached both when the search finds nothing and after a logged exception.
        Return Nothing
    End Function

End Class
