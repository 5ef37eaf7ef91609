' Supplies the drop-down choices that a property grid shows for string properties of designer
' objects, through StringConverter subclasses that report standard values as supported. Several
' lists are fixed arrays of strings, while the table and field lists are built at call time from
' the ACT framework held in CommonPlugin.ACTFM. When that shared framework reference is Nothing,
' the data-driven lists fall back to a single empty entry. When an exception is thrown while they
' are being built, the exception is logged and the list holds the single word "error". The tab
' control list is read instead from the components of the current design container.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities


Namespace CustomControls


    ''' <summary>
    ''' Class for providing a list of the field names in an ACT table
    ''' for the Gallanex File's Object Field Names.
    ''' </summary>
    Friend Class ACTCustomTableFieldList
        Inherits System.ComponentModel.StringConverter

        ''' <summary>
        ''' Returning True makes the property grid show a drop-down for the property; standard
        ''' values are not made exclusive here, so typed values outside the list are still allowed.
        ''' </summary>
        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Builds the field list for whichever entity the edited object refers to, giving each
        ''' field's alias or, when there is none, its display name, and sorting the result.
        ''' </summary>
        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Try
                ' Starts empty so that a failure in all three lookups below still leaves a
                ' non-Nothing string for the Select Case.
                Dim entityName As String = String.Empty
                Try
                    ' First choice is an "EntityName" property on the edited object. If no such
                    ' property exists, the indexer yields Nothing and the GetValue call throws,
                    ' which moves control to the next fallback.
                    entityName = CType(TypeDescriptor.GetProperties(context.Instance)("EntityName").GetValue(context.Instance), String)
                Catch ex As Exception
                    Try
                        ' Second fallback reaches the DesignerShell through a late-bound Obj
                        ' member of the edited object and its top-level control, then reads that
                        ' shell's entity name.
                        entityName = CType(context.Instance.Obj.TopLevelControl, Gallanex.UI.Designer.DesignerShell).Entityname
                    Catch ex2 As Exception
                        Try
                            ' Last fallback treats the edited object itself as a control whose
                            ' top-level control is the DesignerShell. Only this final failure is
                            ' logged, and entityName then stays empty.
                            entityName = CType(context.Instance.TopLevelControl, Gallanex.UI.Designer.DesignerShell).Entityname
                        Catch ex3 As Exception
                            Gallanex.Common.Utilities.LogError.Write(ex3, "GetStandardValues")
                        End Try
                    End Try
                End Try

                ' With no ACT framework loaded, nothing can be listed, so control goes to the
                ' single-empty-entry result below.
                If Not entityName Is Nothing And Not CommonPlugin.ACTFM Is Nothing Then
                    Dim x As New ArrayList

                    ' Both sides are upper-cased, so the match ignores case; "contact" and
                    ' "CONTACT" both select the Contact branch.
                    Select Case entityName.ToUpper
                        Case "Contact".ToUpper
                            ' Each built-in entity manager is cast to MutableEntityManager so that
                            ' the same GetFieldDescriptors call serves Contact, Company, Group and
                            ' Opportunity alike.
                            For Each cfd As Act.Framework.Contacts.ContactFieldDescriptor In DirectCast(CommonPlugin.ACTFM.Contacts, MutableEntities.MutableEntityManager).GetFieldDescriptors
                                ' In Visual Basic a string compared with Nothing is compared as an
                                ' empty string, so an alias of "" also falls back to the display
                                ' name.
                                If cfd.Alias <> Nothing Then
                                    x.Add(cfd.Alias)
                                Else
                                    x.Add(cfd.DisplayName)
                                End If
                            Next

                        Case "Company".ToUpper
                            For Each ccd As Act.Framework.Companies.CompanyFieldDescriptor In DirectCast(CommonPlugin.ACTFM.Companies, MutableEntities.MutableEntityManager).GetFieldDescriptors()
                                If ccd.Alias <> Nothing Then
                                    x.Add(ccd.Alias)
                                Else
                                    x.Add(ccd.DisplayName)
                                End If
                            Next

                        Case "Group".ToUpper
                            For Each ccd As Act.Framework.Groups.GroupFieldDescriptor In DirectCast(CommonPlugin.ACTFM.Groups, MutableEntities.MutableEntityManager).GetFieldDescriptors()
                                If ccd.Alias <> Nothing Then
                                    x.Add(ccd.Alias)
                                Else
                                    x.Add(ccd.DisplayName)
                                End If
                            Next

                        Case "Opportunity".ToUpper
                            ' Opportunity descriptors are enumerated as the general
                            ' MutableEntityFieldDescriptor type rather than as an
                            ' opportunity-specific descriptor type.
                            For Each ccd As MutableEntities.MutableEntityFieldDescriptor In DirectCast(CommonPlugin.ACTFM.Opportunities, MutableEntities.MutableEntityManager).GetFieldDescriptors()
                                If ccd.Alias <> Nothing Then
                                    x.Add(ccd.Alias)
                                Else
                                    x.Add(ccd.DisplayName)
                                End If
                            Next

                        Case Else

                            ' Any name that is not one of the four built-in entities is looked up
                            ' as a custom sub-entity. Because of this, an empty entityName also
                            ' reaches this lookup.
                            Dim cfd As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(CommonPlugin.ACTFM, entityName)
                            If cfd Is Nothing Then
                                ' An unknown custom entity returns at once with a single empty
                                ' entry, skipping the sort below.
                                Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {""})
                            End If

                            ' The sub-entity manager is typed on CustomSubEntityGallanex and is
                            ' obtained through CommonPlugin.ACTAPP's framework rather than through
                            ' CommonPlugin.ACTFM.
                            Dim subEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Gallanex.Common.Classes.CommonPlugin.ACTAPP.ActFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(cfd)

                            For Each custfield As CustomEntityFieldDescriptor In subEntityManager.GetFieldDescriptors
                                If custfield.Alias <> Nothing Then
                                    x.Add(custfield.Alias)
                                Else
                                    x.Add(custfield.DisplayName)
                                End If
                            Next

                    End Select

                    ' Sorting uses ArrayList's default comparer, so the list is alphabetical
                    ' regardless of the order in which the descriptors came back.
                    x.Sort()
                    Return New System.ComponentModel.TypeConverter.StandardValuesCollection(x)
                Else
                    Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {""})
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "ACTCustomTableFieldList:GetStandardValues")
            End Try
            ' Only reached after the Catch above, because every path inside the Try returns; the
            ' single "error" entry shows the failure in the drop-down.
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"error"})
        End Function

    End Class


    ''' <summary>
    ''' Class for providing a list of custom tables in an ACT database
    ''' </summary>
    Friend Class ACTCustomTableList
        Inherits System.ComponentModel.StringConverter

        ''' <summary>
        ''' Always True, so the grid offers a drop-down of custom table names.
        ''' </summary>
        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Lists every custom sub-entity name in the ACT database, plus one fixed product list
        ''' entry, in sorted order.
        ''' </summary>
        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Try
                If Not CommonPlugin.ACTFM Is Nothing Then
                    Dim x As New ArrayList
                    For Each cm As CustomEntityDescriptor In CommonPlugin.ACTFM.CustomEntities.GetCustomSubEntities()
                        x.Add(cm.Name)
                    Next
                    ' The fixed entry is added before sorting, so it takes its alphabetical place
                    ' among the custom table names rather than sitting at the end.
                    x.Add("ACT! Product List")
                    x.Sort()
                    Return New System.ComponentModel.TypeConverter.StandardValuesCollection(x)
                Else
                    Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {""})
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "ACTCustomTableList:GetStandardValues")
            End Try
            ' Reached only when building the list threw and the exception was logged.
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"error"})
        End Function

    End Class

    ''' <summary>
    ''' Class for providing a list of custom tables in an ACT database
    ''' </summary>
    Friend Class ACTLinkTableList
        Inherits System.ComponentModel.StringConverter

        ''' <summary>
        ''' Always True, so the grid offers a drop-down of linkable tables.
        ''' </summary>
        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Offers the four built-in entity names together with all custom sub-entity names and a
        ''' product list entry. Its product entry text differs from the one used by
        ''' ACTCustomTableList, so code that reads the chosen value must match the text of whichever
        ''' converter produced it.
        ''' </summary>
        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Try
                If Not CommonPlugin.ACTFM Is Nothing Then
                    Dim x As New ArrayList
                    x.Add("Contact")
                    x.Add("Company")
                    x.Add("Group")
                    x.Add("Opportunity")
                    For Each cm As CustomEntityDescriptor In CommonPlugin.ACTFM.CustomEntities.GetCustomSubEntities()
                        x.Add(cm.Name)
                    Next
                    x.Add("Product List from ACT!")
                    ' All entries, built-in names included, are sorted together, so "Company" and
                    ' "Contact" are not kept in a fixed leading position.
                    x.Sort()
                    Return New System.ComponentModel.TypeConverter.StandardValuesCollection(x)
                Else
                    Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {""})
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "ACTCustomTableList:GetStandardValues")
            End Try
            ' Reached only after a logged exception.
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"error"})
        End Function

    End Class

    ''' <summary>
    ''' Class for providing a list of primary table types, for Gallanex file's Object Type
    ''' property.
    ''' </summary>
    Friend Class ACTTableTypeConverter
        Inherits System.ComponentModel.StringConverter

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            ' A fixed list that needs no ACT framework, so it works even when CommonPlugin.ACTFM
            ' is Nothing.
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"Company", "Contact", "Group", "Opportunity"})
        End Function

    End Class

    ''' <summary>
    ''' Class for providing a list of primary table types, for Gallanex file's Object Type
    ''' property.
    ''' </summary>
    Friend Class ACTTableTypeConverterWithEntity
        Inherits System.ComponentModel.StringConverter

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            ' Reads the edited object's "EntityDescriptor" property; there is no error handling
            ' here, so a missing property or a Nothing descriptor makes this call throw to the
            ' property grid.
            Dim entityName As Act.Framework.CustomEntities.CustomEntityDescriptor = CType(TypeDescriptor.GetProperties(context.Instance)("EntityDescriptor").GetValue(context.Instance), Act.Framework.CustomEntities.CustomEntityDescriptor)
            ' The custom entity's name, put into proper case, comes first, and the four built-in
            ' names follow in this fixed order without sorting.
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {Gallanex.Common.Utilities.Strings.ProperCase(entityName.Name), "Company", "Contact", "Group", "Opportunity"})
        End Function

    End Class

    ''' <summary>
    ''' Class for providing a list of ACT Age format strings date masks
    ''' </summary>
    Friend Class ACTAgeFormatConverter
        Inherits System.ComponentModel.StringConverter

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            ' Six fixed age format masks, all sharing the "AGE:" prefix and returned in this
            ' order.
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"AGE:D", "AGE:M", "AGE:MD", "AGE:Y", "AGE:YM", "AGE:YMD"})
        End Function

    End Class

    ''' <summary>
    ''' Class for providing a list FormatStrings for us on Data Labels FormatString Property
    ''' </summary>
    Friend Class ACTDataLabelFormatStringsConverter
        Inherits System.ComponentModel.StringConverter

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            ' Five fixed format names, already alphabetical, returned as they stand.
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"Currency", "Decimal", "General", "Number", "Percent"})
        End Function

    End Class

    ''' <summary>
    ''' Class for providing a list of Table Schema, for Gallanex file's Object Type
    ''' property.
    ''' </summary>
    Friend Class ACTTableDisplayConverter
        Inherits System.ComponentModel.StringConverter

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            ' Five fixed display choices; the property stores the chosen text itself, so code
            ' reading it must compare against these exact strings, spacing included.
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"Contacts and Users ( ACT! default)", "Contacts First Then Users", "Contacts Only ( No Users )", "Users First Then Contacts", "Users Only ( No Contacts )"})
        End Function

    End Class

    ''' <summary>
    ''' Class for providing a list of TAb Users STyle for TabMode
    ''' </summary>
    Friend Class ACTTabModeUsersStyleConverter
        Inherits System.ComponentModel.StringConverter

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            ' Two fixed choices whose full text becomes the stored property value.
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"Display Users With Contacts", "Do Not Display Users with Contacts"})
        End Function

    End Class

    ''' <summary>
    ''' Class for providing a list of TAb Users STyle for TabMode
    ''' </summary>
    Friend Class ACTTabModeUsersListStyleConverter
        Inherits System.ComponentModel.StringConverter

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            ' Two fixed choices stored as written, without spaces.
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"ContactList", "UserList"})
        End Function

    End Class

    ''' <summary>
    ''' Class for providing a list of True/False converter for Designers
    ''' </summary>
    Friend Class DesignerTypeConverter
        Inherits System.ComponentModel.StringConverter

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            ' Boolean choices are offered as the strings "True" and "False", so the property stays
            ' a string rather than a Boolean.
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"True", "False"})
        End Function

    End Class
    ''' <summary>
    ''' Class for providing a list of Controls of Type TabControlGallanex
    ''' </summary>
    Friend Class GetTabControlsTypeConverter
        Inherits System.ComponentModel.StringConverter


        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Lists the names of all TabControlGallanex components in the current design surface, plus
        ''' a "(none)" choice.
        ''' </summary>
        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection

            ' context.Container must be set, as it is when the converter runs inside a designer;
            ' with no container the loop below has nothing to read and throws, since this method
            ' has no error handling.
            Dim StringArray As New ArrayList

            ' "(none)" is added first but is sorted along with the control names, so its final
            ' place comes from the sort and not from the order of insertion.
            StringArray.Add("(none)")

            ' This reads the components of the design container. The loop variable is typed
            ' IComponent, so non-visual components are read without a cast to Control.
            For Each c As IComponent In context.Container.Components

                ' Only TabControlGallanex instances are offered, and they are identified by their
                ' Name.
                If TypeOf (c) Is TabControlGallanex Then


                    StringArray.Add(DirectCast(c, TabControlGallanex).Name)
                End If
            Next

            ' Sorting makes the list alphabetical, whatever order the container holds its
            ' components in.
            StringArray.Sort()
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(StringArray)
        End Function
    End Class

End Namespace
