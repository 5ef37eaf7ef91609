#Region "Imports"

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Teams
Imports Gallanex.Common.Utilities

#End Region

Partial Public Class frmSubEntityItemEditGallanex
    Inherits System.Windows.Forms.Form



#Region "Binding Data to NavBar and Controls"

    Public Sub SetBinding()
        Try

            ' Event handlers are added on every BindControl pass, so binding a second time would
            ' make each Validated handler run twice per edit.
            If BindingsControlsCompleted Then
                Exit Sub 'bail out we already bound these controls.
            End If

            'Turn back on and position the Navigation bar.
            usrPanelNavBar.Enabled = True
            usrPanelNavBar.Visible = True
            usrPanelNavBar.Height = 34
            ' Only the last call counts, so the nav bar ends up at the back of the z-order.
            usrPanelNavBar.BringToFront()
            usrPanelNavBar.SendToBack()

            ' Set before the loop. A failure on one control is logged inside BindControl and does
            ' not undo this flag.
            BindingsControlsCompleted = True 'assume if we make it this far then we are ok.

            'Loop through the controls in the form to find the fields we may want to know about.
            Dim c As Control
            For Each c In Me.Controls
                BindControl(c)
            Next


        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub
    ''' <summary>
    ''' Walks one control and then its children. Every setting is found by property name through
    ''' TypeDescriptor, so any control that exposes a matching property gets it, and a control
    ''' without that property is skipped for that step.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)

        Try
            'Check for Hook and set
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostFramework") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostFramework").SetValue(cControl, HostFramework)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostApplication") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostApplication").SetValue(cControl, HostApplication)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager").SetValue(cControl, ParentEntityManager)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem").SetValue(cControl, ParentEntityItem)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource").SetValue(cControl, EntityBindingSource)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor").SetValue(cControl, EntityDescriptor)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityManager") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityManager").SetValue(cControl, EntityManager)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityName") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityName").SetValue(cControl, EntityName)

            'Get the field name for this control; this gets used a lot by many controls
            Dim sACTField As String = String.Empty
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTField") Is Nothing = False Then
                ' ACTField can return Nothing. VB compares Nothing equal to String.Empty, so the
                ' next test treats it as empty.
                sACTField = System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl)

                If sACTField <> String.Empty Then

                    Dim bCalculateMathFunctions As Boolean = False

                    'If this control is a Math Function Control then add the Validated event handler
                    'to contact the host form's CalculateMathFunctions.
                    If bCalculateMathFunctions = True Then
                        AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                        AddHandler cControl.Validated, AddressOf cControl_Validated
                    Else

                        ' Validated handlers run in the order they were added, so
                        ' cControl_Validated runs before CalculateMathFunctions.
                        AddHandler cControl.Validated, AddressOf cControl_Validated

                        ' 1 is a formula field and 0 is a formula result. Both recalculate when
                        ' the control is validated, and any other value adds only
                        ' cControl_Validated.
                        Select Case FieldCalculationType(sACTField)
                            Case 1 ' Formula Field
                                AddHandler cControl.Validated, AddressOf CalculateMathFunctions

                                ' Only a control still on the default white is recoloured, so a
                                ' colour set in the designer is kept.
                                If cControl.BackColor = Color.White Then
                                    cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                                End If
                            Case 0 ' Formula Results Field
                                AddHandler cControl.Validated, AddressOf CalculateMathFunctions

                                If cControl.BackColor = Color.White Then
                                    cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                                End If

                            Case -1 ' Standard unbound field
                        End Select

                    End If
                End If
            End If


            'Get the Bindable value for this control
            Dim sACTBindable As String = False
            ' sACTBindable is a String that starts as "False". Later tests compare it with True,
            ' so ACTBindable must convert to Boolean. If it does not, the cast throws, the error
            ' is logged and the children are not visited.
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTBindable") Is Nothing = False Then sACTBindable = System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTBindable").GetValue(cControl)


            ' The control property that gets bound defaults to Text unless ACTPropertyName names
            ' another one.
            Dim sACTPropertyName As String = "Text"

            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") Is Nothing = False Then sACTPropertyName = System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl)


            If Not sACTField Is Nothing Then
                ' These three user-name fields are never bound. The match ignores case, e.g.
                ' "EditUserName" matches.
                If sACTField.ToString.ToUpper = "CREATEUSERNAME" Or sACTField.ToString.ToUpper = "EDITUSERNAME" Or sACTField.ToString.ToUpper = "MANAGERUSERNAME" Then
                    sACTBindable = False
                End If
            End If


            'Now get the field descriptor to see if this field should be bound to the datasource
            If Not sACTField Is Nothing Then

                ' A control with no ACTField property still reaches this lookup, with an empty
                ' alias.
                Dim oFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sACTField, EntityManager)

                If Not oFieldDescriptor Is Nothing Then
                    'We have a field descriptor for this control; configure it if needed.

                    Try

                        'Check to see if the edit page is set to Read Only
                        If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ReadOnly") Is Nothing = True Then
                            'Ok in the case of this being a control that inherits a textbox; 
                            'we have to do one other check as we have security for multiple teams set in the UserNames field
                            'Ok So the ReadOnly property may (rarely be set to readonly) but by the security field we allow it to be edited
                            If CObj(cControl).ReadOnly = True Then
                                ' ACTSecurity holds IDs, each ended by ";". The current user's
                                ' contact record ID is tried first, then each of the user's teams.
                                ' Because the match is a substring test, an ID plus ";" must
                                ' appear somewhere in the list, e.g. "A;B;" unlocks for B.
                                If CObj(cControl).ACTSecurity.ToString.Contains(HostFramework.Contacts.GetMyRecord.ID.ToString & ";") Then
                                    CObj(cControl).ReadOnly = False
                                End If
                            End If
                            If CObj(cControl).ReadOnly = True Then
                                ' Teams are only looked up when the user's own ID did not unlock
                                ' the control.
                                Dim pArrTeams = HostFramework.Teams.GetUsersTeams(CommonPlugin.ACTFM.Users.GetUser(CommonPlugin.ACTFM.Contacts.GetMyRecord.ID))
                                For i As Integer = 0 To pArrTeams.Length - 1
                                    Dim pTeam As Team = pArrTeams(i)
                                    If CObj(cControl).ACTSecurity.ToString.Contains(pTeam.ID.ToString & ";") = True Then
                                        CObj(cControl).ReadOnly = False
                                    End If
                                Next
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    ' Handles controls whose read-only flag is called IsReadOnly rather than
                    ' ReadOnly. Each block has its own empty Catch, so a control with ReadOnly but
                    ' no ACTSecurity simply stays read-only.
                    Try

                        'Check to see if the edit page is set to Read Only
                        If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("IsReadOnly") Is Nothing = True Then
                            'Ok in the case of this being a control that inherits a textbox; 
                            'we have to do one other check as we have security for multiple teams set in the UserNames field
                            'Ok So the ReadOnly property may (rarely be set to readonly) but by the security field we allow it to be edited
                            If CObj(cControl).IsReadOnly = True Then
                                If CObj(cControl).ACTSecurity.ToString.Contains(HostFramework.Contacts.GetMyRecord.ID.ToString & ";") Then
                                    CObj(cControl).IsReadOnly = False
                                End If
                            End If
                            If CObj(cControl).IsReadOnly = True Then
                                Dim pArrTeams = HostFramework.Teams.GetUsersTeams(CommonPlugin.ACTFM.Users.GetUser(CommonPlugin.ACTFM.Contacts.GetMyRecord.ID))
                                For ua As Integer = 0 To pArrTeams.Length - 1
                                    Dim pTeam As Team = pArrTeams(ua)
                                    If CObj(cControl).ACTSecurity.ToString.Contains(pTeam.ID.ToString & ";") = True Then
                                        CObj(cControl).IsReadOnly = False
                                    End If
                                Next
                            End If
                        End If
                    Catch ex As Exception

                    End Try


                    ' A read-only field descriptor disables the control even after the security
                    ' list cleared ReadOnly. Enabled False overrides that.
                    If oFieldDescriptor.IsReadOnly = True Then
                        CObj(cControl).Enabled = False
                    End If
                Else
                    ' A named, bindable field that the entity does not define is disabled, because
                    ' there is no column to bind it to.
                    If sACTField <> String.Empty Then
                        If sACTBindable = True Then
                            CObj(cControl).Enabled = False
                        End If
                    End If
                End If

                'Check to see if this control is to be bound to the datasource; 
                'if we need to bind the control then call bind business to bind the fields.

                If sACTBindable = True And sACTPropertyName <> String.Empty And Not oFieldDescriptor Is Nothing Then
                    ' Any existing binding, on any property, makes this control skip binding.
                    ' Adding a second binding for the same property would throw.
                    If cControl.DataBindings.Count = 0 Then 'See if the control already is bound, if so then skip
                        ' Binds the chosen control property to the field column of
                        ' EntityBindingSource.
                        cControl.DataBindings.Add(New Binding(sACTPropertyName, EntityBindingSource, sACTField))
                    End If
                Else
                    'This control is not to be bound; leave the binding alone.
                End If

            End If

            'Now loop through all child controls on this container
            If cControl.HasChildren = True Then
                ' Children are only reached if nothing above threw. An exception stops the walk
                ' for this whole subtree.
                Dim xControl As Control
                For Each xControl In cControl.Controls
                    BindControl(xControl)
                Next
            End If

        Catch ex As MutableEntityMetaDataArgumentException
            ' Metadata errors make the control read-only. Its children are not visited after this.
            CObj(cControl).ReadOnly = True
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try

    End Sub
    ''' <summary>
    ''' Mirrors BindControl. It clears the host and entity properties, removes the Validated
    ''' handlers and drops all data bindings. Removing a handler that was never added does nothing.
    ''' </summary>
    Private Sub UnBindControl(ByVal cControl As Control)

        Try
            'Remove reference to Hook
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostFramework") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostFramework").SetValue(cControl, Nothing)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostApplication") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostApplication").SetValue(cControl, Nothing)

            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager").SetValue(cControl, Nothing)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem").SetValue(cControl, Nothing)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource").SetValue(cControl, Nothing)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor").SetValue(cControl, Nothing)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityManager") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityManager").SetValue(cControl, Nothing)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityName") Is Nothing = False Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityName").SetValue(cControl, Nothing)

            'Get the field name for this control; this gets used a lot by many controls
            Dim sACTField As String = String.Empty
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTField") Is Nothing = False Then
                sACTField = System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl)

                If sACTField <> String.Empty Then

                    Dim bCalculateMathFunctions As Boolean = False

                    'If this control is a Math Function Control then remove the Validated event handler
                    'that contacts the host form's CalculateMathFunctions.
                    If bCalculateMathFunctions = True Then
                        ' RemoveHandler must name the same methods that BindControl added, or the
                        ' handlers stay attached.
                        RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                        RemoveHandler cControl.Validated, AddressOf cControl_Validated
                    Else
                        RemoveHandler cControl.Validated, AddressOf cControl_Validated

                        Select Case FieldCalculationType(sACTField)
                            Case 1 ' Formula Field
                                RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions

                                ' The colour, read-only and enabled steps are the same as in
                                ' BindControl, so after unbinding a control keeps the look and
                                ' edit state it had while bound.
                                If cControl.BackColor = Color.White Then
                                    cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                                End If
                            Case 0 ' Formula Results Field
                                RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions

                                If cControl.BackColor = Color.White Then
                                    cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                                End If

                            Case -1 ' Standard unbound field
                        End Select

                    End If
                End If
            End If

            'Get the Bindable value for this control
            Dim sACTBindable As String = False
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTBindable") Is Nothing = False Then sACTBindable = System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTBindable").GetValue(cControl)


            Dim sACTPropertyName As String = "Text"

            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") Is Nothing = False Then sACTPropertyName = System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl)


            If Not sACTField Is Nothing Then
                If sACTField.ToString.ToUpper = "CREATEUSERNAME" Or sACTField.ToString.ToUpper = "EDITUSERNAME" Or sACTField.ToString.ToUpper = "MANAGERUSERNAME" Then
                    sACTBindable = False
                End If
            End If


            'Now get the field descriptor to see if this field should be bound to the datasource
            If Not sACTField Is Nothing Then

                ' The descriptor is only used here for the enabled and read-only state. Bindings
                ' are cleared whether or not a descriptor is found.
                Dim oFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sACTField, EntityManager)

                If Not oFieldDescriptor Is Nothing Then
                    'We have a field descriptor for this control; configure it if needed.

                    Try

                        'Check to see if the edit page is set to Read Only
                        If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ReadOnly") Is Nothing = True Then
                            'Ok in the case of this being a control that inherits a textbox; 
                            'we have to do one other check as we have security for multiple teams set in the UserNames field
                            'Ok So the ReadOnly property may (rarely be set to readonly) but by the security field we allow it to be edited
                            If CObj(cControl).ReadOnly = True Then
                                If CObj(cControl).ACTSecurity.ToString.Contains(HostFramework.Contacts.GetMyRecord.ID.ToString & ";") Then
                                    CObj(cControl).ReadOnly = False
                                End If
                            End If
                            If CObj(cControl).ReadOnly = True Then
                                Dim pArrTeams = HostFramework.Teams.GetUsersTeams(CommonPlugin.ACTFM.Users.GetUser(CommonPlugin.ACTFM.Contacts.GetMyRecord.ID))
                                For i As Integer = 0 To pArrTeams.Length - 1
                                    Dim pTeam As Team = pArrTeams(i)
                                    If CObj(cControl).ACTSecurity.ToString.Contains(pTeam.ID.ToString & ";") = True Then
                                        CObj(cControl).ReadOnly = False
                                    End If
                                Next
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    Try

                        'Check to see if the edit page is set to Read Only
                        If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("IsReadOnly") Is Nothing = True Then
                            'Ok in the case of this being a control that inherits a textbox; 
                            'we have to do one other check as we have security for multiple teams set in the UserNames field
                            'Ok So the ReadOnly property may (rarely be set to readonly) but by the security field we allow it to be edited
                            If CObj(cControl).IsReadOnly = True Then
                                If CObj(cControl).ACTSecurity.ToString.Contains(HostFramework.Contacts.GetMyRecord.ID.ToString & ";") Then
                                    CObj(cControl).IsReadOnly = False
                                End If
                            End If
                            If CObj(cControl).IsReadOnly = True Then
                                Dim pArrTeams = HostFramework.Teams.GetUsersTeams(CommonPlugin.ACTFM.Users.GetUser(CommonPlugin.ACTFM.Contacts.GetMyRecord.ID))
                                For ua As Integer = 0 To pArrTeams.Length - 1
                                    Dim pTeam As Team = pArrTeams(ua)
                                    If CObj(cControl).ACTSecurity.ToString.Contains(pTeam.ID.ToString & ";") = True Then
                                        CObj(cControl).IsReadOnly = False
                                    End If
                                Next
                            End If
                        End If
                    Catch ex As Exception

                    End Try


                    If oFieldDescriptor.IsReadOnly = True Then
                        CObj(cControl).Enabled = False
                    End If
                Else
                    If sACTField <> String.Empty Then
                        If sACTBindable = True Then
                            CObj(cControl).Enabled = False
                        End If
                    End If
                End If

                ' Clear removes every binding on the control, including any that were not added by
                ' BindControl.
                If cControl.DataBindings.Count > 0 Then
                    cControl.DataBindings.Clear()
                End If

            End If

            'Now loop through all child controls on this container
            If cControl.HasChildren = True Then
                Dim xControl As Control
                For Each xControl In cControl.Controls
                    UnBindControl(xControl)
                Next
            End If

        Catch ex As MutableEntityMetaDataArgumentException
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            LogError.Write(ex, "UnBindControl")
        End Try

    End Sub

#End Region
End Class
