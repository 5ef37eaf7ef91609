Option Compare Binary
Option Explicit On
Option Strict On
Imports Act.Framework.CustomEntities
''' <summary>
''' Passes an item or contact with its grid context. No constructor sets Company, Group or
''' Opportunity, so they stay Nothing unless assigned afterwards.
''' </summary>
Public Class CustomEntityItemEventArgs
    Inherits System.EventArgs

    Public EntityItem As CustomSubEntityGallanex = Nothing
    Public Contact As Act.Framework.Contacts.Contact = Nothing
    Public Company As Act.Framework.Companies.Company = Nothing
    Public Group As Act.Framework.Groups.Group = Nothing
    Public Opportunity As Act.Framework.Opportunities.Opportunity = Nothing
    Public ParentEntityItem As CustomSubEntityGallanex = Nothing
    Public EntityName As String = String.Empty
    Public EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Public EntityBindingSource As BindingSource
    Public GridEXEntity As Janus.Windows.GridEX.GridEX
    Public PreferencesGridEx As Preferences_View
    Public Cancel As Boolean = False
    ''' <summary>
    ''' Chosen when the first argument is typed as CustomSubEntityGallanex. Contact stays
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal SubEntityItem As CustomSubEntityGallanex, ByVal ParentEntityItem As CustomSubEntityGallanex, ByVal EntityName As String, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityBindingSource As BindingSource, ByVal GridEXEntity As Janus.Windows.GridEX.GridEX, PreferencesGridEx As Preferences_View)
        Me.EntityItem = SubEntityItem
        Me.EntityName = EntityName
        Me.EntityManager = EntityManager
        Me.EntityBindingSource = EntityBindingSource
        Me.GridEXEntity = GridEXEntity
        Me.PreferencesGridEx = PreferencesGridEx
        Me.ParentEntityItem = ParentEntityItem
    End Sub
    ''' <summary>
    ''' Chosen when the first argument is typed as Object or Contact. A Contact fills Contact
    ''' and a CustomSubEntityGallanex fills EntityItem. Any other value, Nothing included, leaves
    ''' both as Nothing, because TypeOf Nothing Is tests False.
    ''' </summary>
    Public Sub New(ByVal ACTObject As Object, ByVal ParentEntityItem As CustomSubEntityGallanex, ByVal EntityName As String, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityBindingSource As BindingSource, ByVal GridEXEntity As Janus.Windows.GridEX.GridEX, PreferencesGridEx As Preferences_View)
        If TypeOf ACTObject Is Act.Framework.Contacts.Contact Then
            Me.Contact = DirectCast(ACTObject, Act.Framework.Contacts.Contact)
        ElseIf TypeOf ACTObject Is CustomSubEntityGallanex Then
            Me.EntityItem = DirectCast(ACTObject, CustomSubEntityGallanex)
        Else

        End If
        Me.EntityName = EntityName
        Me.EntityManager = EntityManager
        Me.EntityBindingSource = EntityBindingSource
        Me.GridEXEntity = GridEXEntity
        Me.PreferencesGridEx = PreferencesGridEx
        Me.ParentEntityItem = ParentEntityItem
    End Sub
    ''' <summary>
    ''' Chosen only when the second argument's compile-time type is not CustomSubEntityGallanex;
    ''' a literal Nothing binds to the overloads above. Only the name, manager, binding source,
    ''' grid and preferences are set.
    ''' </summary>
    Public Sub New(ByVal ACTObject As Object, ByVal nullObject2 As Object, ByVal EntityName As String, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityBindingSource As BindingSource, ByVal GridEXEntity As Janus.Windows.GridEX.GridEX, PreferencesGridEx As Preferences_View)
        Me.EntityName = EntityName
        Me.EntityManager = EntityManager
        Me.EntityBindingSource = EntityBindingSource
        Me.GridEXEntity = GridEXEntity
        Me.PreferencesGridEx = PreferencesGridEx
    End Sub
End Class
