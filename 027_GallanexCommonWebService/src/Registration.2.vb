' Holds the Registration typed DataSet, whose single Registration table carries customer and
' product columns, plus code that releases a serial number through a web service and then removes
' local registration files. UnRegisterSerialNumber calls the web service and treats an echo of the
' serial number as success; only then does it delete three files, and any other reply is shown to
' the user and yields False. GetCheckString and GetCheckStringSNFA derive an eight-character
' string from the first eight characters of a product code and differ only in the order of their
' output. The rest keeps the cached tableRegistration field in step with the Tables collection by
' calling InitVars after construction, cloning, XML reading and deserialization.
Imports System.IO
Imports System.Xml
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities

Partial Public Class Registration
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Friend fields, so any code in the assembly can read or overwrite these values; nothing in
    ''' this file reads them.
    ''' </summary>
    Friend _CompanyName As String = "Sample Software Ltd"
    Friend _CompanyPhone As String = "+1 555 010 0000"

    ''' <summary>
    ''' Defaults to Business; it is a Friend field and can be changed from elsewhere in the
    ''' assembly.
    ''' </summary>
    Friend _PluginMode As GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.Business

    ''' <summary>
    ''' Backing store for the SchemaSerializationMode property; IncludeSchema makes deserialization
    ''' rebuild the typed table from the schema embedded in the stream.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema


    ''' <summary>
    ''' Returns True only after the web service confirms the release, or after the user agrees to
    ''' remove a serial that has hit its re-registration limit; every failure path shows a message
    ''' box and returns False.
    ''' </summary>
    Public Function UnRegisterSerialNumber(ByVal Contact As String, ByVal email As String, ByVal SerialNumber As String) As Boolean

        Try

            ' Parsed as (URL = String.Empty) = False, so the web call is made only when URL is
            ' non-empty.
            If URL = String.Empty = False Then

                Dim UnRegisterResponse As String = String.Empty

                Dim Webreg As New WebRegistration.WebRegistration

                ' PluginMode is sent as its enum name text; the reply is a plain string that the
                ' code below compares against the serial number.
                UnRegisterResponse = Webreg.UnRegisterProductv8(Contact, email, SerialNumber, PluginMode.ToString)

                ' Exact match on the error code followed by the serial number; a reply with
                ' different spacing or casing falls through to the generic error branch below.
                If UnRegisterResponse = "Error-1107X: " & SerialNumber Then
                    ' Button2 is the default, so pressing Enter answers No and keeps the
                    ' registration files.
                    Dim ans As DialogResult = MessageBox.Show("This serial number has exceeded the amount of times it can be re-registered. Please contact support@product.example" & vbCr & vbCr & "Do you want to remove it anyway?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    If ans = Windows.Forms.DialogResult.Yes Then
                        ' Rewriting the response to the serial number makes the success test below
                        ' take the delete branch, so the forced removal shares one code path with
                        ' a normal release.
                        UnRegisterResponse = SerialNumber
                    Else
                        Return False
                    End If

                End If

                ' The service signals success by echoing back the serial number it released.
                If UnRegisterResponse = SerialNumber Then
                    ' Each delete sits in its own Try so that a failure on one file does not stop
                    ' the others; errors are swallowed and the method still returns True.
                    Try
                        Dim fs As String = String.Empty
                        ' The first file lives in the Windows system folder, named by
                        ' RegisterFileAddon.
                        fs = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), RegisterFileAddon)
                        ' File.Delete does not throw when the file is already absent, so repeating
                        ' an unregister is harmless here.
                        IO.File.Delete(fs)
                    Catch ex As Exception
                    End Try
                    Try

                        IO.File.Delete(Me.RegTrialMarkerNameAndPath)
                    Catch ex As Exception
                    End Try

                    Try

                        IO.File.Delete(Me.RegTableNameAndPath)
                    Catch ex As Exception
                    End Try
                    ' True means the server released the serial, not that every local file was
                    ' actually removed.
                    Return True
                Else
                    ' Any other reply, including other error codes, is shown verbatim to the user.
                    MessageBox.Show(UnRegisterResponse, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If


            Else
                ' Reached when URL is empty; the message shows the value so the missing setting is
                ' visible.
                MessageBox.Show("No URL: URL=" & URL, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            End If


        Catch ex As Exception
            ' Covers exceptions from the web call itself, such as a service that cannot be
            ' reached.
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The log entry records the inputs, one per line, so a failed release can be traced to
            ' its serial number.
            LogError.Write(ex, "Unregister Contact=" & Contact & vbNewLine & "email=" & email & vbNewLine & "SerialNumber=" & SerialNumber)
            Return False
        End Try


    End Function

#Region "Registration Files"

    ''' <summary>
    ''' Needs at least eight characters; a shorter code makes Substring throw, and the method then
    ''' returns the literal text "GetCheckString" instead of a derived value. Example: "ABCDEFGH"
    ''' yields "6M09799A".
    ''' </summary>
    Friend Shared Function GetCheckString(ByVal ProductCode As String) As String

        Try

            ' Each character becomes its character code written as decimal digits, and the eight
            ' are joined in the order 3,6,4,7,5,1,8,2; for "ABCDEFGH" that is C,F,D,G,E,A,H,B
            ' giving "6770687169657266".
            Dim AscCode3 As String = Asc((ProductCode.Substring(2, 1))).ToString
            Dim AscCode6 As String = Asc((ProductCode.Substring(5, 1))).ToString
            Dim AscCode4 As String = Asc((ProductCode.Substring(3, 1))).ToString
            Dim AscCode7 As String = Asc((ProductCode.Substring(6, 1))).ToString
            Dim AscCode5 As String = Asc((ProductCode.Substring(4, 1))).ToString
            Dim AscCode1 As String = Asc((ProductCode.Substring(0, 1))).ToString
            Dim AscCode8 As String = Asc((ProductCode.Substring(7, 1))).ToString
            Dim AscCode2 As String = Asc((ProductCode.Substring(1, 1))).ToString
            Dim ProductCodex As String = AscCode3 & AscCode6 & AscCode4 & AscCode7 & AscCode5 & AscCode1 & AscCode8 & AscCode2

            ' The result alternates between single digits taken from ProductCodex and characters
            ' picked from two-digit slices, eight characters in all.
            Dim c1 As String = ProductCodex.Substring(0, 1)
            Dim c36 As String
            ' A two-digit slice between 65 and 90 is turned back into that uppercase letter; any
            ' other value becomes "9". In the example the slice "77" becomes "M".
            If (Val(ProductCodex.Substring(1, 2)) >= Asc("A")) AndAlso (Val(ProductCodex.Substring(1, 2)) <= Asc("Z")) Then
                c36 = Chr(CInt(ProductCodex.Substring(1, 2))).ToString
            Else
                c36 = "9"
            End If
            ' Digit at index 3; in the example this is "0".
            Dim c22 As String = ProductCodex.Substring(3, 1)
            Dim c45 As String
            ' The test reads a one-character slice while the conversion reads the two digits at
            ' index 4; in the example Val("0") is 0, so c45 is "9".
            If (Val(ProductCodex.Substring(3, 1)) >= Asc("A")) AndAlso (Val(ProductCodex.Substring(3, 1)) <= Asc("Z")) Then
                c45 = Chr(CInt(ProductCodex.Substring(4, 2))).ToString
            Else
                c45 = "9"
            End If
            ' Digit at index 6; "7" in the example.
            Dim c32 As String = ProductCodex.Substring(6, 1)
            Dim c63 As String
            ' Slice at index 7; in the example "16" is outside 65 to 90, so c63 is "9".
            If (Val(ProductCodex.Substring(7, 2)) >= Asc("A")) AndAlso (Val(ProductCodex.Substring(7, 2)) <= Asc("Z")) Then
                c63 = Chr(CInt(ProductCodex.Substring(7, 2))).ToString
            Else
                c63 = "9"
            End If
            ' Digit at index 9; "9" in the example.
            Dim c33 As String = ProductCodex.Substring(9, 1)
            Dim c66 As String
            ' Slice at index 10 needs ProductCodex to be at least 12 digits long; in the example
            ' "65" becomes "A".
            If (Val(ProductCodex.Substring(10, 2)) >= Asc("A")) AndAlso (Val(ProductCodex.Substring(10, 2)) <= Asc("Z")) Then
                c66 = Chr(CInt(ProductCodex.Substring(10, 2))).ToString
            Else
                c66 = "9"
            End If
            ' Example assembly: "6" & "M" & "0" & "9" & "7" & "9" & "9" & "A" = "6M09799A".
            Return c1 & c36 & c22 & c45 & c32 & c63 & c33 & c66
        Catch ex As Exception
            ' Callers receive this fixed text for any input that throws, so it should not be taken
            ' for a valid check string.
            Return "GetCheckString"
        End Try

    End Function


    ''' <summary>
    ''' Same derivation as GetCheckString, step for step, but the eight characters are returned in
    ''' reverse order; "ABCDEFGH" yields "A99790M6".
    ''' </summary>
    Friend Shared Function GetCheckStringSNFA(ByVal ProductCode As String) As String

        Try

            Dim AscCode3 As String = Asc((ProductCode.Substring(2, 1))).ToString
            Dim AscCode6 As String = Asc((ProductCode.Substring(5, 1))).ToString
            Dim AscCode4 As String = Asc((ProductCode.Substring(3, 1))).ToString
            Dim AscCode7 As String = Asc((ProductCode.Substring(6, 1))).ToString
            Dim AscCode5 As String = Asc((ProductCode.Substring(4, 1))).ToString
            Dim AscCode1 As String = Asc((ProductCode.Substring(0, 1))).ToString
            Dim AscCode8 As String = Asc((ProductCode.Substring(7, 1))).ToString
            Dim AscCode2 As String = Asc((ProductCode.Substring(1, 1))).ToString
            ' Same 3,6,4,7,5,1,8,2 interleaving of decimal character codes as GetCheckString.
            Dim ProductCodex As String = AscCode3 & AscCode6 & AscCode4 & AscCode7 & AscCode5 & AscCode1 & AscCode8 & AscCode2

            Dim c1 As String = ProductCodex.Substring(0, 1)
            Dim c36 As String
            If (Val(ProductCodex.Substring(1, 2)) >= Asc("A")) AndAlso (Val(ProductCodex.Substring(1, 2)) <= Asc("Z")) Then
                c36 = Chr(CInt(ProductCodex.Substring(1, 2))).ToString
            Else
                c36 = "9"
            End If
            Dim c22 As String = ProductCodex.Substring(3, 1)
            Dim c45 As String
            If (Val(ProductCodex.Substring(3, 1)) >= Asc("A")) AndAlso (Val(ProductCodex.Substring(3, 1)) <= Asc("Z")) Then
                c45 = Chr(CInt(ProductCodex.Substring(4, 2))).ToString
            Else
                c45 = "9"
            End If
            Dim c32 As String = ProductCodex.Substring(6, 1)
            Dim c63 As String
            If (Val(ProductCodex.Substring(7, 2)) >= Asc("A")) AndAlso (Val(ProductCodex.Substring(7, 2)) <= Asc("Z")) Then
                c63 = Chr(CInt(ProductCodex.Substring(7, 2))).ToString
            Else
                c63 = "9"
            End If
            Dim c33 As String = ProductCodex.Substring(9, 1)
            Dim c66 As String
            If (Val(ProductCodex.Substring(10, 2)) >= Asc("A")) AndAlso (Val(ProductCodex.Substring(10, 2)) <= Asc("Z")) Then
                c66 = Chr(CInt(ProductCodex.Substring(10, 2))).ToString
            Else
                c66 = "9"
            End If
            ' Exactly the reverse of GetCheckString's order, so the two results for one product
            ' code are mirror images of each other.
            Return c66 & c33 & c63 & c32 & c45 & c22 & c36 & c1
        Catch ex As Exception
            ' Shares the same fallback text as GetCheckString, so the two failures cannot be told
            ' apart by their results.
            Return "GetCheckString"
        End Try

    End Function

    ''' <summary>
    ''' Writes strData to FullPath, creating the file or replacing an existing one, with
    ''' StreamWriter's default UTF-8 encoding. Returns False on failure after showing the message
    ''' and copying it into ErrInfo; ErrInfo is left unchanged on success.
    ''' </summary>
    Public Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As Boolean
        Dim bAns As Boolean = False
        Try
            ' The Using block disposes the writer even if Write throws, so the file handle is
            ' released before the Catch runs.
            Using objReader As StreamWriter = New StreamWriter(FullPath)
                objReader.Write(strData)
                objReader.Close()
            End Using
            ' Set only after the writer has closed, so True means the text was flushed to disk
            ' without an exception.
            bAns = True
        Catch Ex As Exception

            ' The error is reported both to the user and through ErrInfo, so callers need not show
            ' it a second time.
            MessageBox.Show(Ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrInfo = Ex.Message
        End Try
        Return bAns

    End Function

#End Region

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Sub New()
        MyBase.New
        ' BeginInit and EndInit bracket InitClass so the table is added as a single initialization
        ' step.
        Me.BeginInit
        Me.InitClass
        ' One handler watches both collections; it refreshes the cached table field whenever a
        ' table or relation is removed.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The false argument makes the base constructor skip the schema, which the branches below
        ' restore themselves.
        MyBase.New(info, context, false)
        ' In binary form the base class has already rebuilt the tables, so only the cached field
        ' needs rebinding; InitVars(false) skips the per-table setup.
        If Me.IsBinarySerialized(info, context) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
        Else
            ' The XML schema travels as a string entry named XmlSchema in the serialization info.
            Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
            If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
                ' A plain DataSet reads the schema first so that the Registration table can be
                ' rewrapped as the typed RegistrationDataTable before the rest is merged in.
                Dim ds As DataSet = New DataSet
                ds.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
                If (Not (ds.Tables("Registration")) Is Nothing) Then
                    MyBase.Tables.Add(New RegistrationDataTable(ds.Tables("Registration")))
                End If
                Me.DataSetName = ds.DataSetName
                Me.Prefix = ds.Prefix
                Me.Namespace = ds.Namespace
                Me.Locale = ds.Locale
                Me.CaseSensitive = ds.CaseSensitive
                Me.EnforceConstraints = ds.EnforceConstraints
                ' Merge with MissingSchemaAction.Add brings over any other tables or relations in
                ' the schema without replacing the typed table added above.
                Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
                Me.InitVars
            Else
                Me.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
            End If
            ' Row data is loaded only after the schema is in place, so the rows land in the typed
            ' table's columns.
            Me.GetSerializationData(info, context)
            ' The handlers are attached last so the table additions made while loading do not
            ' trigger them.
            Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property _Registration() As RegistrationDataTable
        Get
            ' Returns the cached typed table; it stays Nothing if no table named Registration is
            ' present after loading.
            Return Me.tableRegistration
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            ' Reads the field set from InitClass or by Clone, not a value kept by the base
            ' DataSet.
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            ' Shadowed only to attach the Hidden designer attribute; it returns the base
            ' collection unchanged.
            Return MyBase.Tables
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            ' As with Tables, this exists to hide the collection from designer serialization.
            Return MyBase.Relations
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Called by the base class when it needs the typed structure rebuilt; it reruns the same
        ' setup as the public constructor but adds no handlers.
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Overrides Function Clone() As DataSet
        ' The base clone copies the tables but not this class's cached field, so InitVars rebinds
        ' tableRegistration on the copy.
        Dim cln As Registration = CType(MyBase.Clone,Registration)
        cln.InitVars
        ' Copied explicitly because the mode is held in a field the base Clone does not know
        ' about.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Tables and relations are described by the typed schema itself, so the designer is told
        ' not to write them out.
        Return false
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' With an embedded schema, the current contents are cleared and rebuilt so the
        ' Registration table comes back as the typed class.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As DataSet = New DataSet
            ' Reading into a plain DataSet first lets the table be rewrapped before merging, as in
            ' the deserialization constructor.
            ds.ReadXml(reader)
            If (Not (ds.Tables("Registration")) Is Nothing) Then
                MyBase.Tables.Add(New RegistrationDataTable(ds.Tables("Registration")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Without an embedded schema the XML is read straight into the existing typed
            ' structure, after which the cached field is refreshed.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The schema is written to memory and read back because WriteXmlSchema produces text while
        ' callers need an XmlSchema object.
        Dim stream As MemoryStream = New MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewound so that XmlSchema.Read starts at the first byte that was written.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Friend Overloads Sub InitVars()
        ' The parameterless overload also initializes the table's own members.
        Me.InitVars(true)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The CType cast yields Nothing when no table named Registration exists, and throws if a
        ' table of that name is a plain DataTable.
        Me.tableRegistration = CType(MyBase.Tables("Registration"),RegistrationDataTable)
        If (initTable = true) Then
            If (Not (Me.tableRegistration) Is Nothing) Then
                ' Lets the table rebind its own column fields after the table has been replaced or
                ' reloaded.
                Me.tableRegistration.InitVars
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Sub InitClass()
        ' Fixes the name, namespace and schema mode that the XML schema and GetTypedDataSetSchema
        ' rely on.
        Me.DataSetName = "Registration"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Registration.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        ' The table is created and cached here before it is added, so the field and the collection
        ' refer to the same object.
        Me.tableRegistration = New RegistrationDataTable
        MyBase.Tables.Add(Me.tableRegistration)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerialize_Registration() As Boolean
        ' Keeps the designer from writing the table property; its contents are carried by the
        ' DataSet schema instead.
        Return false
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter; when a table or relation is removed, InitVars rebinds the cached
        ' field, which becomes Nothing if Registration itself was removed.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' A fresh instance is built just to obtain the namespace and schema of the typed DataSet.
        Dim ds As Registration = New Registration
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence
        ' The returned complex type is a sequence holding a single xs:any in the DataSet's
        ' namespace, so the detailed structure comes from the schema added to xs.
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' When xs already holds a schema for this namespace, it is compared byte for byte so an
        ' identical schema is not added twice.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As MemoryStream = New MemoryStream
            Dim s2 As MemoryStream = New MemoryStream
            Try 
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
                    ' s2 is truncated before each candidate is written, so every comparison starts
                    ' from an empty stream.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Streams of different lengths cannot match, so only equal lengths go on to
                    ' the byte loop.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Advances while bytes agree; it stops at the first mismatch or at the end
                        ' of s1.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched, so the schema is
                        ' already present and xs is left unchanged.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when no identical schema was found, including when xs holds a different schema
        ' with the same target namespace.
        xs.Add(dsSchema)
        Return type
    End Function

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <System.Serializable(),  _
     System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class RegistrationDataTable
        Inherits Global.System.Data.TypedTableBase(Of RegistrationRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            ' Constructs the empty typed table with the fixed name Registration; the column setup
            ' is done by this class's InitClass.
            MyBase.New
            Me.TableName = "Registration"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Used when rebuilding from a plain DataTable read from XML; it copies table-level
        ''' settings but no columns or rows, which are merged in afterwards.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            ' Each setting is copied only when it differs from the source DataSet's value, so
            ' settings the table inherits stay inherited; table.DataSet must not be Nothing here.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            ' Carries over the source table's initial row capacity hint.
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            ' The base restores the columns and rows; InitVars then rebinds the typed column
            ' fields to them.
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ProductSKUColumn() As Global.System.Data.DataColumn
            Get
                ' Each column property returns a cached DataColumn field rather than looking the
                ' column up by name.
                Return Me.columnProductSKU
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property AddressColumn() As Global.System.Data.DataColumn
            Get
                ' Like the other column properties, this holds whatever field value the table's
                ' InitVars last set.
                Return Me.columnAddress
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CityColumn() As Global.System.Data.DataColumn
            Get
                ' Cached field access for the City column.
                Return Me.columnCity
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CompanyColumn() As Global.System.Data.DataColumn
            Get
                ' Cached field access for the Company column.
                Return Me.columnCompany
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ContactColumn() As Global.System.Data.DataColumn
            Get
                ' Cached field access for the Contact column.
                Return Me.columnContact
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CountryColumn() As Global.System.Data.DataColumn
            Get
                ' Cached field access for the Country column.
                Return Me.columnCountry
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property EmailColumn() As Global.System.Data.DataColumn
            Get
                ' Cached field access for the Email column.
                Return Me.columnEmail
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PhoneColumn() As Global.System.Data.DataColumn
            Get
                ' Cached field access for the Phone column.
                Return Me.columnPhone
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PostalCodeColumn() As Global.System.Data.DataColumn
            Get
                ' Cached field access for the PostalCode column.
                Return Me.columnPostalCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SerialNumberColumn() As Global.System.Data.DataColumn
            Get
                ' Cached field access for the SerialNumber column, the same value
                ' UnRegisterSerialNumber sends to the web service.
                Return Me.columnSerialNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property StateColumn() As Global.System.Data.DataColumn
            Get
                ' Cached field access for the State column.
                Return Me.columnState
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ProductIDColumn() As Global.System.Data.DataColumn
            Get
                ' Cached field access for the ProductID column.
                Return Me.columnProductID
            End Get
        End Property
        
    End Class
End Class
