Option Strict Off
Option Explicit On

Imports System.Data.OleDb

'''<summary>
'''Component to handle class library table adapter
'''</summary>
Public Class BaseACTTableAdapter
    Inherits System.ComponentModel.Component

#Region " Component Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer, ByVal ConnectionString As String)
        MyClass.New(ConnectionString)

        'Required for Windows.Forms Class Composition Designer support
        If Not (container Is Nothing) Then
            container.Add(Me)
        End If

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#End Region

    '''<summary>
    ''' the table adapter to the set of commands
    '''</summary>
    Private WithEvents _adapter As OleDbDataAdapter

    '''<summary>
    ''' the connection to the database
    '''</summary>
    Private _connection As OleDbConnection

    '''<summary>
    ''' commands
    '''</summary>
    Private _commandCollection() As OleDbCommand

    '''<summary>
    ''' the connection string
    '''</summary>
    Private _connectionString As String = String.Empty

    '''<summary>
    ''' default to true.
    '''</summary>
    Private _clearBeforeFill As Boolean

    ''' <summary>
    ''' Constructor
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal connectionString As String)
        MyBase.New()
        _connectionString = connectionString
        ClearBeforeFill = True
    End Sub

#Region "Public Methods and Properties"

#Region "Adapter Methods"

    <System.Diagnostics.DebuggerNonUserCode()> _
     Private ReadOnly Property Adapter() As OleDbDataAdapter
        Get
            If (_adapter Is Nothing) Then
                Me.InitAdapter()
            End If
            Return Me._adapter
        End Get
    End Property

    ''' <summary>
    ''' Get Set property for the Connection used by the adapter
    ''' </summary>
     <System.Diagnostics.DebuggerNonUserCode()> _
     Friend Property Connection() As OleDbConnection
         Get
             If (_connection Is Nothing) Then
                 Me.InitConnection()
             End If
             Return Me._connection
         End Get
         Set(ByVal value As OleDbConnection)
             _connection = value
             If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                 Me.Adapter.InsertCommand.Connection = value
             End If
             If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                 Me.Adapter.DeleteCommand.Connection = value
             End If
             If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                 Me.Adapter.UpdateCommand.Connection = value
             End If
             Dim i As Integer = 0
             Do While (i < Me.CommandCollection.Length)
                 If (Not (Me.CommandCollection(i)) Is Nothing) Then
                     CType(Me.CommandCollection(i), OleDbCommand).Connection = value
                 End If
                 i = (i + 1)
             Loop
         End Set
     End Property

    ''' <summary>
    ''' gets the command collection
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
            Protected ReadOnly Property CommandCollection() As OleDbCommand()
        Get
            If (_commandCollection Is Nothing) Then
                Me.InitCommandCollection()
            End If
            Return _commandCollection
        End Get
    End Property

    ''' <summary>
    ''' Controls whether or not the table is filled
    ''' will clear the table unless set to false
    ''' </summary>
     <System.Diagnostics.DebuggerNonUserCode()> _
     Public Property ClearBeforeFill() As Boolean
         Get
            Return _clearBeforeFill
        End Get
        Set(ByVal value As Boolean)
            _clearBeforeFill = value
        End Set
    End Property


#End Region

#Region "Init Methods"

    ''' <summary>
    ''' Initializes table adapter with default mappings
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
     Private Sub InitAdapter()
        Me._adapter = New OleDbDataAdapter
        Dim tableMapping As System.Data.Common.DataTableMapping = New System.Data.Common.DataTableMapping
        tableMapping.SourceTable = "Table"
        tableMapping.DataSetTable = "Cars"
        tableMapping.ColumnMappings.Add("Category", "Category")
        tableMapping.ColumnMappings.Add("Cyl", "Cyl")
        tableMapping.ColumnMappings.Add("Description", "Description")
        tableMapping.ColumnMappings.Add("HP", "HP")
        tableMapping.ColumnMappings.Add("Hyperlink", "Hyperlink")
        tableMapping.ColumnMappings.Add("ID", "ID")
        tableMapping.ColumnMappings.Add("Liter", "Liter")
        tableMapping.ColumnMappings.Add("Model", "Model")
        tableMapping.ColumnMappings.Add("MPG_City", "MPG_City")
        tableMapping.ColumnMappings.Add("MPG_Highway", "MPG_Highway")
        tableMapping.ColumnMappings.Add("Picture", "Picture")
        tableMapping.ColumnMappings.Add("Price", "Price")
        tableMapping.ColumnMappings.Add("RtfContent", "RtfContent")
        tableMapping.ColumnMappings.Add("Trademark", "Trademark")
        tableMapping.ColumnMappings.Add("TransmissAutomatic", "TransmissAutomatic")
        tableMapping.ColumnMappings.Add("TransmissSpeedCount", "TransmissSpeedCount")
        Me._adapter.TableMappings.Add(tableMapping)
    End Sub

    ''' <summary>
    ''' Initializes connection used to the pass to the table data
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
     Private Sub InitConnection()
        Me._connection = New OleDbConnection
        Me._connection.ConnectionString = _connectionString
    End Sub

    ''' <summary>
    ''' Creates the commands used during data retrieval
    ''' </summary>
     <System.Diagnostics.DebuggerNonUserCode()> _
     Private Sub InitCommandCollection()
        Me._commandCollection = New System.Data.OleDb.OleDbCommand(0) {}
        Me._commandCollection(0) = New System.Data.OleDb.OleDbCommand
        Me._commandCollection(0).Connection = Me.Connection
        Me._commandCollection(0).CommandText = _
            "SELECT Category, Cyl, Description, HP, Hyperlink, ID, Liter, Model, " & _
            "MPG_City, MPG_Highway, Picture, Price, RtfContent, Trademark, " & _
            "TransmissAutomatic, TransmissSpeedCount FROM Cars WHERE (RtfContent I" & _
            "S NOT NULL)"
        Me._commandCollection(0).CommandType = System.Data.CommandType.Text
    End Sub


#End Region

#Region "Fill/GetData Methods"

    ''' <summary>
    ''' Executes the command to retrieve data from the database and loads a table
    ''' with the data using the connection in the commands.
    ''' </summary>
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Fill, True), _
     System.ComponentModel.Design.HelpKeyword("vs.data.TableAdapter"), _
     System.Diagnostics.DebuggerNonUserCode()> _
     Public Overridable Overloads Function Fill(ByVal dataTable As System.Data.DataTable) As Integer
        Me.Adapter.SelectCommand = Me.CommandCollection(0)
        If (Me.ClearBeforeFill = True) Then
            dataTable.Clear()
        End If
        Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
        Return returnValue
    End Function

    ''' <summary>
    ''' Executes the command to retrieve data from the database into a DataTable
    ''' using the connection in the commands.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode(), _
     System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select, True), _
     System.ComponentModel.Design.HelpKeyword("vs.data.TableAdapter")> _
            Public Overridable Overloads Function GetData() As System.Data.DataTable
        Me.Adapter.SelectCommand = Me.CommandCollection(0)
        Dim dataTable As Global.System.Data.DataTable = New Global.System.Data.DataTable
        Me.Adapter.Fill(dataTable)
        Return dataTable
    End Function

#End Region

#End Region

End Class
