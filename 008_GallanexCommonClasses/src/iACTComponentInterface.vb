Imports Act.Framework.CustomEntities
Imports Act.Framework.Database

''' <summary>
''' A control bound to one field of a custom sub-entity: the entity (name, descriptor, manager, list,
''' binding source, icons), the ACT! field it shows and how. No folder declares it; its members are
''' those that CustomControls.CheckBoxGallanex implements.
''' </summary>
Public Interface iACTComponentInterface
    Property EntityName() As String
    Property EntityDescriptor() As CustomEntityDescriptor
    Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Property EntityBindingSource() As BindingSource
    Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
    ReadOnly Property EntityDisplayName() As String
    Property EntityIcon() As System.Drawing.Icon
    Property EntityBitMap() As System.Drawing.Bitmap
    Property HostFramework() As Act.Framework.ActFramework
    Property ACTField() As String
    Property ACTSecurity() As String
    Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
    Property ACTFieldType() As FieldDataType
    Property ACTBindable() As Boolean
    Property ACTisRemovable() As String
End Interface
