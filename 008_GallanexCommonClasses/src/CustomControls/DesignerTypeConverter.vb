' Supplies StringConverter subclasses that give property-grid dropdowns their lists of allowed
' strings at design time. Each class answers True to GetStandardValuesSupported so the grid shows
' a list, and GetStandardValues builds that list. Some lists are fixed arrays. Others are read
' from the live ACT framework held in CommonPlugin.ACTFM, or from the object being edited, reached
' through the ITypeDescriptorContext. The framework-backed lists gather field aliases or display
' names and sort them; when the framework or a table descriptor is missing they fall back to a
' single empty string, and after a logged exception to a single "error" entry.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports Act.Framework
Imports Act.Shared
Imports Gallanex.Common.Utilities
Imports Gallanex.UI.Designer

Namespace CustomControls

  ''' <summary>
  ''' Builds dropdownlist for Company, Contact, Group and Opportunity
  ''' </summary>
  ''' <remarks></remarks>
  Friend Class ACTTableTypeConverter
    Inherits System.ComponentModel.StringConverter
    ''' <summary>
    ''' Returning True is what makes the property grid draw a dropdown. GetStandardValuesExclusive
    ''' is not overridden, so the base default of False still lets the user type a value that is not
    ''' in the list.
    ''' </summary>
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
      Return True
    End Function

    ''' <summary>
    ''' The order is fixed and unsorted, so Company stays first in the dropdown.
    ''' </summary>
    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
      Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"Company", "Contact", "Group", "Opportunity"})
    End Function
  End Class


  ''' <summary>
  ''' Builds dropdownlist for Contact, Company, Group, Opportunity, and custom table associated to Entity
  ''' </summary>
  ''' <remarks></remarks>
  Friend Class ACTTableTypeConverterWithEntity
    Inherits System.ComponentModel.StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
      ' Reads the edited object's "EntityDescriptor" property by name through TypeDescriptor, so
      ' context and context.Instance must be set. If the object has no such property, Item returns
      ' Nothing and GetValue throws. Nothing here catches that, so the exception reaches the
      ' designer.
      Dim itemList As Act.Framework.CustomEntities.CustomEntityDescriptor = CType(System.ComponentModel.TypeDescriptor.GetProperties(context.Instance).Item("EntityDescriptor").GetValue(context.Instance), Act.Framework.CustomEntities.CustomEntityDescriptor)

      ' The entity's own name is proper-cased and placed ahead of the four built-in tables. The
      ' list is not sorted, so it always heads the dropdown.
      Dim val As String = Strings.ProperCase(itemList.Name)
      Dim retList As New System.ComponentModel.TypeConverter.StandardValuesCollection _
              (New String() {val, "Company", "Contact", "Group", "Opportunity"})
      Return retList
    End Function
  End Class

#Region "ACT List Converters"
  ''' -----------------------------------------------------------------------------
  ''' Class	 : ACTAgeFormatConverter
  ''' 
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Converters used to build dropdowns in designer
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Friend Class ACTAgeFormatConverter
    Inherits ComponentModel.StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
      ' The codes are kept exactly as written because the chosen string becomes the property
      ' value. No sort is applied, so the array order is the dropdown order.
      Dim valList = New String() {"AGE:D", "AGE:M", "AGE:MD", "AGE:Y", "AGE:YM", "AGE:YMD"}
      Return New System.ComponentModel.TypeConverter.StandardValuesCollection(valList)
    End Function
  End Class

  Friend Class ACTDataLabelFormatStringsConverter
    Inherits ComponentModel.StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
      ' The chosen string becomes the property value as it is written here.
      Dim valList = New String() {"Currency", "Decimal", "General", "Number", "Percent"}
      Return New System.ComponentModel.TypeConverter.StandardValuesCollection(valList)
    End Function
  End Class

  Friend Class ACTTableDisplayConverter
    Inherits ComponentModel.StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
      ' Each string, including the parenthesised wording, is the exact value the property receives
      ' when picked. Editing the text therefore changes the value that gets stored.
      Dim valList = New String() {"Contacts and Users ( ACT! default)",
                                  "Contacts First Then Users",
                                  "Contacts Only ( No Users )",
                                  "Users First Then Contacts",
                                  "Users Only ( No Contacts )"}
      Return New System.ComponentModel.TypeConverter.StandardValuesCollection(valList)
    End Function
  End Class


  ''' <summary>
  ''' Builds dropdownlist for activity status
  ''' </summary>
  ''' <remarks></remarks>
  Friend Class ActivityStatus
    Inherits StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
      ' The three statuses are offered in this fixed order.
      Return New TypeConverter.StandardValuesCollection(New String() {"All Activities", "Open Activities", "Cleared Activities with History"})
    End Function
  End Class

  Friend Class ACTCustomTableList
    Inherits StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
      Try
        ' Without a loaded framework, the list holds one empty entry instead of being empty.
        If CommonPlugin.ACTFM Is Nothing Then Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {""})

        Dim itemList As New ArrayList
        ' Adds one name for each custom sub-entity the framework reports. Duplicate names are kept
        ' as they come.
        For Each def In CommonPlugin.ACTFM.CustomEntities.GetCustomSubEntities
          itemList.Add(def.Name)
        Next
        ' "ACT! Product List" is a pseudo-table that is not a sub-entity.
        ' ACTCustomTableFieldListParent matches this same text, ignoring case, to supply the fixed
        ' product fields. Sorting places it among the real names; for example, with "Tickets" and
        ' "Assets" the list becomes "ACT! Product List", "Assets", "Tickets".
        itemList.Add("ACT! Product List")
        itemList.Sort()

        Dim retList As New System.ComponentModel.TypeConverter.StandardValuesCollection(itemList)
        Return retList
      Catch ex As Exception
        LogError.Write(ex, "ACTCustomTableList:GetStandardValues")
      End Try
      ' Reached only after the Catch has logged an exception; the success path returns earlier.
      Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"error"})
    End Function
  End Class

  Friend Class ACTLinkTableList
    Inherits StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
      Try
        If CommonPlugin.ACTFM Is Nothing Then Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {""})

        ' Five built-in table names are followed by every custom sub-entity name, then all are
        ' sorted together. Products is listed here under the name "Products", not "ACT! Product
        ' List".
        Dim itemList As New ArrayList
        itemList.Add("Contact")
        itemList.Add("Company")
        itemList.Add("Group")
        itemList.Add("Opportunity")
        itemList.Add("Products")
        For Each def In CommonPlugin.ACTFM.CustomEntities.GetCustomSubEntities
          itemList.Add(def.Name)

        Next
        itemList.Sort()

        Dim retList As New System.ComponentModel.TypeConverter.StandardValuesCollection(itemList)
        Return retList
      Catch ex As Exception
        LogError.Write(ex, "ACTCustomTableList:GetStandardValues")
      End Try
      Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"error"})
    End Function
  End Class

  Friend Class ACTCustomTableFieldList
    Inherits StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
      Try
        ' Finds the table name in three steps, each tried only when the one before throws. The
        ' first reads an "EntityName" property; if the object lacks it, Item returns Nothing and
        ' the call throws. The second reads Obj.TopLevelControl, and the third reads
        ' TopLevelControl, each cast to DesignerShell through late binding. If all three fail, the
        ' last error is logged and destTable stays String.Empty. When context is Nothing, none of
        ' the steps runs.
        Dim destTable As String = String.Empty
        Try
          If context IsNot Nothing Then destTable = System.ComponentModel.TypeDescriptor.GetProperties(context.Instance).Item("EntityName").GetValue(context.Instance)
        Catch ex As Exception
          Try
            destTable = CType(context.Instance.Obj.TopLevelControl, DesignerShell).Entityname 'If these are graphics the object doesn't support it
          Catch ex1 As Exception
            Try
              destTable = CType(context.Instance.TopLevelControl, DesignerShell).Entityname 'If these are Design Views send it...
            Catch ex2 As Exception
              LogError.Write(ex2, "GetStandardValues")
            End Try
          End Try

        End Try
        ' destTable becomes Nothing only if the EntityName property itself returns Nothing. An
        ' empty name passes this test and falls through to Case Else.
        If destTable IsNot Nothing And CommonPlugin.ACTFM IsNot Nothing Then
          Dim itemList As New ArrayList
          ' Both sides are upper-cased, so the match ignores case: "contact", "CONTACT" and
          ' "Contact" all select the Contacts branch.
          Select Case destTable.ToUpper
            Case "Contact".ToUpper
              For Each def In CommonPlugin.ACTFM.Contacts.GetFieldDescriptors
                ' In VB, comparing a String to Nothing treats Nothing as "". An alias that is
                ' Nothing or "" therefore falls back to DisplayName, and any other alias is used.
                If def.Alias <> Nothing Then
                  itemList.Add(def.Alias)
                Else
                  itemList.Add(def.DisplayName)
                End If
              Next
            Case "Company".ToUpper
              For Each def In CommonPlugin.ACTFM.Companies.GetFieldDescriptors
                If def.Alias <> Nothing Then
                  itemList.Add(def.Alias)
                Else
                  itemList.Add(def.DisplayName)
                End If
              Next
            Case "Group".ToUpper
              For Each def In CommonPlugin.ACTFM.Groups.GetFieldDescriptors
                If def.Alias <> Nothing Then
                  itemList.Add(def.Alias)
                Else
                  itemList.Add(def.DisplayName)
                End If
              Next
            Case "Opportunity".ToUpper
              For Each def In CommonPlugin.ACTFM.Opportunities.GetFieldDescriptors
                If def.Alias <> Nothing Then
                  itemList.Add(def.Alias)
                Else
                  itemList.Add(def.DisplayName)
                End If
              Next

            Case Else
              ' Any name that is not one of the four built-in tables is looked up as a custom
              ' sub-entity. An unknown name yields a single empty entry.
              Dim _Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(CommonPlugin.ACTFM, destTable)
              If _Descriptor Is Nothing Then Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {""})
              ' The descriptor is used to fetch a typed sub-entity manager, which supplies the
              ' field descriptors for that custom table.
              Dim _subEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CommonPlugin.ACTAPP.ActFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(_Descriptor)
              For Each def In _subEntityManager.GetFieldDescriptors
                If def.Alias <> Nothing Then
                  itemList.Add(def.Alias)
                Else
                  itemList.Add(def.DisplayName)
                End If
              Next
          End Select

          ' The field names are sorted whichever branch produced them.
          itemList.Sort()

          Dim retList As New System.ComponentModel.TypeConverter.StandardValuesCollection(itemList)
          Return retList
        Else
          Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {""})
        End If

      Catch ex As Exception
        LogError.Write(ex, "ACTCustomTableFieldList:GetStandardValues")
      End Try
      ' Any exception in the lookups or the enumeration ends here as a one-item "error" list.
      Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"error"})
    End Function
  End Class

  Friend Class ACTCustomTableFieldListParent
    Inherits StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
      Try
        Dim tblName As String = String.Empty
        Try
          ' The edited object must be a DropDownListGallanex. Any other type throws here, and the
          ' rethrow ends in the outer Catch, which logs it and returns the "error" list.
          tblName = CType(context.Instance, DropDownListGallanex).ACTLookupTable
        Catch ex As Exception
          Throw ex
        End Try

        ' A lookup table of Nothing, or a missing framework, gives a single empty entry.
        If tblName IsNot Nothing And CommonPlugin.ACTFM IsNot Nothing Then

          Dim itemList As New System.Collections.ArrayList

          'Enumerate all Default fields
          If tblName.ToUpper = "ACT! Product List".ToUpper Then
            ' The product pseudo-table has no descriptor, so its four field names are written
            ' here. After the sort below they appear as Cost, ItemNumber, Name, Price.
            itemList.Add("ItemNumber")
            itemList.Add("Name")
            itemList.Add("Price")
            itemList.Add("Cost")
          Else
            ' Any other table name must resolve to a custom sub-entity descriptor, or the list is
            ' a single empty entry.
            Dim _Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(CommonPlugin.ACTFM, tblName)
            If _Descriptor Is Nothing Then Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {""})
            Dim _subEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CommonPlugin.ACTAPP.ActFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(_Descriptor)
            ' Each field shows its alias when one is set, and otherwise its DisplayName, as in
            ' ACTCustomTableFieldList.
            For Each def In _subEntityManager.GetFieldDescriptors
              If def.Alias <> Nothing Then
                itemList.Add(def.Alias)
              Else
                itemList.Add(def.DisplayName)
              End If
            Next
          End If

          itemList.Sort()

          Dim values As New System.ComponentModel.TypeConverter.StandardValuesCollection(itemList)
          Return values
        Else
          Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {""})
        End If
      Catch ex As Exception
        LogError.Write(ex, "ACTCustomTableFieldListParent:GetStandardValues")
      End Try
      Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"error"})
    End Function
  End Class

  ''' <summary>
  ''' Always lists Contact fields, whatever the edited object is.
  ''' </summary>
  Friend Class ACTContactTableFieldList
    Inherits StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
      Try
        Dim itemList As New System.Collections.ArrayList
        ' Without a framework, the collection is returned with no entries at all, unlike the
        ' single empty string the other converters use.
        If CommonPlugin.ACTFM IsNot Nothing Then
          For Each def In CommonPlugin.ACTFM.Contacts.GetFieldDescriptors
            If def.Alias <> Nothing Then
              itemList.Add(def.Alias)
            Else
              itemList.Add(def.DisplayName)
            End If
          Next
          itemList.Sort()
        End If
        Dim values As New System.ComponentModel.TypeConverter.StandardValuesCollection(itemList)
        Return values
      Catch ex As Exception
        LogError.Write(ex, "ACTCustomTableFieldList:GetStandardValues")
      End Try
      Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"error"})
    End Function
  End Class
#End Region



  ''' <summary>
  ''' Offers the names of tab controls already placed on the same design surface, for a property
  ''' that refers to one of them.
  ''' </summary>
  Class GetTabControlsTypeConverter
    Inherits StringConverter

    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection

      Dim itemList As New ArrayList
      ' "(none)" lets the user choose no tab control. It is sorted together with the names rather
      ' than pinned to the top.
      itemList.Add("(none)")
      ' This needs a design-time container. Only TabControlGallanex components are listed, by their
      ' Name.
      For Each t As Object In context.Container.Components
        If TypeOf t Is TabControlGallanex Then
          ' The cast to Control relies on TabControlGallanex being a Control; Name is the
          ' designer-assigned component name.
          itemList.Add(DirectCast(t, Control).Name)
        End If
      Next
      ' Controls are listed by name in sorted order, not in the order they were added to the
      ' container.
      itemList.Sort()
      Dim retList As New System.ComponentModel.TypeConverter.StandardValuesCollection(itemList)
      Return retList
    End Function

  End Class

  ''' <summary>
  ''' Builds dropdownlist for tabmode users style field
  ''' </summary>
  ''' <remarks></remarks>
  Friend Class ACTTabModeUsersStyleConverter
    Inherits StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
      ' These two style strings are offered in a fixed order.
      Return New TypeConverter.StandardValuesCollection(New String() {"Display Users With Contacts", "Do Not Display Users with Contacts"})
    End Function
  End Class

  ''' <summary>
  ''' Builds dropdownlist for tabmode users list style field
  ''' </summary>
  ''' <remarks></remarks>
  Friend Class ACTTabModeUsersListStyleConverter
    Inherits StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
      ' The two list kinds are offered as plain strings, in this fixed order.
      Return New TypeConverter.StandardValuesCollection(New String() {"ContactList", "UserList"})
    End Function
  End Class

  ''' <summary>
  ''' Gives a string property a True/False dropdown without making it Boolean.
  ''' </summary>
  Friend Class DesignerTypeConverter
    Inherits StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
      ' The values are the strings "True" and "False", not Boolean values, so whatever reads the
      ' property gets text.
      Dim valList = New String() {"True", "False"}
      Return New System.ComponentModel.TypeConverter.StandardValuesCollection(valList)
    End Function
  End Class

End Namespace
