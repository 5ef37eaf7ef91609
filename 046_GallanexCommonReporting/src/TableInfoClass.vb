' Holds one table's data-source settings and converts them to and from a single string.
' getTableInfoString joins seventeen values with delimiterProperty in a fixed order, and the
' one-argument constructor splits such a string and assigns the values back by position, so the
' two must list the fields in the same order. The five-argument constructor sets only the
' connection, query, table and filter-editor values, leaving string fields Nothing,
' RelationParentFilter 0 and ColumnsFilterDropDowns False. The attributes on each property decide
' what a property grid shows and how it groups it.
Imports System.ComponentModel

Public Class TableInfoClass

#Region " Delimters "
    ''' <summary>
    ''' Shared and writable, so a change affects every instance. Strings written with the old
    ''' delimiter then no longer split correctly. Parsing uses CChar, which keeps only the first
    ''' character, so a two-character delimiter would be written in full but split on its first
    ''' character alone.
    ''' </summary>
    Public Shared delimiterValue As String = "-"
    Public Shared delimiterProperty As String = "&"
    Public Shared delimiterTable As String = "~"

#End Region

#Region " Property Type Enumuration "
    ''' <summary>
    ''' Each member's numeric value equals that field's position in the serialized string, from
    ''' ConnectionString at 0 to AliasName at 16. UserDefinedSQLSelect sits at QueryString's
    ''' position and RelationDisplayAllParents at RelationParentFilter's.
    ''' </summary>
    Public Enum PropertyType
        ConnectionString
        ConnectionType
        UserDefinedSQLSelect
        TableName
        TableNameParent
        DataMember
        RelationColumn
        RelationColumnParent
        RelationConstraints
        RelationDisplayAllParents
        Columns
        ColumnsGrouped
        ColumnsSorted
        ColumnsFilterDropDowns
        FilterString
        FilterEditor
        AliasName
    End Enum
#End Region


#Region " TableInfoString  "
    ''' <summary>
    ''' Not part of the serialized string, so a round trip through getTableInfoString and the string
    ''' constructor returns it to 0.
    ''' </summary>
    Private _TableOrder As Integer = 0
    Private _ConnectionString As String
    Private _ConnectionType As String
    Private _QueryString As String
    Private _TableName As String
    Private _TableNameParent As String
    Private _Datamember As String
    Private _RelationColumn As String
    Private _RelationColumnParent As String
    Private _RelationConstraints As String
    ''' <summary>
    ''' Written as its decimal text at position 9 and read back with CInt, so that field must never
    ''' be empty.
    ''' </summary>
    Private _RelationParentFilter As Integer
    Private _Columns As String
    Private _ColumnsGrouped As String
    Private _ColumnsSorted As String
    ''' <summary>
    ''' Written as "True" or "False" at position 13 and read back with CBool.
    ''' </summary>
    Private _ColumnsFilterDropDowns As Boolean
    Private _FilterString As String
    Private _FilterEditor As String
    Private _AliasName As String

#End Region

#Region " Properties "

    ''' <summary>
    ''' Hidden from the property grid because it is derived from the other properties rather than
    ''' stored.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property getTableInfoString() As String
        Get
            ' VB's & operator treats a Nothing string as empty. A fresh object from the
            ' five-argument constructor with empty inputs therefore gives
            ' "&&&&&&&&&0&&&&False&&&": sixteen delimiters, with 0 and False filling positions 9
            ' and 13. No value may contain delimiterProperty, because an extra delimiter shifts
            ' every later field by one when parsed.
            Dim _TableInfoString As String
            _TableInfoString = _
            Me.ConnectionString & delimiterProperty & _
            Me.ConnectionType & delimiterProperty & _
            Me.QueryString & delimiterProperty & _
            Me.TableName & delimiterProperty & _
            Me.TableNameParent & delimiterProperty & _
            Me.Datamember & delimiterProperty & _
            Me.RelationColumn & delimiterProperty & _
            Me.RelationColumnParent & delimiterProperty & _
            Me.RelationConstraints & delimiterProperty & _
            Me.RelationParentFilter.ToString.ToUpper & delimiterProperty & _
            Me.Columns & delimiterProperty & _
            Me.ColumnsGrouped & delimiterProperty & _
            Me.ColumnsSorted & delimiterProperty & _
            Me.ColumnsFilterDropDowns.ToString & delimiterProperty & _
            Me.FilterString & delimiterProperty & _
            Me.FilterEditor & delimiterProperty & _
            Me.AliasName

            Return _TableInfoString
        End Get
    End Property

    <Description("Sets the order of the table. Over written int he layout designer 'Sort Order' panel")> _
    <Browsable(True)> _
    <Category("Data Source")> _
    Public Property TableOrder() As Integer
        Get
            Return _TableOrder
        End Get
        Set(ByVal Value As Integer)
            _TableOrder = Value
        End Set
    End Property


    <Description("Connection String to use to access this datasource. The default is ACTLOGON")> _
    <Browsable(True)> _
    <Category("Data Source")> _
    Public Property ConnectionString() As String
        Get
            Return _ConnectionString
        End Get
        Set(ByVal Value As String)
            _ConnectionString = Value
        End Set
    End Property

    <Description("Connection type to use to access this datasource")> _
    <Browsable(True)> _
    <Category("Data Source")> _
    Public Property ConnectionType() As String
        Get
            Return _ConnectionType
        End Get
        Set(ByVal Value As String)
            _ConnectionType = Value
        End Set
    End Property

    <Description("Query string to use.")> _
    <Browsable(True)> _
    <Category("Data Source")> _
    Public Property QueryString() As String
        Get
            Return _QueryString
        End Get
        Set(ByVal Value As String)
            _QueryString = Value
        End Set
    End Property

    <Description("Table name in the datasource.")> _
    <Browsable(True)> _
    <Category("Data Source")> _
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal Value As String)
            _TableName = Value
        End Set
    End Property

    <Description("The parent table name is this table is to be included in a dataset.")> _
    <Browsable(True)> _
    <Category("Data Source")> _
    Public Property TableNameParent() As String
        Get
            Return _TableNameParent
        End Get
        Set(ByVal Value As String)
            _TableNameParent = Value
        End Set
    End Property

    <Description("The datamember.")> _
    <Browsable(True)> _
    <Category("Data Source")> _
    Public Property Datamember() As String
        Get
            Return _Datamember
        End Get
        Set(ByVal Value As String)
            _Datamember = Value
        End Set
    End Property

    <Description("The Relation Column from this table to relate up to the parent table ")> _
     <Browsable(True)> _
     <Category("Data Source")> _
    Public Property RelationColumn() As String
        Get
            Return _RelationColumn
        End Get
        Set(ByVal Value As String)
            _RelationColumn = Value
        End Set
    End Property

    <Description("The Relation Column in the parent table.")> _
    <Browsable(True)> _
    <Category("Data Source")> _
    Public Property RelationColumnParent() As String
        Get
            Return _RelationColumnParent
        End Get
        Set(ByVal Value As String)
            _RelationColumnParent = Value
        End Set
    End Property

    <Description("Impose Relation Constraints. ")> _
     <Browsable(True)> _
     <Category("Data Source")> _
    Public Property RelationConstraints() As String
        Get
            Return _RelationConstraints
        End Get
        Set(ByVal Value As String)
            _RelationConstraints = Value
        End Set
    End Property

    <Description("The Relation Parent Filter.")> _
    <Browsable(True)> _
    <Category("Data Source")> _
    Public Property RelationParentFilter() As Integer
        Get
            Return _RelationParentFilter
        End Get
        Set(ByVal Value As Integer)
            _RelationParentFilter = Value
        End Set
    End Property

    <Description("The columns or fields to get in the select statement. Leave blank for all '*'.")> _
    <Browsable(True)> _
    <Category("Data Source")> _
    Public Property Columns() As String
        Get
            Return _Columns
        End Get
        Set(ByVal Value As String)
            _Columns = Value
        End Set
    End Property

    ''' <summary>
    ''' Browsable(False) only hides this from the grid. The value is still serialized at position
    ''' 11, and likewise for ColumnsSorted at 12 and ColumnsFilterDropDowns at 13.
    ''' </summary>
    <Description("ColumnsGrouped - Used in the report wizard.")> _
    <Browsable(False)> _
    <Category("Data Source")> _
    Public Property ColumnsGrouped() As String
        Get
            Return _ColumnsGrouped
        End Get
        Set(ByVal Value As String)
            _ColumnsGrouped = Value
        End Set
    End Property

    <Description("ColumnsSorted - Used in the report wizard.")> _
    <Browsable(False)> _
    <Category("Data Source")> _
    Public Property ColumnsSorted() As String
        Get
            Return _ColumnsSorted
        End Get
        Set(ByVal Value As String)
            _ColumnsSorted = Value
        End Set
    End Property

    <Description("ColumnsFilterDropDowns - Used in the report wizard.")> _
    <Browsable(False)> _
    <Category("Data Source")> _
    Public Property ColumnsFilterDropDowns() As Boolean
        Get
            Return _ColumnsFilterDropDowns
        End Get
        Set(ByVal Value As Boolean)
            _ColumnsFilterDropDowns = Value
        End Set
    End Property

    <Description("Filter sting applied in the select. example 'completed is null'.")> _
    <Browsable(True)> _
    <Category("Data Source")> _
    Public Property FilterString() As String
        Get
            Return _FilterString
        End Get
        Set(ByVal Value As String)
            _FilterString = Value
        End Set
    End Property

    ''' <summary>
    ''' Carries no Description or Category and is hidden from the grid. It is still serialized at
    ''' position 15 and is the only optional field besides AliasName.
    ''' </summary>
    <Browsable(False)> _
     Public Property FilterEditor() As String
        Get
            Return _FilterEditor
        End Get
        Set(ByVal Value As String)
            _FilterEditor = Value
        End Set
    End Property

    <Description("alias name to use when selecting the table.")> _
    <Browsable(True)> _
    <Category("Data Source")> _
    Public Property AliasName() As String
        Get
            Return _AliasName
        End Get
        Set(ByVal Value As String)
            _AliasName = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Rebuilds an instance from a getTableInfoString result. Each line splits the whole string
    ''' again and takes one index. At least 15 fields (indices 0–14) are required, and fewer raise
    ''' an index-out-of-range error. A Nothing argument fails on the first Split. Fields beyond
    ''' index 16 are ignored.
    ''' </summary>
    Public Sub New(ByVal TableInfo As String)

        Try
            Me.ConnectionString = TableInfo.Split(CChar(delimiterProperty))(0)
            Me.ConnectionType = TableInfo.Split(CChar(delimiterProperty))(1)
            Me.QueryString = TableInfo.Split(CChar(delimiterProperty))(2)
            Me.TableName = TableInfo.Split(CChar(delimiterProperty))(3)
            Me.TableNameParent = TableInfo.Split(CChar(delimiterProperty))(4)
            Me.Datamember = TableInfo.Split(CChar(delimiterProperty))(5)
            Me.RelationColumn = TableInfo.Split(CChar(delimiterProperty))(6)
            Me.RelationColumnParent = TableInfo.Split(CChar(delimiterProperty))(7)
            Me.RelationConstraints = TableInfo.Split(CChar(delimiterProperty))(8)
            ' An empty or non-numeric field here raises an InvalidCastException, for example
            ' "conn&type&q&t&&&&&&&..." where position 9 is blank.
            Me.RelationParentFilter = CInt(TableInfo.Split(CChar(delimiterProperty))(9))
            Me.Columns = TableInfo.Split(CChar(delimiterProperty))(10)
            Me.ColumnsGrouped = TableInfo.Split(CChar(delimiterProperty))(11)
            Me.ColumnsSorted = TableInfo.Split(CChar(delimiterProperty))(12)
            ' Accepts the "True"/"False" text written by getTableInfoString. An empty field raises
            ' an InvalidCastException just as at position 9.
            Me.ColumnsFilterDropDowns = CBool(TableInfo.Split(CChar(delimiterProperty))(13))
            Me.FilterString = TableInfo.Split(CChar(delimiterProperty))(14)
            ' Length - 1 >= 15 means at least 16 fields. For example, a 15-field string (Length
            ' 15, 14 >= 15 false) sets FilterEditor to empty rather than failing.
            If (TableInfo.Split(CChar(delimiterProperty)).Length - 1) >= 15 Then
                Me.FilterEditor = TableInfo.Split(CChar(delimiterProperty))(15)
            Else
                Me.FilterEditor = String.Empty
            End If
            ' A string with exactly 16 fields gives a FilterEditor value but leaves AliasName
            ' empty, since 15 >= 16 is false.
            If (TableInfo.Split(CChar(delimiterProperty)).Length - 1) >= 16 Then
                Me.AliasName = TableInfo.Split(CChar(delimiterProperty))(16)
            Else
                Me.AliasName = String.Empty
            End If
        Catch ex As Exception
            ' Any failure reaches the caller as the same exception object. No partly parsed field
            ' is reset, but the caller never receives the instance.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Sets the minimal fields for one table. Serializing the result, e.g.
    ''' "c&amp;t&amp;q&amp;tbl&amp;&amp;&amp;&amp;&amp;&amp;0&amp;&amp;&amp;&amp;False&amp;&amp;fe&amp;",
    ''' parses back through the string constructor because positions 9 and 13 hold 0 and False.
    ''' </summary>
    Public Sub New(ByVal ConnectionString As String, ByVal ConnectionType As String, ByVal QueryString As String, ByVal TableName As String, ByVal FilterEditor As String)

        Try
            Me.ConnectionString = ConnectionString
            Me.ConnectionType = ConnectionType
            Me.QueryString = QueryString
            Me.TableName = TableName
            Me.FilterEditor = FilterEditor
        Catch ex As Exception
            ' Plain property setters do not throw here, so this handler only rethrows what it
            ' catches.
            Throw ex
        End Try

    End Sub

End Class
