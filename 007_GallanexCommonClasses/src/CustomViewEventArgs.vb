' Event data classes that hand context to event handlers through public fields, which each
' constructor copies from its arguments without validation. Every class except
' CustomEntityItemSelectedEventArgs carries a Cancel field that starts False for handlers to set.
' CustomDoubleClickEventArgs and CustomEntityItemEventArgs carry the same entity, binding and grid
' context. Only the double-click version adds the contact, company, group and opportunity records.
Imports System.Drawing.Printing
Imports System.ComponentModel

''' <summary>
''' Pairs a view URN with the entity name it belongs to.
''' </summary>
Public Class CustomViewEventArgs
    Inherits EventArgs
    Public ViewURN As String = String.Empty
    Public EntityName As String = String.Empty
    Public Cancel As Boolean = False
    Public Sub New(ByVal sViewURN As String, ByVal sEntityName As String)
        MyBase.New()
        Me.ViewURN = sViewURN
        Me.EntityName = sEntityName
    End Sub
End Class

''' <summary>
''' Carries nothing but the Cancel flag, for events that need no other data.
''' </summary>
Public Class CustomEventArgs
    Inherits EventArgs
    Public Cancel As Boolean = False
    Public Sub New()
        MyBase.New()
    End Sub
End Class
Public Class CustomFieldEventArgs
    Inherits EventArgs
    Public EntityName As String = String.Empty
    Public ColumnName As String = String.Empty
    Public DisplayName As String = String.Empty
    Public Name As String = String.Empty
    Public TableName As String = String.Empty
    Public Tag As Object = Nothing
    Public Cancel As Boolean = False
    ''' <summary>
    ''' Leaves every name field as String.Empty; only the six-argument overload fills them.
    ''' </summary>
    Public Sub New(ByVal Tag As Object)
        MyBase.New()
        Me.Tag = Tag
    End Sub
    Public Sub New(ByVal Tag As Object, ByVal EntityName As String, ByVal ColumnName As String, ByVal DisplayName As String, ByVal Name As String, ByVal TableName As String)
        MyBase.New()
        Me.Tag = Tag
        Me.EntityName = EntityName
        Me.ColumnName = ColumnName
        Me.DisplayName = DisplayName
        Me.Name = Name
        Me.TableName = TableName
    End Sub
End Class

''' <summary>
''' Context for a double-click on an entity item. ParentEntityItem is typed Object here but
''' CustomSubEntityGallanex in CustomEntityItemEventArgs. Every argument is stored as passed without
''' checks, so any of them may be Nothing.
''' </summary>
Public Class CustomDoubleClickEventArgs
    Inherits EventArgs
    Public EntityItem As CustomSubEntityGallanex = Nothing
    Public ParentEntityItem As Object = Nothing
    Public EntityName As String = String.Empty
    Public EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Public EntityBindingSource As BindingSource
    Public GridEXEntity As Janus.Windows.GridEX.GridEX
    Public PreferencesGridEx As Preferences_View
    Public Cancel As Boolean = False
    ''' <summary>
    ''' These four host records have no counterpart in CustomEntityItemEventArgs and are filled only
    ''' by the constructor below.
    ''' </summary>
    Public Contact As Act.Framework.Contacts.Contact
    Public Company As Act.Framework.Companies.Company
    Public Group As Act.Framework.Groups.Group
    Public Opportunity As Act.Framework.Opportunities.Opportunity
    ''' <summary>
    ''' The first parameter, SubEntityItem, is stored in EntityItem. The last four parameters omit
    ''' ByVal, but VB passes them by value by default.
    ''' </summary>
    Public Sub New(ByVal SubEntityItem As CustomSubEntityGallanex, ByVal ParentEntityItem As Object, ByVal EntityName As String, ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                ByVal EntityBindingSource As BindingSource, ByVal GridEXEntity As Janus.Windows.GridEX.GridEX, ByVal PreferencesGridEx As Preferences_View, _
                    ByVal Contact As Act.Framework.Contacts.Contact, Company As Act.Framework.Companies.Company, Group As Act.Framework.Groups.Group, _
                        Opportunity As Act.Framework.Opportunities.Opportunity)
        MyBase.New()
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
''' Same entity, binding and grid context as the double-click arguments, but with a typed
''' ParentEntityItem and no host records.
''' </summary>
Public Class CustomEntityItemEventArgs
    Inherits EventArgs
    Public EntityItem As CustomSubEntityGallanex = Nothing
    Public ParentEntityItem As CustomSubEntityGallanex = Nothing
    Public EntityName As String = String.Empty
    Public EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Public EntityBindingSource As BindingSource
    Public GridEXEntity As Janus.Windows.GridEX.GridEX
    Public PreferencesGridEx As Preferences_View
    Public Cancel As Boolean = False
    Public Sub New(ByVal SubEntityItem As CustomSubEntityGallanex, ByVal ParentEntityItem As CustomSubEntityGallanex, ByVal EntityName As String, ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                ByVal EntityBindingSource As BindingSource, ByVal GridEXEntity As Janus.Windows.GridEX.GridEX, ByVal PreferencesGridEx As Preferences_View)
        MyBase.New()
        Me.EntityItem = SubEntityItem
        Me.EntityName = EntityName
        Me.EntityManager = EntityManager
        Me.EntityBindingSource = EntityBindingSource
        Me.GridEXEntity = GridEXEntity
        Me.PreferencesGridEx = PreferencesGridEx
        Me.ParentEntityItem = ParentEntityItem
    End Sub
End Class
Public Class CustomEntityItemSelectedEventArgs
    Inherits EventArgs
    ''' <summary>
    ''' Has no Cancel field, so handlers can only read the list.
    ''' </summary>
    Public EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
    Public Sub New(ByVal cEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
        MyBase.New()
        EntityList = cEntityList
    End Sub
End Class
Public Class CreateNoteEventArgs
    Inherits EventArgs
    Public OpenNote As Boolean = True
    Public NoteText As String = Nothing
    Public FooterText As String = Nothing
    ''' <summary>
    ''' An Integer initialised to Nothing holds 0, so this and the position and size fields start at
    ''' 0 unless the full constructor sets them.
    ''' </summary>
    Public Secondstillfade As Integer = Nothing
    Public Top As Integer = Nothing
    Public Left As Integer = Nothing
    Public Width As Integer = Nothing
    Public Height As Integer = Nothing
    ''' <summary>
    ''' Nothing for a Color structure is Color.Empty, not a visible colour, until the full
    ''' constructor assigns one.
    ''' </summary>
    Public BackColor As Color = Nothing
    Public BackColorGradient As Color = Nothing
    Public Cancel As Boolean = False
    Public Sub New()
        MyBase.New()
        ' Empty constructor
        OpenNote = True
    End Sub
    Public Sub New(ByVal NoteText As String)
        MyBase.New()
        ' Repeats the field initializer; only NoteText differs from the parameterless constructor.
        OpenNote = True
        Me.NoteText = NoteText
    End Sub
    Public Sub New(ByVal OpenNote As Boolean, ByVal NoteText As String)
        MyBase.New()
        ' The only short overload that lets a caller turn OpenNote off.
        Me.OpenNote = OpenNote
        Me.NoteText = NoteText
    End Sub
    Public Sub New(ByVal OpenNote As Boolean, ByVal NoteText As String, ByVal FooterText As String, ByVal Secondstillfade As Integer, ByVal Top As Integer, ByVal Left As Integer, ByVal Width As Integer, ByVal Height As Integer, _
                    ByVal BackColor As Color, ByVal BackColorGradient As Color)
        MyBase.New()
        ' Sets every field except Cancel, which stays False.
        Me.OpenNote = OpenNote
        Me.NoteText = NoteText
        Me.FooterText = FooterText
        Me.Secondstillfade = Secondstillfade
        Me.Top = Top
        Me.Left = Left
        Me.Width = Width
        Me.Height = Height
        Me.BackColor = BackColor
        Me.BackColorGradient = BackColorGradient
    End Sub
End Class
