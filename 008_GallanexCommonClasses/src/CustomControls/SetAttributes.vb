Imports System.ComponentModel
Imports Act.Framework.ComponentModel
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.PickLists
Imports Act.Framework.Users
Imports Act.Framework
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Namespace CustomControls
''' <summary>
''' Applies a custom-record field's settings to an entry control that is passed as Object and
''' reached by late binding.
''' </summary>
Friend Class SetAttributes
    ''' <summary>
    ''' Overload for callers that already hold the field's FieldDescriptor. Pick-list settings are
    ''' read from FieldDescriptor, and the field type from CustomFieldDescriptor.
    ''' </summary>
    Public Shared Sub SetAttributesMethod(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal CustomFieldDescriptor As CustomEntityFieldDescriptor, ByVal FieldDescriptor As FieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityDescriptor As CustomEntityDescriptor)

        Try
            ' Only list-style controls, meaning those with an Items property, get pick-list
            ' entries. Other controls skip straight to the read-only and attribute steps.
            If TypeDescriptor.GetProperties(sender)("Items") IsNot Nothing Then
                Dim APGPickLists As PickList
                If HostFramework.PickLists.GetPickLists(CType(CustomFieldDescriptor, DBFieldDescriptor)) IsNot Nothing Then
                    APGPickLists = HostFramework.PickLists.GetPickLists(CType(CustomFieldDescriptor, DBFieldDescriptor))
                    If APGPickLists IsNot Nothing Then
                        Dim IsPickListLimitToList As Boolean = False
                        Dim IsShowRowDescription As Boolean
                        Dim AttribPickList As PickListAttribute = CType(FieldDescriptor.Attributes(CType(7, FieldProperty)), PickListAttribute)
                        If AttribPickList IsNot Nothing Then
                            IsPickListLimitToList = AttribPickList.IsLimitToList
                            IsShowRowDescription = AttribPickList.ShowDescription

                            If IsPickListLimitToList Then
                                If TypeOf (sender) Is ComboBox Then
                                    If AttribPickList.IsMultiSelect Then
                                        CType(sender, ComboBox).DropDownStyle = ComboBoxStyle.DropDown
                                    Else
                                        CType(sender, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList
                                    End If
                                End If
                            End If

                            If AttribPickList.IsTypeAhead Then
                                If TypeOf (sender) Is ComboBox Then
                                    CType(sender, ComboBox).AutoCompleteMode = AutoCompleteMode.SuggestAppend
                                End If
                            Else
                                If TypeOf (sender) Is ComboBox Then
                                    CType(sender, ComboBox).AutoCompleteMode = AutoCompleteMode.None
                                End If
                            End If
                        End If

                        ' Items are appended, not replaced, so calling this twice on the same
                        ' control duplicates the entries.
                        Select Case APGPickLists.Name
                            Case "Employees/User"
                                For Each t As User In HostFramework.Users.Users
                                    ' The user list replaces the pick list's own items here. The
                                    ' display name is passed for both arguments.
                                    CType(sender, Object).Items.Add(New ObjectNamed(t.DisplayName, t.DisplayName))
                                Next
                            Case Else
                                If IsPickListLimitToList Then
                                    Dim onblank As ObjectNamed = New ObjectNamed("", "")
                                    CType(sender, Object).Items.Add(onblank)
                                End If
                                For Each PickItem As PickListItem In APGPickLists.Items
                                    Dim CbItem As ObjectNamed
                                    If IsShowRowDescription Then
                                        ' The description is appended to the value for display.
                                        ' For example, value "NY" with description "New York"
                                        ' gives "NY - New York".
                                        CbItem = New ObjectNamed(PickItem.ToString, PickItem.Value.ToString & " - " & PickItem.Description.ToString)
                                        CType(sender, Object).Items.Add(CbItem)
                                    Else
                                        CbItem = New ObjectNamed(PickItem.ToString, PickItem.Value.ToString)
                                        CType(sender, Object).Items.Add(CbItem)
                                    End If
                                Next

                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            ' The failure is logged and swallowed, so read-only state and the attribute settings
            ' are still applied when filling the list fails.
            LogError.Write(ex, "SetAttributes:PickLists")
        End Try

        ' This line sits outside both Try blocks. A failure here goes to the caller and stops the
        ' attribute step below.
        CType(sender, Object).enabled = Not (FieldDescriptor.IsReadOnly)
        Try
            For Each att As Attribute In FieldDescriptor.Attributes
                ' Attributes are matched on their upper-cased simple type name. This makes the
                ' match case-insensitive and ignores the namespace, so any attribute type with the
                ' same short name is handled the same way.
                Select Case att.GetType.Name.ToUpper
                    Case "AllowEmptyFieldAttribute".ToUpper
                    Case "DecimalPrecisionAttribute".ToUpper
                        ' Decimal places are only applied for these two field types. For other
                        ' numeric types the control keeps its own DecimalDigits.
                        If CType(CustomFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType = CType(8, FieldDataType) Or CType(CustomFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType = CType(9, FieldDataType) Then
                            If TypeOf (sender) Is TextBoxNumericGallanex Then CType(sender, TextBoxNumericGallanex).DecimalDigits = CType(att, DecimalPrecisionAttribute).Right
                            If TypeOf (sender) Is TextBoxCurrencyGallanex Then CType(sender, TextBoxCurrencyGallanex).DecimalDigits = CType(att, DecimalPrecisionAttribute).Right
                        End If

                    ' StringSizeAttribute and LengthAttribute both set MaxLength. When a field
                    ' carries both, whichever comes later in the collection wins.
                    Case "StringSizeAttribute".ToUpper
                        ' sender is late-bound. Checking for the property first keeps the member
                        ' call from throwing when the control has no MaxLength.
                        If TypeDescriptor.GetProperties(sender)("MaxLength") IsNot Nothing Then
                            sender.MaxLength = CType(att, StringSizeAttribute).Size
                        End If
                    Case "LengthAttribute".ToUpper
                        If TypeDescriptor.GetProperties(sender)("MaxLength") IsNot Nothing Then
                            sender.MaxLength = CType(att, LengthAttribute).Length
                        End If
                    Case "StringFormatAttribute".ToUpper
                        ' Masks are only set on controls that expose a Mask property. The field
                        ' types with empty cases below keep their existing mask.
                        If TypeDescriptor.GetProperties(sender)("Mask") IsNot Nothing Then
                            Select Case CType(CustomFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                                Case CType(10, FieldDataType)
                                Case CType(11, FieldDataType)
                                Case CType(12, FieldDataType)
                                Case CType(13, FieldDataType)
                                Case Else
                                    If CType(att, StringFormatAttribute).Mask <> String.Empty Then
                                        CType(sender, Object).Mask = CType(att, StringFormatAttribute).Mask
                                    Else
                                        For Each att2 As Attribute In FieldDescriptor.Attributes
                                            Select Case att2.GetType.Name.ToUpper
                                                Case "StringSizeAttribute".ToUpper
                                                    ' With an empty mask and a StringSizeAttribute
                                                    ' present, the mask is built from that size as a run
                                                    ' of "C" characters. For example, Size 5 gives
                                                    ' "CCCCC", five optional any-character positions,
                                                    ' which caps input at the field size. Only the first
                                                    ' StringSizeAttribute found is used.
                                                    CType(sender, Object).Mask = "".PadRight(CType(att2, StringSizeAttribute).Size, "C"c)
                                                    Exit For
                                            End Select
                                        Next
                                    End If
                            End Select
                        End If

                    Case "FieldEventsAtrribute".ToUpper
                        Continue For
                    Case "defaultFieldValueAttribute".ToUpper
                        ' VB string comparison treats Nothing as equal to String.Empty, so both a
                        ' null and an empty default skip this block and leave the control
                        ' unchanged.
                        If CType(att, DefaultFieldValueAttribute).DefaultValue <> String.Empty Then
                            ' A control that exposes Value always takes the default through Value,
                            ' whatever the field type. The type-specific branch below is only
                            ' reached for controls that have Text but no Value.
                            If TypeDescriptor.GetProperties(sender)("Value") IsNot Nothing Then
                                CType(sender, Object).value = CType(att, DefaultFieldValueAttribute).DefaultValue
                            ElseIf TypeDescriptor.GetProperties(sender)("Text") IsNot Nothing Then
                                ' Field types listed with no body leave the control's text
                                ' untouched, so they get no default here.
                                Select Case CType(CustomFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                                    Case CType(13, FieldDataType)
                                    Case CType(15, FieldDataType)
                                    Case CType(1, FieldDataType)
                                        If CType(att, DefaultFieldValueAttribute).DefaultValue IsNot Nothing Then CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(8, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(10, FieldDataType)
                                    Case CType(12, FieldDataType)
                                    Case CType(9, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(16, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(2, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(3, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(5, FieldDataType)
                                    Case CType(7, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(17, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(14, FieldDataType)
                                    Case CType(11, FieldDataType)
                                    Case CType(4, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(6, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(0, FieldDataType)
                                        ' Check boxes are recognised by type name, so any control
                                        ' whose type name contains "CheckBox" is covered, not only
                                        ' one class.
                                        If sender.GetType().Name.Contains("CheckBox") Then
                                            Select Case CType(att, DefaultFieldValueAttribute).DefaultValue
                                                Case True
                                                    CType(sender, Object).checked = True
                                                Case False
                                                    CType(sender, Object).checked = False
                                            End Select
                                        End If
                                End Select

                            End If
                        End If

                    Case "UniqueNameAttribute".ToUpper
                        Continue For
                    Case "PICKLISTATTRIBUTE".ToUpper
                End Select
            Next
        Catch ex As Exception
            ' One failing attribute ends the loop, so attributes after it in the collection are
            ' not applied. Those before it stay applied.
            LogError.Write(ex, "SetAttributes:FieldDescriptor.Attributes")
        End Try

    End Sub

    ''' <summary>
    ''' Overload for callers that have only the custom field descriptor. The matching
    ''' FieldDescriptor for pick-list settings is resolved from the entity descriptor.
    ''' </summary>
    Public Shared Sub SetAttributesMethod(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityDescriptor As CustomEntityDescriptor)

        Try
            If TypeDescriptor.GetProperties(sender)("Items") IsNot Nothing Then
                Dim APGPickLists As PickList
                If HostFramework.PickLists.GetPickLists(CType(FieldDescriptor, DBFieldDescriptor)) IsNot Nothing Then
                    APGPickLists = HostFramework.PickLists.GetPickLists(CType(FieldDescriptor, DBFieldDescriptor))
                    If APGPickLists IsNot Nothing Then
                        Dim IsPickListLimitToList As Boolean = False
                        Dim IsShowRowDescription As Boolean
                        ' No FieldDescriptor is passed in, so it is looked up from the entity
                        ' descriptor before its pick-list attribute is read.
                        Dim AttribPickList As PickListAttribute = CType(CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, FieldDescriptor).Attributes(CType(7, FieldProperty)), PickListAttribute)
                        If AttribPickList IsNot Nothing Then
                            IsPickListLimitToList = AttribPickList.IsLimitToList
                            IsShowRowDescription = AttribPickList.ShowDescription
                            ' With limit-to-list, single-select combos become DropDownList so only
                            ' listed items can be chosen. Multi-select combos stay editable as
                            ' DropDown.
                            If IsPickListLimitToList Then
                                If TypeOf (sender) Is ComboBox Then
                                    If AttribPickList.IsMultiSelect Then
                                        CType(sender, ComboBox).DropDownStyle = ComboBoxStyle.DropDown
                                    Else
                                        CType(sender, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList
                                    End If
                                End If
                            End If

                            ' Type-ahead is set explicitly in both directions, so a combo reused
                            ' for another field does not keep the earlier auto-complete mode.
                            If AttribPickList.IsTypeAhead Then
                                If TypeOf (sender) Is ComboBox Then
                                    CType(sender, ComboBox).AutoCompleteMode = AutoCompleteMode.SuggestAppend
                                End If
                            Else
                                If TypeOf (sender) Is ComboBox Then
                                    CType(sender, ComboBox).AutoCompleteMode = AutoCompleteMode.None
                                End If
                            End If
                        End If
                        Select Case APGPickLists.Name
                            Case "Employees/User"
                                For Each t As User In HostFramework.Users.Users
                                    CType(sender, Object).Items.Add(New ObjectNamed(t.DisplayName, t.DisplayName))
                                Next
                            Case Else
                                ' Under limit-to-list the combo may be DropDownList, where typing
                                ' is not possible. The blank first entry gives the user a way to
                                ' pick an empty value.
                                If IsPickListLimitToList Then
                                    Dim onblank As ObjectNamed = New ObjectNamed("", "")
                                    CType(sender, Object).Items.Add(onblank)
                                End If
                                For Each PickItem As PickListItem In APGPickLists.Items
                                    Dim CbItem As ObjectNamed
                                    If IsShowRowDescription Then
                                        CbItem = New ObjectNamed(PickItem.ToString, PickItem.Value.ToString & " - " & PickItem.Description.ToString)
                                        CType(sender, Object).Items.Add(CbItem)
                                    Else
                                        CbItem = New ObjectNamed(PickItem.ToString, PickItem.Value.ToString)
                                        CType(sender, Object).Items.Add(CbItem)
                                    End If
                                Next

                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            ' Logged and swallowed so that the read-only and attribute steps still run.
            LogError.Write(ex, "SetAttributes:PickLists")
        End Try

        ' Controls for read-only fields are disabled rather than locked, so the user cannot select
        ' or copy their text.
        CType(sender, Object).enabled = Not (CType(FieldDescriptor, MutableEntityFieldDescriptor).IsReadOnly)
        Try
            ' Attributes are read through MemberDescriptor, the same collection used for the
            ' StringSizeAttribute lookup further down.
            For Each att As Attribute In CType(FieldDescriptor, MemberDescriptor).Attributes
                Select Case att.GetType.Name.ToUpper
                    Case "AllowEmptyFieldAttribute".ToUpper
                    Case "DecimalPrecisionAttribute".ToUpper
                        If CType(FieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType = CType(8, FieldDataType) Or CType(FieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType = CType(9, FieldDataType) Then
                            If TypeOf (sender) Is TextBoxNumericGallanex Then CType(sender, TextBoxNumericGallanex).DecimalDigits = CType(att, DecimalPrecisionAttribute).Right
                            If TypeOf (sender) Is TextBoxCurrencyGallanex Then CType(sender, TextBoxCurrencyGallanex).DecimalDigits = CType(att, DecimalPrecisionAttribute).Right
                            ' This overload also passes decimal places to ComboBoxGallanex, which
                            ' the other overload leaves unchanged.
                            If TypeOf (sender) Is ComboBoxGallanex Then CType(sender, ComboBoxGallanex).DecimalDigits = CType(att, DecimalPrecisionAttribute).Right
                        End If

                    Case "StringSizeAttribute".ToUpper
                        If TypeDescriptor.GetProperties(sender)("MaxLength") IsNot Nothing Then
                            ' Late-bound assignment, guarded by the property check above.
                            sender.MaxLength = CType(att, StringSizeAttribute).Size
                        End If
                    Case "LengthAttribute".ToUpper
                        If TypeDescriptor.GetProperties(sender)("MaxLength") IsNot Nothing Then
                            sender.MaxLength = CType(att, LengthAttribute).Length
                        End If
                    Case "StringFormatAttribute".ToUpper
                        If TypeDescriptor.GetProperties(sender)("Mask") IsNot Nothing Then
                            Select Case CType(FieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                                Case CType(10, FieldDataType)
                                Case CType(11, FieldDataType)
                                Case CType(12, FieldDataType)
                                Case CType(13, FieldDataType)
                                Case Else
                                    ' A non-empty mask from the attribute is used as is. Otherwise
                                    ' one is derived from the field size.
                                    If CType(att, StringFormatAttribute).Mask <> String.Empty Then
                                        CType(sender, Object).Mask = CType(att, StringFormatAttribute).Mask
                                    Else
                                        For Each att2 As Attribute In CType(FieldDescriptor, MemberDescriptor).Attributes
                                            Select Case att2.GetType.Name.ToUpper
                                                Case "StringSizeAttribute".ToUpper
                                                    CType(sender, Object).Mask = "".PadRight(CType(att2, StringSizeAttribute).Size, "C"c)
                                                    Exit For
                                            End Select
                                        Next
                                    End If
                            End Select
                        End If

                    Case "FieldEventsAtrribute".ToUpper
                        Continue For
                    Case "defaultFieldValueAttribute".ToUpper
                        ' VB treats Nothing as equal to String.Empty, so a missing default skips
                        ' the block as well.
                        If CType(att, DefaultFieldValueAttribute).DefaultValue <> String.Empty Then
                            ' Value takes precedence over Text for any control that has it,
                            ' regardless of field type.
                            If TypeDescriptor.GetProperties(sender)("Value") IsNot Nothing Then
                                CType(sender, Object).value = CType(att, DefaultFieldValueAttribute).DefaultValue
                            ElseIf TypeDescriptor.GetProperties(sender)("Text") IsNot Nothing Then
                                ' Field types with empty cases receive no text default.
                                Select Case CType(FieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                                    Case CType(13, FieldDataType)
                                    Case CType(15, FieldDataType)
                                    Case CType(1, FieldDataType)
                                        If CType(att, DefaultFieldValueAttribute).DefaultValue IsNot Nothing Then CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(8, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(10, FieldDataType)
                                    Case CType(12, FieldDataType)
                                    Case CType(9, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(16, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(2, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(3, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(5, FieldDataType)
                                    Case CType(7, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(17, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(14, FieldDataType)
                                    Case CType(11, FieldDataType)
                                    Case CType(4, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(6, FieldDataType)
                                        CType(sender, Object).text = CType(att, DefaultFieldValueAttribute).DefaultValue
                                    Case CType(0, FieldDataType)
                                        ' Matching on the type name covers every check-box class
                                        ' whose name contains "CheckBox".
                                        If sender.GetType().Name.Contains("CheckBox") Then
                                            Select Case CType(att, DefaultFieldValueAttribute).DefaultValue
                                                Case True
                                                    CType(sender, Object).checked = True
                                                Case False
                                                    CType(sender, Object).checked = False
                                            End Select
                                        End If
                                End Select

                            End If
                        End If

                    Case "UniqueNameAttribute".ToUpper
                        Continue For
                    Case "PICKLISTATTRIBUTE".ToUpper
                End Select
            Next
        Catch ex As Exception
            ' An exception ends the loop, so attributes after the failing one are not applied.
            LogError.Write(ex, "SetAttributes:FieldDescriptor.Attributes")
        End Try

    End Sub
End Class
End Namespace
