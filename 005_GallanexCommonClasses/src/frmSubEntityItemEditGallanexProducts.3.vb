' Edits a single OpportunityProduct from a CustomEntityList in a modal form. ShowEntityDialog
' binds the list to EntityBindingSource, moves to the item, raises the open event, initialises the
' math functions and shows the dialog. Both Closing handlers communicate only through
' DialogResult: FormClosing can turn a Cancel into Abort, and frmEntitytItemEditGallanex_Closing
' treats Abort as a veto and otherwise saves or discards. Window placement is stored in
' Preferences_Entity under the key Name_EntityName when closing and restored on Load. SetBinding
' and SetValues copy field values from the current item into controls that expose an ACTField
' property, while SetValue writes one value into the control matched by display name or alias.
Option Explicit On
Option Infer On

Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports Act.Framework.Interfaces
Imports Act.Shared.Extensions
Imports Gallanex.UI.Designer
Imports System.ComponentModel
Imports Act.Framework.CustomEntities
Imports Act.Framework.Opportunities
Imports MSDialogResult = System.Windows.Forms.DialogResult

Partial Public Class frmSubEntityItemEditGallanexProducts
    Inherits FormDataEntryGallanex

#Region " Events & Properties "

#Region " Internal Variables "

    ''' <summary>
    ''' Its Current item is the record SetValues reads. ShowEntityDialog assigns DataSource only
    ''' while it is still Nothing, so a later call with a different list keeps the first list bound.
    ''' </summary>
    Private WithEvents EntityBindingSource As BindingSource

#End Region

#End Region
#Region " Form Methods "

#Region " ShowEntityDialog "

    ''' <summary>
    ''' Returns Abort when an item is given without a list, Cancel after any error, and otherwise
    ''' whatever ShowDialog returns. When SubEntityItem is Nothing, binding is skipped but the
    ''' dialog is still shown.
    ''' </summary>
    Public Function ShowEntityDialog(ByVal SubEntityItem As OpportunityProduct, ByVal SubEntityList As CustomEntityList(Of OpportunityProduct)) As System.Windows.Forms.DialogResult

        Try
            'Set Datasource
            If Not SubEntityItem Is Nothing Then

                If SubEntityList IsNot Nothing Then

                    If EntityBindingSource.DataSource Is Nothing Then

                        EntityBindingSource.DataSource = SubEntityList

                    End If

                Else

                    LogError.Write(New Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                    Return Windows.Forms.DialogResult.Abort

                End If

                ' _isNew records the item's new state before the dialog opens.
                _isNew = SubEntityItem.IsNew

                'set binding position
                EntityBindingSource.Position = 0
                ' Moving to 0 first ensures a position change whenever the target is not 0, even
                ' if the target equals the old position. ResetCurrentItem then refreshes the bound
                ' controls in either case.
                EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)
                EntityBindingSource.ResetCurrentItem()

                UpdateNavBar()

            End If

        Catch ex As Exception
            ' Binding errors are logged and shown, but execution continues, so the dialog still
            ' opens.
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


        Try
            ' The open event and the FormOpen math pass run before the form is shown, so handlers
            ' see the bound item.
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)
            'This call will set inital values for MathFunctions
            Me.CalculateMathFunctions(MathMode.FormOpen)

            If HostApplication IsNot Nothing Then
                ' If HostApplication is not a Form, the cast throws, and the general catch below
                ' logs the error and returns Cancel.
                Return Me.ShowDialog(CType(HostApplication, Form))
            Else
                Return Me.ShowDialog()
            End If

        Catch exFormat As FormatException
            ' A FormatException here comes from formatting bound values while the form shows.
            ' Answering No skips this block and ends at the final Return Cancel.
            If MessageBox.Show(exFormat.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", "Impact Suite", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                ' All controls lose their bindings here, nested controls included.
                For Each ctr As Control In Me.Controls
                    ClearDataBindings(ctr)
                Next
                Try
                    Me.ShowDialog()
                Catch ex As Exception
                    LogError.Write(ex, "ShowEntityDialog:System.FormatException")
                End Try
                ' The unbound form can only be viewed, so the caller always gets Cancel and never
                ' treats this as a saved edit.
                Return Windows.Forms.DialogResult.Cancel
            End If
        Catch exMem As OutOfMemoryException
            ' After the message, control falls through to the final Return Cancel.
            MessageBox.Show(exMem.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)

        Catch exPermission As Act.Framework.PermissionDeniedException
            MessageBox.Show(exPermission.Message, "Gallanex.UI.Impact.v11", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Return Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return Windows.Forms.DialogResult.Cancel
        End Try

        ' Reached only when the user answers No to the format prompt or after an
        ' OutOfMemoryException.
        Return Windows.Forms.DialogResult.Cancel

    End Function

#End Region

    ''' <summary>
    ''' Restores placement only when a stored X exists. Any exception, such as a non-numeric stored
    ''' value, is swallowed and the default placement is kept.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try
            'Return if last position has not been persisted
            If Me.RememberLastPosition Then

                'Set form Size and Location
                Dim strX As String
                Dim strY As String
                Dim strKey As String

                ' For example, a form named frmA with EntityName Products reads the keys
                ' frmA_Products.X, frmA_Products.Y and so on.
                strKey = Me.Name & "_" & EntityName

                strX = CType(Preferences_Entity.GetValue(strKey & ".X"), String)

                If strX <> String.Empty Then
                    'Check Maximize
                    If CType(Preferences_Entity.GetValue(strKey & ".Maximized"), String) = "TRUE" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        ' The stored bounds are applied only when both X and Y are above 0. A form
                        ' saved at X=0 therefore opens at its default position.
                        If (CType(Preferences_Entity.GetValue(strKey & ".X"), Integer) > 0) And (CType(Preferences_Entity.GetValue(strKey & ".Y"), Integer) > 0) Then

                            ' Stored values X=120, Y=80, Width=600, Height=400 produce the bounds
                            ' (120,80,600,400). Location is then set again to the same point.
                            DesktopBounds = New Rectangle(CType(Preferences_Entity.GetValue(strKey & ".X"), Integer), _
                                                          CType(Preferences_Entity.GetValue(strKey & ".Y"), Integer), _
                                                          CType(Preferences_Entity.GetValue(strKey & ".Width"), Integer), _
                                                          CType(Preferences_Entity.GetValue(strKey & ".Height"), Integer))


                            Location = New Point(CType(Preferences_Entity.GetValue(strKey & ".X"), Integer), _
                                                 CType(Preferences_Entity.GetValue(strKey & ".Y"), Integer))

                        End If
                    End If

                End If


            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Abort is the veto FormClosing sets when the user declines to cancel. Cancel closes without
    ''' saving. Any other result saves, and the form stays open if the save fails.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'This runs on Form Close Button

        'Call Save Changes (if required and return accordingly)
        Try

            'Setting Dialog Result to Cancel via ACTControlBar.CancelForm will cause error
            If Me.DialogResult = Windows.Forms.DialogResult.Abort Then
                e.Cancel = True
                Exit Sub
            End If

            ' Cancel closes without saving. FormClosing asks to confirm it and raises the close
            ' event once confirmed.
            If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = False
            'Standard flow
            ElseIf SaveChanges() = True Then
                ' The close event and the FormClose math cleanup run only after a successful save.
                e.Cancel = False
                'Set OLE Object Hook
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
                'This call will clean up values for MathFunctions
                Me.CalculateMathFunctions(MathMode.FormClose)
            Else
                e.Cancel = True
            End If

        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try

        'Persist Last Size & Location
        Try
            ' Placement is persisted even when e.Cancel is True, so a vetoed or failed close still
            ' overwrites the stored position.
            Dim strKey As String = Me.Name & "_" & EntityName
            Preferences_Entity.SetValue(strKey & ".X", CStr(Me.Location.X))
            Preferences_Entity.SetValue(strKey & ".Y", CStr(Me.Location.Y))

            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                Preferences_Entity.SetValue(strKey & ".Width", CStr(Me.Size.Width))
                Preferences_Entity.SetValue(strKey & ".Height", CStr(Me.Size.Height))
            Else
                ' When a control named usrDesignerToolbar is present, the stored height is 24
                ' smaller, so 500 is stored as 476. Load applies stored heights unchanged.
                Preferences_Entity.SetValue(strKey & ".Width", CStr(Me.Size.Width))
                'the panel
                Preferences_Entity.SetValue(strKey & ".Height", CStr(Me.Size.Height - 24))
            End If

            ' IIf returns Object, and CStr turns it into exactly TRUE or FALSE, which matches the
            ' TRUE test in Load.
            Preferences_Entity.SetValue(strKey & ".Maximized", CStr(IIf(Me.WindowState = FormWindowState.Maximized, "TRUE", "FALSE")))

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Acts only when DialogResult is Cancel. It either lets the cancel proceed or converts it to
    ''' Abort, so the other Closing handler keeps the form open.
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'This runs on ACTFormClose Event

        If Me.DialogResult = MSDialogResult.Cancel Then

            ' Defaulting to Yes means the cancel goes ahead without a prompt unless ConfirmCancel
            ' is TRUE.
            Dim result As MSDialogResult = MSDialogResult.Yes

            'Prompt to confirm
            If PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            ' An empty ConfirmCancel preference is seeded as FALSE, so by default no confirmation
            ' dialog appears.
            If CType(PreferencesNetwork.GetValue("ConfirmCancel"), String) = "TRUE" Then
                result = MessageBox.Show("Are you sure you want to cancel changes?", "Impact Suite", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2)
            End If

            If result = MSDialogResult.Yes Then
                e.Cancel = False
                'Set OLE Object Hook
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
                Me.DialogResult = MSDialogResult.Cancel
                'This call will clean up values for MathFunctions
                Me.CalculateMathFunctions(MathMode.FormClose)
            Else
                e.Cancel = True
                ' Abort here keeps the dialog open and marks the close as declined for the other
                ' Closing handler.
                Me.DialogResult = MSDialogResult.Abort
            End If

        End If

    End Sub

    ''' <summary>
    ''' Passes each top-level control to UnBindControl. The try wraps the whole loop, so one failure
    ''' stops the remaining controls and is logged.
    ''' </summary>
    Public Sub UnBindControls()

        Try
            For Each cControl As Control In Me.Controls
                UnBindControl(cControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "UnBindControls")
        End Try


    End Sub

    ''' <summary>
    ''' Clears bindings depth-first, so every nested control loses its bindings as well.
    ''' </summary>
    Private Sub ClearDataBindings(ByVal ctr As Control)
        ctr.DataBindings.Clear()
        For Each c As Control In ctr.Controls
            ClearDataBindings(c)
        Next
    End Sub


    ''' <summary>
    ''' Runs only once per form. The flag is set before binding, so a failure partway through is not
    ''' retried on a later call.
    ''' </summary>
    Public Sub SetBinding()

        Try

            If BindingsControlsCompleted Then Exit Sub
            BindingsControlsCompleted = True

            ' All controls are bound in a first pass before any values are loaded in a second
            ' pass.
            For Each c As Control In Me.Controls
                BindControl(c)
            Next

            'Now Load values for all Existing objects
            For Each c As Control In Me.Controls
                SetValues(c)
            Next

        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try

    End Sub

    ''' <summary>
    ''' Uses TypeDescriptor, so any control type that exposes ACTField is handled. The field is
    ''' looked up by display name, then by alias. The target member comes from ACTPropertyName,
    ''' upper-cased, and defaults to value.
    ''' </summary>
    Private Sub SetValues(ByVal cControl As Control)

        Try

            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then

                Dim strDisplayName As String = String.Empty

                strDisplayName = CStr(TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl))

                'always set the tag to the description
                If strDisplayName <> String.Empty Then

                    Dim fielddesc As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(strDisplayName, EntityManagerOpportunityProduct)

                    If fielddesc Is Nothing Then
                        fielddesc = Products.GetFieldDescriptorByAlias(strDisplayName, EntityManagerOpportunityProduct)
                    End If
                    If fielddesc IsNot Nothing Then

                        Dim strPropertyDescription As String = ""
                        Dim strPropertyName As String = "value"

                        If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then
                            strPropertyName = CStr(TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl))
                        End If

                        ' These assignments are late-bound through CObj, so the control must
                        ' expose the named member at run time. If it does not, the exception is
                        ' logged, and because the try also wraps the recursion, that control's
                        ' children are skipped.
                        Select Case strPropertyName.ToUpper
                            Case "DATEVALUE"
                                CObj(cControl).DateValue = fielddesc.GetValue(EntityBindingSource.Current)

                            Case "VALUE"

                                ' When the field holds Nothing, a ComboBox receives an empty
                                ' string and any other control receives DBNull.
                                If fielddesc.GetValue(EntityBindingSource.Current) IsNot Nothing Then
                                    CObj(cControl).value = fielddesc.GetValue(EntityBindingSource.Current)
                                Else

                                    If TypeOf cControl Is ComboBox Then
                                        CObj(cControl).value = String.Empty
                                    Else
                                        CObj(cControl).value = System.DBNull.Value
                                    End If

                                End If

                            Case "SelectionStart".ToUpper
                                CObj(cControl).SelectionStart = fielddesc.GetValue(EntityBindingSource.Current)

                            Case "ValueInteger".ToUpper
                                CObj(cControl).ValueInteger = fielddesc.GetValue(EntityBindingSource.Current)

                            Case "Checked".ToUpper
                                CObj(cControl).Checked = fielddesc.GetValue(EntityBindingSource.Current)

                            Case "TEXTRTF".ToUpper
                                CObj(cControl).TEXTRTF = fielddesc.GetValue(EntityBindingSource.Current)

                            Case "ACTImage".ToUpper
                                CObj(cControl).Image = fielddesc.GetValue(EntityBindingSource.Current)

                            Case Else
                                ' Controls with an unrecognised property name get the value as
                                ' Text through CStr.
                                cControl.Text = CStr(fielddesc.GetValue(EntityBindingSource.Current))

                        End Select


                    End If

                End If

            End If 'Is Data ControlL

            'recurse
            If cControl.HasChildren Then

                For Each c As Control In cControl.Controls
                    SetValues(c)
                Next

            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadValues")
        End Try

    End Sub

    ''' <summary>
    ''' Resolves the descriptor, then checks the container's direct children, and returns True at
    ''' the first control whose ACTField equals the alias or display name. An unknown field leaves
    ''' fielddesc as Nothing, so the first ACTField control throws and the method logs and returns
    ''' False.
    ''' </summary>
    Friend Function SetValue(ByVal ctrContainer As Control, ByVal ACTDataMemberField As String, ByVal value As Object) As Boolean
        'Accepts ACTDField has a fieldname or original name and returns success
        Try

            'Find Descriptor
            Dim fielddesc As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(ACTDataMemberField, EntityManagerOpportunityProduct)
            If fielddesc Is Nothing Then
                fielddesc = Products.GetFieldDescriptorByAlias(ACTDataMemberField, EntityManagerOpportunityProduct)
            End If

            For Each ctr As Control In ctrContainer.Controls

                If TypeDescriptor.GetProperties(ctr)("ACTField") IsNot Nothing Then

                    If fielddesc.Alias = TypeDescriptor.GetProperties(ctr)("ACTField").GetValue(ctr) Or _
                       fielddesc.DisplayName = TypeDescriptor.GetProperties(ctr)("ACTField").GetValue(ctr) Then

                        Dim strPropertyDescription As String = ""
                        Dim strPropertyName As String = "value"

                        If TypeDescriptor.GetProperties(ctr)("ACTPropertyName") IsNot Nothing Then
                            strPropertyName = CStr(TypeDescriptor.GetProperties(ctr)("ACTPropertyName").GetValue(ctr))
                        End If

                        Select Case strPropertyName.ToUpper
                            Case "DATEVALUE"
                                CObj(ctr).datevalue = Convert.ToDateTime(value)
                            Case "VALUE"
                                CObj(ctr).value = Convert.ToDouble(value)
                            Case "SelectionStart".ToUpper
                                CObj(ctr).SelectionStart = value
                            Case "ValueInteger".ToUpper
                                CObj(ctr).ValueInteger = Convert.ToInt32(value)
                            Case "ACTImage".ToUpper
                                CObj(ctr).Image = value
                            Case Else
                                ctr.Text = CStr(value)

                        End Select

                        Return True
                    End If
                End If

                'Check children
                If ctr.HasChildren Then

                    'Check each Child
                    Dim cCtr As Control = Nothing
                    ' A direct child that is not a match but has children is searched depth-first.
                    ' The first match found below it gets the same conversion and write.
                    cCtr = FindControlsByACTDField(ctr, ACTDataMemberField)
                    If cCtr IsNot Nothing Then
                        Dim strPropertyDescription As String = ""
                        Dim strPropertyName As String = "value"

                        If TypeDescriptor.GetProperties(cCtr)("ACTPropertyName") IsNot Nothing Then
                            strPropertyName = CStr(TypeDescriptor.GetProperties(cCtr)("ACTPropertyName").GetValue(cCtr))
                        End If

                        Select Case strPropertyName.ToUpper
                            Case "DATEVALUE"
                                CObj(cCtr).datevalue = Convert.ToDateTime(value)
                            Case "VALUE"
                                CObj(cCtr).value = Convert.ToDouble(value)
                            Case "SelectionStart".ToUpper
                                CObj(cCtr).SelectionStart = value
                            Case "ValueInteger".ToUpper
                                CObj(cCtr).ValueInteger = Convert.ToInt32(value)
                            Case "ACTImage".ToUpper
                                CObj(cCtr).Image = value
                            Case Else
                                cCtr.Text = CStr(value)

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
    ''' Pre-order, depth-first search that returns the first control whose ACTField equals the
    ''' field's display name or alias, or Nothing if none matches or an error occurs. The descriptor
    ''' is resolved again at each level of recursion.
    ''' </summary>
    Private Function FindControlsByACTDField(ByVal ctrContainer As Control, ByVal ACTDataMemberField As String) As Control
        Dim cCtr As Control
        Dim fielddesc As CustomEntityFieldDescriptor


        Try
            'Find Descriptor
            fielddesc = Products.GetFieldDescriptorByDisplayName(ACTDataMemberField, EntityManagerOpportunityProduct)
            If fielddesc Is Nothing Then
                fielddesc = Products.GetFieldDescriptorByAlias(ACTDataMemberField, EntityManagerOpportunityProduct)
            End If

            For Each cCtr In ctrContainer.Controls
                If TypeDescriptor.GetProperties(cCtr)("ACTField") IsNot Nothing Then
                    If fielddesc.DisplayName = TypeDescriptor.GetProperties(cCtr)("ACTField").GetValue(cCtr) Or _
                        fielddesc.Alias = TypeDescriptor.GetProperties(cCtr)("ACTField").GetValue(cCtr) Then
                        Return cCtr
                    End If
                End If

                'Check children
                If cCtr.HasChildren Then

                    'Check each Child
                    Dim c As Control = Nothing
                    c = FindControlsByACTDField(cCtr, ACTDataMemberField)
                    If c IsNot Nothing Then
                        Return c
                    End If

                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "FindControlsByACTDField")
        End Try

        Return Nothing

    End Function

#End Region


End Class
