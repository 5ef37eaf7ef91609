' Shows a modal marquee progress dialog and stores a table's data-source settings as one delimited
' string. ShowContinuousProgressBar builds the dialog, sets it up step by step while the current
' thread is still running, and then blocks in ShowDialog until the dialog closes or the thread is
' aborted. TableInfoClass writes its fields to an "&"-separated string in getTableInfoString, and
' the string constructor reads them back by position, so both must keep the same field order.
' DesignerTypeConverter gives a string property a True/False drop-down in a property grid.
Imports System.ComponentModel

Partial Public Class Report

#Region " Methods "

  ''' <summary>
  ''' Each setup step runs only while the current thread's state is Running, so a thread that is
  ''' being aborted never reaches ShowDialog. The finally block disposes the form on every exit
  ''' path.
  ''' </summary>
  Public Shared Sub ShowContinuousProgressBar()
    Dim progressBar As New Global.Gallanex.Common.Utilities.frmProgressBar
    Try
      If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
        If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
          progressBar.ProgressBar1.Style = ProgressBarStyle.Marquee
        End If
        If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
          progressBar.Text = "Opening report."
        End If
        If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
          progressBar.ProgressBar1.MarqueeAnimationSpeed = 40
        End If
        ' This check sits just before ShowDialog, the only blocking call, so an abort requested
        ' during setup leaves before the dialog opens.
        If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Aborted Or Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.AbortRequested Then
          Exit Sub
        End If
        If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
          ' ShowDialog blocks this thread until the form is closed, so the method does not return
          ' while the bar is showing.
          progressBar.ShowDialog()
        End If
      End If
    Catch ex As Threading.ThreadAbortException
      If progressBar.IsDisposed = False Then
        progressBar.Hide()
        progressBar.Close()
      End If
      Exit Sub
    Catch ex As Exception
      If progressBar.IsDisposed = False Then
        progressBar.Hide()
        progressBar.Close()
      End If
      Exit Sub
    Finally
      progressBar.Dispose()
    End Try
  End Sub

#End Region

End Class

Public Class TableInfoClass

#Region " Declarations "

  ''' <summary>
  ''' The values run from 0 to 16. That is the same count and order as the 17 fields that
  ''' getTableInfoString joins.
  ''' </summary>
  Public enum PropertyType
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

  ''' <summary>
  ''' Which parent rows a child table lets through (RelationParentFilter holds the index of the
  ''' filter panel's choice): all parents, parents with children, parents without children.
  ''' </summary>
  Public Enum RelationParentFilterEnum
    ''' <summary>
    ''' This matches the Integer default of RelationParentFilter, so a new instance starts with
    ''' none.
    ''' </summary>
    none = 0
    includeall = 1
    onlyunrelated = 2
  End Enum

  ''' <summary>
  ''' These are Shared and can be changed, so a change affects how every instance writes and parses.
  ''' A string written with the old delimiter would then split into the wrong fields.
  ''' </summary>
  Public Shared delimiterValue As String = "-"
  Public Shared delimiterProperty As String = "&"
  Public Shared delimiterTable As String = "~"

  ''' <summary>
  ''' Fields 0 to 16 are joined with "&amp;" in the order the string constructor reads them back. No
  ''' value may contain "&amp;", or every later field shifts by one. TableOrder is not written, so
  ''' it is lost on a round trip.
  ''' </summary>
  <Browsable(False)> ReadOnly Property getTableInfoString() As String
    Get
      ' RelationParentFilter is written as digit text, for example 2 becomes "2", and the
      ' constructor reads it back with CInt. ColumnsFilterDropDowns is written as "True" or
      ' "False".
      Dim tableinfostr As String = ConnectionString & delimiterProperty & ConnectionType & delimiterProperty & QueryString & delimiterProperty & TableName & delimiterProperty & TableNameParent & delimiterProperty & Datamember & delimiterProperty & RelationColumn & delimiterProperty & RelationColumnParent & delimiterProperty & RelationConstraints & delimiterProperty & RelationParentFilter.ToString.ToUpper & delimiterProperty & Columns & delimiterProperty & ColumnsGrouped & delimiterProperty & ColumnsSorted & delimiterProperty & ColumnsFilterDropDowns.ToString & delimiterProperty & FilterString & delimiterProperty & FilterEditor & delimiterProperty & AliasName
      Return tableinfostr
    End Get
  End Property

  <Browsable(True), CategoryAttribute("Data Source"), Description("Sets the order of the table. Over written int he layout designer 'Sort Order' panel")>
  Public Property TableOrder() As Integer = Nothing

  <Browsable(True), CategoryAttribute("Data Source"), Description("Connection String to use to access this datasource. The default is ACTLOGON")>
  Public Property ConnectionString() As String = Nothing

  <Browsable(True), CategoryAttribute("Data Source"), Description("Connection type to use to access this datasource")>
  Public Property ConnectionType() As String = Nothing

  <Browsable(True), CategoryAttribute("Data Source"), Description("Query string to use.")>
  Public Property QueryString() As String = Nothing

  <Browsable(True), CategoryAttribute("Data Source"), Description("Table name in the datasource.")>
  Public Property TableName() As String = Nothing

  <Browsable(True), CategoryAttribute("Data Source"), Description("The parent table name is this table is to be included in a dataset.")>
  Public Property TableNameParent() As String = Nothing

  <Browsable(True), CategoryAttribute("Data Source"), Description("The datamember.")>
  Public Property Datamember() As String = Nothing
  <Browsable(True), CategoryAttribute("Data Source"), Description("The Relation Column from this table to relate up to the parent table ")>
  Public Property RelationColumn() As String = Nothing
  <Browsable(True), CategoryAttribute("Data Source"), Description("The Relation Column in the parent table.")>
  Public Property RelationColumnParent() As String = Nothing

  <Browsable(True), CategoryAttribute("Data Source"), Description("Impose Relation Constraints. ")>
  Public Property RelationConstraints() As String = Nothing

  ''' <summary>
  ''' This holds a RelationParentFilterEnum value as a plain Integer, 0 to 2.
  ''' </summary>
  <Browsable(True), CategoryAttribute("Data Source"), Description("The Relation Parent Filter.")>
  Public Property RelationParentFilter() As Integer = Nothing

  <Browsable(True), CategoryAttribute("Data Source"), Description("The columns or fields to get in the select statement. Leave blank for all '*'.")>
  Public Property Columns() As String = Nothing

  <Browsable(False), CategoryAttribute("Data Source"), Description("ColumnsGrouped - Used in the report wizard.")>
  Public Property ColumnsGrouped() As String = Nothing

  <Browsable(False), CategoryAttribute("Data Source"), Description("ColumnsSorted - Used in the report wizard.")>
  Public Property ColumnsSorted() As String = Nothing

  ''' <summary>
  ''' Assigning Nothing to a Boolean gives False, and False is also what stays when the constructor
  ''' cannot convert field 13.
  ''' </summary>
  <Browsable(False), CategoryAttribute("Data Source"), Description("ColumnsFilterDropDowns - Used in the report wizard.")>
  Public Property ColumnsFilterDropDowns() As Boolean = Nothing

  <Browsable(True), CategoryAttribute("Data Source"), Description("Filter sting applied in the select. example 'completed is null'.")>
  Public Property FilterString() As String = Nothing

  <Browsable(False)>
  Public Property FilterEditor() As String = Nothing

  <Browsable(True), CategoryAttribute("Data Source"), Description("alias name to use when selecting the table.")>
  Public Property AliasName() As String = Nothing

#End Region

#Region " Constructors "

  ''' <summary>
  ''' An empty string skips the positional reads, and FilterEditor and AliasName become empty. A
  ''' non-empty string needs at least 15 fields, indexes 0 to 14, or an index read throws and the
  ''' error is rethrown.
  ''' </summary>
  Public Sub New(ByVal TableInfo As String)

    Try

      If Not TableInfo = String.Empty Then
        Me.ConnectionString = TableInfo.Split(delimiterProperty)(0)
        Me.ConnectionType = TableInfo.Split(delimiterProperty)(1)
        Me.QueryString = TableInfo.Split(delimiterProperty)(2)
        Me.TableName = TableInfo.Split(delimiterProperty)(3)
        Me.TableNameParent = TableInfo.Split(delimiterProperty)(4)
        Me.Datamember = TableInfo.Split(delimiterProperty)(5)
        Me.RelationColumn = TableInfo.Split(delimiterProperty)(6)
        Me.RelationColumnParent = TableInfo.Split(delimiterProperty)(7)
        Me.RelationConstraints = TableInfo.Split(delimiterProperty)(8)
        ' CInt throws on non-numeric text. Unlike field 13, this read has no inner handler, so the
        ' whole constructor fails.
        Me.RelationParentFilter = CInt(TableInfo.Split(delimiterProperty)(9))
        Me.Columns = TableInfo.Split(delimiterProperty)(10)
        Me.ColumnsGrouped = TableInfo.Split(delimiterProperty)(11)
        Me.ColumnsSorted = TableInfo.Split(delimiterProperty)(12)
        ' Text other than a Boolean word fails to convert here and is swallowed, which leaves
        ' ColumnsFilterDropDowns False.
        Try
          Me.ColumnsFilterDropDowns = TableInfo.Split(delimiterProperty)(13)
        Catch ex As Exception
        End Try
        Me.FilterString = TableInfo.Split(delimiterProperty)(14)
      End If
      ' Older strings may stop before FilterEditor or AliasName. With 15 fields, Length - 1 = 14 <
      ' 15, so FilterEditor is empty, and 14 < 16, so AliasName is empty. With 17 fields, both are
      ' read.
      If TableInfo.Split(delimiterProperty).Length - 1 < 15 Then
        Me.FilterEditor = String.Empty
      Else
        Me.FilterEditor = TableInfo.Split(delimiterProperty)(15)
      End If

      If TableInfo.Split(delimiterProperty).Length - 1 < 16 Then
        Me.AliasName = String.Empty
      Else
        Me.AliasName = TableInfo.Split(delimiterProperty)(16)
      End If
      ' An alias containing a space is replaced by the table name. For an empty string input,
      ' TableName is still Nothing at this point.
      If Me.AliasName.Contains(" ") Then
        Me.AliasName = Me.TableName
      End If

    Catch ex As Exception
      Throw ex
    End Try

  End Sub

  ''' <summary>
  ''' Only these five properties are set. The rest keep their defaults: Nothing for strings, 0 for
  ''' Integers and False for ColumnsFilterDropDowns.
  ''' </summary>
  Public Sub New(ByVal ConnectionString As String, ByVal ConnectionType As String, ByVal QueryString As String, ByVal TableName As String, ByVal FilterEditor As String)
    Try
      Me.ConnectionString = ConnectionString
      Me.ConnectionType = ConnectionType
      Me.QueryString = QueryString
      Me.TableName = TableName
      Me.FilterEditor = FilterEditor
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

#End Region

End Class

''' <summary>
''' StringConverter does the text conversion itself, and this subclass only adds the standard value
''' list.
''' </summary>
Friend Class DesignerTypeConverter
  Inherits System.ComponentModel.StringConverter

  Public Sub New()
  End Sub

  ' Returns whether this converter can provide  
  ' a list of standard values. 
  Public Overrides Function GetStandardValuesSupported _
     (ByVal context As ITypeDescriptorContext) As Boolean
    ' Returning True makes a property grid show a drop-down for the property.
    Return True
  End Function 'GetStandardValuesSupported

  ' Gets the list of standard values. 
  Public Overrides Function GetStandardValues _
     (ByVal context As ITypeDescriptorContext) _
      As StandardValuesCollection
    ' GetStandardValuesExclusive is not overridden, so it keeps the base default of False and
    ' other typed text is still accepted besides these two choices.
    Return New TypeConverter.StandardValuesCollection(New String() {"True", "False"})
  End Function 'GetStandardValues 

End Class
