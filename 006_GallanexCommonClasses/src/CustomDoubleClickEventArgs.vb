' Passes a double-clicked custom sub-entity item to handlers along with its parent, entity name,
' manager, binding source, Janus grid and view preferences. It also carries the contact, company,
' group and opportunity in context, and handlers can set Cancel to True.
Option Compare Binary
Option Explicit On
Option Strict On
Imports Act.Framework.CustomEntities
Public Class CustomDoubleClickEventArgs
    Inherits System.EventArgs
    Public EntityItem As CustomSubEntityGallanex = Nothing
    ''' <summary>
    ''' ParentEntityItem is typed Object here, whereas CustomEntityItemEventArgs uses
    ''' CustomSubEntityGallanex.
    ''' </summary>
    Public ParentEntityItem As Object = Nothing
    Public EntityName As String = String.Empty
    Public EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Public EntityBindingSource As BindingSource
    Public GridEXEntity As Janus.Windows.GridEX.GridEX
    Public PreferencesGridEx As Preferences_View
    Public Cancel As Boolean = False
    Public Contact As Act.Framework.Contacts.Contact
    Public Company As Act.Framework.Companies.Company
    Public Group As Act.Framework.Groups.Group
    Public Opportunity As Act.Framework.Opportunities.Opportunity
    ''' <summary>
    ''' Stores all eleven arguments as given, with SubEntityItem going into EntityItem; no argument
    ''' is checked, so Nothing stays Nothing, and Cancel stays False.
    ''' </summary>
    Public Sub New(ByVal SubEntityItem As CustomSubEntityGallanex, ByVal ParentEntityItem As Object, ByVal EntityName As String, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityBindingSource As BindingSource, ByVal GridEXEntity As Janus.Windows.GridEX.GridEX, ByVal PreferencesGridEx As Preferences_View, ByVal Contact As Act.Framework.Contacts.Contact, ByVal Company As Act.Framework.Companies.Company, ByVal Group As Act.Framework.Groups.Group, ByVal Opportunity As Act.Framework.Opportunities.Opportunity)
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
