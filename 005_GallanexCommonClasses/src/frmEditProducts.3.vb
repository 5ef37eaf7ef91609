' Shows a modal editor for one opportunity product and copies field values between that product
' and the form's controls. The product is bound through a BindingSource to the product list it
' belongs to. ShowEntityDialog binds the list, moves to the product by its ID, raises the open
' event and shows the dialog. The load handler restores window bounds stored under the form name
' plus entity name, and the closing handlers choose between refusing, cancelling and saving before
' storing those bounds again. Controls are matched to fields through their ACTField and
' ACTPropertyName properties, and SetBinding, SetValues, SetValue and FindControlsByACTDField walk
' the control tree recursively to bind, fill or find them.
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Partial Public Class frmEditProducts
    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex

#Region " Events "
#End Region

#Region " Properties "

    ''' <summary>
    ''' Holds the product list as DataSource and the edited product as Current, which SetValues
    ''' reads. The DataSource is assigned only while it is Nothing, so the first list passed to
    ''' ShowEntityDialog stays bound on later calls.
    ''' </summary>
    Private WithEvents EntityBindingSource As System.Windows.Forms.BindingSource

#End Region

    'Form is filtered by Custom Sub Entity name with CheckSubEntitiesCustomUIs. ShowEntityDialog is called when creating new Sub Entity
    'when posible it will add properties 
    Public Function ShowEntityDialog(ByVal SubEntityItem As Act.Framework.Opportunities.OpportunityProduct,
                ByVal SubEntityList As Act.Framework.CustomEntities.CustomEntityList(Of Act.Framework.Opportunities.OpportunityProduct)) As DialogResult


        '* new item is added to collection and bound to current collection

        Try
            ' When no item is given, this block is skipped and the dialog opens on whatever the
            ' binding source already holds.
            If SubEntityItem IsNot Nothing Then
                If SubEntityList IsNot Nothing Then
                    If EntityBindingSource.DataSource Is Nothing Then
                        EntityBindingSource.DataSource = SubEntityList
                    End If
                Else
                    ' A missing list ends the call with Abort before anything is shown.
                    LogError.Write(New Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                    Return DialogResult.Abort
                End If

                _isNew = SubEntityItem.IsNew

                EntityBindingSource.Position = 0
                ' The item must already be in SubEntityList, because its position is looked up by
                ' its ID key.
                EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)

                'SubEntityItem UI
                EntityBindingSource.ResetCurrentItem()
                UpdateNavBar()
            End If

        Catch ex As Exception
            ' A binding failure is logged and reported, but execution falls through to the second
            ' block, so the dialog still opens.
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            System.Windows.Forms.MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
        Try
            ' The open event and the FormOpen calculation run before ShowDialog blocks.
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
            CalculateMathFunctions(MathMode.FormOpen)

            If HostApplication IsNot Nothing Then
                ' With a host application set, the dialog is owned by it as a Form. A host that is
                ' not a Form raises InvalidCastException, which the last Catch logs and turns into
                ' Cancel.
                Return Me.ShowDialog(CType(HostApplication, Form))
            Else
                Return Me.ShowDialog()
            End If

        Catch ex As FormatException
            ' A format error offers to open the form unbound. Yes clears the data bindings of the
            ' top-level controls only and shows the form again. Both answers return Cancel,
            ' whatever the second dialog returns.
            If MessageBox.Show(ex.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?",
                               "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error,
                               MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next

                Try
                    Me.ShowDialog()
                Catch ex1 As Exception
                    LogError.Write(ex1, "ShowEntityDialog:System.FormatException")
                End Try

                Return System.Windows.Forms.DialogResult.Cancel

            End If
            Return System.Windows.Forms.DialogResult.Cancel
        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.",
                            "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return System.Windows.Forms.DialogResult.Cancel
        Catch ex As Act.Framework.PermissionDeniedException
            ' Permission errors are shown as a warning and give Cancel, while any other exception
            ' is only logged.
            System.Windows.Forms.MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return DialogResult.Cancel
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel
        End Try

    End Function

#Region " Form Events "
    ''' <summary>
    ''' Restores the bounds saved by the closing handler under the key Name_EntityName, but only
    ''' when RememberLastPosition is set and an X value exists. A stored Maximized value of "TRUE"
    ''' wins over the saved bounds.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Dim cKey As String
            If RememberLastPosition Then
                cKey = Me.Name & "_" & EntityName
                If Preferences_Entity.GetValue(cKey & ".X") <> String.Empty Then
                    If Preferences_Entity.GetValue(cKey & ".Maximized") = "TRUE" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

                    Else
                        ' Bounds are applied only when both X and Y are above zero, so a form
                        ' saved at X = 0 or Y = 0 keeps its default position. A non-numeric stored
                        ' value makes CInt throw, and the empty Catch leaves the default bounds.
                        If CInt(Preferences_Entity.GetValue(cKey & ".X")) > 0 And CInt(Preferences_Entity.GetValue(cKey & ".Y")) > 0 Then
                            Me.DesktopBounds = New Rectangle(CInt(Preferences_Entity.GetValue(cKey & ".X")),
                                                        CInt(Preferences_Entity.GetValue(cKey & ".Y")),
                                                        CInt(Preferences_Entity.GetValue(cKey & ".Width")),
                                                        CInt(Preferences_Entity.GetValue(cKey & ".Height")))
                            Me.Location = New Point(CInt(Preferences_Entity.GetValue(cKey & ".X")), CInt(Preferences_Entity.GetValue(cKey & ".Y")))
                        End If

                    End If

                End If

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Abort keeps the form open. Cancel closes without saving. Any other result must pass
    ''' SaveChanges, or the close is refused.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If Me.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                e.Cancel = True
                Exit Sub
            End If

            If Me.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
                e.Cancel = False
            Else
                ' SaveChanges runs for every result other than Abort and Cancel, including OK and
                ' None. The close event and the FormClose calculation follow only a successful
                ' save.
                If SaveChanges() = True Then
                    e.Cancel = False
                    RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                    CalculateMathFunctions(MathMode.FormClose)
                Else
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            ' An exception here is logged and leaves e.Cancel as it was.
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try

        ' Bounds are stored even when the close was refused above, because this block runs after
        ' either outcome.
        Try
            Dim cKey As String
            cKey = Me.Name & "_" & EntityName
            Preferences_Entity.SetValue(cKey & ".X", Me.Location.X)
            Preferences_Entity.SetValue(cKey & ".Y", Me.Location.Y)
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                Preferences_Entity.SetValue(cKey & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(cKey & ".Height", Me.Size.Height)
            Else
                Preferences_Entity.SetValue(cKey & ".Width", Me.Size.Width)
                ' With the designer toolbar present, 24 is taken off the stored height, so a form
                ' 600 pixels high is stored as 576.
                Preferences_Entity.SetValue(cKey & ".Height", Me.Size.Height - 24)
            End If

            ' Stored as the strings TRUE or FALSE, to match the "TRUE" test in the load handler.
            Preferences_Entity.SetValue(cKey & ".Maximized", IIf(Me.WindowState = System.Windows.Forms.FormWindowState.Maximized, "TRUE", "FALSE"))
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' This handler is a second Closing handler on the same form. A refused cancel keeps the form
    ''' open and clears DialogResult.
    ''' </summary>
    Private Sub FormClosing(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Only Cancel results are handled here, and confirmation is asked only when the network
        ' preference ConfirmCancel is "TRUE".
        If Me.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
            Dim ans As New System.Windows.Forms.DialogResult
            ' ans starts as Yes, so the cancel goes through without a prompt when confirmation is
            ' off.
            ans = DialogResult.Yes
            ' An empty preference is first written as FALSE, so confirming stays off until the
            ' preference is changed to TRUE.
            If PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            If PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then
                ' The default button is No, so pressing Enter keeps the form open.
                ans = MessageBox.Show("Are you sure you want to cancel changes?", "Impact Suite",
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            End If

            If ans = Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                CalculateMathFunctions(MathMode.FormClose)
            Else
                e.Cancel = True
                ' No keeps the form open and clears DialogResult to None, so a later close is not
                ' refused.
                Me.DialogResult = System.Windows.Forms.DialogResult.None
            End If

        End If

    End Sub
#End Region

#Region " Binding Routines "

    ''' <summary>
    ''' Passes each top-level control to UnBindControl, and any deeper nesting is up to that method.
    ''' A failure stops the loop and is logged.
    ''' </summary>
    Public Sub UnBindControls()
        Dim c As Control
        Try
            For Each c In Me.Controls
                Me.UnBindControl(c)
            Next c

        Catch ex As Exception
            LogError.Write(ex, "UnBindControls")

        End Try

    End Sub

    Public Sub SetBinding()
        Dim c As Control
        Try
            ' The flag is set before binding. If a control throws part way, SetBinding will not
            ' run again and the remaining controls stay unbound.
            If BindingsControlsCompleted = True Then Exit Sub
            BindingsControlsCompleted = True

            ' All controls are bound before SetValues writes any value.
            For Each c In Me.Controls
                Me.BindControl(c)
            Next c

            For Each c In Me.Controls
                Me.SetValues(c)
            Next c

        Catch ex As Exception
            LogError.Write(ex, "SetBinding")

        End Try

    End Sub

    ''' <summary>
    ''' Writes the current product's value for the control's ACTField into the member named by
    ''' ACTPropertyName, which defaults to "value", then recurses into child controls. Members are
    ''' set late-bound through CObj, so the control must expose the named member at run time.
    ''' </summary>
    Private Sub SetValues(ByVal cControl As Control)

        Try
            Dim sACTField As String
            Dim oField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            If TypeDescriptor.GetProperties(cControl).Item("ACTField") IsNot Nothing Then

                sACTField = String.Empty
                ' ACTField and ACTPropertyName are looked up by name at run time, so any control
                ' type may carry them.
                sACTField = TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl)
                If sACTField <> String.Empty Then
                    oField = Products.GetFieldDescriptorByDisplayName(sACTField, EntityManagerOpportunityProduct)
                    ' The display name is tried first, then the alias. A field found by neither
                    ' leaves the control untouched, but its children are still visited.
                    If oField Is Nothing Then oField = Products.GetFieldDescriptorByAlias(sACTField, EntityManagerOpportunityProduct)

                    If oField IsNot Nothing Then
                        Dim sValue As String = ""
                        Dim propName = "value"
                        If TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") IsNot Nothing Then
                            propName = TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl)
                        End If

                        ' Case labels are compared in upper case, so an ACTPropertyName of
                        ' "Checked" becomes "CHECKED" and matches "Checked".ToUpper. Any unknown
                        ' name sets Text.
                        Select Case propName.ToUpper
                            Case "DATEVALUE"
                                CObj(cControl).DateValue = oField.GetValue(Me.EntityBindingSource.Current)
                            Case "VALUE"
                                If oField.GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then
                                    CObj(cControl).value = oField.GetValue(Me.EntityBindingSource.Current)
                                Else
                                    ' A null field value becomes an empty string for a ComboBox
                                    ' and DBNull for other controls.
                                    If TypeOf cControl Is ComboBox Then
                                        CObj(cControl).value = String.Empty
                                    Else
                                        CObj(cControl).value = DBNull.Value
                                    End If
                                End If
                            Case "SelectionStart".ToUpper
                                CObj(cControl).SelectionStart = oField.GetValue(Me.EntityBindingSource.Current)
                            Case "ValueInteger".ToUpper
                                CObj(cControl).ValueInteger = oField.GetValue(Me.EntityBindingSource.Current)
                            Case "Checked".ToUpper
                                CObj(cControl).Checked = oField.GetValue(Me.EntityBindingSource.Current)
                            Case "TEXTRTF".ToUpper
                                CObj(cControl).TEXTRTF = oField.GetValue(Me.EntityBindingSource.Current)
                            Case "ACTImage".ToUpper
                                CObj(cControl).Image = oField.GetValue(Me.EntityBindingSource.Current)
                            Case Else
                                cControl.Text = oField.GetValue(Me.EntityBindingSource.Current)
                        End Select


                    End If
                End If

            End If

            ' Children are visited whether or not the parent had a field. An exception in a
            ' control skips its children, but each recursive call has its own Try, so siblings
            ' continue.
            If cControl.HasChildren Then
                For Each ChildControl As Control In cControl.Controls
                    Me.SetValues(ChildControl)
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadValues")
        End Try

    End Sub

#End Region

#Region " Field / Control Manipulation "
    ''' <summary>
    ''' Finds the first control under ctrContainer, depth first, whose ACTField equals the field's
    ''' alias or display name, sets value on it and returns True, or returns False when none
    ''' matches. VALUE is converted to Double, DATEVALUE to DateTime and ValueInteger to Int32, so a
    ''' value that will not convert throws, is logged and gives False.
    ''' </summary>
    Friend Function SetValue(ctrContainer As System.Windows.Forms.Control, ACTDataMemberField As String, value As Object) As Boolean
        Try
            Dim oField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            oField = Products.GetFieldDescriptorByDisplayName(ACTDataMemberField, EntityManagerOpportunityProduct)
            If oField Is Nothing Then oField = Products.GetFieldDescriptorByAlias(ACTDataMemberField, EntityManagerOpportunityProduct)

            For Each itmTmp As Control In ctrContainer.Controls

                If TypeDescriptor.GetProperties(itmTmp).Item("ACTField") IsNot Nothing Then

                    ' Or evaluates both comparisons. The field name must resolve, because reading
                    ' oField.Alias on Nothing throws and the call returns False through the Catch.
                    If oField.Alias = TypeDescriptor.GetProperties(itmTmp).Item("ACTField").GetValue(itmTmp) Or
                                oField.DisplayName = TypeDescriptor.GetProperties(itmTmp).Item("ACTField").GetValue(itmTmp) Then
                        Dim sValue As String = ""
                        Dim propName = "value"
                        If TypeDescriptor.GetProperties(itmTmp).Item("ACTPropertyName") IsNot Nothing Then
                            propName = TypeDescriptor.GetProperties(itmTmp).Item("ACTPropertyName").GetValue(itmTmp)
                        End If

                        Select Case propName.ToUpper
                            Case "DATEVALUE"
                                CObj(itmTmp).datevalue = Convert.ToDateTime(value)
                            Case "VALUE"
                                CObj(itmTmp).value = Convert.ToDouble(value)
                            Case "SelectionStart".ToUpper
                                CObj(itmTmp).SelectionStart = value
                            Case "ValueInteger".ToUpper
                                CObj(itmTmp).ValueInteger = Convert.ToInt32(value)
                            Case "ACTImage".ToUpper
                                CObj(itmTmp).Image = value
                            Case Else
                                itmTmp.Text = value
                        End Select

                        Return True
                    End If
                End If

                ' For a container, FindControlsByACTDField searches its whole subtree, and the
                ' match is set here with the same conversions.
                If itmTmp.HasChildren Then
                    Dim ctrTmp As Control = Nothing

                    ctrTmp = FindControlsByACTDField(itmTmp, ACTDataMemberField)
                    If ctrTmp IsNot Nothing Then
                        Dim sValue As String = ""
                        Dim propName = "value"
                        If TypeDescriptor.GetProperties(ctrTmp).Item("ACTPropertyName") IsNot Nothing Then
                            propName = TypeDescriptor.GetProperties(ctrTmp).Item("ACTPropertyName").GetValue(ctrTmp)
                        End If

                        Select Case propName.ToUpper
                            Case "DATEVALUE"
                                CObj(ctrTmp).datevalue = Convert.ToDateTime(value)
                            Case "VALUE"
                                CObj(ctrTmp).value = Convert.ToDouble(value)
                            Case "SelectionStart".ToUpper
                                CObj(ctrTmp).SelectionStart = value
                            Case "ValueInteger".ToUpper
                                CObj(ctrTmp).ValueInteger = Convert.ToInt32(value)
                            Case "ACTImage".ToUpper
                                CObj(ctrTmp).Image = value
                            Case Else
                                ctrTmp.Text = value
                        End Select

                        Return True

                    End If

                End If

            Next
            Return False
        Catch ex As Exception
            LogError.Write(ex, "FindControlsByACTDField")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Depth-first search that returns the first control under ctrContainer whose ACTField matches
    ''' the field's display name or alias, checking each control before its children. Returns
    ''' Nothing when nothing matches or when an exception is logged.
    ''' </summary>
    Private Function FindControlsByACTDField(ByVal ctrContainer As Control, ByVal ACTDataMemberField As String) As Control
        Dim oField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

        Try

            oField = Products.GetFieldDescriptorByDisplayName(ACTDataMemberField, EntityManagerOpportunityProduct)
            If oField Is Nothing Then oField = Products.GetFieldDescriptorByAlias(ACTDataMemberField, EntityManagerOpportunityProduct)

            For Each itmTmp As Control In ctrContainer.Controls

                If TypeDescriptor.GetProperties(itmTmp).Item("ACTField") IsNot Nothing Then
                    If oField.DisplayName = TypeDescriptor.GetProperties(itmTmp).Item("ACTField").GetValue(itmTmp) Or
                                oField.Alias = TypeDescriptor.GetProperties(itmTmp).Item("ACTField").GetValue(itmTmp) Then

                        Return itmTmp
                    End If
                End If


                If itmTmp.HasChildren Then
                    Dim ctrTmp As Control = Nothing
                    ctrTmp = FindControlsByACTDField(itmTmp, ACTDataMemberField)
                    If ctrTmp IsNot Nothing Then Return ctrTmp
                End If

            Next

        Catch ex As Exception
            LogError.Write(ex, "FindControlsByACTDField")
        End Try

        Return Nothing

    End Function


#End Region

End Class
