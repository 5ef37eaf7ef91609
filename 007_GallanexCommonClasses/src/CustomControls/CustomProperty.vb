' Supplies design-time helpers for custom controls bound to Act framework fields: a DLL file
' picker, a shared routine that sets up a control from a field's picklist and attributes, and
' string converters that fill property-grid dropdowns. SetValue works in three stages in a fixed
' order: picklist items, then the enabled state, then the field attributes. The first and last
' stages each sit in their own Try block, so a failure in one is logged and does not stop the
' other. The field-list converters read the shared CommonPlugin framework reference, and when
' something fails they return a single "error" entry rather than throwing.
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports Gallanex.Common.Classes.Objects
Imports Act.Framework
Imports Gallanex.Common.Utilities


Namespace CustomControls

    ''' <summary>
    ''' File-name editor that lets the user pick a plugin DLL and gives back either a bare file name
    ''' or a full path, depending on where the file lives.
    ''' </summary>
    Class GetDLLFilenName
        Inherits FileNameEditor


        ''' <summary>
        ''' Takes no input from the context and returns an empty string.
        ''' </summary>
        Public Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As String
            Return String.Empty
        End Function


        ''' <summary>
        ''' Shows the dialog and returns a value only on OK: the bare name for files under the
        ''' startup Plugins folder, or the full path for any other file. Cancel or an exception
        ''' returns an empty string.
        ''' </summary>
        Public Function GetStandardValues(ByVal context As ITypeDescriptorContext) As String
            Try
                ' The trailing backslash makes the later prefix test match only paths inside the
                ' folder, so a sibling such as "PluginsOld" does not count as the plugins folder.
                Dim DllPath As String = Application.StartupPath & "\Plugins\"

                Using Popup As New OpenFileDialog()
                Popup.Filter = "DLL Files(*.DLL)|*.DLL"
                Popup.Title = "Gallanex.UI.Impact.v4"
                Popup.InitialDirectory = DllPath


                Dim DialogResult As System.Windows.Forms.DialogResult = Popup.ShowDialog()

                If (DialogResult = Windows.Forms.DialogResult.OK) Then

                    ' Both sides are upper-cased so the folder test ignores case. For example,
                    ' with startup path C:\App, picking c:\app\plugins\X.dll returns "X.dll",
                    ' while picking D:\Lib\Y.dll returns "D:\Lib\Y.dll".
                    Dim fu As String = Popup.FileName.ToUpper


                    If (fu.StartsWith(DllPath.ToUpper)) Then

                        ' SafeFileName holds only the name, so a file in a subfolder such as
                        ' Plugins\Sub\Z.dll also comes back as "Z.dll".
                        Return Popup.SafeFileName().ToString


                    Else

                        Return Popup.FileName().ToString

                    End If
                Else

                    Return String.Empty
                End If
                End Using

            Catch ex As Exception
                ' The error is logged and execution falls through to the empty-string return
                ' below.
                LogError.Write(ex, "ACTCustomTableFieldList:GetStandardValues")
            End Try

            Return String.Empty

        End Function


    End Class


    ''' <summary>
    ''' Applies Act field metadata to an arbitrary control, which is passed as Object and reached
    ''' through late-bound member calls.
    ''' </summary>
    Class SetAttributes

        ''' <summary>
        ''' Fills Items from the field's picklist, sets Enabled from the read-only flag, and then
        ''' applies each known field attribute. Items are appended without being cleared first, so
        ''' calling this twice on one control lists every entry twice.
        ''' </summary>
        Shared Sub SetValue(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Try

                ' The picklist stage runs only when the control exposes an Items property, which
                ' is checked through TypeDescriptor; controls without one skip straight to the
                ' enabled and attribute stages.
                If Not System.ComponentModel.TypeDescriptor.GetProperties(sender)("Items") Is Nothing Then
                    If Not HostFramework.PickLists.GetPickLists(FieldDescriptor) Is Nothing Then
                        Dim pl As Act.Framework.PickLists.PickList = HostFramework.PickLists.GetPickLists(FieldDescriptor)
                        If Not pl Is Nothing Then

                            Dim limitToList As Boolean = False
                            Dim showdescription As Boolean = False

                            ' When no underlying field descriptor is found, limitToList and
                            ' showdescription stay False and the combo box style is left as it is,
                            ' but the picklist items are still loaded below.
                            If Not CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityManager, FieldDescriptor) Is Nothing Then


                                ' The PickList entry of the underlying descriptor's attributes is
                                ' cast directly, so any other attribute type there throws and is
                                ' logged by the handler at the end of this block.
                                Dim PickListAttr As Act.Framework.Database.PickListAttribute = DirectCast(CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityManager, FieldDescriptor).Attributes(FieldProperty.PickList), Act.Framework.Database.PickListAttribute)

                                limitToList = PickListAttr.IsLimitToList
                                showdescription = PickListAttr.ShowDescription


                                If PickListAttr.IsLimitToList Then


                                    ' A multi-select limited list keeps the editable DropDown
                                    ' style so more than one value can be entered; a single-select
                                    ' limited list uses DropDownList, which accepts only listed
                                    ' items.
                                    If TypeOf sender Is ComboBox Then
                                        If PickListAttr.IsMultiSelect Then
                                            DirectCast(sender, ComboBox).DropDownStyle = ComboBoxStyle.DropDown
                                        Else
                                            DirectCast(sender, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList
                                        End If

                                    End If

                                End If
                                ' Type-ahead turns on suggest-and-append completion; otherwise
                                ' completion is switched off explicitly, so the mode set at design
                                ' time is always overridden for a ComboBox.
                                If PickListAttr.IsTypeAhead Then


                                    If TypeOf sender Is ComboBox Then
                                        DirectCast(sender, ComboBox).AutoCompleteMode = AutoCompleteMode.SuggestAppend

                                    End If
                                Else

                                    If TypeOf sender Is ComboBox Then
                                        DirectCast(sender, ComboBox).AutoCompleteMode = AutoCompleteMode.None

                                    End If


                                End If


                            End If

                            ' The picklist with this exact name is filled from the framework's
                            ' users instead of its own items, using the display name as both value
                            ' and text.
                            Select Case pl.Name
                                Case "Employees/User"
                                    For Each u As Act.Framework.Users.User In HostFramework.Users.Users

                                        sender.Items.Add(New ObjectNamed(u.DisplayName, u.DisplayName))

                                    Next
                                Case Else
                                    ' A limited list gets a blank first entry so the user can
                                    ' still choose no value even though free text is not allowed.
                                    If limitToList Then
                                        Dim listnot As New ObjectNamed("", "")

                                        sender.Items.Add(listnot)
                                    End If
                                    For Each L As Act.Framework.PickLists.PickListItem In pl.Items
                                        Dim [On] As ObjectNamed

                                        ' With descriptions shown, an item with value "NY" and
                                        ' description "New York" displays as "NY - New York";
                                        ' without them it displays "NY". The first argument is
                                        ' always the item's ToString.
                                        If showdescription Then

                                            [On] = New ObjectNamed(L.ToString, L.Value.ToString & " - " & L.Description.ToString)
                                        Else

                                            [On] = New ObjectNamed(L.ToString, L.Value.ToString)
                                        End If

                                        sender.Items.Add([On])

                                    Next


                            End Select

                        End If


                    End If

                End If


            Catch ex As Exception
                LogError.Write(ex, "SetAttributes:PickLists")

            End Try


            ' This runs outside both Try blocks, so the read-only state is applied even when the
            ' picklist stage failed.
            sender.enabled = Not FieldDescriptor.IsReadOnly

            Try
                ' Attributes are matched by their upper-cased type name rather than by type, and
                ' cases with an empty body deliberately ignore that attribute.
                For Each fieldAttribute As Attribute In FieldDescriptor.Attributes


                    Select Case fieldAttribute.GetType.Name.ToUpper

                        Case "AllowEmptyFieldAttribute".ToUpper


                        Case "DecimalPrecisionAttribute".ToUpper


                            ' Precision is applied only to currency and decimal fields, and only
                            ' to the two numeric text box types; Right gives the number of digits
                            ' after the decimal point.
                            If FieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Currency Or FieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal Then
                                If TypeOf sender Is TextBoxNumericGallanex Then
                                    DirectCast(sender, TextBoxNumericGallanex).DecimalDigits = DirectCast(fieldAttribute, DecimalPrecisionAttribute).Right
                                End If
                                If TypeOf sender Is TextBoxCurrencyGallanex Then
                                    DirectCast(sender, TextBoxCurrencyGallanex).DecimalDigits = DirectCast(fieldAttribute, DecimalPrecisionAttribute).Right
                                End If
                            End If


                        ' Both attribute names share one case, and the TypeOf test picks which
                        ' cast and which property (Length or Size) supplies the limit.
                        Case "StringSizeAttribute".ToUpper, "LengthAttribute".ToUpper
                            If Not System.ComponentModel.TypeDescriptor.GetProperties(sender)("MaxLength") Is Nothing Then

                                If TypeOf fieldAttribute Is Act.Framework.Database.LengthAttribute Then
                                    sender.MaxLength = DirectCast(fieldAttribute, Act.Framework.Database.LengthAttribute).Length
                                Else
                                    sender.MaxLength = DirectCast(fieldAttribute, StringSizeAttribute).Size
                                End If

                            End If


                        Case "StringFormatAttribute".ToUpper
                            ' A mask is set only on controls that expose a Mask property.
                            If Not System.ComponentModel.TypeDescriptor.GetProperties(sender)("Mask") Is Nothing Then


                                Select Case FieldDescriptor.ACTFieldType


                                    ' Date and time field types are left alone so the control
                                    ' keeps its own mask.
                                    Case FieldDataType.Date, FieldDataType.Time, FieldDataType.DateTime, FieldDataType.AnnualEvent  ' mask on control

                                    Case Else
                                        ' With no explicit mask, the mask becomes "C" repeated to
                                        ' the field length. For example, a field length of 5 gives
                                        ' "CCCCC", which in a masked text box accepts up to five
                                        ' optional characters of any kind.
                                        If Not DirectCast(fieldAttribute, StringFormatAttribute).Mask = String.Empty Then
                                            sender.Mask = DirectCast(fieldAttribute, StringFormatAttribute).Mask
                                        Else


                                            If Not CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityManager, FieldDescriptor) Is Nothing Then
                                                sender.Mask = "".PadRight((DirectCast(CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityManager, FieldDescriptor).Attributes(Act.Framework.Database.FieldProperty.String), Act.Framework.Database.LengthAttribute)).Length, "C"c)
                                            End If
                                        End If

                                End Select

                            End If

                        Case "FieldEventsAtrribute".ToUpper


                        Case "defaultFieldValueAttribute".ToUpper


                            ' An empty default is skipped. A Value property is preferred over Text
                            ' when the control has both.
                            If Not DirectCast(fieldAttribute, DefaultFieldValueAttribute).DefaultValue = String.Empty Then
                                If Not System.ComponentModel.TypeDescriptor.GetProperties(sender)("Value") Is Nothing Then
                                    sender.value = DirectCast(fieldAttribute, DefaultFieldValueAttribute).DefaultValue

                                ElseIf Not System.ComponentModel.TypeDescriptor.GetProperties(sender)("Text") Is Nothing Then


                                    ' Through Text, only plain text-like types receive the
                                    ' default; date, time, memo, picture and annual-event fields
                                    ' are left blank.
                                    Select Case FieldDescriptor.ACTFieldType

                                        Case Act.Framework.Database.FieldDataType.AnnualEvent

                                        Case Act.Framework.Database.FieldDataType.Character
                                            If Not DirectCast(fieldAttribute, DefaultFieldValueAttribute).DefaultValue Is Nothing Then
                                                sender.text = DirectCast(fieldAttribute, DefaultFieldValueAttribute).DefaultValue
                                            End If

                                        Case Act.Framework.Database.FieldDataType.Currency
                                            sender.text = DirectCast(fieldAttribute, DefaultFieldValueAttribute).DefaultValue

                                        Case Act.Framework.Database.FieldDataType.Date

                                        Case Act.Framework.Database.FieldDataType.DateTime

                                        Case Act.Framework.Database.FieldDataType.Decimal
                                            sender.text = DirectCast(fieldAttribute, DefaultFieldValueAttribute).DefaultValue

                                        Case Act.Framework.Database.FieldDataType.Email
                                            sender.text = DirectCast(fieldAttribute, DefaultFieldValueAttribute).DefaultValue

                                        Case Act.Framework.Database.FieldDataType.InitialCaps
                                            sender.text = DirectCast(fieldAttribute, DefaultFieldValueAttribute).DefaultValue

                                        Case Act.Framework.Database.FieldDataType.Lowercase
                                            sender.text = DirectCast(fieldAttribute, DefaultFieldValueAttribute).DefaultValue

                                        Case Act.Framework.Database.FieldDataType.Memo

                                        Case Act.Framework.Database.FieldDataType.Number
                                            sender.text = DirectCast(fieldAttribute, DefaultFieldValueAttribute).DefaultValue

                                        Case Act.Framework.Database.FieldDataType.Phone
                                            sender.text = DirectCast(fieldAttribute, DefaultFieldValueAttribute).DefaultValue

                                        Case Act.Framework.Database.FieldDataType.Picture

                                        Case Act.Framework.Database.FieldDataType.Time

                                        Case Act.Framework.Database.FieldDataType.Uppercase
                                            sender.text = DirectCast(fieldAttribute, DefaultFieldValueAttribute).DefaultValue

                                        Case Act.Framework.Database.FieldDataType.URL
                                            sender.text = DirectCast(fieldAttribute, DefaultFieldValueAttribute).DefaultValue

                                        Case Act.Framework.Database.FieldDataType.YesNo
                                            ' Yes/No defaults apply only to controls whose type
                                            ' name contains "CheckBox". The default text is
                                            ' compared with True and False, and any other result
                                            ' leaves the check state unchanged.
                                            If sender.GetType.Name.Contains("CheckBox") Then
                                                Select Case DirectCast(fieldAttribute, DefaultFieldValueAttribute).DefaultValue
                                                    Case CBool(True)
                                                        sender.checked = True
                                                    Case CBool(False)
                                                        sender.checked = False

                                                    Case Else
                                                        'no change leave as is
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
                ' An exception here ends the loop, so attributes after the failing one are not
                ' applied.
                LogError.Write(ex, "SetAttributes:FieldDescriptor.Attributes")

            End Try


        End Sub

    End Class

    ''' <summary>
    ''' Property-grid converter that offers a fixed set of three activity filters.
    ''' </summary>
    Class ActivityStatus
        Inherits StringConverter

        Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) _
           As Boolean

            Return True

        End Function 'GetStandardValuesSupported

        Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) _
           As TypeConverter.StandardValuesCollection

            ' Options(2) declares indices 0 through 2, so the array holds exactly the three
            ' choices.
            Dim Options(2) As String

            Options(0) = "All Activities"
            Options(1) = "Open Activities"
            Options(2) = "Cleared Activities with History"

            Return New TypeConverter.StandardValuesCollection(Options)

        End Function 'GetStandardValues

    End Class

    ''' <summary>
    ''' Lists every contact field by alias, falling back to the display name, sorted alphabetically
    ''' for a property-grid dropdown.
    ''' </summary>
    Class ACTContactTableFieldList
        Inherits StringConverter

        Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) _
           As Boolean


            Return True


        End Function 'GetStandardValuesSupported


        ''' <summary>
        ''' Reads field descriptors from the shared CommonPlugin framework. When that framework is
        ''' Nothing, the result is an empty collection rather than an error.
        ''' </summary>
        Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As _
          System.ComponentModel.TypeConverter.StandardValuesCollection
            Try

                Dim ContactList As New ArrayList


                If Not CommonPlugin.ACTFM Is Nothing Then
                    For Each Cfd As ContactFieldDescriptor In DirectCast(CommonPlugin.ACTFM.Contacts, MutableEntityManager).GetFieldDescriptors

                        ' In VB a string compared with Nothing is treated like an empty string, so
                        ' both a missing alias and an empty alias fall back to the display name.
                        If Not CStr(Cfd.Alias) = Nothing Then
                            ContactList.Add(Cfd.Alias)
                        Else
                            ContactList.Add(Cfd.DisplayName)
                        End If

                    Next

                    ContactList.Sort()

                End If
                Dim cc As New System.ComponentModel.TypeConverter.StandardValuesCollection(ContactList)

                Return cc

            Catch ex As Exception
                ' On failure the logged error is followed by a one-item list holding "error".
                LogError.Write(ex, "ACTCustomTableFieldList:GetStandardValues")


            End Try


            Dim SimpleArray(0) As String
            SimpleArray(0) = "error"

            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(SimpleArray)

        End Function

    End Class

    ''' <summary>
    ''' Lists the fields of the lookup table named on the control being edited. The instance must be
    ''' a DropDownListLookupGallanex, or the cast fails and the result is the "error" entry.
    ''' </summary>
    Class ACTCustomTableFieldListParent
        Inherits StringConverter


        Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return True
        End Function 'GetStandardValuesSupported


        ''' <summary>
        ''' Reads the lookup table name from the edited control. The product list yields three fixed
        ''' names, and a custom table yields its field aliases or display names. An unknown table, a
        ''' missing name or a missing framework each give a single blank entry.
        ''' </summary>
        Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As _
          TypeConverter.StandardValuesCollection


            Try


                Dim CustomtableName As String = String.Empty

                ' The inner handler rethrows, so a failed cast reaches the outer Catch and
                ' produces the "error" entry.
                Try
                    CustomtableName = DirectCast(context.Instance, DropDownListLookupGallanex).ACTLookupTable
                Catch ex As Exception
                    Throw ex
                End Try

                ' Both conditions are evaluated because And does not short-circuit; a missing
                ' table name or a missing framework gives the designer a single blank entry.
                If Not CustomtableName Is Nothing And Not CommonPlugin.ACTFM Is Nothing Then

                    Dim ContactList As New ArrayList

                    ' The product list is matched by name, ignoring case, and its fields are
                    ' fixed. After the sort below they read Product Cost, Product Name, Product
                    ' Sku.
                    If CustomtableName.ToUpper = ("ACT! Product List").ToUpper Then
                        ContactList.Add("Product Name")
                        ContactList.Add("Product Sku")
                        ContactList.Add("Product Cost")



                    Else


                        ' A table name with no matching custom entity gives a single blank entry
                        ' instead of an error.
                        Dim Custom1 As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(CommonPlugin.ACTFM, CustomtableName)

                        If Custom1 Is Nothing Then

                            Dim SimpleArray2(0) As String
                            SimpleArray2(0) = ""
                            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(SimpleArray2)
                        End If

                        ' The sub-entity manager is taken from the application's framework, and
                        ' its field descriptors supply the names listed below.
                        Dim ts As CustomSubEntityManager(Of CustomSubEntityGallanex) = CommonPlugin.ACTAPP.ActFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(Custom1)


                        For Each CustFieldDescriptor As CustomEntityFieldDescriptor In DirectCast(ts, MutableEntityManager).GetFieldDescriptors


                            ' Same alias-or-display-name fallback as the contact list, where an
                            ' empty alias also falls back.
                            If Not CStr(CustFieldDescriptor.Alias) = Nothing Then
                                ContactList.Add(CustFieldDescriptor.Alias)
                            Else
                                ContactList.Add(CustFieldDescriptor.DisplayName)
                            End If

                        Next

                    End If
                    ' Sorting happens after both branches, so custom-table fields and the product
                    ' names alike come back in alphabetical order.
                    ContactList.Sort()


                    Return New System.ComponentModel.TypeConverter.StandardValuesCollection(ContactList)
                Else
                    ' for designer only

                    Dim SimpleArray1(0) As String
                    SimpleArray1(0) = ""
                    Return New System.ComponentModel.TypeConverter.StandardValuesCollection(SimpleArray1)

                End If




            Catch ex As Exception
                LogError.Write(ex, "ACTCustomTableFieldListParent:GetStandardValues")

            End Try


            Dim SimpleArray(0) As String
            SimpleArray(0) = "error"

            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(SimpleArray)

        End Function


    End Class


End Namespace
