' Carries one bundle of import state between callers with no logic of its own: two DataSets for
' imported rows and mappings, two field lists, two selected indexes and a key flag, each exposed
' through a plain get/set property.
Imports System
Imports System.Data
Imports System.Collections
Imports System.Windows.Forms

Public Class BackgroundArgs

    ''' <summary>
    ''' Both DataSets start as empty instances, so reading ImportedData or Mappings before any
    ''' assignment yields an empty set rather than Nothing.
    ''' </summary>
    Private _dsImportedData As New DataSet
    Public Property ImportedData() As DataSet
        Get
            Return _dsImportedData
        End Get
        Set(ByVal Value As DataSet)
            _dsImportedData = Value
        End Set
    End Property

    Private _dsMappings As New DataSet
    Public Property Mappings() As DataSet
        Get
            Return _dsMappings
        End Get
        Set(ByVal Value As DataSet)
            _dsMappings = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the DataSets, both field lists stay Nothing until a caller assigns them, so readers
    ''' must check before iterating.
    ''' </summary>
    Private _EntityFields As ArrayList
    Public Property EntityFields() As ArrayList
        Get
            Return _EntityFields
        End Get
        Set(ByVal Value As ArrayList)
            _EntityFields = Value
        End Set
    End Property

    Private _SubEntityFields As ArrayList
    Public Property SubEntityFields() As ArrayList
        Get
            Return _SubEntityFields
        End Get
        Set(ByVal Value As ArrayList)
            _SubEntityFields = Value
        End Set
    End Property

    ''' <summary>
    ''' Both indexes default to 0 and nothing here checks them against any list's range.
    ''' </summary>
    Private _IntSelectedChildIndex As Integer
    Public Property SelectedChildIndex() As Integer
        Get
            Return _IntSelectedChildIndex
        End Get
        Set(ByVal Value As Integer)
            _IntSelectedChildIndex = Value
        End Set
    End Property


    Private _IntSelectedParentIndex As Integer
    Public Property SelectedParentIndex() As Integer
        Get
            Return _IntSelectedParentIndex
        End Get
        Set(ByVal Value As Integer)
            _IntSelectedParentIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False until set.
    ''' </summary>
    Private _BlnCustomTableKey As Boolean
    Public Property CustomTableKey() As Boolean
        Get
            Return _BlnCustomTableKey
        End Get
        Set(ByVal Value As Boolean)
            _BlnCustomTableKey = Value
        End Set
    End Property

End Class
