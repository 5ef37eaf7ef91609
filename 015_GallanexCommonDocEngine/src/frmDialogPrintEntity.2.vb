' Exposes the print dialog's state to other code. Read-only properties read the current checkbox,
' combo box and contact checklist controls each time they are called. Read-write properties keep
' the entity managers, the data row, the current Act records and the attached record lists in
' private backing fields, with no validation or change notification. EntityName is the one derived
' value: it comes from the managed custom entity if a manager is set, and otherwise from the host
' table.
#Region " Options "
Option Strict On
Option Explicit On
#End Region

#Region " Imports "
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports System
Imports System.Data
Imports System.ComponentModel
Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.FrameworkExtenders
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Microsoft.Office.Interop
Imports TXTextControl
Imports Gallanex.Common.Classes.ACTData
Imports System.Windows.Forms
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports DevExpress.XtraEditors

#End Region

Partial Public Class frmDialogPrintEntity
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Properties "

    ''' <summary>
    ''' Reads the checkbox live on every call, so the result follows whatever the user has ticked at
    ''' that moment, not a value captured when the dialog closed.
    ''' </summary>
    Public ReadOnly Property UseSettingForAllRows() As Boolean
        Get
            Return chkUseSettingForAllRows.Checked
        End Get
    End Property

    Public ReadOnly Property ActionAfter() As String
        Get
            ' If cboDocumentAction has no SelectedItem, calling ToString on Nothing raises a
            ' NullReferenceException. Read this only once an after-action has been chosen. The
            ' value is the item's ToString text.
            Return cboDocumentAction.SelectedItem.ToString
        End Get
    End Property

    ''' <summary>
    ''' Under VB rules, CStr on the CheckState enum gives its numeric text, not its name: Unchecked
    ''' gives "0", Checked gives "1" and Indeterminate gives "2". Comparisons against this value
    ''' must use those digits.
    ''' </summary>
    Public ReadOnly Property NeedToAttach() As String
        Get
            Return CStr(chkAttach.CheckState)
        End Get
    End Property

    Public ReadOnly Property ActionBefore() As String
        Get
            ' Same rule as ActionAfter: cboDocumentType must have a selected item, or ToString on
            ' Nothing throws.
            Return cboDocumentType.SelectedItem.ToString
        End Get
    End Property

    ''' <summary>
    ''' Returns the list box's own checked-item collection, which follows later check changes, so
    ''' copy it if a fixed snapshot is needed.
    ''' </summary>
    Public ReadOnly Property CheckedItems() As CheckedListBox.CheckedItemCollection
        Get
            Return ListBoxContacts.CheckedItems
        End Get
    End Property

    ''' <summary>
    ''' Plain storage with no null check; any row, including Nothing, is accepted.
    ''' </summary>
    Public Property EntityDataRow() As DataRow
        Get
            Return _EntityDataRow
        End Get
        Set(ByVal Value As DataRow)
            _EntityDataRow = Value
        End Set
    End Property

    ' Enttiy
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManager = Value
        End Set
    End Property

    ''' <summary>
    ''' EntityManager takes priority over HostTableName. For example, with no manager and
    ''' HostTableName set to Contacts, this returns "CONTACT". With a manager set, the host table is
    ''' ignored entirely.
    ''' </summary>
    Public ReadOnly Property EntityName() As String
        Get
            If Me.EntityManager Is Nothing Then
                Select Case Me.HostTableName
                    Case ACTTableName.Activities : Return "ACTIVITY"
                    Case ACTTableName.Companies : Return "COMPANY"
                    Case ACTTableName.Contacts : Return "CONTACT"
                    Case ACTTableName.CustomEntities : Return "CUSTOM"
                    Case ACTTableName.Groups : Return "GROUP"
                    Case ACTTableName.History : Return "HISTORY"
                    Case ACTTableName.Notes : Return "NOTE"
                    Case ACTTableName.Opportunities : Return "OPPORTUNITY"
                    ' Any table not listed falls back to the ToString text of HostTableName, so
                    ' callers may receive names outside the fixed upper-case set above.
                    Case Else : Return Me.HostTableName.ToString
                End Select
            Else
                ' The custom entity's own name is returned as stored, without the upper-casing
                ' applied to the built-in table names.
                Return Me.EntityManager.ManagedEntity.Name
            End If
        End Get
    End Property

    ''' <summary>
    ''' Kept separately from EntityManager; EntityName never consults the parent or child managers.
    ''' </summary>
    Public Property EntityParentManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityParentManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityParentManager = Value
        End Set
    End Property

    ''' <summary>
    ''' Pairs with EntityListChild; the two are set independently, and nothing here checks that they
    ''' belong together.
    ''' </summary>
    Public Property EntityListChildManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityListChildManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityListChildManager = Value
        End Set
    End Property

    Public Property EntityParent() As CustomSubEntityGallanex
        Get
            Return Me._EntityParent
        End Get
        Set(ByVal Value As CustomSubEntityGallanex)
            Me._EntityParent = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the single entity record, distinct from EntityParent and from the EntityListChild
    ''' collection.
    ''' </summary>
    Public Property Entity() As CustomSubEntityGallanex
        Get
            Return Me._Entity
        End Get
        Set(ByVal Value As CustomSubEntityGallanex)
            Me._Entity = Value
        End Set
    End Property
    Public Property EntityListChild() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityListChild
        End Get
        Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
            Me._EntityListChild = Value
        End Set
    End Property
    ''' <summary>
    ''' Both branches of the getter return the backing field, so an unset activity reads back as
    ''' Nothing. The other Current and Attached properties follow the same pattern.
    ''' </summary>
    Public Property CurrentActivity() As Activity
        Get
            If Not Me._CurrentActivity Is Nothing Then
                Return Me._CurrentActivity
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Activity)
            Me._CurrentActivity = Value
        End Set
    End Property
    Public Property CurrentOpportunity() As Opportunity
        Get
            If Not Me._CurrentOpportunity Is Nothing Then
                Return Me._CurrentOpportunity
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Opportunity)
            Me._CurrentOpportunity = Value
        End Set
    End Property
    ''' <summary>
    ''' Can be Nothing when no contact has been assigned, so check before using it.
    ''' </summary>
    Public Property CurrentContact() As Contact
        Get
            If Not Me._CurrentContact Is Nothing Then
                Return Me._CurrentContact
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Contact)
            Me._CurrentContact = Value
        End Set
    End Property
    Public Property CurrentCompany() As Company
        Get
            If Not Me._CurrentCompany Is Nothing Then
                Return Me._CurrentCompany
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Company)
            Me._CurrentCompany = Value
        End Set
    End Property
    Public Property CurrentGroup() As Group
        Get
            If Not Me._CurrentGroup Is Nothing Then
                Return Me._CurrentGroup
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Group)
            Me._CurrentGroup = Value
        End Set
    End Property

    ''' <summary>
    ''' The attached lists are only stored here; no property in this class reads from or fills them,
    ''' so any caller must handle Nothing.
    ''' </summary>
    Public Property AttachedContactList() As ContactList
        Get
            If Not Me._AttachedContactList Is Nothing Then
                Return Me._AttachedContactList
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ContactList)
            Me._AttachedContactList = Value
        End Set
    End Property
    Public Property AttachedCompanyList() As CompanyList
        Get
            If Not Me._AttachedCompanyList Is Nothing Then
                Return Me._AttachedCompanyList
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As CompanyList)
            Me._AttachedCompanyList = Value
        End Set
    End Property
    Public Property AttachedGroupList() As GroupList
        Get
            If Not Me._AttachedGroupList Is Nothing Then
                Return Me._AttachedGroupList
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As GroupList)
            Me._AttachedGroupList = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter replaces the reference without copying the list, so later changes made through
    ''' the caller's reference are seen here too.
    ''' </summary>
    Public Property AttachedOpportunityList() As OpportunityList
        Get
            If Not Me._AttachedOpportunityList Is Nothing Then
                Return Me._AttachedOpportunityList
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As OpportunityList)
            Me._AttachedOpportunityList = Value
        End Set
    End Property

#End Region

End Class
