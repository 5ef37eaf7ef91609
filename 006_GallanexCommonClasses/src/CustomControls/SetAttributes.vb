' Copies an Act framework field definition onto a Windows Forms control that is passed in as
' Object. Both ApplyFieldAttributes overloads work in the same order. First they fill the
' control's list from the field's pick list and set its combo box style and autocomplete mode.
' Then they enable or disable the control from the read-only flag, and finally walk the field's
' attributes to set maximum length, decimal digits, input mask and default value. The list phase
' and the attribute phase sit in separate Try blocks that log through LogError.Write, so a failed
' pick list still lets the attributes be applied. Control members are reached by late binding, and
' Items, MaxLength, Mask, Value and Text are each checked with TypeDescriptor before use.
Imports Gallanex.Common.Classes.Objects
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Namespace CustomControls
''' <summary>
''' Has only Shared methods, so callers use it without an instance; being Friend, it is callable
''' only from the same assembly.
''' </summary>
Friend Class SetAttributes
    ''' <summary>
    ''' Configures sender from two descriptors of one field. The pick list is looked up with
    ''' CustomFieldDescriptor, and the field type used for precision, mask and default values comes
    ''' from CustomFieldDescriptor cast to MutableEntityFieldDescriptor. The read-only flag, the
    ''' pick-list attribute and the attribute loop come from FieldDescriptor. Because sender is
    ''' Object, calls such as Items.Add, MaxLength, Mask and text are resolved at run time.
    ''' </summary>
    Public Shared Sub ApplyFieldAttributes(ByVal HostFramework As Act.Framework.ActFramework, ByVal sender As Object, ByVal CustomFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor,
                                   ByVal FieldDescriptor As Act.Framework.Database.FieldDescriptor,
                                   ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                   ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor)
        ' Pick-list phase. Any exception is logged with the tag SetAttributes:PickLists and
        ' swallowed, and execution continues at the enabled assignment after End Try.
        Try
            ' TypeDescriptor lists the properties the control exposes. A control with no Items
            ' property cannot hold entries, so the jump to setValue skips all list filling.
            If TypeDescriptor.GetProperties(sender)("Items") Is Nothing Then
                GoTo setValue
            End If
            ' GetPickLists returns a collection indexed by the field descriptor; a field without a
            ' pick list yields Nothing and also skips list filling.
            If HostFramework.PickLists.GetPickLists()(CustomFieldDescriptor) Is Nothing Then
                GoTo setValue
            End If

            'Check if PickList via FieldDescriptor and is inside the If Statement
            Dim pl As Act.Framework.PickLists.PickList = HostFramework.PickLists.GetPickLists()(CustomFieldDescriptor)

            ' add the values to the control
            If pl IsNot Nothing Then
                ' Both flags start False, so without a pick-list attribute the list gets no
                ' leading blank entry and items show only their value.
                Dim LimitToList As Boolean = False
                Dim ShowDescription As Boolean = False

                ' When this attribute is absent, the combo box style and autocomplete mode stay as
                ' the control already had them.
                Dim PickListAtt As Act.Framework.Database.PickListAttribute = FieldDescriptor.Attributes.Item(Act.Framework.Database.FieldProperty.PickListAttribute)
                If PickListAtt IsNot Nothing Then
                    LimitToList = PickListAtt.IsLimitToList
                    ShowDescription = PickListAtt.ShowDescription
                    ' Only a limited list changes DropDownStyle. A multi-select one keeps an
                    ' editable text part (DropDown), and a single-select one allows choosing only
                    ' from the list (DropDownList). An unlimited list leaves the style untouched.
                    If LimitToList = True Then
                        If TypeOf sender Is ComboBox Then
                            If PickListAtt.IsMultiSelect Then
                                CType(sender, ComboBox).DropDownStyle = ComboBoxStyle.DropDown
                            Else
                                CType(sender, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList
                            End If

                        End If
                    End If

                    ' Type-ahead is applied regardless of the limit setting: SuggestAppend when
                    ' requested, otherwise autocomplete is switched off. Both branches affect
                    ' ComboBox controls only.
                    If PickListAtt.IsTypeAhead Then
                        If TypeOf sender Is ComboBox Then
                            CType(sender, ComboBox).AutoCompleteMode = AutoCompleteMode.SuggestAppend
                        End If
                    Else
                        If TypeOf sender Is ComboBox Then
                            CType(sender, ComboBox).AutoCompleteMode = AutoCompleteMode.None
                        End If

                    End If

                End If

                ' The list named Employees/User is filled from the framework's users instead of
                ' its own items, with DisplayName for both ObjectNamed arguments. This branch
                ' ignores LimitToList and ShowDescription, so it gets no blank entry and no
                ' descriptions.
                Select Case pl.Name
                    Case "Employees/User"
                        For Each usr As Act.Framework.Users.User In HostFramework.Users.Users
                            sender.Items.Add(New ObjectNamed(usr.DisplayName, usr.DisplayName))
                        Next
                    Case Else
                        ' For a limited list, an ObjectNamed built from two empty strings is added
                        ' before the items so it comes first. Nothing here clears Items, so all
                        ' entries are appended after whatever the control already holds.
                        If LimitToList Then
                            Dim obj As New ObjectNamed("", "")
                            sender.Items.Add(obj)
                        End If

                        ' Each item becomes an ObjectNamed whose first argument is the item's
                        ' ToString and whose second is its Value text, with the description
                        ' appended after a dash when ShowDescription is set. For example, Value NY
                        ' with Description New York gives NY - New York.
                        For Each pli As Act.Framework.PickLists.PickListItem In pl.Items
                            Dim obj8 As Gallanex.Common.Classes.Objects.ObjectNamed
                            If ShowDescription Then
                                obj8 = New Gallanex.Common.Classes.Objects.ObjectNamed(pli.ToString, pli.Value.ToString & " - " & pli.Description.ToString)
                                sender.Items.Add(obj8)
                            Else
                                obj8 = New Gallanex.Common.Classes.Objects.ObjectNamed(pli.ToString, pli.Value.ToString)
                                sender.Items.Add(obj8)
                            End If
                        Next
                End Select
            End If
' Target of both GoTo jumps; placed at the end of the Try block so a skipped pick list continues
' after End Try just as a completed one does.
setValue:
        Catch ex As Exception
            LogError.Write(ex, "SetAttributes:PickLists")
        End Try
        ' Runs outside both Try blocks, after the pick-list phase whatever its outcome, so the
        ' control is disabled for read-only fields and enabled otherwise. An exception here is not
        ' caught by this method.
        sender.enabled = Not FieldDescriptor.IsReadOnly
        ' Attribute phase. The Try wraps the whole loop, so an exception on one attribute stops
        ' processing of all attributes after it in the collection; the error is logged with the
        ' tag SetAttributes:FieldDescriptor.Attributes.
        Try
            For Each att As Attribute In FieldDescriptor.Attributes
                ' Attributes are matched by their type's short name, upper-cased on both sides so
                ' letter case in the literals does not matter; defaultFieldValueAttribute still
                ' matches DefaultFieldValueAttribute. Cases with empty bodies, and Case Else,
                ' leave the control unchanged.
                Select Case att.GetType.Name.ToUpper
                    Case "AllowEmptyFieldAttribute".ToUpper
                    Case "DecimalPrecisionAttribute".ToUpper
                        ' Precision applies only to Decimal and Double fields, using the
                        ' attribute's Right value as the digit count. The cast of
                        ' CustomFieldDescriptor to MutableEntityFieldDescriptor throws if it is
                        ' not of that type, which ends the loop through the Catch.
                        If CType(CustomFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                           Or CType(CustomFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType = Act.Framework.Database.FieldDataType.Double Then

                            If TypeOf sender Is TextBoxNumericGallanex Then
                                CType(sender, TextBoxNumericGallanex).DecimalDigits = CType(att, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Right
                            End If
                            If TypeOf sender Is TextBoxCurrencyGallanex Then
                                CType(sender, TextBoxCurrencyGallanex).DecimalDigits = CType(att, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Right
                            End If
                        End If
                    ' StringSizeAttribute and LengthAttribute both write MaxLength, so when a
                    ' field has both, the one later in the attribute collection wins.
                    Case "StringSizeAttribute".ToUpper
                        ' The property check keeps controls without MaxLength from throwing during
                        ' the late-bound assignment.
                        If TypeDescriptor.GetProperties(sender)("MaxLength") IsNot Nothing Then
                            sender.MaxLength = CType(att, Act.Framework.MutableEntities.StringSizeAttribute).Size
                        End If
                    Case "LengthAttribute".ToUpper
                        If TypeDescriptor.GetProperties(sender)("MaxLength") IsNot Nothing Then
                            sender.MaxLength = CType(att, Act.Framework.Database.LengthAttribute).Length
                        End If
                    Case "StringFormatAttribute".ToUpper
                        ' Masks are set only on controls exposing Mask, and never for journal
                        ' entry, reference, image or object fields, whose case is empty.
                        If TypeDescriptor.GetProperties(sender)("Mask") IsNot Nothing Then
                            Select Case CType(CustomFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
                                Case Act.Framework.Database.FieldDataType.JournalEntry, Act.Framework.Database.FieldDataType.Reference, Act.Framework.Database.FieldDataType.Image, Act.Framework.Database.FieldDataType.Object
                                Case Else
                                    ' A non-empty mask from the attribute is used as is. Otherwise
                                    ' the first StringSizeAttribute on the field supplies a
                                    ' length, and PadRight repeats C that many times, so a size of
                                    ' 5 gives CCCCC. Without such an attribute, the mask is left
                                    ' unchanged.
                                    If CType(att, Act.Framework.MutableEntities.StringFormatAttribute).Mask <> String.Empty Then
                                        sender.Mask = CType(att, Act.Framework.MutableEntities.StringFormatAttribute).Mask
                                    Else
                                        For Each attLocal As Attribute In FieldDescriptor.Attributes
                                            Select Case attLocal.GetType.Name.ToUpper
                                                Case "StringSizeAttribute".ToUpper
                                                    sender.Mask = "".PadRight(CType(attLocal, Act.Framework.MutableEntities.StringSizeAttribute).Size, "C")
                                                    Exit For
                                            End Select
                                        Next

                                    End If
                            End Select
                        End If
                    Case "FieldEventsAtrribute".ToUpper

                    Case "defaultFieldValueAttribute".ToUpper
                        ' This implicit conversion throws if att is not a
                        ' DefaultFieldValueAttribute, ending the loop. A DefaultValue of Nothing
                        ' compares equal to String.Empty in Visual Basic, so both skip the block.
                        Dim MyAttribute As Act.Framework.MutableEntities.DefaultFieldValueAttribute = att
                        If MyAttribute.DefaultValue <> String.Empty Then
                            ' A control with a Value property takes the default there without
                            ' regard to field type. Only controls lacking Value but having Text go
                            ' through the per-type choice below.
                            If TypeDescriptor.GetProperties(sender)("Value") IsNot Nothing Then
                                sender.value = MyAttribute.DefaultValue
                            ElseIf TypeDescriptor.GetProperties(sender)("Text") IsNot Nothing Then
                                ' Object, PickList, JournalEntry, Image, Binary, MemoString and
                                ' Reference fields have empty cases, so their Text keeps its
                                ' content. The other listed types copy the default string
                                ' unchanged into Text.
                                Select Case CType(CustomFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
                                    Case Act.Framework.Database.FieldDataType.Object
                                    Case Act.Framework.Database.FieldDataType.PickList
                                    Case Act.Framework.Database.FieldDataType.String
                                        If MyAttribute.DefaultValue IsNot Nothing Then
                                            sender.text = MyAttribute.DefaultValue
                                        End If
                                    Case Act.Framework.Database.FieldDataType.Decimal
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.JournalEntry
                                    Case Act.Framework.Database.FieldDataType.Image
                                    Case Act.Framework.Database.FieldDataType.Double
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.PickListCustom
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.Date
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.MultiSelectPickList
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.Binary
                                    Case Act.Framework.Database.FieldDataType.AutoIncrementLong
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.AutoIncrementInteger
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.MemoString
                                    Case Act.Framework.Database.FieldDataType.Reference
                                    Case Act.Framework.Database.FieldDataType.Integer
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.Memo
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.Boolean
                                        ' Boolean defaults apply only when the control's type name
                                        ' contains CheckBox, and only for the strings CStr(True)
                                        ' and CStr(False), that is True and False; any other text
                                        ' leaves Checked as it was.
                                        If sender.GetType.Name.Contains("CheckBox") Then
                                            Select Case MyAttribute.DefaultValue
                                                Case CStr(True)
                                                    sender.checked = True
                                                Case CStr(False)
                                                    sender.checked = False
                                                Case Else
                                            End Select
                                        End If
                                End Select
                            End If
                        End If
                    Case "UniqueNameAttribute".ToUpper
                    Case "PICKLISTATTRIBUTE".ToUpper
                    Case Else
                End Select
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetAttributes:FieldDescriptor.Attributes")
        End Try

    End Sub
    ''' <summary>
    ''' Takes only the custom entity descriptor, which supplies the pick-list lookup, the read-only
    ''' flag, the field type and the attribute loop directly. The pick-list attribute comes instead
    ''' from the database descriptor that
    ''' CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor derives with EntityDescriptor.
    ''' </summary>
    Public Shared Sub ApplyFieldAttributes(ByVal HostFramework As Act.Framework.ActFramework, ByVal sender As Object, ByVal FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor,
                                   ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                   ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor)
        ' Same pick-list phase and error handling as the first overload; only the source of the
        ' pick-list attribute differs.
        Try
            If TypeDescriptor.GetProperties(sender)("Items") Is Nothing Then
                GoTo setValue
            End If
            If HostFramework.PickLists.GetPickLists()(FieldDescriptor) Is Nothing Then
                GoTo setValue
            End If

            'Check if PickList via FieldDescriptor and is inside the If Statement
            Dim pl As Act.Framework.PickLists.PickList = HostFramework.PickLists.GetPickLists()(FieldDescriptor)

            ' add the values to the control
            If pl IsNot Nothing Then
                Dim LimitToList As Boolean = False
                Dim ShowDescription As Boolean = False
                ' Starts as Nothing, so when no database descriptor can be derived the code acts
                ' as if the field had no pick-list attribute: no style or autocomplete change, no
                ' blank entry, no descriptions.
                Dim PickListAtt As Act.Framework.Database.PickListAttribute = Nothing
                ' The derived descriptor is fetched once to test for Nothing and again to read its
                ' PickListAttribute entry.
                If CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, FieldDescriptor) IsNot Nothing Then
                    PickListAtt = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, FieldDescriptor).Attributes.Item(Act.Framework.Database.FieldProperty.PickListAttribute)
                End If

                If PickListAtt IsNot Nothing Then
                    LimitToList = PickListAtt.IsLimitToList
                    ShowDescription = PickListAtt.ShowDescription
                    If LimitToList = True Then
                        If TypeOf sender Is ComboBox Then
                            If PickListAtt.IsMultiSelect Then
                                CType(sender, ComboBox).DropDownStyle = ComboBoxStyle.DropDown
                            Else
                                CType(sender, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList
                            End If

                        End If
                    End If

                    If PickListAtt.IsTypeAhead Then
                        If TypeOf sender Is ComboBox Then
                            CType(sender, ComboBox).AutoCompleteMode = AutoCompleteMode.SuggestAppend
                        End If
                    Else
                        If TypeOf sender Is ComboBox Then
                            CType(sender, ComboBox).AutoCompleteMode = AutoCompleteMode.None
                        End If

                    End If

                End If


                ' List filling matches the first overload, including the Employees/User branch and
                ' the leading blank entry for limited lists.
                Select Case pl.Name
                    Case "Employees/User"
                        For Each usr As Act.Framework.Users.User In HostFramework.Users.Users
                            sender.Items.Add(New ObjectNamed(usr.DisplayName, usr.DisplayName))
                        Next
                    Case Else
                        If LimitToList Then
                            Dim obj As New ObjectNamed("", "")
                            sender.Items.Add(obj)
                        End If

                        ' With ShowDescription off, an item with Value 10 passes just 10 as the
                        ' second argument; with it on and Description Small, it passes 10 - Small.
                        For Each pli As Act.Framework.PickLists.PickListItem In pl.Items
                            Dim obj8 As Gallanex.Common.Classes.Objects.ObjectNamed
                            If ShowDescription Then
                                obj8 = New Gallanex.Common.Classes.Objects.ObjectNamed(pli.ToString, pli.Value.ToString & " - " & pli.Description.ToString)
                                sender.Items.Add(obj8)
                            Else
                                obj8 = New Gallanex.Common.Classes.Objects.ObjectNamed(pli.ToString, pli.Value.ToString)
                                sender.Items.Add(obj8)
                            End If
                        Next
                End Select
            End If
setValue:
        Catch ex As Exception
            LogError.Write(ex, "SetAttributes:PickLists")
        End Try
        ' As in the first overload, this runs after the pick-list phase and outside any Try; here
        ' the flag is read from the custom descriptor.
        sender.enabled = Not FieldDescriptor.IsReadOnly
        Try
            ' Attributes come from the custom descriptor, and ACTFieldType is read from it
            ' directly, so no descriptor cast is needed in this loop.
            For Each att As Attribute In FieldDescriptor.Attributes
                Select Case att.GetType.Name.ToUpper
                    Case "AllowEmptyFieldAttribute".ToUpper
                    Case "DecimalPrecisionAttribute".ToUpper
                        ' For Decimal and Double fields, Right goes to whichever of the three
                        ' control types the separate TypeOf tests match.
                        If FieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                           Or FieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Double Then

                            If TypeOf sender Is TextBoxNumericGallanex Then
                                CType(sender, TextBoxNumericGallanex).DecimalDigits = CType(att, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Right
                            End If
                            If TypeOf sender Is TextBoxCurrencyGallanex Then
                                CType(sender, TextBoxCurrencyGallanex).DecimalDigits = CType(att, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Right
                            End If
                            ' In this overload the decimal-place setting also reaches
                            ' ComboBoxGallanex.
                            If TypeOf sender Is ComboBoxGallanex Then
                                CType(sender, ComboBoxGallanex).DecimalDigits = CType(att, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Right
                            End If
                        End If
                    ' Case order in the Select does not decide precedence: whichever of
                    ' LengthAttribute or StringSizeAttribute comes later in the collection sets
                    ' MaxLength last.
                    Case "LengthAttribute".ToUpper
                        If TypeDescriptor.GetProperties(sender)("MaxLength") IsNot Nothing Then
                            sender.MaxLength = CType(att, Act.Framework.Database.LengthAttribute).Length
                        End If
                    Case "StringSizeAttribute".ToUpper
                        If TypeDescriptor.GetProperties(sender)("MaxLength") IsNot Nothing Then
                            sender.MaxLength = CType(att, Act.Framework.MutableEntities.StringSizeAttribute).Size
                            ' TextBoxGallanex also receives the size through SetMaxLength, in
                            ' addition to MaxLength.
                            If TypeOf sender Is TextBoxGallanex Then
                                ' SetMaxLength is reached only when the MaxLength property check
                                ' above passed.
                                CType(sender, TextBoxGallanex).SetMaxLength(CType(att, Act.Framework.MutableEntities.StringSizeAttribute).Size)
                            End If
                        End If
                    Case "StringFormatAttribute".ToUpper
                        ' Same mask rule as the first overload: a non-empty attribute mask wins,
                        ' else the first StringSizeAttribute's size gives a run of C characters,
                        ' such as CC for a size of 2.
                        If TypeDescriptor.GetProperties(sender)("Mask") IsNot Nothing Then
                            Select Case FieldDescriptor.ACTFieldType
                                Case Act.Framework.Database.FieldDataType.JournalEntry, Act.Framework.Database.FieldDataType.Reference, Act.Framework.Database.FieldDataType.Image, Act.Framework.Database.FieldDataType.Object
                                Case Else
                                    If CType(att, Act.Framework.MutableEntities.StringFormatAttribute).Mask <> String.Empty Then
                                        sender.Mask = CType(att, Act.Framework.MutableEntities.StringFormatAttribute).Mask
                                    Else
                                        For Each attLocal As Attribute In FieldDescriptor.Attributes
                                            Select Case attLocal.GetType.Name.ToUpper
                                                Case "StringSizeAttribute".ToUpper
                                                    sender.Mask = "".PadRight(CType(attLocal, Act.Framework.MutableEntities.StringSizeAttribute).Size, "C")
                                                    Exit For
                                            End Select
                                        Next

                                    End If
                            End Select
                        End If
                    Case "FieldEventsAtrribute".ToUpper

                    Case "defaultFieldValueAttribute".ToUpper
                        ' As above, this conversion throws for a mismatched attribute, and a
                        ' Nothing or empty default skips the whole block.
                        Dim MyAttribute As Act.Framework.MutableEntities.DefaultFieldValueAttribute = att
                        If MyAttribute.DefaultValue <> String.Empty Then
                            If TypeDescriptor.GetProperties(sender)("Value") IsNot Nothing Then
                                sender.value = MyAttribute.DefaultValue
                            ElseIf TypeDescriptor.GetProperties(sender)("Text") IsNot Nothing Then
                                ' Same per-type choice as the first overload, keyed on the custom
                                ' descriptor's own ACTFieldType.
                                Select Case FieldDescriptor.ACTFieldType
                                    Case Act.Framework.Database.FieldDataType.Object
                                    Case Act.Framework.Database.FieldDataType.PickList
                                    Case Act.Framework.Database.FieldDataType.String
                                        If MyAttribute.DefaultValue IsNot Nothing Then
                                            sender.text = MyAttribute.DefaultValue
                                        End If
                                    Case Act.Framework.Database.FieldDataType.Decimal
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.JournalEntry
                                    Case Act.Framework.Database.FieldDataType.Image
                                    Case Act.Framework.Database.FieldDataType.Double
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.PickListCustom
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.Date
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.MultiSelectPickList
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.Binary
                                    Case Act.Framework.Database.FieldDataType.AutoIncrementLong
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.AutoIncrementInteger
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.MemoString
                                    Case Act.Framework.Database.FieldDataType.Reference
                                    Case Act.Framework.Database.FieldDataType.Integer
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.Memo
                                        sender.text = MyAttribute.DefaultValue
                                    Case Act.Framework.Database.FieldDataType.Boolean
                                        ' Detection is by type-name substring, so any control
                                        ' whose class name contains CheckBox, and that has Text
                                        ' but no Value, takes this path.
                                        If sender.GetType.Name.Contains("CheckBox") Then
                                            Select Case MyAttribute.DefaultValue
                                                Case CStr(True)
                                                    sender.checked = True
                                                Case CStr(False)
                                                    sender.checked = False
                                                Case Else
                                            End Select
                                        End If
                                End Select
                            End If
                        End If
                    Case "UniqueNameAttribute".ToUpper
                    Case "PICKLISTATTRIBUTE".ToUpper
                    Case Else
                End Select
            Next
        Catch ex As Exception
            ' Uses the same tag as the first overload, so log entries do not tell the two
            ' overloads apart.
            LogError.Write(ex, "SetAttributes:FieldDescriptor.Attributes")
        End Try

    End Sub
End Class
End Namespace
