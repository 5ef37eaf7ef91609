' Supplies design-time dropdown lists for Gallanex control properties. Each StringConverter builds
' its values on request from the ACT! framework in CommonPlugin.ACTFM and CommonPlugin.ACTAPP, or
' from the designer's container. Table lists such as ACTCustomTableList and ACTLinkTableList
' produce entity names. The field lists then read an entity name back from the edited component to
' decide whose field descriptors to show, preferring a field's alias over its display name. In the
' classes that have a Try block, failures are logged and shown as a single "error" entry, and in
' most of them a missing framework or an unknown table yields a single blank entry.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities

Namespace CustomControls
''' <summary>
''' Lists every contact field of the connected database, whatever component is being edited.
''' </summary>
Friend Class ACTContactTableFieldList
    Inherits StringConverter
    'A dropdown of the requested tables fields (as strings) 

    Public Overrides Function GetStandardValuesSupported(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As Boolean

        Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As _
                                      TypeConverter.StandardValuesCollection
        Try

            Dim al As New ArrayList

            ' Without a framework connection the list stays empty, so an empty collection is
            ' returned instead of the blank entry the other converters use.
            If CommonPlugin.ACTFM IsNot Nothing Then
                For Each fld As Act.Framework.Contacts.ContactFieldDescriptor In CommonPlugin.ACTFM.Contacts.GetFieldDescriptors
                    ' In VB, comparing a String with Nothing treats Nothing as an empty string, so
                    ' a null or empty alias both fall back to DisplayName. For example, Alias ""
                    ' with DisplayName "First Name" adds "First Name".
                    If fld.Alias <> Nothing Then
                        al.Add(fld.Alias)
                    Else
                        al.Add(fld.DisplayName)
                    End If
                Next
                al.Sort()
            End If

            Return New TypeConverter.StandardValuesCollection(al)
        Catch ex As Exception
            LogError.Write(ex, "ACTCustomTableFieldList:GetStandardValues")
        End Try
        Return New TypeConverter.StandardValuesCollection(New String() {"error"})

    End Function

End Class
''' <summary>
''' This lists the fields of the table named in the DropDownListGallanex's ACTLookupTable property.
''' </summary>
Friend Class ACTCustomTableFieldListParent
    Inherits StringConverter
    'A dropdown of the requested tables fields (as strings) 

    Public Overrides Function GetStandardValuesSupported(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As Boolean

        Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As _
                                      TypeConverter.StandardValuesCollection
        Try
            Dim td As String = String.Empty
            Try
                ' The instance must be a DropDownListGallanex. Any other type makes the cast throw,
                ' and the outer Catch turns that into the "error" entry.
                td = CType(context.Instance, DropDownListGallanex).ACTLookupTable
            Catch ex As Exception
                Throw ex
            End Try

            ' An empty ACTLookupTable is not Nothing, so it passes this test and goes on to the
            ' custom entity lookup. Only Nothing or a missing framework gives the blank entry at
            ' the end of the Try.
            If td IsNot Nothing And CommonPlugin.ACTFM IsNot Nothing Then

                Dim al As New ArrayList
                ' The match ignores case, so "act! product list" also selects the four fixed
                ' product columns. This is the same literal that ACTCustomTableList adds to its
                ' table list.
                If td.ToUpper = "ACT! Product List".ToUpper Then
                    al.Add("ItemNumber")
                    al.Add("Name")
                    al.Add("Price")
                    al.Add("Cost")
                Else
                    ' Any other name is treated as a custom sub-entity. If no descriptor is found,
                    ' the dropdown shows a single blank entry rather than "error".
                    Dim cdc As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(CommonPlugin.ACTFM, td)
                    If cdc Is Nothing Then
                        Return New TypeConverter.StandardValuesCollection(New String() {""})
                    Else
                        ' The descriptor comes from CommonPlugin.ACTFM above, while the field
                        ' descriptors come from a sub-entity manager obtained through
                        ' CommonPlugin.ACTAPP.ActFramework.
                        Dim geer As CustomSubEntityManager(Of CustomSubEntityGallanex) = CommonPlugin.ACTAPP.ActFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cdc)
                        For Each fld As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In geer.GetFieldDescriptors

                            If fld.Alias <> Nothing Then
                                al.Add(fld.Alias)
                            Else
                                al.Add(fld.DisplayName)
                            End If
                        Next
                    End If


                End If

                ' The fixed product names are sorted too, giving Cost, ItemNumber, Name, Price.
                al.Sort()

                Return New TypeConverter.StandardValuesCollection(al)
            End If

            Return New TypeConverter.StandardValuesCollection(New String() {""})

        Catch ex As Exception
            LogError.Write(ex, "ACTCustomTableFieldListParent:GetStandardValues")
        End Try
        ' Reached only after an exception has been logged by the Catch.
        Return New TypeConverter.StandardValuesCollection(New String() {"error"})

    End Function

End Class
''' <summary>
''' Lists the fields of the entity whose name is read from the edited component, covering the four
''' built-in ACT! entities and custom sub-entities.
''' </summary>
Friend Class ACTCustomTableFieldList
    Inherits StringConverter

    Public Overrides Function GetStandardValuesSupported(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As Boolean

        Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As _
                                      TypeConverter.StandardValuesCollection
        Try
            Dim td As String = String.Empty
            Try
                If context IsNot Nothing Then
                    ' If the component has no EntityName property, Item returns Nothing and
                    ' GetValue throws, which moves on to the fallbacks. A Nothing context skips
                    ' this and leaves td as String.Empty.
                    td = TypeDescriptor.GetProperties(context.Instance).Item("EntityName").GetValue(context.Instance)
                End If
            Catch ex As Exception
                Try
                    ' The fallbacks are late-bound on Object, so the member names are resolved at
                    ' run time: first Obj.TopLevelControl.Entityname, then
                    ' TopLevelControl.Entityname on the instance itself.
                    td = CType(context.Instance, Object).Obj.TopLevelControl.Entityname
                Catch ex2 As Exception
                    Try
                        td = CType(context.Instance, Object).TopLevelControl.Entityname
                    Catch ex3 As Exception
                        ' When every attempt fails, td keeps String.Empty, which is not Nothing
                        ' and so reaches the custom entity branch.
                        LogError.Write(ex3, "GetStandardValues")
                    End Try
                End Try
            End Try

            ' A looked-up name of Nothing, or no framework connection, ends in a single blank
            ' entry.
            If td IsNot Nothing And CommonPlugin.ACTFM IsNot Nothing Then

                Dim al As New ArrayList
                ' Both sides are upper-cased, so "contact", "Contact" and "CONTACT" all select the
                ' contact fields. These four names match the fixed entries offered by
                ' ACTLinkTableList.
                Select Case td.ToUpper
                    Case "Contact".ToUpper
                        For Each fld As Act.Framework.Contacts.ContactFieldDescriptor In CommonPlugin.ACTFM.Contacts.GetFieldDescriptors
                            If fld.Alias <> Nothing Then
                                al.Add(fld.Alias)
                            Else
                                al.Add(fld.DisplayName)
                            End If
                        Next
                    Case "Company".ToUpper
                        For Each fld As Act.Framework.Companies.CompanyFieldDescriptor In CommonPlugin.ACTFM.Companies.GetFieldDescriptors
                            If fld.Alias <> Nothing Then
                                al.Add(fld.Alias)
                            Else
                                al.Add(fld.DisplayName)
                            End If
                        Next
                    Case "Group".ToUpper
                        For Each fld As Act.Framework.Groups.GroupFieldDescriptor In CommonPlugin.ACTFM.Groups.GetFieldDescriptors
                            If fld.Alias <> Nothing Then
                                al.Add(fld.Alias)
                            Else
                                al.Add(fld.DisplayName)
                            End If
                        Next
                    Case "Opportunity".ToUpper
                        For Each fld As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In CommonPlugin.ACTFM.Opportunities.GetFieldDescriptors
                            If fld.Alias <> Nothing Then
                                al.Add(fld.Alias)
                            Else
                                al.Add(fld.DisplayName)
                            End If
                        Next
                    Case Else


                        ' Every other name, including "Products" from ACTLinkTableList, is looked
                        ' up as a custom sub-entity. When nothing matches, the result is a single
                        ' blank entry.
                        Dim cdc As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(CommonPlugin.ACTFM, td)
                        If cdc Is Nothing Then
                            Return New TypeConverter.StandardValuesCollection(New String() {""})
                        Else
                            Dim geer As CustomSubEntityManager(Of CustomSubEntityGallanex) = CommonPlugin.ACTAPP.ActFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cdc)
                            For Each fld As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In geer.GetFieldDescriptors

                                If fld.Alias <> Nothing Then
                                    al.Add(fld.Alias)
                                Else
                                    al.Add(fld.DisplayName)
                                End If
                            Next
                        End If

                End Select


                ' Sorting happens after the branch, so each entity's fields appear alphabetically
                ' whatever order the descriptors came in.
                al.Sort()

                Return New TypeConverter.StandardValuesCollection(al)
            End If

            Return New TypeConverter.StandardValuesCollection(New String() {""})

        Catch ex As Exception
            LogError.Write(ex, "ACTCustomTableFieldList:GetStandardValues")
        End Try
        Return New TypeConverter.StandardValuesCollection(New String() {"error"})

    End Function

End Class

''' <summary>
''' Lists every custom sub-entity name plus "ACT! Product List", the literal that
''' ACTCustomTableFieldListParent and MathFunctions treat as the product list.
''' </summary>
Friend Class ACTCustomTableList
    Inherits StringConverter

    Public Overrides Function GetStandardValuesSupported(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As Boolean

        Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As _
                                      TypeConverter.StandardValuesCollection
        Try
            If CommonPlugin.ACTFM IsNot Nothing Then
                Dim al As New ArrayList
                For Each desc As CustomEntityDescriptor In CommonPlugin.ACTFM.CustomEntities.GetCustomSubEntities
                    al.Add(desc.Name)
                Next
                al.Add("ACT! Product List")

                ' The sort places the product list among the custom entity names instead of at a
                ' fixed position.
                al.Sort()

                Return New TypeConverter.StandardValuesCollection(al)
            End If

            Return New TypeConverter.StandardValuesCollection(New String() {""})

        Catch ex As Exception
            LogError.Write(ex, "ACTCustomTableList:GetStandardValues")
        End Try
        Return New TypeConverter.StandardValuesCollection(New String() {"error"})

    End Function

End Class
''' <summary>
''' Lists entity names for linking: the four built-in entities that ACTCustomTableFieldList
''' recognises, "Products", and all custom sub-entities.
''' </summary>
Friend Class ACTLinkTableList
    Inherits StringConverter

    Public Overrides Function GetStandardValuesSupported(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As Boolean

        Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As _
                                      TypeConverter.StandardValuesCollection
        Try
            ' The blank entry is returned without a framework connection, even though the first
            ' five names do not depend on it.
            If CommonPlugin.ACTFM IsNot Nothing Then
                Dim al As New ArrayList
                al.Add("Contact")
                al.Add("Company")
                al.Add("Group")
                al.Add("Opportunity")
                al.Add("Products")
                For Each desc As CustomEntityDescriptor In CommonPlugin.ACTFM.CustomEntities.GetCustomSubEntities
                    al.Add(desc.Name)
                Next


                al.Sort()

                Return New TypeConverter.StandardValuesCollection(al)
            End If

            Return New TypeConverter.StandardValuesCollection(New String() {""})

        Catch ex As Exception
            LogError.Write(ex, "ACTCustomTableList:GetStandardValues")
        End Try
        Return New TypeConverter.StandardValuesCollection(New String() {"error"})

    End Function

End Class
Friend Class ACTTableTypeConverterWithEntity
    Inherits StringConverter

    Public Overrides Function GetStandardValuesSupported(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As Boolean

        Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As _
                                      TypeConverter.StandardValuesCollection
        ' There is no Try here. A component without an EntityDescriptor property, a Nothing
        ' context or a Nothing descriptor throws to the caller instead of producing an "error"
        ' entry.
        Dim desc As CustomEntityDescriptor = CType(TypeDescriptor.GetProperties(context.Instance).Item("EntityDescriptor").GetValue(context.Instance), CustomEntityDescriptor)

        ' The list is not sorted. The component's own entity name, passed through
        ' Strings.ProperCase, therefore comes first, followed by Company, Contact, Group and
        ' Opportunity in that order.
        Return New TypeConverter.StandardValuesCollection(New String() {Global.Gallanex.Common.Utilities.Strings.ProperCase(desc.Name), "Company", "Contact", "Group", "Opportunity"})


    End Function


End Class
''' <summary>
''' This lists the names of all TabControlGallanex components on the design surface.
''' </summary>
Friend Class GetTabControlsTypeConverter
    Inherits StringConverter


    Public Overrides Function GetStandardValuesSupported(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As Boolean

        Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As _
                                      TypeConverter.StandardValuesCollection

        Dim al As New ArrayList
        ' "(none)" gives a way to pick no tab control. It is sorted along with the control names,
        ' so the sort decides its position.
        al.Add("(none)")

        'find all tab controls on the designer
        For Each item As Object In context.Container.Components

            ' Only TabControlGallanex components are counted. Context and its Container must be
            ' non-null, since there is no Try here.
            If TypeOf item Is TabControlGallanex Then
                ' The name is read through Control, the type each matching component is cast to.
                al.Add(CType(item, Control).Name)
            End If
        Next

        al.Sort()

        Return New TypeConverter.StandardValuesCollection(al)

    End Function

End Class
''' <summary>
''' This builds the same list as ACTCustomTableFieldListParent, taken from the DropDownListGallanex's
''' ACTLookupTable.
''' </summary>
Friend Class MathFunctions
    Inherits StringConverter
    'A dropdown of the requested tables fields (as strings) 

    Public Overrides Function GetStandardValuesSupported(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As Boolean

        Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As _
                                      TypeConverter.StandardValuesCollection
        Try
            Dim td As String = String.Empty
            Try
                ' The same cast rule applies as in the parent list: any instance other than a
                ' DropDownListGallanex ends in the "error" entry.
                td = CType(context.Instance, DropDownListGallanex).ACTLookupTable
            Catch ex As Exception
                Throw ex
            End Try

            ' As in the parent list, an empty ACTLookupTable passes this test, and only Nothing or
            ' a missing framework gives the blank entry.
            If td IsNot Nothing And CommonPlugin.ACTFM IsNot Nothing Then

                Dim al As New ArrayList
                ' This is the same case-insensitive product-list match, and after sorting it
                ' yields Cost, ItemNumber, Name, Price.
                If td.ToUpper = "ACT! Product List".ToUpper Then
                    al.Add("ItemNumber")
                    al.Add("Name")
                    al.Add("Price")
                    al.Add("Cost")
                Else
                    ' An unknown table name gives a single blank entry, not "error".
                    Dim cdc As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(CommonPlugin.ACTFM, td)
                    If cdc Is Nothing Then
                        Return New TypeConverter.StandardValuesCollection(New String() {""})
                    Else
                        Dim geer As CustomSubEntityManager(Of CustomSubEntityGallanex) = CommonPlugin.ACTAPP.ActFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cdc)
                        For Each fld As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In geer.GetFieldDescriptors

                            If fld.Alias <> Nothing Then
                                al.Add(fld.Alias)
                            Else
                                al.Add(fld.DisplayName)
                            End If
                        Next
                    End If


                End If

                al.Sort()

                Return New TypeConverter.StandardValuesCollection(al)
            End If

            Return New TypeConverter.StandardValuesCollection(New String() {""})

        Catch ex As Exception
            LogError.Write(ex, "ACTCustomTableFieldListParent:GetStandardValues")
        End Try
        ' Reached only after an exception has been logged by the Catch.
        Return New TypeConverter.StandardValuesCollection(New String() {"error"})

    End Function

End Class
End Namespace
