' Hooks a formula engine into the host CRM's detail views and tints the form fields that take part
' in formulas. Math_AttachEvents subscribes once per view kind to the host's current-record change
' events. Each change handler re-subscribes Math_FieldChanged to the new record's field
' collection, and that handler, for contact views only, passes the changed field to
' Math_Calculate. Math_Calculate scans the active formula rows of oDSMathFunctions in OrderID
' order, puts current contact values into each formula that mentions the changed field, and hands
' the resulting text to Math_GetResults and Math_UpdateContact. Math_Colorize walks the contact
' detail view's controls and sets back colors from each bound field's calculation type, while
' GetSelectedDocuments separately reads the selected rows of a grid found by control name.
Imports Act.Framework.Entities
Imports Act.Framework.MutableEntities

Imports Act.UI
Imports System.ComponentModel
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

#Region " ACT API "
#End Region

#Region " Math Functions Declarations "

#End Region

#Region " ACTPad "
    ''' <summary>
    ''' Finds the grid by walking a fixed chain of named controls, libraryTab then
    ''' previewSplitContainer then theGrid, each searched inside the one before, so a missing link
    ''' at any level drops through to the end of the function.
    ''' </summary>
    Private Function GetSelectedDocuments()
        Dim LibraryTab As Control = ACTAPPFunctions.FindControl("libraryTab", Me.HostApplication.CurrentView)
        If Not LibraryTab Is Nothing Then
            Dim previewSplitContainer As Control = ACTAPPFunctions.FindControl("previewSplitContainer", LibraryTab)
            If Not previewSplitContainer Is Nothing Then
                Dim theGrid As Control = ACTAPPFunctions.FindControl("theGrid", previewSplitContainer)
                If Not theGrid Is Nothing Then
                    ' The grid is reached through late binding via CObj, so Rows.Selected is
                    ' resolved at run time and fails with an exception, not a compile error, if
                    ' the found control has no such members.
                    Return CObj(theGrid).Rows.Selected
                End If
            End If
        End If

        'Calls the Selected Group of Contact Manager
        Dim currentgroup As Act.Framework.Contacts.ContactList = Me.HostApplication.ApplicationState.CurrentContactList
        For Each cdv As Object In currentgroup.TaggedEntities
        Next

        ' Nothing is returned whenever any control in the grid path is missing, so callers must
        ' handle a null result.
        Return Nothing
    End Function
#End Region

#Region " Math Functions "

    ''' <summary>
    ''' Attaches handlers only for the current view kind and only once per kind, guarded by the
    ''' UIMathEventLoaded flags. A flag is set only when the matching current record exists, so a
    ''' view opened with no record is retried on a later call.
    ''' </summary>
    Private Sub Math_AttachEvents()
        Try
            Select Case Me.HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    If Me.UIMathEventLoadedContacts = False Then
                        If Me.HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                            Me.UIMathEventLoadedContacts = True
                            AddHandler Me.HostApplication.CurrentContactChanged, AddressOf Math_CurrentContactChanged
                            ' Only the contact branch primes itself right away, calling the change
                            ' handler and colorizer by hand so the record already on screen gets
                            ' its field hook without waiting for the next record change.
                            Math_CurrentContactChanged(Me, EventArgs.Empty)
                            Math_Colorize()
                        End If
                    End If

                ' Company, group and opportunity views only subscribe to the change event. Their
                ' field hooks start with the next record change, and Math_FieldChanged does
                ' nothing for these views anyway.
                Case "Act.UI.ICompanyDetailView"
                    If Me.UIMathEventLoadedCompanies = False Then
                        If Not Me.HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                            UIMathEventLoadedCompanies = True
                            AddHandler Me.HostApplication.CurrentCompanyChanged, AddressOf Math_CurrentCompanyChanged
                        End If
                    End If

                Case "Act.UI.IGroupDetailView"
                    If Me.UIMathEventLoadedGroups = False Then
                        If Not Me.HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                            UIMathEventLoadedGroups = True
                            AddHandler Me.HostApplication.CurrentGroupChanged, AddressOf Math_CurrentGroupChanged
                        End If
                    End If

                Case "Act.UI.IOpportunityDetailView"
                    If Me.UIMathEventLoadedOpportunities = False Then
                        If Not Me.HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                            UIMathEventLoadedOpportunities = True
                            AddHandler Me.HostApplication.CurrentOpportunityChanged, AddressOf Math_CurrentOpportunityChanged
                        End If
                    End If

            End Select

            ' Runs on every call, even when no handler was added, so the view is redrawn after any
            ' colorizing done above.
            Me.HostApplication.RefreshView(Me.HostApplication.CurrentViewName)
        Catch ex As Exception
            LogError.Write(ex, "MATH:AttachMathFunctionsEvents")
        End Try
    End Sub

#Region " Math Functions Events "
    ''' <summary>
    ''' Removing before adding keeps exactly one Math_FieldChanged subscription on the current
    ''' contact's fields, even if this runs twice for the same record. Subscriptions on earlier
    ''' records are not removed here.
    ''' </summary>
    Private Sub Math_CurrentContactChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            RemoveHandler Me.HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Math_FieldChanged
            AddHandler Me.HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Math_FieldChanged
        Catch ex As Exception
            LogError.Write(ex, "MATH:Application_CurrentContactChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Same remove-then-add pattern as the contact handler, applied to the current company's field
    ''' collection.
    ''' </summary>
    Private Sub Math_CurrentCompanyChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            RemoveHandler Me.HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Math_FieldChanged
            AddHandler Me.HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Math_FieldChanged
        Catch ex As Exception
            LogError.Write(ex, "MATH:Application_CurrentCompanyChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Same remove-then-add pattern, applied to the current group's field collection.
    ''' </summary>
    Private Sub Math_CurrentGroupChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            RemoveHandler Me.HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Math_FieldChanged
            AddHandler Me.HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Math_FieldChanged
        Catch ex As Exception
            LogError.Write(ex, "MATH:Application_CurrentGroupChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Same remove-then-add pattern, applied to the current opportunity's field collection.
    ''' </summary>
    Private Sub Math_CurrentOpportunityChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            RemoveHandler Me.HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Math_FieldChanged
            AddHandler Me.HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Math_FieldChanged
        Catch ex As Exception
            LogError.Write(ex, "MATH:Application_CurrentOpportunityChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Receives only the field name, so it reads the new value back from the current contact. Only
    ''' the contact view triggers a calculation, and the other view cases are empty.
    ''' </summary>
    Private Sub Math_FieldChanged(ByVal fieldName As String)
        Try
            Select Case Me.HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    Math_Calculate(fieldName, Me.HostApplication.ApplicationState.CurrentContact.Fields.Item(fieldName))

                Case "Act.UI.ICompanyDetailView"

                Case "Act.UI.IGroupDetailView"

                Case "Act.UI.IOpportunityDetailView"

            End Select
        Catch ex As Exception
            LogError.Write(ex, "MATH:Math_FieldChanged")
        End Try
    End Sub


#End Region

#Region " Math Functions Calculations "

    ''' <summary>
    ''' Other listeners get a veto first: the toolkit's field-changed event result is stored in
    ''' args.Cancel, and a True result skips every formula.
    ''' </summary>
    Private Sub Math_Calculate(ByVal FieldName As String, ByVal NewValue As Object)
        Dim args As New CustomFieldChangedEventArgs(Me.HostApplication.CurrentViewName, FieldName, NewValue)
        args.Cancel = Gallanex.Common.Toolkit.Views.RaiseEventFieldChanged(args)
        If args.Cancel = True Then Exit Sub

        Try
            Dim OriginalNewValue As Object = NewValue
            ' The changed field is looked up by any of its names. If no contact field matches,
            ' nothing is recalculated.
            Dim FieldBeingChangedDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)
            Dim FieldBeingChangedColumnName As String
            Dim FieldBeingChangedAlias As String
            Dim FieldBeingChangedDisplayName As String

            If FieldBeingChangedDescriptor Is Nothing Then
                Exit Sub
            Else
                FieldBeingChangedColumnName = FieldBeingChangedDescriptor.ColumnName.ToUpper
                FieldBeingChangedAlias = String.Empty
                FieldBeingChangedDisplayName = FieldBeingChangedDescriptor.DisplayName.ToUpper

                If Not FieldBeingChangedDescriptor Is Nothing Then
                    If Not FieldBeingChangedDescriptor.Alias Is Nothing Then
                        ' The alias is upper-cased so that, like the column and display names, it
                        ' can be matched case-insensitively against the upper-cased formula text.
                        FieldBeingChangedAlias = FieldBeingChangedDescriptor.Alias.ToUpper
                    Else
                        FieldBeingChangedAlias = FieldBeingChangedDescriptor.ColumnName.ToUpper
                    End If
                End If
            End If

            Dim ds As New DataSet
            ' The cloned table copies only the schema, so ds starts with no rows.
            ds.Tables.Add(Me.oDSMathFunctions.Tables(0).Clone)

            Dim CurrentDR As DataRow
            ' An empty filter selects every row, and sorting on OrderID makes formulas run in a
            ' fixed order, so one formula's result can feed a later one.
            Dim rowMathFunctions() As DataRow = Me.oDSMathFunctions.Tables(0).Select("", "OrderID")

            For i As Integer = 0 To rowMathFunctions.Length - 1
                CurrentDR = rowMathFunctions(i)
                If CurrentDR.Item("Active") = True Then

                    Dim OverRideFieldValue As Boolean = False
                    Dim OverRideFieldName As String
                    Dim FieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
                    Dim OverRideFieldString As String

                    OverRideFieldString = CurrentDR.Item("OverRideField").ToString
                    OverRideFieldName = String.Empty
                    If Not String.IsNullOrEmpty(OverRideFieldString) Then
                        ' Takes the text between the first "[" and the first "]", so an override
                        ' entry such as "[X.Y]" yields "X.Y". The lookup below then decides
                        ' whether a field by that name exists.
                        OverRideFieldName = OverRideFieldString.Substring(OverRideFieldString.IndexOf("[") + 1, OverRideFieldString.IndexOf("]") - OverRideFieldString.IndexOf("[") - 1)
                    End If
                    FieldDescriptor = Contacts.GetContactFieldDescriptorByANY(OverRideFieldName, HostFramework)

                    If Not FieldDescriptor Is Nothing Then
                        ' When the override field exists, its value on the current contact is read
                        ' as a Boolean. True disables this formula for the contact, while a
                        ' missing field leaves it enabled.
                        OverRideFieldValue = FieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact)
                    End If

                    If OverRideFieldValue = False Then
                        ' A formula is run only if it mentions the changed field. A bare column
                        ' name may appear anywhere in the text, while the alias and display name
                        ' must appear as ".NAME]", that is, as the field part of a bracketed
                        ' table.field token.
                        If CurrentDR.Item("Formula").ToUpper.IndexOf(FieldBeingChangedColumnName) <> -1 Or CurrentDR.Item("Formula").ToUpper.IndexOf("." & FieldBeingChangedAlias & "]") <> -1 Or CurrentDR.Item("Formula").ToUpper.IndexOf("." & FieldBeingChangedDisplayName & "]") <> -1 Then
                            Dim Expression As String = CurrentDR.Item("Formula")
                            Dim TriggerField As Boolean = True
                            Dim ResultsFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                            Dim ResultsFieldName As String = CurrentDR.Item("ResultField")
                            ' The result field is the name inside the first bracket pair of
                            ' ResultField. It may not resolve, in which case
                            ' ResultsFieldDescriptor stays Nothing.
                            ResultsFieldName = ResultsFieldName.Substring(ResultsFieldName.IndexOf("[") + 1, ResultsFieldName.IndexOf("]") - ResultsFieldName.IndexOf("[") - 1)

                            ResultsFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(ResultsFieldName, HostFramework)

                            ' Each pass replaces the first bracketed token with a literal, so the
                            ' loop ends once no "[" is left. For "[T.F]*2" it sets FieldName to
                            ' "F", FieldTableName to "T" and FieldWithBrackets to "T.F".
                            Do While Expression.IndexOf("[") <> -1

                                Dim FieldsReference As String = String.Empty
                                FieldName = Expression.Substring(Expression.IndexOf("[") + 1, Expression.IndexOf("]") - Expression.IndexOf("[") - 1)
                                ' Without a dot, IndexOf returns -1, so Substring(0) keeps the
                                ' whole name, and FieldTableName below also stays the whole name.
                                FieldName = FieldName.Substring(FieldName.IndexOf(".") + 1)
                                Dim FieldTableName As String = Expression.Substring(Expression.IndexOf("[") + 1, Expression.IndexOf("]") - Expression.IndexOf("[") - 1)
                                If Not FieldTableName.IndexOf(".") = -1 Then
                                    FieldTableName = FieldTableName.Substring(0, FieldTableName.IndexOf("."))
                                End If
                                Dim FieldWithBrackets As String = Expression.Substring(Expression.IndexOf("[") + 1, Expression.IndexOf("]") - Expression.IndexOf("[") - 1)

                                ' Only contact-table tokens are filled with values. A contact
                                ' field that cannot be found clears TriggerField, so the result is
                                ' not written back.
                                If FieldTableName.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.Contact) Or FieldTableName.ToString.ToUpper.StartsWith("CUST_CONTACTTABLE") Then
                                    Dim CurrentFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
                                    CurrentFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)

                                    If Not CurrentFieldDescriptor Is Nothing Then
                                        NewValue = OriginalNewValue
                                        If Not CurrentFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact) Is Nothing Then
                                            ' NewValue is reformatted from the original value once per contact token. Its
                                            ' final form follows the type of the last contact
                                            ' field in the formula.
                                            Dim HasValueType As Boolean = (CurrentFieldDescriptor.ACTFieldType = 8) Or (CurrentFieldDescriptor.ACTFieldType = 9) Or (CurrentFieldDescriptor.ACTFieldType = 7)
                                            If HasValueType Then
                                                FieldsReference = Strings.StripNonNumeric(CurrentFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact))
                                                If NewValue Is Nothing Then NewValue = "0"
                                                NewValue = Strings.StripNonNumeric(NewValue.ToString)
                                            Else
                                                HasValueType = (CurrentFieldDescriptor.ACTFieldType = 13) Or (CurrentFieldDescriptor.ACTFieldType = 10) Or (CurrentFieldDescriptor.ACTFieldType = 12) Or (CurrentFieldDescriptor.ACTFieldType = 11)
                                                If HasValueType Then
                                                    ' Date-like codes 10 to 13 are wrapped in "#"
                                                    ' delimiters. A null new value becomes "#12:00:00
                                                    ' PM#", which is wrapped again to "##12:00:00 PM##"
                                                    ' and then folded back to single "#" before
                                                    ' evaluation.
                                                    FieldsReference = "#" + CurrentFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact) + "#"
                                                    If NewValue Is Nothing Then NewValue = "#12:00:00 PM#"
                                                    NewValue = "#" + NewValue.ToString + "#"
                                                Else
                                                    HasValueType = (CurrentFieldDescriptor.ACTFieldType = 0)
                                                    If HasValueType Then
                                                        FieldsReference = CurrentFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact).ToString
                                                        If NewValue Is Nothing Then NewValue = "FALSE"
                                                    Else
                                                        ' Any type code not handled above is quoted with
                                                        ' Chr(34), and so is the new value.
                                                        FieldsReference = Chr(34) & CurrentFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact).ToString & Chr(34)
                                                        NewValue = Chr(34) & NewValue.ToString & Chr(34)
                                                    End If
                                                End If
                                            End If
                                        Else
                                            Select Case CurrentFieldDescriptor.ACTFieldType
                                                Case 10, 11, 12, 13
                                                    FieldsReference = "#12:00:00 PM#"
                                                Case 7, 8, 9
                                                    ' This comparison uses VB string equality, so a null
                                                    ' NewValue also counts as empty and becomes "0".
                                                    If NewValue = String.Empty Then NewValue = "0"
                                                    NewValue = Strings.StripNonNumeric(NewValue.ToString)
                                                Case 0
                                                    If NewValue = String.Empty Then NewValue = "FALSE"
                                                Case 1
                                                    FieldsReference = Chr(34) & Chr(34)
                                                    NewValue = NewValue.ToString
                                                Case Else
                                                    FieldsReference = "0"
                                                    NewValue = NewValue.ToString
                                            End Select
                                        End If

                                        ' Any token still without a literal becomes "0", so the
                                        ' expression never ends up with an empty gap where a field
                                        ' was.
                                        If FieldsReference = Nothing Or FieldsReference = String.Empty Then FieldsReference = "0"
                                    Else
                                        TriggerField = False
                                    End If

                                    Expression = Expression.Replace("[" + FieldWithBrackets + "]", FieldsReference)

                                ElseIf FieldTableName.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.Company) Or FieldTableName.ToString.StartsWith("CUST_COMPANYTABLE") Then
                                    ' Company and other tables get no value. FieldsReference is
                                    ' still empty here, so the token is simply removed, and
                                    ' clearing TriggerField stops the result from being written.
                                    TriggerField = False
                                    Expression = Expression.Replace("[" + FieldWithBrackets + "]", FieldsReference)
                                Else
                                    TriggerField = False
                                    Expression = Expression.Replace("[" + FieldWithBrackets + "]", FieldsReference)
                                End If
                            Loop

                            Try
                                Dim results As Object = Nothing
                                ' Folds the doubled delimiters that come from wrapping values that
                                ' already carry "#", so date literals end up with single "#"
                                ' marks.
                                Expression = Expression.Replace("##", "#")
                                If TypeOf NewValue Is String Then NewValue = NewValue.replace("##", "#")
                                results = Math_GetResults(CurrentDR, Expression, NewValue)
                                ' The result is always computed, but it goes to Math_UpdateContact
                                ' only when every token resolved to a contact field.
                                If TriggerField = True Then Math_UpdateContact(ResultsFieldDescriptor, CurrentDR, results, TriggerField)

                            Catch ex As Exception
                                ' Evaluation errors stop only this formula. The user sees both the
                                ' stored formula and the substituted expression, and the loop goes
                                ' on to the next row.
                                MessageBox.Show("Error in formula." & vbCr & vbCr & "Formula   :    " & CurrentDR.Item("Formula").ToString & vbCr & vbCr & "Expression:    " & Expression, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' Errors outside the per-formula block, such as a missing OverRideField or Formula
            ' column, end the whole pass and are logged, not shown.
            LogError.Write(ex, "CalculateMathFunctions")
        End Try
    End Sub


#End Region

#Region " Math Functions Colorize "

    ''' <summary>
    ''' Only the contact detail view is colorized, and its top-level controls are each handed to
    ''' Math_AddBackgroundColor, which recurses further down.
    ''' </summary>
    Private Sub Math_Colorize()
        Try
            Select Case Me.HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    Dim ContactDetailView As Control = ACTAPPFunctions.FindControl("ContactDetailView", Me.HostApplication)
                    If Not ContactDetailView Is Nothing Then
                        For Each oChildControl As Control In ContactDetailView.Controls
                            Math_AddBackgroundColor(oChildControl, String.Empty)
                        Next
                    End If

                Case "Act.UI.ICompanyDetailView"

                Case "Act.UI.IGroupDetailView"

                Case "Act.UI.IOpportunityDetailView"

            End Select

        Catch ex As Exception
            LogError.Write(ex, "MATH:Math_Colorize")
        End Try
    End Sub

    ''' <summary>
    ''' Recursively visits every control below uiControl. Any control that exposes a field
    ''' descriptor property is colored by the calculation type of its field.
    ''' </summary>
    Private Function Math_AddBackgroundColor(ByVal uiControl As Control, ByVal ccccDisplayname As String)
        Try
            Dim ctrl As Control
            For Each ctrl In uiControl.Controls        'Loops through the entire Hicahrcy of controls
                Dim HasField As Boolean = False
                Dim FieldName As String = String.Empty
                Try
                    ' TypeDescriptor checks that the property exists before the late-bound CObj
                    ' access, so controls without it are skipped. The empty Catch drops any
                    ' reflection failure and leaves HasField False.
                    If Not TypeDescriptor.GetProperties(ctrl)("MutableEntityFieldDescriptor") Is Nothing Then
                        If Not CObj(ctrl).MutableEntityFieldDescriptor Is Nothing Then
                            HasField = True
                            FieldName = CObj(ctrl).MutableEntityFieldDescriptor.DisplayName
                        End If
                    End If
                    ' Checked second, so when a control exposes both properties, FieldDescriptor's
                    ' display name wins.
                    If Not TypeDescriptor.GetProperties(ctrl)("FieldDescriptor") Is Nothing Then
                        If Not CObj(ctrl).FieldDescriptor Is Nothing Then
                            HasField = True
                            FieldName = CObj(ctrl).FieldDescriptor.DisplayName
                        End If
                    End If
                Catch ex As Exception
                End Try
                If HasField = True Then
                    Dim BackColorStatus As Integer = Gallanex.Common.Classes.Math.GetContactFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, FieldName)

                    ' A type of -1 leaves the color unchanged. Type 0 marks a field that receives
                    ' a formula result, and type 1 marks a field used as a formula input.
                    Select Case BackColorStatus
                        Case -1
                        Case 0
                            ctrl.BackColor = ImpactforACT.Preferences.FormulaResultsActiveBackground
                        Case 1
                            ctrl.BackColor = ImpactforACT.Preferences.FormulaFieldActiveBackground
                    End Select
                    For Each childctrl As Control In ctrl.Controls
                        If ctrl.HasChildren = True Then Math_AddBackgroundColor(ctrl, FieldName)
                    Next
                End If

                ' This descends into every control that has children, whether or not it is
                ' field-bound, so controls nested inside panels and containers are reached.
                If ctrl.HasChildren = True Then Math_AddBackgroundColor(ctrl, String.Empty)
            Next
        Catch ex As Exception
            LogError.Write(ex, "MATH:Math_AddBackgroundColor")
        End Try
    End Function

#End Region


#End Region

End Class
