' Defines the event argument types passed from raisers to handlers for field changes, view
' changes, generic actions, field operations, double clicks, entity item actions and item
' selection. Each class exposes public writable fields, filled in part by its constructors; every
' class except the selection one has a Cancel field that starts False and that a handler can set
' on the instance it receives.
#Region " Events "
Public Class CustomFieldChangedEventArgs : Inherits EventArgs
    Public CurrentViewName As String = String.Empty
    Public FieldName As String = String.Empty
    Public NewValue As Object = Nothing
    Public Cancel As Boolean = False

    ''' <summary>
    ''' Parameters share the fields' names apart from case, which VB ignores, so Me. is what selects
    ''' the field; without it each assignment would target the parameter.
    ''' </summary>
    Public Sub New(ByVal CurrentViewName As String, ByVal Fieldname As String, ByVal NewValue As Object)
        Me.CurrentViewName = CurrentViewName
        Me.FieldName = Fieldname
        Me.NewValue = NewValue
    End Sub
End Class
''' <summary>
''' ViewURN and EntityName start empty and are replaced by the constructor arguments, Nothing
''' included.
''' </summary>
Public Class CustomViewEventArgs : Inherits EventArgs
    Public ViewURN As String = String.Empty
    Public EntityName As String = String.Empty
    Public Cancel As Boolean = False
    Public Sub New(ByVal sViewURN As String, ByVal sEntityName As String)
        Me.ViewURN = sViewURN
        Me.EntityName = sEntityName
    End Sub
End Class
''' <summary>
''' Carries only the Cancel flag, which starts False.
''' </summary>
Public Class CustomEventArgs : Inherits EventArgs
    Public Cancel As Boolean = False
    Public Sub New()
    End Sub
End Class
Public Class CustomFieldEventArgs : Inherits EventArgs
    Public EntityName As String = String.Empty
    Public ColumnName As String = String.Empty
    Public DisplayName As String = String.Empty
    Public Name As String = String.Empty
    Public TableName As String = String.Empty
    Public Tag As Object = Nothing
    Public Cancel As Boolean = False

    ''' <summary>
    ''' The Tag-only constructor leaves every string field as String.Empty rather than Nothing.
    ''' </summary>
    Public Sub New(ByVal Tag As Object)
        Me.Tag = Tag
    End Sub

    Public Sub New(ByVal Tag As Object, ByVal EntityName As String, ByVal ColumnName As String, ByVal DisplayName As String, ByVal Name As String, ByVal TableName As String)
        Me.Tag = Tag
        Me.EntityName = EntityName
        Me.ColumnName = ColumnName
        Me.DisplayName = DisplayName
        Me.Name = Name
        Me.TableName = TableName
    End Sub
End Class
''' <summary>
''' ParentEntityItem is typed Object here, so any parent can be passed; Cancel is not a constructor
''' argument and always starts False.
''' </summary>
Public Class CustomDoubleClickEventArgs : Inherits EventArgs
    Public EntityItem As Gallanex.Common.Classes.CustomSubEntityGallanex = Nothing
    Public ParentEntityItem As Object = Nothing
    Public EntityName As String = String.Empty
    Public EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Public EntityBindingSource As System.Windows.Forms.BindingSource
    Public GridEXEntity As Janus.Windows.GridEX.GridEX
    Public PreferencesGridEx As Preferences_View
    Public Cancel As Boolean = False
    Public Contact As Act.Framework.Contacts.Contact
    Public Company As Act.Framework.Companies.Company
    Public Group As Act.Framework.Groups.Group
    Public Opportunity As Act.Framework.Opportunities.Opportunity
    ''' <summary>
    ''' Copies each of the eleven arguments into the field of the matching name; none is checked for
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal SubEntityItem As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal ParentEntityItem As Object, ByVal EntityName As String, ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityBindingSource As System.Windows.Forms.BindingSource, ByVal GridEXEntity As Janus.Windows.GridEX.GridEX, ByVal PreferencesGridEx As Preferences_View, ByVal Contact As Act.Framework.Contacts.Contact, ByVal Company As Act.Framework.Companies.Company, ByVal Group As Act.Framework.Groups.Group, ByVal Opportunity As Act.Framework.Opportunities.Opportunity)
        Me.EntityItem = SubEntityItem
        Me.EntityName = EntityName
        Me.EntityManager = EntityManager
        Me.EntityBindingSource = EntityBindingSource
        Me.GridEXEntity = GridEXEntity
        Me.PreferencesGridEx = PreferencesGridEx
        Me.ParentEntityItem = ParentEntityItem
        Me.Contact = Contact
        Me.Company = Company
        Me.Group = Group
        Me.Opportunity = Opportunity
    End Sub
End Class
''' <summary>
''' Overloads are chosen by the static types of the first two arguments. Two
''' CustomSubEntityGallanex values pick the first constructor. An Object followed by a
''' CustomSubEntityGallanex, or by Nothing, picks the second. An Object-typed second argument
''' picks the third.
''' </summary>
Public Class CustomEntityItemEventArgs : Inherits EventArgs
    ''' <summary>
    ''' Every reference field starts as Nothing and EntityName as empty, so an overload that skips a
    ''' field leaves it at this default.
    ''' </summary>
    Public EntityItem As Gallanex.Common.Classes.CustomSubEntityGallanex = Nothing
    Public Contact As Act.Framework.Contacts.Contact = Nothing
    Public Company As Act.Framework.Companies.Company = Nothing
    Public Group As Act.Framework.Groups.Group = Nothing
    Public Opportunity As Act.Framework.Opportunities.Opportunity = Nothing
    Public ParentEntityItem As CustomSubEntityGallanex = Nothing
    Public EntityName As String = String.Empty
    Public EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Public EntityBindingSource As System.Windows.Forms.BindingSource
    Public GridEXEntity As Janus.Windows.GridEX.GridEX
    Public PreferencesGridEx As Preferences_View
    Public Cancel As Boolean = False
    ''' <summary>
    ''' Contact, Company, Group and Opportunity keep their Nothing defaults in this overload.
    ''' </summary>
    Public Sub New(ByVal SubEntityItem As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal ParentEntityItem As CustomSubEntityGallanex, ByVal EntityName As String, ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityBindingSource As System.Windows.Forms.BindingSource, ByVal GridEXEntity As Janus.Windows.GridEX.GridEX, ByVal PreferencesGridEx As Preferences_View)
        Me.EntityItem = SubEntityItem
        Me.EntityName = EntityName
        Me.EntityManager = EntityManager
        Me.EntityBindingSource = EntityBindingSource
        Me.GridEXEntity = GridEXEntity
        Me.PreferencesGridEx = PreferencesGridEx
        Me.ParentEntityItem = ParentEntityItem
    End Sub
    ''' <summary>
    ''' Only a Contact or a CustomSubEntityGallanex is recognised. Any other object, Nothing
    ''' included, leaves both Contact and EntityItem as Nothing. Company, Group and Opportunity
    ''' are never set here.
    ''' </summary>
    Public Sub New(ByVal ACTObject As Object, ByVal ParentEntityItem As CustomSubEntityGallanex, ByVal EntityName As String, ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityBindingSource As System.Windows.Forms.BindingSource, ByVal GridEXEntity As Janus.Windows.GridEX.GridEX, ByVal PreferencesGridEx As Preferences_View)
        If TypeOf ACTObject Is Act.Framework.Contacts.Contact Then
            Me.Contact = CType(ACTObject, Act.Framework.Contacts.Contact)
        ElseIf TypeOf ACTObject Is CustomSubEntityGallanex Then
            Me.EntityItem = CType(ACTObject, CustomSubEntityGallanex)
        End If
        Me.EntityName = EntityName
        Me.EntityManager = EntityManager
        Me.EntityBindingSource = EntityBindingSource
        Me.GridEXEntity = GridEXEntity
        Me.PreferencesGridEx = PreferencesGridEx
        Me.ParentEntityItem = ParentEntityItem
    End Sub
    ''' <summary>
    ''' Only the name, manager, binding source, grid and preferences are copied; EntityItem, Contact
    ''' and ParentEntityItem keep their Nothing defaults whatever the first two arguments are.
    ''' </summary>
    Public Sub New(ByVal ACTObject As Object, ByVal nullObject2 As Object, ByVal EntityName As String, ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityBindingSource As System.Windows.Forms.BindingSource, ByVal GridEXEntity As Janus.Windows.GridEX.GridEX, ByVal PreferencesGridEx As Preferences_View)
        Me.EntityName = EntityName
        Me.EntityManager = EntityManager
        Me.EntityBindingSource = EntityBindingSource
        Me.GridEXEntity = GridEXEntity
        Me.PreferencesGridEx = PreferencesGridEx
    End Sub
End Class
''' <summary>
''' Carries the selected list and has no Cancel field.
''' </summary>
Public Class CustomEntityItemSelectedEventArgs : Inherits EventArgs
    Public EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
    Public Sub New(ByVal cEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
        Me.EntityList = cEntityList
    End Sub
End Class
#End Region
