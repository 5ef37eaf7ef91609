' Holds one table of run settings, named "Paramerters", inside a DataSet subclass, with a typed
' table class, a typed row class and an event argument class nested in it. The set's constructor
' builds the table through InitClass, and every path that can rebuild structure (the serialization
' constructor, ReadXmlSerializable, Clone and table removal) ends in InitVars, which rebinds the
' set's table field and the table's 67 column fields by name. Rows come from NewRowFromBuilder as
' ParamertersRow, whose properties read and write cells through those cached column fields and
' turn DBNull into StrongTypingException. The column order in the table's InitClass must match the
' positional value array in AddParamertersRow. Two shared methods publish the set's schema for XML
' serialization and add it to a schema set only when no byte-identical copy is already there.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml



'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(True),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("AutoRunParameters"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class AutoRunParameters
    Inherits Global.System.Data.DataSet
    
    ''' <summary>
    ''' Holds the typed table. It is Nothing whenever Tables holds no table named "Paramerters", for
    ''' example after that table is removed.
    ''' </summary>
    Private tableParamerters As ParamertersDataTable
    
    ''' <summary>
    ''' Backing field for the overridden SchemaSerializationMode. It starts at IncludeSchema, and
    ''' InitClass sets it again.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    ''' <summary>
    ''' Public entry point for an empty set. After it returns, Paramerters refers to a
    ''' ParamertersDataTable with 67 columns and no rows, and removals from Tables or Relations keep
    ''' that reference current through SchemaChanged.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Sub New()
        ' The parameterless base constructor starts with empty Tables and Relations collections,
        ' so InitClass below supplies the only table this set holds at first.
        MyBase.New
        ' BeginInit and EndInit bracket InitClass, so the table and its columns are set up as a
        ' single initialization.
        Me.BeginInit
        ' InitClass sets the set-level name, namespace and serialization mode and then adds the
        ' table. The handlers are attached afterwards, so that addition happens before anything
        ' listens to the collections.
        Me.InitClass
        ' One handler watches both tables and relations, so a removal from either collection
        ' rebinds the typed field.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        ' With this handler in place, a call such as Tables.Remove on the "Paramerters" table
        ' reaches SchemaChanged, which calls InitVars and leaves tableParamerters Nothing.
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        ' InitClass defines no relations. If one is merged in and later removed, InitVars simply
        ' looks up the same table and columns by name again.
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        ' EndInit closes the bracket opened by BeginInit. No other setup follows it in this
        ' constructor.
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Runtime serialization calls this with info holding what the sender wrote. One of three paths
    ''' runs: binary data already restored by the base, XML with an inline schema merged through a
    ''' scratch set, or a schema string read straight into this instance. Every path ends with the
    ''' removal handlers attached.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' Passing false stops the base constructor from building the schema itself, because the
        ' branches below rebuild it in a way that keeps the typed table class in place of a plain
        ' DataTable.
        MyBase.New(info, context, false)
        ' Binary-format data arrives with its tables already restored by the base, so only the
        ' typed field has to be pointed at them. InitVars(false) binds the table field and leaves
        ' its column fields alone.
        If (Me.IsBinarySerialized(info, context) = true) Then
            ' If a table named "Paramerters" exists but is not a ParamertersDataTable, the cast
            ' inside InitVars throws here and deserialization fails.
            Me.InitVars(false)
            ' The handler wiring matches the public constructor, so a set restored from binary
            ' data reacts to table removals the same way a new one does.
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            ' The XML-schema path below is skipped entirely for binary data, including
            ' GetSerializationData.
            Return
        End If
        ' In both remaining cases the schema travels as one XML string stored under the
        ' "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With IncludeSchema the incoming schema is read into a scratch DataSet and merged in,
        ' rather than read over this instance, so the table named "Paramerters" can be created as
        ' the typed class first.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' ds is a plain DataSet, so every table the schema defines is created there as an
            ' ordinary DataTable. The typed table is built separately below from that table's
            ' metadata.
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ' Malformed schema text makes ReadXmlSchema throw. The exception ends deserialization
            ' before any table has been added to this set.
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            ' Only a table named exactly "Paramerters" becomes a ParamertersDataTable. Any other
            ' table in the incoming schema reaches this set through the Merge below as a plain
            ' DataTable.
            If (Not (ds.Tables("Paramerters")) Is Nothing) Then
                ' The typed table is added with metadata only: name, case, locale, namespace,
                ' prefix and capacity. It has no columns yet, so it must be in Tables before Merge
                ' runs. Merge then adds the columns to this instance instead of creating a second
                ' table of the same name.
                MyBase.Tables.Add(New ParamertersDataTable(ds.Tables("Paramerters")))
            End If
            ' Dataset-level settings are copied from the incoming schema before Merge so that the
            ' merged tables see the sender's case, locale and namespace rather than the ones
            ' InitClass would have chosen.
            Me.DataSetName = ds.DataSetName
            ' Prefix and Namespace decide how this set's elements are qualified the next time it
            ' is written as XML, so the sender's values survive a round trip.
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            ' Locale and CaseSensitive are set on the set before Merge, so merged tables that do
            ' not override them inherit the sender's values rather than this instance's.
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            ' EnforceConstraints also comes from the sender, so constraint checking while
            ' GetSerializationData loads rows follows the sender's setting.
            Me.EnforceConstraints = ds.EnforceConstraints
            ' preserveChanges is False and missing tables or columns are added. Only the schema
            ' has been read into ds at this point, so this step brings structure and no rows.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            ' Column fields can be bound only once Merge has created the columns they are looked
            ' up by.
            Me.InitVars
        Else
            ' In the other mode the schema string is read directly into this instance.
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Row data is read only after the schema exists, so every value has a column of the right
        ' type to go into.
        Me.GetSerializationData(info, context)
        ' The handlers are attached last. SchemaChanged reacts only to removals, so the table
        ' additions above would not have triggered it anyway.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        ' Both XML branches end here. The binary branch attached its own pair of handlers before
        ' returning early, so each instance gets exactly one subscription per collection.
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    ''' <summary>
    ''' Browsable false hides the table from property grids. Content visibility asks the designer to
    ''' persist what is inside the table rather than the property reference itself.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Paramerters() As ParamertersDataTable
        Get
            ' Can return Nothing after the table has been removed from Tables.
            Return Me.tableParamerters
        End Get
    End Property
    
    ''' <summary>
    ''' Overrides the base property so the mode is held in _schemaSerializationMode. Browsable and
    ''' Visible keep it editable and persisted at design time, and Clone copies it to the new set.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            ' Returns the stored mode only. It takes effect the next time the set is serialized.
            Return Me._schemaSerializationMode
        End Get
        Set
            ' Stores the mode only. Nothing is re-serialized when it changes.
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    ''' <summary>
    ''' The Hidden visibility matches ShouldSerializeTables returning False, so neither design-time
    ''' path writes the collection out.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            ' Shadows the base property only to hide it from designer serialization. It returns
            ' the same collection.
            Return MyBase.Tables
        End Get
    End Property
    
    ''' <summary>
    ''' Relations gets the same Hidden treatment, paired with ShouldSerializeRelations returning
    ''' False.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            ' Same as Tables: hidden from designer serialization, returning the base collection.
            Return MyBase.Relations
        End Get
    End Property
    
    ''' <summary>
    ''' Runs InitClass on the current instance, which adds a table named "Paramerters". The set must
    ''' not already hold a table of that name when this is called.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' The base calls this when it needs the compiled structure. It repeats the constructor's
        ' setup without attaching the SchemaChanged handlers.
        Me.BeginInit
        ' If a table named "Paramerters" were already in Tables, the Add inside InitClass would
        ' throw DuplicateNameException.
        Me.InitClass
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Returns an AutoRunParameters with the same tables, columns and settings as this one and no
    ''' rows, with its typed fields bound to its own objects.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' MyBase.Clone copies the structure without any rows. The fields are then rebound so they
        ' point at the clone's own table and columns, not at this instance's.
        Dim cln As AutoRunParameters = CType(MyBase.Clone,AutoRunParameters)
        cln.InitVars
        ' The serialization mode lives in a field of this class, not in base state, so it is
        ' copied explicitly. Without this the clone would keep whatever mode its own construction
        ' set.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        ' The clone is returned typed as DataSet, so callers cast it back to AutoRunParameters to
        ' reach the Paramerters property.
        Return cln
    End Function
    
    ''' <summary>
    ''' Design-time hook paired with the Hidden attribute on the Tables property.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the component designer from writing the Tables collection into its
        ' code.
        Return false
    End Function
    
    ''' <summary>
    ''' Design-time hook paired with the Hidden attribute on the Relations property.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        ' Same as ShouldSerializeTables, for relations.
        Return false
    End Function
    
    ''' <summary>
    ''' XML serialization calls this when it reads the set. Both branches finish with InitVars,
    ''' because any read can replace the tables and columns the typed fields point at.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' The reader is inspected for an inline schema to choose between rebuilding the structure
        ' from the XML and reading into the existing structure.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset discards the current tables and data. Without it, the table built from the
            ' incoming XML would meet the one InitClass added under the same name.
            Me.Reset
            ' After Reset the set holds no table, and this method does not run InitClass again.
            ' XML without a "Paramerters" table therefore leaves Paramerters returning Nothing
            ' once InitVars has run.
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ' ds reads schema and rows together here, so the Merge below carries the data as well.
            ' The serialization constructor differs: its data comes later through
            ' GetSerializationData.
            ds.ReadXml(reader)
            ' As in the serialization constructor, only a table named "Paramerters" is rebuilt as
            ' the typed class before merging.
            If (Not (ds.Tables("Paramerters")) Is Nothing) Then
                ' The constructor used here reads table.DataSet, which is ds. Its case, locale and
                ' namespace checks therefore compare the incoming table with ds, not with this
                ' set.
                MyBase.Tables.Add(New ParamertersDataTable(ds.Tables("Paramerters")))
            End If
            ' These six assignments repeat those in the serialization constructor and sit at the
            ' same point, before Merge. A change to one list belongs in the other as well.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Columns, tables and rows missing from this set are added from ds. The typed table
            ' added above receives the columns and rows of the incoming "Paramerters" table.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            ' The fields can only be rebound after Merge, because the columns they point at did
            ' not exist before it.
            Me.InitVars
        Else
            ' Without an inline schema, the XML is read against the tables and columns this
            ' instance already has.
            Me.ReadXml(reader)
            ' Rebinds the fields to whatever tables and columns ReadXml left in place.
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Both shared schema methods call this on a new instance, so the schema they publish comes
    ''' from InitClass alone and not from any live set.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' Writes this set's schema to memory and parses it back as an XmlSchema object for the
        ' schema providers above.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        ' Passing Nothing as the encoding makes the XmlTextWriter write UTF-8, which the reader
        ' below parses back from the same stream.
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream positioned at its end. Rewinding to 0 lets the reader parse
        ' the schema from the start.
        stream.Position = 0
        ' With Nothing as the validation handler, XmlSchema.Read throws on a schema error instead
        ' of reporting it to a callback.
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    ''' <summary>
    ''' Full rebind of the table field and all the table's column fields. Clone,
    ''' ReadXmlSerializable, the serialization constructor's merge path and SchemaChanged use this
    ''' form.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars()
        ' True makes the overload below also call the table's own InitVars when the table is
        ' present.
        Me.InitVars(true)
    End Sub
    
    ''' <summary>
    ''' Looks up the table by name and, when initTable is True, asks it to rebind its columns. The
    ''' binary deserialization path passes False.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The lookup is by name, so the field becomes Nothing when no table named "Paramerters" is
        ' present. A table of that name that is not a ParamertersDataTable makes the cast throw
        ' InvalidCastException.
        Me.tableParamerters = CType(MyBase.Tables("Paramerters"),ParamertersDataTable)
        ' Passing False skips column binding. The binary serialization path uses this to leave the
        ' table's column fields as they are.
        If (initTable = true) Then
            ' Column binding is skipped when the table is missing, so a Nothing field never causes
            ' a NullReferenceException here.
            If (Not (Me.tableParamerters) Is Nothing) Then
                ' The table's InitVars rebinds all 67 column fields by name. Columns missing from
                ' the table leave their fields Nothing.
                Me.tableParamerters.InitVars
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Sets the set's identity and adds its single table. The public constructor and
    ''' InitializeDerivedDataSet call it, each between BeginInit and EndInit.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub InitClass()
        ' DataSetName is also the root element name used when the set is written to or read from
        ' XML.
        Me.DataSetName = "AutoRunParameters"
        Me.Prefix = ""
        ' The namespace applies to the written XML and to the published schema. Both schema
        ' providers read it from a fresh instance, so changing it changes what they publish.
        Me.Namespace = "http://tempuri.org/Parameters.xsd"
        ' InitClass defines no keys or unique constraints, so enforcement covers only what a
        ' merged schema may add.
        Me.EnforceConstraints = true
        ' IncludeSchema makes serialization carry the schema string that the serialization
        ' constructor reads back.
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        ' The field is set before Add so it already refers to the table the collection holds.
        Me.tableParamerters = New ParamertersDataTable()
        ' Once added, the table belongs to this set, so its Locale, CaseSensitive and Namespace
        ' follow the set's values unless the table sets its own.
        MyBase.Tables.Add(Me.tableParamerters)
    End Sub
    
    ''' <summary>
    ''' The designer finds this method through its name, which pairs it with the Paramerters
    ''' property.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeParamerters() As Boolean
        ' Returning False means the designer never writes out the Paramerters property.
        Return false
    End Function
    
    ''' <summary>
    ''' Handler for CollectionChanged on both Tables and Relations, attached by every constructor
    ''' path of this class.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a rebind. After a table is removed, the field is refreshed so that
        ' it never keeps pointing at a table no longer in this set. Additions are not handled: a
        ' table added later under the same name is picked up only by the next InitVars call.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            ' After the "Paramerters" table is removed, the lookup finds nothing and
            ' tableParamerters becomes Nothing. Code that reads Paramerters after a removal must
            ' handle Nothing.
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Shared, so it runs without an instance of its own. Each call builds one AutoRunParameters
    ''' just to read its namespace and schema.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' The class-level XmlSchemaProvider attribute names this method. It returns a type whose
        ' content is any element in this set's namespace, and registers the full schema in xs at
        ' most once per identical copy.
        Dim ds As AutoRunParameters = New AutoRunParameters()
        ' The complex type declares no elements itself. It refers to the set's namespace through a
        ' wildcard, and the schema added to xs supplies the actual element definitions.
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        ' XmlSchemaAny starts with MinOccurs and MaxOccurs of 1, so the sequence allows exactly
        ' one element from the set's namespace.
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        ' The wildcard takes its namespace from a fresh instance, so changing the Namespace set in
        ' InitClass changes what this method publishes.
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        ' Assigning the particle makes the one-item sequence the content model of the returned
        ' type.
        type.Particle = sequence
        ' The schema is written from the fresh instance and parsed back, so its target namespace
        ' equals ds.Namespace and matches the wildcard above.
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' A schema with the same target namespace may already be in xs, for example when this type
        ' appears more than once in one serialized object graph. The schema is added only if no
        ' copy in xs writes out to the same bytes.
        If xs.Contains(dsSchema.TargetNamespace) Then
            ' s1 holds the candidate schema's bytes for the whole loop. s2 is refilled once for
            ' each registered schema.
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                ' Declared before the loop and reassigned on every pass. Only the current item is
                ' needed at any time.
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                ' The candidate schema is written once. Each schema already in xs is then written
                ' to s2 and compared with it.
                dsSchema.Write(s1)
                ' Schemas(namespace) returns only the schemas registered under dsSchema's target
                ' namespace, so schemas for other namespaces are never compared.
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    ' Each item from that collection is cast to XmlSchema before it is written out
                    ' for comparison.
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    ' s2 is reused for every schema in the set, so it is emptied before each
                    ' write.
                    s2.SetLength(0)
                    ' The comparison uses written bytes. Two schemas that mean the same thing but
                    ' are written with different formatting or attribute order count as different,
                    ' and both end up in xs.
                    schema.Write(s2)
                    ' Copies of different length cannot be equal, so the byte scan runs only on
                    ' pairs of the same length. For example, copies of 1200 and 1180 bytes are
                    ' skipped without reading either stream.
                    If (s1.Length = s2.Length) Then
                        ' Both streams are rewound because the writes above left them positioned
                        ' at their ends.
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' The scan stops at the first unequal byte pair or at the end of s1, and
                        ' reaching the end counts as a match. For example, with 1200 bytes each
                        ' and the first difference at index 10, ReadByte has consumed 11 bytes.
                        ' The loop stops at Position 11, which is short of 1200, so the next
                        ' schema is tried.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            ' An identical copy is already registered, so the type is returned
                            ' without adding a duplicate schema to xs.
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' Both streams are closed even when Write or the schema enumerator throws.
                If (Not (s1) Is Nothing) Then
                    ' The Finally block also runs on the early Return inside the loop, so the
                    ' streams are closed on that path too.
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when xs held no schema for this namespace or none matched. The schema is added
        ' so the serializer can resolve the type's elements.
        xs.Add(dsSchema)
        ' The returned type is the same whether the schema was just added or was already present.
        Return type
    End Function
    
    ''' <summary>
    ''' Handler signature shared by the four typed row events of ParamertersDataTable.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Delegate Sub ParamertersRowChangeEventHandler(ByVal sender As Object, ByVal e As ParamertersRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class ParamertersDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' Column "reportXfile": String with default "". It is first in column order, so it is
        ''' element 0 of the value array in AddParamertersRow.
        ''' </summary>
        Private columnreportXfile As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "username": String with default "", element 1 of the positional value array.
        ''' </summary>
        Private columnusername As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pw": String with default "", element 2 in column order.
        ''' </summary>
        Private columnpw As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column stored under the lowercase name "action": Integer with default 1, element 3. The
        ''' field uses a capital A, matching ActionColumn and the row's Action property.
        ''' </summary>
        Private columnAction As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "connect": String with default "", element 4.
        ''' </summary>
        Private columnconnect As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "actionoutputtype": Integer with default 1, the same default as "action". It is
        ''' element 5.
        ''' </summary>
        Private columnactionoutputtype As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "actionoutputfilename": String with default "", element 6.
        ''' </summary>
        Private columnactionoutputfilename As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "actionprintername": String with no default, so a new row holds DBNull here. It
        ''' is element 7.
        ''' </summary>
        Private columnactionprintername As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "EntityType": String with default "", element 8.
        ''' </summary>
        Private columnEntityType As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "EntityID": the only Guid column. It has no default and is element 9, so a new
        ''' row holds DBNull until a Guid is assigned.
        ''' </summary>
        Private columnEntityID As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "workgroupfolder": String with default "", element 10.
        ''' </summary>
        Private columnworkgroupfolder As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "PageRange": String with default "", element 11.
        ''' </summary>
        Private columnPageRange As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfCompressed": Boolean with default True, element 12.
        ''' </summary>
        Private columnpdfCompressed As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfConvertImagesToJpeg": Boolean with default True, element 13.
        ''' </summary>
        Private columnpdfConvertImagesToJpeg As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfDocumentOptions_Application": String with default "", element 14, the first
        ''' of five pdfDocumentOptions text columns.
        ''' </summary>
        Private columnpdfDocumentOptions_Application As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfDocumentOptions_Author": String with default "", element 15.
        ''' </summary>
        Private columnpdfDocumentOptions_Author As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfDocumentOptions_Keywords": String with default "", element 16.
        ''' </summary>
        Private columnpdfDocumentOptions_Keywords As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfDocumentOptions_Subject": String with default "", element 17.
        ''' </summary>
        Private columnpdfDocumentOptions_Subject As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfDocumentOptions_Title": String with default "", element 18, the last of the
        ''' pdfDocumentOptions group.
        ''' </summary>
        Private columnpdfDocumentOptions_Title As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfExportMode": Integer with default 0, element 19.
        ''' </summary>
        Private columnpdfExportMode As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfImageQuality": Integer with default 0, element 20.
        ''' </summary>
        Private columnpdfImageQuality As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfNeverEmbeddedFonts": String with default "", element 21.
        ''' </summary>
        Private columnpdfNeverEmbeddedFonts As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfPermissionOptions_ChangingPermissions": Integer with default 0, element 22.
        ''' </summary>
        Private columnpdfPermissionOptions_ChangingPermissions As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfPermissionOptions_EnableCoping": Boolean with default False, element 23.
        ''' </summary>
        Private columnpdfPermissionOptions_EnableCoping As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfPermissionOptions_EnableTextAccess": Boolean with default False, element 24.
        ''' </summary>
        Private columnpdfPermissionOptions_EnableTextAccess As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfPermissionOptions_PrintingPermissions": Integer with default 0, element 25.
        ''' </summary>
        Private columnpdfPermissionOptions_PrintingPermissions As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfPasswordSecurityOptions_OpenPassword": String with default "", element 26.
        ''' </summary>
        Private columnpdfPasswordSecurityOptions_OpenPassword As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "pdfPasswordSecurityOptions_PermissionsPassword": String with default "", element
        ''' 27.
        ''' </summary>
        Private columnpdfPasswordSecurityOptions_PermissionsPassword As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "CSVEncoding": String with default "", element 28, the first of four CSV columns.
        ''' </summary>
        Private columnCSVEncoding As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "CSVTextExportMode": Integer with default 0, element 29.
        ''' </summary>
        Private columnCSVTextExportMode As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "CSVTextSeparator": String with default ",", element 30.
        ''' </summary>
        Private columnCSVTextSeparator As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "CSVQuoteStringsWithSeparators": Boolean with default False, element 31.
        ''' </summary>
        Private columnCSVQuoteStringsWithSeparators As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "IMGExportMode": Integer with default 0, element 32.
        ''' </summary>
        Private columnIMGExportMode As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "IMGFormat": Integer with default 0, element 33.
        ''' </summary>
        Private columnIMGFormat As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "IMGResolution": Integer with default 0, element 34.
        ''' </summary>
        Private columnIMGResolution As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "HTMLCharacterSet": String with default "", element 35.
        ''' </summary>
        Private columnHTMLCharacterSet As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "HTMLEmbedImagesInHTML": Boolean with default False, element 36.
        ''' </summary>
        Private columnHTMLEmbedImagesInHTML As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "HTMLExportMode": Integer with default 0, element 37.
        ''' </summary>
        Private columnHTMLExportMode As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "HTMLRemoveSecondarySymbols": Boolean with default False, element 38.
        ''' </summary>
        Private columnHTMLRemoveSecondarySymbols As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "HTMLTitle": String with default "", element 39.
        ''' </summary>
        Private columnHTMLTitle As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "RTFExportMode": Integer with default 0, element 40.
        ''' </summary>
        Private columnRTFExportMode As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "RTFExportWatermarks": Boolean with default True, element 41.
        ''' </summary>
        Private columnRTFExportWatermarks As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "TXTEncoding": String with default "", element 42.
        ''' </summary>
        Private columnTXTEncoding As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "TXTQuoteStringsWithSeparators": Boolean with default True, element 43. Its CSV
        ''' counterpart defaults to False.
        ''' </summary>
        Private columnTXTQuoteStringsWithSeparators As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "TXTTextSeparator": String with default ",", element 44.
        ''' </summary>
        Private columnTXTTextSeparator As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "TXTTextExportMode": Integer with default 0, element 45. In column order it comes
        ''' after the TXT separator, unlike the CSV group, where the mode precedes the separator.
        ''' </summary>
        Private columnTXTTextExportMode As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "XLSExportHyperlinks": Boolean with default True, element 46.
        ''' </summary>
        Private columnXLSExportHyperlinks As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "XLSExportMode": Integer with default 0, element 47.
        ''' </summary>
        Private columnXLSExportMode As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "XLSSheetName": String with default "", element 48.
        ''' </summary>
        Private columnXLSSheetName As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "XLSShowGridLines": Boolean with default False, element 49.
        ''' </summary>
        Private columnXLSShowGridLines As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "XLSTextExportMode": Integer with default 0, element 50.
        ''' </summary>
        Private columnXLSTextExportMode As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "XMLIncludeSchema": Boolean with default False, element 51.
        ''' </summary>
        Private columnXMLIncludeSchema As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "FTPCopy": Boolean with default False, element 52.
        ''' </summary>
        Private columnFTPCopy As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "FTPServer": String with default "", element 53.
        ''' </summary>
        Private columnFTPServer As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "FTPUserName": String with default "", element 54.
        ''' </summary>
        Private columnFTPUserName As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "FTPPassword": String with default "", element 55.
        ''' </summary>
        Private columnFTPPassword As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "EMAILEmail": Boolean with default False, element 56.
        ''' </summary>
        Private columnEMAILEmail As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "EMAILOption": Integer with default 0, element 57.
        ''' </summary>
        Private columnEMAILOption As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "EMAILTo": String whose default is a single space, element 58.
        ''' </summary>
        Private columnEMAILTo As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "EMAILCc": String with default "", element 59.
        ''' </summary>
        Private columnEMAILCc As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "EMAILBcc": String with default "", element 60.
        ''' </summary>
        Private columnEMAILBcc As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "EMAILAttachmentName": String with default "", element 61.
        ''' </summary>
        Private columnEMAILAttachmentName As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "EMAILSubject": String with default "", element 62.
        ''' </summary>
        Private columnEMAILSubject As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column stored as "EMAILBodyHTML" and reached through EmailBodyHTMLColumn: String with
        ''' default "", element 63.
        ''' </summary>
        Private columnEmailBodyHTML As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "EMAILBodyText": String with default "", element 64, the last column that
        ''' InitClass gives a default.
        ''' </summary>
        Private columnEMAILBodyText As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "SQLRunCriteriaAppend": String with no default, element 65.
        ''' </summary>
        Private columnSQLRunCriteriaAppend As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Column "SQLRunCriteriaEditable": String with no default, element 66 and the last column.
        ''' </summary>
        Private columnSQLRunCriteriaEditable As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Builds a standalone table with all 67 columns and their defaults. CreateInstance and the
        ''' set's InitClass both create tables through this constructor.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            ' The base DataTable starts with no columns and no name. Both are supplied below.
            MyBase.New
            ' TableName is set before InitClass so the table carries the name that the DataSet's
            ' InitVars looks up.
            Me.TableName = "Paramerters"
            Me.BeginInit
            ' BeginInit and EndInit bracket the column setup as one initialization.
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' The set's two deserialization paths use this to give an incoming table a typed shell.
        ''' The result has no columns until Merge fills it.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            ' Only metadata is copied. Columns and rows are left to the caller, which brings them
            ' in with Merge.
            Me.TableName = table.TableName
            ' Case, locale and namespace are set only where the source table overrides its
            ' DataSet, so values inherited from the set stay inherited. table.DataSet is read
            ' without a check, so the source table must belong to a DataSet.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by name, so two CultureInfo objects for the same culture count
            ' as equal.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied unconditionally.
            Me.Prefix = table.Prefix
            ' MinimumCapacity sets how many rows the table reserves room for at first. It does not
            ' limit how many rows can be added.
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        ''' <summary>
        ''' Runtime serialization calls this when a ParamertersDataTable is deserialized on its own.
        ''' Unlike the set's constructor, it has no schema branches.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            ' The base restores columns and rows from the serialized data. InitVars then binds the
            ' fields to those columns by name.
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        ''' <summary>
        ''' Each xxxColumn property returns the cached DataColumn field without a lookup, so it
        ''' returns Nothing if InitVars ran on a table lacking that column. ParamertersRow reaches
        ''' every cell through these properties.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property reportXfileColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnreportXfile
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property usernameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnusername
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pwColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpw
            End Get
        End Property
        
        ''' <summary>
        ''' Returns the column whose stored name is lowercase "action", although the property is
        ''' named ActionColumn.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ActionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAction
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property connectColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnconnect
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property actionoutputtypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnactionoutputtype
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property actionoutputfilenameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnactionoutputfilename
            End Get
        End Property
        
        ''' <summary>
        ''' Returns one of the four columns that InitClass gives no default, so rows read through it
        ''' may hold DBNull.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property actionprinternameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnactionprintername
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property EntityTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEntityType
            End Get
        End Property
        
        ''' <summary>
        ''' Returns the Guid column. Values written to it must be Guid values, because the EntityID
        ''' getter unboxes to Guid.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property EntityIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEntityID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property workgroupfolderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnworkgroupfolder
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PageRangeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPageRange
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfCompressedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfCompressed
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfConvertImagesToJpegColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfConvertImagesToJpeg
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfDocumentOptions_ApplicationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfDocumentOptions_Application
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfDocumentOptions_AuthorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfDocumentOptions_Author
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfDocumentOptions_KeywordsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfDocumentOptions_Keywords
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfDocumentOptions_SubjectColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfDocumentOptions_Subject
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfDocumentOptions_TitleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfDocumentOptions_Title
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfExportModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfExportMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfImageQualityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfImageQuality
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfNeverEmbeddedFontsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfNeverEmbeddedFonts
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfPermissionOptions_ChangingPermissionsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfPermissionOptions_ChangingPermissions
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfPermissionOptions_EnableCopingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfPermissionOptions_EnableCoping
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfPermissionOptions_EnableTextAccessColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfPermissionOptions_EnableTextAccess
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfPermissionOptions_PrintingPermissionsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfPermissionOptions_PrintingPermissions
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfPasswordSecurityOptions_OpenPasswordColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfPasswordSecurityOptions_OpenPassword
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pdfPasswordSecurityOptions_PermissionsPasswordColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpdfPasswordSecurityOptions_PermissionsPassword
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CSVEncodingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCSVEncoding
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CSVTextExportModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCSVTextExportMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CSVTextSeparatorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCSVTextSeparator
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CSVQuoteStringsWithSeparatorsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCSVQuoteStringsWithSeparators
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IMGExportModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMGExportMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IMGFormatColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMGFormat
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IMGResolutionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMGResolution
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HTMLCharacterSetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHTMLCharacterSet
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HTMLEmbedImagesInHTMLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHTMLEmbedImagesInHTML
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HTMLExportModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHTMLExportMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HTMLRemoveSecondarySymbolsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHTMLRemoveSecondarySymbols
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HTMLTitleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHTMLTitle
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RTFExportModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRTFExportMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RTFExportWatermarksColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRTFExportWatermarks
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property TXTEncodingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTXTEncoding
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property TXTQuoteStringsWithSeparatorsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTXTQuoteStringsWithSeparators
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property TXTTextSeparatorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTXTTextSeparator
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property TXTTextExportModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTXTTextExportMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property XLSExportHyperlinksColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnXLSExportHyperlinks
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property XLSExportModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnXLSExportMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property XLSSheetNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnXLSSheetName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property XLSShowGridLinesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnXLSShowGridLines
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property XLSTextExportModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnXLSTextExportMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property XMLIncludeSchemaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnXMLIncludeSchema
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property FTPCopyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFTPCopy
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property FTPServerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFTPServer
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property FTPUserNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFTPUserName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property FTPPasswordColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFTPPassword
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property EMAILEmailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILEmail
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property EMAILOptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILOption
            End Get
        End Property
        
        ''' <summary>
        ''' Returns the column whose DefaultValue is a single space, the only text default of that
        ''' kind in this table.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property EMAILToColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILTo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property EMAILCcColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILCc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property EMAILBccColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILBcc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property EMAILAttachmentNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILAttachmentName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property EMAILSubjectColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILSubject
            End Get
        End Property
        
        ''' <summary>
        ''' Returns the column stored as "EMAILBodyHTML". The property's casing differs from the
        ''' stored name.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property EmailBodyHTMLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmailBodyHTML
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property EMAILBodyTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILBodyText
            End Get
        End Property
        
        ''' <summary>
        ''' Returns one of the two trailing columns without a default. SQLRunCriteriaEditableColumn
        ''' below is the other.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SQLRunCriteriaAppendColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSQLRunCriteriaAppend
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SQLRunCriteriaEditableColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSQLRunCriteriaEditable
            End Get
        End Property
        
        ''' <summary>
        ''' Browsable false keeps Count out of property grids. Rows.Count is read on each call, so
        ''' the value follows additions and removals at once.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                ' Counts every row in the collection, including rows marked Deleted that
                ' AcceptChanges has not yet removed.
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' Default property, so table(i) returns the typed row at position i without a cast at the
        ''' call site.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As ParamertersRow
            Get
                ' An index outside 0 to Count - 1 throws IndexOutOfRangeException from Rows.
                Return CType(Me.Rows(index),ParamertersRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Raised by OnRowChanging, before a change is committed, with the typed row and the
        ''' DataRowAction.
        ''' </summary>
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ParamertersRowChanging As ParamertersRowChangeEventHandler
        
        ''' <summary>
        ''' Raised by OnRowChanged after a change is committed, including the addition made by
        ''' AddParamertersRow.
        ''' </summary>
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ParamertersRowChanged As ParamertersRowChangeEventHandler
        
        ''' <summary>
        ''' Raised by OnRowDeleting while the row's values can still be read.
        ''' </summary>
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ParamertersRowDeleting As ParamertersRowChangeEventHandler
        
        ''' <summary>
        ''' Raised by OnRowDeleted once the row has been marked Deleted.
        ''' </summary>
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ParamertersRowDeleted As ParamertersRowChangeEventHandler
        
        ''' <summary>
        ''' Adds a row built elsewhere, normally by NewParamertersRow and filled through its typed
        ''' properties. No key or unique constraint is defined, so rows with identical values are
        ''' all accepted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddParamertersRow(ByVal row As ParamertersRow)
            ' The row must be detached and must have been created by this table, for example by
            ' NewParamertersRow. Adding a row that already belongs to a table throws
            ' ArgumentException.
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Creates, fills and adds a row in one call, taking one argument per column in column
        ''' order. For example, the twentieth argument, pdfExportMode, lands in element 19 of the
        ''' value array.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddParamertersRow( _
                    ByVal reportXfile As String,  _
                    ByVal username As String,  _
                    ByVal pw As String,  _
                    ByVal Action As Integer,  _
                    ByVal connect As String,  _
                    ByVal actionoutputtype As Integer,  _
                    ByVal actionoutputfilename As String,  _
                    ByVal actionprintername As String,  _
                    ByVal EntityType As String,  _
                    ByVal EntityID As System.Guid,  _
                    ByVal workgroupfolder As String,  _
                    ByVal PageRange As String,  _
                    ByVal pdfCompressed As Boolean,  _
                    ByVal pdfConvertImagesToJpeg As Boolean,  _
                    ByVal pdfDocumentOptions_Application As String,  _
                    ByVal pdfDocumentOptions_Author As String,  _
                    ByVal pdfDocumentOptions_Keywords As String,  _
                    ByVal pdfDocumentOptions_Subject As String,  _
                    ByVal pdfDocumentOptions_Title As String,  _
                    ByVal pdfExportMode As Integer,  _
                    ByVal pdfImageQuality As Integer,  _
                    ByVal pdfNeverEmbeddedFonts As String,  _
                    ByVal pdfPermissionOptions_ChangingPermissions As Integer,  _
                    ByVal pdfPermissionOptions_EnableCoping As Boolean,  _
                    ByVal pdfPermissionOptions_EnableTextAccess As Boolean,  _
                    ByVal pdfPermissionOptions_PrintingPermissions As Integer,  _
                    ByVal pdfPasswordSecurityOptions_OpenPassword As String,  _
                    ByVal pdfPasswordSecurityOptions_PermissionsPassword As String,  _
                    ByVal CSVEncoding As String,  _
                    ByVal CSVTextExportMode As Integer,  _
                    ByVal CSVTextSeparator As String,  _
                    ByVal CSVQuoteStringsWithSeparators As Boolean,  _
                    ByVal IMGExportMode As Integer,  _
                    ByVal IMGFormat As Integer,  _
                    ByVal IMGResolution As Integer,  _
                    ByVal HTMLCharacterSet As String,  _
                    ByVal HTMLEmbedImagesInHTML As Boolean,  _
                    ByVal HTMLExportMode As Integer,  _
                    ByVal HTMLRemoveSecondarySymbols As Boolean,  _
                    ByVal HTMLTitle As String,  _
                    ByVal RTFExportMode As Integer,  _
                    ByVal RTFExportWatermarks As Boolean,  _
                    ByVal TXTEncoding As String,  _
                    ByVal TXTQuoteStringsWithSeparators As Boolean,  _
                    ByVal TXTTextSeparator As String,  _
                    ByVal TXTTextExportMode As Integer,  _
                    ByVal XLSExportHyperlinks As Boolean,  _
                    ByVal XLSExportMode As Integer,  _
                    ByVal XLSSheetName As String,  _
                    ByVal XLSShowGridLines As Boolean,  _
                    ByVal XLSTextExportMode As Integer,  _
                    ByVal XMLIncludeSchema As Boolean,  _
                    ByVal FTPCopy As Boolean,  _
                    ByVal FTPServer As String,  _
                    ByVal FTPUserName As String,  _
                    ByVal FTPPassword As String,  _
                    ByVal EMAILEmail As Boolean,  _
                    ByVal EMAILOption As Integer,  _
                    ByVal EMAILTo As String,  _
                    ByVal EMAILCc As String,  _
                    ByVal EMAILBcc As String,  _
                    ByVal EMAILAttachmentName As String,  _
                    ByVal EMAILSubject As String,  _
                    ByVal EmailBodyHTML As String,  _
                    ByVal EMAILBodyText As String,  _
                    ByVal SQLRunCriteriaAppend As String,  _
                    ByVal SQLRunCriteriaEditable As String) As ParamertersRow
            ' NewRow fills every column from its DefaultValue first, and ItemArray then overwrites
            ' them in column order. Integer, Boolean and Guid arguments can never be Nothing, so
            ' they always replace their defaults: an Action of 0 is stored as 0, not the default
            ' 1. Only a String argument passed as Nothing leaves its column as NewRow set it.
            Dim rowParamertersRow As ParamertersRow = CType(Me.NewRow,ParamertersRow)
            ' The entries are positional and must follow the column order of InitClass, which has
            ' 67 columns from reportXfile to SQLRunCriteriaEditable. A longer array throws. A
            ' shorter one leaves the trailing columns unchanged. Swapping two arguments of the
            ' same type goes undetected.
            Dim columnValuesArray() As Object = New Object() {reportXfile, username, pw, Action, connect, actionoutputtype, actionoutputfilename, actionprintername, EntityType, EntityID, workgroupfolder, PageRange, pdfCompressed, pdfConvertImagesToJpeg, pdfDocumentOptions_Application, pdfDocumentOptions_Author, pdfDocumentOptions_Keywords, pdfDocumentOptions_Subject, pdfDocumentOptions_Title, pdfExportMode, pdfImageQuality, pdfNeverEmbeddedFonts, pdfPermissionOptions_ChangingPermissions, pdfPermissionOptions_EnableCoping, pdfPermissionOptions_EnableTextAccess, pdfPermissionOptions_PrintingPermissions, pdfPasswordSecurityOptions_OpenPassword, pdfPasswordSecurityOptions_PermissionsPassword, CSVEncoding, CSVTextExportMode, CSVTextSeparator, CSVQuoteStringsWithSeparators, IMGExportMode, IMGFormat, IMGResolution, HTMLCharacterSet, HTMLEmbedImagesInHTML, HTMLExportMode, HTMLRemoveSecondarySymbols, HTMLTitle, RTFExportMode, RTFExportWatermarks, TXTEncoding, TXTQuoteStringsWithSeparators, TXTTextSeparator, TXTTextExportMode, XLSExportHyperlinks, XLSExportMode, XLSSheetName, XLSShowGridLines, XLSTextExportMode, XMLIncludeSchema, FTPCopy, FTPServer, FTPUserName, FTPPassword, EMAILEmail, EMAILOption, EMAILTo, EMAILCc, EMAILBcc, EMAILAttachmentName, EMAILSubject, EmailBodyHTML, EMAILBodyText, SQLRunCriteriaAppend, SQLRunCriteriaEditable}
            ' Each entry is converted to its column's DataType. An entry that cannot be converted
            ' throws here, before the row is added, so the table is left unchanged.
            rowParamertersRow.ItemArray = columnValuesArray
            ' Adding the row raises the Changing and Changed events, with DataRowAction.Add.
            Me.Rows.Add(rowParamertersRow)
            ' The returned row is already in Rows, so later property writes on it raise the
            ' table's change events.
            Return rowParamertersRow
        End Function
        
        ''' <summary>
        ''' Lets For Each over the table walk its Rows collection. Overridable, so a subclass can
        ''' change what For Each yields.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            ' Enumerates the rows as DataRow objects, so callers cast each one to ParamertersRow.
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' Returns an empty typed copy of this table's structure, with its column fields bound to
        ''' the copy's own columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' Clone copies the columns without rows. InitVars binds the clone's fields to its own
            ' columns by name.
            Dim cln As ParamertersDataTable = CType(MyBase.Clone,ParamertersDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Returns a table built by the public constructor, with its own 67 columns and defaults.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            ' Clone and Copy use this, so their results are ParamertersDataTable instances and not
            ' plain DataTables.
            Return New ParamertersDataTable()
        End Function
        
        ''' <summary>
        ''' Rebinds every column field by name. The set's InitVars, Clone and the table's
        ''' serialization constructor call it after anything that may replace the table's columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            ' Fields are bound by column name, not by position. Each name must match the one used
            ' in InitClass: "action" for ActionColumn and "EMAILBodyHTML" for EmailBodyHTMLColumn.
            ' A column absent from the table leaves its field Nothing.
            Me.columnreportXfile = MyBase.Columns("reportXfile")
            Me.columnusername = MyBase.Columns("username")
            Me.columnpw = MyBase.Columns("pw")
            ' The stored column name is lowercase "action", while the row property and the table
            ' property are named Action.
            Me.columnAction = MyBase.Columns("action")
            Me.columnconnect = MyBase.Columns("connect")
            Me.columnactionoutputtype = MyBase.Columns("actionoutputtype")
            Me.columnactionoutputfilename = MyBase.Columns("actionoutputfilename")
            Me.columnactionprintername = MyBase.Columns("actionprintername")
            Me.columnEntityType = MyBase.Columns("EntityType")
            ' EntityID is looked up like any other column. Nothing here checks that its DataType
            ' is still Guid.
            Me.columnEntityID = MyBase.Columns("EntityID")
            Me.columnworkgroupfolder = MyBase.Columns("workgroupfolder")
            Me.columnPageRange = MyBase.Columns("PageRange")
            Me.columnpdfCompressed = MyBase.Columns("pdfCompressed")
            Me.columnpdfConvertImagesToJpeg = MyBase.Columns("pdfConvertImagesToJpeg")
            Me.columnpdfDocumentOptions_Application = MyBase.Columns("pdfDocumentOptions_Application")
            Me.columnpdfDocumentOptions_Author = MyBase.Columns("pdfDocumentOptions_Author")
            Me.columnpdfDocumentOptions_Keywords = MyBase.Columns("pdfDocumentOptions_Keywords")
            Me.columnpdfDocumentOptions_Subject = MyBase.Columns("pdfDocumentOptions_Subject")
            Me.columnpdfDocumentOptions_Title = MyBase.Columns("pdfDocumentOptions_Title")
            Me.columnpdfExportMode = MyBase.Columns("pdfExportMode")
            Me.columnpdfImageQuality = MyBase.Columns("pdfImageQuality")
            Me.columnpdfNeverEmbeddedFonts = MyBase.Columns("pdfNeverEmbeddedFonts")
            Me.columnpdfPermissionOptions_ChangingPermissions = MyBase.Columns("pdfPermissionOptions_ChangingPermissions")
            Me.columnpdfPermissionOptions_EnableCoping = MyBase.Columns("pdfPermissionOptions_EnableCoping")
            Me.columnpdfPermissionOptions_EnableTextAccess = MyBase.Columns("pdfPermissionOptions_EnableTextAccess")
            Me.columnpdfPermissionOptions_PrintingPermissions = MyBase.Columns("pdfPermissionOptions_PrintingPermissions")
            Me.columnpdfPasswordSecurityOptions_OpenPassword = MyBase.Columns("pdfPasswordSecurityOptions_OpenPassword")
            Me.columnpdfPasswordSecurityOptions_PermissionsPassword = MyBase.Columns("pdfPasswordSecurityOptions_PermissionsPassword")
            ' The CSV, IMG, HTML, RTF, TXT, XLS, XML, FTP and EMAIL lookups follow in InitClass
            ' order, though the order does not matter here because each lookup is by name.
            Me.columnCSVEncoding = MyBase.Columns("CSVEncoding")
            Me.columnCSVTextExportMode = MyBase.Columns("CSVTextExportMode")
            Me.columnCSVTextSeparator = MyBase.Columns("CSVTextSeparator")
            Me.columnCSVQuoteStringsWithSeparators = MyBase.Columns("CSVQuoteStringsWithSeparators")
            Me.columnIMGExportMode = MyBase.Columns("IMGExportMode")
            Me.columnIMGFormat = MyBase.Columns("IMGFormat")
            Me.columnIMGResolution = MyBase.Columns("IMGResolution")
            Me.columnHTMLCharacterSet = MyBase.Columns("HTMLCharacterSet")
            Me.columnHTMLEmbedImagesInHTML = MyBase.Columns("HTMLEmbedImagesInHTML")
            Me.columnHTMLExportMode = MyBase.Columns("HTMLExportMode")
            Me.columnHTMLRemoveSecondarySymbols = MyBase.Columns("HTMLRemoveSecondarySymbols")
            Me.columnHTMLTitle = MyBase.Columns("HTMLTitle")
            Me.columnRTFExportMode = MyBase.Columns("RTFExportMode")
            Me.columnRTFExportWatermarks = MyBase.Columns("RTFExportWatermarks")
            Me.columnTXTEncoding = MyBase.Columns("TXTEncoding")
            Me.columnTXTQuoteStringsWithSeparators = MyBase.Columns("TXTQuoteStringsWithSeparators")
            Me.columnTXTTextSeparator = MyBase.Columns("TXTTextSeparator")
            Me.columnTXTTextExportMode = MyBase.Columns("TXTTextExportMode")
            Me.columnXLSExportHyperlinks = MyBase.Columns("XLSExportHyperlinks")
            Me.columnXLSExportMode = MyBase.Columns("XLSExportMode")
            Me.columnXLSSheetName = MyBase.Columns("XLSSheetName")
            Me.columnXLSShowGridLines = MyBase.Columns("XLSShowGridLines")
            Me.columnXLSTextExportMode = MyBase.Columns("XLSTextExportMode")
            Me.columnXMLIncludeSchema = MyBase.Columns("XMLIncludeSchema")
            Me.columnFTPCopy = MyBase.Columns("FTPCopy")
            Me.columnFTPServer = MyBase.Columns("FTPServer")
            Me.columnFTPUserName = MyBase.Columns("FTPUserName")
            Me.columnFTPPassword = MyBase.Columns("FTPPassword")
            Me.columnEMAILEmail = MyBase.Columns("EMAILEmail")
            Me.columnEMAILOption = MyBase.Columns("EMAILOption")
            Me.columnEMAILTo = MyBase.Columns("EMAILTo")
            Me.columnEMAILCc = MyBase.Columns("EMAILCc")
            Me.columnEMAILBcc = MyBase.Columns("EMAILBcc")
            Me.columnEMAILAttachmentName = MyBase.Columns("EMAILAttachmentName")
            Me.columnEMAILSubject = MyBase.Columns("EMAILSubject")
            ' The stored column name is "EMAILBodyHTML", while the field and the properties use
            ' the spelling EmailBodyHTML.
            Me.columnEmailBodyHTML = MyBase.Columns("EMAILBodyHTML")
            Me.columnEMAILBodyText = MyBase.Columns("EMAILBodyText")
            Me.columnSQLRunCriteriaAppend = MyBase.Columns("SQLRunCriteriaAppend")
            ' This is the last lookup. A field whose column is missing stays Nothing, and any row
            ' property that uses it then fails when called.
            Me.columnSQLRunCriteriaEditable = MyBase.Columns("SQLRunCriteriaEditable")
        End Sub
        
        ''' <summary>
        ''' Creates the 67 columns with their names, types and XML mapping, then assigns defaults.
        ''' The public constructor calls it between BeginInit and EndInit.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            ' Columns are added in the same order as the value array in AddParamertersRow.
            ' ItemArray is positional, so inserting, removing or moving a column here also means
            ' changing that array. MappingType.Element writes each column as a child element in
            ' XML, not as an attribute.
            Me.columnreportXfile = New Global.System.Data.DataColumn("reportXfile", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            ' Columns.Add throws DuplicateNameException if a column of that name already exists,
            ' so running InitClass twice on one table would fail at this point.
            MyBase.Columns.Add(Me.columnreportXfile)
            ' Each following pair creates a column with no expression and adds it. The order of
            ' the Add calls fixes the ItemArray positions.
            Me.columnusername = New Global.System.Data.DataColumn("username", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnusername)
            Me.columnpw = New Global.System.Data.DataColumn("pw", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpw)
            ' An Integer column whose stored name is lowercase, while its field and properties use
            ' Action.
            Me.columnAction = New Global.System.Data.DataColumn("action", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            ' These extended properties record the names the row and table use for the column
            ' stored as "action". They are a metadata bag and rename nothing.
            Me.columnAction.ExtendedProperties.Add("Generator_ColumnPropNameInRow", "Action")
            Me.columnAction.ExtendedProperties.Add("Generator_ColumnPropNameInTable", "ActionColumn")
            Me.columnAction.ExtendedProperties.Add("Generator_ColumnVarNameInTable", "columnAction")
            Me.columnAction.ExtendedProperties.Add("Generator_UserColumnName", "action")
            MyBase.Columns.Add(Me.columnAction)
            Me.columnconnect = New Global.System.Data.DataColumn("connect", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnconnect)
            Me.columnactionoutputtype = New Global.System.Data.DataColumn("actionoutputtype", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnactionoutputtype)
            Me.columnactionoutputfilename = New Global.System.Data.DataColumn("actionoutputfilename", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnactionoutputfilename)
            Me.columnactionprintername = New Global.System.Data.DataColumn("actionprintername", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnactionprintername)
            Me.columnEntityType = New Global.System.Data.DataColumn("EntityType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEntityType)
            ' A Guid-typed column. Values must unbox to Guid, as the EntityID getter expects.
            Me.columnEntityID = New Global.System.Data.DataColumn("EntityID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEntityID)
            Me.columnworkgroupfolder = New Global.System.Data.DataColumn("workgroupfolder", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnworkgroupfolder)
            Me.columnPageRange = New Global.System.Data.DataColumn("PageRange", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPageRange)
            ' The first Boolean column. Its cells are written to XML as true or false.
            Me.columnpdfCompressed = New Global.System.Data.DataColumn("pdfCompressed", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfCompressed)
            Me.columnpdfConvertImagesToJpeg = New Global.System.Data.DataColumn("pdfConvertImagesToJpeg", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfConvertImagesToJpeg)
            Me.columnpdfDocumentOptions_Application = New Global.System.Data.DataColumn("pdfDocumentOptions_Application", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfDocumentOptions_Application)
            Me.columnpdfDocumentOptions_Author = New Global.System.Data.DataColumn("pdfDocumentOptions_Author", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfDocumentOptions_Author)
            Me.columnpdfDocumentOptions_Keywords = New Global.System.Data.DataColumn("pdfDocumentOptions_Keywords", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfDocumentOptions_Keywords)
            Me.columnpdfDocumentOptions_Subject = New Global.System.Data.DataColumn("pdfDocumentOptions_Subject", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfDocumentOptions_Subject)
            Me.columnpdfDocumentOptions_Title = New Global.System.Data.DataColumn("pdfDocumentOptions_Title", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfDocumentOptions_Title)
            Me.columnpdfExportMode = New Global.System.Data.DataColumn("pdfExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfExportMode)
            Me.columnpdfImageQuality = New Global.System.Data.DataColumn("pdfImageQuality", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfImageQuality)
            Me.columnpdfNeverEmbeddedFonts = New Global.System.Data.DataColumn("pdfNeverEmbeddedFonts", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfNeverEmbeddedFonts)
            Me.columnpdfPermissionOptions_ChangingPermissions = New Global.System.Data.DataColumn("pdfPermissionOptions_ChangingPermissions", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfPermissionOptions_ChangingPermissions)
            Me.columnpdfPermissionOptions_EnableCoping = New Global.System.Data.DataColumn("pdfPermissionOptions_EnableCoping", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfPermissionOptions_EnableCoping)
            Me.columnpdfPermissionOptions_EnableTextAccess = New Global.System.Data.DataColumn("pdfPermissionOptions_EnableTextAccess", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfPermissionOptions_EnableTextAccess)
            Me.columnpdfPermissionOptions_PrintingPermissions = New Global.System.Data.DataColumn("pdfPermissionOptions_PrintingPermissions", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfPermissionOptions_PrintingPermissions)
            Me.columnpdfPasswordSecurityOptions_OpenPassword = New Global.System.Data.DataColumn("pdfPasswordSecurityOptions_OpenPassword", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfPasswordSecurityOptions_OpenPassword)
            Me.columnpdfPasswordSecurityOptions_PermissionsPassword = New Global.System.Data.DataColumn("pdfPasswordSecurityOptions_PermissionsPassword", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfPasswordSecurityOptions_PermissionsPassword)
            Me.columnCSVEncoding = New Global.System.Data.DataColumn("CSVEncoding", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCSVEncoding)
            Me.columnCSVTextExportMode = New Global.System.Data.DataColumn("CSVTextExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCSVTextExportMode)
            ' Separators are plain String columns, not Char, so a value of several characters is
            ' stored as given.
            Me.columnCSVTextSeparator = New Global.System.Data.DataColumn("CSVTextSeparator", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCSVTextSeparator)
            Me.columnCSVQuoteStringsWithSeparators = New Global.System.Data.DataColumn("CSVQuoteStringsWithSeparators", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCSVQuoteStringsWithSeparators)
            Me.columnIMGExportMode = New Global.System.Data.DataColumn("IMGExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMGExportMode)
            Me.columnIMGFormat = New Global.System.Data.DataColumn("IMGFormat", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMGFormat)
            Me.columnIMGResolution = New Global.System.Data.DataColumn("IMGResolution", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMGResolution)
            Me.columnHTMLCharacterSet = New Global.System.Data.DataColumn("HTMLCharacterSet", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHTMLCharacterSet)
            Me.columnHTMLEmbedImagesInHTML = New Global.System.Data.DataColumn("HTMLEmbedImagesInHTML", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHTMLEmbedImagesInHTML)
            Me.columnHTMLExportMode = New Global.System.Data.DataColumn("HTMLExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHTMLExportMode)
            Me.columnHTMLRemoveSecondarySymbols = New Global.System.Data.DataColumn("HTMLRemoveSecondarySymbols", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHTMLRemoveSecondarySymbols)
            Me.columnHTMLTitle = New Global.System.Data.DataColumn("HTMLTitle", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHTMLTitle)
            Me.columnRTFExportMode = New Global.System.Data.DataColumn("RTFExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRTFExportMode)
            Me.columnRTFExportWatermarks = New Global.System.Data.DataColumn("RTFExportWatermarks", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRTFExportWatermarks)
            Me.columnTXTEncoding = New Global.System.Data.DataColumn("TXTEncoding", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTXTEncoding)
            Me.columnTXTQuoteStringsWithSeparators = New Global.System.Data.DataColumn("TXTQuoteStringsWithSeparators", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTXTQuoteStringsWithSeparators)
            Me.columnTXTTextSeparator = New Global.System.Data.DataColumn("TXTTextSeparator", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTXTTextSeparator)
            Me.columnTXTTextExportMode = New Global.System.Data.DataColumn("TXTTextExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTXTTextExportMode)
            Me.columnXLSExportHyperlinks = New Global.System.Data.DataColumn("XLSExportHyperlinks", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnXLSExportHyperlinks)
            Me.columnXLSExportMode = New Global.System.Data.DataColumn("XLSExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnXLSExportMode)
            Me.columnXLSSheetName = New Global.System.Data.DataColumn("XLSSheetName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnXLSSheetName)
            Me.columnXLSShowGridLines = New Global.System.Data.DataColumn("XLSShowGridLines", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnXLSShowGridLines)
            Me.columnXLSTextExportMode = New Global.System.Data.DataColumn("XLSTextExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnXLSTextExportMode)
            Me.columnXMLIncludeSchema = New Global.System.Data.DataColumn("XMLIncludeSchema", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnXMLIncludeSchema)
            Me.columnFTPCopy = New Global.System.Data.DataColumn("FTPCopy", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFTPCopy)
            Me.columnFTPServer = New Global.System.Data.DataColumn("FTPServer", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFTPServer)
            Me.columnFTPUserName = New Global.System.Data.DataColumn("FTPUserName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFTPUserName)
            Me.columnFTPPassword = New Global.System.Data.DataColumn("FTPPassword", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFTPPassword)
            Me.columnEMAILEmail = New Global.System.Data.DataColumn("EMAILEmail", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILEmail)
            Me.columnEMAILOption = New Global.System.Data.DataColumn("EMAILOption", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILOption)
            Me.columnEMAILTo = New Global.System.Data.DataColumn("EMAILTo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILTo)
            Me.columnEMAILCc = New Global.System.Data.DataColumn("EMAILCc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILCc)
            Me.columnEMAILBcc = New Global.System.Data.DataColumn("EMAILBcc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILBcc)
            Me.columnEMAILAttachmentName = New Global.System.Data.DataColumn("EMAILAttachmentName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILAttachmentName)
            Me.columnEMAILSubject = New Global.System.Data.DataColumn("EMAILSubject", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILSubject)
            ' Created like the others, under the stored name "EMAILBodyHTML".
            Me.columnEmailBodyHTML = New Global.System.Data.DataColumn("EMAILBodyHTML", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            ' Same as for "action": these properties record the EmailBodyHTML names for the column
            ' stored as "EMAILBodyHTML".
            Me.columnEmailBodyHTML.ExtendedProperties.Add("Generator_ColumnPropNameInRow", "EmailBodyHTML")
            Me.columnEmailBodyHTML.ExtendedProperties.Add("Generator_ColumnPropNameInTable", "EmailBodyHTMLColumn")
            Me.columnEmailBodyHTML.ExtendedProperties.Add("Generator_ColumnVarNameInTable", "columnEmailBodyHTML")
            Me.columnEmailBodyHTML.ExtendedProperties.Add("Generator_UserColumnName", "EMAILBodyHTML")
            ' Added only after its extended properties are set, the same order as for "action"
            ' above.
            MyBase.Columns.Add(Me.columnEmailBodyHTML)
            Me.columnEMAILBodyText = New Global.System.Data.DataColumn("EMAILBodyText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILBodyText)
            Me.columnSQLRunCriteriaAppend = New Global.System.Data.DataColumn("SQLRunCriteriaAppend", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSQLRunCriteriaAppend)
            Me.columnSQLRunCriteriaEditable = New Global.System.Data.DataColumn("SQLRunCriteriaEditable", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            ' SQLRunCriteriaEditable is the 67th and last column, matching the last entry of the
            ' value array.
            MyBase.Columns.Add(Me.columnSQLRunCriteriaEditable)
            ' Defaults are assigned after every column exists, and they apply only to rows made by
            ' NewRow from then on. Rows that already exist keep their values.
            Me.columnreportXfile.DefaultValue = CType("",String)
            Me.columnusername.DefaultValue = CType("",String)
            Me.columnpw.DefaultValue = CType("",String)
            ' Action defaults to 1, not 0, so a row from NewParamertersRow starts at 1. Nothing
            ' here restricts the range; any Integer is accepted.
            Me.columnAction.DefaultValue = CType(1,Integer)
            Me.columnconnect.DefaultValue = CType("",String)
            ' actionoutputtype also defaults to 1, unlike the other integer columns, which default
            ' to 0.
            Me.columnactionoutputtype.DefaultValue = CType(1,Integer)
            Me.columnactionoutputfilename.DefaultValue = CType("",String)
            ' actionprintername gets no default, so it is DBNull on a new row and its getter
            ' throws until a value is set.
            Me.columnEntityType.DefaultValue = CType("",String)
            ' EntityID has no default either. A new row holds DBNull there, and reading EntityID
            ' throws until a Guid is assigned.
            Me.columnworkgroupfolder.DefaultValue = CType("",String)
            Me.columnPageRange.DefaultValue = CType("",String)
            ' pdfCompressed and pdfConvertImagesToJpeg default to True, so a row that never sets
            ' them reads True.
            Me.columnpdfCompressed.DefaultValue = CType(true,Boolean)
            Me.columnpdfConvertImagesToJpeg.DefaultValue = CType(true,Boolean)
            Me.columnpdfDocumentOptions_Application.DefaultValue = CType("",String)
            Me.columnpdfDocumentOptions_Author.DefaultValue = CType("",String)
            Me.columnpdfDocumentOptions_Keywords.DefaultValue = CType("",String)
            Me.columnpdfDocumentOptions_Subject.DefaultValue = CType("",String)
            Me.columnpdfDocumentOptions_Title.DefaultValue = CType("",String)
            ' The PDF integer settings all default to 0, starting with pdfExportMode.
            Me.columnpdfExportMode.DefaultValue = CType(0,Integer)
            ' pdfImageQuality is stored as a plain Integer defaulting to 0; no range is enforced
            ' here.
            Me.columnpdfImageQuality.DefaultValue = CType(0,Integer)
            Me.columnpdfNeverEmbeddedFonts.DefaultValue = CType("",String)
            Me.columnpdfPermissionOptions_ChangingPermissions.DefaultValue = CType(0,Integer)
            ' The PDF permission flags default to False, and the permission levels default to 0.
            Me.columnpdfPermissionOptions_EnableCoping.DefaultValue = CType(false,Boolean)
            Me.columnpdfPermissionOptions_EnableTextAccess.DefaultValue = CType(false,Boolean)
            Me.columnpdfPermissionOptions_PrintingPermissions.DefaultValue = CType(0,Integer)
            Me.columnpdfPasswordSecurityOptions_OpenPassword.DefaultValue = CType("",String)
            Me.columnpdfPasswordSecurityOptions_PermissionsPassword.DefaultValue = CType("",String)
            Me.columnCSVEncoding.DefaultValue = CType("",String)
            Me.columnCSVTextExportMode.DefaultValue = CType(0,Integer)
            ' The CSV separator defaults to a comma. Any string is accepted, including an empty
            ' one or a value longer than one character.
            Me.columnCSVTextSeparator.DefaultValue = CType(",",String)
            ' CSV quoting defaults to False, while TXT quoting (set below) defaults to True.
            Me.columnCSVQuoteStringsWithSeparators.DefaultValue = CType(false,Boolean)
            ' The three IMG integer columns default to 0.
            Me.columnIMGExportMode.DefaultValue = CType(0,Integer)
            Me.columnIMGFormat.DefaultValue = CType(0,Integer)
            Me.columnIMGResolution.DefaultValue = CType(0,Integer)
            Me.columnHTMLCharacterSet.DefaultValue = CType("",String)
            Me.columnHTMLEmbedImagesInHTML.DefaultValue = CType(false,Boolean)
            Me.columnHTMLExportMode.DefaultValue = CType(0,Integer)
            Me.columnHTMLRemoveSecondarySymbols.DefaultValue = CType(false,Boolean)
            Me.columnHTMLTitle.DefaultValue = CType("",String)
            Me.columnRTFExportMode.DefaultValue = CType(0,Integer)
            ' RTFExportWatermarks defaults to True.
            Me.columnRTFExportWatermarks.DefaultValue = CType(true,Boolean)
            Me.columnTXTEncoding.DefaultValue = CType("",String)
            Me.columnTXTQuoteStringsWithSeparators.DefaultValue = CType(true,Boolean)
            ' The TXT separator also defaults to a comma.
            Me.columnTXTTextSeparator.DefaultValue = CType(",",String)
            Me.columnTXTTextExportMode.DefaultValue = CType(0,Integer)
            ' XLSExportHyperlinks defaults to True. XLSShowGridLines defaults to False.
            Me.columnXLSExportHyperlinks.DefaultValue = CType(true,Boolean)
            Me.columnXLSExportMode.DefaultValue = CType(0,Integer)
            Me.columnXLSSheetName.DefaultValue = CType("",String)
            Me.columnXLSShowGridLines.DefaultValue = CType(false,Boolean)
            Me.columnXLSTextExportMode.DefaultValue = CType(0,Integer)
            ' XMLIncludeSchema defaults to False. It is an ordinary row value and nothing here
            ' ties it to the set's SchemaSerializationMode.
            Me.columnXMLIncludeSchema.DefaultValue = CType(false,Boolean)
            ' The FTP flag defaults to False, and the three FTP text columns that follow default
            ' to "".
            Me.columnFTPCopy.DefaultValue = CType(false,Boolean)
            Me.columnFTPServer.DefaultValue = CType("",String)
            Me.columnFTPUserName.DefaultValue = CType("",String)
            Me.columnFTPPassword.DefaultValue = CType("",String)
            ' EMAILEmail defaults to False and EMAILOption to 0.
            Me.columnEMAILEmail.DefaultValue = CType(false,Boolean)
            Me.columnEMAILOption.DefaultValue = CType(0,Integer)
            ' EMAILTo defaults to a single space, not the empty string every other text column
            ' uses. A new row's EMAILTo is therefore not equal to "".
            Me.columnEMAILTo.DefaultValue = CType(" ",String)
            Me.columnEMAILCc.DefaultValue = CType("",String)
            Me.columnEMAILBcc.DefaultValue = CType("",String)
            Me.columnEMAILAttachmentName.DefaultValue = CType("",String)
            Me.columnEMAILSubject.DefaultValue = CType("",String)
            Me.columnEmailBodyHTML.DefaultValue = CType("",String)
            ' This is the last default. SQLRunCriteriaAppend and SQLRunCriteriaEditable get none,
            ' so both are DBNull on a new row.
            Me.columnEMAILBodyText.DefaultValue = CType("",String)
        End Sub
        
        ''' <summary>
        ''' A typed wrapper over NewRow, so callers get a ParamertersRow without casting.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewParamertersRow() As ParamertersRow
            ' The row is detached until it is passed to AddParamertersRow. Its values are the
            ' column defaults, so actionprintername, EntityID and the two SQLRunCriteria columns
            ' are DBNull.
            Return CType(Me.NewRow,ParamertersRow)
        End Function
        
        ''' <summary>
        ''' Overrides the base factory so that each row this table creates is a ParamertersRow bound
        ''' to this table.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            ' NewRow calls this. Returning the typed row is what makes every cast to
            ' ParamertersRow in this file succeed for rows of this table.
            Return New ParamertersRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            ' Tells DataTable which element type to use when it builds row arrays, so those arrays
            ' hold ParamertersRow.
            Return GetType(ParamertersRow)
        End Function
        
        ''' <summary>
        ''' Forwards the base RowChanged notification as the typed ParamertersRowChanged event.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' The base runs first, so handlers of DataTable.RowChanged see the change before the
            ' typed event fires.
            MyBase.OnRowChanged(e)
            ' The event argument object is created only when a handler is attached.
            If (Not (Me.ParamertersRowChangedEvent) Is Nothing) Then
                ' e.Row is cast to ParamertersRow, which NewRowFromBuilder guarantees for every
                ' row of this table.
                RaiseEvent ParamertersRowChanged(Me, New ParamertersRowChangeEvent(CType(e.Row,ParamertersRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards RowChanging as ParamertersRowChanging, with the same row and action.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' The base runs first. An exception thrown by any handler cancels the pending change.
            MyBase.OnRowChanging(e)
            ' As with RowChanged, the argument object is built only when someone is listening.
            If (Not (Me.ParamertersRowChangingEvent) Is Nothing) Then
                RaiseEvent ParamertersRowChanging(Me, New ParamertersRowChangeEvent(CType(e.Row,ParamertersRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards RowDeleted as ParamertersRowDeleted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Raised after the row is marked Deleted. Reading its current values inside a handler
            ' throws DeletedRowInaccessibleException.
            MyBase.OnRowDeleted(e)
            ' As in the other three overrides, the handler check comes before the event argument
            ' is built.
            If (Not (Me.ParamertersRowDeletedEvent) Is Nothing) Then
                RaiseEvent ParamertersRowDeleted(Me, New ParamertersRowChangeEvent(CType(e.Row,ParamertersRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards RowDeleting as ParamertersRowDeleting.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Raised before the row is marked Deleted, while its values can still be read.
            MyBase.OnRowDeleting(e)
            If (Not (Me.ParamertersRowDeletingEvent) Is Nothing) Then
                RaiseEvent ParamertersRowDeleting(Me, New ParamertersRowChangeEvent(CType(e.Row,ParamertersRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Removes the row from Rows. Passing a row that is not in this table throws
        ''' ArgumentException.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveParamertersRow(ByVal row As ParamertersRow)
            ' Rows.Remove deletes and detaches the row in one step. Unlike Delete, it leaves
            ' nothing for RejectChanges to restore.
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Publishes the schema of a ParamertersDataTable serialized by itself, as named by the
        ''' table's XmlSchemaProvider attribute. The type expects an optional inline schema followed
        ''' by one diffgram element, and it carries two fixed attributes.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            ' Returns the schema type used when a ParamertersDataTable is serialized on its own.
            ' Like GetTypedDataSetSchema, it adds the owning set's schema to xs only if no
            ' byte-identical copy is there.
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            ' A full set is built only to read its Namespace and its schema.
            Dim ds As AutoRunParameters = New AutoRunParameters()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            ' The first wildcard allows an optional, repeating inline schema, drawn from the XML
            ' Schema namespace. Lax processing validates those elements only where a declaration
            ' is known.
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            ' Decimal.MaxValue is how the XmlSchema object model expresses maxOccurs="unbounded".
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            ' The second wildcard is the diffgram element that carries the rows. With MinOccurs 1
            ' and the default MaxOccurs of 1, exactly one is required.
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            ' The fixed attribute values tie the serialized table to this set's namespace and to
            ' the ParamertersDataTable type name, so any other value fails validation.
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "ParamertersDataTable"
            type.Attributes.Add(attribute2)
            ' The sequence holding both wildcards becomes the content model of the type.
            type.Particle = sequence
            ' The set's schema is taken from a fresh instance, so it reflects InitClass, not any
            ' schema merged into a live instance.
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' From here the steps match GetTypedDataSetSchema exactly. A change to the comparison
            ' in one method belongs in the other as well.
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    ' The set schema is written once. Only s2 is rewritten inside the loop.
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        ' Truncated before each write because the same stream is reused for every
                        ' candidate schema.
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            ' Stops at the first unequal byte pair or at the end of s1; reaching
                            ' the end is taken as a match and the existing schema is reused.
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    ' Runs even when Write or the enumerator throws.
                    If (Not (s1) Is Nothing) Then
                        ' Also runs when the match branch returns early from inside the loop.
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            ' No identical schema was registered, so this one is added.
            xs.Add(dsSchema)
            ' The returned type does not depend on whether the schema was added.
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ParamertersRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' The owner table, cached once by the constructor. Every typed property reads its column
        ''' object through this field.
        ''' </summary>
        Private tableParamerters As ParamertersDataTable
        
        ''' <summary>
        ''' The table's NewRowFromBuilder calls this with the builder that the base DataTable
        ''' supplies.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            ' The base constructor ties the row to the builder's table, which is the Table read on
            ' the next line.
            MyBase.New(rb)
            ' The row's table is cached once. A row never moves between tables, so the cache stays
            ' valid for the row's lifetime.
            Me.tableParamerters = CType(Me.Table,ParamertersDataTable)
        End Sub
        
        ''' <summary>
        ''' Typed access to element 0, "reportXfile". Reads use the default row version, so during
        ''' BeginEdit the proposed value is returned before EndEdit commits it.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property reportXfile() As String
            Get
                ' A DBNull value fails the cast and is reported as StrongTypingException. The
                ' default is "", so this happens only after DBNull has been stored explicitly, for
                ' example by SetreportXfileNull.
                Try 
                    Return CType(Me(Me.tableParamerters.reportXfileColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'reportXfile' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                ' The value is stored in the current version. If the row is in a table, the
                ' Changing and Changed events fire.
                Me(Me.tableParamerters.reportXfileColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "username" as String. A write on a row in the table raises ParamertersRowChanging
        ''' and then ParamertersRowChanged with DataRowAction.Change, unless the row is inside an
        ''' edit begun with BeginEdit.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property username() As String
            Get
                ' This throws StrongTypingException only when username holds DBNull. A new row
                ' reads "".
                Try 
                    Return CType(Me(Me.tableParamerters.usernameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'username' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.usernameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "pw" as String. The getter translates only InvalidCastException, so any other
        ''' exception from the row indexer passes through unchanged.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pw() As String
            Get
                ' The default is "", so pw reads as an empty string until it is set. DBNull, for
                ' example after SetpwNull, makes this throw.
                Try 
                    Return CType(Me(Me.tableParamerters.pwColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pw' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pwColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer view of the column stored as "action". For example, a row made by
        ''' NewParamertersRow reads 1 here, and AddParamertersRow with an Action argument of 0 makes
        ''' it read 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Action() As Integer
            Get
                ' The cast to Integer fails on DBNull, and the failure is rethrown as
                ' StrongTypingException. A new row reads 1.
                Try 
                    Return CType(Me(Me.tableParamerters.ActionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'action' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.ActionColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "connect" as String. The StrongTypingException keeps the original
        ''' InvalidCastException as its InnerException.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property connect() As String
            Get
                ' connect defaults to "". It throws only when DBNull has been stored.
                Try 
                    Return CType(Me(Me.tableParamerters.connectColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'connect' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.connectColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "actionoutputtype". Any Integer can be assigned, including negative
        ''' values, because no range is checked.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property actionoutputtype() As Integer
            Get
                ' A new row reads 1, the same default as Action. DBNull makes this throw.
                Try 
                    Return CType(Me(Me.tableParamerters.actionoutputtypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'actionoutputtype' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.actionoutputtypeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "actionoutputfilename" as String. The text is stored as given, with no check on
        ''' its form.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property actionoutputfilename() As String
            Get
                ' The default is "". Check IsactionoutputfilenameNull first if DBNull may have
                ' been stored.
                Try 
                    Return CType(Me(Me.tableParamerters.actionoutputfilenameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'actionoutputfilename' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.actionoutputfilenameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' One of four columns without a default, with EntityID and the two SQLRunCriteria columns.
        ''' Passing Nothing for it to AddParamertersRow leaves DBNull, and this getter then throws.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property actionprintername() As String
            Get
                ' This column has no default, so reading a fresh row throws here. Check
                ' IsactionprinternameNull before reading.
                Try 
                    Return CType(Me(Me.tableParamerters.actionprinternameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'actionprintername' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.actionprinternameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "EntityType" as free text. Nothing in this class relates its value to EntityID.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EntityType() As String
            Get
                ' EntityType defaults to "" and throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.EntityTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EntityType' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EntityTypeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Guid view of element 9. Rows added by the long AddParamertersRow overload always have a
        ''' value here, because its Guid parameter cannot be Nothing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EntityID() As Global.System.Guid
            Get
                ' The cast to Guid is an unboxing, which fails on DBNull. With no default, every
                ' new row throws here until EntityID is assigned. Use IsEntityIDNull to test
                ' first.
                Try 
                    Return CType(Me(Me.tableParamerters.EntityIDColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EntityID' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EntityIDColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "workgroupfolder" as String, stored without any check.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property workgroupfolder() As String
            Get
                ' workgroupfolder defaults to "". It throws only after DBNull is stored.
                Try 
                    Return CType(Me(Me.tableParamerters.workgroupfolderColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'workgroupfolder' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.workgroupfolderColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "PageRange", element 11. A write raises the row change events like every other
        ''' setter in this class.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PageRange() As String
            Get
                ' PageRange is kept as free text with default "". Nothing here parses or checks
                ' its format.
                Try 
                    Return CType(Me(Me.tableParamerters.PageRangeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PageRange' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.PageRangeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean view of element 12. AddParamertersRow takes a Boolean for this column, so rows
        ''' added through it always replace the True default with the argument.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfCompressed() As Boolean
            Get
                ' This reads True on a new row. DBNull makes the Boolean cast fail.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfCompressedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfCompressed' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfCompressedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean view of element 13. As with pdfCompressed, only rows filled through
        ''' NewParamertersRow and left unset keep the True default.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfConvertImagesToJpeg() As Boolean
            Get
                ' Defaults to True like pdfCompressed. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfConvertImagesToJpegColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfConvertImagesToJpeg' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfConvertImagesToJpegColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The first of five pdfDocumentOptions text properties, all String with default "".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfDocumentOptions_Application() As String
            Get
                ' Defaults to "". The line-wrapped message text joins into the same sentence used
                ' for the other columns.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfDocumentOptions_ApplicationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfDocumentOptions_Application' in table 'Paramerters' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfDocumentOptions_ApplicationColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "pdfDocumentOptions_Author", element 15, read and written as String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfDocumentOptions_Author() As String
            Get
                ' Defaults to "". Throws StrongTypingException only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfDocumentOptions_AuthorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfDocumentOptions_Author' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfDocumentOptions_AuthorColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "pdfDocumentOptions_Keywords" is one String, so any separator between keywords is
        ''' kept as written.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfDocumentOptions_Keywords() As String
            Get
                ' Defaults to "". The message is split across lines but reads as one sentence.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfDocumentOptions_KeywordsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfDocumentOptions_Keywords' in table 'Paramerters' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfDocumentOptions_KeywordsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "pdfDocumentOptions_Subject", element 17, read and written as String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfDocumentOptions_Subject() As String
            Get
                ' Defaults to "". Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfDocumentOptions_SubjectColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfDocumentOptions_Subject' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfDocumentOptions_SubjectColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "pdfDocumentOptions_Title", element 18, read and written as String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfDocumentOptions_Title() As String
            Get
                ' Defaults to "". Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfDocumentOptions_TitleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfDocumentOptions_Title' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfDocumentOptions_TitleColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "pdfExportMode". No named values are attached to it here, so the number
        ''' is stored as given.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfExportMode() As Integer
            Get
                ' Reads 0 on a new row. DBNull makes the Integer cast fail.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfExportModeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "pdfImageQuality", element 20. Assigning 150 or -1 is stored unchanged.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfImageQuality() As Integer
            Get
                ' Reads 0 on a new row. No range is applied when reading or writing.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfImageQualityColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfImageQuality' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfImageQualityColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "pdfNeverEmbeddedFonts", element 21, read and written as one String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfNeverEmbeddedFonts() As String
            Get
                ' Stored as a String, not a list, with default "". Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfNeverEmbeddedFontsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfNeverEmbeddedFonts' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfNeverEmbeddedFontsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "pdfPermissionOptions_ChangingPermissions", element 22.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfPermissionOptions_ChangingPermissions() As Integer
            Get
                ' Reads 0 on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfPermissionOptions_ChangingPermissionsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfPermissionOptions_ChangingPermissions' in table 'Paramerter"& _ 
                            "s' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfPermissionOptions_ChangingPermissionsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column "pdfPermissionOptions_EnableCoping", element 23. The column, field and
        ''' property all use this name.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfPermissionOptions_EnableCoping() As Boolean
            Get
                ' Reads False on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfPermissionOptions_EnableCopingColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfPermissionOptions_EnableCoping' in table 'Paramerters' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfPermissionOptions_EnableCopingColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column "pdfPermissionOptions_EnableTextAccess", element 24.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfPermissionOptions_EnableTextAccess() As Boolean
            Get
                ' Reads False on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfPermissionOptions_EnableTextAccessColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfPermissionOptions_EnableTextAccess' in table 'Paramerters' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfPermissionOptions_EnableTextAccessColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "pdfPermissionOptions_PrintingPermissions", element 25.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfPermissionOptions_PrintingPermissions() As Integer
            Get
                ' Reads 0 on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfPermissionOptions_PrintingPermissionsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfPermissionOptions_PrintingPermissions' in table 'Paramerters"& _ 
                            "' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfPermissionOptions_PrintingPermissionsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text column "pdfPasswordSecurityOptions_OpenPassword", element 26. It is written to XML
        ''' and serialized data like any other column.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfPasswordSecurityOptions_OpenPassword() As String
            Get
                ' Defaults to "". Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfPasswordSecurityOptions_OpenPasswordColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfPasswordSecurityOptions_OpenPassword' in table 'Paramerters' "& _ 
                            "is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfPasswordSecurityOptions_OpenPasswordColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text column "pdfPasswordSecurityOptions_PermissionsPassword", element 27. It is
        ''' serialized with the rest of the row.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pdfPasswordSecurityOptions_PermissionsPassword() As String
            Get
                ' Defaults to "". Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.pdfPasswordSecurityOptions_PermissionsPasswordColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfPasswordSecurityOptions_PermissionsPassword' in table 'Paramer"& _ 
                            "ters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfPasswordSecurityOptions_PermissionsPasswordColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "CSVEncoding", element 28, read and written as String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CSVEncoding() As String
            Get
                ' The encoding is kept as a String, default "". Nothing here checks that it names
                ' a real encoding.
                Try 
                    Return CType(Me(Me.tableParamerters.CSVEncodingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CSVEncoding' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.CSVEncodingColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "CSVTextExportMode", element 29.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CSVTextExportMode() As Integer
            Get
                ' Reads 0 on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.CSVTextExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CSVTextExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.CSVTextExportModeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "CSVTextSeparator", element 30. For example, assigning ";" replaces the ","
        ''' default, and IsCSVTextSeparatorNull stays False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CSVTextSeparator() As String
            Get
                ' Reads "," on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.CSVTextSeparatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CSVTextSeparator' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.CSVTextSeparatorColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column "CSVQuoteStringsWithSeparators", element 31.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CSVQuoteStringsWithSeparators() As Boolean
            Get
                ' Reads False on a new row, unlike the TXT counterpart, which reads True.
                Try 
                    Return CType(Me(Me.tableParamerters.CSVQuoteStringsWithSeparatorsColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CSVQuoteStringsWithSeparators' in table 'Paramerters' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.CSVQuoteStringsWithSeparatorsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "IMGExportMode", element 32.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IMGExportMode() As Integer
            Get
                ' Reads 0 on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.IMGExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMGExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.IMGExportModeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "IMGFormat", element 33. The number is stored as given, without a lookup.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IMGFormat() As Integer
            Get
                ' Reads 0 on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.IMGFormatColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMGFormat' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.IMGFormatColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "IMGResolution", element 34.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IMGResolution() As Integer
            Get
                ' Reads 0 on a new row. No minimum is enforced, so 0 and negative values are
                ' stored as given.
                Try 
                    Return CType(Me(Me.tableParamerters.IMGResolutionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMGResolution' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.IMGResolutionColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "HTMLCharacterSet", element 35, read and written as String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HTMLCharacterSet() As String
            Get
                ' Defaults to "". Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.HTMLCharacterSetColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HTMLCharacterSet' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.HTMLCharacterSetColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column "HTMLEmbedImagesInHTML", element 36.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HTMLEmbedImagesInHTML() As Boolean
            Get
                ' Reads False on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.HTMLEmbedImagesInHTMLColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HTMLEmbedImagesInHTML' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.HTMLEmbedImagesInHTMLColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "HTMLExportMode", element 37.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HTMLExportMode() As Integer
            Get
                ' Reads 0 on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.HTMLExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HTMLExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.HTMLExportModeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column "HTMLRemoveSecondarySymbols", element 38.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HTMLRemoveSecondarySymbols() As Boolean
            Get
                ' Reads False on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.HTMLRemoveSecondarySymbolsColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HTMLRemoveSecondarySymbols' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.HTMLRemoveSecondarySymbolsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "HTMLTitle", element 39, read and written as String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HTMLTitle() As String
            Get
                ' Defaults to "". Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.HTMLTitleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HTMLTitle' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.HTMLTitleColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "RTFExportMode", element 40.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RTFExportMode() As Integer
            Get
                ' Reads 0 on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.RTFExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RTFExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.RTFExportModeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column "RTFExportWatermarks", element 41, one of the Boolean columns that
        ''' default to True.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RTFExportWatermarks() As Boolean
            Get
                ' Reads True on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.RTFExportWatermarksColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RTFExportWatermarks' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.RTFExportWatermarksColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "TXTEncoding", element 42, read and written as String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TXTEncoding() As String
            Get
                ' Defaults to "". No check is made that it names a valid encoding.
                Try 
                    Return CType(Me(Me.tableParamerters.TXTEncodingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TXTEncoding' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.TXTEncodingColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column "TXTQuoteStringsWithSeparators", element 43.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TXTQuoteStringsWithSeparators() As Boolean
            Get
                ' Reads True on a new row, unlike CSVQuoteStringsWithSeparators, which reads
                ' False.
                Try 
                    Return CType(Me(Me.tableParamerters.TXTQuoteStringsWithSeparatorsColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TXTQuoteStringsWithSeparators' in table 'Paramerters' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.TXTQuoteStringsWithSeparatorsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "TXTTextSeparator", element 44. Like the CSV separator, it accepts a string of
        ''' any length.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TXTTextSeparator() As String
            Get
                ' Reads "," on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.TXTTextSeparatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TXTTextSeparator' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.TXTTextSeparatorColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "TXTTextExportMode", element 45.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TXTTextExportMode() As Integer
            Get
                ' Reads 0 on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.TXTTextExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TXTTextExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.TXTTextExportModeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column "XLSExportHyperlinks", element 46.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property XLSExportHyperlinks() As Boolean
            Get
                ' Reads True on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.XLSExportHyperlinksColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'XLSExportHyperlinks' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.XLSExportHyperlinksColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "XLSExportMode", element 47.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property XLSExportMode() As Integer
            Get
                ' Reads 0 on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.XLSExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'XLSExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.XLSExportModeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "XLSSheetName", element 48, read and written as String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property XLSSheetName() As String
            Get
                ' Defaults to "". No length or character check is made on the sheet name.
                Try 
                    Return CType(Me(Me.tableParamerters.XLSSheetNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'XLSSheetName' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.XLSSheetNameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column "XLSShowGridLines", element 49.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property XLSShowGridLines() As Boolean
            Get
                ' Reads False on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.XLSShowGridLinesColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'XLSShowGridLines' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.XLSShowGridLinesColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "XLSTextExportMode", element 50.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property XLSTextExportMode() As Integer
            Get
                ' Reads 0 on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.XLSTextExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'XLSTextExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.XLSTextExportModeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column "XMLIncludeSchema", element 51. It is a row value only and does not
        ''' change how this set serializes itself.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property XMLIncludeSchema() As Boolean
            Get
                ' Reads False on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.XMLIncludeSchemaColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'XMLIncludeSchema' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.XMLIncludeSchemaColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column "FTPCopy", element 52.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FTPCopy() As Boolean
            Get
                ' Reads False on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.FTPCopyColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FTPCopy' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.FTPCopyColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "FTPServer", element 53, read and written as String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FTPServer() As String
            Get
                ' Defaults to "". Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.FTPServerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FTPServer' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.FTPServerColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "FTPUserName", element 54, read and written as String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FTPUserName() As String
            Get
                ' Defaults to "". Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.FTPUserNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FTPUserName' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.FTPUserNameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "FTPPassword", element 55. It is serialized with the rest of the row like any
        ''' other text column.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FTPPassword() As String
            Get
                ' Defaults to "". Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.FTPPasswordColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FTPPassword' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.FTPPasswordColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column "EMAILEmail", element 56.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EMAILEmail() As Boolean
            Get
                ' Reads False on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILEmailColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILEmail' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILEmailColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column "EMAILOption", element 57.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EMAILOption() As Integer
            Get
                ' Reads 0 on a new row. Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILOptionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILOption' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILOptionColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "EMAILTo", element 58. Trimming the value before testing it treats the
        ''' single-space default as empty.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EMAILTo() As String
            Get
                ' A new row reads a single space here, not "". Code that tests for an empty
                ' address sees this value as non-empty.
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILToColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILTo' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILToColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "EMAILCc", element 59, read and written as String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EMAILCc() As String
            Get
                ' Defaults to "". Stored as one String, so any list of addresses is kept as
                ' written.
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILCcColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILCc' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILCcColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "EMAILBcc", element 60. Like EMAILCc, it holds one String as written.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EMAILBcc() As String
            Get
                ' Defaults to "". Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILBccColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILBcc' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILBccColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "EMAILAttachmentName", element 61, read and written as String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EMAILAttachmentName() As String
            Get
                ' Defaults to "". Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILAttachmentNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILAttachmentName' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILAttachmentNameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "EMAILSubject", element 62, read and written as String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EMAILSubject() As String
            Get
                ' Defaults to "". Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILSubjectColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILSubject' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILSubjectColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Property EmailBodyHTML over the column stored as "EMAILBodyHTML", element 63.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EmailBodyHTML() As String
            Get
                ' Reads the column stored as "EMAILBodyHTML". Defaults to "", and the error
                ' message uses the stored column name.
                Try 
                    Return CType(Me(Me.tableParamerters.EmailBodyHTMLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILBodyHTML' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EmailBodyHTMLColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "EMAILBodyText", element 64, read and written as String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EMAILBodyText() As String
            Get
                ' Defaults to "". Throws only on DBNull.
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILBodyTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILBodyText' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILBodyTextColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "SQLRunCriteriaAppend", element 65. Rows added by AddParamertersRow with a
        ''' non-Nothing argument here read normally.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SQLRunCriteriaAppend() As String
            Get
                ' This column has no default, so a fresh row throws here. Test
                ' IsSQLRunCriteriaAppendNull before reading.
                Try 
                    Return CType(Me(Me.tableParamerters.SQLRunCriteriaAppendColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SQLRunCriteriaAppend' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.SQLRunCriteriaAppendColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column "SQLRunCriteriaEditable", element 66 and the last column.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SQLRunCriteriaEditable() As String
            Get
                ' This column has no default either, so reading a new row throws
                ' StrongTypingException. Test IsSQLRunCriteriaEditableNull first.
                Try 
                    Return CType(Me(Me.tableParamerters.SQLRunCriteriaEditableColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SQLRunCriteriaEditable' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.SQLRunCriteriaEditableColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsreportXfileNull() As Boolean
            ' Returns True only for DBNull. An empty string or the single-space EMAILTo default
            ' counts as a value.
            Return Me.IsNull(Me.tableParamerters.reportXfileColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetreportXfileNull()
            ' Stores DBNull, which replaces the default. The typed getter throws until a value is
            ' assigned again.
            Me(Me.tableParamerters.reportXfileColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only when DBNull is stored. A new row returns False, because the column defaults to
        ''' "".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsusernameNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.usernameColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in place of the "" default. The columns keep AllowDBNull at its default of
        ''' True, so the assignment is accepted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetusernameNull()
            Me(Me.tableParamerters.usernameColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because of the "" default. On a Deleted row the underlying IsNull
        ''' throws DeletedRowInaccessibleException.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspwNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pwColumn)
        End Function
        
        ''' <summary>
        ''' After this, pw throws StrongTypingException until a String is assigned again.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpwNull()
            Me(Me.tableParamerters.pwColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because Action starts at 1.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsActionNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.ActionColumn)
        End Function
        
        ''' <summary>
        ''' For example, a new row reads Action as 1. After this call, reading Action throws until a
        ''' value is set.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetActionNull()
            Me(Me.tableParamerters.ActionColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored, for example by SetconnectNull.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsconnectNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.connectColumn)
        End Function
        
        ''' <summary>
        ''' Replaces the current value of "connect" with DBNull. The write raises the row change
        ''' events like any other assignment.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetconnectNull()
            Me(Me.tableParamerters.connectColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 1.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsactionoutputtypeNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.actionoutputtypeColumn)
        End Function
        
        ''' <summary>
        ''' After this, actionoutputtype throws, while a new row would read 1.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetactionoutputtypeNull()
            Me(Me.tableParamerters.actionoutputtypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored. A new row returns False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsactionoutputfilenameNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.actionoutputfilenameColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull, so the actionoutputfilename getter throws until a value is assigned.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetactionoutputfilenameNull()
            Me(Me.tableParamerters.actionoutputfilenameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsactionprinternameNull() As Boolean
            ' Returns True on a new row, because actionprintername has no default.
            Return Me.IsNull(Me.tableParamerters.actionprinternameColumn)
        End Function
        
        ''' <summary>
        ''' Returns the column to the DBNull state that a new row starts in.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetactionprinternameNull()
            Me(Me.tableParamerters.actionprinternameColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored. A new row returns False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEntityTypeNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.EntityTypeColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "EntityType". EntityID is left unchanged.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEntityTypeNull()
            Me(Me.tableParamerters.EntityTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEntityIDNull() As Boolean
            ' EntityID has no default, so this returns True for every new row until a Guid is set.
            Return Me.IsNull(Me.tableParamerters.EntityIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEntityIDNull()
            ' Returns the column to the state a new row starts in.
            Me(Me.tableParamerters.EntityIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored, for example by SetworkgroupfolderNull.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsworkgroupfolderNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.workgroupfolderColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull, so workgroupfolder throws until reassigned.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetworkgroupfolderNull()
            Me(Me.tableParamerters.workgroupfolderColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored. The "" default counts as a value.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPageRangeNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.PageRangeColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "PageRange".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPageRangeNull()
            Me(Me.tableParamerters.PageRangeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because pdfCompressed defaults to True.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfCompressedNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfCompressedColumn)
        End Function
        
        ''' <summary>
        ''' After this, pdfCompressed throws instead of reading True. This call does not restore the
        ''' default.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfCompressedNull()
            Me(Me.tableParamerters.pdfCompressedColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is True.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfConvertImagesToJpegNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfConvertImagesToJpegColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull, so pdfConvertImagesToJpeg throws until a Boolean is assigned.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfConvertImagesToJpegNull()
            Me(Me.tableParamerters.pdfConvertImagesToJpegColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored. The pdfDocumentOptions text columns all start at "".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfDocumentOptions_ApplicationNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfDocumentOptions_ApplicationColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "pdfDocumentOptions_Application".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfDocumentOptions_ApplicationNull()
            Me(Me.tableParamerters.pdfDocumentOptions_ApplicationColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfDocumentOptions_AuthorNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfDocumentOptions_AuthorColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "pdfDocumentOptions_Author".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfDocumentOptions_AuthorNull()
            Me(Me.tableParamerters.pdfDocumentOptions_AuthorColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfDocumentOptions_KeywordsNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfDocumentOptions_KeywordsColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "pdfDocumentOptions_Keywords".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfDocumentOptions_KeywordsNull()
            Me(Me.tableParamerters.pdfDocumentOptions_KeywordsColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfDocumentOptions_SubjectNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfDocumentOptions_SubjectColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "pdfDocumentOptions_Subject".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfDocumentOptions_SubjectNull()
            Me(Me.tableParamerters.pdfDocumentOptions_SubjectColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfDocumentOptions_TitleNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfDocumentOptions_TitleColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "pdfDocumentOptions_Title".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfDocumentOptions_TitleNull()
            Me(Me.tableParamerters.pdfDocumentOptions_TitleColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 0. A stored 0 is a value, not DBNull.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfExportModeNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfExportModeColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull, so pdfExportMode throws until an Integer is assigned.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfExportModeNull()
            Me(Me.tableParamerters.pdfExportModeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfImageQualityNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfImageQualityColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "pdfImageQuality".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfImageQualityNull()
            Me(Me.tableParamerters.pdfImageQualityColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfNeverEmbeddedFontsNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfNeverEmbeddedFontsColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "pdfNeverEmbeddedFonts".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfNeverEmbeddedFontsNull()
            Me(Me.tableParamerters.pdfNeverEmbeddedFontsColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfPermissionOptions_ChangingPermissionsNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfPermissionOptions_ChangingPermissionsColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "pdfPermissionOptions_ChangingPermissions".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfPermissionOptions_ChangingPermissionsNull()
            Me(Me.tableParamerters.pdfPermissionOptions_ChangingPermissionsColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is False. A stored False is a value, not DBNull.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfPermissionOptions_EnableCopingNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfPermissionOptions_EnableCopingColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull, so pdfPermissionOptions_EnableCoping throws until a Boolean is assigned.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfPermissionOptions_EnableCopingNull()
            Me(Me.tableParamerters.pdfPermissionOptions_EnableCopingColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfPermissionOptions_EnableTextAccessNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfPermissionOptions_EnableTextAccessColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "pdfPermissionOptions_EnableTextAccess".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfPermissionOptions_EnableTextAccessNull()
            Me(Me.tableParamerters.pdfPermissionOptions_EnableTextAccessColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfPermissionOptions_PrintingPermissionsNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfPermissionOptions_PrintingPermissionsColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "pdfPermissionOptions_PrintingPermissions".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfPermissionOptions_PrintingPermissionsNull()
            Me(Me.tableParamerters.pdfPermissionOptions_PrintingPermissionsColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfPasswordSecurityOptions_OpenPasswordNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfPasswordSecurityOptions_OpenPasswordColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "pdfPasswordSecurityOptions_OpenPassword".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfPasswordSecurityOptions_OpenPasswordNull()
            Me(Me.tableParamerters.pdfPasswordSecurityOptions_OpenPasswordColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IspdfPasswordSecurityOptions_PermissionsPasswordNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pdfPasswordSecurityOptions_PermissionsPasswordColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "pdfPasswordSecurityOptions_PermissionsPassword".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetpdfPasswordSecurityOptions_PermissionsPasswordNull()
            Me(Me.tableParamerters.pdfPasswordSecurityOptions_PermissionsPasswordColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCSVEncodingNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.CSVEncodingColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "CSVEncoding".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCSVEncodingNull()
            Me(Me.tableParamerters.CSVEncodingColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCSVTextExportModeNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.CSVTextExportModeColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "CSVTextExportMode".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCSVTextExportModeNull()
            Me(Me.tableParamerters.CSVTextExportModeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the separator starts as ",".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCSVTextSeparatorNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.CSVTextSeparatorColumn)
        End Function
        
        ''' <summary>
        ''' After this, CSVTextSeparator throws instead of reading ",".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCSVTextSeparatorNull()
            Me(Me.tableParamerters.CSVTextSeparatorColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCSVQuoteStringsWithSeparatorsNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.CSVQuoteStringsWithSeparatorsColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "CSVQuoteStringsWithSeparators".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCSVQuoteStringsWithSeparatorsNull()
            Me(Me.tableParamerters.CSVQuoteStringsWithSeparatorsColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsIMGExportModeNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.IMGExportModeColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "IMGExportMode".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetIMGExportModeNull()
            Me(Me.tableParamerters.IMGExportModeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsIMGFormatNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.IMGFormatColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "IMGFormat".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetIMGFormatNull()
            Me(Me.tableParamerters.IMGFormatColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsIMGResolutionNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.IMGResolutionColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull, so IMGResolution throws until an Integer is assigned.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetIMGResolutionNull()
            Me(Me.tableParamerters.IMGResolutionColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHTMLCharacterSetNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.HTMLCharacterSetColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "HTMLCharacterSet".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHTMLCharacterSetNull()
            Me(Me.tableParamerters.HTMLCharacterSetColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHTMLEmbedImagesInHTMLNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.HTMLEmbedImagesInHTMLColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "HTMLEmbedImagesInHTML".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHTMLEmbedImagesInHTMLNull()
            Me(Me.tableParamerters.HTMLEmbedImagesInHTMLColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHTMLExportModeNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.HTMLExportModeColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "HTMLExportMode".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHTMLExportModeNull()
            Me(Me.tableParamerters.HTMLExportModeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHTMLRemoveSecondarySymbolsNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.HTMLRemoveSecondarySymbolsColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "HTMLRemoveSecondarySymbols".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHTMLRemoveSecondarySymbolsNull()
            Me(Me.tableParamerters.HTMLRemoveSecondarySymbolsColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHTMLTitleNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.HTMLTitleColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "HTMLTitle".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHTMLTitleNull()
            Me(Me.tableParamerters.HTMLTitleColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsRTFExportModeNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.RTFExportModeColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "RTFExportMode".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetRTFExportModeNull()
            Me(Me.tableParamerters.RTFExportModeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is True.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsRTFExportWatermarksNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.RTFExportWatermarksColumn)
        End Function
        
        ''' <summary>
        ''' After this, RTFExportWatermarks throws instead of reading True.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetRTFExportWatermarksNull()
            Me(Me.tableParamerters.RTFExportWatermarksColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsTXTEncodingNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.TXTEncodingColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "TXTEncoding".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetTXTEncodingNull()
            Me(Me.tableParamerters.TXTEncodingColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is True.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsTXTQuoteStringsWithSeparatorsNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.TXTQuoteStringsWithSeparatorsColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "TXTQuoteStringsWithSeparators".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetTXTQuoteStringsWithSeparatorsNull()
            Me(Me.tableParamerters.TXTQuoteStringsWithSeparatorsColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the separator starts as ",".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsTXTTextSeparatorNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.TXTTextSeparatorColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "TXTTextSeparator".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetTXTTextSeparatorNull()
            Me(Me.tableParamerters.TXTTextSeparatorColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsTXTTextExportModeNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.TXTTextExportModeColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "TXTTextExportMode".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetTXTTextExportModeNull()
            Me(Me.tableParamerters.TXTTextExportModeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is True.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsXLSExportHyperlinksNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.XLSExportHyperlinksColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "XLSExportHyperlinks".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetXLSExportHyperlinksNull()
            Me(Me.tableParamerters.XLSExportHyperlinksColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsXLSExportModeNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.XLSExportModeColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "XLSExportMode".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetXLSExportModeNull()
            Me(Me.tableParamerters.XLSExportModeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsXLSSheetNameNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.XLSSheetNameColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "XLSSheetName".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetXLSSheetNameNull()
            Me(Me.tableParamerters.XLSSheetNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsXLSShowGridLinesNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.XLSShowGridLinesColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "XLSShowGridLines".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetXLSShowGridLinesNull()
            Me(Me.tableParamerters.XLSShowGridLinesColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsXLSTextExportModeNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.XLSTextExportModeColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "XLSTextExportMode".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetXLSTextExportModeNull()
            Me(Me.tableParamerters.XLSTextExportModeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsXMLIncludeSchemaNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.XMLIncludeSchemaColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "XMLIncludeSchema".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetXMLIncludeSchemaNull()
            Me(Me.tableParamerters.XMLIncludeSchemaColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFTPCopyNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.FTPCopyColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "FTPCopy".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFTPCopyNull()
            Me(Me.tableParamerters.FTPCopyColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFTPServerNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.FTPServerColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "FTPServer".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFTPServerNull()
            Me(Me.tableParamerters.FTPServerColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFTPUserNameNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.FTPUserNameColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "FTPUserName".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFTPUserNameNull()
            Me(Me.tableParamerters.FTPUserNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFTPPasswordNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.FTPPasswordColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "FTPPassword".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFTPPasswordNull()
            Me(Me.tableParamerters.FTPPasswordColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEMAILEmailNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.EMAILEmailColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "EMAILEmail".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEMAILEmailNull()
            Me(Me.tableParamerters.EMAILEmailColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False on a new row, because the default is 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEMAILOptionNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.EMAILOptionColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "EMAILOption".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEMAILOptionNull()
            Me(Me.tableParamerters.EMAILOptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEMAILToNull() As Boolean
            ' Returns False on a new row, because the default is a space, not DBNull.
            Return Me.IsNull(Me.tableParamerters.EMAILToColumn)
        End Function
        
        ''' <summary>
        ''' Replaces the single-space default with DBNull, so EMAILTo throws and IsEMAILToNull
        ''' returns True.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEMAILToNull()
            Me(Me.tableParamerters.EMAILToColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEMAILCcNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.EMAILCcColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "EMAILCc".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEMAILCcNull()
            Me(Me.tableParamerters.EMAILCcColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEMAILBccNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.EMAILBccColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "EMAILBcc".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEMAILBccNull()
            Me(Me.tableParamerters.EMAILBccColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEMAILAttachmentNameNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.EMAILAttachmentNameColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "EMAILAttachmentName".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEMAILAttachmentNameNull()
            Me(Me.tableParamerters.EMAILAttachmentNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEMAILSubjectNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.EMAILSubjectColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "EMAILSubject".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEMAILSubjectNull()
            Me(Me.tableParamerters.EMAILSubjectColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Tests the column stored as "EMAILBodyHTML". It returns True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEmailBodyHTMLNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.EmailBodyHTMLColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in the column stored as "EMAILBodyHTML".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEmailBodyHTMLNull()
            Me(Me.tableParamerters.EmailBodyHTMLColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True only after DBNull is stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEMAILBodyTextNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.EMAILBodyTextColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in "EMAILBodyText".
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEMAILBodyTextNull()
            Me(Me.tableParamerters.EMAILBodyTextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsSQLRunCriteriaAppendNull() As Boolean
            ' Returns True on a new row, because this column has no default.
            Return Me.IsNull(Me.tableParamerters.SQLRunCriteriaAppendColumn)
        End Function
        
        ''' <summary>
        ''' Returns the column to the DBNull state that a new row starts in.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetSQLRunCriteriaAppendNull()
            Me(Me.tableParamerters.SQLRunCriteriaAppendColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsSQLRunCriteriaEditableNull() As Boolean
            ' Returns True on a new row, because this column has no default.
            Return Me.IsNull(Me.tableParamerters.SQLRunCriteriaEditableColumn)
        End Function
        
        ''' <summary>
        ''' Returns the last column to the DBNull state that a new row starts in.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetSQLRunCriteriaEditableNull()
            Me(Me.tableParamerters.SQLRunCriteriaEditableColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Class ParamertersRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' The row the event refers to. For a deletion event, its current values may no longer be
        ''' readable.
        ''' </summary>
        Private eventRow As ParamertersRow
        
        ''' <summary>
        ''' The DataRowAction passed in from the base event arguments, such as Add, Change or
        ''' Delete.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' The four event overrides of ParamertersDataTable build this only when a handler for the
        ''' matching typed event is attached.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New(ByVal row As ParamertersRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            ' Both values are captured once when the event is raised and do not change afterwards.
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        ''' <summary>
        ''' Returns the row object passed to the constructor, which is the table's own row, so
        ''' writing through it changes the table.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Row() As ParamertersRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        ''' <summary>
        ''' The action reported by the base event. For example, it is Add when AddParamertersRow
        ''' adds a row, Change for a property write and Delete for deletions.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
