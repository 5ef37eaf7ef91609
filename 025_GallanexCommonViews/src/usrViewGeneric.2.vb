' Partial part of a Windows Forms user control that keeps the view's state for activities, notes
' and history, each as a list plus its sort criteria. It also finds the available-views row for
' the entity currently being managed. That row comes from a modules dataset, which is loaded on
' first use and then cached. Two split-screen flags are shared by every instance of the control,
' and instance properties read and write them.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Toolkit
Imports Microsoft.Win32.taskScheduler
Imports Gallanex.Common.Utilities
Imports Janus.Data
Imports Janus.Windows.Ribbon
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.Menus
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Views.DevExpress
Imports System.Windows.Forms


Imports System.Collections.Generic
Imports Janus.Windows.GridEX
Imports Act.Emf.Contacts
Imports Act.Shared.Logging
Imports Gallanex.Common.Data.ViewData
Imports Gallanex.Common.Interfaces
Imports Gallanex.Common.Services
Imports Gallanex.Common.Services.Common
Imports Gallanex.Common.Interfaces.Services.Common
Imports Gallanex.Common.Interfaces.Services
Imports Gallanex.Interfaces
Imports Gallanex.Common.Utilities.Contact.ContactHelper

''' <summary>
''' Base Form for Showing Information Window
''' </summary>
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Variables"

    ''' <summary>
    ''' Shared, so there is one value for all instances: setting it through
    ''' SetSplitScreenModeContact on any view changes what every other view reads.
    ''' </summary>
    Friend Shared SplitScreenModeContact As Boolean = False
    Friend Shared SplitScreenModeOpportunity As Boolean = False

#End Region

#Region "Form Events"

#Region "Toolbar"


#Region "Open"

#End Region

#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' The modules table is loaded on first access and reused afterwards; if loading returns
    ''' Nothing, the next access tries again and this property returns Nothing meanwhile.
    ''' </summary>
    Public ReadOnly Property AvailViewsRow As ModuleOptions.AvailViewsRow
        Get
            If _AvailViewsDataTable Is Nothing Then
                _AvailViewsDataTable = Preferences.LoadModulesDataSet(HostFramework)
            End If

            If _AvailViewsDataTable IsNot Nothing Then

                ' For an entity named Contact the key becomes "Gallanex.UI.iCustomView_Contact";
                ' Rows.Find matches it against the table's primary key and returns Nothing when no
                ' row has that key, so callers must handle Nothing.
                Dim KeyToFind As String = "Gallanex.UI.iCustomView_" & EntityManager.ManagedEntity.Name
                Return CType(_AvailViewsDataTable.Rows.Find(KeyToFind), ModuleOptions.AvailViewsRow)


            Else
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' Current Activity List 
    ''' </summary>
    Property CurrentActivityList() As ActivityList
        Get
            Return _CurrentActivityList
        End Get
        Set(ByVal value As ActivityList)
            _CurrentActivityList = value
        End Set
    End Property

    ''' <summary>
    ''' Current Activity sorting for the list box 
    ''' </summary>
    Property CurrentActivitySort() As SortCriteria()
        Get
            Return _CurrentActivitySort
        End Get
        Set(ByVal value As SortCriteria())
            _CurrentActivitySort = value
        End Set
    End Property

    ''' <summary>
    ''' Stores and returns the caller's list reference as is, so later changes to the list by anyone
    ''' holding it are seen through this property.
    ''' </summary>
    Property CurrentNoteListArray() As ArrayList
        Get
            Return _CurrentNoteListArray
        End Get
        Set(value As ArrayList)
            _CurrentNoteListArray = value
        End Set
    End Property

    Property CurrentHistoryListArray() As ArrayList
        Get
            Return _CurrentHistoryListArray
        End Get
        Set(value As ArrayList)
            _CurrentHistoryListArray = value
        End Set
    End Property

    Property CurrentHistorySort() As SortCriteria()
        Get
            Return _CurrentHistorySort
        End Get
        Set(ByVal value As SortCriteria())
            _CurrentHistorySort = value
        End Set
    End Property

    Property CurrentNoteSort() As SortCriteria()
        Get
            Return _CurrentNoteSort
        End Get
        Set(ByVal value As SortCriteria())
            _CurrentNoteSort = value
        End Set
    End Property
    ''' <summary>
    ''' Despite the Set prefix, this is a read/write property over the shared field, so its value is
    ''' common to all instances.
    ''' </summary>
    Property SetSplitScreenModeContact() As Boolean
        Get
            Return SplitScreenModeContact
        End Get
        Set(ByVal value As Boolean)
            SplitScreenModeContact = value
        End Set
    End Property
    Property SetSplitScreenModeOpportunity() As Boolean
        Get
            Return SplitScreenModeOpportunity
        End Get
        Set(ByVal value As Boolean)
            SplitScreenModeOpportunity = value
        End Set
    End Property
    ''' <summary>
    ''' Always returns False, so anything that checks it never takes a toolbar-mode path.
    ''' </summary>
    Public ReadOnly Property ACTToolbarMode As Boolean
        Get
            Return False
        End Get
    End Property
#End Region

End Class
