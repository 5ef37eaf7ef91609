''' <summary>
''' Builds a tree of association nodes, each holding a parent contact's GUID and type and, for child
''' nodes, its own GUID and type. Any constructor given a non-Nothing Parent adds the new node to
''' that parent's child list, so a tree grows by constructing children from an existing node. The
''' contact-based constructor records only a contact's ID and type. Apart from the child list, state
''' is set only at construction and exposed read-only.
''' </summary>
Public Class Association
    Private _parentContact As Association
    Private _childContacts As New ArrayList
    Private _ChildContactList As Act.Framework.Contacts.ContactList
    Private _GuidParent As System.Guid
    Private _Guid As System.Guid
    Private _DisplayName As String
    Private _TypeParent As String = String.Empty
    Private _Type As String = String.Empty


    Public Sub New()

    End Sub
    ''' <summary>
    ''' ParentContact must not be Nothing, since its ID is read; Guid stays empty, Type empty and
    ''' DisplayName Nothing.
    ''' </summary>
    Public Sub New(ByVal Parent As Association, ByVal ParentContact As Act.Framework.Contacts.Contact, ByVal ParentType As String)
        _parentContact = Parent
        If (_parentContact IsNot Nothing) Then
            Parent._childContacts.Add(Me)
        End If
        _GuidParent = ParentContact.ID
        _TypeParent = ParentType
    End Sub
    ''' <summary>
    ''' A child of Parent for the contact whose ID is ChildGuid, the text of one section of the associations
    ''' field (no folder holds this overload; PopulateAssociations calls it).
    ''' </summary>
    Public Sub New(ByVal Parent As Association, ByVal ChildGuid As String)
        ' Parent must not be Nothing, as its properties are read before delegating; a malformed
        ' ChildGuid makes System.Guid throw.
        Me.New(Parent, Parent.GuidParent, Parent.TypeParent, New System.Guid(ChildGuid), "Child")
    End Sub
    Public Sub New(ByVal Parent As Association, ByVal ParentGuid As System.Guid, ByVal ParentType As String, ByVal Guid As System.Guid, ByVal Type As String)
        _parentContact = Parent
        If (_parentContact IsNot Nothing) Then
            Parent._childContacts.Add(Me)
        End If
        _GuidParent = ParentGuid
        _TypeParent = ParentType
        ' ParentType "Company" with Type "Child" gives "Company:Child".
        _DisplayName = ParentType & ":" & Type
        _Guid = Guid
        _Type = Type
    End Sub
    Public ReadOnly Property ParentContact() As Association
        Get
            Return _parentContact
        End Get
    End Property
    Public ReadOnly Property ChildContacts() As System.Collections.IList
        Get
            ' Returns the live list, not a copy, so changes through it alter this node's children.
            Return _childContacts
        End Get
    End Property
    Public ReadOnly Property ChildCount() As Integer
        Get
            Return _childContacts.Count
        End Get
    End Property
    Public ReadOnly Property DisplayName() As String
        Get
            Return _DisplayName
        End Get
    End Property
    Public ReadOnly Property Guid() As System.Guid
        Get
            Return _Guid
        End Get
    End Property
    Public ReadOnly Property Type() As String
        Get
            Return _Type
        End Get
    End Property
    Public ReadOnly Property GuidParent() As System.Guid
        Get
            Return _GuidParent
        End Get
    End Property
    Public ReadOnly Property TypeParent() As String
        Get
            Return _TypeParent
        End Get
    End Property

End Class
